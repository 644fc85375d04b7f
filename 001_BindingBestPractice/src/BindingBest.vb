' Shows and edits rows of a Projects table from a local Jet database, using a bindable base form.
' The constructor opens one connection and builds an adapter whose command builder supplies the
' write commands. It also adds a navigation bar. The overrides give the base form what it needs:
' loaded rows, a keyed schema, control bindings, a save routine and a read-only switch. The
' Current handler colours the progress box for whichever row is current.
Imports MibeVia.BaseFormLibrary

Public Class BindingBest
    Inherits frmBaseBindable

    Dim c As OleDb.OleDbConnection
    Dim ad As OleDb.OleDbDataAdapter
    Dim ds As DataSet
    Dim navButtonBar As NavButtons
    Dim newDtTb As DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it adds the navigation bar into Panel1.
        Initialize()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub Initialize()
        c = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=BindingTestDB.mdb;Mode=Share Deny None;")

        ' The connection is opened once and left open, so every later Fill and Update reuses it.
        c.Open()

        ad = New OleDb.OleDbDataAdapter("SELECT * FROM Projects", c)
        ' The builder is not kept in a variable, yet it stays attached to the adapter. From the
        ' SELECT it derives the insert, update and delete commands that Update needs.
        Dim cbld As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(ad)

        navButtonBar = New NavButtons(Me)

        Panel1.Controls.Add(navButtonBar)
    End Sub

    Private Sub BindingBest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The empty constraint has no effect, because RetriveDisplayData ignores its argument and
        ' loads every project.
        newDtTb = RetriveDisplayData("")
        DataSource = newDtTb
    End Sub

    Private Sub BindingBest_Current(ByVal sender As System.Object, ByVal e As MibeVia.BaseFormLibrary.CurrentEventArgs) Handles MyBase.Current

        Dim progVal As Decimal

        If Not CurrentRow Is Nothing Then

            ' A null Progress would fail the Decimal conversion, so it is shown as white instead.
            If Not TypeOf CurrentRow("Progress") Is DBNull Then
                progVal = CurrentRow("Progress")

                ' Bands by value: 20 gives Tomato, 35 gives Gold and 70 gives LightGreen. A
                ' negative value matches no branch, so the colour from the previous row is kept.
                If progVal >= 0 And progVal < 33 Then
                    txtProgress.BackColor = Color.Tomato
                ElseIf progVal >= 33 And progVal < 66 Then
                    txtProgress.BackColor = Color.Gold
                ElseIf progVal >= 66 Then
                    txtProgress.BackColor = Color.LightGreen
                End If
            Else
                txtProgress.BackColor = Color.White
            End If
        Else
            txtProgress.BackColor = Color.White

        End If

    End Sub

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        ' 35 falls in the 33 to 66 band, so once the current row refreshes the box should turn
        ' Gold.
        SetColumnValue("progress", 35)
    End Sub

    Private Function GetAllProject() As DataTable
        Dim table As New DataTable("Projects")
        ad.Fill(table)

        Return table
    End Function

    Private Sub SaveProjects(ByVal table As DataTable)
        ' Sends the table's added, modified and deleted rows through the builder-generated
        ' commands.
        ad.Update(table)

    End Sub

    Private Function GetTableSchema() As DataTable
        Dim dt As DataTable = New DataTable("Projects")

        Dim col As DataColumn

        col = New DataColumn("ProjID", GetType(System.Int32))
        ' New rows get increasing local ids until the database assigns real ones.
        col.AutoIncrement = True
        col.AllowDBNull = False
        dt.Columns.Add(col)

        col = New DataColumn("ProjName", GetType(System.String))
        col.AllowDBNull = False
        dt.Columns.Add(col)

        col = New DataColumn("ProjDesc", GetType(System.String))
        dt.Columns.Add(col)

        col = New DataColumn("StartDate", GetType(System.DateTime))
        dt.Columns.Add(col)

        col = New DataColumn("Progress", GetType(System.Int32))
        dt.Columns.Add(col)

        ' The key lets DataSource merge a reload into the rows already loaded.
        dt.PrimaryKey = New DataColumn() {dt.Columns("ProjID")}

        Return dt
    End Function

    Protected Overrides Function RetriveDisplayData(ByVal Constraint As String) As System.Data.DataTable
        Return GetAllProject()
    End Function

    Protected Overrides Sub CommitSave(ByVal table As System.Data.DataTable)
        SaveProjects(table)
    End Sub

    Protected Overrides Sub SetTableDefinition()
        DataSource = GetTableSchema()
    End Sub

    Protected Overrides Sub BindTo_Data()
        BindControl(txtProjID, "Text", DisplaySource, "ProjID")
        BindControl(txtProjName, "Text", DisplaySource, "ProjName")
        BindControl(txtProjDesc, "Text", DisplaySource, "ProjDesc")
        BindControl(dtpStartDate, "Value", DisplaySource, "StartDate")
        BindControl(txtProgress, "Text", DisplaySource, "Progress")
    End Sub

    Protected Overrides Sub SetReadonly(ByVal Value As Boolean)

        If Value Then
            txtProjID.ReadOnly = True
            txtProjName.ReadOnly = True
            txtProjDesc.ReadOnly = True
            dtpStartDate.Enabled = False
            txtProgress.ReadOnly = True

        Else
            ' ProjID becomes editable only in single-selected mode and stays locked in every other
            ' mode.
            If ViewMode = ViewModeEnum.SingleSelectedMode Then
                txtProjID.ReadOnly = False
            Else
                txtProjID.ReadOnly = True
            End If
            txtProjName.ReadOnly = False
            txtProjDesc.ReadOnly = False
            dtpStartDate.Enabled = True
            txtProgress.ReadOnly = False
        End If


    End Sub

    ''' <summary>
    ''' Windows Forms requires a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New BindingBest())
    End Sub
End Class
