Public Class frmGenericForm

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Initialize()

    End Sub

    Private Sub Initialize()
        ' Runs after the base constructor has registered QUIT and INFO; Buttons(0) is btnCLose,
        ' the only toolbar button.
        CmdMgr.Commands(BaseCommand.QuitCommand).CommandInstances.Add(mnuQuit, tlbMain.Buttons(0))
        CmdMgr.Commands(BaseCommand.InfoCommand).CommandInstances.Add(mnuInfo)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.F1 Then
            CmdMgr.Commands(BaseCommand.InfoCommand).Execute()
            ' True marks F1 as handled.
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

End Class
