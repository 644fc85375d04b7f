''' <summary>
''' Holds a form's commands by name and runs their update handlers when the application goes
''' idle, so that toggle buttons show the state the handlers set.
''' </summary>
Public Class CommandManager
    Private p_Commands As New CommandCollection

    Public Sub New()
        AddHandler Application.Idle, AddressOf Me.Application_Idle
    End Sub

    Public ReadOnly Property Commands() As CommandCollection
        Get
            Return Me.p_Commands
        End Get
    End Property

    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        For Each Cmd As Command In Me.p_Commands
            Cmd.Update()
        Next
    End Sub

End Class

''' <summary>
''' Commands("QUIT") finds a command by its name.
''' </summary>
Public Class CommandCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Command)

    Protected Overrides Function GetKeyForItem(ByVal item As Command) As String
        Return item.Name
    End Function

End Class
