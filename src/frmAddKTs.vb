' Collects a new name for an entry in frmManageKTs.lbKeyTranslates: OK trims the text, rejects it
' if it is empty or already in that list, writes the trimmed name back into tbName and closes with
' DialogResult.OK.
Option Strict On

Friend Class frmAddKTs

    Private Sub tbName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbName.GotFocus
        tbName.SelectAll()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tmpName As String = tbName.Text.Trim
        If String.IsNullOrEmpty(tmpName) Then
            MsgBox("配置名不能为空。", MsgBoxStyle.Exclamation)
            tbName.Focus()
            Exit Sub
        End If
        Dim item As Object
        For Each item In frmManageKTs.lbKeyTranslates.Items
            ' An item counts as a duplicate only when its whole string equals the trimmed name, so
            ' "  abc " clashes with an existing "abc".
            If CStr(item) = tmpName Then
                MsgBox("该配置名已存在。", MsgBoxStyle.Exclamation)
                tbName.Focus()
                Exit Sub
            End If
        Next
        ' The caller reads the trimmed name, so " abc " comes back as "abc".
        tbName.Text = tmpName
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmAddKTs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Copying the main window's TopMost keeps this dialog from opening behind a main window
        ' that stays on top.
        Me.TopMost = frmMainWindow.TopMost
        tbName.Clear()
    End Sub

    Private Sub frmAddKTs_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        tbName.Focus()
    End Sub
End Class
