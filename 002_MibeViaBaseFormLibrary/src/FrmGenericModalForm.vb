''' <summary>
''' Base modal dialog that closes with Cancel or OK from its two buttons and binds the generic Quit
''' and Info commands of CmdMgr to its menu items and toolbar button. Initialize runs after
''' InitializeComponent because it needs the designer-created controls.
''' </summary>
Public Class frmGenericModalForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Initialize()

    End Sub

#Region " Gestione comandi "

    Private Sub Initialize()
        ' Associazione dei comandi generici (Quit, About) ai controlli (toolbar, menu)
        Me.CmdMgr.Commands(BaseCommand.QuitCommand).CommandInstances.Add(New Object() {Me.mnuQuit, Me.tlbMain.Buttons(0)})

        Me.CmdMgr.Commands(BaseCommand.InfoCommand).CommandInstances.Add(New Object() {Me.mnuInfo})

        Me.tlbMain.Visible = True

        Me.Menu = Nothing
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F1 is caught here, before the focused control handles it; returning True stops further
        ' key processing.
        If keyData = Keys.F1 Then
            Me.CmdMgr.Commands(BaseCommand.InfoCommand).Execute()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

#End Region

    Public Overridable Sub chiudoCancel()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public Overridable Sub confermoechiudo()
        Me.Close()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCamcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCamcel.Click
        chiudoCancel()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        confermoechiudo()
    End Sub


    Private Sub frmGenericModalForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
