Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Key translations and logging in, against the stand-in game client of stubs/.
''' </summary>
Public Class GameTests
    Inherits WindowTest

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own copy of the client in
    ''' a fresh temp folder.
    ''' </summary>
    Private ReadOnly _client As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        ' Mono keeps its registry under the path in this variable, so the HKEY_LOCAL_MACHINE value
        ' written by Install lands in a temp folder.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "standin-registry"))
        Directory.CreateDirectory(_client)
        For Each file As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(GetType(GameTests).Assembly.Location), "client"))
            IO.File.Copy(file, Path.Combine(_client, Path.GetFileName(file)))
        Next
        ' The copied QQSpeed.exe must be made executable before it can be started as a process on
        ' a Unix host.
        Process.Start("chmod", "+x " & Path.Combine(_client, "QQSpeed.exe")).WaitForExit()
        ' The tests that delete this key expect the client to be reported missing, so this value
        ' is what points the program at the copy.
        Install(_client)
    End Sub

    Private Shared Sub Install(ByVal folder As String)
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Tencent\QQSpeed", "InstallPath", folder)
    End Sub

    Private Function ClientFile(ByVal name As String) As String
        Return IO.File.ReadAllText(Path.Combine(_client, name))
    End Function

    ''' <summary>
    ''' During a run the button reads 停止登录; when it returns to 开始登录, the run is over.
    ''' </summary>
    Private Shared Function RunFinished(ByVal form As frmMainWindow) As Boolean
        Return form.btnLoginControl.Text = "开始登录"
    End Function

    <Fact> Public Sub LoginRunLogsEachAccountWithTheOptionsInTurn()
        StoreAccounts(NewAccount("10001", "甲"), NewAccount("10002", "乙"), NewAccount("10003", "丙"))
        Dim form = Driver.StartMainWindow()
        ' Expected in the log below: cboNetwork index 1 gives network=1, cboOptimization index 2
        ' gives optimization=2, cboWindowMode index 0 gives windowmode=1, and unchecked music
        ' gives music=0.
        form.chkNetwork.Checked = True
        form.cboNetwork.SelectedIndex = 1
        form.chkOptimization.Checked = True
        form.cboOptimization.SelectedIndex = 2
        form.chkWindowMode.Checked = True
        form.cboWindowMode.SelectedIndex = 0
        form.chkSystemSetting.Checked = True
        form.chkMusic.Checked = False
        SelectRows(form, 0, 2)
        form.btnLoginControl.PerformClick()
        Assert.Equal("停止登录", form.btnLoginControl.Text)
        Assert.True(WaitFor(Function() form.labStatus.Text = "正在登录 2 个账号"))
        Assert.True(WaitFor(Function() form.labLoginProgress.Text = "1/2" AndAlso form.labCurrentLoginAccount.Text = "1 - 甲(10001)"))
        Assert.True(form.labCurrentLoginAccount.Visible)
        ' Each account starts the client process, so the whole run is allowed up to 30 seconds.
        Assert.True(WaitFor(Function() RunFinished(form), 30000))
        Assert.Equal({"2/2", "选定 2 个账号"}, {form.labLoginProgress.Text, form.labStatus.Text})
        Assert.False(form.labCurrentLoginAccount.Visible)
        ' Only rows 0 and 2 are selected, so 10001 and 10003 are logged in that order, each with
        ' the password pw followed by its number.
        Assert.Equal({"account=10001 password=pw10001 protocol=1 network=1 optimization=2 windowmode=1 displaymode=-1 music=0 sound=1 accelerate=1",
                      "account=10003 password=pw10003 protocol=1 network=1 optimization=2 windowmode=1 displaymode=-1 music=0 sound=1 accelerate=1"},
                     IO.File.ReadAllLines(Path.Combine(_client, "login.log")))
        ' With chkSystemSetting checked, the last account is expected to have a config.ini under
        ' its own UserData folder.
        Assert.True(IO.File.Exists(Path.Combine(_client, "UserData", "10003", "配置", "config.ini")))
    End Sub

    <Fact> Public Sub ALoginDialogThatDoesNotOpenIsReportedAndStopEndsTheRun()
        StoreAccounts(NewAccount("10001"), NewAccount("10002"))
        ' With no install path recorded, the login dialog cannot open, which is the failure this
        ' test drives.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Tencent\QQSpeed", False)
        Dim form = Driver.StartMainWindow()
        ' mnuMinimize makes the window minimize when a run starts, as the wait below checks.
        form.mnuMinimize.PerformClick()
        SelectRows(form, 0, 1)
        form.btnLoginControl.PerformClick()
        Assert.True(WaitFor(Function() form.WindowState = FormWindowState.Minimized))
        Assert.True(WaitFor(Function() form.labCurrentLoginAccount.Text = "登录对话框未能成功打开。"))
        ' A second click stops the run at once, so the button, status and hidden progress bar are
        ' checked without waiting.
        form.btnLoginControl.PerformClick()
        Assert.True(RunFinished(form))
        Assert.Equal("选定 2 个账号", form.labStatus.Text)
        Assert.False(form.barLoginProgress.Visible)
        ' The run leaves QQSpeed.UserDirectory behind. Directory.Delete throws on a missing
        ' folder, so this line also requires that the folder was made.
        Directory.Delete(QQSpeed.UserDirectory, True)
    End Sub

    <Fact> Public Sub KeyTranslationsAreAddedResetAppliedAndRemoved()
        ' This is the client's file as installed, compared later with what Apply writes back.
        Dim original = ClientFile("KeyTranslate.txt")
        Dim form = Driver.StartMainWindow()
        Dim seen As New List(Of Object)
        Dim messages = Drive(Sub() form.mnuManageKeyTranslates.PerformClick(),
            Sub(d)
                d.OnDialog(Of frmManageKTs)(Sub(dlg) dlg.btnAdd.PerformClick())
                d.OnDialog(Of frmAddKTs)(Sub(dlg)
                                             ' The spaces around the name are expected to be
                                             ' trimmed, so the selected item reads 键位一.
                                             dlg.tbName.Text = " 键位一 "
                                             dlg.btnOK.PerformClick()
                                         End Sub)
                d.OnDialog(Of frmManageKTs)(Sub(dlg)
                                                seen.Add(dlg.lbKeyTranslates.SelectedItem)
                                                dlg.btnReset.PerformClick()
                                            End Sub)
                d.Answer(DialogResult.OK)
                d.OnDialog(Of frmManageKTs)(Sub(dlg)
                                                ' Reset is expected to have written the default key
                                                ' translation into the client's file.
                                                seen.Add(ClientFile("KeyTranslate.txt") = KeyTranslates.DefaultKeyTranslates.KeyTranslate)
                                                dlg.btnApply.PerformClick()
                                            End Sub)
                d.Answer(DialogResult.OK)
                d.OnDialog(Of frmManageKTs)(Sub(dlg)
                                                ' Applying the configuration added at the start is
                                                ' expected to restore the client's original file.
                                                seen.Add(ClientFile("KeyTranslate.txt") = original)
                                                dlg.btnRemove.PerformClick()
                                            End Sub)
                ' Remove asks for confirmation first, and answering OK leaves the list empty.
                d.Answer(DialogResult.OK)
                d.OnDialog(Of frmManageKTs)(Sub(dlg)
                                                seen.Add(dlg.lbKeyTranslates.Items.Count)
                                                dlg.Close()
                                            End Sub)
            End Sub)
        Assert.Equal({"已重置按键配置。", "已应用所选的按键配置。", "确定要移除选定的按键配置吗？"}, messages)
        Assert.Equal(New Object() {"键位一", True, True, 0}, seen.ToArray())
    End Sub

    <Fact> Public Sub KeyTranslationsSayTheClientIsNotInstalled()
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Tencent\QQSpeed", False)
        Dim form = Driver.StartMainWindow()
        Assert.Equal({"QQ 飞车客户端未安装。"}, Drive(Sub() form.mnuManageKeyTranslates.PerformClick(), Sub(d) d.Answer(DialogResult.OK)))
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' The base cleanup runs first, then this test's client folder is removed.
        Directory.Delete(_client, True)
    End Sub

End Class
