Class CustomListView
    Inherits ListView

    Private Const WM_KILLFOCUS As Integer = &H8

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Dropping WM_KILLFOCUS keeps the selection highlighted after focus moves away.
        If m.Msg = WM_KILLFOCUS Then Exit Sub
        MyBase.WndProc(m)
    End Sub

    Protected Overrides Sub OnPreviewKeyDown(ByVal e As PreviewKeyDownEventArgs)
        ' Ctrl+Up/Down/Home/End move accounts in KeyDown. As input keys they reach it before Mono's
        ' list uses them to move its focus and selection.
        If e.Control AndAlso (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End) Then e.IsInputKey = True
        MyBase.OnPreviewKeyDown(e)
    End Sub
End Class
