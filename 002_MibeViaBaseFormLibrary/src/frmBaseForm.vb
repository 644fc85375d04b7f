''' <summary>
''' Base form that creates a command manager when constructed and registers quit and info commands
''' wired to its own handlers. The designer setup runs first, then InitializeCommandManager, so
''' CmdMgr is ready before the body of a derived form's constructor runs. Derived forms can override
''' CloseConfirmation to ask before closing, and OpenInfoWindows to replace the placeholder message.
''' </summary>
Public Class frmBaseForm

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Initialize()

    End Sub

#Region "Command Manager"
    Public CmdMgr As CommandManager

    Private Sub Initialize()
        InitializeCommandManager()
    End Sub

    ''' <summary>
    ''' Overridable so a derived form can register more commands; an override that skips the base
    ''' call leaves CmdMgr unset.
    ''' </summary>
    Protected Overridable Sub InitializeCommandManager()
        ' inizializzazione commandmanager
        CmdMgr = New CommandManager()

        ' inizializzazione comandi base.
        Dim QuitCmd As Command
        Dim InfoCmd As Command

        ' Comando di uscita.
        QuitCmd = New Command(BaseCommand.QuitCommand, AddressOf onQuit, Nothing, "")
        AddCommand(QuitCmd)

        ' comando delle info.
        InfoCmd = New Command(BaseCommand.InfoCommand, AddressOf onInfo, Nothing, "")
        AddCommand(InfoCmd)
    End Sub

    Public Sub AddCommand(ByVal Cmd As Command)
        ' Works only after InitializeCommandManager has created CmdMgr; calling it earlier hits a
        ' null reference.
        CmdMgr.Commands.Add(Cmd)
    End Sub

    Public Sub onQuit(ByVal cmd As Command)
        ' CloseConfirmation is False unless a derived form overrides it, so by default the form
        ' closes at once.
        If Me.CloseConfirmation Then
            If MessageBox.Show("Chiudere la conversazione ?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Public Sub onInfo(ByVal cmd As Command)
        Me.OpenInfoWindows()
    End Sub

#End Region

#Region "Furbetta property"
    Public Overridable ReadOnly Property CloseConfirmation() As Boolean
        Get
            Return False
        End Get
    End Property
#End Region

#Region "Selective Refresh Mgr"
    Public Overridable Sub RefreshView()

    End Sub
#End Region

#Region "Info"
    Public Overridable Sub OpenInfoWindows()
        MessageBox.Show("InfoWindows not yet implemented.")
    End Sub
#End Region

End Class
