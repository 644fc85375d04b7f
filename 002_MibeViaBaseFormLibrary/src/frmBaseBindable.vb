' Provides a base data-entry form that binds its controls to one DataTable held in a DataSet, and
' switches them among three views: the data rows, a one-row filter table and a constraint table,
' the last two built with the data table's column names. Toolbar buttons are wired through CmdMgr
' to handlers that change the window mode (View locks the data view, Edit opens it), add, delete,
' accept, undo or save rows, and toggle the filter. DisplaySource holds the view currently bound,
' and most members read the CurrencyManager for it. Pending edits are detected by isDirty and
' passed through FriendSave before moving, leaving Edit or switching views, and a Cancel answer
' comes back as cancelException.
Imports MibeVia.MibeVia.Data

Public Class frmBaseBindable

    ''' <summary>
    ''' These strings are both the keys under which Initialize registers each Command in CmdMgr and
    ''' the keys it uses to look them up again, so every value must be distinct.
    ''' </summary>
    Public Class COMMANDS
        REM workaround :
        REM -1- non si possono usare shared variables all'interno di una class derivata
        REM -2- quando si effettua l'override di una funzione definita come MustOverride
        REM     non si possono effettuare riferimenti a shared variables se non come COMMANDO.XXXX
        REM     mentre il codice funziona se cambio l'override di una funzione non MustOverride.

        REM -3- non si possono definire delle enum all'interno di una type class
        REM workaround usare delle costanti all'interno della classe invece delle enum... :-(

        Public Const VIEW_MODE As String = "VIEW_MODE"
        Public Const EDIT_MODE As String = "EDIT_MODE"
        Public Const NEW_REC As String = "NEW_REC"
        Public Const DELETE_REC As String = "DELETE_REC"
        Public Const ACCEPT_CHANGES As String = "ACCEPT_CHANGES"
        Public Const UNDO_CHANGES As String = "UNDO_CHANGES"
        Public Const SAVE As String = "SAVE"
        Public Const SEARCH As String = "SEARCH"
        Public Const SHOW_FILTER As String = "SHOW_FILTER"
        Public Const APPLY_FILTER As String = "APPLY_FILTER"


    End Class

#Region " Events "
    ''' <summary>
    ''' Raised by OnCurrent with the CurrencyManager position of DisplaySource; WindowModeChanged is
    ''' raised by OnWindowModeChange with the new WinMode.
    ''' </summary>
    Public Event Current(ByVal sender As Object, ByVal e As CurrentEventArgs)
    Public Event WindowModeChanged(ByVal sender As Object, ByVal e As WindowModeEventArgs)


#End Region

#Region " Dichiarazione variabili globali "

    'data a
    Public MainDataSet As DataSet
    ''' <summary>
    ''' Points at whichever view is bound now: DataSourceView in the data view, or the default view
    ''' of FilterSource or ConstraintSource.
    ''' </summary>
    Public DisplaySource As DataView 'vista corrente
    ''' <summary>
    ''' Starts as the table's DefaultView; ApplyFilter replaces it with a filtered DataView and
    ''' RemoveFilter restores the default one.
    ''' </summary>
    Public DataSourceView As DataView 'DataSource Default View
    Private pDataSource As DataTable 'Unica Datatable contenuta nel MainDataSource

    'data filtro
    Public FilterSource As DataTable 'tavola di filtro
    'data constraint
    Public ConstraintSource As DataTable 'Constraint source

    'view state
    Public ViewMode As ViewModeEnum 'vista corrente Data/Filters/Constraint
    Public WinMode As WinModeEnum 'Finestra Edit/View
    ''' <summary>
    ''' Drives the checked state of the APPLY_FILTER button and tells APPLY_FILTER_Command and
    ''' SHOW_FILTER_Command whether to apply or remove.
    ''' </summary>
    Public FilterApplied As Boolean 'elenco dei filtri applicati

    Private p_isReadonly As Boolean
    Private p_AllowInsert As Boolean
    Private p_AllowUpdate As Boolean
    Private p_AllowDelete As Boolean
    Private p_TransactionMode As TransactionModeEnum

    ''' <summary>
    ''' Extra status panel that shows the row state text from GetRowState, refreshed after moves,
    ''' saves, restores and validation.
    ''' </summary>
    Protected dbgp As System.Windows.Forms.StatusBarPanel

