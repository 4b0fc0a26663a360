' On form load, opens three data files in the program folder, loads accounts and settings, then
' prepares the list background, the combo box defaults and today's records, and finally writes a
' status line that sums up the account list.
Imports System.IO

Partial Friend Class frmMainWindow
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初始化所有的存档读取工具
        AccountsStorager = New Storager(New FileStream(Application.StartupPath & "\" & "Accounts.dat", FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.Read))
        SettingsStorager = New Storager(New FileStream(Application.StartupPath & "\" & "Settings.dat", FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.Read))
        KeyTranslatesStorager = New Storager(New FileStream(Application.StartupPath & "\" & "KeyTranslates.dat", FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.Read))

        LoadAccounts()
        LoadSettings()

        '修正ListView背景
        DrawItemsBackgroundColor()

        '初始化显示模式
        InitComboBoxControls()

        '显示今日生日记录
        ShowTodayInfo()

        '显示当前状态
        Dim somethingSelected As Boolean
        Dim sel As Integer
        Dim total As Integer
        With lvAccounts
            With .SelectedIndices
                sel = .Count
            End With

            total = .Items.Count

            somethingSelected = sel > 0
            If somethingSelected Then
                ' For example, one selected item shows its first two columns, three selected give
                ' "选定 3 个账号", and none shows the total item count.
                If sel = 1 Then
                    With .SelectedItems(0)
                        labStatus.Text = String.Format("选定账号：{0}({1})", .SubItems(0).Text, .SubItems(1).Text)
                    End With
                Else
                    labStatus.Text = String.Format("选定 {0} 个账号", sel)
                End If
            Else
                labStatus.Text = String.Format("{0} 个账号", total)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only combo boxes still at -1 (nothing chosen) get a default, so any choice made earlier,
    ''' such as by LoadSettings, is kept.
    ''' </summary>
    Private Sub InitComboBoxControls()
        If cboNetwork.SelectedIndex = -1 Then
            cboNetwork.SelectedIndex = 0
        End If

        If cboOptimization.SelectedIndex = -1 Then
            cboOptimization.SelectedIndex = 0
        End If

        If cboWindowMode.SelectedIndex = -1 Then
            cboWindowMode.SelectedIndex = 0
        End If

        If cboDisplayMode.SelectedIndex = -1 Then
            ' Index 9 needs at least ten display modes in the list, or setting it throws
            ' ArgumentOutOfRangeException.
            cboDisplayMode.SelectedIndex = 9
        End If
    End Sub

End Class
