Partial Class frmMainWindow
    Inherits System.Windows.Forms.Form
#Region "窗体 - 控件 - 菜单,状态,分隔器管理"
#End Region
End Class
