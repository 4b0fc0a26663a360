<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
    '不得使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.labVersion = New System.Windows.Forms.Label()
        Me.labCopyright = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.labTitle = New System.Windows.Forms.Label()
        Me.picBackground = New System.Windows.Forms.PictureBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlMoreInfo = New System.Windows.Forms.Panel()
        Me.labMoreInfo = New System.Windows.Forms.Label()
        Me.tmrMoreInfo = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlMoreInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.SlateGray
        Me.pnlTop.Controls.Add(Me.labVersion)
        Me.pnlTop.Controls.Add(Me.labCopyright)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Controls.Add(Me.labTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(282, 64)
        Me.pnlTop.TabIndex = 0
        '
        'labVersion
        '
        Me.labVersion.AutoSize = True
        Me.labVersion.BackColor = System.Drawing.Color.Transparent
        Me.labVersion.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.labVersion.Location = New System.Drawing.Point(204, 24)
        Me.labVersion.Name = "labVersion"
        Me.labVersion.Size = New System.Drawing.Size(29, 12)
        Me.labVersion.TabIndex = 2
        Me.labVersion.Text = "v0.0"
        '
        'labCopyright
        '
        Me.labCopyright.AutoSize = True
        Me.labCopyright.BackColor = System.Drawing.Color.Transparent
        Me.labCopyright.Font = New System.Drawing.Font("微软雅黑", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labCopyright.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.labCopyright.Location = New System.Drawing.Point(63, 41)
        Me.labCopyright.Name = "labCopyright"
        Me.labCopyright.Size = New System.Drawing.Size(192, 14)
        Me.labCopyright.TabIndex = 3
        Me.labCopyright.Text = "Copyright © 2013 Lumen, All Right Reserved."
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(12, 10)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(48, 48)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogo.TabIndex = 0
        Me.picLogo.TabStop = False
        '
        'labTitle
        '
        Me.labTitle.AutoSize = True
        Me.labTitle.BackColor = System.Drawing.Color.Transparent
        Me.labTitle.Font = New System.Drawing.Font("微软雅黑", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labTitle.ForeColor = System.Drawing.Color.White
        Me.labTitle.Location = New System.Drawing.Point(56, 12)
        Me.labTitle.Name = "labTitle"
        Me.labTitle.Size = New System.Drawing.Size(150, 27)
        Me.labTitle.TabIndex = 1
        Me.labTitle.Text = "QQ 飞车登录器"
        '
        'picBackground
        '
        Me.picBackground.Image = CType(resources.GetObject("picBackground.Image"), System.Drawing.Image)
        Me.picBackground.Location = New System.Drawing.Point(-19, 4)
        Me.picBackground.Name = "picBackground"
        Me.picBackground.Size = New System.Drawing.Size(320, 182)
        Me.picBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBackground.TabIndex = 5
        Me.picBackground.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(206, 13)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(64, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "关闭"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.SlateGray
        Me.pnlBottom.Controls.Add(Me.pnlMoreInfo)
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 144)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(282, 48)
        Me.pnlBottom.TabIndex = 4
        '
        'pnlMoreInfo
        '
        Me.pnlMoreInfo.Controls.Add(Me.labMoreInfo)
        Me.pnlMoreInfo.Location = New System.Drawing.Point(12, 13)
        Me.pnlMoreInfo.Name = "pnlMoreInfo"
        Me.pnlMoreInfo.Size = New System.Drawing.Size(188, 23)
        Me.pnlMoreInfo.TabIndex = 6
        '
        'labMoreInfo
        '
        Me.labMoreInfo.AutoSize = True
        Me.labMoreInfo.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.labMoreInfo.Location = New System.Drawing.Point(7, 5)
        Me.labMoreInfo.Name = "labMoreInfo"
        Me.labMoreInfo.Size = New System.Drawing.Size(173, 216)
        Me.labMoreInfo.TabIndex = 0
        Me.labMoreInfo.Text = resources.GetString("labMoreInfo.Text")
        Me.labMoreInfo.UseMnemonic = False
        Me.labMoreInfo.Visible = False
        '
        'tmrMoreInfo
        '
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(282, 192)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.picBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.Opacity = 0.95R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "关于"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMoreInfo.ResumeLayout(False)
        Me.pnlMoreInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents labVersion As System.Windows.Forms.Label
    Friend WithEvents labCopyright As System.Windows.Forms.Label
    Friend WithEvents labTitle As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents picBackground As System.Windows.Forms.PictureBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMoreInfo As System.Windows.Forms.Panel
    Friend WithEvents labMoreInfo As System.Windows.Forms.Label
    Friend WithEvents tmrMoreInfo As System.Windows.Forms.Timer
End Class
