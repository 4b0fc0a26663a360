Imports System.IO
Imports System.Text

''' <summary>
''' Importing accounts from a delimited text file and exporting the selected ones.
''' </summary>
Public Class FileTests
    Inherits WindowTest

    <Fact> Public Sub ImportSkipsBadLinesAndSelectsTheImportedAccounts()
        ' The stored 10001 exists before the import, so the file's line for 10001 counts as
        ' already listed and is dropped.
        StoreAccounts(NewAccount("10001", "甲"))
        Dim file As String = Path.GetTempFileName()
        ' Of these nine lines only 20001 and 20004 get through. The rest have a non-numeric
        ' number, an already listed number, an empty password, an impossible date, a number
        ' repeated from an earlier line, too few fields, or nothing at all.
        IO.File.WriteAllLines(file, {"20001,p1,乙,1990-05-06", "2000x,p,bad number,1990-05-06", "10001,p,listed,1990-05-06",
                                     "20002,,no password,1990-05-06", "20003,p,bad date,1990-13-45", "20001,px,again,1991-01-01",
                                     "short", "", "20004,p4,丙,1992-02-03"}, Encoding.Default)
        Dim form = Driver.StartMainWindow()
        Dim messages = Drive(Sub() form.mnuImportAccounts.PerformClick(),
            Sub(d)
                ' The first OK comes with no file chosen, so the program answers with a message
                ' box and shows the dialog again for the next step.
                d.OnDialog(Of frmImportAccount)(Sub(dlg)
                                                    dlg.btnOK.PerformClick()
                                                End Sub)
                d.Answer(DialogResult.OK)
                d.OnDialog(Of frmImportAccount)(Sub(dlg)
                                                    ' A first run offers only number and password as
                                                    ' fields, so nickname and birthday are added to
                                                    ' match the file's four columns.
                                                    Assert.Equal({"账号", "密码"}, dlg.lbFormat.Items.Cast(Of String)())
                                                    dlg.tbFile.Text = file
                                                    dlg.cbSeparator.Text = ","
                                                    dlg.lbFormat.Items.Add("昵称")
                                                    dlg.lbFormat.Items.Add("生日")
                                                    dlg.btnOK.PerformClick()
                                                End Sub)
                d.Answer(DialogResult.OK)
            End Sub)
        IO.File.Delete(file)
        Assert.Equal({"请指定文件的位置。", "已成功导入 2 个账号。"}, messages)
        Assert.Equal({"10001", "20001", "20004"}, Column(form, ColumnIndices.QQNumber))
        Assert.Equal({"甲", "乙", "丙"}, Column(form, ColumnIndices.Nickname))
        ' The two new rows follow the existing one, so they sit at indices 1 and 2 and are the
        ' ones selected.
        Assert.Equal({1, 2}, form.lvAccounts.SelectedIndices.Cast(Of Integer)())
        ' 20001 keeps the birthday from its first line, not the 1991 date of the repeated line.
        Assert.Equal("1990-05-06", AccountsStorager.ReadAccount("20001").Birthday)
        Assert.Equal("账号,密码,昵称,生日", SettingsStorager.ReadString("ImportFileds"))
    End Sub

    <Fact> Public Sub ExportWritesTheSelectedAccountsInTheChosenFieldOrder()
        StoreAccounts(NewAccount("10001", "甲", remark:="a" & vbCrLf & "b"), NewAccount("10002", "乙"), NewAccount("10003", "丙"))
        Dim file As String = Path.GetTempFileName()
        Dim form = Driver.StartMainWindow()
        ' Rows 0 and 2 (10001 and 10003) are exported, and 10002 is left out.
        SelectRows(form, 0, 2)
        Dim messages = Drive(Sub() form.mnuExportAccounts.PerformClick(),
            Sub(d)
                ' An OK with no field chosen gives a message, and the dialog comes back for the
                ' second step.
                d.OnDialog(Of frmExportAccount)(Sub(dlg)
                                                    dlg.tbFile.Text = file
                                                    dlg.btnOK.PerformClick()
                                                End Sub)
                d.Answer(DialogResult.OK)
                d.OnDialog(Of frmExportAccount)(Sub(dlg)
                                                    dlg.lbFormat.Items.AddRange({"昵称", "账号", "备注"})
                                                    dlg.btnOK.PerformClick()
                                                End Sub)
                d.Answer(DialogResult.OK)
            End Sub)
        Assert.Equal({"请设置要导出的字段。", String.Format("已成功导出到文件 ""{0}"" 中。", file)}, messages)
        ' Fields come out in the listed order, joined by four dashes. The line break inside the
        ' remark is written as <\n>, so each account stays on one line. The empty remark of 10003
        ' leaves a trailing separator.
        Assert.Equal({"甲----10001----a<\n>b", "丙----10003----"}, IO.File.ReadAllLines(file, Encoding.Default))
        IO.File.Delete(file)
    End Sub

End Class
