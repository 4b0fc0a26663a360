''' <summary>
''' Carries an account's password and remark in a list row's hidden Tag.
''' </summary>
Class ListItemTag
    Public Property Password As String
    Public Property Remark As String
End Class
