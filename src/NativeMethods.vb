Imports System.Runtime.InteropServices

Namespace Tencent.Games

    ''' <summary>
    ''' The Win32 calls the game-client layer makes on the client's windows.
    ''' </summary>
    NotInheritable Class NativeMethods
        Public Const WM_SETTEXT As Integer = &HC
        Public Const BM_SETCHECK As Integer = &HF1
        Public Const BM_CLICK As Integer = &HF5
        Public Const CB_SETCURSEL As Integer = &H14E

        Private Sub New()
        End Sub

        <DllImport("user32.dll", EntryPoint:="FindWindowW", CharSet:=CharSet.Unicode)> Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
        End Function

        <DllImport("user32.dll")> Public Shared Function GetDlgItem(ByVal hDlg As IntPtr, ByVal nIDDlgItem As Integer) As IntPtr
        End Function

        <DllImport("user32.dll", EntryPoint:="SendMessageW", CharSet:=CharSet.Unicode)> Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll", EntryPoint:="SendMessageW", CharSet:=CharSet.Unicode)> Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As String) As IntPtr
        End Function

        ''' <summary>
        ''' Clicks are posted, because a button that opens a modal dialog does not return from SendMessage.
        ''' </summary>
        <DllImport("user32.dll", EntryPoint:="PostMessageW")> Public Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
        End Function

        <DllImport("user32.dll")> Public Shared Function IsWindow(ByVal hWnd As IntPtr) As Boolean
        End Function

        <DllImport("user32.dll")> Public Shared Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
        End Function

        ''' <summary>
        ''' True once the window is hidden (or gone) within the given time, checked every 100 ms.
        ''' </summary>
        Public Shared Function WaitingWindowHidden(ByVal handle As IntPtr, ByVal milliseconds As Integer) As Boolean
            Dim timeout As New TimeoutCounter(milliseconds)
            Do While IsWindowVisible(handle)
                If timeout.IsTimeout Then Return False
                Threading.Thread.Sleep(100)
            Loop
            Return True
        End Function

        ''' <summary>
        ''' The handle of the first window with this title that appears within the given time, or IntPtr.Zero.
        ''' </summary>
        Public Shared Function WaitingWindow(ByVal windowName As String, ByVal milliseconds As Integer) As IntPtr
            Dim timeout As New TimeoutCounter(milliseconds)
            Dim handle As IntPtr = FindWindow(Nothing, windowName)
            Do While handle = IntPtr.Zero AndAlso Not timeout.IsTimeout
                Threading.Thread.Sleep(100)
                handle = FindWindow(Nothing, windowName)
            Loop
            Return handle
        End Function
    End Class

End Namespace
