''' <summary>
''' Fixed string names used as keys to register and look up shared commands.
''' </summary>
Public NotInheritable Class BaseCommand
    Public Const QuitCommand As String = "QUIT"
    Public Const InfoCommand As String = "INFO"
    Public Const ExeCommand As String = "EXE"
    Public Const SaveCommand As String = "SAVE"
End Class
