Partial Class frmMainWindow
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainWindow))
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoginControl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuImportAccounts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportAccounts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAppExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDeleteAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuMoveUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMoveDown = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectInvert = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatusBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoginOptionPanel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTopMost = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMinimize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHidden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAccountList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisableEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisableColumnSort = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectedItemsRemember = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuManageKeyTranslates = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOtherTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.barStatus = New System.Windows.Forms.StatusStrip
        Me.labStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.barStatusSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.labBirthdays = New System.Windows.Forms.ToolStripStatusLabel
        Me.barStatusSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.labToday = New System.Windows.Forms.ToolStripStatusLabel
        Me.labCurrentLoginAccount = New System.Windows.Forms.ToolStripStatusLabel
        Me.barLoginProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.labLoginProgress = New System.Windows.Forms.ToolStripStatusLabel
        Me.SptContainer = New System.Windows.Forms.SplitContainer
        Me.lvAccounts = New QQ飞车登录器.CustomListView()
        Me.chNickname = New System.Windows.Forms.ColumnHeader
        Me.chQQNumber = New System.Windows.Forms.ColumnHeader
        Me.chBirthday = New System.Windows.Forms.ColumnHeader
        Me.chTeam = New System.Windows.Forms.ColumnHeader
        Me.cmAccounts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmLoginControl = New System.Windows.Forms.ToolStripMenuItem
        Me.cmSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmAddAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.cmDeleteAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.cmEditAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.cmSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmMoveUp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmMoveDown = New System.Windows.Forms.ToolStripMenuItem
        Me.ilAccounts = New System.Windows.Forms.ImageList(Me.components)
        Me.barAccountTools = New System.Windows.Forms.ToolStrip
        Me.btnLoginControl = New System.Windows.Forms.ToolStripButton
        Me.barAccountToolsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnAddAccount = New System.Windows.Forms.ToolStripButton
        Me.btnDeleteAccount = New System.Windows.Forms.ToolStripButton
        Me.btnEditAccount = New System.Windows.Forms.ToolStripButton
        Me.barAccountToolsSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnMoveUp = New System.Windows.Forms.ToolStripButton
        Me.btnMoveDown = New System.Windows.Forms.ToolStripButton
        Me.barAccountToolsSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnSearchOption = New System.Windows.Forms.ToolStripDropDownButton
        Me.tcmNickname = New System.Windows.Forms.ToolStripMenuItem
        Me.tcmQQNumber = New System.Windows.Forms.ToolStripMenuItem
        Me.tcmBirthday = New System.Windows.Forms.ToolStripMenuItem
        Me.tcmTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tcmRemark = New System.Windows.Forms.ToolStripMenuItem
        Me.cboSearch = New System.Windows.Forms.ToolStripComboBox
        Me.barAccountToolsSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnLoginOptionBarControl = New System.Windows.Forms.ToolStripButton
        Me.cboWindowMode = New System.Windows.Forms.ComboBox
        Me.cboOptimization = New System.Windows.Forms.ComboBox
        Me.cboNetwork = New System.Windows.Forms.ComboBox
        Me.chkWindowMode = New System.Windows.Forms.CheckBox
        Me.btnLoginControl2 = New System.Windows.Forms.Button
        Me.ilImages = New System.Windows.Forms.ImageList(Me.components)
        Me.gbSystemSetting = New System.Windows.Forms.GroupBox
        Me.chkAccelerate = New System.Windows.Forms.CheckBox
        Me.chkSound = New System.Windows.Forms.CheckBox
        Me.chkMusic = New System.Windows.Forms.CheckBox
        Me.chkSystemSetting = New System.Windows.Forms.CheckBox
        Me.gbDisplayMode = New System.Windows.Forms.GroupBox
        Me.cboDisplayMode = New System.Windows.Forms.ComboBox
        Me.chkDisplayMode = New System.Windows.Forms.CheckBox
        Me.chkOptimization = New System.Windows.Forms.CheckBox
        Me.chkNetwork = New System.Windows.Forms.CheckBox
        Me.barLoginOption = New System.Windows.Forms.ToolStrip
        Me.labLoginOptionBarTitle = New System.Windows.Forms.ToolStripLabel
        Me.tipAccountInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrBirthdays = New System.Windows.Forms.Timer(Me.components)
        Me.tmrNearlyBirthdays = New System.Windows.Forms.Timer(Me.components)
        Me.cmTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmShowMain = New System.Windows.Forms.ToolStripMenuItem
        Me.cmTraySeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmAppExit = New System.Windows.Forms.ToolStripMenuItem
        Me.niTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.barStatus.SuspendLayout()
        Me.SptContainer.Panel1.SuspendLayout()
        Me.SptContainer.Panel2.SuspendLayout()
        Me.SptContainer.SuspendLayout()
        Me.cmAccounts.SuspendLayout()
        Me.barAccountTools.SuspendLayout()
        Me.gbSystemSetting.SuspendLayout()
        Me.gbDisplayMode.SuspendLayout()
        Me.barLoginOption.SuspendLayout()
        Me.cmTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTool, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(534, 25)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoginControl, Me.mnuFileSeparator1, Me.mnuImportAccounts, Me.mnuExportAccounts, Me.mnuFileSeparator2, Me.mnuAppExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(58, 21)
        Me.mnuFile.Text = "文件(&F)"
        '
        'mnuLoginControl
        '
        Me.mnuLoginControl.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.mnuLoginControl.Image = CType(resources.GetObject("mnuLoginControl.Image"), System.Drawing.Image)
        Me.mnuLoginControl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuLoginControl.Name = "mnuLoginControl"
        Me.mnuLoginControl.Size = New System.Drawing.Size(192, 22)
        Me.mnuLoginControl.Text = "开始登录"
        '
        'mnuFileSeparator1
        '
        Me.mnuFileSeparator1.Name = "mnuFileSeparator1"
        Me.mnuFileSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'mnuImportAccounts
        '
        Me.mnuImportAccounts.Name = "mnuImportAccounts"
        Me.mnuImportAccounts.ShortcutKeyDisplayString = ""
        Me.mnuImportAccounts.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuImportAccounts.Size = New System.Drawing.Size(192, 22)
        Me.mnuImportAccounts.Text = "导入账号(&I)..."
        '
        'mnuExportAccounts
        '
        Me.mnuExportAccounts.Name = "mnuExportAccounts"
        Me.mnuExportAccounts.ShortcutKeyDisplayString = "Ctrl+E"
        Me.mnuExportAccounts.Size = New System.Drawing.Size(192, 22)
        Me.mnuExportAccounts.Text = "导出账号(&E)..."
        '
        'mnuFileSeparator2
        '
        Me.mnuFileSeparator2.Name = "mnuFileSeparator2"
        Me.mnuFileSeparator2.Size = New System.Drawing.Size(189, 6)
        '
        'mnuAppExit
        '
        Me.mnuAppExit.Name = "mnuAppExit"
        Me.mnuAppExit.Size = New System.Drawing.Size(192, 22)
        Me.mnuAppExit.Text = "退出(&X)"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddAccount, Me.mnuDeleteAccount, Me.mnuEditAccount, Me.mnuEditSeparator1, Me.mnuMoveUp, Me.mnuMoveDown, Me.mnuEditSeparator2, Me.mnuSelectAll, Me.mnuSelectInvert})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(59, 21)
        Me.mnuEdit.Text = "编辑(&E)"
        '
        'mnuAddAccount
        '
        Me.mnuAddAccount.Image = CType(resources.GetObject("mnuAddAccount.Image"), System.Drawing.Image)
        Me.mnuAddAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuAddAccount.Name = "mnuAddAccount"
        Me.mnuAddAccount.Size = New System.Drawing.Size(187, 22)
        Me.mnuAddAccount.Text = "添加账号(&A)..."
        '
        'mnuDeleteAccount
        '
        Me.mnuDeleteAccount.Image = CType(resources.GetObject("mnuDeleteAccount.Image"), System.Drawing.Image)
        Me.mnuDeleteAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuDeleteAccount.Name = "mnuDeleteAccount"
        Me.mnuDeleteAccount.ShortcutKeyDisplayString = "Delete"
        Me.mnuDeleteAccount.Size = New System.Drawing.Size(187, 22)
        Me.mnuDeleteAccount.Text = "删除账号(&D)"
        '
        'mnuEditAccount
        '
        Me.mnuEditAccount.Image = CType(resources.GetObject("mnuEditAccount.Image"), System.Drawing.Image)
        Me.mnuEditAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuEditAccount.Name = "mnuEditAccount"
        Me.mnuEditAccount.ShortcutKeyDisplayString = "F2"
        Me.mnuEditAccount.Size = New System.Drawing.Size(187, 22)
        Me.mnuEditAccount.Text = "编辑账号(&E)..."
        '
        'mnuEditSeparator1
        '
        Me.mnuEditSeparator1.Name = "mnuEditSeparator1"
        Me.mnuEditSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.Image = CType(resources.GetObject("mnuMoveUp.Image"), System.Drawing.Image)
        Me.mnuMoveUp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.ShortcutKeyDisplayString = "Ctrl+↑"
        Me.mnuMoveUp.Size = New System.Drawing.Size(187, 22)
        Me.mnuMoveUp.Text = "向上移动(&U)"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.Image = CType(resources.GetObject("mnuMoveDown.Image"), System.Drawing.Image)
        Me.mnuMoveDown.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.ShortcutKeyDisplayString = "Ctrl+↓"
        Me.mnuMoveDown.Size = New System.Drawing.Size(187, 22)
        Me.mnuMoveDown.Text = "向下移动(&W)"
        '
        'mnuEditSeparator2
        '
        Me.mnuEditSeparator2.Name = "mnuEditSeparator2"
        Me.mnuEditSeparator2.Size = New System.Drawing.Size(184, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeyDisplayString = "Ctrl+A"
        Me.mnuSelectAll.Size = New System.Drawing.Size(187, 22)
        Me.mnuSelectAll.Text = "全部选定(&S)"
        '
        'mnuSelectInvert
        '
        Me.mnuSelectInvert.Name = "mnuSelectInvert"
        Me.mnuSelectInvert.Size = New System.Drawing.Size(187, 22)
        Me.mnuSelectInvert.Text = "反向选择(&I)"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolBar, Me.mnuStatusBar, Me.mnuLoginOptionPanel, Me.mnuViewSeparator1, Me.mnuRefresh, Me.mnuViewSeparator2, Me.mnuTopMost, Me.mnuMinimize, Me.mnuHidden})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(60, 21)
        Me.mnuView.Text = "视图(&V)"
        '
        'mnuToolBar
        '
        Me.mnuToolBar.Name = "mnuToolBar"
        Me.mnuToolBar.Size = New System.Drawing.Size(187, 22)
        Me.mnuToolBar.Text = "工具栏(&T)"
        '
        'mnuStatusBar
        '
        Me.mnuStatusBar.Name = "mnuStatusBar"
        Me.mnuStatusBar.Size = New System.Drawing.Size(187, 22)
        Me.mnuStatusBar.Text = "状态栏(&S)"
        '
        'mnuLoginOptionPanel
        '
        Me.mnuLoginOptionPanel.Name = "mnuLoginOptionPanel"
        Me.mnuLoginOptionPanel.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuLoginOptionPanel.Size = New System.Drawing.Size(187, 22)
        Me.mnuLoginOptionPanel.Text = "登录选项面板(&O)"
        '
        'mnuViewSeparator1
        '
        Me.mnuViewSeparator1.Name = "mnuViewSeparator1"
        Me.mnuViewSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(187, 22)
        Me.mnuRefresh.Text = "刷新(&R)"
        '
        'mnuViewSeparator2
        '
        Me.mnuViewSeparator2.Name = "mnuViewSeparator2"
        Me.mnuViewSeparator2.Size = New System.Drawing.Size(184, 6)
        '
        'mnuTopMost
        '
        Me.mnuTopMost.Name = "mnuTopMost"
        Me.mnuTopMost.Size = New System.Drawing.Size(187, 22)
        Me.mnuTopMost.Text = "前端显示(&A)"
        '
        'mnuMinimize
        '
        Me.mnuMinimize.CheckOnClick = True
        Me.mnuMinimize.Name = "mnuMinimize"
        Me.mnuMinimize.Size = New System.Drawing.Size(187, 22)
        Me.mnuMinimize.Text = "登录时最小化(&M)"
        '
        'mnuHidden
        '
        Me.mnuHidden.CheckOnClick = True
        Me.mnuHidden.Name = "mnuHidden"
        Me.mnuHidden.Size = New System.Drawing.Size(187, 22)
        Me.mnuHidden.Text = "最小化时隐藏(&H)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuToolSeparator1, Me.mnuManageKeyTranslates, Me.mnuToolSeparator2, Me.mnuOtherTools})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(59, 21)
        Me.mnuTool.Text = "工具(&T)"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAccountList})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(194, 22)
        Me.mnuOptions.Text = "选项(&O)"
        '
        'mnuAccountList
        '
        Me.mnuAccountList.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisableEdit, Me.mnuDisableColumnSort, Me.mnuSelectedItemsRemember})
        Me.mnuAccountList.Name = "mnuAccountList"
        Me.mnuAccountList.Size = New System.Drawing.Size(140, 22)
        Me.mnuAccountList.Text = "账号列表(&A)"
        '
        'mnuDisableEdit
        '
        Me.mnuDisableEdit.Name = "mnuDisableEdit"
        Me.mnuDisableEdit.Size = New System.Drawing.Size(152, 22)
        Me.mnuDisableEdit.Text = "禁止编辑(&E)"
        '
        'mnuDisableColumnSort
        '
        Me.mnuDisableColumnSort.Name = "mnuDisableColumnSort"
        Me.mnuDisableColumnSort.Size = New System.Drawing.Size(152, 22)
        Me.mnuDisableColumnSort.Text = "禁止列排序(&S)"
        '
        'mnuSelectedItemsRemember
        '
        Me.mnuSelectedItemsRemember.Name = "mnuSelectedItemsRemember"
        Me.mnuSelectedItemsRemember.Size = New System.Drawing.Size(152, 22)
        Me.mnuSelectedItemsRemember.Text = "记住选定项(&R)"
        '
        'mnuToolSeparator1
        '
        Me.mnuToolSeparator1.Name = "mnuToolSeparator1"
        Me.mnuToolSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'mnuManageKeyTranslates
        '
        Me.mnuManageKeyTranslates.Name = "mnuManageKeyTranslates"
        Me.mnuManageKeyTranslates.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.mnuManageKeyTranslates.Size = New System.Drawing.Size(194, 22)
        Me.mnuManageKeyTranslates.Text = "按键配置(&K)..."
        '
        'mnuToolSeparator2
        '
        Me.mnuToolSeparator2.Name = "mnuToolSeparator2"
        Me.mnuToolSeparator2.Size = New System.Drawing.Size(191, 6)
        '
        'mnuOtherTools
        '
        Me.mnuOtherTools.Name = "mnuOtherTools"
        Me.mnuOtherTools.Size = New System.Drawing.Size(194, 22)
        Me.mnuOtherTools.Text = "其他工具(&T)"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(61, 21)
        Me.mnuHelp.Text = "帮助(&H)"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(204, 22)
        Me.mnuAbout.Text = "关于 QQ 飞车登录器(&A)"
        '
        'barStatus
        '
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labStatus, Me.barStatusSeparator1, Me.labBirthdays, Me.barStatusSeparator2, Me.labToday, Me.labCurrentLoginAccount, Me.barLoginProgress, Me.labLoginProgress})
        Me.barStatus.Location = New System.Drawing.Point(0, 354)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(534, 23)
        Me.barStatus.TabIndex = 19
        Me.barStatus.Text = "StatusStrip1"
        '
        'labStatus
        '
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(277, 18)
        Me.labStatus.Spring = True
        Me.labStatus.Text = "? 个账号"
        Me.labStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'barStatusSeparator1
        '
        Me.barStatusSeparator1.Name = "barStatusSeparator1"
        Me.barStatusSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'labBirthdays
        '
        Me.labBirthdays.Name = "labBirthdays"
        Me.labBirthdays.Size = New System.Drawing.Size(104, 18)
        Me.labBirthdays.Text = "近期没有账号生日"
        '
        'barStatusSeparator2
        '
        Me.barStatusSeparator2.Name = "barStatusSeparator2"
        Me.barStatusSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'labToday
        '
        Me.labToday.Name = "labToday"
        Me.labToday.Size = New System.Drawing.Size(126, 18)
        Me.labToday.Text = "????年??月??日 星期?"
        '
        'labCurrentLoginAccount
        '
        Me.labCurrentLoginAccount.Name = "labCurrentLoginAccount"
        Me.labCurrentLoginAccount.Size = New System.Drawing.Size(211, 18)
        Me.labCurrentLoginAccount.Text = "正在登录：Nickname(QQNumber)..."
        Me.labCurrentLoginAccount.Visible = False
        '
        'barLoginProgress
        '
        Me.barLoginProgress.AutoSize = False
        Me.barLoginProgress.Maximum = 0
        Me.barLoginProgress.Name = "barLoginProgress"
        Me.barLoginProgress.Size = New System.Drawing.Size(50, 17)
        Me.barLoginProgress.Visible = False
        '
        'labLoginProgress
        '
        Me.labLoginProgress.Name = "labLoginProgress"
        Me.labLoginProgress.Size = New System.Drawing.Size(27, 18)
        Me.labLoginProgress.Text = "0/0"
        Me.labLoginProgress.Visible = False
        '
        'SptContainer
        '
        Me.SptContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SptContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SptContainer.IsSplitterFixed = True
        Me.SptContainer.Location = New System.Drawing.Point(0, 25)
        Me.SptContainer.Name = "SptContainer"
        '
        'SptContainer.Panel1
        '
        Me.SptContainer.Panel1.Controls.Add(Me.lvAccounts)
        Me.SptContainer.Panel1.Controls.Add(Me.barAccountTools)
        '
        'SptContainer.Panel2
        '
        Me.SptContainer.Panel2.Controls.Add(Me.cboWindowMode)
        Me.SptContainer.Panel2.Controls.Add(Me.cboOptimization)
        Me.SptContainer.Panel2.Controls.Add(Me.cboNetwork)
        Me.SptContainer.Panel2.Controls.Add(Me.chkWindowMode)
        Me.SptContainer.Panel2.Controls.Add(Me.btnLoginControl2)
        Me.SptContainer.Panel2.Controls.Add(Me.gbSystemSetting)
        Me.SptContainer.Panel2.Controls.Add(Me.gbDisplayMode)
        Me.SptContainer.Panel2.Controls.Add(Me.chkOptimization)
        Me.SptContainer.Panel2.Controls.Add(Me.chkNetwork)
        Me.SptContainer.Panel2.Controls.Add(Me.barLoginOption)
        Me.SptContainer.Size = New System.Drawing.Size(534, 329)
        Me.SptContainer.SplitterDistance = 343
        Me.SptContainer.SplitterWidth = 2
        Me.SptContainer.TabIndex = 2
        Me.SptContainer.Tag = "SplitterDistance = 343"
        '
        'lvAccounts
        '
        Me.lvAccounts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chNickname, Me.chQQNumber, Me.chBirthday, Me.chTeam})
        Me.lvAccounts.ContextMenuStrip = Me.cmAccounts
        Me.lvAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAccounts.FullRowSelect = True
        Me.lvAccounts.GridLines = True
        Me.lvAccounts.Location = New System.Drawing.Point(0, 25)
        Me.lvAccounts.Name = "lvAccounts"
        Me.lvAccounts.Size = New System.Drawing.Size(343, 304)
        Me.lvAccounts.SmallImageList = Me.ilAccounts
        Me.lvAccounts.TabIndex = 2
        Me.lvAccounts.UseCompatibleStateImageBehavior = False
        Me.lvAccounts.View = System.Windows.Forms.View.Details
        '
        'chNickname
        '
        Me.chNickname.Text = "昵称"
        Me.chNickname.Width = 105
        '
        'chQQNumber
        '
        Me.chQQNumber.Text = "账号"
        Me.chQQNumber.Width = 75
        '
        'chBirthday
        '
        Me.chBirthday.Text = "生日"
        Me.chBirthday.Width = 75
        '
        'chTeam
        '
        Me.chTeam.Text = "车队"
        Me.chTeam.Width = 80
        '
        'cmAccounts
        '
        Me.cmAccounts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmLoginControl, Me.cmSeparator1, Me.cmAddAccount, Me.cmDeleteAccount, Me.cmEditAccount, Me.cmSeparator2, Me.cmMoveUp, Me.cmMoveDown})
        Me.cmAccounts.Name = "ContextMenuStrip1"
        Me.cmAccounts.Size = New System.Drawing.Size(150, 148)
        '
        'cmLoginControl
        '
        Me.cmLoginControl.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmLoginControl.Image = CType(resources.GetObject("cmLoginControl.Image"), System.Drawing.Image)
        Me.cmLoginControl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmLoginControl.Name = "cmLoginControl"
        Me.cmLoginControl.Size = New System.Drawing.Size(149, 22)
        Me.cmLoginControl.Text = "开始登录"
        '
        'cmSeparator1
        '
        Me.cmSeparator1.Name = "cmSeparator1"
        Me.cmSeparator1.Size = New System.Drawing.Size(146, 6)
        '
        'cmAddAccount
        '
        Me.cmAddAccount.Image = CType(resources.GetObject("cmAddAccount.Image"), System.Drawing.Image)
        Me.cmAddAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmAddAccount.Name = "cmAddAccount"
        Me.cmAddAccount.Size = New System.Drawing.Size(149, 22)
        Me.cmAddAccount.Text = "添加账号(&A)..."
        '
        'cmDeleteAccount
        '
        Me.cmDeleteAccount.Image = CType(resources.GetObject("cmDeleteAccount.Image"), System.Drawing.Image)
        Me.cmDeleteAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmDeleteAccount.Name = "cmDeleteAccount"
        Me.cmDeleteAccount.Size = New System.Drawing.Size(149, 22)
        Me.cmDeleteAccount.Text = "删除账号(&D)"
        '
        'cmEditAccount
        '
        Me.cmEditAccount.Image = CType(resources.GetObject("cmEditAccount.Image"), System.Drawing.Image)
        Me.cmEditAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmEditAccount.Name = "cmEditAccount"
        Me.cmEditAccount.Size = New System.Drawing.Size(149, 22)
        Me.cmEditAccount.Text = "编辑账号(&E)..."
        '
        'cmSeparator2
        '
        Me.cmSeparator2.Name = "cmSeparator2"
        Me.cmSeparator2.Size = New System.Drawing.Size(146, 6)
        '
        'cmMoveUp
        '
        Me.cmMoveUp.Image = CType(resources.GetObject("cmMoveUp.Image"), System.Drawing.Image)
        Me.cmMoveUp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmMoveUp.Name = "cmMoveUp"
        Me.cmMoveUp.Size = New System.Drawing.Size(149, 22)
        Me.cmMoveUp.Text = "向上移动(&U)"
        '
        'cmMoveDown
        '
        Me.cmMoveDown.Image = CType(resources.GetObject("cmMoveDown.Image"), System.Drawing.Image)
        Me.cmMoveDown.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmMoveDown.Name = "cmMoveDown"
        Me.cmMoveDown.Size = New System.Drawing.Size(149, 22)
        Me.cmMoveDown.Text = "向下移动(&W)"
        '
        'ilAccounts
        '
        Me.ilAccounts.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilAccounts.ImageSize = New System.Drawing.Size(2, 20)
        Me.ilAccounts.TransparentColor = System.Drawing.Color.Transparent
        '
        'barAccountTools
        '
        Me.barAccountTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLoginControl, Me.barAccountToolsSeparator1, Me.btnAddAccount, Me.btnDeleteAccount, Me.btnEditAccount, Me.barAccountToolsSeparator2, Me.btnMoveUp, Me.btnMoveDown, Me.barAccountToolsSeparator3, Me.btnSearchOption, Me.cboSearch, Me.barAccountToolsSeparator4, Me.btnLoginOptionBarControl})
        Me.barAccountTools.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.barAccountTools.Location = New System.Drawing.Point(0, 0)
        Me.barAccountTools.Name = "barAccountTools"
        Me.barAccountTools.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.barAccountTools.Size = New System.Drawing.Size(343, 25)
        Me.barAccountTools.TabIndex = 1
        '
        'btnLoginControl
        '
        Me.btnLoginControl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLoginControl.Enabled = False
        Me.btnLoginControl.Image = CType(resources.GetObject("btnLoginControl.Image"), System.Drawing.Image)
        Me.btnLoginControl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnLoginControl.Name = "btnLoginControl"
        Me.btnLoginControl.Size = New System.Drawing.Size(23, 20)
        Me.btnLoginControl.Text = "开始登录"
        '
        'barAccountToolsSeparator1
        '
        Me.barAccountToolsSeparator1.Name = "barAccountToolsSeparator1"
        Me.barAccountToolsSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'btnAddAccount
        '
        Me.btnAddAccount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddAccount.Image = CType(resources.GetObject("btnAddAccount.Image"), System.Drawing.Image)
        Me.btnAddAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnAddAccount.Name = "btnAddAccount"
        Me.btnAddAccount.Size = New System.Drawing.Size(23, 20)
        Me.btnAddAccount.Text = "添加账号"
        '
        'btnDeleteAccount
        '
        Me.btnDeleteAccount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteAccount.Enabled = False
        Me.btnDeleteAccount.Image = CType(resources.GetObject("btnDeleteAccount.Image"), System.Drawing.Image)
        Me.btnDeleteAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnDeleteAccount.Name = "btnDeleteAccount"
        Me.btnDeleteAccount.Size = New System.Drawing.Size(23, 20)
        Me.btnDeleteAccount.Text = "删除账号 (Delete)"
        '
        'btnEditAccount
        '
        Me.btnEditAccount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditAccount.Enabled = False
        Me.btnEditAccount.Image = CType(resources.GetObject("btnEditAccount.Image"), System.Drawing.Image)
        Me.btnEditAccount.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnEditAccount.Name = "btnEditAccount"
        Me.btnEditAccount.Size = New System.Drawing.Size(23, 20)
        Me.btnEditAccount.Text = "编辑账号 (F2)"
        '
        'barAccountToolsSeparator2
        '
        Me.barAccountToolsSeparator2.Name = "barAccountToolsSeparator2"
        Me.barAccountToolsSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'btnMoveUp
        '
        Me.btnMoveUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMoveUp.Enabled = False
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(23, 20)
        Me.btnMoveUp.Text = "向上移动 (Ctrl+↑)"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMoveDown.Enabled = False
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(23, 20)
        Me.btnMoveDown.Text = "向下移动 (Ctrl+↓)"
        '
        'barAccountToolsSeparator3
        '
        Me.barAccountToolsSeparator3.Name = "barAccountToolsSeparator3"
        Me.barAccountToolsSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'btnSearchOption
        '
        Me.btnSearchOption.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSearchOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tcmNickname, Me.tcmQQNumber, Me.tcmBirthday, Me.tcmTeam, Me.tcmRemark})
        Me.btnSearchOption.Image = CType(resources.GetObject("btnSearchOption.Image"), System.Drawing.Image)
        Me.btnSearchOption.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnSearchOption.Name = "btnSearchOption"
        Me.btnSearchOption.Size = New System.Drawing.Size(29, 20)
        Me.btnSearchOption.Text = "搜索字段设置"
        '
        'tcmNickname
        '
        Me.tcmNickname.Checked = True
        Me.tcmNickname.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tcmNickname.Name = "tcmNickname"
        Me.tcmNickname.Size = New System.Drawing.Size(118, 22)
        Me.tcmNickname.Text = "昵称(&N)"
        '
        'tcmQQNumber
        '
        Me.tcmQQNumber.Checked = True
        Me.tcmQQNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tcmQQNumber.Name = "tcmQQNumber"
        Me.tcmQQNumber.Size = New System.Drawing.Size(118, 22)
        Me.tcmQQNumber.Text = "账号(&Q)"
        '
        'tcmBirthday
        '
        Me.tcmBirthday.Name = "tcmBirthday"
        Me.tcmBirthday.Size = New System.Drawing.Size(118, 22)
        Me.tcmBirthday.Text = "生日(&B)"
        '
        'tcmTeam
        '
        Me.tcmTeam.Name = "tcmTeam"
        Me.tcmTeam.Size = New System.Drawing.Size(118, 22)
        Me.tcmTeam.Text = "车队(&T)"
        '
        'tcmRemark
        '
        Me.tcmRemark.Name = "tcmRemark"
        Me.tcmRemark.Size = New System.Drawing.Size(118, 22)
        Me.tcmRemark.Text = "备注(&R)"
        '
        'cboSearch
        '
        Me.cboSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSearch.AutoSize = False
        Me.cboSearch.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboSearch.ForeColor = System.Drawing.Color.DimGray
        Me.cboSearch.Name = "cboSearch"
        Me.cboSearch.Size = New System.Drawing.Size(100, 25)
        Me.cboSearch.Text = "账号搜索..."
        '
        'barAccountToolsSeparator4
        '
        Me.barAccountToolsSeparator4.Name = "barAccountToolsSeparator4"
        Me.barAccountToolsSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'btnLoginOptionBarControl
        '
        Me.btnLoginOptionBarControl.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnLoginOptionBarControl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLoginOptionBarControl.Image = CType(resources.GetObject("btnLoginOptionBarControl.Image"), System.Drawing.Image)
        Me.btnLoginOptionBarControl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnLoginOptionBarControl.Margin = New System.Windows.Forms.Padding(12, 1, 0, 2)
        Me.btnLoginOptionBarControl.Name = "btnLoginOptionBarControl"
        Me.btnLoginOptionBarControl.Size = New System.Drawing.Size(23, 20)
        Me.btnLoginOptionBarControl.ToolTipText = "隐藏登录选项面板"
        '
        'cboWindowMode
        '
        Me.cboWindowMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWindowMode.Enabled = False
        Me.cboWindowMode.FormattingEnabled = True
        Me.cboWindowMode.Items.AddRange(New Object() {"是", "否"})
        Me.cboWindowMode.Location = New System.Drawing.Point(92, 82)
        Me.cboWindowMode.Name = "cboWindowMode"
        Me.cboWindowMode.Size = New System.Drawing.Size(83, 20)
        Me.cboWindowMode.TabIndex = 9
        '
        'cboOptimization
        '
        Me.cboOptimization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOptimization.Enabled = False
        Me.cboOptimization.FormattingEnabled = True
        Me.cboOptimization.Items.AddRange(New Object() {"当前设置", "效率优先", "画面优先", "最低配置"})
        Me.cboOptimization.Location = New System.Drawing.Point(92, 55)
        Me.cboOptimization.Name = "cboOptimization"
        Me.cboOptimization.Size = New System.Drawing.Size(83, 20)
        Me.cboOptimization.TabIndex = 7
        '
        'cboNetwork
        '
        Me.cboNetwork.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNetwork.Enabled = False
        Me.cboNetwork.FormattingEnabled = True
        Me.cboNetwork.Items.AddRange(New Object() {"电信区", "网通区", "电信2区"})
        Me.cboNetwork.Location = New System.Drawing.Point(92, 28)
        Me.cboNetwork.Name = "cboNetwork"
        Me.cboNetwork.Size = New System.Drawing.Size(83, 20)
        Me.cboNetwork.TabIndex = 5
        '
        'chkWindowMode
        '
        Me.chkWindowMode.AutoSize = True
        Me.chkWindowMode.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkWindowMode.Location = New System.Drawing.Point(10, 82)
        Me.chkWindowMode.Name = "chkWindowMode"
        Me.chkWindowMode.Size = New System.Drawing.Size(87, 21)
        Me.chkWindowMode.TabIndex = 8
        Me.chkWindowMode.Text = "窗口模式："
        Me.chkWindowMode.UseVisualStyleBackColor = True
        '
        'btnLoginControl2
        '
        Me.btnLoginControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnLoginControl2.Enabled = False
        Me.btnLoginControl2.ImageKey = "Start"
        Me.btnLoginControl2.ImageList = Me.ilImages
        Me.btnLoginControl2.Location = New System.Drawing.Point(3, 261)
        Me.btnLoginControl2.Name = "btnLoginControl2"
        Me.btnLoginControl2.Size = New System.Drawing.Size(182, 65)
        Me.btnLoginControl2.TabIndex = 18
        Me.btnLoginControl2.UseVisualStyleBackColor = False
        '
        'ilImages
        '
        Me.ilImages.ImageStream = CType(resources.GetObject("ilImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ilImages.Images.SetKeyName(0, "Start")
        Me.ilImages.Images.SetKeyName(1, "Stop")
        '
        'gbSystemSetting
        '
        Me.gbSystemSetting.Controls.Add(Me.chkAccelerate)
        Me.gbSystemSetting.Controls.Add(Me.chkSound)
        Me.gbSystemSetting.Controls.Add(Me.chkMusic)
        Me.gbSystemSetting.Controls.Add(Me.chkSystemSetting)
        Me.gbSystemSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbSystemSetting.Location = New System.Drawing.Point(4, 169)
        Me.gbSystemSetting.Name = "gbSystemSetting"
        Me.gbSystemSetting.Size = New System.Drawing.Size(178, 86)
        Me.gbSystemSetting.TabIndex = 13
        Me.gbSystemSetting.TabStop = False
        '
        'chkAccelerate
        '
        Me.chkAccelerate.AutoSize = True
        Me.chkAccelerate.Checked = True
        Me.chkAccelerate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAccelerate.Enabled = False
        Me.chkAccelerate.Location = New System.Drawing.Point(65, 64)
        Me.chkAccelerate.Name = "chkAccelerate"
        Me.chkAccelerate.Size = New System.Drawing.Size(72, 16)
        Me.chkAccelerate.TabIndex = 17
        Me.chkAccelerate.Text = "开启加速"
        Me.chkAccelerate.UseVisualStyleBackColor = True
        '
        'chkSound
        '
        Me.chkSound.AutoSize = True
        Me.chkSound.Checked = True
        Me.chkSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSound.Enabled = False
        Me.chkSound.Location = New System.Drawing.Point(65, 42)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.Size = New System.Drawing.Size(48, 16)
        Me.chkSound.TabIndex = 16
        Me.chkSound.Text = "音效"
        Me.chkSound.UseVisualStyleBackColor = True
        '
        'chkMusic
        '
        Me.chkMusic.AutoSize = True
        Me.chkMusic.Checked = True
        Me.chkMusic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMusic.Enabled = False
        Me.chkMusic.Location = New System.Drawing.Point(65, 20)
        Me.chkMusic.Name = "chkMusic"
        Me.chkMusic.Size = New System.Drawing.Size(48, 16)
        Me.chkMusic.TabIndex = 15
        Me.chkMusic.Text = "音乐"
        Me.chkMusic.UseVisualStyleBackColor = True
        '
        'chkSystemSetting
        '
        Me.chkSystemSetting.AutoSize = True
        Me.chkSystemSetting.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkSystemSetting.Location = New System.Drawing.Point(6, -1)
        Me.chkSystemSetting.Name = "chkSystemSetting"
        Me.chkSystemSetting.Size = New System.Drawing.Size(87, 21)
        Me.chkSystemSetting.TabIndex = 14
        Me.chkSystemSetting.Text = "系统设置："
        Me.chkSystemSetting.UseVisualStyleBackColor = True
        '
        'gbDisplayMode
        '
        Me.gbDisplayMode.Controls.Add(Me.cboDisplayMode)
        Me.gbDisplayMode.Controls.Add(Me.chkDisplayMode)
        Me.gbDisplayMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbDisplayMode.Location = New System.Drawing.Point(4, 109)
        Me.gbDisplayMode.Name = "gbDisplayMode"
        Me.gbDisplayMode.Size = New System.Drawing.Size(178, 54)
        Me.gbDisplayMode.TabIndex = 10
        Me.gbDisplayMode.TabStop = False
        '
        'cboDisplayMode
        '
        Me.cboDisplayMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplayMode.Enabled = False
        Me.cboDisplayMode.FormattingEnabled = True
        Me.cboDisplayMode.Items.AddRange(New Object() {"640x480(16位色)", "800x600(16位色)", "1024x768(16位色)", "960x600(16位色)", "1280x800(16位色)", "桌面分辨率(16位色)", "自定义分辨率(16位色)", "640x480(32位色)", "800x600(32位色)", "1024x768(32位色)", "960x600(32位色)", "1280x800(32位色)", "桌面分辨率(32位色)", "自定义分辨率(32位色)"})
        Me.cboDisplayMode.Location = New System.Drawing.Point(26, 23)
        Me.cboDisplayMode.Name = "cboDisplayMode"
        Me.cboDisplayMode.Size = New System.Drawing.Size(145, 20)
        Me.cboDisplayMode.TabIndex = 12
        '
        'chkDisplayMode
        '
        Me.chkDisplayMode.AutoSize = True
        Me.chkDisplayMode.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkDisplayMode.Location = New System.Drawing.Point(6, -1)
        Me.chkDisplayMode.Name = "chkDisplayMode"
        Me.chkDisplayMode.Size = New System.Drawing.Size(87, 21)
        Me.chkDisplayMode.TabIndex = 11
        Me.chkDisplayMode.Text = "显示模式："
        Me.chkDisplayMode.UseVisualStyleBackColor = True
        '
        'chkOptimization
        '
        Me.chkOptimization.AutoSize = True
        Me.chkOptimization.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkOptimization.Location = New System.Drawing.Point(10, 55)
        Me.chkOptimization.Name = "chkOptimization"
        Me.chkOptimization.Size = New System.Drawing.Size(87, 21)
        Me.chkOptimization.TabIndex = 6
        Me.chkOptimization.Text = "优化选项："
        Me.chkOptimization.UseVisualStyleBackColor = True
        '
        'chkNetwork
        '
        Me.chkNetwork.AutoSize = True
        Me.chkNetwork.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkNetwork.Location = New System.Drawing.Point(10, 28)
        Me.chkNetwork.Name = "chkNetwork"
        Me.chkNetwork.Size = New System.Drawing.Size(87, 21)
        Me.chkNetwork.TabIndex = 4
        Me.chkNetwork.Text = "网络分区："
        Me.chkNetwork.UseVisualStyleBackColor = True
        '
        'barLoginOption
        '
        Me.barLoginOption.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labLoginOptionBarTitle})
        Me.barLoginOption.Location = New System.Drawing.Point(0, 0)
        Me.barLoginOption.Name = "barLoginOption"
        Me.barLoginOption.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.barLoginOption.Size = New System.Drawing.Size(189, 25)
        Me.barLoginOption.TabIndex = 3
        '
        'labLoginOptionBarTitle
        '
        Me.labLoginOptionBarTitle.ForeColor = System.Drawing.Color.Gray
        Me.labLoginOptionBarTitle.Name = "labLoginOptionBarTitle"
        Me.labLoginOptionBarTitle.Size = New System.Drawing.Size(56, 22)
        Me.labLoginOptionBarTitle.Text = "登录选项"
        '
        'tipAccountInfo
        '
        Me.tipAccountInfo.AutoPopDelay = 15000
        Me.tipAccountInfo.InitialDelay = 500
        Me.tipAccountInfo.ReshowDelay = 100
        '
        'tmrStatus
        '
        Me.tmrStatus.Enabled = True
        '
        'tmrBirthdays
        '
        Me.tmrBirthdays.Interval = 500
        '
        'tmrNearlyBirthdays
        '
        Me.tmrNearlyBirthdays.Interval = 500
        '
        'cmTray
        '
        Me.cmTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmShowMain, Me.cmTraySeparator1, Me.cmAppExit})
        Me.cmTray.Name = "cmTray"
        Me.cmTray.Size = New System.Drawing.Size(118, 54)
        '
        'cmShowMain
        '
        Me.cmShowMain.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmShowMain.Name = "cmShowMain"
        Me.cmShowMain.Size = New System.Drawing.Size(117, 22)
        Me.cmShowMain.Text = "显示(&S)"
        '
        'cmTraySeparator1
        '
        Me.cmTraySeparator1.Name = "cmTraySeparator1"
        Me.cmTraySeparator1.Size = New System.Drawing.Size(114, 6)
        '
        'cmAppExit
        '
        Me.cmAppExit.Name = "cmAppExit"
        Me.cmAppExit.Size = New System.Drawing.Size(117, 22)
        Me.cmAppExit.Text = "退出(&X)"
        '
        'niTray
        '
        Me.niTray.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.niTray.BalloonTipTitle = "QQ 飞车登录器"
        Me.niTray.ContextMenuStrip = Me.cmTray
        Me.niTray.Icon = CType(resources.GetObject("niTray.Icon"), System.Drawing.Icon)
        Me.niTray.Text = "QQ 飞车登录器"
        '
        'frmMainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 377)
        Me.Controls.Add(Me.SptContainer)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(500, 386)
        Me.Name = "frmMainWindow"
        Me.Opacity = 0.95
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QQ 飞车登录器"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.SptContainer.Panel1.ResumeLayout(False)
        Me.SptContainer.Panel1.PerformLayout()
        Me.SptContainer.Panel2.ResumeLayout(False)
        Me.SptContainer.Panel2.PerformLayout()
        Me.SptContainer.ResumeLayout(False)
        Me.cmAccounts.ResumeLayout(False)
        Me.barAccountTools.ResumeLayout(False)
        Me.barAccountTools.PerformLayout()
        Me.gbSystemSetting.ResumeLayout(False)
        Me.gbSystemSetting.PerformLayout()
        Me.gbDisplayMode.ResumeLayout(False)
        Me.gbDisplayMode.PerformLayout()
        Me.barLoginOption.ResumeLayout(False)
        Me.barLoginOption.PerformLayout()
        Me.cmTray.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
