''' <summary>
''' IniFile 中某个“Section”下的一个“Key”。
''' </summary>
Friend Class Key
    ''' <summary>
    ''' Only the IniFile and the two names are kept, so each ReadString call asks the IniFile
    ''' afresh.
    ''' </summary>
    Private _iniFile As IniFile
    Private _sectionName As String
    Private _keyName As String

    Public Sub New(ByVal iniFile As IniFile, ByVal sectionName As String, ByVal keyName As String)
        _iniFile = iniFile
        _sectionName = sectionName
        _keyName = keyName
    End Sub

    Public Function ReadString() As String
        Return _iniFile.ReadString(_sectionName, _keyName)
    End Function
End Class
