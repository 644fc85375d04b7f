''' <summary>
''' Drives the library's forms without BindingBest: the generic form's toolbar, menu and F1
''' commands, frmBaseBindable's idle toggle update and view-mode switching, null display in a bound
''' subclass, and the result the modal form reports. Each test builds its own form, then closes it
''' or lets a Close command dispose it. Message boxes and modal dialogs block the calling code, so
''' MessageBoxes and ShowModal answer or drive them from timer ticks.
''' </summary>
Public Class LibraryTests

    <Fact()> Sub ToolbarButtonAndMenuItemExecuteQuit()
        Dim Frm As New frmGenericForm
        Frm.Show()
        ClickButton(Frm, 0)
        Assert.True(Frm.IsDisposed)

        Frm = New frmGenericForm
        Frm.Show()
        Frm.Menu.MenuItems(0).MenuItems(0).PerformClick()
        Assert.True(Frm.IsDisposed)
    End Sub

    <Fact()> Sub F1AndHelpMenuShowInfo()
        Dim Frm As New frmGenericForm
        Frm.Show()
        Dim Texts As List(Of String) = MessageBoxes(DialogResult.OK, Sub()
                                                                        PressKey(Frm, Keys.F1)
                                                                        Frm.Menu.MenuItems(1).MenuItems(0).PerformClick()
                                                                    End Sub)
        Assert.Equal(New String() {"InfoWindows not yet implemented.", "InfoWindows not yet implemented."}, Texts)
        Frm.Close()
    End Sub
    ''' <summary>
    ''' Button 13 toggles the filter view. Pushed follows only after the idle update handlers run,
    ''' and nothing goes idle between test steps, so the test raises Idle itself.
    ''' </summary>
    <Fact()> Sub IdleUpdatePushesTheFilterToggleButtons()
        Dim Frm As New frmBaseBindable
        Frm.Show()
        Dim ShowFilter As ToolBarButton = CType(Find(Frm, "tlbMain"), ToolBar).Buttons(13)
        ClickButton(Frm, 13)
        Application.RaiseIdle(EventArgs.Empty)
        Assert.True(ShowFilter.Pushed)
        ClickButton(Frm, 13)
        Application.RaiseIdle(EventArgs.Empty)
        Assert.False(ShowFilter.Pushed)
        Frm.Close()
    End Sub

    ''' <summary>
    ''' Constraint mode binds the display to ConstraintSource's default view, and data mode switches
    ''' it back to DataSourceView.
    ''' </summary>
    <Fact()> Sub ConstraintViewBindsTheConstraintTable()
        Dim Frm As New frmBaseBindable
        Frm.Show()
        Frm.setViewMode(ViewModeEnum.ViewConstraints)
        Assert.Same(Frm.ConstraintSource.DefaultView, Frm.DisplaySource)
        Frm.setViewMode(ViewModeEnum.ViewData)
        Assert.Same(Frm.DataSourceView, Frm.DisplaySource)
        Frm.Close()
    End Sub

    ''' <summary>A frmBaseBindable whose one row holds a null date and a null Long, each in a text box.</summary>
    Private Class NullRowForm
        Inherits frmBaseBindable
        Public txtDay As New TextBox, txtCount As New TextBox

        ''' <summary>
        ''' Builds an in-memory table with one all-null row in place of the usual definition, so no
        ''' database file is needed.
        ''' </summary>
        Protected Overrides Sub SetTableDefinition()
            Me.DataSource = New DataTable("Nulls")
            Me.DataSource.Columns.Add("Day", GetType(DateTime))
            Me.DataSource.Columns.Add("Count", GetType(Long))
            Me.DataSource.Rows.Add(DBNull.Value, DBNull.Value)
        End Sub

        Protected Overrides Sub BindTo_Data()
            Me.Controls.Add(Me.txtDay)
            Me.Controls.Add(Me.txtCount)
            Me.BindControl(Me.txtDay, "Text", Me.DisplaySource, "Day")
            Me.BindControl(Me.txtCount, "Text", Me.DisplaySource, "Count")
        End Sub
    End Class

    <Fact()> Sub NullDateAndLongInTextBoxesShowTheirPlaceholdersAndParseBack()
        Dim Frm As New NullRowForm
        ' The expected text comes from Date.ToString, so it follows the current culture's date
        ' format.
        Dim Day As Date = #12/31/1899#
        Frm.Show()
        Assert.Equal(Day.ToString(), Frm.txtDay.Text)
        Assert.Equal("0", Frm.txtCount.Text)
        ' Writing the shown "0" back in Edit mode stores 0 rather than DBNull.
        Frm.setWinMode(WinModeEnum.Edit)
        TypeInto(Frm.txtCount, Frm.txtCount.Text)
        Assert.Equal(0L, Frm.CurrentRow("Count"))
        Frm.Close()
    End Sub

    <Fact()> Sub NavButtonsBuildWithoutTarget()
        Dim Nav As New NavButtons(Nothing)
        Assert.True(Nav.TabStop)
    End Sub

    ''' <summary>Shows a new frmGenericModalForm, does Action once it is up, and gives its DialogResult.</summary>
    Private Function ShowModal(ByVal Action As Action(Of Form)) As DialogResult
        Dim Frm As New frmGenericModalForm
        ' ShowDialog blocks until the form closes, so the action runs from a timer tick inside the
        ' dialog's message loop. The timer is stopped first so that a nested loop, such as a
        ' message box, cannot fire it a second time.
        Dim Tmr As New Timer
        AddHandler Tmr.Tick, Sub()
                                 Tmr.Stop()
                                 Action(Frm)
                             End Sub
        Tmr.Interval = 50
        Tmr.Start()
        Return Frm.ShowDialog()
    End Function

    <Fact()> Sub ModalFormClosesWithOkOrCancel()
        Assert.Equal(DialogResult.OK, ShowModal(Sub(F) CType(Find(F, "btnOK"), Button).PerformClick()))
        Assert.Equal(DialogResult.Cancel, ShowModal(Sub(F) CType(Find(F, "btnCamcel"), Button).PerformClick()))
        ' Escape closes the form with Cancel, the same result btnCamcel gives.
        Assert.Equal(DialogResult.Cancel, ShowModal(Sub(F) PressKey(F, Keys.Escape)))
    End Sub

    <Fact()> Sub ModalFormToolbarCloseQuitsAndF1ShowsInfo()
        Dim Texts As List(Of String) = Nothing
        Assert.Equal(DialogResult.Cancel, ShowModal(Sub(F)
                                                        Texts = MessageBoxes(DialogResult.OK, Sub() PressKey(F, Keys.F1))
                                                        ClickButton(F, 0)
                                                    End Sub))
        Assert.Equal(New String() {"InfoWindows not yet implemented."}, Texts)
    End Sub

End Class
