' Holds state and helpers shared by the forms: the storage objects, a list of tool processes, the
' Win32 calls, conversion of birthday text and the team list. Birthdays are kept as zero-padded
' year-month-day text. DateToString writes that form and StringToDate reads it back. The team list
' and the birthday sorter read the main window's account rows through ColumnIndices.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Control

Friend Module GlobalModule

    Private Const SW_RESTORE As Integer = &H9

    ''' <summary>
    ''' Must match the column order ToListItem uses, because LoadTeamList and DateSorter index
    ''' sub-items with these values.
    ''' </summary>
    Public Enum ColumnIndices
        Nickname
        QQNumber
        Birthday
        Team
    End Enum

    Public ManagedTools As New List(Of Process)
    Public AccountsStorager As Storager
    Public SettingsStorager As Storager

    <DllImport("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="SendMessageW", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)> Public Function SendMessage(ByVal hWnd As System.IntPtr, ByVal Msg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    End Function

    Public SelectedItemsRemember As Boolean = False
    Public KeyTranslatesStorager As Storager
    Public Const WM_CONTEXTMENU As Int32 = 123

    ''' <summary>
    ''' Brings the main window back from the tray. Show alone does not change a minimized window
    ''' state, so ShowWindow with SW_RESTORE un-minimizes it, and then the tray icon is hidden.
    ''' </summary>
    Public Sub ShowMainWindow()
        frmMainWindow.Show()
        If frmMainWindow.WindowState = FormWindowState.Minimized Then
            ShowWindow(frmMainWindow.Handle, SW_RESTORE)
        End If
        frmMainWindow.niTray.Visible = False
    End Sub

    Public Function DateToString(ByVal value As Date) As String
        ' Each part is zero-padded, so a month of 3 and a day of 7 become 03 and 07, keeping the
        ' text at a fixed width.
        Dim year As String = value.Year.ToString.PadLeft(4, "0"c)
        Dim month As String = value.Month.ToString.PadLeft(2, "0"c)
        Dim day As String = value.Day.ToString.PadLeft(2, "0"c)
        Return year & "-" & month & "-" & day
    End Function

    Public Function StringToDate(ByVal value As String) As Date
        ' Null or empty text maps to the earliest Date. Any other text must be three
        ' dash-separated numbers, or CInt or the Date constructor throws.
        If String.IsNullOrEmpty(value) Then
            Return Date.MinValue.Date
        End If

        Dim numbers As String() = value.Split("-"c)
        Return New Date(CInt(numbers(0)), CInt(numbers(1)), CInt(numbers(2)))
    End Function

    Public Sub LoadTeamList(ByVal cbo As ComboBox)
        cbo.Items.Clear()

        Dim teamName As String
        ' Keeps the first occurrence of each non-empty team name in row order. Contains compares
        ' strings case-sensitively.
        For Each item As ListViewItem In frmMainWindow.lvAccounts.Items
            teamName = item.SubItems(ColumnIndices.Team).Text
            If String.IsNullOrEmpty(teamName) Then
                Continue For
            ElseIf cbo.Items.Contains(teamName) Then
                Continue For
            Else
                cbo.Items.Add(teamName)
            End If
        Next
    End Sub

End Module
