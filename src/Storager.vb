Imports System.IO

Namespace Tencent.Games

    ''' <summary>
    ''' 在 StorageStream 之上按类型读写数据项。每个值是一个数据项，用 BinaryWriter 的格式写入。
    ''' </summary>
    Class Storager
        Inherits StorageStream

        Public Sub New(ByVal stream As Stream)
            MyBase.New(stream)
        End Sub

        ''' <summary>
        ''' Serializes one item into memory first, rewinds because the writer leaves Position at the
        ''' end, then hands the bytes to the base Write under name.
        ''' </summary>
        Private Sub WriteItem(ByVal name As String, ByVal writeData As Action(Of BinaryWriter))
            Using data As New MemoryStream()
                writeData(New BinaryWriter(data))
                data.Position = 0
                Write(name, data)
            End Using
        End Sub

        ''' <summary>
        ''' The whole item is read into memory and the reader starts at its beginning; each Read
        ''' method must follow the layout its matching Write method used.
        ''' </summary>
        Private Function ReadItem(ByVal name As String) As BinaryReader
            Dim data As New MemoryStream()
            Read(name, data)
            data.Position = 0
            Return New BinaryReader(data)
        End Function

        Public Sub WriteString(ByVal name As String, ByVal value As String)
            ' Nothing is stored as an empty string, so it reads back as "". BinaryWriter prefixes
            ' the length: "ab" becomes 3 bytes, 2 then 'a' and 'b'.
            WriteItem(name, Sub(w) w.Write(If(value, String.Empty)))
        End Sub

        Public Function ReadString(ByVal name As String) As String
            ' Reading beyond the item's bytes throws EndOfStreamException.
            Return ReadItem(name).ReadString()
        End Function

        Public Sub WriteBoolean(ByVal name As String, ByVal value As Boolean)
            ' One byte: 1 for True, 0 for False.
            WriteItem(name, Sub(w) w.Write(value))
        End Sub

        Public Function ReadBoolean(ByVal name As String) As Boolean
            Return ReadItem(name).ReadBoolean()
        End Function

        Public Sub WriteInt32(ByVal name As String, ByVal value As Integer)
            ' Four bytes, little-endian.
            WriteItem(name, Sub(w) w.Write(value))
        End Sub

        Public Function ReadInt32(ByVal name As String) As Integer
            Return ReadItem(name).ReadInt32()
        End Function

        ''' <summary>
        ''' Nothing is written as an empty array.
        ''' </summary>
        Public Sub WriteInt32Array(ByVal name As String, ByVal values As Integer())
            ' The layout is a count, then each value: {5, 7} becomes 12 bytes holding 2, 5, 7.
            WriteItem(name,
                Sub(w)
                    If values Is Nothing Then values = New Integer() {}
                    w.Write(values.Length)
                    For Each value As Integer In values
                        w.Write(value)
                    Next
                End Sub)
        End Sub

        Public Function ReadInt32Array(ByVal name As String) As Integer()
            Dim reader As BinaryReader = ReadItem(name)
            ' VB sizes arrays by upper bound, hence count minus one; a count of 0 gives
            ' values(-1), an empty array.
            Dim values(reader.ReadInt32() - 1) As Integer
            For i As Integer = 0 To values.Length - 1
                values(i) = reader.ReadInt32()
            Next
            Return values
        End Function

        Public Sub WritePoint(ByVal name As String, ByVal value As Point)
            WriteItem(name, Sub(w)
                                w.Write(value.X)
                                w.Write(value.Y)
                            End Sub)
        End Sub

        Public Function ReadPoint(ByVal name As String) As Point
            Dim reader As BinaryReader = ReadItem(name)
            ' Arguments are evaluated left to right, so the first Int32 read is X, matching the
            ' write order.
            Return New Point(reader.ReadInt32(), reader.ReadInt32())
        End Function

        Public Sub WriteSize(ByVal name As String, ByVal value As Size)
            WriteItem(name, Sub(w)
                                w.Write(value.Width)
                                w.Write(value.Height)
                            End Sub)
        End Sub

        Public Function ReadSize(ByVal name As String) As Size
            Dim reader As BinaryReader = ReadItem(name)
            ' Width is read first, matching WriteSize.
            Return New Size(reader.ReadInt32(), reader.ReadInt32())
        End Function

        ''' <summary>
        ''' The item is named by the account's QQ number, so writing the same number again replaces it.
        ''' </summary>
        Public Sub WriteAccount(ByVal account As Account)
            ' Field order must match ReadAccount's initializer; a Nothing field is written as
            ' empty and reads back as "" rather than Nothing.
            WriteItem(account.QQNumber,
                Sub(w)
                    For Each field As String In New String() {account.Nickname, account.QQNumber, account.Password, account.Birthday, account.Team, account.Remark}
                        w.Write(If(field, String.Empty))
                    Next
                End Sub)
        End Sub

        Public Function ReadAccount(ByVal name As String) As Account
            Dim reader As BinaryReader = ReadItem(name)
            ' Object initializer members are set in written order, so the six strings are consumed
            ' in WriteAccount's sequence.
            Return New Account With {.Nickname = reader.ReadString(), .QQNumber = reader.ReadString(), .Password = reader.ReadString(),
                                     .Birthday = reader.ReadString(), .Team = reader.ReadString(), .Remark = reader.ReadString()}
        End Function

        Public Sub WriteKeyTranslates(ByVal name As String, ByVal kts As KeyTranslates)
            WriteItem(name, Sub(w)
                                ' KeyTranslate is written before KeyTranslate2; ReadKeyTranslates
                                ' reads them back in that order as strings.
                                w.Write(kts.KeyTranslate)
                                w.Write(kts.KeyTranslate2)
                            End Sub)
        End Sub

        Public Function ReadKeyTranslates(ByVal name As String) As KeyTranslates
            Dim reader As BinaryReader = ReadItem(name)
            Return New KeyTranslates With {.KeyTranslate = reader.ReadString(), .KeyTranslate2 = reader.ReadString()}
        End Function

    End Class

End Namespace
