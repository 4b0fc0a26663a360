''' <summary>
''' Dialog for managing the saved key-mapping sets kept in KeyTranslatesStorager. On load it lists
''' the stored names and preselects the one whose contents match the files now in the game
''' directory. Add saves the current game files under a name typed into frmAddKTs. Apply writes a
''' stored set back to the game files, Reset writes the built-in defaults, and Remove deletes a set.
''' Remove and Apply are enabled only while a name is selected.
''' </summary>
Friend Class frmManageKTs

    Private Sub frmManageKTs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = frmMainWindow.TopMost

        lbKeyTranslates.Items.Clear()

        ' Read once before the loop. The result is Nothing when the game files are missing, and in
        ' that case no row is preselected.
        Dim kts As KeyTranslates = KeyTranslates.FromFiles()
        Dim index As Integer
        For Each ktsName As String In KeyTranslatesStorager.GetNames()
            index = lbKeyTranslates.Items.Add(ktsName)
            ' The SelectedIndex check keeps the first matching name selected when several stored
            ' sets have identical contents.
            If lbKeyTranslates.SelectedIndex = -1 AndAlso kts IsNot Nothing AndAlso kts.Equals(KeyTranslatesStorager.ReadKeyTranslates(ktsName)) Then
                lbKeyTranslates.SelectedIndex = index
            End If
        Next
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If frmAddKTs.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        ' The stored set is whatever the game files hold at this moment. Only the name comes from
        ' frmAddKTs.
        Dim kts As KeyTranslates = KeyTranslates.FromFiles()
        Dim ktsName As String = frmAddKTs.tbName.Text
        KeyTranslatesStorager.WriteKeyTranslates(ktsName, kts)
        ' Selecting the new entry raises SelectedIndexChanged, which enables Remove and Apply.
        lbKeyTranslates.SelectedIndex = lbKeyTranslates.Items.Add(ktsName)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Works on the current selection. The button is enabled only while a name is selected, so
        ' SelectedItem refers to an entry here.
        If MsgBox("确定要移除选定的按键配置吗？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
            Return
        End If

        Dim ktsName As Object = lbKeyTranslates.SelectedItem
        KeyTranslatesStorager.Remove(CStr(ktsName))
        lbKeyTranslates.Items.Remove(ktsName)
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim kts As KeyTranslates = KeyTranslatesStorager.ReadKeyTranslates(CStr(lbKeyTranslates.SelectedItem))
        kts.ToFiles()
        MsgBox("已应用所选的按键配置。", MsgBoxStyle.Information)
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        KeyTranslates.DefaultKeyTranslates.ToFiles()
        MsgBox("已重置按键配置。", MsgBoxStyle.Information)
    End Sub

    Private Sub frmManageKTs_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lbKeyTranslates.Focus()
    End Sub

    Private Sub lbKeyTranslates_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbKeyTranslates.MouseDoubleClick
        ' Only a left double-click applies a set, and only while Apply is enabled, so the handler
        ' never runs without a selection.
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Return
        End If

        If Me.btnApply.Enabled Then
            btnApply_Click(sender, e)
        End If
    End Sub

    Private Sub lbKeyTranslates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbKeyTranslates.SelectedIndexChanged
        Dim somethingSelected As Boolean = (lbKeyTranslates.SelectedIndex <> -1)
        btnRemove.Enabled = somethingSelected
        btnApply.Enabled = somethingSelected
    End Sub

End Class
