' Stand-in for the Jet OLE DB provider, which Mono does not implement (System.Data.OleDb throws
' NotImplementedException) and which has no engine on Linux. It keeps only what BindingBest
' calls and hands on to Mono.Data.Sqlite: the file that the connection string's Data Source
' names is opened as a SQLite database, and the rest of the connection string is not used.
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbConnection
        Friend Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim Source As New System.Data.Common.DbConnectionStringBuilder
            Dim Target As New SqliteConnectionStringBuilder

            Source.ConnectionString = connectionString
            Target.DataSource = CStr(Source("Data Source"))
            ' As Jet does, a missing file is an error rather than a new empty database.
            Target.FailIfMissing = True
            Me.Connection = New SqliteConnection(Target.ConnectionString)
        End Sub

        Public Sub Open()
            Me.Connection.Open()
        End Sub

        Public Sub Dispose()
            Me.Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Friend Adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.Adapter = New SqliteDataAdapter(selectCommandText, selectConnection.Connection)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Me.Adapter.Fill(dataTable)
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
    End Class

    ''' <summary>
    ''' Gives the adapter its INSERT, UPDATE and DELETE commands, built from the SELECT's key.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private Builder As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Me.Builder = New SqliteCommandBuilder(adapter.Adapter)
        End Sub
    End Class

End Namespace
