Imports System.Reflection

''' <summary>
''' What a user's clicks and keys reach, for controls that have no public way in.
''' </summary>
Module Helpers

    Function Find(ByVal Parent As Control, ByVal Name As String) As Control
        Return Parent.Controls.Find(Name, True)(0)
    End Function

    ''' <summary>Calls a protected On... method, as a click or a key press would.</summary>
    Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal e As EventArgs)
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, New Object() {e})
    End Sub

    Sub ClickButton(ByVal Frm As Form, ByVal Index As Integer)
        Dim Tlb As ToolBar = CType(Find(Frm, "tlbMain"), ToolBar)
        Raise(Tlb, "OnButtonClick", New ToolBarButtonClickEventArgs(Tlb.Buttons(Index)))
    End Sub

    ''' <summary>Types Text into a bound control and leaves it, as tabbing away does.</summary>
    Sub TypeInto(ByVal Ctl As Control, ByVal Text As String)
        Ctl.Text = Text
        Raise(Ctl, "OnValidating", New System.ComponentModel.CancelEventArgs)
        Raise(Ctl, "OnValidated", EventArgs.Empty)
    End Sub

    Function PressKey(ByVal Frm As Form, ByVal Key As Keys) As Boolean
        Dim Msg As Message = Message.Create(Frm.Handle, &H100, New IntPtr(Key), IntPtr.Zero)
        Return Frm.PreProcessMessage(Msg)
    End Function

    ''' <summary>
    ''' Runs Action and answers each message box it opens with the button that gives Result;
    ''' returns the boxes' texts.
    ''' </summary>
    Function MessageBoxes(ByVal Result As DialogResult, ByVal Action As Action) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Tmr As New Timer
        AddHandler Tmr.Tick, Sub()
                                 For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If F.GetType.Name = "MessageBoxForm" Then
                                         Texts.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                         F.DialogResult = Result
                                     End If
                                 Next
                             End Sub
        Tmr.Interval = 50
        Tmr.Start()
        Try
            Action()
        Finally
            Tmr.Dispose()
        End Try
        Return Texts
    End Function

End Module
