''' <summary>
''' Lets the user pick a text file, choose a separator and arrange an ordered list of field names
''' for importing accounts, saving the list and separator to SettingsStorager when confirmed. Load
''' rebuilds the list from the saved comma-joined setting, or from the default pair 账号 and 密码, and
''' makes sure both of those fields are present. The insert menu, move buttons and remove button
''' edit the list. SelectedIndexChanged enables those buttons only when their action is valid, and
''' the move and remove handlers depend on that. OK checks the inputs, writes both settings and then
''' sets DialogResult.
''' </summary>
Class frmImportAccount
    Private Sub btnBrowse_Click(sender As Object, e As System.EventArgs) Handles btnBrowse.Click
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "文本文件|*.txt|所有文件|*.*"
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                tbFile.Text = openFileDialog.FileName
            End If
        End Using
    End Sub

    Private Sub frmImportAccount_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' 顶置
        Me.TopMost = frmMainWindow.TopMost

        ' 清空
        tbFile.Clear()
        lbFormat.Items.Clear()

        ' 默认值
        Dim fields As String()
        ' Both the saved setting and the default are split on commas, so the list order matches
        ' what OK joined last time.
        If SettingsStorager.Contains("ImportFileds") Then
            fields = Split(SettingsStorager.ReadString("ImportFileds"), ",")
        Else
            fields = Split("账号,密码", ",")
        End If
        For Each field As String In fields
            lbFormat.Items.Add(field)
        Next
        ' A saved list may lack a required field, so any missing one is appended at the end.
        If Not lbFormat.Items.Contains("账号") Then
            lbFormat.Items.Add("账号")
        End If
        If Not lbFormat.Items.Contains("密码") Then
            lbFormat.Items.Add("密码")
        End If

        If SettingsStorager.Contains("ImportSeparator") Then
            cbSeparator.Text = SettingsStorager.ReadString("ImportSeparator")
        Else
            ' With no saved separator, the first preset in the combo box is used, so it needs at
            ' least one item.
            cbSeparator.Text = CStr(cbSeparator.Items(0))
        End If
    End Sub

    Private Sub frmImportAccount_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        tbFile.Focus()
    End Sub

    Private Sub btnInsert_Click(sender As Object, e As System.EventArgs) Handles btnInsert.Click
        cmInsert.Show(btnInsert, 63, 16)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' Checks run in order and stop at the first failure, focusing the control that needs
        ' fixing; nothing is saved unless all pass.
        If String.IsNullOrEmpty(tbFile.Text) Then
            MsgBox("请指定文件的位置。", vbExclamation)
            tbFile.Focus()
            Exit Sub
        End If
        If Not IO.File.Exists(tbFile.Text) Then
            MsgBox("指定的文件路径无效。", vbExclamation)
            tbFile.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(cbSeparator.Text) Then
            MsgBox("请选择或指定分隔符号。", vbExclamation)
            cbSeparator.Focus()
            Exit Sub
        End If

        ' The upper bound is Count - 1, so the array holds exactly Count strings, e.g. 3 items
        ' give fields(0..2).
        Dim fields(lbFormat.Items.Count - 1) As String
        lbFormat.Items.CopyTo(fields, 0)
        SettingsStorager.WriteString("ImportFileds", Join(fields, ","))
        SettingsStorager.WriteString("ImportSeparator", cbSeparator.Text)

        ' Setting DialogResult closes the form when it is shown with ShowDialog and tells the
        ' caller to proceed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub tbFile_GotFocus(sender As Object, e As System.EventArgs) Handles tbFile.GotFocus
        ' Selecting all on focus lets the initial focus from Shown replace the existing path by
        ' typing.
        tbFile.SelectAll()
    End Sub

    Private Sub lbFormat_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbFormat.SelectedIndexChanged
        If lbFormat.SelectedIndex = -1 Then ' IndexOutOfRangeException
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnRemove.Enabled = False
        Else
            ' At index 0 of 3, up is disabled and down enabled; at index 2 it is the reverse.
            btnMoveUp.Enabled = lbFormat.SelectedIndex > 0
            btnMoveDown.Enabled = lbFormat.SelectedIndex < lbFormat.Items.Count - 1
            Select Case CStr(lbFormat.SelectedItem)
                Case "账号", "密码"
                    btnRemove.Enabled = False
                Case Else
                    btnRemove.Enabled = True
            End Select
        End If
    End Sub

    Private Sub cmInsert_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmInsert.Opening
        ' Each optional field can be added only while absent, so it appears at most once; the
        ' placeholder has no such check.
        cmNickname.Enabled = Not lbFormat.Items.Contains("昵称")
        cmBirthday.Enabled = Not lbFormat.Items.Contains("生日")
        cmTeam.Enabled = Not lbFormat.Items.Contains("车队")
        cmRemark.Enabled = Not lbFormat.Items.Contains("备注")
    End Sub

    Private Sub cmNickname_Click(sender As Object, e As System.EventArgs) Handles cmNickname.Click
        ' Items.Add returns the new index, and selecting it fires SelectedIndexChanged, which
        ' refreshes the buttons.
        lbFormat.SelectedIndex = lbFormat.Items.Add("昵称")
        lbFormat.Focus()
    End Sub

    Private Sub cmBirthday_Click(sender As Object, e As System.EventArgs) Handles cmBirthday.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("生日")
        lbFormat.Focus()
    End Sub

    Private Sub cmTeam_Click(sender As Object, e As System.EventArgs) Handles cmTeam.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("车队")
        lbFormat.Focus()
    End Sub

    Private Sub cmRemark_Click(sender As Object, e As System.EventArgs) Handles cmRemark.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("备注")
        lbFormat.Focus()
    End Sub

    Private Sub cmPlaceholder_Click(sender As Object, e As System.EventArgs) Handles cmPlaceholder.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("[占位]")
        lbFormat.Focus()
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As System.EventArgs) Handles btnMoveUp.Click
        Dim item As String
        Dim itemIndex As Integer

        item = CStr(lbFormat.SelectedItem)
        itemIndex = lbFormat.SelectedIndex
        ' The item is removed and reinserted one slot higher, e.g. from 2 to 1. This requires
        ' SelectedIndex > 0, which the disabled button guarantees.
        lbFormat.Items.RemoveAt(itemIndex)
        itemIndex -= 1
        lbFormat.Items.Insert(itemIndex, item)
        lbFormat.SelectedIndex = itemIndex
        lbFormat.Focus()
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As System.EventArgs) Handles btnMoveDown.Click
        Dim item As String
        Dim itemIndex As Integer

        item = CStr(lbFormat.SelectedItem)
        itemIndex = lbFormat.SelectedIndex
        lbFormat.Items.RemoveAt(itemIndex)
        ' This is the mirror of moving up; the last index cannot reach here because the button is
        ' disabled there.
        itemIndex += 1
        lbFormat.Items.Insert(itemIndex, item)
        lbFormat.SelectedIndex = itemIndex
        lbFormat.Focus()
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As System.EventArgs) Handles btnRemove.Click
        Dim itemIndex As Integer = lbFormat.SelectedIndex
        lbFormat.Items.RemoveAt(itemIndex)
        ' Keeps the selection near the removed slot. Removing index 3 of 4 leaves Count 3, and 3 <
        ' 2 fails, so index 2, the new last item, is selected.
        If itemIndex < lbFormat.Items.Count - 1 Then
            lbFormat.SelectedIndex = itemIndex
        Else
            lbFormat.SelectedIndex = lbFormat.Items.Count - 1
        End If
        lbFormat.Focus()
    End Sub
End Class
