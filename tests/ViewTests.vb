''' <summary>
''' The view, the tray, read-only mode, what is kept between runs, About.
''' </summary>
Public Class ViewTests
    Inherits WindowTest

    <Fact> Public Sub ViewAndLoginOptionsAreKeptAfterRestart()
        Dim form = Driver.StartMainWindow()
        ' Tool bar and status bar are hidden, the login option bar is collapsed and the window is
        ' set on top. Each of these must come back after the restart, along with the column width,
        ' options and location.
        form.mnuToolBar.PerformClick()
        form.mnuStatusBar.PerformClick()
        form.btnLoginOptionBarControl.PerformClick()
        form.mnuTopMost.PerformClick()
        form.chNickname.Width = 150
        form.chkNetwork.Checked = True
        form.cboNetwork.SelectedIndex = 2
        form.chkSystemSetting.Checked = True
        form.chkMusic.Checked = False
        form.Location = New Point(120, 90)
        Assert.False(form.barAccountTools.Visible)
        Assert.True(form.SptContainer.Panel2Collapsed)

        form = Restart(form)
        Assert.Equal(New Point(120, 90), form.Location)
        Assert.False(form.barAccountTools.Visible)
        Assert.False(form.barStatus.Visible)
        Assert.True(form.SptContainer.Panel2Collapsed)
        Assert.True(form.TopMost)
        Assert.Equal(150, form.chNickname.Width)
        Assert.Equal({True, True, False}, {form.chkNetwork.Checked, form.chkSystemSetting.Checked, form.chkMusic.Checked})
        Assert.Equal(2, form.cboNetwork.SelectedIndex)
        ' cboDisplayMode, untouched here, is expected back at index 9.
        Assert.Equal(9, form.cboDisplayMode.SelectedIndex)
    End Sub

    <Fact> Public Sub MinimizingHidesToTheTrayAndShowingOrASecondStartBringsItBack()
        Dim form = Driver.StartMainWindow()
        ' With mnuHidden on, minimizing hides the window and shows the tray icon. Showing the
        ' window again restores Normal state and hides the icon.
        form.mnuHidden.PerformClick()
        form.WindowState = FormWindowState.Minimized
        Assert.True(WaitFor(Function() Not form.Visible))
        Assert.True(form.niTray.Visible)

        form.cmShowMain.PerformClick()
        Assert.True(WaitFor(Function() form.Visible AndAlso form.WindowState = FormWindowState.Normal))
        Assert.False(form.niTray.Visible)

        form.WindowState = FormWindowState.Minimized
        Assert.True(WaitFor(Function() Not form.Visible))
        ' A second start of the program must also bring the hidden window back to Normal.
        ShowMainWindow()
        Assert.True(WaitFor(Function() form.Visible AndAlso form.WindowState = FormWindowState.Normal))

        form.WindowState = FormWindowState.Minimized
        Assert.True(WaitFor(Function() Not form.Visible))
        ' After exiting from the tray menu, a new start gives a window with both bars showing.
        form.cmAppExit.PerformClick()
        form = Driver.StartMainWindow()
        Assert.True(form.barAccountTools.Visible AndAlso form.barStatus.Visible)
    End Sub

    <Fact> Public Sub ReadOnlyModeLocksEditingUntilTurnedOff()
        StoreAccounts(NewAccount("2"), NewAccount("1"))
        Dim form = Driver.StartMainWindow()
        ' Read-only mode is turned on and must still hold after the restart.
        form.mnuDisableEdit.PerformClick()
        form = Restart(form)
        SelectRows(form, 1)
        ' With row 1 selected, the add, delete, move up and import commands are all off.
        Assert.Equal({False, False, False, False}, {form.btnAddAccount.Enabled, form.btnDeleteAccount.Enabled, form.btnMoveUp.Enabled, form.mnuImportAccounts.Enabled})
        Assert.Equal(ColumnHeaderStyle.Nonclickable, form.lvAccounts.HeaderStyle)
        ' Column clicks are ignored, so the stored order 2,1 stays.
        Raise(form.lvAccounts, "OnColumnClick", New ColumnClickEventArgs(ColumnIndices.QQNumber))
        Assert.Equal({"2", "1"}, Column(form, ColumnIndices.QQNumber))
        ' The Delete key must neither ask for confirmation nor remove a row. No steps are queued,
        ' so any dialog would be cancelled and its text recorded.
        Dim messages = Drive(Sub() Raise(form.lvAccounts, "OnKeyDown", New KeyEventArgs(Keys.Delete)), Sub(d) Return)
        Assert.Empty(messages)
        Assert.Equal(2, form.lvAccounts.Items.Count)

        ' Turning the mode off re-enables editing and column sorting at once, without a restart.
        form.mnuDisableEdit.PerformClick()
        Assert.True(form.btnAddAccount.Enabled AndAlso form.mnuImportAccounts.Enabled)
        Assert.Equal(ColumnHeaderStyle.Clickable, form.lvAccounts.HeaderStyle)
    End Sub

    <Fact> Public Sub AboutShowsTheVersionAndThreeLogoClicksStartTheCredits()
        Dim form = Driver.StartMainWindow()
        Dim seen As New List(Of Object)
        Drive(Sub() form.mnuAbout.PerformClick(),
            Sub(d)
                d.OnDialog(Of frmAbout)(Sub(dlg)
                                            ' Clicks are raised through OnMouseClick with the left
                                            ' button at point 5,5.
                                            Dim click = Sub(target As Control) Raise(target, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                                            seen.Add(dlg.labVersion.Text)
                                            ' Two logo clicks followed by a background click leave
                                            ' the credits hidden. Three logo clicks followed by
                                            ' one show the credits with their timer running.
                                            click(dlg.picLogo)
                                            click(dlg.picLogo)
                                            click(dlg.picBackground)
                                            seen.Add(dlg.labMoreInfo.Visible)
                                            click(dlg.picLogo)
                                            click(dlg.picLogo)
                                            click(dlg.picLogo)
                                            click(dlg.picBackground)
                                            seen.Add(dlg.labMoreInfo.Visible)
                                            seen.Add(dlg.tmrMoreInfo.Enabled)
                                            seen.Add(dlg.labMoreInfo.Text)
                                            dlg.Close()
                                        End Sub)
            End Sub)
        Assert.Equal(New Object() {"v1.0", False, True, True, "开发：本程序开发组" & vbLf & "测试：本程序测试组" & vbLf & vbLf & "感谢您的使用。"}, seen.ToArray())
    End Sub

End Class
