''' <summary>
''' IniFile 中的一个“Section”。
''' </summary>
Friend Class Section
    ''' <summary>
    ''' Only the IniFile and Name are kept; each read passes Name with the key to the IniFile, so
    ''' values are never held here.
    ''' </summary>
    Private _iniFile As IniFile

    Public Sub New(ByVal iniFile As IniFile, ByVal name As String)
        _iniFile = iniFile
        Me.Name = name
    End Sub

    Public ReadOnly Property Name As String

    Public Function ReadString(ByVal keyName As String) As String
        Return _iniFile.ReadString(Name, keyName)
    End Function

    Public Function ReadInteger(ByVal keyName As String) As Integer
        Return _iniFile.ReadInteger(Name, keyName)
    End Function
End Class
