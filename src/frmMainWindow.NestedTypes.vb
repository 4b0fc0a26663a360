' Helper types nested in the main window: three IComparer sorters for the account ListView, the
' directions for moving rows, a static holder for login options and a launcher for external tools.
' Each sorter takes a column index and a reversed flag when it is constructed. Reversing swaps the
' two rows given to the comparison rather than negating the result, so equal rows still compare as
' zero.
Imports QQ飞车登录器.Tencent.Games
Imports QQ飞车登录器.Tencent.Games.QQSpeed

Partial Friend Class frmMainWindow
    Inherits System.Windows.Forms.Form

    Private Class TextSorter
        Implements IComparer

        Private _column As Integer
        Private _reversed As Boolean

        Public Sub New(ByVal column As Integer, ByVal reversed As Boolean)
            _column = column
            _reversed = reversed
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' String.Compare is culture-aware, so the order follows the current culture's rules.
            If _reversed Then
                Return String.Compare(CType(y, ListViewItem).SubItems(_column).Text, CType(x, ListViewItem).SubItems(_column).Text)
            Else
                Return String.Compare(CType(x, ListViewItem).SubItems(_column).Text, CType(y, ListViewItem).SubItems(_column).Text)
            End If
        End Function

    End Class

    Private Class DigitSorter
        Implements IComparer

        Private _column As Integer
        Private _reversed As Boolean

        Public Sub New(ByVal column As Integer, ByVal reversed As Boolean)
            _column = column
            _reversed = reversed
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If _reversed Then
                ' Each cell's text is converted with CDec, so a column holding empty or
                ' non-numeric text makes the comparison throw InvalidCastException.
                Return CDec(CType(y, ListViewItem).SubItems(_column).Text).CompareTo(CDec(CType(x, ListViewItem).SubItems(_column).Text))
            Else
                Return CDec(CType(x, ListViewItem).SubItems(_column).Text).CompareTo(CDec(CType(y, ListViewItem).SubItems(_column).Text))
            End If
        End Function

    End Class

    Private Class DateSorter
        Implements IComparer

        Private _column As Integer
        Private _reversed As Boolean

        Public Sub New(ByVal column As Integer, ByVal reversed As Boolean)
            _column = column
            _reversed = reversed
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim xVal As Date = StringToDate(CType(x, ListViewItem).SubItems(ColumnIndices.Birthday).Text)
            Dim yVal As Date = StringToDate(CType(y, ListViewItem).SubItems(ColumnIndices.Birthday).Text)
            ' The code is the month followed by a two-digit day. For example, 03-07 gives 307 and
            ' 12-25 gives 1225, so birthdays order through the calendar year and the year is
            ' ignored. An empty birthday becomes the minimum date and sorts as 101.
            Dim xCode As Decimal = CDec(xVal.Month.ToString & xVal.Day.ToString.PadLeft(2, "0"c))
            Dim yCode As Decimal = CDec(yVal.Month.ToString & yVal.Day.ToString.PadLeft(2, "0"c))

            If _reversed Then
                Return yCode.CompareTo(xCode)
            Else
                Return xCode.CompareTo(yCode)
            End If
        End Function

    End Class

    ''' <summary>
    ''' Up starts at 1, so Down, Top and Bottom are 2, 3 and 4, and the default value 0 names none
    ''' of them.
    ''' </summary>
    Private Enum MoveToOptions
        Up = 1
        Down
        Top
        Bottom
    End Enum

    Private Class LoginOptions

        ''' <summary>
        ''' The private constructor prevents instances. Every option is a shared field, so the
        ''' values are global to the process and persist until they are overwritten.
        ''' </summary>
        Private Sub New()

        End Sub

        Public Shared NetworkEnabled As Boolean
        Public Shared Network As NetworkOptions
        Public Shared OptimizationEnabled As Boolean
        Public Shared Optimization As OptimizationOptions
        Public Shared WindowModeEnabled As Boolean
        Public Shared WindowMode As Boolean
        Public Shared DisplayModeEnabled As Boolean
        Public Shared DisplayMode As DisplayModes
        Public Shared SystemSettingEnabled As Boolean
        Public Shared Music As Boolean
        Public Shared Sound As Boolean
        Public Shared Accelerate As Boolean
        Public Shared Accounts As New List(Of Account)

    End Class

    ''' <summary>
    ''' Start launches the file with the stored arguments each time it is called and returns the
    ''' resulting process. The unmanaged flag is only stored and exposed to callers.
    ''' </summary>
    Private Class ToolProcess

        Private _fileName As String
        Private _arguments As String
        Private _unmanaged As Boolean

        Public Sub New(ByVal fileName As String, ByVal arguments As String, ByVal [unmanaged] As Boolean)
            _fileName = fileName
            _arguments = arguments
            _unmanaged = [unmanaged]
        End Sub

        Public Function Start() As Process
            Dim startInfo As New ProcessStartInfo(_fileName, _arguments)
            Return Process.Start(startInfo)
        End Function

        Public ReadOnly Property IsUnmanaged() As Boolean
            Get
                Return _unmanaged
            End Get
        End Property

    End Class

End Class
