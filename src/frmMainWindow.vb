' Declares the main window's controls and a few state fields, and manages the form's lifetime. The
' constructor builds every control through InitializeComponent, and each WithEvents field stays
' Nothing until that call assigns it. Dispose frees the designer's component container and then
' disposes the tray icon separately. The flags and the thread field at the end hold window state
' that no code shown here reads or writes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMainWindow
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Any code that touches the control fields must run after InitializeComponent below, because
	''' before it every WithEvents field is still Nothing.
	''' </summary>
	Public Sub New()
		MyBase.New()

		' This call is required by the Windows Form Designer.
		Me.InitializeComponent()
	End Sub

	'Form 重写 dispose，以清理组件列表。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally block makes sure the base Form still releases its window handle and child
		' controls even if disposing the container or the tray icon throws.
		Try
			' When disposing is False, the call comes from the finalizer, so other managed objects
			' must not be touched and only the base cleanup runs. The components field can be
			' Nothing when nothing was added to the container.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
				' Mono's NotifyIcon does not join the container it is given; left to its finalizer, it
				' hangs the end of the program.
				niTray.Dispose()
			End If
		Finally
			' This always runs last, after the container and the tray icon, and it disposes the
			' child controls that sit on the form itself.
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' With WithEvents, any handler that names one of these fields in a Handles clause is attached
	''' when the field is assigned and detached when it is replaced. Renaming a field therefore
	''' means renaming it in those Handles clauses too.
	''' </summary>
	Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
	Friend WithEvents barStatus As System.Windows.Forms.StatusStrip
	Friend WithEvents SptContainer As System.Windows.Forms.SplitContainer
	Friend WithEvents barAccountTools As System.Windows.Forms.ToolStrip
	Friend WithEvents barLoginOption As System.Windows.Forms.ToolStrip
	Friend WithEvents chkNetwork As System.Windows.Forms.CheckBox
	Friend WithEvents chkOptimization As System.Windows.Forms.CheckBox
	Friend WithEvents chkWindowMode As System.Windows.Forms.CheckBox
	Friend WithEvents labLoginOptionBarTitle As System.Windows.Forms.ToolStripLabel
	Friend WithEvents gbSystemSetting As System.Windows.Forms.GroupBox
	Friend WithEvents chkAccelerate As System.Windows.Forms.CheckBox
	Friend WithEvents chkSound As System.Windows.Forms.CheckBox
	Friend WithEvents chkMusic As System.Windows.Forms.CheckBox
	Friend WithEvents chkSystemSetting As System.Windows.Forms.CheckBox
	Friend WithEvents gbDisplayMode As System.Windows.Forms.GroupBox
	Friend WithEvents cboDisplayMode As System.Windows.Forms.ComboBox
	Friend WithEvents chkDisplayMode As System.Windows.Forms.CheckBox
	Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents btnAddAccount As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnDeleteAccount As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnEditAccount As System.Windows.Forms.ToolStripButton
	Friend WithEvents barAccountToolsSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btnMoveUp As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnMoveDown As System.Windows.Forms.ToolStripButton
	Friend WithEvents barAccountToolsSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cboSearch As System.Windows.Forms.ToolStripComboBox
	Friend WithEvents barAccountToolsSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btnLoginOptionBarControl As System.Windows.Forms.ToolStripButton
	Friend WithEvents labStatus As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents mnuLoginControl As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuImportAccounts As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuExportAccounts As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAppExit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAddAccount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDeleteAccount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEditAccount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuMoveUp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuMoveDown As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSelectInvert As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFileSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuFileSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuEditSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuEditSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuToolBar As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuLoginOptionPanel As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuStatusBar As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuViewSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuManageKeyTranslates As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuToolSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents btnLoginControl As System.Windows.Forms.ToolStripButton
	Friend WithEvents barAccountToolsSeparator1 As System.Windows.Forms.ToolStripSeparator
	''' <summary>
	''' This is the right-click menu for the account list. Its items repeat the account actions
	''' already offered on the toolbar buttons and the main menu.
	''' </summary>
	Friend WithEvents cmAccounts As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents cmLoginControl As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmAddAccount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmDeleteAccount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmEditAccount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmMoveUp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmMoveDown As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cmSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuViewSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents barStatusSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents labCurrentLoginAccount As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents barLoginProgress As System.Windows.Forms.ToolStripProgressBar
	Friend WithEvents labLoginProgress As System.Windows.Forms.ToolStripStatusLabel
	''' <summary>
	''' A single ToolTip component serves every control it is given text for, so one field is enough
	''' for the whole form.
	''' </summary>
	Friend WithEvents tipAccountInfo As System.Windows.Forms.ToolTip
	''' <summary>
	''' All three timers are Windows Forms timers, so their Tick events run on the UI thread and
	''' their handlers can change labels directly without marshalling.
	''' </summary>
	Friend WithEvents tmrStatus As System.Windows.Forms.Timer
	Friend WithEvents labToday As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents mnuTopMost As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' The two ImageList fields hold separate image sets. An index taken from one is only valid
	''' inside that same list.
	''' </summary>
	Friend WithEvents ilAccounts As System.Windows.Forms.ImageList
	''' <summary>
	''' This is a plain Button, unlike the ToolStripButton, menu item and context menu item with
	''' similar names. It raises Click through its own field, separately from those three.
	''' </summary>
	Friend WithEvents btnLoginControl2 As System.Windows.Forms.Button
	Friend WithEvents ilImages As System.Windows.Forms.ImageList
	Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAccountList As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDisableColumnSort As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents labBirthdays As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents barStatusSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents tmrBirthdays As System.Windows.Forms.Timer
	Friend WithEvents cboOptimization As System.Windows.Forms.ComboBox
	Friend WithEvents cboNetwork As System.Windows.Forms.ComboBox
	Friend WithEvents cboWindowMode As System.Windows.Forms.ComboBox
	Friend WithEvents tmrNearlyBirthdays As System.Windows.Forms.Timer
	Friend WithEvents mnuSelectedItemsRemember As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuToolSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuOtherTools As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' The account list uses the project's own CustomListView type rather than the standard
	''' ListView. It gets its four columns from the ColumnHeader fields declared just below.
	''' </summary>
	Friend WithEvents lvAccounts As QQ飞车登录器.CustomListView
	Friend WithEvents chNickname As System.Windows.Forms.ColumnHeader
	Friend WithEvents chQQNumber As System.Windows.Forms.ColumnHeader
	Friend WithEvents chBirthday As System.Windows.Forms.ColumnHeader
	Friend WithEvents chTeam As System.Windows.Forms.ColumnHeader
	Friend WithEvents btnSearchOption As System.Windows.Forms.ToolStripDropDownButton
	Friend WithEvents tcmQQNumber As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tcmNickname As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tcmBirthday As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tcmTeam As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tcmRemark As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDisableEdit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuMinimize As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHidden As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' This context menu belongs to the tray icon and works independently of cmAccounts.
	''' </summary>
	Friend WithEvents cmTray As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents cmShowMain As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmTraySeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cmAppExit As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' Dispose calls this field's Dispose method without a Nothing check whenever disposing is
	''' True. It must therefore still refer to an object when the form is closed.
	''' </summary>
	Friend WithEvents niTray As System.Windows.Forms.NotifyIcon

	''' <summary>
	''' Both flags start False, so nothing is disabled until some code sets them.
	''' </summary>
	Private disabledEdit As Boolean = False
	Private disabledColumnSort As Boolean = False
	''' <summary>
	''' This field has no initializer, so it starts at the Boolean default of False, the same as the
	''' two flags above.
	''' </summary>
	Private listChanged As Boolean
	''' <summary>
	''' This field is Nothing until a thread is assigned. Code running on that thread must not
	''' change controls directly, because Windows Forms controls may only be changed from the thread
	''' that created them.
	''' </summary>
	Private loginThread As System.Threading.Thread

End Class
