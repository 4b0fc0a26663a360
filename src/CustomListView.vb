Class CustomListView
    Inherits ListView

    Private Const WM_KILLFOCUS As Integer = &H8

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Dropping WM_KILLFOCUS keeps the selection highlighted after focus moves away.
        If m.Msg = WM_KILLFOCUS Then Exit Sub
        MyBase.WndProc(m)
    End Sub
End Class
