Imports System.IO
Imports BindingBestPractice
Imports Mono.Data.Sqlite

''' <summary>
''' BindingBest as its Main creates it, on a copy of BindingTestDB.mdb in a new working folder.
''' </summary>
Public Class BindingBestTests
    Implements IDisposable

    ' tlbMain.Buttons indexes; 0 is Close.
    Const ViewButton As Integer = 1, EditButton As Integer = 2, NewButton As Integer = 4, DeleteButton As Integer = 5
    Const AcceptButton As Integer = 7, DiscardButton As Integer = 8, SaveButton As Integer = 10, SearchButton As Integer = 11
    ''' <summary>
    ''' ClickButton raises OnButtonClick for the button at one of these indexes, so reordering
    ''' tlbMain's buttons makes the tests press different commands.
    ''' </summary>
    Const ShowFilterButton As Integer = 13, ApplyFilterButton As Integer = 14

    ''' <summary>
    ''' Start replaces this form, so Dispose reaches only the latest instance.
    ''' </summary>
    Private Frm As BindingBest

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test gets its own copy of the database
    ''' in a fresh random folder.
    ''' </summary>
    Public Sub New()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Dir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BindingTestDB.mdb"), Path.Combine(Dir, "BindingTestDB.mdb"))
        ' Relative file names now resolve inside the new folder, which is how the SqliteConnection
        ' in SearchReloadsAProjectChangedInTheDatabase reaches this test's copy.
        Environment.CurrentDirectory = Dir
        Me.Start()
    End Sub

    ''' <summary>
    ''' Show runs the form's load, so the first project is bound before any assertion. Tests call
    ''' Start again to reopen the form on the same file.
    ''' </summary>
    Private Sub Start()
        Me.Frm = New BindingBest
        Me.Frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Searches nested controls and takes the first match. A name that no control has throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Function Ctl(ByVal Name As String) As Control
        Return Find(Me.Frm, Name)
    End Function

    Private Sub Click(ByVal Name As String)
        CType(Me.Ctl(Name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Panel 1 holds the current row's state, while the mode text is read from StatusBarText.
    ''' </summary>
    Private Function RowState() As String
        Return CType(Me.Ctl("stsMain"), StatusBar).Panels(1).Text
    End Function

    <Fact()> Sub StartShowsFirstProjectInViewMode()
        Assert.Equal("Archive migration", Ctl("txtProjName").Text)
        Assert.Equal("1 di 4", Ctl("txtRecNumber").Text)
        Assert.Equal("View only mode.", Frm.StatusBarText)
        Assert.Equal("Not changed yet.", RowState())
        Assert.True(CType(Ctl("txtProjName"), TextBox).ReadOnly)
        Assert.False(Ctl("dtpStartDate").Enabled)
    End Sub

    ''' <summary>
    ''' With four rows, First and Prev are disabled on row 1, and Next and Last are disabled on row
    ''' 4.
    ''' </summary>
    <Fact()> Sub NavButtonsMoveAndDisableAtTheEnds()
        Click("cmdNext")
        Assert.Equal("Billing portal", Ctl("txtProjName").Text)
        Assert.True(Ctl("cmdFirst").Enabled)
        Click("cmdLast")
        Assert.Equal("4 di 4", Ctl("txtRecNumber").Text)
        Assert.False(Ctl("cmdNext").Enabled Or Ctl("cmdLast").Enabled)
        Click("cmdPrev")
        Assert.Equal("Customer survey", Ctl("txtProjName").Text)
        Click("cmdFirst")
        Assert.Equal("Archive migration", Ctl("txtProjName").Text)
        Assert.False(Ctl("cmdFirst").Enabled Or Ctl("cmdPrev").Enabled)
    End Sub

    ''' <summary>
    ''' "3" moves to row 3. "9", past the four rows, and "abc", not a number, are both rejected, so
    ''' the form stays on row 3 and the box is rewritten to "3 di 4" each time.
    ''' </summary>
    <Fact()> Sub RecordNumberAndEnterMovesThereAndRejectsOthers()
        For Each Typed As String In New String() {"3", "9", "abc"}
            Ctl("txtRecNumber").Text = Typed
            Raise(Ctl("txtRecNumber"), "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("Customer survey", Ctl("txtProjName").Text)
            Assert.Equal("3 di 4", Ctl("txtRecNumber").Text)
        Next
    End Sub

    ''' <summary>
    ''' Edit unlocks the editable fields, but txtProjID stays read-only. Save and cmdNew are enabled
    ''' in Edit mode and disabled again in View mode.
    ''' </summary>
    <Fact()> Sub EditUnlocksFieldsAndViewLocksThem()
        ClickButton(Frm, EditButton)
        Assert.False(CType(Ctl("txtProjName"), TextBox).ReadOnly)
        Assert.True(CType(Ctl("txtProjID"), TextBox).ReadOnly)
        Assert.True(CType(Ctl("tlbMain"), ToolBar).Buttons(SaveButton).Enabled)
        Assert.True(Ctl("cmdNew").Enabled)
        Assert.Equal("Edit mode.", Frm.StatusBarText)
        ClickButton(Frm, ViewButton)
        Assert.True(CType(Ctl("txtProjName"), TextBox).ReadOnly)
        Assert.False(CType(Ctl("tlbMain"), ToolBar).Buttons(SaveButton).Enabled)
        Assert.False(Ctl("cmdNew").Enabled)
        Assert.Equal("View only mode.", Frm.StatusBarText)
    End Sub

    ''' <summary>
    ''' A new row is appended after the four loaded ones, and its ID, here 5, is filled in before
    ''' anything is typed.
    ''' </summary>
    <Fact()> Sub NewRecordGetsTheNextId()
        ClickButton(Frm, EditButton)
        Click("cmdNew")
        Assert.Equal("5", Ctl("txtProjID").Text)
        Assert.Equal("5 di 5", Ctl("txtRecNumber").Text)
    End Sub

    ''' <summary>
    ''' Deleting row 1 removes it from the view at once, so the count drops to 3 and the former
    ''' second project becomes row 1.
    ''' </summary>
    <Fact()> Sub DeleteRecordTakesTheRowOutOfTheView()
        ClickButton(Frm, EditButton)
        ClickButton(Frm, DeleteButton)
        Assert.Equal("1 di 3", Ctl("txtRecNumber").Text)
        Assert.Equal("Billing portal", Ctl("txtProjName").Text)
    End Sub

    ''' <summary>
    ''' Accept commits the text to the row without writing the file. Discard then drops only the
    ''' unaccepted "Yota".
    ''' </summary>
    <Fact()> Sub AcceptMarksTheRowAndDiscardPutsTheValueBack()
        ClickButton(Frm, EditButton)
        TypeInto(Ctl("txtProjName"), "Zeta")
        ClickButton(Frm, AcceptButton)
        Assert.Equal("Row modified.", RowState())
        TypeInto(Ctl("txtProjName"), "Yota")
        ClickButton(Frm, DiscardButton)
        Assert.Equal("Zeta", Ctl("txtProjName").Text)
    End Sub

    ''' <summary>
    ''' Leaving a row with an unaccepted edit opens the save prompt. Cancel there brings up a second
    ''' box with the cancel error, and the form keeps row 1 and the typed text.
    ''' </summary>
    <Fact()> Sub LeavingAnEditedRowAsksAndCancelStays()
        ClickButton(Frm, EditButton)
        TypeInto(Ctl("txtProjName"), "Zeta")
        Assert.Equal(New String() {"Do you want to save changes ?", "User cancel error."}, MessageBoxes(DialogResult.Cancel, Sub() Click("cmdNext")))
        Assert.Equal("1 di 4", Ctl("txtRecNumber").Text)
        Assert.Equal("Zeta", Ctl("txtProjName").Text)
    End Sub

    ''' <summary>
    ''' The new row's ProjName is null, so Accept breaks the column's non-null rule, and the
    ''' DataTable's message is shown.
    ''' </summary>
    <Fact()> Sub AcceptingANewRowWithoutNameShowsTheDataError()
        ClickButton(Frm, EditButton)
        ClickButton(Frm, NewButton)
        Assert.Equal(New String() {"Column 'ProjName' does not allow nulls."}, MessageBoxes(DialogResult.OK, Sub() ClickButton(Frm, AcceptButton)))
    End Sub

    ''' <summary>
    ''' Edits row 1, deletes the last row, adds "Echo" and saves. Reopening from the file shows all
    ''' three changes, and 4 - 1 + 1 leaves four rows.
    ''' </summary>
    <Fact()> Sub SaveWritesEditedNewAndDeletedRows()
        ClickButton(Frm, EditButton)
        TypeInto(Ctl("txtProjName"), "Zeta")
        ClickButton(Frm, AcceptButton)
        Click("cmdLast")
        ClickButton(Frm, DeleteButton)
        ClickButton(Frm, NewButton)
        TypeInto(Ctl("txtProjName"), "Echo")
        ClickButton(Frm, AcceptButton)
        ClickButton(Frm, SaveButton)
        Frm.Dispose()

        Me.Start()
        Assert.Equal("Zeta", Ctl("txtProjName").Text)
        Click("cmdLast")
        Assert.Equal("Echo", Ctl("txtProjName").Text)
        Assert.Equal("4 di 4", Ctl("txtRecNumber").Text)
    End Sub

    ''' <summary>
    ''' Criteria go into the _fltr_ boxes named after each data field, and the two together leave
    ''' only Customer survey. A second Apply removes the filter.
    ''' </summary>
    <Fact()> Sub FilterShowsMatchingRowsUntilAppliedAgain()
        ClickButton(Frm, ShowFilterButton)
        TypeInto(Ctl("_fltr_txtProgress"), "> 40")
        TypeInto(Ctl("_fltr_txtProjName"), "LIKE 'C%'")
        ClickButton(Frm, ApplyFilterButton)
        Assert.Equal("Customer survey", Ctl("txtProjName").Text)
        Assert.Equal("1 di 1", Ctl("txtRecNumber").Text)
        ClickButton(Frm, ApplyFilterButton)
        Assert.Equal("1 di 4", Ctl("txtRecNumber").Text)
    End Sub

    ''' <summary>
    ''' A filter is applied and removed in Edit mode, then a name filter follows. No prompt opens,
    ''' and GetChanges returning Nothing shows that no row was altered by the filter text.
    ''' </summary>
    <Fact()> Sub SecondFilterByNameChangesNoProject()
        ClickButton(Frm, EditButton)
        ClickButton(Frm, ShowFilterButton)
        TypeInto(Ctl("_fltr_txtProgress"), "> 60")
        ClickButton(Frm, ApplyFilterButton)
        ClickButton(Frm, ApplyFilterButton)
        ClickButton(Frm, ShowFilterButton)
        TypeInto(Ctl("_fltr_txtProjName"), "LIKE 'C%'")
        Assert.Empty(MessageBoxes(DialogResult.Yes, Sub() ClickButton(Frm, ApplyFilterButton)))
        Assert.Equal("Customer survey", Ctl("txtProjName").Text)
        Assert.Equal("1 di 1", Ctl("txtRecNumber").Text)
        Assert.Null(Frm.DataSource.GetChanges())
    End Sub

    ''' <summary>
    ''' The filter "&gt; 40" leaves two rows. After an unaccepted edit, ShowFilter and ApplyFilter
    ''' each prompt once, and Cancel keeps the view, the filter, the text and the position.
    ''' </summary>
    <Fact()> Sub CancelOnAFilterPromptKeepsTheEditAndTheFilter()
        ClickButton(Frm, ShowFilterButton)
        TypeInto(Ctl("_fltr_txtProgress"), "> 40")
        ClickButton(Frm, ApplyFilterButton)
        ClickButton(Frm, EditButton)
        TypeInto(Ctl("txtProjName"), "Zeta")
        For Each Button As Integer In New Integer() {ShowFilterButton, ApplyFilterButton}
            Assert.Equal(New String() {"Do you want to save changes ?"}, MessageBoxes(DialogResult.Cancel, Sub() ClickButton(Frm, Button)))
            Assert.Equal(ViewModeEnum.ViewData, Frm.ViewMode)
            Assert.True(Frm.FilterApplied)
            Assert.Equal("Zeta", Ctl("txtProjName").Text)
            Assert.Equal("1 di 2", Ctl("txtRecNumber").Text)
        Next
    End Sub

    ''' <summary>
    ''' An expression that does not parse opens one error box, and all four rows stay in view.
    ''' </summary>
    <Fact()> Sub FilterThatIsNoExpressionShowsItsError()
        ClickButton(Frm, ShowFilterButton)
        TypeInto(Ctl("_fltr_txtProgress"), "> > 40")
        Dim Texts As List(Of String) = MessageBoxes(DialogResult.OK, Sub() ClickButton(Frm, ApplyFilterButton))
        Assert.Equal(1, Texts.Count)
        Assert.Equal("1 di 4", Ctl("txtRecNumber").Text)
    End Sub

    ''' <summary>
    ''' Rows 1 to 4 are coloured Tomato, Gold, LightGreen and White, in that order.
    ''' </summary>
    <Fact()> Sub ProgressColourFollowsItsBand()
        For Each Band As Color In New Color() {Color.Tomato, Color.Gold, Color.LightGreen, Color.White}
            Assert.Equal(Band, Ctl("txtProgress").BackColor)
            Click("cmdNext")
        Next
    End Sub

    ''' <summary>
    ''' cmdTest puts 35 both in the text box and in the bound row.
    ''' </summary>
    <Fact()> Sub TestButtonSetsProgressTo35()
        ClickButton(Frm, EditButton)
        Click("cmdTest")
        Assert.Equal("35", Ctl("txtProgress").Text)
        Assert.Equal(35, Frm.CurrentRow("Progress"))
    End Sub

    ''' <summary>
    ''' F1 and the first Help item each open one box. Button 0 and the first item of the first menu
    ''' each dispose the form, including after moving to the last row.
    ''' </summary>
    <Fact()> Sub InfoAndCloseFromMenuToolbarAndF1()
        Assert.Equal(2, MessageBoxes(DialogResult.OK, Sub()
                                                          PressKey(Frm, Keys.F1)
                                                          Frm.Menu.MenuItems(1).MenuItems(0).PerformClick()
                                                      End Sub).Count)
        ClickButton(Frm, 0)
        Assert.True(Frm.IsDisposed)
        Me.Start()
        Frm.Menu.MenuItems(0).MenuItems(0).PerformClick()
        Assert.True(Frm.IsDisposed)
        Me.Start()
        Click("cmdLast")
        ClickButton(Frm, 0)
        Assert.True(Frm.IsDisposed)
    End Sub
    ''' <summary>
    ''' Changes row 1 in this test's file behind the open form. Search reloads it, and the position
    ''' stays at row 1.
    ''' </summary>
    <Fact()> Sub SearchReloadsAProjectChangedInTheDatabase()
        ClickButton(Frm, EditButton)
        Using Db As New SqliteConnection("Data Source=BindingTestDB.mdb")
            Db.Open()
            Dim Cmd As New SqliteCommand("UPDATE Projects SET ProjName = @Name WHERE ProjID = 1", Db)
            Cmd.Parameters.AddWithValue("@Name", "Archive rewritten")
            Cmd.ExecuteNonQuery()
        End Using
        ClickButton(Frm, SearchButton)
        Assert.Equal("Archive rewritten", Ctl("txtProjName").Text)
        Assert.Equal("1 di 4", Ctl("txtRecNumber").Text)
    End Sub

End Class
