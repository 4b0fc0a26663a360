' Dialog for editing an account: on load it follows the main window's TopMost and fills cboTeam,
' and it opens with focus on the password. OK closes with DialogResult.OK only when tbPassword
' holds text, and the lnkCancelAll link closes with Abort. Each GotFocus handler selects its
' field's whole contents so that typing replaces them.
Option Strict On

Friend Class frmEditAccount

    Private Sub frmEdit_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        tbPassword.Focus()
    End Sub

    Private Sub lnkCancelAll_LinkClicked(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCancelAll.LinkClicked

        ' Only a left click counts. Abort is a result separate from OK and Cancel.
        If e.Button = Windows.Forms.MouseButtons.Left Then Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub tbPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPassword.GotFocus
        tbPassword.SelectAll()
    End Sub

    Private Sub tbNickname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNickname.GotFocus
        tbNickname.SelectAll()
    End Sub

    Private Sub cboTeam_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTeam.GotFocus
        cboTeam.SelectAll()
    End Sub

    Private Sub tbRemark_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRemark.GotFocus
        tbRemark.SelectAll()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The password is not trimmed, so a password made only of spaces passes this check.
        If String.IsNullOrEmpty(tbPassword.Text) Then
            MsgBox("密码不能为空。", MsgBoxStyle.Exclamation)
            tbPassword.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub frmEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TopMost = frmMainWindow.TopMost
        ' The team list is filled during Load, so cboTeam already has its choices when the dialog
        ' first appears.
        LoadTeamList(Me.cboTeam)
    End Sub
End Class
