Partial Class frmGenericForm
    Inherits frmBaseForm

#Region " Codice generato da Progettazione Windows Form "

    'Il form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents btnCLose As System.Windows.Forms.ToolBarButton
    Protected Friend WithEvents stsMain As System.Windows.Forms.StatusBar
    Protected Friend WithEvents tlbMain As System.Windows.Forms.ToolBar
    Protected Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Protected Friend WithEvents imlMain As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGenericForm))
        Me.stsMain = New System.Windows.Forms.StatusBar
        Me.tlbMain = New System.Windows.Forms.ToolBar
        Me.btnCLose = New System.Windows.Forms.ToolBarButton
        Me.imlMain = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuInfo = New System.Windows.Forms.MenuItem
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
        Me.tlbMain.ImageList = Me.imlMain
        Me.tlbMain.Location = New System.Drawing.Point(0, 0)
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.ShowToolTips = True
        Me.tlbMain.Size = New System.Drawing.Size(464, 28)
        Me.tlbMain.TabIndex = 1
        '
        'btnCLose
        '
        Me.btnCLose.ImageIndex = 0
        '
        'imlMain
        '
        Me.imlMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlMain.ImageStream = CType(resources.GetObject("imlMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMain.TransparentColor = System.Drawing.Color.Magenta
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
        'frmGenericForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 294)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.stsMain)
        Me.Menu = Me.mnuMain
        Me.Name = "frmGenericForm"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
