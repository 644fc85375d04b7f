Partial Class frmGenericModalForm
    Inherits frmBaseForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents stsMain As System.Windows.Forms.StatusBar
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents imlMain As System.Windows.Forms.ImageList
    Friend WithEvents btnCLose As System.Windows.Forms.ToolBarButton
    Protected Friend WithEvents btnCamcel As System.Windows.Forms.Button
    Protected Friend WithEvents btnOK As System.Windows.Forms.Button
    Protected Friend WithEvents tlbMain As System.Windows.Forms.ToolBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.stsMain = New System.Windows.Forms.StatusBar
        Me.tlbMain = New System.Windows.Forms.ToolBar
        Me.btnCLose = New System.Windows.Forms.ToolBarButton
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuInfo = New System.Windows.Forms.MenuItem
        Me.imlMain = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCamcel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'stsMain
        '
        Me.stsMain.Location = New System.Drawing.Point(0, 272)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(464, 22)
        Me.stsMain.TabIndex = 0
        Me.stsMain.Text = "StatusBar1"
        '
        'tlbMain
        '
        Me.tlbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnCLose})
        Me.tlbMain.DropDownArrows = True
        Me.tlbMain.Location = New System.Drawing.Point(0, 0)
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.ShowToolTips = True
        Me.tlbMain.Size = New System.Drawing.Size(464, 42)
        Me.tlbMain.TabIndex = 1
        '
        'btnCLose
        '
        Me.btnCLose.Text = "Close"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuQuit})
        Me.mnuFile.Text = "&File"
        '
        'mnuQuit
        '
        Me.mnuQuit.Index = 0
        Me.mnuQuit.Text = "Close"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 1
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInfo})
        Me.mnuHelp.Text = "Help"
        '
        'mnuInfo
        '
        Me.mnuInfo.Index = 0
        Me.mnuInfo.Text = "?"
        '
        'imlMain
        '
        Me.imlMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnCamcel
        '
        Me.btnCamcel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCamcel.Location = New System.Drawing.Point(288, 240)
        Me.btnCamcel.Name = "btnCamcel"
        Me.btnCamcel.Size = New System.Drawing.Size(80, 24)
        Me.btnCamcel.TabIndex = 2
        Me.btnCamcel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(376, 240)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'frmGenericModalForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCamcel
        Me.ClientSize = New System.Drawing.Size(464, 294)
        Me.Controls.Add(Me.btnCamcel)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.btnOK)
        Me.Menu = Me.mnuMain
        Me.Name = "frmGenericModalForm"
        Me.ResumeLayout(False)

    End Sub

End Class
