''' <summary>
''' Dialog that collects a new account's number, password, nickname, birthday, team and remark, then
''' checks them before reporting OK. Loading resets every field and fills the team list, and focus
''' starts on the number box. While the number is typed, its text is mirrored into a label that acts
''' as the default nickname. Focusing or clicking the nickname hides that label, so the typed
''' nickname is used instead. On OK, the number must be digits only and not yet present in the main
''' window's account list, and the password must be non-empty.
''' </summary>
Friend Class frmAddAccount

#Region "窗体事件"

    ''' <summary>
    ''' 窗体加载事件
    ''' </summary>
    Private Sub frmAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '置于最前
        Me.TopMost = frmMainWindow.TopMost

        ' Fields are cleared on each load so a reused dialog never shows the previous entry.
        tbQQNumber.Clear()
        tbPassword.Clear()
        tbNickname.Clear()
        ' Showing the label again restores the default of using the number as nickname.
        labAutoNickname.Show()
        dtpBirthday.Value = System.DateTime.Now
        cboTeam.Text = String.Empty
        tbRemark.Clear()

        '装载车队列表
        LoadTeamList(cboTeam)

    End Sub

    ''' <summary>
    ''' 窗体显示事件
    ''' </summary>
    Private Sub frmAdd_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        tbQQNumber.Focus()
    End Sub

#End Region

#Region "文本框事件"

    ''' <summary>
    ''' 账号文本框获得焦点事件
    ''' </summary>
    Private Sub tbQQNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbQQNumber.GotFocus
        tbQQNumber.SelectAll()
    End Sub

    ''' <summary>
    ''' 密码文本框获得焦点事件
    ''' </summary>
    Private Sub tbPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPassword.GotFocus
        tbPassword.SelectAll()
    End Sub

    ''' <summary>
    ''' 车队文本框获得焦点事件
    ''' </summary>
    Private Sub cboTeam_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTeam.GotFocus
        cboTeam.SelectAll()
    End Sub

    ''' <summary>
    ''' 备注文本框获得焦点事件
    ''' </summary>
    Private Sub tbRemark_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRemark.GotFocus
        tbRemark.SelectAll()
    End Sub

    ''' <summary>
    ''' 账号文本框更改事件，自动更新昵称
    ''' </summary>
    Private Sub tbQQNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbQQNumber.TextChanged
        labAutoNickname.Text = tbQQNumber.Text
    End Sub

    ''' <summary>
    ''' 昵称文本框获得焦点事件
    ''' </summary>
    Private Sub tbNickname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNickname.GotFocus
        tbNickname.SelectAll()
        ' Hiding the label is what later makes OK keep the typed nickname instead of the number.
        labAutoNickname.Hide()
    End Sub

    ''' <summary>
    ''' 自动昵称标签点击事件
    ''' </summary>
    Private Sub labAutoNickname_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labAutoNickname.MouseClick
        tbNickname.Focus()
        labAutoNickname.Hide()
        If e.Button = Windows.Forms.MouseButtons.Right Then
            '按下右键将弹出菜单
            Dim Cur As System.Drawing.Point = System.Windows.Forms.Cursor.Position     'Get the cursor position relative to the screen
            ' WM_CONTEXTMENU expects screen coordinates packed with Y in the high word and X in
            ' the low word; for example, X=300 and Y=200 give (200<<16) Or 300 = 13107500.
            Dim sParam As Integer = ((Cur.Y << 16) Or Cur.X)    'Concatenate the cursor coordinates into 1 parameter
            ' Sending the message lets a right click on the label open the text box's own context
            ' menu.
            SendMessage(tbNickname.Handle, WM_CONTEXTMENU, tbNickname.Handle.ToInt32(), sParam)   'Sends the USER WM_CONTEXTMENU message to the textbox
        End If
    End Sub

#End Region

#Region "按钮事件"

    ''' <summary>
    ''' 点击添加事件
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '创建用于存放 QQ 号码的字符串
        Dim StrQQNumber As String = tbQQNumber.Text.Trim

        '检查账号
        If String.IsNullOrEmpty(StrQQNumber) Then
            MsgBox("账号不能为空。", MsgBoxStyle.Exclamation)
            tbQQNumber.Focus()
            Exit Sub
        Else
            For Each C As Char In StrQQNumber
                Dim T As Integer = Asc(C)
                ' Codes 48 to 57 are the ASCII digits '0' to '9', so any other character,
                ' including a sign or space, is rejected.
                If T < 48 OrElse T > 57 Then
                    MsgBox("账号必须是 QQ 号码。", MsgBoxStyle.Exclamation)
                    tbQQNumber.Focus()
                    Exit Sub
                End If
            Next
        End If

        '检查账号是否已存在
        For Each Item As ListViewItem In frmMainWindow.lvAccounts.Items
            ' Duplicates are found by exact text match on the second column of the main window's
            ' list.
            If Item.SubItems(1).Text = StrQQNumber Then
                MsgBox("该账号已存在。", MsgBoxStyle.Exclamation)
                tbQQNumber.Focus()
                Exit Sub
            End If
        Next

        '检查密码
        If String.IsNullOrEmpty(tbPassword.Text) Then
            MsgBox("密码不能为空。", MsgBoxStyle.Exclamation)
            tbPassword.Focus()
            Exit Sub
        End If

        '更新账号
        tbQQNumber.Text = StrQQNumber

        '更新昵称
        If labAutoNickname.Visible Then tbNickname.Text = labAutoNickname.Text

        ' Only input that passed every check reaches this line, because each failure exits early.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

#End Region
End Class
