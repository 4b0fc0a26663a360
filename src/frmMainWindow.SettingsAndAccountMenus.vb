' Loads and saves the main window's settings and carries out the File and Edit menu commands for
' the account list. LoadSettings reads each key only when SettingsStorager contains it, so a
' missing key leaves the designer value, and SaveSettings writes the same keys back before closing
' the storager. On FormClosing the login thread is stopped, the storagers are closed or the
' accounts saved, the settings written and launched tool processes killed, in that order. The
' import, add, edit and delete handlers change AccountsStorager and lvAccounts together and set
' listChanged, which decides at close whether the accounts are saved again.
Partial Friend Class frmMainWindow
	Inherits Form

	''' <summary>
	''' 从文件中载入设置。
	''' </summary>
	Private Sub LoadSettings()
		Dim pnt As Point
		Dim scr As Rectangle
		Dim indc() As Integer
		Dim item As ListViewItem
		Dim index As Integer
		Dim listcount As Integer

		'载入程序主窗体状态信息
		If SettingsStorager.Contains("MainWindow.Size") Then Me.Size = SettingsStorager.ReadSize("MainWindow.Size")
		If SettingsStorager.Contains("MainWindow.Location") Then
			scr = Screen.PrimaryScreen.Bounds
			pnt = SettingsStorager.ReadPoint("MainWindow.Location")

			' X is pulled back only when the window lies wholly off the primary screen: with a
			' 1920-wide screen and an 800-wide window, a saved X of -900 gives -100 and becomes 0,
			' and a saved X of 2000 becomes 1920 - 800 = 1120; a partly visible position is kept
			' as saved.
			If pnt.X + Me.Width <= scr.Left Then
				pnt.X = 0
			ElseIf pnt.X >= scr.Width Then
				pnt.X = scr.Width - Me.Width
			End If

			' Y follows the same rule against the screen height, so a window saved below a
			' 1080-high screen at Y 1200 with height 600 is placed at 480.
			If pnt.Y + Me.Height <= scr.Top Then
				pnt.Y = 0
			ElseIf pnt.Y >= scr.Height Then
				pnt.Y = scr.Height - Me.Height
			End If

			' Mono centres a CenterScreen form after Load, so the saved place is kept as a manual one.
			Me.StartPosition = FormStartPosition.Manual
			Me.Location = pnt
		End If
		If SettingsStorager.Contains("MainWindow.TopMost") Then Me.TopMost = SettingsStorager.ReadBoolean("MainWindow.TopMost")
		If SettingsStorager.Contains("MainWindow.Minimize") Then mnuMinimize.Checked = SettingsStorager.ReadBoolean("MainWindow.Minimize")
		If SettingsStorager.Contains("MainWindow.Hidden") Then mnuHidden.Checked = SettingsStorager.ReadBoolean("MainWindow.Hidden")
		If SettingsStorager.Contains("ToolBar.Visible") Then barAccountTools.Visible = SettingsStorager.ReadBoolean("ToolBar.Visible")
		If SettingsStorager.Contains("StatusBar.Visible") Then barStatus.Visible = SettingsStorager.ReadBoolean("StatusBar.Visible")
		If SettingsStorager.Contains("LoginOptionPanel.Visible") Then
			'如果账号资料区的当前状态与上次一致，就不要调用 mnuLoginOptionPanel_Click，否则会导致左右面板发生错乱
			Dim visb As Boolean = SettingsStorager.ReadBoolean("LoginOptionPanel.Visible")
			' The saved value is visibility while Panel2Collapsed is its inverse, so the click
			' handler runs only on a mismatch: saved True with the panel collapsed calls it once,
			' which flips the panel.
			If visb <> Not SptContainer.Panel2Collapsed Then mnuLoginOptionPanel_Click(Me, EventArgs.Empty)
		End If

		If SettingsStorager.Contains("SearchOption.Nickname") Then tcmNickname.Checked = SettingsStorager.ReadBoolean("SearchOption.Nickname")
		If SettingsStorager.Contains("SearchOption.QQNumber") Then tcmQQNumber.Checked = SettingsStorager.ReadBoolean("SearchOption.QQNumber")
		If SettingsStorager.Contains("SearchOption.Birthday") Then tcmBirthday.Checked = SettingsStorager.ReadBoolean("SearchOption.Birthday")
		If SettingsStorager.Contains("SearchOption.Team") Then tcmTeam.Checked = SettingsStorager.ReadBoolean("SearchOption.Team")
		If SettingsStorager.Contains("SearchOption.Remark") Then tcmRemark.Checked = SettingsStorager.ReadBoolean("SearchOption.Remark")
		' EnableSearch runs after all five search check states are set, so it works from their
		' final values.
		EnableSearch()

		' The file stores whether sorting is on while the field holds whether it is off, hence the
		' Not; SaveSettings writes the inverse back the same way.
		If SettingsStorager.Contains("AccountList.Sort") Then disabledColumnSort = Not SettingsStorager.ReadBoolean("AccountList.Sort")
		EnableColumnSort()

		If SettingsStorager.Contains("AccountList.ReadOnly") Then disabledEdit = SettingsStorager.ReadBoolean("AccountList.ReadOnly")
		' ResetEdit runs whether or not the key exists, so the default value of disabledEdit is
		' applied as well.
		ResetEdit()

		'账号列表选项
		If SettingsStorager.Contains("AccountList.Remember") Then SelectedItemsRemember = SettingsStorager.ReadBoolean("AccountList.Remember")
		' Indices are checked against the current item count, so the account list has to be filled
		' before this runs for any selection to be restored.
		If SelectedItemsRemember AndAlso SettingsStorager.Contains("AccountList.SelectedIndices") Then
			indc = SettingsStorager.ReadInt32Array("AccountList.SelectedIndices")
			listcount = lvAccounts.Items.Count
			For Each index In indc
				' Out-of-range entries are dropped without error: with 10 items, a saved list of
				' 2, 7 and 15 selects only items 2 and 7.
				If index >= 0 AndAlso index < listcount Then lvAccounts.SelectedIndices.Add(index)
			Next

			'定位到最后一个被选定的账号项。如果不这样，下次在末尾淡绿色的空白账号项的 ForeColor 是不正确的
			If lvAccounts.SelectedIndices.Count > 0 Then
				item = lvAccounts.SelectedItems(0)
				item.Focused = True
				item.EnsureVisible()
			End If
		End If

		'账号列表栏的宽度
		If SettingsStorager.Contains("AccountList.Nickname.Width") Then chNickname.Width = SettingsStorager.ReadInt32("AccountList.Nickname.Width")
		If SettingsStorager.Contains("AccountList.QQNumber.Width") Then chQQNumber.Width = SettingsStorager.ReadInt32("AccountList.QQNumber.Width")
		If SettingsStorager.Contains("AccountList.Birthday.Width") Then chBirthday.Width = SettingsStorager.ReadInt32("AccountList.Birthday.Width")
		If SettingsStorager.Contains("AccountList.Team.Width") Then chTeam.Width = SettingsStorager.ReadInt32("AccountList.Team.Width")

		'登录选项
		If SettingsStorager.Contains("LoginOption.NetworkEnabled") Then chkNetwork.Checked = SettingsStorager.ReadBoolean("LoginOption.NetworkEnabled")
		' Combo indices are stored as plain integers and assigned straight to SelectedIndex; a
		' saved -1 from an empty selection leaves the combo with nothing selected.
		If SettingsStorager.Contains("LoginOption.Network") Then cboNetwork.SelectedIndex = SettingsStorager.ReadInt32("LoginOption.Network")
		If SettingsStorager.Contains("LoginOption.OptimizationEnabled") Then chkOptimization.Checked = SettingsStorager.ReadBoolean("LoginOption.OptimizationEnabled")
		If SettingsStorager.Contains("LoginOption.Optimization") Then cboOptimization.SelectedIndex = SettingsStorager.ReadInt32("LoginOption.Optimization")
		If SettingsStorager.Contains("LoginOption.WindowModeEnabled") Then chkWindowMode.Checked = SettingsStorager.ReadBoolean("LoginOption.WindowModeEnabled")
		If SettingsStorager.Contains("LoginOption.WindowMode") Then cboWindowMode.SelectedIndex = SettingsStorager.ReadInt32("LoginOption.WindowMode")
		If SettingsStorager.Contains("LoginOption.DisplayModeEnabled") Then chkDisplayMode.Checked = SettingsStorager.ReadBoolean("LoginOption.DisplayModeEnabled")
		If SettingsStorager.Contains("LoginOption.DisplayMode") Then cboDisplayMode.SelectedIndex = SettingsStorager.ReadInt32("LoginOption.DisplayMode")
		If SettingsStorager.Contains("LoginOption.SystemSettingEnabled") Then chkSystemSetting.Checked = SettingsStorager.ReadBoolean("LoginOption.SystemSettingEnabled")
		If SettingsStorager.Contains("LoginOption.SystemSetting.Music") Then chkMusic.Checked = SettingsStorager.ReadBoolean("LoginOption.SystemSetting.Music")
		If SettingsStorager.Contains("LoginOption.SystemSetting.Sound") Then chkSound.Checked = SettingsStorager.ReadBoolean("LoginOption.SystemSetting.Sound")
		If SettingsStorager.Contains("LoginOption.SystemSetting.Accelerate") Then chkAccelerate.Checked = SettingsStorager.ReadBoolean("LoginOption.SystemSetting.Accelerate")
	End Sub

    ''' <summary>
    ''' 根据 disabledColumnSort 的值启用或禁用账号列表栏的排序的功能。
    ''' </summary>
    Private Sub EnableColumnSort()
        If disabledColumnSort Then
            ' A non-clickable header turns sorting off; lvAccounts_ColumnClick checks the style.
            lvAccounts.HeaderStyle = ColumnHeaderStyle.Nonclickable
        Else
            lvAccounts.HeaderStyle = ColumnHeaderStyle.Clickable
        End If
    End Sub

    Private Sub frmMainWindow_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        '使第一项显示选中状态
        lvAccounts.Focus()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The login thread is aborted and the handler then sleeps 500 ms before the storagers
        ' below are closed.
        If loginThread IsNot Nothing Then
            loginThread.Abort()
            loginThread = Nothing
            Threading.Thread.Sleep(500)
        End If

        '如果此时添加了新账号，需要重新打开储存器重新保存
        KeyTranslatesStorager.Close()
        ' With no additions, edits or deletions the account storager is only closed; otherwise
        ' SaveAccounts(False) writes the list out.
        If Not listChanged Then
            AccountsStorager.Close()
        Else
            SaveAccounts(False)
        End If

        ' SaveSettings closes SettingsStorager itself, so it must follow the account save and
        ' nothing may write settings after it.
        SaveSettings()
        ExitTools()
    End Sub

    ''' <summary>
    ''' 将设置写入文件中。
    ''' </summary>
    Private Sub SaveSettings()
        Dim indc() As Integer

        ' The window is shown and restored to normal before its bounds are read, because a
        ' minimized window reports a location of -32000,-32000, which would be saved and reloaded
        ' off-screen. Hiding on minimize (frmMain_Resize) is unhooked first: under Mono the Resize that
        ' Show raises still reads Minimized, and hiding again there would save the bars as hidden.
        RemoveHandler Resize, AddressOf frmMain_Resize
        Show()
        WindowState = FormWindowState.Normal

        '保存程序主窗体状态信息
        Console.WriteLine(Me.Size.ToString())
        ' Location and Size are read only after the restore above, so the normal bounds are stored
        ' and later clamped by LoadSettings.
        SettingsStorager.WritePoint("MainWindow.Location", Me.Location)
        SettingsStorager.WriteSize("MainWindow.Size", Me.Size)
        SettingsStorager.WriteBoolean("MainWindow.TopMost", Me.TopMost)
        SettingsStorager.WriteBoolean("MainWindow.Minimize", mnuMinimize.Checked)
        SettingsStorager.WriteBoolean("MainWindow.Hidden", mnuHidden.Checked)
        SettingsStorager.WriteBoolean("ToolBar.Visible", barAccountTools.Visible)
        SettingsStorager.WriteBoolean("StatusBar.Visible", barStatus.Visible)
        ' Stored as visibility, the inverse of Panel2Collapsed, matching the comparison in
        ' LoadSettings.
        SettingsStorager.WriteBoolean("LoginOptionPanel.Visible", Not SptContainer.Panel2Collapsed)

        '保存搜索选项
        SettingsStorager.WriteBoolean("SearchOption.Nickname", tcmNickname.Checked)
        SettingsStorager.WriteBoolean("SearchOption.QQNumber", tcmQQNumber.Checked)
        SettingsStorager.WriteBoolean("SearchOption.Birthday", tcmBirthday.Checked)
        SettingsStorager.WriteBoolean("SearchOption.Team", tcmTeam.Checked)
        SettingsStorager.WriteBoolean("SearchOption.Remark", tcmRemark.Checked)

        '保存账号资料编辑选项
        SettingsStorager.WriteBoolean("AccountList.ReadOnly", disabledEdit)
        SettingsStorager.WriteBoolean("AccountList.Sort", Not disabledColumnSort)

        '保存账号列表的选定项
        SettingsStorager.WriteBoolean("AccountList.Remember", SelectedItemsRemember)
        If SelectedItemsRemember Then
            ' With nothing selected this is ReDim indc(-1), an empty array, so an empty list is
            ' written rather than Nothing.
            ReDim indc(lvAccounts.SelectedIndices.Count - 1)
            lvAccounts.SelectedIndices.CopyTo(indc, 0)
            SettingsStorager.WriteInt32Array("AccountList.SelectedIndices", indc)
        Else
            ' Nothing is written when remembering is off; LoadSettings never reads this key in
            ' that case.
            SettingsStorager.WriteInt32Array("AccountList.SelectedIndices", Nothing)
        End If

        '储存账号列表栏的宽度
        SettingsStorager.WriteInt32("AccountList.Nickname.Width", chNickname.Width)
        SettingsStorager.WriteInt32("AccountList.QQNumber.Width", chQQNumber.Width)
        SettingsStorager.WriteInt32("AccountList.Birthday.Width", chBirthday.Width)
        SettingsStorager.WriteInt32("AccountList.Team.Width", chTeam.Width)

        '储存登录选项
        SettingsStorager.WriteBoolean("LoginOption.NetworkEnabled", chkNetwork.Checked)
        SettingsStorager.WriteInt32("LoginOption.Network", cboNetwork.SelectedIndex)
        SettingsStorager.WriteBoolean("LoginOption.OptimizationEnabled", chkOptimization.Checked)
        SettingsStorager.WriteInt32("LoginOption.Optimization", cboOptimization.SelectedIndex)
        SettingsStorager.WriteBoolean("LoginOption.WindowModeEnabled", chkWindowMode.Checked)
        SettingsStorager.WriteInt32("LoginOption.WindowMode", cboWindowMode.SelectedIndex)
        SettingsStorager.WriteBoolean("LoginOption.DisplayModeEnabled", chkDisplayMode.Checked)
        SettingsStorager.WriteInt32("LoginOption.DisplayMode", cboDisplayMode.SelectedIndex)
        SettingsStorager.WriteBoolean("LoginOption.SystemSettingEnabled", chkSystemSetting.Checked)
        SettingsStorager.WriteBoolean("LoginOption.SystemSetting.Music", chkMusic.Checked)
        SettingsStorager.WriteBoolean("LoginOption.SystemSetting.Sound", chkSound.Checked)
        SettingsStorager.WriteBoolean("LoginOption.SystemSetting.Accelerate", chkAccelerate.Checked)

        ' Closing the storager ends the save, so every write above has to come before it.
        SettingsStorager.Close()
    End Sub

    ''' <summary>
    ''' 关闭所有已经打开的工具窗体。
    ''' </summary>
    Private Sub ExitTools()
        ' HasExited is checked first so only tools still running are killed; finished processes
        ' are left alone.
        For Each tool As Process In ManagedTools
            If Not tool.HasExited Then
                tool.Kill()
            End If
        Next
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ResizeSearchComboBoxWidth()

        ' Hiding to the tray happens only when the window is minimized and the hide option is
        ' checked; a plain minimize keeps the window on the taskbar.
        If Me.WindowState = FormWindowState.Minimized AndAlso mnuHidden.Checked Then
            '最小化时隐藏窗体，并在任务栏通知区显示托盘图标
            Me.Hide()
            niTray.Visible = True
        End If
    End Sub

    Private Sub mnuFile_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFile.DropDownOpening
        ' The menu item copies the toolbar login button's enabled state, image and text each time
        ' the menu opens, so it keeps no state of its own, and its click just forwards to
        ' btnLoginControl_Click.
        mnuLoginControl.Enabled = btnLoginControl.Enabled
        mnuLoginControl.Image = btnLoginControl.Image
        mnuLoginControl.Text = btnLoginControl.Text

        ' Import is blocked in read-only mode; export needs at least one selected account.
        mnuImportAccounts.Enabled = Not disabledEdit
        mnuExportAccounts.Enabled = lvAccounts.SelectedIndices.Count > 0
    End Sub

    Private Sub mnuLoginControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLoginControl.Click
        btnLoginControl_Click(sender, e)
    End Sub

	Private Sub mnuImportAccounts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportAccounts.Click
		Dim res As DialogResult
		Dim contents As String
		Dim info() As String
		Dim separator As String
		Dim piCount As Integer
		Dim ndxNumber As Integer
		Dim ndxPassword As Integer
		Dim ndxNickname As Integer
		Dim ndxBirth As Integer
		Dim bir As DateTime
		Dim ndxTeam As Integer
		Dim ndxRemark As Integer
		Dim ndc As Char
		Dim nid As Integer
		Dim item As ListViewItem
		Dim acc As Account
		Dim rm As String
		Dim newAccounts As Dictionary(Of String, Account)
		Dim addedItem As ListViewItem

		res = frmImportAccount.ShowDialog()
		If res <> Windows.Forms.DialogResult.OK Then Return

		' The dialog's tab label maps to vbTab; any other text is used literally, and Split
		' accepts separators longer than one character.
		If frmImportAccount.cbSeparator.Text = "(制表符)" Then
			separator = vbTab
		Else
			separator = frmImportAccount.cbSeparator.Text
		End If
		' The order of entries in lbFormat fixes each field's column and their count is the least
		' number of fields a usable line needs: with the order number, password, nickname, piCount
		' is 3, ndxNumber 0, ndxPassword 1, ndxNickname 2 and every other index -1.
		piCount = frmImportAccount.lbFormat.Items.Count
		ndxNumber = frmImportAccount.lbFormat.Items.IndexOf("账号")
		ndxPassword = frmImportAccount.lbFormat.Items.IndexOf("密码")
		ndxNickname = frmImportAccount.lbFormat.Items.IndexOf("昵称")
		ndxBirth = frmImportAccount.lbFormat.Items.IndexOf("生日")
		ndxTeam = frmImportAccount.lbFormat.Items.IndexOf("车队")
		ndxRemark = frmImportAccount.lbFormat.Items.IndexOf("备注")

		newAccounts = New Dictionary(Of String, Account)
		'分析文件内容
		Using reader As New IO.StreamReader(frmImportAccount.tbFile.Text, System.Text.Encoding.Default)
			Do While Not reader.EndOfStream
				contents = reader.ReadLine()
				If String.IsNullOrEmpty(contents) Then Continue Do

				info = Split(contents, separator)
				' Lines with fewer fields than the format lists are skipped; fields beyond piCount
				' are ignored.
				If info.Length < piCount Then Continue Do

                '检查账号，如果用户表存在重复项就跳过
                '另外忽略账号中含有无效的字符的行
                Dim num As String = info(ndxNumber).Trim()
                If String.IsNullOrEmpty(num) Then Continue Do
                ' Character codes 48 to 57 are the digits 0 to 9, so 12345 passes while 12a45
                ' jumps to ContinueDo and drops the whole line.
                For Each ndc In num
                    nid = Asc(ndc)
                    If nid < 48 OrElse nid > 57 Then GoTo ContinueDo
                Next
                ' A number already in the list, compared against subitem 1, skips the line, so
                ' existing accounts are never overwritten by an import.
                For Each item In lvAccounts.Items
                    If item.SubItems(1).Text = num Then GoTo ContinueDo
                Next

                '检查密码，如果密码为空就跳过
                Dim pwd As String = info(ndxPassword)
                ' The password is taken as it stands, without the trimming applied to the number.
                If String.IsNullOrEmpty(pwd) Then Continue Do

                acc = New Account()
                acc.QQNumber = num
                acc.Password = pwd

                '昵称、车队和备注为可选
                If ndxNickname <> -1 Then acc.Nickname = info(ndxNickname)
                '生日
                If ndxBirth = -1 Then
                    acc.Birthday = DateToString(Now.Date)
                Else
                    '如果是不正确的日期值，就跳过当前账号
                    If Not Date.TryParse(info(ndxBirth), bir) Then Continue Do
                    acc.Birthday = DateToString(bir)
                End If
                If ndxTeam <> -1 Then acc.Team = info(ndxTeam)
                If ndxRemark <> -1 Then
                    rm = info(ndxRemark)
                    '将换行符普通文本转换为真正的换行符
                    rm = Replace(rm, "<\n>", vbCrLf)
                    acc.Remark = rm
                End If

                ' Within one file the first line for a number wins and later duplicates are
                ' ignored.
                If Not newAccounts.ContainsKey(acc.QQNumber) Then
                    newAccounts.Add(acc.QQNumber, acc)
                End If
