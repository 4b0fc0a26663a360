<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAccount
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboTeam = New System.Windows.Forms.ComboBox()
        Me.dtpBirthday = New System.Windows.Forms.DateTimePicker()
        Me.tbPassword = New QQ飞车登录器.PasswordTextBox()
        Me.tbNickname = New System.Windows.Forms.TextBox()
        Me.tbRemark = New System.Windows.Forms.TextBox()
        Me.tbQQNumber = New System.Windows.Forms.TextBox()
        Me.labRemark = New System.Windows.Forms.Label()
        Me.labTeam = New System.Windows.Forms.Label()
        Me.labBirthday = New System.Windows.Forms.Label()
        Me.labNickname = New System.Windows.Forms.Label()
        Me.labPassword = New System.Windows.Forms.Label()
        Me.labQQNumber = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lnkCancelAll = New System.Windows.Forms.LinkLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboTeam
        '
        Me.cboTeam.FormattingEnabled = True
        Me.cboTeam.Location = New System.Drawing.Point(77, 127)
        Me.cboTeam.Name = "cboTeam"
        Me.cboTeam.Size = New System.Drawing.Size(160, 20)
        Me.cboTeam.TabIndex = 9
        '
        'dtpBirthday
        '
        Me.dtpBirthday.Location = New System.Drawing.Point(77, 99)
        Me.dtpBirthday.Name = "dtpBirthday"
        Me.dtpBirthday.Size = New System.Drawing.Size(160, 21)
        Me.dtpBirthday.TabIndex = 7
        '
        'tbPassword
        '
        Me.tbPassword.ForeColor = System.Drawing.Color.DimGray
        Me.tbPassword.Location = New System.Drawing.Point(77, 43)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.tbPassword.ShortcutsEnabled = False
        Me.tbPassword.Size = New System.Drawing.Size(160, 21)
        Me.tbPassword.TabIndex = 3
        '
        'tbNickname
        '
        Me.tbNickname.Location = New System.Drawing.Point(77, 71)
        Me.tbNickname.Name = "tbNickname"
        Me.tbNickname.Size = New System.Drawing.Size(160, 21)
        Me.tbNickname.TabIndex = 5
        '
        'tbRemark
        '
        Me.tbRemark.Location = New System.Drawing.Point(77, 154)
        Me.tbRemark.Multiline = True
        Me.tbRemark.Name = "tbRemark"
        Me.tbRemark.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbRemark.Size = New System.Drawing.Size(160, 46)
        Me.tbRemark.TabIndex = 11
        '
        'tbQQNumber
        '
        Me.tbQQNumber.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tbQQNumber.Location = New System.Drawing.Point(77, 15)
        Me.tbQQNumber.Name = "tbQQNumber"
        Me.tbQQNumber.ReadOnly = True
        Me.tbQQNumber.Size = New System.Drawing.Size(160, 21)
        Me.tbQQNumber.TabIndex = 1
        Me.tbQQNumber.TabStop = False
        '
        'labRemark
        '
        Me.labRemark.AutoSize = True
        Me.labRemark.Location = New System.Drawing.Point(18, 157)
        Me.labRemark.Name = "labRemark"
        Me.labRemark.Size = New System.Drawing.Size(53, 12)
        Me.labRemark.TabIndex = 10
        Me.labRemark.Text = "备注(&R):"
        '
        'labTeam
        '
        Me.labTeam.AutoSize = True
        Me.labTeam.Location = New System.Drawing.Point(18, 131)
        Me.labTeam.Name = "labTeam"
        Me.labTeam.Size = New System.Drawing.Size(53, 12)
        Me.labTeam.TabIndex = 8
        Me.labTeam.Text = "车队(&T):"
        '
        'labBirthday
        '
        Me.labBirthday.AutoSize = True
        Me.labBirthday.Location = New System.Drawing.Point(18, 103)
        Me.labBirthday.Name = "labBirthday"
        Me.labBirthday.Size = New System.Drawing.Size(53, 12)
        Me.labBirthday.TabIndex = 6
        Me.labBirthday.Text = "生日(&B):"
        '
        'labNickname
        '
        Me.labNickname.AutoSize = True
        Me.labNickname.Location = New System.Drawing.Point(18, 75)
        Me.labNickname.Name = "labNickname"
        Me.labNickname.Size = New System.Drawing.Size(53, 12)
        Me.labNickname.TabIndex = 4
        Me.labNickname.Text = "昵称(&N):"
        '
        'labPassword
        '
        Me.labPassword.AutoSize = True
        Me.labPassword.Location = New System.Drawing.Point(18, 47)
        Me.labPassword.Name = "labPassword"
        Me.labPassword.Size = New System.Drawing.Size(53, 12)
        Me.labPassword.TabIndex = 2
        Me.labPassword.Text = "密码(&P):"
        '
        'labQQNumber
        '
        Me.labQQNumber.AutoSize = True
        Me.labQQNumber.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labQQNumber.Location = New System.Drawing.Point(18, 19)
        Me.labQQNumber.Name = "labQQNumber"
        Me.labQQNumber.Size = New System.Drawing.Size(51, 12)
        Me.labQQNumber.TabIndex = 0
        Me.labQQNumber.Text = "账　号:"
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.SlateGray
        Me.pnlBottom.Controls.Add(Me.lnkCancelAll)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 214)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(254, 48)
        Me.pnlBottom.TabIndex = 12
        '
        'lnkCancelAll
        '
        Me.lnkCancelAll.AutoSize = True
        Me.lnkCancelAll.LinkColor = System.Drawing.SystemColors.ControlText
        Me.lnkCancelAll.Location = New System.Drawing.Point(24, 19)
        Me.lnkCancelAll.Name = "lnkCancelAll"
        Me.lnkCancelAll.Size = New System.Drawing.Size(53, 12)
        Me.lnkCancelAll.TabIndex = 15
        Me.lnkCancelAll.TabStop = True
        Me.lnkCancelAll.Text = "全部取消"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(108, 13)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 23)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(178, 13)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmEditAccount
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(254, 262)
        Me.Controls.Add(Me.cboTeam)
        Me.Controls.Add(Me.dtpBirthday)
        Me.Controls.Add(Me.tbPassword)
        Me.Controls.Add(Me.tbNickname)
        Me.Controls.Add(Me.tbRemark)
        Me.Controls.Add(Me.tbQQNumber)
        Me.Controls.Add(Me.labRemark)
        Me.Controls.Add(Me.labTeam)
        Me.Controls.Add(Me.labBirthday)
        Me.Controls.Add(Me.labNickname)
        Me.Controls.Add(Me.labPassword)
        Me.Controls.Add(Me.labQQNumber)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditAccount"
        Me.Opacity = 0.95R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "编辑账号"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboTeam As System.Windows.Forms.ComboBox
    Friend WithEvents dtpBirthday As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbPassword As QQ飞车登录器.PasswordTextBox
    Friend WithEvents tbNickname As System.Windows.Forms.TextBox
    Friend WithEvents tbRemark As System.Windows.Forms.TextBox
    Friend WithEvents tbQQNumber As System.Windows.Forms.TextBox
    Friend WithEvents labRemark As System.Windows.Forms.Label
    Friend WithEvents labTeam As System.Windows.Forms.Label
    Friend WithEvents labBirthday As System.Windows.Forms.Label
    Friend WithEvents labNickname As System.Windows.Forms.Label
    Friend WithEvents labPassword As System.Windows.Forms.Label
    Friend WithEvents labQQNumber As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lnkCancelAll As System.Windows.Forms.LinkLabel
End Class
