Imports System.IO

''' <summary>
''' The account list as it is started, added to, edited and deleted.
''' </summary>
Public Class AccountTests
    Inherits WindowTest

    ''' <summary>
    ''' Accounts placed in storage before start are expected in their stored order, with the status
    ''' label counting them. The today label is only prefix-checked up to the weekday. Both data
    ''' files must exist after startup.
    ''' </summary>
    <Fact> Public Sub StartShowsStoredAccountsAndToday()
        StoreAccounts(NewAccount("10001", "甲"), NewAccount("10002", "乙"))
        Dim form = Driver.StartMainWindow()
        Assert.Equal({"甲", "乙"}, Column(form, ColumnIndices.Nickname))
        Assert.Equal("2 个账号", form.labStatus.Text)
        Assert.StartsWith(String.Format("{0}年{1}月{2}日 星期", Now.Year, Now.Month, Now.Day), form.labToday.Text)
        Assert.True(File.Exists(DataFile("Settings.dat")) AndAlso File.Exists(DataFile("KeyTranslates.dat")))
    End Sub

    <Fact> Public Sub AddChecksEachFieldThenAddsWithTheNumberAsNickname()
        StoreAccounts(NewAccount("10001", "甲"))
        Dim form = Driver.StartMainWindow()
        Dim messages = Drive(Sub() form.btnAddAccount.PerformClick(),
            Sub(d)
                ' Each pair fails one check, in this order: empty number, a number with a
                ' non-digit, a number already in the list, and an empty password. Each refusal's
                ' message box is answered OK, which matches the order asserted below.
                For Each entry In {({"", "p"}), ({"12a", "p"}), ({"10001", "p"}), ({"10002", ""})}
                    d.OnDialog(Of frmAddAccount)(Sub(dlg)
                                                     dlg.tbQQNumber.Text = entry(0)
                                                     dlg.tbPassword.Text = entry(1)
                                                     dlg.btnOK.PerformClick()
                                                 End Sub)
                    d.Answer(DialogResult.OK)
                Next
                ' Only the password is set here, so the number typed in the last refused attempt,
                ' 10002, is the one added.
                d.OnDialog(Of frmAddAccount)(Sub(dlg)
                                                 dlg.tbPassword.Text = "secret"
                                                 dlg.chkContinualAdd.Checked = True
                                                 dlg.btnOK.PerformClick()
                                             End Sub)
                d.OnDialog(Of frmAddAccount)(Sub(dlg)
                                                 ' The surrounding spaces must be trimmed for 10003
                                                 ' to appear in the number column.
                                                 dlg.tbQQNumber.Text = " 10003 "
                                                 dlg.tbPassword.Text = "other"
                                                 dlg.btnOK.PerformClick()
                                             End Sub)
                ' Continual add is still checked after the second addition, so the dialog opens a
                ' third time. Cancel ends the add loop.
                d.OnDialog(Of frmAddAccount)(Sub(dlg) dlg.DialogResult = DialogResult.Cancel)
            End Sub)
        Assert.Equal({"账号不能为空。", "账号必须是 QQ 号码。", "该账号已存在。", "密码不能为空。"}, messages)
        Assert.Equal({"10001", "10002", "10003"}, Column(form, ColumnIndices.QQNumber))
        ' No nickname was typed, so each new account is expected to show its number as its
        ' nickname.
        Assert.Equal({"甲", "10002", "10003"}, Column(form, ColumnIndices.Nickname))
        ' In mnuAddAccount_Click only the first addition clears the old selection, so both
        ' accounts added in the session remain selected.
        Assert.Equal(2, form.lvAccounts.SelectedItems.Count)
        Assert.Equal("secret", AccountsStorager.ReadAccount("10002").Password)
    End Sub

    <Fact> Public Sub EditRefusesAnEmptyPasswordAndCancelAllStopsTheRest()
        StoreAccounts(NewAccount("10001", "甲"), NewAccount("10002", "乙"))
        Dim form = Driver.StartMainWindow()
        SelectRows(form, 0, 1)
        Dim messages = Drive(Sub() form.btnEditAccount.PerformClick(),
            Sub(d)
                ' With two rows selected the cancel-all link is visible. The refused empty
                ' password keeps the same account open, so the next handler still edits 10001.
                d.OnDialog(Of frmEditAccount)(Sub(dlg)
                                                  Assert.True(dlg.lnkCancelAll.Visible)
                                                  dlg.tbPassword.Text = ""
                                                  dlg.btnOK.PerformClick()
                                              End Sub)
                d.Answer(DialogResult.OK)
                d.OnDialog(Of frmEditAccount)(Sub(dlg)
                                                  dlg.tbPassword.Text = "new"
                                                  dlg.tbNickname.Text = "丙"
                                                  dlg.cboTeam.Text = "车队"
                                                  dlg.btnOK.PerformClick()
                                              End Sub)
                d.OnDialog(Of frmEditAccount)(Sub(dlg)
                                                  Assert.Equal("10002", dlg.tbQQNumber.Text)
                                                  ' Clicking cancel-all ends editing with Abort, so
                                                  ' 10002 keeps its team and its stored password.
                                                  Raise(dlg.lnkCancelAll, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(dlg.lnkCancelAll.Links(0), MouseButtons.Left))
                                              End Sub)
            End Sub)
        Assert.Equal({"密码不能为空。"}, messages)
        Assert.Equal({"丙", "乙"}, Column(form, ColumnIndices.Nickname))
        Assert.Equal({"车队", ""}, Column(form, ColumnIndices.Team))
        Assert.Equal("new", AccountsStorager.ReadAccount("10001").Password)
        Assert.Equal("pw10002", AccountsStorager.ReadAccount("10002").Password)
    End Sub

    <Fact> Public Sub DeleteAsksFirstAndRemovesFromTheFile()
        StoreAccounts(NewAccount("10001", "甲"), NewAccount("10002", "乙"), NewAccount("10003", "丙"))
        Dim form = Driver.StartMainWindow()
        SelectRows(form, 1)
        ' With one row selected, the prompt names the account as nickname(number). Cancel leaves
        ' all three rows in place.
        Dim messages = Drive(Sub() Raise(form.lvAccounts, "OnKeyDown", New KeyEventArgs(Keys.Delete)), Sub(d) d.Answer(DialogResult.Cancel))
        Assert.Equal({"确定要删除账号 ""乙(10002)"" 吗？"}, messages)
        Assert.Equal(3, form.lvAccounts.Items.Count)

        SelectRows(form, 0, 1)
        Drive(Sub() form.btnDeleteAccount.PerformClick(), Sub(d) d.Answer(DialogResult.OK))
        Assert.Equal({"10003"}, Column(form, ColumnIndices.QQNumber))
        Assert.Equal("1 个账号", form.labStatus.Text)
        ' The removals go through AccountsStorager.Remove with the number from column 1, so
        ' storage shrinks to match the list.
        Assert.Equal({"10003"}, AccountsStorager.GetNames())
    End Sub

End Class