' The label sits at the end of the loop body, so the GoTo statements in the inner For Each loops
' act as a Continue for the outer Do loop.
ContinueDo:
            Loop
        End Using

        ' When no line was accepted nothing is written and listChanged keeps its old value.
        If newAccounts.Count = 0 Then
            MsgBox("没有导入任何账号。", MsgBoxStyle.Information)
            Return
        End If

        listChanged = True
        ' Clearing the selection first leaves only the imported accounts selected afterwards.
        lvAccounts.SelectedItems.Clear()

        lvAccounts.BeginUpdate()
        '将有效的账号写入用户表和账号列表
        For Each acc In newAccounts.Values
            ' Each account is written to the storager before its list item is added, and each new
            ' item is selected and has its background drawn from its own index.
            AccountsStorager.WriteAccount(acc)
            addedItem = acc.ToListItem()
            lvAccounts.Items.Add(addedItem)
            addedItem.Selected = True

            DrawItemsBackgroundColor(addedItem.Index)
        Next
        ' After the loop the last list item is the last imported one, and it is scrolled into
        ' view.
        lvAccounts.Items(lvAccounts.Items.Count - 1).EnsureVisible()
        lvAccounts.EndUpdate()

        ShowBirthdayInfo()

        MsgBox(String.Format("已成功导入 {0} 个账号。", newAccounts.Count), MsgBoxStyle.Information)
    End Sub

    Private Sub mnuExportAccounts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportAccounts.Click
        Dim res As DialogResult
        Dim rm As String
        Dim separator As String
        Dim piCount As Integer
        Dim ndxNumber As Integer
        Dim ndxPassword As Integer
        Dim ndxNickname As Integer
        Dim ndxBirth As Integer
        Dim ndxTeam As Integer
        Dim ndxRemark As Integer
        Dim accInfo() As String
        Dim acc As Account
        Dim item As ListViewItem

        res = frmExportAccount.ShowDialog()
        If res <> Windows.Forms.DialogResult.OK Then Return

        Try
            If frmExportAccount.cbSeparator.Text = "(制表符)" Then
                separator = vbTab
            Else
                separator = frmExportAccount.cbSeparator.Text
            End If
            ' Export uses the same layout as import: lbFormat order gives each field's column and
            ' its count gives the number of columns per line.
            piCount = frmExportAccount.lbFormat.Items.Count
            ndxNumber = frmExportAccount.lbFormat.Items.IndexOf("账号")
            ndxPassword = frmExportAccount.lbFormat.Items.IndexOf("密码")
            ndxNickname = frmExportAccount.lbFormat.Items.IndexOf("昵称")
            ndxBirth = frmExportAccount.lbFormat.Items.IndexOf("生日")
            ndxTeam = frmExportAccount.lbFormat.Items.IndexOf("车队")
            ndxRemark = frmExportAccount.lbFormat.Items.IndexOf("备注")

            For Each item In lvAccounts.SelectedItems
                acc = Account.FromListItem(item)

                ' A fresh array is built for each account so no value carries over between lines;
                ' a slot whose format entry matches none of the six field names stays unset.
                ReDim accInfo(piCount - 1)
                If ndxNumber <> -1 Then accInfo(ndxNumber) = acc.QQNumber
                If ndxPassword <> -1 Then accInfo(ndxPassword) = acc.Password
                If ndxNickname <> -1 Then accInfo(ndxNickname) = acc.Nickname
                If ndxBirth <> -1 Then accInfo(ndxBirth) = acc.Birthday
                If ndxTeam <> -1 Then accInfo(ndxTeam) = acc.Team
                If ndxRemark <> -1 Then
                    ' Line breaks in remarks become the literal <\n> marker, the reverse of the
                    ' import conversion, so each account stays on one line.
                    rm = Replace(acc.Remark, vbCrLf, "<\n>")
                    accInfo(ndxRemark) = rm
                End If

                ' exportFile is held by frmExportAccount; the Finally block closes it whether the
                ' writes succeed or an exception's message is shown.
                frmExportAccount.exportFile.WriteLine(Join(accInfo, separator))
            Next

            MsgBox(String.Format("已成功导出到文件 ""{0}"" 中。", frmExportAccount.tbFile.Text), MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            frmExportAccount.exportFile.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Application.Exit closes the open forms, which raises FormClosing, so the save and cleanup
    ''' steps there still run.
    ''' </summary>
    Private Sub mnuAppExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAppExit.Click
        Application.Exit()
    End Sub

    Private Sub mnuEdit_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.DropDownOpening
        ' Add depends only on read-only mode, while delete, edit and the move items copy the state
        ' of the matching toolbar buttons.
        mnuAddAccount.Enabled = Not disabledEdit
        mnuDeleteAccount.Enabled = btnDeleteAccount.Enabled
        mnuEditAccount.Enabled = btnEditAccount.Enabled
        mnuMoveUp.Enabled = btnMoveUp.Enabled
        mnuMoveDown.Enabled = btnMoveDown.Enabled

        mnuSelectInvert.Enabled = lvAccounts.Items.Count > 0
        ' Select All is offered only while some item is unselected: with 5 items and 5 selected it
        ' is disabled, while Invert Selection stays enabled for any non-empty list.
        mnuSelectAll.Enabled = mnuSelectInvert.Enabled AndAlso lvAccounts.SelectedIndices.Count < lvAccounts.Items.Count
    End Sub

    Private Sub mnuAddAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddAccount.Click
        Dim addedItem As ListViewItem
        Dim acc As Account
        Dim bir As String
        Dim sltChanged As Boolean = True

        ' The dialog is shown again after each added account while continual add is checked; any
        ' result other than OK ends the loop without adding.
        Do While frmAddAccount.ShowDialog() = Windows.Forms.DialogResult.OK
            acc = New Account()
            acc.QQNumber = frmAddAccount.tbQQNumber.Text
            acc.Password = frmAddAccount.tbPassword.Text
            acc.Nickname = frmAddAccount.tbNickname.Text

            '生日
            bir = DateToString(frmAddAccount.dtpBirthday.Value)
            acc.Birthday = bir

            acc.Team = frmAddAccount.cboTeam.Text
            acc.Remark = frmAddAccount.tbRemark.Text

            AccountsStorager.WriteAccount(acc)

            addedItem = lvAccounts.Items.Add(acc.ToListItem())
            listChanged = True

            DrawItemsBackgroundColor(addedItem.Index)

            ' The selection is cleared only before the first account of this run, so every account
            ' added in one continual run stays selected together.
            If sltChanged Then
                sltChanged = False
                lvAccounts.SelectedItems.Clear()
            End If
            addedItem.Focused = True
            addedItem.Selected = True
            addedItem.EnsureVisible()

            ShowBirthdayInfo()

            If Not frmAddAccount.chkContinualAdd.Checked Then Exit Do
        Loop
        ' The continual-add box is reset after the loop so the next opening of the dialog starts
        ' in single-add mode.
        frmAddAccount.chkContinualAdd.Checked = False
    End Sub

    Private Sub mnuDeleteAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDeleteAccount.Click
        Dim selectedItems As ListView.SelectedListViewItemCollection
        Dim selected As ListViewItem
        Dim numOne As Integer = -1
        Dim res As MsgBoxResult

        selectedItems = lvAccounts.SelectedItems
        ' A single selection is named in the prompt from subitems 0 and 1; several selections get
        ' a general prompt.
        If selectedItems.Count = 1 Then
            selected = selectedItems(0)
            res = MsgBox(String.Format("确定要删除账号 ""{0}({1})"" 吗？", selected.SubItems(0).Text, selected.SubItems(1).Text), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel)
        Else
            res = MsgBox("确定要删除选定的账号吗？", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel)
        End If
        If res = MsgBoxResult.Ok Then
            For Each acc As ListViewItem In selectedItems
                ' numOne records the index of the first item visited, and that index is passed to
                ' DrawItemsBackgroundColor once all removals are done.
                If numOne = -1 Then numOne = acc.Index
                ' The storager entry is removed by the text of subitem 1, the same column the
                ' import duplicate check reads.
                AccountsStorager.Remove(acc.SubItems(1).Text)
                lvAccounts.Items.Remove(acc)
            Next
            listChanged = True

            DrawItemsBackgroundColor(numOne)

            labStatus.Text = String.Format("{0} 个账号", lvAccounts.Items.Count)

            ShowBirthdayInfo()
        End If
    End Sub

    Private Sub mnuEditAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditAccount.Click
        Dim selectedItems As ListView.SelectedListViewItemCollection
        Dim acc As Account
        Dim res As DialogResult

        selectedItems = lvAccounts.SelectedItems
        ' The cancel-all link is shown only when more than one account is selected.
        frmEditAccount.lnkCancelAll.Visible = selectedItems.Count > 1
        '适用于多项时，对于非多项，多项确定取消链接不可见
        For Each item As ListViewItem In selectedItems
            acc = Account.FromListItem(item)

            frmEditAccount.tbQQNumber.Text = acc.QQNumber
            frmEditAccount.tbPassword.Text = acc.Password
            frmEditAccount.tbNickname.Text = acc.Nickname
            frmEditAccount.dtpBirthday.Value = StringToDate(acc.Birthday)
            frmEditAccount.cboTeam.Text = acc.Team
            frmEditAccount.tbRemark.Text = acc.Remark

            res = frmEditAccount.ShowDialog()

            If res = Windows.Forms.DialogResult.Abort Then Return
            If res = Windows.Forms.DialogResult.OK Then
                ' The number is never copied back from the dialog, so the account keeps the number
                ' it was loaded with.
                acc.Password = frmEditAccount.tbPassword.Text
                acc.Nickname = frmEditAccount.tbNickname.Text
                acc.Birthday = DateToString(frmEditAccount.dtpBirthday.Value)
                acc.Team = frmEditAccount.cboTeam.Text
                acc.Remark = frmEditAccount.tbRemark.Text

                AccountsStorager.WriteAccount(acc)
                listChanged = True

                acc.UpdateListItem(item)
                ShowBirthdayInfo()
            End If
        Next
        ' Backgrounds are redrawn for the whole list once, after all accepted edits.
        DrawItemsBackgroundColor()
    End Sub
End Class