#End Region

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Initialize()
    End Sub

    Private Sub Initialize()
        Dim Cmd As Command

        ' Only SHOW_FILTER and APPLY_FILTER get an update handler, which sets their checked state.
        Cmd = New Command(COMMANDS.VIEW_MODE, New Command.ExecuteHandler(AddressOf VIEW_MODE_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.EDIT_MODE, New Command.ExecuteHandler(AddressOf EDIT_MODE_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.NEW_REC, New Command.ExecuteHandler(AddressOf NEW_REC_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.DELETE_REC, New Command.ExecuteHandler(AddressOf DELETE_REC_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.ACCEPT_CHANGES, New Command.ExecuteHandler(AddressOf ACCEPT_CHANGES_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.UNDO_CHANGES, New Command.ExecuteHandler(AddressOf UNDO_CHANGES_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.SAVE, New Command.ExecuteHandler(AddressOf SAVE_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.SEARCH, New Command.ExecuteHandler(AddressOf SEARCH_Command), Nothing, "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.SHOW_FILTER, New Command.ExecuteHandler(AddressOf SHOW_FILTER_Command), New Command.UpdateHandler(AddressOf UpdateSHOW_FILTER_Command), "")
        CmdMgr.Commands.Add(Cmd)
        Cmd = New Command(COMMANDS.APPLY_FILTER, New Command.ExecuteHandler(AddressOf APPLY_FILTER_Command), New Command.UpdateHandler(AddressOf UpdateAPPLY_FILTER_Command), "")
        CmdMgr.Commands.Add(Cmd)

        ' Buttons are tied by their index in tlbMain, so reordering the toolbar buttons requires
        ' changing these indexes too.
        CmdMgr.Commands(COMMANDS.VIEW_MODE).CommandInstances.Add(tlbMain.Buttons(1))
        CmdMgr.Commands(COMMANDS.EDIT_MODE).CommandInstances.Add(tlbMain.Buttons(2))
        CmdMgr.Commands(COMMANDS.NEW_REC).CommandInstances.Add(tlbMain.Buttons(4))
        CmdMgr.Commands(COMMANDS.DELETE_REC).CommandInstances.Add(tlbMain.Buttons(5))
        CmdMgr.Commands(COMMANDS.ACCEPT_CHANGES).CommandInstances.Add(tlbMain.Buttons(7))
        CmdMgr.Commands(COMMANDS.UNDO_CHANGES).CommandInstances.Add(tlbMain.Buttons(8))
        CmdMgr.Commands(COMMANDS.SAVE).CommandInstances.Add(tlbMain.Buttons(10))
        CmdMgr.Commands(COMMANDS.SEARCH).CommandInstances.Add(tlbMain.Buttons(11))
        CmdMgr.Commands(COMMANDS.SHOW_FILTER).CommandInstances.Add(tlbMain.Buttons(13))
        CmdMgr.Commands(COMMANDS.APPLY_FILTER).CommandInstances.Add(tlbMain.Buttons(14))


        Me.MainDataSet = New DataSet

        ' The override must assign DataSource here: the table is added to MainDataSet right after,
        ' and the filter and constraint tables copy its columns, so it has to exist first.
        Me.SetTableDefinition()
        Me.MainDataSet.Tables.Add(Me.DataSource)
        Me.DataSourceView = Me.DataSource.DefaultView

        Me.SetFilterTableDefinition()
        Me.MainDataSet.Tables.Add(Me.FilterSource)

        Me.SetConstraintTableDefinition()
        Me.MainDataSet.Tables.Add(Me.ConstraintSource)

        Me.dbgp = New StatusBarPanel
        Me.dbgp.Text = ""
        Me.dbgp.AutoSize = StatusBarPanelAutoSize.Contents
        Me.stsMain.Panels.Add(Me.dbgp)

        ' Created empty so that the first switch to the filter view builds the filter text boxes,
        ' and so that OnLoad's switch to the data view can loop over it without failing.
        Me.txtfltrs = New ArrayList

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Window mode is set before the view, so setViewMode finds WinMode already View; the data
        ' binding is skipped in the designer.
        MyBase.OnLoad(e) 'frmGenericForm.OnLoad
        Me.setWinMode(WinModeEnum.View)
        If Not Me.DesignMode Then Me.setViewMode(ViewModeEnum.ViewData)
        Me.RefreshView()
    End Sub

    Protected Overridable Sub SetTableDefinition()
        ' The base table has no columns, so unless an override adds columns, the filter and
        ' constraint tables built next also have none.
        DataSource = New DataTable("DataSource")
    End Sub

    Protected Overridable Sub SetFilterTableDefinition()
        Dim dst, dsc As DataColumn

        ' Each column becomes a String column with the same name as in the data table, so a filter
        ' cell can hold an operator together with a value, which BuildFilter appends after the
        ' column name.
        Me.FilterSource = New DataTable("_Filter")

        'crea la tavola flter
        If Not Me.pDataSource Is Nothing Then
            For Each dsc In Me.pDataSource.Columns
                dst = New DataColumn(dsc.ColumnName, GetType(System.String))
                Me.FilterSource.Columns.Add(dst)
            Next
        End If
        ' The single blank row, all DBNull, is the one ApplyFilter reads as Rows(0); with no
        ' values typed, BuildFilter returns an empty string.
        Me.FilterSource.Rows.Add(FilterSource.NewRow)

    End Sub

    Protected Overridable Sub SetConstraintTableDefinition()
        Dim dst, dsc As DataColumn

        ' No row is added here, unlike the filter table, so the constraint view starts empty and
        ' OnCurrent locks it as read-only.
        Me.ConstraintSource = New DataTable("_Constraints")

        If Not Me.pDataSource Is Nothing Then
            For Each dsc In Me.pDataSource.Columns
                dst = New DataColumn(dsc.ColumnName, GetType(System.String))
                Me.ConstraintSource.Columns.Add(dst)
            Next
        End If

    End Sub

#Region " Innert bind before Data,Filter,Constraint "

#Region " Bind source to control "

    'Bind To Data
    Protected Overridable Sub BindTo_Data()
    End Sub
    ''' <summary>
    ''' Switches DisplaySource back to DataSourceView, notifies listeners of the current position,
    ''' then lets the override bind its controls before CaptureEvents hooks the CurrencyManager they
    ''' use.
    ''' </summary>
    Private Sub internal_BindTo_Data()
        Debug.WriteLine("frmBaseBindable.BindTo_Data")

        Me.DisplaySource = Me.DataSourceView

        OnCurrent(Me, New EventArgs)

        Me.BindTo_Data()
        Me.CaptureEvents()
    End Sub

    'Bind to Filter
    Protected Overridable Sub BindTo_Filter()
    End Sub
    Protected txtfltrs As System.Collections.ArrayList
    ''' <summary>
    ''' Builds, on the first call only, one hidden multiline TextBox per binding of the data
    ''' CurrencyManager, placed over the bound control with the same bounds and tagged with its
    ''' field name; later calls reuse them. The tag must match a filter column, which holds because
    ''' the filter columns copy the data column names.
    ''' </summary>
    Private Sub Internal_BindTo_Filter()
        Dim txt As System.Windows.Forms.TextBox
        Dim HostCm As CurrencyManager
        Dim B As Binding
        Dim C As Control
        Debug.WriteLine("frmBaseBindable.BindTo_Filter")

        'questa inner procedure mappa un textbox per filter.
        'La chiave DEVE essere uguale alla key name

        'copia dei binding all'interno delle textbox
        If Me.txtfltrs.Count = 0 Then

            Me.txtfltrs = New ArrayList

            ' The bindings are read while DisplaySource is still the data view, so the text boxes
            ' mirror the data controls.
            HostCm = CType(BindingContext(Me.DisplaySource), CurrencyManager)
            For Each B In HostCm.Bindings

                txt = New System.Windows.Forms.TextBox
                txt.Name = "_fltr_" & B.Control.Name

                Me.Controls.Add(txt)
                txt.Visible = False
                txt.Multiline = True
                txt.ScrollBars = ScrollBars.Vertical

                txt.Top = B.Control.Top
                txt.Left = B.Control.Left
                txt.Width = B.Control.Width
                txt.Height = B.Control.Height

                txt.Tag = B.BindingMemberInfo.BindingField

                Me.txtfltrs.Add(txt)

            Next


        End If

        ' Only after DisplaySource points at the filter view are the text boxes rebound, so each
        ' one edits the matching cell of the filter row.
        Me.DisplaySource = Me.FilterSource.DefaultView
        Me.OnCurrent(Me, New EventArgs)

        'binding fra le textox e Filter data source
        For Each C In Me.txtfltrs
            C.Visible = True

            Me.BindControl(C, "Text", Me.DisplaySource, CType(C.Tag, String))

        Next

        Me.CaptureEvents()
    End Sub


    'Bind to Constraint
    Protected Overridable Sub BindTo_Constraint()

    End Sub
    ''' <summary>
    ''' Only switches DisplaySource to the constraint view and hooks position changes; no control is
    ''' rebound here, so any binding is left to the BindTo_Constraint override.
    ''' </summary>
    Private Sub Internal_BindTo_Constraint()
        Dim CurM As CurrencyManager

        Debug.WriteLine("frmBaseBindable.BindTo_Constraint")
        'esegue il binding originale
        Me.DisplaySource = Me.ConstraintSource.DefaultView

        'Imposta la posizione in base all'evento
        CurM = CType(Me.BindingContext(Me.ConstraintSource), CurrencyManager)
        AddHandler CurM.CurrentChanged, AddressOf Me.CurrentChange

        AddHandler CurM.PositionChanged, AddressOf Me.OnCurrent

        'notify popolation of control
        Me.OnCurrent(Me, New EventArgs)

        'cambia l'entrale dei edit data
        Me.ViewMode = ViewModeEnum.ViewConstraints

    End Sub

#End Region

    ''' <summary>
    ''' Each handler is removed before it is added, so that binding the same view several times
    ''' leaves exactly one subscription per event and each change is handled once.
    ''' </summary>
    Private Sub CaptureEvents()
        Dim CurM As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)


        'Erroneo data handling
        RemoveHandler CurM.ItemChanged, AddressOf Me.ItemChanged
        AddHandler CurM.ItemChanged, AddressOf Me.ItemChanged

        RemoveHandler Me.DisplaySource.ListChanged, AddressOf Me.DisplaySource_ListChanged
        AddHandler Me.DisplaySource.ListChanged, AddressOf Me.DisplaySource_ListChanged

        RemoveHandler CurM.PositionChanged, AddressOf Me.OnCurrent
        AddHandler CurM.PositionChanged, AddressOf Me.OnCurrent

        ' Each bound control's Validated event refreshes the row state in the status panel after
        ' the control pushes its value.
        For Each Bnd As Binding In CurM.Bindings
            RemoveHandler Bnd.Control.Validated, AddressOf Me.BoundControl_Validated
            AddHandler Bnd.Control.Validated, AddressOf Me.BoundControl_Validated

        Next

    End Sub

#End Region

#Region " Innert Set Widgets State based on window view "

    'push viewenabled state
    Protected Overridable Sub SetWidgetState_Data()
    End Sub
    Protected Overridable Sub SetWidgetState_Filter()
    End Sub
    Protected Overridable Sub SetWidgetState_Constraint()
    End Sub

#End Region

#Region " Other Control "

    Private Sub BoundControl_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Me.dbgp.Text = Me.GetRowState
    End Sub

    'Metodo di utth
    Protected Sub BindControl(ByVal Control As Control, ByVal ControlProperty As String, ByVal DataSource As Object, ByVal DataSourceMember As String)

        ' On Mono a Binding that Clear removes stays hooked to the control's Validating and would
        ' go on writing the text into its old source, so it is silenced first.
        For Each Old As Binding In Control.DataBindings
            Old.DataSourceUpdateMode = DataSourceUpdateMode.Never
        Next
        Control.DataBindings.Clear()

        Dim B As New Binding(ControlProperty, DataSource, DataSourceMember)
        AddHandler B.Format, AddressOf Me.Default_Format_Text
        AddHandler B.Parse, AddressOf Me.Default_Parse_Text

        Control.DataBindings.Add(B)

    End Sub

    ''' <summary>
    ''' Describes the current row for the status panel, for example a row being edited after a save
    ''' reads "Row modified. it has proposed version."; an unset DisplaySource gives an empty string
    ''' and an empty view gives "no row.".
    ''' </summary>
    Public Function GetRowState() As String
        Dim CurrM As CurrencyManager
        Dim CurrDRV As DataRowView
        Dim RS As String


        If Me.DisplaySource Is Nothing Then Return ""

        CurrM = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)


        If CurrM.Count = 0 Then Return "no row."

        CurrDRV = CType(CurrM.Current, DataRowView)

        If CurrDRV.Row.RowState = DataRowState.Added Then
            RS = "Row added."
        ElseIf CurrDRV.Row.RowState = DataRowState.Detached Then
            RS = "Row detached."
        ElseIf CurrDRV.Row.RowState = DataRowState.Modified Then
            RS = "Row modified."
        ElseIf CurrDRV.Row.RowState = DataRowState.Deleted Then
            RS = "Row deleted."
        ElseIf CurrDRV.Row.RowState = DataRowState.Unchanged Then
            RS = "Not changed yet."
        End If

        If CurrDRV.Row.HasVersion(DataRowVersion.Proposed) Then
            RS = RS & " it has proposed version."
        End If

        Return RS

    End Function
    ''' <summary>
    ''' The value is written inside BeginEdit, so it stays a proposed version until FriendSave ends
    ''' the edit or FriendRestore cancels it; only a DataException is caught and shown.
    ''' </summary>
    Public Sub SetColumnValue(ByVal ColumnName As String, ByVal Value As Object)
        Dim itm As DataRowView = Me.CurrentRow

        Try
            'use System.Data.DataRowView to update data using the specified method
            itm.BeginEdit()
            itm(ColumnName) = Value
            Me.RefreshView()
            Return

        Catch ex As DataException
            System.Windows.Forms.MessageBox.Show(ex.Message, "Update error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Default_Format_Text(ByVal sender As Object, ByVal e As ConvertEventArgs)
        ' A DBNull value is shown as 12/31/1899 for date columns, 0 for Long columns and "(vuoto)"
        ' for anything else. Default_Parse_Text turns "(vuoto)" back into DBNull.
        ' The column's type is read from the binding, since a text box asks for String whatever it is;
        ' the value is handed over in the type asked for, as Mono's Binding drops any other.
        Dim ColumnType As System.Type
        With CType(sender, Binding)
            ColumnType = .BindingManagerBase.GetItemProperties().Find(.BindingMemberInfo.BindingField, True).PropertyType
        End With
        ' Values that are not DBNull pass through unchanged.
        If TypeOf e.Value Is System.DBNull Then
            If ColumnType Is GetType(System.DateTime) Then
                e.Value = Convert.ChangeType(#12/31/1899#, e.DesiredType)
            ElseIf ColumnType Is GetType(Long) Then
                e.Value = Convert.ChangeType(0, e.DesiredType)
            Else
                e.Value = "(vuoto)"
            End If
        End If
    End Sub

    Private Sub Default_Parse_Text(ByVal sender As Object, ByVal e As ConvertEventArgs)
        ' Mono's binding writes into the row without the BeginEdit that .NET's makes first: an
        ' editable row is put in edit here, so the typed value stays proposed until Accept or Discard.
        With CType(CType(sender, Binding).BindingManagerBase.Current, DataRowView)
            If .DataView.AllowEdit Then .BeginEdit()
        End With
        ' Only a string is mapped, whatever the target type. An empty box or "(vuoto)" becomes
        ' DBNull, so a null shown as "(vuoto)" goes back as null and an empty filter cell adds no condition.
        If TypeOf e.Value Is String Then
            If e.Value = "(vuoto)" Or e.Value = "" Then
                e.Value = System.DBNull.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Locks the form when the bound view is empty, and unlocks it in Edit mode when rows exist; in
    ''' View mode with rows the lock is left unchanged. Handlers are called one by one through the
    ''' invocation list so that an exception in one is swallowed and the rest still run.
    ''' </summary>
    Protected Overridable Sub OnCurrent(ByVal sender As Object, ByVal e As EventArgs)
        Debug.WriteLine("frmBaseBindable.OnCurrent")
        Dim CurM As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

        If CurM.Count = 0 Then
            Me.SetReadonly(True)
        ElseIf Me.WinMode = WinModeEnum.Edit Then
            Me.SetReadonly(False)
        End If

        If Not CurrentEvent Is Nothing Then
            Dim Dlg As System.Delegate
            For Each Dlg In CurrentEvent.GetInvocationList()
                Try
                    Dlg.DynamicInvoke(New Object() {sender, New CurrentEventArgs(CurM.Position)})
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Any exception thrown by a WindowModeChanged handler is swallowed, so a failing listener does
    ''' not stop the mode change.
    ''' </summary>
    Protected Overridable Sub OnWindowModeChange(ByVal sender As Object, ByVal e As EventArgs)
        Debug.WriteLine("frmBaseBindable.OnWindowModeChange")
        Try
            RaiseEvent WindowModeChanged(sender, New WindowModeEventArgs(Me.WinMode))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ItemChanged(ByVal sender As Object, ByVal e As ItemChangedEventArgs)
        Debug.WriteLine("frmBaseBindable.ItemChange")
    End Sub

    Private Sub CurrentChange(ByVal sender As Object, ByVal e As EventArgs)
        Debug.WriteLine("frmBaseBindable.CurrentChange : changed position.")
    End Sub

    ''' <summary>
    ''' A moved item re-runs OnCurrent to recheck the lock and report the position; changed, reset,
    ''' added and deleted items call RefreshView, which refreshes the bindings, toolbar and status
    ''' panel; other change types are only traced.
    ''' </summary>
    Private Sub DisplaySource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        Debug.WriteLine("frmBaseBindable.ListChanged: type:" & CStr(e.ListChangedType))
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemMoved Then
            Me.OnCurrent(sender, e)
            Debug.WriteLine("list:Moved")
        ElseIf e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
            Debug.WriteLine("list:ItemChanged")
            Me.RefreshView()
        ElseIf e.ListChangedType = System.ComponentModel.ListChangedType.Reset Then
            Me.RefreshView()
            Debug.WriteLine("list:Reset")
        ElseIf e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded Then
            Me.RefreshView()
            Debug.WriteLine("list:ItemAdded")
        ElseIf e.ListChangedType = System.ComponentModel.ListChangedType.ItemDeleted Then
            Me.RefreshView()
            Debug.WriteLine("list:ItemDeleted")
        End If
    End Sub

#End Region

#Region " Custom property Set/Get "

    'Returnle sede corrente
    Public ReadOnly Property CurrentRow() As DataRowView
        Get
            ' Gives Nothing when the bound view is empty or has no current item, so callers must
            ' check before use.
            Dim CurrM As CurrencyManager

            CurrM = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

            If CurrM.Count = 0 Then Return Nothing

            If CurrM.Current Is Nothing Then Return Nothing

            Return CType(CurrM.Current, DataRowView)
        End Get
    End Property

    ''' <summary>
    ''' A row is dirty only while it has a proposed version, that is between BeginEdit and
    ''' EndCurrentEdit or CancelCurrentEdit; without a bound view or rows it reports False.
    ''' </summary>
    Public ReadOnly Property isDirty() As Boolean
        Get
            Dim CurrM As CurrencyManager
            If Me.DisplaySource Is Nothing Then Return False

            CurrM = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)
            If CurrM.Count = 0 Then Return False

            With CType(CurrM.Current, DataRowView).Row
                Return .HasVersion(DataRowVersion.Proposed)
            End With
        End Get
    End Property

    'DataTable property
    Public Property DataSource() As DataTable
        Get
            Return Me.pDataSource
        End Get
        Set(ByVal Value As DataTable)
            ' The first non-null table is kept as the bound table; every later assignment merges
            ' its rows into MainDataSet, where they go to the table of the same name, and
            ' MissingSchemaAction.Ignore drops columns and tables that are not already defined,
            ' with preserveChanges False letting the incoming values overwrite current ones.
            If Me.pDataSource Is Nothing And Not Value Is Nothing Then
                'qui cisi doveva resettare il datatable
                Me.pDataSource = Value
            Else
                Me.MainDataSet.Merge(Value, False, MissingSchemaAction.Ignore)
                Me.RefreshView()
            End If
        End Set
    End Property

#End Region

#Region " Move and Commit "

    ''' <summary>
    ''' A dirty row is offered for saving first; answering Cancel makes FriendSave throw
    ''' cancelException, which the Catch shows in a message box, and the move is skipped.
    ''' </summary>
    Public Sub MoveTo(ByVal position As PositionEnum)
        Dim Cm As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

        Try
            If Me.isDirty Then Me.FriendSave(True)
            Select Case position
                Case PositionEnum.First : Cm.Position = 0
                Case PositionEnum.Previous : Cm.Position = Cm.Position - 1
                Case PositionEnum.Next : Cm.Position = Cm.Position + 1
                Case PositionEnum.Last : Cm.Position = Cm.Count - 1
                Case PositionEnum.New : Cm.AddNew()
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Me.dbgp.Text = Me.GetRowState
    End Sub

    Public Sub AddRecord()
        Dim CurrM As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

        Try
            CurrM.AddNew()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Removes the row at the current position, and does nothing on an empty view; errors go back
    ''' to the caller.
    ''' </summary>
    Public Sub DeleteRecord()
        Dim CurrM As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

        Try
            If CurrM.Count > 0 Then CurrM.RemoveAt(CurrM.Position)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'metodo di salvataggio
    Protected Overridable Sub CommitSave(ByVal table As DataTable)

    End Sub

    ''' <summary>
    ''' Ends the current edit, after asking when DisplayWarning is True: Yes or no prompt commits
    ''' the row, No cancels the edit, Cancel throws cancelException. Without a prompt rs stays
    ''' DialogResult.None, so the Not DisplayWarning test chooses the commit branch. CommitSave runs
    ''' per row only in Row transaction mode, and errors from the commit are shown instead of
    ''' rethrown.
    ''' </summary>
    Public Overloads Sub FriendSave(Optional ByVal DisplayWarning As Boolean = False)
        Dim CurrM As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)
        Dim rs As DialogResult

        Cursor.Current = Cursors.WaitCursor
        If CurrM.Count > 0 Then
            With CType(CurrM.Current, DataRowView)
                If DisplayWarning Then
                    rs = MessageBox.Show("Do you want to save changes ?", "Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If

                If rs = DialogResult.Cancel Then
                    Throw New cancelException("User cancel error.")
                ElseIf Not DisplayWarning Or rs = Windows.Forms.DialogResult.Yes Then
                    Try
                        CurrM.EndCurrentEdit()
                        If Me.p_TransactionMode = TransactionModeEnum.Row Then Me.CommitSave(Me.DisplaySource.Table)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    CurrM.CancelCurrentEdit()
                End If
                CurrM.Refresh()
            End With

        End If

        Cursor.Current = Cursors.Default
        Me.dbgp.Text = Me.GetRowState

    End Sub

    ''' <summary>
    ''' Cancels the current edit, which drops the proposed values; with DisplayWarning, answering
    ''' Cancel to the prompt keeps them.
    ''' </summary>
    Public Overloads Sub FriendRestore(Optional ByVal DisplayWarning As Boolean = False)
        Dim CurrM As CurrencyManager = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)


        If CurrM.Count > 0 Then
            With CType(CurrM.Current, DataRowView)
                Dim rs As Boolean = True

                If DisplayWarning Then
                    If MessageBox.Show("Do you want to discard changes ?", "Confirmation", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        rs = False
                    End If
                End If
                If rs Then
                    CurrM.CancelCurrentEdit()
                End If

            End With
        End If
        Me.dbgp.Text = Me.GetRowState
    End Sub

#End Region

#Region "Set Window and View Mode"

    Public Sub setWinMode(ByVal Mode As WinModeEnum)
        ' Moving focus to the toolbar validates the control being edited, so its value reaches the
        ' row before isDirty is checked below.
        Me.tlbMain.Select()

        Select Case Mode
            Case WinModeEnum.View
                ' View mode is entered only from the data view; from the filter or constraint view
                ' the call returns without changing anything.
                If Me.ViewMode <> ViewModeEnum.ViewData Then
                    Exit Sub
                End If
                If Me.isDirty Then
                    Try
                        Me.FriendSave(True)
                    Catch ex1 As Exception
                        ' A Cancel answer or any save error aborts the switch, leaving the window
                        ' in Edit mode.
                        Exit Sub
                    End Try
                End If
                Me.DataSourceView.AllowDelete = False
                Me.DataSourceView.AllowEdit = False
                Me.DataSourceView.AllowNew = False

                ' Locked after the view: on Mono each of these fires PositionChanged, and OnCurrent
                ' unlocks while WinMode is still Edit.
                Me.SetReadonly(True)

                Me.StatusBarText = "View only mode."

            Case WinModeEnum.Edit
                ' The lock is lifted before the view is opened to editing, the reverse of the View
                ' branch.
                Me.SetReadonly(False)

                Me.DataSourceView.AllowDelete = True
                Me.DataSourceView.AllowEdit = True
                Me.DataSourceView.AllowNew = True

                Me.StatusBarText = "Edit mode."
        End Select

        ' WinMode is stored only after the branch succeeds, so an early Exit Sub above leaves the
        ' old mode and raises no event.
        Me.WinMode = Mode
        Me.RefreshView()
        Me.OnWindowModeChange(Me, New WindowModeEventArgs(WinMode))

    End Sub

    Public Sub setViewMode(ByVal Mode As ViewModeEnum)
        Dim Cm As CurrencyManager

        'Messaggio per il salvataggio
        If Me.isDirty Then
            Try
                If Me.ViewMode = ViewModeEnum.ViewData Then
                    Me.FriendSave(True)
                Else
                    Me.FriendSave()
                End If

            Catch ex As cancelException
                Throw ex
            End Try
        End If

        Me.ViewMode = Mode

        Select Case Mode
            Case ViewModeEnum.ViewData

                'edit data
                Me.internal_BindTo_Data()

                'nsonde i filtri ricari i binding per la textbox
                Dim ctrl As Control
                ' Rebinding the filter text boxes to the data view detaches them from the filter
                ' row before they are hidden.
                For Each ctrl In txtfltrs
                    Me.BindControl(ctrl, "Text", Me.DisplaySource, CType(ctrl.Tag, String))
                    ctrl.Visible = False
                Next

                Me.SetWidgetState_Data()
                Cm = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

            Case ViewModeEnum.ViewFilters

                'edit filter
                Me.Internal_BindTo_Filter()

                'setta i textbox come visibili sul form affinchè possano essere good coloro :-))
                Dim ctrl As Control
                For Each ctrl In txtfltrs
                    ctrl.BringToFront()
                    ctrl.Visible = True
                Next

                Me.SetWidgetState_Filter()
                Cm = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

                'se non ci sono righe inserisce per far editare i valori filtro
                If Cm.Count = 0 Then
                    Cm.AddNew()
                    Me.FriendSave(False)
                End If

                'cambia editmode
                Me.setWinMode(WinModeEnum.Edit)

                'case view constraint
            Case ViewModeEnum.ViewConstraints

                Me.Internal_BindTo_Constraint()
                Me.SetWidgetState_Constraint()
                Cm = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)

        End Select


        'Refresh data for the current view
        If Cm.Count > 0 Then
            Cm.Refresh()
        Else
            Dim b As Binding
            For Each b In Cm.Bindings
                b.Control.ResetText()
            Next
        End If
    End Sub

#End Region

#Region " Filter and SQL Selection "

    ''' <summary>
    ''' Reads the single filter row and, when it yields an expression, replaces DataSourceView with
    ''' a filtered view that shows added, modified and unchanged rows but hides deleted ones. A bad
    ''' expression is reported and the previous view kept; the form then returns to the data view.
    ''' </summary>
    Public Sub ApplyFilter()
        Dim r As DataRow = Me.FilterSource.Rows(0)
        Dim str As String

        str = Me.BuildFilter(r)
        If str <> "" Then
            Try
                Me.DataSourceView = New DataView(Me.DataSource, str, "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Unchanged)
            Catch E As Exception
                MessageBox.Show(E.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
        Me.FilterApplied = True
        Me.setViewMode(ViewModeEnum.ViewData)
    End Sub

    Public Sub RemoveFilter()
        ' The filtered view is let go, or it stays on the table and refreshes the form on every change.
        RemoveHandler Me.DataSourceView.ListChanged, AddressOf Me.DisplaySource_ListChanged
        If Not Me.DataSourceView Is Me.DataSource.DefaultView Then Me.DataSourceView.Dispose()
        Me.DataSourceView = Me.DataSource.DefaultView
        Me.FilterApplied = False
        Me.setViewMode(ViewModeEnum.ViewData)
    End Sub

    'Metodo di uttilità
    Private Function BuildFilter(ByVal R As DataRow) As String
        Dim DSC As DataColumn
        Dim Key As String
        Dim Values As String
        Dim Str As String
        Dim I As Integer
        Dim Arr As New ArrayList
        For Each DSC In R.Table.Columns
            If Not TypeOf R.Item(DSC.Ordinal) Is System.DBNull Then
                Key = DSC.ColumnName
                Values = CType(R.Item(DSC.Ordinal), String)
                Arr.Add(Key & " " & Values)
            End If
        Next

        'assembla la sotringa di artificio
        I = 1
        If Arr.Count > 0 Then
            Str = CType(Arr.Item(0), String)
            While I < Arr.Count
                Str = CType(Str & " AND " & Arr.Item(I), String)
                I = I + 1
            End While
        End If

        Return Str
    End Function

    'editabilita complessiva
    Public Property [Readonly]() As Boolean
        Get
            Return Me.p_isReadonly
        End Get
        Set(ByVal Value As Boolean)
            Me.SetReadonly(Value)
            Return
        End Set
    End Property

    ''' <summary>
    ''' The base version only records the flag returned by Readonly; OnCurrent and setWinMode call
    ''' it whenever the lock changes.
    ''' </summary>
    Protected Overridable Sub SetReadonly(ByVal Value As Boolean)
        If Value Then
            Me.p_isReadonly = True
        Else
            Me.p_isReadonly = False
        End If

    End Sub

    'reperimento dei dati commandato using constraint
    Protected Overridable Function RetriveDisplayData(ByVal Constraint As String) As DataTable
        Return Nothing
    End Function

    'create string where
    Private Function BuildConstraints(ByVal arrConstr As ArrayList) As String
        Dim rs As String = " WHERE "
        Dim ob As Object

        If Not arrConstr Is Nothing AndAlso arrConstr.Count > 0 Then
            For Each ob In arrConstr
                rs = rs & CType(ob, String) & " AND "
            Next
            rs = rs.Substring(0, rs.Length - 4)
        Else
            rs = ""
        End If

        Return rs
    End Function

#End Region

#Region " Command handlers "

    Public Sub VIEW_MODE_Command(ByVal cmd As Command)
        Me.setWinMode(WinModeEnum.View)
        Me.RefreshView()
    End Sub

    Public Sub EDIT_MODE_Command(ByVal cmd As Command)
        Me.setWinMode(WinModeEnum.Edit)
        Me.RefreshView()
    End Sub

    Public Sub NEW_REC_Command(ByVal cmd As Command)
        'aggiunge un nuovo record
        Me.MoveTo(PositionEnum.New)
    End Sub

    Public Sub DELETE_REC_Command(ByVal cmd As Command)
        'cancella un record
        Me.DeleteRecord()
    End Sub

    ''' <summary>
    ''' Commits only the current row's edit; saving the table happens in SAVE_Command, or in
    ''' FriendSave when the transaction mode is Row.
    ''' </summary>
    Public Sub ACCEPT_CHANGES_Command(ByVal cmd As Command)
        Me.FriendSave(False)
        Me.RefreshView()
    End Sub

    Public Sub UNDO_CHANGES_Command(ByVal cmd As Command)
        Me.FriendRestore(False)
        Me.RefreshView()
    End Sub

    ''' <summary>
    ''' Commits the current edit, then passes the whole bound table to CommitSave; any failure is
    ''' shown and the view is not refreshed.
    ''' </summary>
    Public Sub SAVE_Command(ByVal cmd As Command)
        Try
            Me.FriendSave(False)
            Me.CommitSave(Me.DisplaySource.Table)
            Me.RefreshView()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
    End Sub

    Public Sub SEARCH_Command(ByVal cmd As Command)
        Me.DataSource = Me.RetriveDisplayData("")
        Me.RefreshView()
    End Sub

    ''' <summary>
    ''' Toggles between the filter view and the data view; opening the filter view first drops an
    ''' applied filter, so the filter is edited against the full table.
    ''' </summary>
    Public Sub SHOW_FILTER_Command(ByVal cmd As Command)
        Try
            ' A pending edit is asked about before the filter changes; Cancel stops the command.
            If Me.ViewMode = ViewModeEnum.ViewData And Me.isDirty Then Me.FriendSave(True)
            If Me.ViewMode = ViewModeEnum.ViewFilters Then
                Me.setViewMode(ViewModeEnum.ViewData)
            Else
                If Me.FilterApplied Then
                    Me.RemoveFilter()
                End If
                Me.setViewMode(ViewModeEnum.ViewFilters)
            End If
        Catch ex As cancelException
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the filter. Leaving the filter view first makes setViewMode commit the typed filter
    ''' values silently, so ApplyFilter reads them from the filter row; a Cancel answer ends the
    ''' command with no message.
    ''' </summary>
    Public Sub APPLY_FILTER_Command(ByVal cmd As Command)
        Try
            If Me.ViewMode = ViewModeEnum.ViewData And Me.isDirty Then Me.FriendSave(True)
            If Not Me.FilterApplied Then
                If Me.ViewMode <> ViewModeEnum.ViewData Then
                    Me.setViewMode(ViewModeEnum.ViewData)
                End If
                Me.ApplyFilter()
            Else
                Me.RemoveFilter()
            End If
        Catch ex As cancelException
        End Try
    End Sub

#End Region

#Region " Update command handlers "

    ''' <summary>
    ''' Takes a Command argument, and is distinct from the parameterless overload that
    ''' RefreshToolsBar uses, which also sets the Pushed state.
    ''' </summary>
    Public Overloads Sub UpdateVIEW_MODE_Command(ByVal cmd As Command)
        Me.tbbEdit.Enabled = True
        Me.tbbView.Enabled = True
        Me.tbbAcceptChanges.Enabled = False
        Me.tbbDiscardChanges.Enabled = False
        Me.tbbNewRec.Enabled = True
    End Sub

    Public Overloads Sub UpdateEDIT_MODE_Command(ByVal cmd As Command)
        Me.tbbEdit.Enabled = True
        Me.tbbView.Enabled = True
        Me.tbbSave.Enabled = True
        Me.tbbDiscardChanges.Enabled = True
        Me.tbbNewRec.Enabled = True
    End Sub

    ''' <summary>
    ''' The button appears checked while the filter view is shown.
    ''' </summary>
    Public Sub UpdateSHOW_FILTER_Command(ByVal cmd As Command)
        If Me.ViewMode = ViewModeEnum.ViewFilters Then
            cmd.Checked = True
        Else
            cmd.Checked = False
        End If
    End Sub

    Public Sub UpdateAPPLY_FILTER_Command(ByVal cmd As Command)
        If Me.FilterApplied Then
            cmd.Checked = True
        Else
            cmd.Checked = False
        End If
    End Sub

#End Region

#Region " Update form state "

    'look to the overridable refreshview in frmgeneric
    Public Overrides Sub RefreshView()
        Debug.WriteLine("frmBaseBindable.RefreshView")
        Dim CM As CurrencyManager

        ' The base form refreshes first, then the bound CurrencyManager, the toolbar and the
        ' status panel; the row state is not read in the designer.
        MyBase.RefreshView()

        'update root contrl
        If Not Me.DisplaySource Is Nothing Then
            CM = CType(Me.BindingContext(Me.DisplaySource), CurrencyManager)
            CM.Refresh()
        End If


        'Updtae Toolbar
        Me.RefreshToolsBar()
        If Not Me.DesignMode Then dbgp.Text = Me.GetRowState
    End Sub

    'refresh tool bar
    Overloads Sub RefreshToolsBar()
        Select Case Me.WinMode
            Case WinModeEnum.View
                Me.UpdateVIEW_MODE_Command()

            Case WinModeEnum.Edit
                Me.UpdateEDIT_MODE_Command()

        End Select
    End Sub

    ''' <summary>
    ''' In Edit mode every editing button is enabled, and the Edit and View buttons act as a pushed
    ''' pair.
    ''' </summary>
    Overloads Sub updateEDIT_MODE_Command()
        Me.tbbEdit.Enabled = True
        Me.tbbEdit.Pushed = True

        Me.tbbView.Enabled = True
        Me.tbbView.Pushed = False

        Me.tbbNewRec.Enabled = True
        Me.tbbDeleteRec.Enabled = True
        Me.tbbAcceptChanges.Enabled = True
        Me.tbbDiscardChanges.Enabled = True
        Me.tbbSave.Enabled = True
        Me.tbbSearch.Enabled = True
    End Sub

    ''' <summary>
    ''' In View mode the editing, saving and searching buttons are disabled, leaving only the mode
    ''' buttons.
    ''' </summary>
    Overloads Sub UpdateVIEW_MODE_Command()
        Me.tbbEdit.Enabled = True
        Me.tbbEdit.Pushed = False

        Me.tbbView.Enabled = True
        Me.tbbView.Pushed = True

        Me.tbbNewRec.Enabled = False
        Me.tbbDeleteRec.Enabled = False
        Me.tbbAcceptChanges.Enabled = False
        Me.tbbDiscardChanges.Enabled = False
        Me.tbbSave.Enabled = False
        Me.tbbSearch.Enabled = False
    End Sub
#End Region

    ''' <summary>
    ''' Reads and writes the first status bar panel; the row-state panel dbgp is added after it in
    ''' Initialize.
    ''' </summary>
    Public Property StatusBarText() As String
        Get
            Return Me.stsMain.Panels(0).Text
        End Get
        Set(ByVal Value As String)
            Me.stsMain.Panels(0).Text = Value
        End Set
    End Property

End Class
