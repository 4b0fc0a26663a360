' A dialog where the user picks an output file, builds an ordered list of field labels and chooses
' a separator. The list and separator are restored from SettingsStorager on load and saved back
' only when OK succeeds. The insert menu, the move buttons and the remove button all edit
' lbFormat, and lbFormat's selection handler decides which of the move and remove buttons are
' enabled. On OK the inputs are checked, the file is opened for writing, and the open writer is
' left in exportFile.
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Friend Class frmExportAccount
    ''' <summary>
    ''' Set only by btnOK_Click after every check passes. Nothing in this class writes to it or
    ''' closes it.
    ''' </summary>
    Public exportFile As StreamWriter

    Private Sub frmExportAccount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = frmMainWindow.TopMost

        tbFile.Clear()
        lbFormat.Items.Clear()
        ' Restores the order that btnOK_Click saved as one comma-joined string, so a stored "A,B"
        ' gives two items in that order.
        If SettingsStorager.Contains("ExportFileds") Then
            For Each item In Split(SettingsStorager.ReadString("ExportFileds"), ",")
                lbFormat.Items.Add(item)
            Next
        End If
        If SettingsStorager.Contains("ExportSeparator") Then
            cbSeparator.Text = SettingsStorager.ReadString("ExportSeparator")
        Else
            ' With no saved separator the first preset is used, so the combo box needs at least
            ' one item.
            cbSeparator.Text = cbSeparator.Items(0)
        End If
    End Sub

    Private Sub frmExportAccount_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        tbFile.Focus()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Using sfd As New SaveFileDialog()
            sfd.Filter = "文本文件|*.txt|所有文件|*.*"
            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbFile.Text = sfd.FileName
            End If
        End Using
    End Sub

    Private Sub tbFile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFile.GotFocus
        tbFile.SelectAll()
    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        cmInsert.Show(btnInsert, 63, 16)
    End Sub

    Private Sub cmInsert_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmInsert.Opening
        ' Each entry is disabled once its label is already in the list, so the menu cannot add the
        ' same label twice.
        cmAccount.Enabled = Not lbFormat.Items.Contains("账号")
        cmPassword.Enabled = Not lbFormat.Items.Contains("密码")
        cmNickName.Enabled = Not lbFormat.Items.Contains("昵称")
        cmBirthday.Enabled = Not lbFormat.Items.Contains("生日")
        cmTeam.Enabled = Not lbFormat.Items.Contains("车队")
        cmRemark.Enabled = Not lbFormat.Items.Contains("备注")
    End Sub

    Private Sub cmAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmAccount.Click
        ' Add returns the new item's index. Selecting that index raises SelectedIndexChanged,
        ' which refreshes the move and remove buttons.
        lbFormat.SelectedIndex = lbFormat.Items.Add("账号")
        lbFormat.Focus()
    End Sub

    Private Sub cmPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmPassword.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("密码")
        lbFormat.Focus()
    End Sub

    Private Sub cmNickName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmNickName.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("昵称")
        lbFormat.Focus()
    End Sub

    Private Sub cmBirthday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmBirthday.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("生日")
        lbFormat.Focus()
    End Sub

    Private Sub cmTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmTeam.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("车队")
        lbFormat.Focus()
    End Sub

    Private Sub cmRemark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmRemark.Click
        lbFormat.SelectedIndex = lbFormat.Items.Add("备注")
        lbFormat.Focus()
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        Dim item As String
        Dim index As Integer
        ' Reached only when the selection is above 0, since the button is disabled otherwise. For
        ' example, index 2 is removed and reinserted at 1.
        item = CType(lbFormat.SelectedItem, String)
        index = lbFormat.SelectedIndex
        lbFormat.Items.RemoveAt(index)
        index = index - 1
        lbFormat.Items.Insert(index, item)
        lbFormat.SelectedIndex = index
        lbFormat.Focus()
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Dim item As String
        Dim index As Integer
        item = CType(lbFormat.SelectedItem, String)
        index = lbFormat.SelectedIndex
        ' The item is removed before reinserting. With 4 items and index 1 selected, 3 remain and
        ' inserting at 2 puts it after its old lower neighbour.
        lbFormat.Items.RemoveAt(index)
        index = index + 1
        lbFormat.Items.Insert(index, item)
        lbFormat.SelectedIndex = index
        lbFormat.Focus()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim index As Integer = lbFormat.SelectedIndex
        lbFormat.Items.RemoveAt(index)
        ' Keeps the same index so the next item slides into the selection. If the last item was
        ' removed it selects the new last one, or -1 when the list is empty. For example, removing
        ' index 2 of 3 leaves a count of 2 and selects 1.
        If index < (lbFormat.Items.Count - 1) Then
            lbFormat.SelectedIndex = index
        Else
            lbFormat.SelectedIndex = lbFormat.Items.Count - 1
        End If
        lbFormat.Focus()
    End Sub

    Private Sub lbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbFormat.SelectedIndexChanged
        ' -1 means nothing is selected, which is also the case after the list is emptied.
        If lbFormat.SelectedIndex = -1 Then
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnRemove.Enabled = False
        Else
            btnMoveUp.Enabled = (lbFormat.SelectedIndex > 0)
            btnMoveDown.Enabled = (lbFormat.SelectedIndex < lbFormat.Items.Count - 1)
            btnRemove.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The checks run in order. The first one that fails focuses its control and returns
        ' without setting DialogResult, so the form stays open.
        If String.IsNullOrEmpty(tbFile.Text) Then
            MsgBox("请指定文件保存的位置。", vbExclamation)
            tbFile.Focus()
            Exit Sub
        End If
        If lbFormat.Items.Count < 1 Then
            MsgBox("请设置要导出的字段。", vbExclamation)
            btnInsert.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(cbSeparator.Text) Then
            MsgBox("请选择或指定分隔符号。", vbExclamation)
            cbSeparator.Focus()
            Exit Sub
        End If
        Try
            ' False overwrites any existing file. Encoding.Default is the system's default code
            ' page. If opening fails, the settings are not saved and the dialog stays open.
            exportFile = New StreamWriter(tbFile.Text, False, Encoding.Default)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation)
            tbFile.Focus()
            Exit Sub
        End Try
        ' The array is sized to the list count so CopyTo fills it exactly. The join format matches
        ' what the Load handler splits.
        Dim fields(0 To lbFormat.Items.Count - 1) As String
        lbFormat.Items.CopyTo(fields, 0)
        SettingsStorager.WriteString("ExportFileds", Join(fields, ","))
        SettingsStorager.WriteString("ExportSeparator", cbSeparator.Text)
        ' Setting DialogResult closes the modal dialog and reports OK with exportFile already
        ' open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
