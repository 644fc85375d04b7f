''' <summary>
''' Record-navigation bar that drives a frmBaseBindable form: the buttons and the record-number box
''' change the form's current position, and the form's Current, BindingContextChanged and
''' WindowModeChanged events feed back into RefreshView. RefreshView reads the CurrencyManager for
''' the form's DisplaySource, then sets which buttons are enabled and the "n di m" text. With no
''' target or no DisplaySource the controls keep their designer state.
''' </summary>
Public Class NavButtons
    ''' <summary>
    ''' Target form, set once in Initialize; it stays Nothing when the constructor receives Nothing.
    ''' </summary>
    Dim NW As frmBaseBindable

#Region " Initialize "

    Public Sub New(ByVal Target As frmBaseBindable)
        MyBase.New()

        InitializeComponent()

        Initialize(Target)

    End Sub

    Private Sub Initialize(ByVal Target As frmBaseBindable)
        ' Without a target no events are hooked, and RefreshView returns at once.
        If Not Target Is Nothing Then
            NW = Target

            AddHandler NW.Current, AddressOf NW_Current
            AddHandler NW.BindingContextChanged, AddressOf NW_DataSourceChange
            AddHandler NW.WindowModeChanged, AddressOf NW_WindowModeChanged

        End If

        RefreshView()
        Me.TabStop = True
    End Sub

#End Region

    Private Sub cmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        NW.MoveTo(PositionEnum.First)
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        NW.MoveTo(PositionEnum.Previous)
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        NW.MoveTo(PositionEnum.Next)
    End Sub

    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        NW.MoveTo(PositionEnum.Last)
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        ' A new record is requested only when the form is not read-only.
        If Not NW.Readonly Then
            NW.MoveTo(PositionEnum.[New])
        End If
    End Sub

#Region " Subscriber del Publisher NW (frmBaseBindable) "

    Private Sub NW_Current(ByVal sender As Object, ByVal e As CurrentEventArgs)
        Me.RefreshView()
    End Sub

    Private Sub NW_DataSourceChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshView()
    End Sub

    Private Sub NW_WindowModeChanged(ByVal sender As Object, ByVal e As WindowModeEventArgs)
        RefreshView()
    End Sub

#End Region

#Region " MISC "

    Private Sub RefreshView()
        If NW Is Nothing OrElse NW.DisplaySource Is Nothing Then
            Return
        End If
        Dim BindingMgr As CurrencyManager = CType(Me.BindingContext.Item(NW.DisplaySource), CurrencyManager)

        ' One record (Count 1, Position 0) disables all four buttons. This test must come before
        ' the Position = 0 case, which would otherwise enable Next and Last. An empty list has
        ' Position -1 and falls to the -1 branch.
        If BindingMgr.Position = 0 And BindingMgr.Position = BindingMgr.Count - 1 Then
            Me.cmdFirst.Enabled = False
            Me.cmdPrev.Enabled = False
            Me.cmdNext.Enabled = False
            Me.cmdLast.Enabled = False
        ElseIf BindingMgr.Position = 0 Then
            Me.cmdFirst.Enabled = False
            Me.cmdPrev.Enabled = False
            Me.cmdNext.Enabled = True
            Me.cmdLast.Enabled = True
        ElseIf BindingMgr.Position = -1 Then
            Me.cmdFirst.Enabled = False
            Me.cmdPrev.Enabled = False
            Me.cmdNext.Enabled = False
            Me.cmdLast.Enabled = False
        ElseIf BindingMgr.Position = BindingMgr.Count - 1 Then
            Me.cmdFirst.Enabled = True
            Me.cmdPrev.Enabled = True
            Me.cmdNext.Enabled = False
            Me.cmdLast.Enabled = False
        Else
            Me.cmdFirst.Enabled = True
            Me.cmdPrev.Enabled = True
            Me.cmdNext.Enabled = True
            Me.cmdLast.Enabled = True
        End If

        ' Adding a record is offered only in Edit window mode.
        If NW.WinMode = WinModeEnum.Edit Then
            Me.cmdNew.Enabled = True
        Else
            Me.cmdNew.Enabled = False
        End If
        ' The text is 1-based, so Position 2 with Count 10 shows "3 di 10".
        If BindingMgr.Position > -1 Then
            Me.txtRecNumber.Text = CStr(BindingMgr.Position + 1) & " di " & CStr(BindingMgr.Count)
        Else
            Me.txtRecNumber.Text = "0 di 0"
        End If

    End Sub

#End Region

#Region " Text di Navigazione "


    Private Sub txtRecNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRecNumber.Validating

    End Sub

    Private Sub txtRecNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRecNumber.KeyDown

        If e.KeyCode = Keys.Enter Then
            Dim recordnum As Long
            Dim BindingMgr As CurrencyManager
            Try
                ' Non-numeric text makes Parse throw; the exception is swallowed, and the
                ' RefreshView in Finally rewrites the box with the current position. An in-range
                ' value such as 3 moves to Position 2. A value of 0 or above Count changes
                ' nothing, and the box is reset the same way.
                recordnum = Integer.Parse(txtRecNumber.Text)
                BindingMgr = CType(Me.BindingContext.Item(NW.DisplaySource), CurrencyManager)
                If recordnum > 0 And recordnum <= BindingMgr.Count Then
                    BindingMgr.Position = CInt(recordnum - 1)
                End If
            Catch ex As Exception
            Finally
                RefreshView()
            End Try
            ' hack per prevenire che altri controlli possano reagire a Enter
            ' (esempio buttondefault) che in questo caso è pericoloso!
            e.Handled = True
        End If
    End Sub

#End Region

End Class
