Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives the program's windows as a user does. Each step waits until a form of its kind is the one in
''' front, then acts on it; message boxes are answered and their texts kept in Messages. A dialog that
''' no step expects is cancelled, so a wrong path fails the test instead of hanging it.
''' </summary>
Friend Class Driver
    Implements IDisposable

    Private ReadOnly _steps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents _timer As New Timer With {.Interval = 50}
    Private _waited As Integer
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        _timer.Start()
    End Sub

    ''' <summary>
    ''' Every data file the program keeps beside itself is removed, so each test starts as a first run.
    ''' </summary>
    Public Shared Sub ClearDataFiles()
        For Each name As String In {"Accounts.dat", "Accounts.tmp", "Settings.dat", "KeyTranslates.dat", "Tools.ini"}
            File.Delete(Path.Combine(Application.StartupPath, name))
        Next
        If Directory.Exists(Path.Combine(Application.StartupPath, "Tools")) Then Directory.Delete(Path.Combine(Application.StartupPath, "Tools"), True)
    End Sub

    ''' <summary>
    ''' Shows the main window the way the program starts it: its default instance.
    ''' </summary>
    Public Shared Function StartMainWindow() As frmMainWindow
        Dim form As frmMainWindow = Global.QQ飞车登录器.My.MyProject.Forms.frmMainWindow
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub OnDialog(Of T As Form)(ByVal action As Action(Of T))
        _steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T))))
    End Sub

    Public Sub Answer(ByVal result As DialogResult)
        _steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(AddressOf IsMessageBox, Sub(f) CloseMessageBox(f, result)))
    End Sub

    Public ReadOnly Property Finished As Boolean
        Get
            Return _steps.Count = 0
        End Get
    End Property

    Private Shared Function IsMessageBox(ByVal form As Form) As Boolean
        Return form.GetType().Name = "MessageBoxForm"
    End Function

    Private Sub CloseMessageBox(ByVal form As Form, ByVal result As DialogResult)
        Messages.Add(CStr(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)))
        form.DialogResult = result
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        Dim front As Form = Nothing
        For Each form As Form In Application.OpenForms
            If form.Visible AndAlso form.Modal Then front = form
        Next
        If front Is Nothing Then Return
        If _steps.Count > 0 AndAlso _steps.Peek().Key(front) Then
            _waited = 0
            ' The step runs after this tick returns: a timer does not tick again while its handler runs,
            ' and the step may open another dialog.
            Dim action As Action(Of Form) = _steps.Dequeue().Value
            front.BeginInvoke(Sub() action(front))
        Else
            _waited += 1
            If _waited < 100 Then Return
            _waited = 0
            If IsMessageBox(front) Then
                CloseMessageBox(front, DialogResult.Cancel)
            Else
                Messages.Add("unexpected " & front.Name)
                front.DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
