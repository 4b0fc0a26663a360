<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportAccount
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportAccount))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.labFile = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.tbFile = New System.Windows.Forms.TextBox()
        Me.gbFormat = New System.Windows.Forms.GroupBox()
        Me.cbSeparator = New System.Windows.Forms.ComboBox()
        Me.labSeparator = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.lbFormat = New System.Windows.Forms.ListBox()
        Me.cmInsert = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmPassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmNickName = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmBirthday = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmTeam = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmRemark = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBottom.SuspendLayout()
        Me.gbFormat.SuspendLayout()
        Me.cmInsert.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.SlateGray
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 225)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(294, 48)
        Me.pnlBottom.TabIndex = 11
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(148, 13)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(218, 13)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'labFile
        '
        Me.labFile.AutoSize = True
        Me.labFile.Location = New System.Drawing.Point(12, 16)
        Me.labFile.Name = "labFile"
        Me.labFile.Size = New System.Drawing.Size(53, 12)
        Me.labFile.TabIndex = 0
        Me.labFile.Text = "文件(&F):"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(207, 11)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "浏览(&B)..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'tbFile
        '
        Me.tbFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tbFile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystemDirectories
        Me.tbFile.Location = New System.Drawing.Point(66, 12)
        Me.tbFile.Name = "tbFile"
        Me.tbFile.Size = New System.Drawing.Size(135, 21)
        Me.tbFile.TabIndex = 1
        '
        'gbFormat
        '
        Me.gbFormat.Controls.Add(Me.cbSeparator)
        Me.gbFormat.Controls.Add(Me.labSeparator)
        Me.gbFormat.Controls.Add(Me.btnRemove)
        Me.gbFormat.Controls.Add(Me.btnInsert)
        Me.gbFormat.Controls.Add(Me.btnMoveDown)
        Me.gbFormat.Controls.Add(Me.btnMoveUp)
        Me.gbFormat.Controls.Add(Me.lbFormat)
        Me.gbFormat.Location = New System.Drawing.Point(14, 41)
        Me.gbFormat.Name = "gbFormat"
        Me.gbFormat.Size = New System.Drawing.Size(268, 176)
        Me.gbFormat.TabIndex = 3
        Me.gbFormat.TabStop = False
        Me.gbFormat.Text = "字段格式(&O)"
        '
        'cbSeparator
        '
        Me.cbSeparator.FormattingEnabled = True
        Me.cbSeparator.Items.AddRange(New Object() {"----", "(制表符)"})
        Me.cbSeparator.Location = New System.Drawing.Point(85, 143)
        Me.cbSeparator.Name = "cbSeparator"
        Me.cbSeparator.Size = New System.Drawing.Size(93, 20)
        Me.cbSeparator.TabIndex = 10
        '
        'labSeparator
        '
        Me.labSeparator.AutoSize = True
        Me.labSeparator.Location = New System.Drawing.Point(7, 146)
        Me.labSeparator.Name = "labSeparator"
        Me.labSeparator.Size = New System.Drawing.Size(77, 12)
        Me.labSeparator.TabIndex = 9
        Me.labSeparator.Text = "分隔符号(&S):"
        '
        'btnRemove
        '
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(184, 107)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 8
        Me.btnRemove.Text = "移除(&R)"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnInsert
        '
        Me.btnInsert.Image = CType(resources.GetObject("btnInsert.Image"), System.Drawing.Image)
        Me.btnInsert.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInsert.Location = New System.Drawing.Point(184, 78)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(75, 23)
        Me.btnInsert.TabIndex = 7
        Me.btnInsert.Text = "插入(&I)"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Enabled = False
        Me.btnMoveDown.Location = New System.Drawing.Point(184, 49)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveDown.TabIndex = 6
        Me.btnMoveDown.Text = "下移(&W)"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Enabled = False
        Me.btnMoveUp.Location = New System.Drawing.Point(184, 20)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveUp.TabIndex = 5
        Me.btnMoveUp.Text = "上移(&U)"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'lbFormat
        '
        Me.lbFormat.FormattingEnabled = True
        Me.lbFormat.ItemHeight = 12
        Me.lbFormat.Location = New System.Drawing.Point(9, 20)
        Me.lbFormat.Name = "lbFormat"
        Me.lbFormat.Size = New System.Drawing.Size(169, 112)
        Me.lbFormat.TabIndex = 4
        '
        'cmInsert
        '
        Me.cmInsert.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmInsert.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAccount, Me.cmPassword, Me.cmNickName, Me.cmBirthday, Me.cmTeam, Me.cmRemark})
        Me.cmInsert.Name = "cmInsert"
        Me.cmInsert.Size = New System.Drawing.Size(113, 136)
        '
        'cmAccount
        '
        Me.cmAccount.Name = "cmAccount"
        Me.cmAccount.Size = New System.Drawing.Size(112, 22)
        Me.cmAccount.Text = "账号(&A)"
        '
        'cmPassword
        '
        Me.cmPassword.Name = "cmPassword"
        Me.cmPassword.Size = New System.Drawing.Size(112, 22)
        Me.cmPassword.Text = "密码(&P)"
        '
        'cmNickName
        '
        Me.cmNickName.Name = "cmNickName"
        Me.cmNickName.Size = New System.Drawing.Size(112, 22)
        Me.cmNickName.Text = "昵称(&N)"
        '
        'cmBirthday
        '
        Me.cmBirthday.Name = "cmBirthday"
        Me.cmBirthday.Size = New System.Drawing.Size(112, 22)
        Me.cmBirthday.Text = "生日(&B)"
        '
        'cmTeam
        '
        Me.cmTeam.Name = "cmTeam"
        Me.cmTeam.Size = New System.Drawing.Size(112, 22)
        Me.cmTeam.Text = "车队(&T)"
        '
        'cmRemark
        '
        Me.cmRemark.Name = "cmRemark"
        Me.cmRemark.Size = New System.Drawing.Size(112, 22)
        Me.cmRemark.Text = "备注(&R)"
        '
        'frmExportAccount
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(294, 273)
        Me.Controls.Add(Me.gbFormat)
        Me.Controls.Add(Me.labFile)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.tbFile)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportAccount"
        Me.Opacity = 0.95R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "导出账号"
        Me.pnlBottom.ResumeLayout(False)
        Me.gbFormat.ResumeLayout(False)
        Me.gbFormat.PerformLayout()
        Me.cmInsert.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents labFile As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents tbFile As System.Windows.Forms.TextBox
    Friend WithEvents gbFormat As System.Windows.Forms.GroupBox
    Friend WithEvents cbSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents labSeparator As System.Windows.Forms.Label
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents lbFormat As System.Windows.Forms.ListBox
    Friend WithEvents cmInsert As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmPassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmNickName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmBirthday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmRemark As System.Windows.Forms.ToolStripMenuItem
End Class
