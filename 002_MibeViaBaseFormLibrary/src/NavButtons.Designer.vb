Partial Class NavButtons
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents txtRecNumber As System.Windows.Forms.TextBox
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents cmdFirst As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList

#Region " Codice Generato Dalla Windows Form Designer "

    ' UserControl sovrascrive il metodo Dispose del genitore per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(NavButtons))
        Me.cmdNew = New System.Windows.Forms.Button
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.txtRecNumber = New System.Windows.Forms.TextBox
        Me.cmdLast = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdPrev = New System.Windows.Forms.Button
        Me.cmdFirst = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdNew
        '
        Me.cmdNew.ImageIndex = 4
        Me.cmdNew.ImageList = Me.ImageList
        Me.cmdNew.Location = New System.Drawing.Point(240, 0)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(21, 21)
        Me.cmdNew.TabIndex = 5
        Me.cmdNew.TabStop = False
        '
        'ImageList
        '
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Magenta
        '
        'txtRecNumber
        '
        Me.txtRecNumber.AcceptsReturn = True
        Me.txtRecNumber.Location = New System.Drawing.Point(48, 0)
        Me.txtRecNumber.Name = "txtRecNumber"
        Me.txtRecNumber.Size = New System.Drawing.Size(144, 20)
        Me.txtRecNumber.TabIndex = 2
        Me.txtRecNumber.Text = ""
        '
        'cmdLast
        '
        Me.cmdLast.ImageIndex = 3
        Me.cmdLast.ImageList = Me.ImageList
        Me.cmdLast.Location = New System.Drawing.Point(216, 0)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(21, 21)
        Me.cmdLast.TabIndex = 4
        Me.cmdLast.TabStop = False
        '
        'cmdNext
        '
        Me.cmdNext.ImageIndex = 2
        Me.cmdNext.ImageList = Me.ImageList
        Me.cmdNext.Location = New System.Drawing.Point(192, 0)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(21, 21)
        Me.cmdNext.TabIndex = 3
        Me.cmdNext.TabStop = False
        '
        'cmdPrev
        '
        Me.cmdPrev.ImageIndex = 1
        Me.cmdPrev.ImageList = Me.ImageList
        Me.cmdPrev.Location = New System.Drawing.Point(24, 0)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(21, 21)
        Me.cmdPrev.TabIndex = 1
        Me.cmdPrev.TabStop = False
        '
        'cmdFirst
        '
        Me.cmdFirst.ImageIndex = 0
        Me.cmdFirst.ImageList = Me.ImageList
        Me.cmdFirst.Location = New System.Drawing.Point(0, 0)
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.Size = New System.Drawing.Size(21, 21)
        Me.cmdFirst.TabIndex = 0
        Me.cmdFirst.TabStop = False
        '
        'NavButtons
        '
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.txtRecNumber)
        Me.Controls.Add(Me.cmdLast)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.cmdFirst)
        Me.Name = "NavButtons"
        Me.Size = New System.Drawing.Size(288, 56)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
