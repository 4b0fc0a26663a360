Namespace Tencent.Games

    ''' <summary>
    ''' Counts down from its creation; IsTimeout turns True once the given milliseconds have passed.
    ''' </summary>
    Class TimeoutCounter
        Private _watch As Stopwatch = Stopwatch.StartNew()
        Private _milliseconds As Integer

        Public Sub New(ByVal milliseconds As Integer)
            _milliseconds = milliseconds
        End Sub

        Public ReadOnly Property IsTimeout As Boolean
            Get
                Return _watch.ElapsedMilliseconds >= _milliseconds
            End Get
        End Property
    End Class

End Namespace
