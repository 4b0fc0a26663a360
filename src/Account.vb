''' <summary>
''' Converts an account record to and from a row of the accounts ListView. Nickname, QQNumber,
''' Birthday and Team become the visible columns in the order ColumnIndices gives, while Password
''' and Remark stay out of view in a ListItemTag held in the row's Tag. ToListItem builds a new row,
''' UpdateListItem rewrites an existing row in place, and FromListItem reads a row back, so all
''' three must agree on that column order and on the tag.
''' </summary>
Class Account
    Public Property Nickname As String
    Public Property QQNumber As String
    Public Property Password As String
    Public Property Birthday As String
    Public Property Team As String
    Public Property Remark As String

    Public Function ToListItem() As ListViewItem
        Dim item As New ListViewItem(Me.Nickname)
        item.ForeColor = Drawing.Color.Black
        With item
            .SubItems.Add(Me.QQNumber)
            .SubItems.Add(Me.Birthday)
            .SubItems.Add(Me.Team)
            .Tag = New ListItemTag With {.Password = Me.Password, .Remark = Me.Remark}
        End With
        Return item
    End Function

    Public Sub UpdateListItem(ByVal listItem As ListViewItem)
        ' The row is expected to come from ToListItem: the existing tag object is changed in
        ' place, and no new tag is assigned.
        Dim tag As ListItemTag = CType(listItem.Tag, ListItemTag)
        listItem.SubItems(0).Text = Me.Nickname
        listItem.SubItems(1).Text = Me.QQNumber
        tag.Password = Me.Password
        listItem.SubItems(2).Text = Me.Birthday
        listItem.SubItems(3).Text = Me.Team
        tag.Remark = Me.Remark
    End Sub

    Public Shared Function FromListItem(ByVal listItem As ListViewItem) As Account
        Dim tag As ListItemTag = CType(listItem.Tag, ListItemTag)
        Dim account As New Account
        account.Nickname = listItem.Text
        account.QQNumber = listItem.SubItems(1).Text
        account.Password = tag.Password
        account.Birthday = listItem.SubItems(2).Text
        account.Team = listItem.SubItems(3).Text
        account.Remark = tag.Remark
        Return account
    End Function

End Class
