Imports System.IO
Imports Microsoft.Win32
Imports QQ飞车登录器.Tencent.Games.NativeMethods

Namespace Tencent.Games

    ''' <summary>
    ''' The game client: where it is installed, starting it, and its login and settings dialogs, driven
    ''' through their controls.
    ''' </summary>
    Class QQSpeed
        ''' <summary>
        ''' Registry.GetValue takes the full path with its root name and returns Nothing when the
        ''' key or the value is absent, since Nothing is the default passed.
        ''' </summary>
        Private Const RegistryKeyName As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Tencent\QQSpeed"
        Private Const StarterFileName As String = "QQSpeed.exe"
        ''' <summary>
        ''' FindWindow matches these titles exactly against any top-level window, so a window with
        ''' the same title from elsewhere is found as well.
        ''' </summary>
        Private Const LoginDialogName As String = "QQ飞车登录"
        Private Const SettingDialogName As String = "QQ飞车系统设置"

        ''' <summary>
        ''' Values follow the items of cboNetwork.
        ''' </summary>
        Public Enum NetworkOptions
            ''' <summary>
            ''' Each value is sent unchanged as a zero-based combo box index, so Netcom (1) selects
            ''' the second item; the order here, in cboNetwork and in the client's list must agree.
            ''' </summary>
            Telecom
            Netcom
            Telecom2
        End Enum

        ''' <summary>
        ''' Values follow the items of cboOptimization.
        ''' </summary>
        Public Enum OptimizationOptions
            Current
            Performance
            Quality
            Lowest
        End Enum

        ''' <summary>
        ''' Values follow the items of cboDisplayMode.
        ''' </summary>
        Public Enum DisplayModes
            ''' <summary>
            ''' The 16-bit modes take 0 to 6 and the 32-bit ones 7 to 13 in the same order, so each
            ''' 32-bit value is its 16-bit twin plus 7: Mode1024x768Bits32 is 2 + 7 = 9.
            ''' </summary>
            Mode640x480Bits16
            Mode800x600Bits16
            Mode1024x768Bits16
            Mode960x600Bits16
            Mode1280x800Bits16
            DesktopBits16
            CustomBits16
            Mode640x480Bits32
            Mode800x600Bits32
            Mode1024x768Bits32
            Mode960x600Bits32
            Mode1280x800Bits32
            DesktopBits32
            CustomBits32
        End Enum

        ''' <summary>
        ''' The install folder the client records in the registry; Nothing when it is not installed.
        ''' </summary>
        Public Shared ReadOnly Property InstallDirectory As String
            Get
                ' CStr leaves Nothing as Nothing, which Startup tests; the registry is read afresh
                ' on each access.
                Return CStr(Registry.GetValue(RegistryKeyName, "InstallPath", Nothing))
            End Get
        End Property

        ''' <summary>
        ''' The client's per-account data folder.
        ''' </summary>
        Public Shared ReadOnly Property UserDirectory As String
            Get
                ' Nothing is joined as an empty string here, so without an install path this
                ' yields "\UserData".
                Return InstallDirectory & "\UserData"
            End Get
        End Property

        ''' <summary>
        ''' Starts the client and returns its login dialog, or Nothing when the client is not installed
        ''' or the dialog does not open within 10 s.
        ''' </summary>
        Public Shared Function Startup() As LoginDialog
            If InstallDirectory Is Nothing Then Return Nothing
            Dim startInfo As New ProcessStartInfo(Path.Combine(InstallDirectory, StarterFileName))
            startInfo.WorkingDirectory = InstallDirectory
            ' With UseShellExecute off, the file is run directly as an executable and
            ' WorkingDirectory becomes the new process's current directory.
            startInfo.UseShellExecute = False
            Try
                Process.Start(startInfo)
            Catch ex As ComponentModel.Win32Exception
                Return Nothing
            End Try
            ' The started process is not kept; the dialog is found by title alone, polled every
            ' 100 ms for up to 10 s.
            Dim handle As IntPtr = WaitingWindow(LoginDialogName, 10000)
            If handle = IntPtr.Zero Then Return Nothing
            Return New LoginDialog(handle)
        End Function

        ''' <summary>
        ''' GetDlgItem finds the control by id, and this SendMessage overload marshals the text as
        ''' Unicode.
        ''' </summary>
        Private Shared Sub SetText(ByVal dialog As IntPtr, ByVal id As Integer, ByVal text As String)
            NativeMethods.SendMessage(GetDlgItem(dialog, id), WM_SETTEXT, IntPtr.Zero, text)
        End Sub

        Private Shared Sub SetCheck(ByVal dialog As IntPtr, ByVal id As Integer, ByVal checked As Boolean)
            ' wParam 1 checks the box and 0 clears it.
            NativeMethods.SendMessage(GetDlgItem(dialog, id), BM_SETCHECK, New IntPtr(If(checked, 1, 0)), IntPtr.Zero)
        End Sub

        Private Shared Sub SelectItem(ByVal dialog As IntPtr, ByVal id As Integer, ByVal index As Integer)
            ' The enum value arrives here as the zero-based index; CB_SETCURSEL changes the
            ' selection without notifying the dialog of the change.
            NativeMethods.SendMessage(GetDlgItem(dialog, id), CB_SETCURSEL, New IntPtr(index), IntPtr.Zero)
        End Sub

        Private Shared Sub Click(ByVal dialog As IntPtr, ByVal id As Integer)
            ' The posted click returns at once with its result ignored, so callers see its effect
            ' only by polling windows, as SystemSetting and LoginThreadProc do.
            PostMessage(GetDlgItem(dialog, id), BM_CLICK, IntPtr.Zero, IntPtr.Zero)
        End Sub

        ''' <summary>
        ''' Setters push each value into its control at once and nothing is read back;
        ''' LoginThreadProc sets fields, optionally opens SystemSetting, then calls Login.
        ''' </summary>
        Class LoginDialog
            ''' <summary>
            ''' Ids passed to GetDlgItem to locate each control inside the dialog.
            ''' </summary>
            Private Const IDC_ACCOUNT As Integer = 1001
            Private Const IDC_PASSWORD As Integer = 1002
            Private Const IDC_NETWORK As Integer = 1003
            Private Const IDC_OPTIMIZATION As Integer = 1004
            Private Const IDC_WINDOWMODE As Integer = 1005
            Private Const IDC_DISPLAYMODE As Integer = 1006
            Private Const IDC_GAMEPROTOCOL As Integer = 1007
            Private Const IDC_SYSTEMSETTING As Integer = 1008
            Private Const IDC_LOGIN As Integer = 1009

            Public Sub New(ByVal handle As IntPtr)
                Me.Handle = handle
            End Sub

            ''' <summary>
            ''' IsClosed and WaitingWindowHidden both test this handle.
            ''' </summary>
            Public ReadOnly Property Handle As IntPtr

            Public WriteOnly Property Network As NetworkOptions
                Set(ByVal value As NetworkOptions)
                    SelectItem(Handle, IDC_NETWORK, value)
                End Set
            End Property

            Public WriteOnly Property Account As String
                Set(ByVal value As String)
                    SetText(Handle, IDC_ACCOUNT, value)
                End Set
            End Property

            Public WriteOnly Property Password As String
                Set(ByVal value As String)
                    SetText(Handle, IDC_PASSWORD, value)
                End Set
            End Property

            Public WriteOnly Property GameProtocol As Boolean
                Set(ByVal value As Boolean)
                    SetCheck(Handle, IDC_GAMEPROTOCOL, value)
                End Set
            End Property

            Public WriteOnly Property Optimization As OptimizationOptions
                Set(ByVal value As OptimizationOptions)
                    SelectItem(Handle, IDC_OPTIMIZATION, value)
                End Set
            End Property

            Public WriteOnly Property WindowMode As Boolean
                Set(ByVal value As Boolean)
                    SetCheck(Handle, IDC_WINDOWMODE, value)
                End Set
            End Property

            Public WriteOnly Property DisplayMode As DisplayModes
                Set(ByVal value As DisplayModes)
                    SelectItem(Handle, IDC_DISPLAYMODE, value)
                End Set
            End Property

            ''' <summary>
            ''' Opens the client's settings dialog; Nothing when it does not open within 5 s.
            ''' </summary>
            Public Function SystemSetting() As SettingDialog
                ' The click opens the dialog asynchronously, so its title is polled every 100 ms
                ' for up to 5 s.
                Click(Handle, IDC_SYSTEMSETTING)
                Dim settingHandle As IntPtr = WaitingWindow(SettingDialogName, 5000)
                If settingHandle = IntPtr.Zero Then Return Nothing
                Return New SettingDialog(settingHandle)
            End Function

            Public Sub Login()
                ' Returns at once; LoginThreadProc then waits for this dialog to hide and close.
                Click(Handle, IDC_LOGIN)
            End Sub

            Public ReadOnly Property IsClosed As Boolean
                Get
                    ' IsWindow is False once the handle no longer names a window, which
                    ' LoginThreadProc polls after the dialog hides.
                    Return Not IsWindow(Handle)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Same pattern for the settings dialog: write-only checkbox setters, then Apply, with the
        ''' handle kept in _handle.
        ''' </summary>
        Class SettingDialog
            Private Const IDC_MUSIC As Integer = 1101
            Private Const IDC_SOUND As Integer = 1102
            Private Const IDC_ACCELERATE As Integer = 1103
            Private Const IDC_APPLY As Integer = 1104

            Private _handle As IntPtr

            Public Sub New(ByVal handle As IntPtr)
                _handle = handle
            End Sub

            Public WriteOnly Property Music As Boolean
                Set(ByVal value As Boolean)
                    SetCheck(_handle, IDC_MUSIC, value)
                End Set
            End Property

            Public WriteOnly Property Sound As Boolean
                Set(ByVal value As Boolean)
                    SetCheck(_handle, IDC_SOUND, value)
                End Set
            End Property

            Public WriteOnly Property Accelerate As Boolean
                Set(ByVal value As Boolean)
                    SetCheck(_handle, IDC_ACCELERATE, value)
                End Set
            End Property

            Public Sub Apply()
                ' Posts the click and returns without waiting; LoginThreadProc calls Login next
                ' without checking that the settings dialog closed.
                Click(_handle, IDC_APPLY)
            End Sub
        End Class
    End Class

End Namespace
