Imports System.IO
Imports System.Reflection

''' <summary>
''' Each test starts with no data files beside the program and ends with its windows closed, the way
''' a user closes them (FormClosing saves everything).
''' </summary>
<Collection("Windows")>
Public MustInherit Class WindowTest
    Implements IDisposable

    Protected Sub New()
        Driver.ClearDataFiles()
    End Sub

    Protected Shared Function DataFile(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>
    ''' Stores accounts in Accounts.dat with the program's own Storager, as an earlier run left them.
    ''' </summary>
    Friend Shared Sub StoreAccounts(ByVal ParamArray accounts() As Account)
        Using storager As New Storager(New FileStream(DataFile("Accounts.dat"), FileMode.OpenOrCreate))
            For Each account As Account In accounts
                storager.WriteAccount(account)
            Next
        End Using
    End Sub

    Friend Shared Function NewAccount(ByVal number As String, Optional ByVal nickname As String = "", Optional ByVal birthday As String = "2000-01-01",
                                      Optional ByVal team As String = "", Optional ByVal remark As String = "") As Account
        Return New Account With {.QQNumber = number, .Nickname = nickname, .Password = "pw" & number, .Birthday = birthday, .Team = team, .Remark = remark}
    End Function

    Friend Shared Function Restart(ByVal form As frmMainWindow) As frmMainWindow
        form.Close()
        Return Driver.StartMainWindow()
    End Function

    Friend Shared Function Column(ByVal form As frmMainWindow, ByVal index As Integer) As String()
        Return form.lvAccounts.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(index).Text).ToArray()
    End Function

    Friend Shared Sub SelectRows(ByVal form As frmMainWindow, ByVal ParamArray rows() As Integer)
        form.lvAccounts.SelectedIndices.Clear()
        For Each row As Integer In rows
            form.lvAccounts.Items(row).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Raises a control's event the way Windows Forms does, through its protected On method.
    ''' </summary>
    Friend Shared Sub Raise(ByVal target As Object, ByVal onMethod As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Runs a dialog-opening action while the driver answers the dialogs, then checks every step ran.
    ''' </summary>
    Friend Shared Function Drive(ByVal action As Action, ByVal script As Action(Of Driver)) As List(Of String)
        Using driver As New Driver()
            script(driver)
            action()
            Assert.True(driver.Finished, "not every dialog step ran: " & String.Join(" | ", driver.Messages))
            Return driver.Messages
        End Using
    End Function

    ''' <summary>
    ''' Lets the window system and the login thread catch up, for up to 5 s unless told otherwise.
    ''' </summary>
    Friend Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do Until condition() OrElse watch.ElapsedMilliseconds > milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Close()
        Next
        Driver.ClearDataFiles()
    End Sub
End Class
