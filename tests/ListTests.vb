Imports System.Reflection

''' <summary>
''' Reordering, selecting, sorting, searching, copying and birthdays.
''' </summary>
Public Class ListTests
    Inherits WindowTest

    ''' <summary>
    ''' Each account's nickname is n followed by its number, which the copy test relies on.
    ''' </summary>
    Private Shared Function StartWith(ByVal ParamArray numbers() As String) As frmMainWindow
        StoreAccounts(numbers.Select(Function(n) NewAccount(n, "n" & n)).ToArray())
        Return Driver.StartMainWindow()
    End Function

    <Fact> Public Sub MoveUpAndDownMoveOneRowAndGatherAGappedSelection()
        Dim form = StartWith("1", "2", "3", "4")
        ' Row 2 holds 3. Moving it down swaps it with 4, and moving it up swaps it back.
        SelectRows(form, 2)
        form.btnMoveDown.PerformClick()
        Assert.Equal({"1", "2", "4", "3"}, Column(form, ColumnIndices.QQNumber))
        form.btnMoveUp.PerformClick()
        Assert.Equal({"1", "2", "3", "4"}, Column(form, ColumnIndices.QQNumber))

        ' The adjacent rows holding 2 and 3 move down as one block, and 4 passes over them.
        SelectRows(form, 1, 2)
        form.btnMoveDown.PerformClick()
        Assert.Equal({"1", "4", "2", "3"}, Column(form, ColumnIndices.QQNumber))

        ' In 1,4,2,3, rows 0 and 3 hold 1 and 3. Moving down gathers 1 next to 3 at the bottom,
        ' giving 4,2,1,3. Rows 0 and 3 of that hold 4 and 3, and moving up gathers 3 under 4 at
        ' the top, giving 4,3,2,1 with rows 0 and 1 selected.
        SelectRows(form, 0, 3)
        form.btnMoveDown.PerformClick()
        Assert.Equal({"4", "2", "1", "3"}, Column(form, ColumnIndices.QQNumber))
        SelectRows(form, 0, 3)
        form.btnMoveUp.PerformClick()
        Assert.Equal({"4", "3", "2", "1"}, Column(form, ColumnIndices.QQNumber))
        Assert.Equal({0, 1}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
    End Sub

    <Fact> Public Sub MovesAreOfferedOnlyWhenPossibleAndKeptAfterRestart()
        Dim form = StartWith("1", "2", "3")
        ' The first row cannot go up and the last cannot go down, so those buttons are off.
        SelectRows(form, 0)
        Assert.False(form.btnMoveUp.Enabled)
        Assert.True(form.btnMoveDown.Enabled)
        SelectRows(form, 2)
        Assert.False(form.btnMoveDown.Enabled)
        ' The context menu's move up on row 2 gives 1,3,2, and that order must survive a restart.
        form.cmMoveUp.PerformClick()
        form = Restart(form)
        Assert.Equal({"1", "3", "2"}, Column(form, ColumnIndices.QQNumber))
    End Sub

    <Fact> Public Sub SelectAllInvertAndRememberedSelection()
        Dim form = StartWith("1", "2", "3")
        form.mnuSelectAll.PerformClick()
        Assert.Equal(3, form.lvAccounts.SelectedIndices.Count)
        ' Inverting a selection of row 0 among three rows selects rows 1 and 2, and the status
        ' shows the count.
        SelectRows(form, 0)
        form.mnuSelectInvert.PerformClick()
        Assert.Equal({1, 2}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        Assert.Equal("选定 2 个账号", form.labStatus.Text)

        form = Restart(form)
        ' Without the remember option a restart selects nothing. With it turned on, the selection
        ' of row 2 comes back.
        Assert.Equal(0, form.lvAccounts.SelectedIndices.Count)
        form.mnuSelectedItemsRemember.PerformClick()
        SelectRows(form, 2)
        form = Restart(form)
        Assert.Equal({2}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
    End Sub

    <Fact> Public Sub ColumnClickSortsEachColumnByItsKindAndCanBeTurnedOff()
        StoreAccounts(NewAccount("100", "b", "1990-12-01"), NewAccount("9", "c", "2005-03-05"), NewAccount("20", "a", "1980-07-15"))
        Dim form = Driver.StartMainWindow()
        ' QQ numbers sort as numbers, giving 9,20,100 rather than the text order 100,20,9. A
        ' second click on the same column reverses the order.
        Raise(form.lvAccounts, "OnColumnClick", New ColumnClickEventArgs(ColumnIndices.QQNumber))
        Assert.Equal({"9", "20", "100"}, Column(form, ColumnIndices.QQNumber))
        Raise(form.lvAccounts, "OnColumnClick", New ColumnClickEventArgs(ColumnIndices.QQNumber))
        Assert.Equal({"100", "20", "9"}, Column(form, ColumnIndices.QQNumber))
        ' Birthdays sort by month and day, ignoring the year. The dates 03-05, 07-15 and 12-01 put
        ' 9, 20 and 100 first to last, although their years are 2005, 1980 and 1990.
        Raise(form.lvAccounts, "OnColumnClick", New ColumnClickEventArgs(ColumnIndices.Birthday))
        Assert.Equal({"9", "20", "100"}, Column(form, ColumnIndices.QQNumber))
        Raise(form.lvAccounts, "OnColumnClick", New ColumnClickEventArgs(ColumnIndices.Nickname))
        Assert.Equal({"a", "b", "c"}, Column(form, ColumnIndices.Nickname))

        ' Once sorting is turned off, and kept over a restart, a column click leaves the nickname
        ' order a,b,c unchanged.
        form.mnuDisableColumnSort.PerformClick()
        Assert.Equal(ColumnHeaderStyle.Nonclickable, form.lvAccounts.HeaderStyle)
        form = Restart(form)
        Assert.Equal(ColumnHeaderStyle.Nonclickable, form.lvAccounts.HeaderStyle)
        Raise(form.lvAccounts, "OnColumnClick", New ColumnClickEventArgs(ColumnIndices.QQNumber))
        Assert.Equal({"a", "b", "c"}, Column(form, ColumnIndices.Nickname))
    End Sub

    <Fact> Public Sub SearchKeysSelectFirstNextAllAndKeepHistory()
        StoreAccounts(NewAccount("1", "张三"), NewAccount("2", "李四", team:="飞"), NewAccount("3", "张五"), NewAccount("4", "王六", remark:="张"))
        Dim form = Driver.StartMainWindow()
        Dim search = Sub(text As String, keys As Keys)
                         form.cboSearch.Text = text
                         Raise(form.cboSearch, "OnKeyDown", New KeyEventArgs(Keys.Enter Or keys))
                     End Sub
        ' Plain Enter selects the first match, Shift+Enter the next match after the selection, and
        ' Alt+Enter every match. With only nicknames searched, rows 0 and 2 match 张; Shift from
        ' row 2 finds nothing further, so the selection stays.
        search("张", Keys.None)
        Assert.Equal({0}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        search("张", Keys.Shift)
        Assert.Equal({2}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        search("张", Keys.Shift)
        Assert.Equal({2}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        search("张", Keys.Alt)
        Assert.Equal({0, 2}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())

        ' Once remarks are searched too, Shift+Alt from row 0 selects every match below it: row 2
        ' by nickname and row 3 by its remark.
        form.tcmRemark.PerformClick()
        SelectRows(form, 0)
        search("张", Keys.Shift Or Keys.Alt)
        Assert.Equal({2, 3}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        ' 李四's team 飞 is not among the searched fields, so the selection does not change. The
        ' history keeps 张 once and does not keep 飞.
        search("飞", Keys.None)
        Assert.Equal({2, 3}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        Assert.Equal({"张"}, form.cboSearch.Items.Cast(Of String)())

        ' After these three clicks the search box is expected to be disabled, with no field left
        ' to search.
        form.tcmNickname.PerformClick()
        form.tcmQQNumber.PerformClick()
        form.tcmRemark.PerformClick()
        Assert.False(form.cboSearch.Enabled)
    End Sub

    <Fact> Public Sub CopyPutsNumbersOrNicknamesOnTheClipboard()
        Dim form = StartWith("1", "2", "3")
        SelectRows(form, 0, 2)
        ' CopySelectedAccount is private, so it is called by reflection. False copies only
        ' numbers, and True copies nickname(number), one selected row per line.
        Dim copy = GetType(frmMainWindow).GetMethod("CopySelectedAccount", BindingFlags.NonPublic Or BindingFlags.Instance)
        copy.Invoke(form, {False})
        Assert.Equal("1" & vbCrLf & "3", Clipboard.GetText())
        copy.Invoke(form, {True})
        Assert.Equal("n1(1)" & vbCrLf & "n3(3)", Clipboard.GetText())
    End Sub

    <Fact> Public Sub BirthdaysColourRowsAndTheLabelSelectsThem()
        ' A date 20 years back keeps today's month and day, which gives a birthday today. The soon
        ' date falls two days ahead.
        Dim today = DateToString(Now.Date.AddYears(-20))
        Dim soon = DateToString(Now.Date.AddDays(2).AddYears(-20))
        ' Account 4's date is a year ahead with today's month and day. The label still counts only
        ' one birthday today, and that row is pink rather than green.
        StoreAccounts(NewAccount("1", birthday:=soon), NewAccount("2", birthday:=today), NewAccount("3"), NewAccount("4", birthday:=DateToString(Now.Date.AddYears(1))), NewAccount("5"))
        Dim form = Driver.StartMainWindow()
        Assert.Equal("1 个账号今天生日", form.labBirthdays.Text)
        Assert.Equal({Color.SeaGreen, Color.Pink}, {form.lvAccounts.Items(1).BackColor, form.lvAccounts.Items(3).BackColor})
        Assert.True(form.tmrBirthdays.Enabled)
        form.labBirthdays.PerformClick()
        Assert.Equal({1}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())

        ' A delete while the birthday balloon shows shows it again.
        SelectRows(form, 4)
        ' Row 4 is account 5. The confirmation is answered OK, and the tray icon must be showing
        ' afterwards.
        Drive(Sub() form.btnDeleteAccount.PerformClick(), Sub(d) d.Answer(DialogResult.OK))
        Assert.True(form.niTray.Visible)
        ' Deleting the account whose birthday is today leaves only the near one. The label
        ' changes, row 0 turns pale goldenrod, and clicking the label selects that row.
        SelectRows(form, 1)
        Drive(Sub() form.btnDeleteAccount.PerformClick(), Sub(d) d.Answer(DialogResult.OK))
        Assert.Equal("1 个账号将近生日", form.labBirthdays.Text)
        Assert.Equal(Color.PaleGoldenrod, form.lvAccounts.Items(0).BackColor)
        form.labBirthdays.PerformClick()
        Assert.Equal({0}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
    End Sub

End Class
