Imports System.Text
Imports QQ飞车登录器.Tencent.Games

Class KeyTranslates
    Public Shared DefaultKeyTranslates As New KeyTranslates() With {.KeyTranslate = My.Resources.KeyTranslate, .KeyTranslate2 = My.Resources.KeyTranslate2}
    Public Property KeyTranslate As String
    Public Property KeyTranslate2 As String

    Public Sub ToFiles()
        Dim installDirectory As String = QQSpeed.InstallDirectory
        System.IO.File.WriteAllText(installDirectory & "\KeyTranslate.txt", Me.KeyTranslate, Encoding.ASCII)
        System.IO.File.WriteAllText(installDirectory & "\KeyTranslate2.txt", Me.KeyTranslate2, Encoding.ASCII)
    End Sub

    Public Shared Function FromFiles() As KeyTranslates
        Dim kts As New KeyTranslates()
        Dim installDirectory As String = QQSpeed.InstallDirectory

        Try
            ' If either file is missing, the method returns Nothing rather than a half-filled
            ' object. Other I/O exceptions propagate to the caller.
            kts.KeyTranslate = System.IO.File.ReadAllText(installDirectory & "\KeyTranslate.txt", Encoding.ASCII)
            kts.KeyTranslate2 = System.IO.File.ReadAllText(installDirectory & "\KeyTranslate2.txt", Encoding.ASCII)
            Return kts
        Catch ex As System.IO.FileNotFoundException

        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Two sets match only when both texts are equal. The manage dialog uses this to find which
    ''' stored set is currently active.
    ''' </summary>
    Public Function [Equals](ByVal kts As KeyTranslates) As Boolean
        If Not (Me.KeyTranslate = kts.KeyTranslate AndAlso Me.KeyTranslate2 = kts.KeyTranslate2) Then
            Return False
        End If
        Return True
    End Function

End Class
