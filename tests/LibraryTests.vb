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

    ''' <summary>Shows a new frmGenericModalForm, does Action once it is up, and gives its DialogResult.</summary>
    Private Function ShowModal(ByVal Action As Action(Of Form)) As DialogResult
        Dim Frm As New frmGenericModalForm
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
