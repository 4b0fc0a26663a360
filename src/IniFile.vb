Option Strict On
Imports System.ComponentModel

''' <summary>
''' IniFile：读写以 INI 格式存储的文件
''' </summary>
Friend Class IniFile

    ''' <summary>
    ''' Only the path is held. No handle stays open between calls, and each member reaches the file
    ''' through FileInfo or the profile functions.
    ''' </summary>
    Private _fileInfo As System.IO.FileInfo
    Private _bufferIncrement As Integer

#Region " PInvoke Declaration "

    ''' <summary>
    ''' The Unicode declarations bind the W entry points, so section names, key names and values are
    ''' passed to Windows as UTF-16.
    ''' </summary>
    Private Declare Unicode Function WritePrivateProfileSection Lib "kernel32.dll" Alias "WritePrivateProfileSectionW" ( _
        ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean

    Private Declare Unicode Function GetPrivateProfileSection Lib "kernel32.dll" Alias "GetPrivateProfileSectionW" ( _
        ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    Private Declare Unicode Function GetPrivateProfileSectionNames Lib "kernel32.dll" Alias "GetPrivateProfileSectionNamesW" ( _
        ByVal lpszReturnBuffer As String, ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The ByRef Byte parameter passes the address of one byte. Callers pass the first array
    ''' element together with the byte count, so the native call covers the whole array.
    ''' </summary>
    Private Declare Unicode Function WritePrivateProfileStruct Lib "kernel32.dll" Alias "WritePrivateProfileStructW" ( _
        ByVal lpszSection As String, ByVal lpszKey As String, ByRef lpStruct As Byte, _
        ByVal uSizeStruct As Integer, ByVal szFile As String) As Boolean

    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringW" ( _
        ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, _
        ByVal lpFileName As String) As Boolean

    Private Declare Unicode Function GetPrivateProfileStruct Lib "kernel32.dll" Alias "GetPrivateProfileStructW" ( _
        ByVal lpszSection As String, ByVal lpszKey As String, ByRef lpStruct As Byte, _
        ByVal uSizeStruct As Integer, ByVal szFile As String) As Boolean

    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringW" ( _
        ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
        ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Unicode Function GetPrivateProfileInt Lib "kernel32.dll" Alias "GetPrivateProfileIntW" ( _
        ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, _
        ByVal lpFileName As String) As Integer

#End Region

#Region " Constructors "

    ''' <summary>
    ''' 根据指定的文件名创建 IniFile 对象
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    Public Sub New(ByVal fileName As String)
        Me.New(fileName, 32767) ' (64kb(65535) - 1) / sizeof(Char)
    End Sub

    ''' <summary>
    ''' 根据指定的文件名和指定的缓冲增加值创建 IniFile 对象
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="bufferIncrement">读写时用于缓冲区的每一次增加的大小，单位是字符。</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">缓冲区增加值应在 256 ~ 32,767 之间</exception>
    Public Sub New(ByVal fileName As String, ByVal bufferIncrement As Integer)
        ' Buffers start at this size and grow by it on each retry, so the bound limits every
        ' growth step. 256 characters is the smallest accepted.
        If (bufferIncrement < 256) OrElse (bufferIncrement > 32767) Then
            Throw New ArgumentOutOfRangeException("bufferIncrement", _
                "bufferIncrement 参数的值应在 256 与 32,767 之间。")
        End If
        _fileInfo = New System.IO.FileInfo(fileName)
        _bufferIncrement = bufferIncrement
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' 获取与文件是否存在
    ''' </summary>
    Public ReadOnly Property Exists() As Boolean
        Get
            ' FileInfo caches file state. Refresh makes each read see a creation or deletion done
            ' since the last one.
            _fileInfo.Refresh()
            Return _fileInfo.Exists
        End Get
    End Property

    ''' <summary>
    ''' 获取该 IniFile 对象表示的 INI 文件的完整文件名。
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return _fileInfo.FullName
        End Get
    End Property

    ''' <summary>
    ''' 在读写 INI 文件时用于增加缓冲区的大小，单位是字符。
    ''' </summary>
    ''' <exception cref="System.ArgumentOutOfRangeException">缓冲区增加值应在 256 ~ 32,767 之间</exception>
    Public Property BufferIncrement() As Integer
        Get
            Return _bufferIncrement
        End Get
        Set(ByVal value As Integer)
            ' Same bounds as the constructor. The new value takes effect on the next read.
            If (value < 256) OrElse (value > 32767) Then
                Throw New ArgumentOutOfRangeException("value", _
                    "BufferIncrement 属性的值应在 256 与 32,767 之间。")
            End If
            _bufferIncrement = value
        End Set
    End Property

#End Region

#Region " Methods for File "

    ''' <summary>
    ''' 创建文件，如果文件已存在，则不会清空文件
    ''' </summary>
    Public Sub Create()
        Me.Create(False)
    End Sub

    ''' <summary>
    ''' 创建文件
    ''' </summary>
    ''' <param name="truncate">指定是否清空已经存在的文件。</param>
    Public Sub Create(ByVal truncate As Boolean)
        If Not Exists Then 'ini 文件不存在
            ' 建立文件并确保无句柄再处理
            _fileInfo.Open(System.IO.FileMode.OpenOrCreate).Close()
            Return
        End If
        If truncate Then
            ' 无句柄则更清空内容
            ' 如果文件有句柄，则会出现异常，非预期
            ' File.WriteAllText 不行，文件存在不会清空
            _fileInfo.Open(System.IO.FileMode.Truncate).Close()
        End If
    End Sub

    ''' <summary>
    ''' 删除文件
    ''' </summary>
    Public Sub Delete()
        _fileInfo.Delete()
    End Sub

    ''' <summary>
    ''' 清空文件内容，内容全部丢失
    ''' </summary>
    Public Sub Truncate()
        ' Unlike Create, there is no existence check, so Truncate mode throws when the file is
        ' missing.
        _fileInfo.Open(System.IO.FileMode.Truncate).Close()
    End Sub

    ''' <summary>
    ''' 将文件的改变刷新文件系统，确保读取到的是最新的数据
    ''' </summary>
    ''' <remarks>内部调用，外部无效，可不使用。</remarks>
    Public Sub Flush()
        ' 文件不存在便退出
        If Not Exists Then Return
        ' Passing Nothing for section, key and value makes Windows flush its cached copy of the
        ' file. The call is skipped when the file is missing.
        WritePrivateProfileString(Nothing, Nothing, Nothing, _fileInfo.FullName)
    End Sub

#End Region

#Region " Methods for Section "

    ''' <summary>
    ''' 从 IniFile 中删除某个“Section”下的内容，如果同名的“Section”存在多个，则全部删除。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    Public Sub DeleteSection(ByVal sectionName As String)
        ' Nothing becomes an empty name instead of being passed through, because a null section or
        ' key name has its own meaning to the profile functions: it lists or deletes.
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            ' A NUL would cut the name short at the native boundary, so it becomes a space.
            ' Trimming makes padded and unpadded names address the same section. The length limit
            ' is checked after trimming.
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If Not Exists Then Return

        ' Passing Nothing as the section data removes the whole section. This runs only when the
        ' file exists, so deleting from a missing file neither creates it nor throws.
        If Not WritePrivateProfileSection(sectionName, Nothing, _fileInfo.FullName) Then
            ' Obtain the error code and translate the error number into a friendly message
            Throw New Win32Exception
        End If
    End Sub

    ''' <summary>
    ''' 从 IniFile 中读取所有“Section”的名称。
    ''' </summary>
    ''' <returns>“Section”名称的数组。</returns>
    Public Function ReadSectionNames() As String()
        ' The buffer is pre-filled with NULs and passed with its full length in characters.
        Dim buffer As String = New [String](ChrW(0), _bufferIncrement)
        Dim length As Integer = GetPrivateProfileSectionNames(buffer, buffer.Length, _fileInfo.FullName)

        ' GetPrivateProfileSectionNames returns the buffer size minus 2 when the list did not fit.
        ' The buffer then grows by one increment and the call repeats, for example from 32767 to
        ' 65534 characters.
        While (length = (buffer.Length - 2))
            buffer = New [String](ChrW(0), buffer.Length + _bufferIncrement)
            length = GetPrivateProfileSectionNames(buffer, buffer.Length, _fileInfo.FullName)
        End While

        ' Zero means no sections or no file. The result is then an empty array, never Nothing.
        If (length = 0) Then Return New String(-1) {}

        ' The count includes each name's terminator but not the final NUL. Dropping the last
        ' separator stops Split from adding an empty trailing entry. For example, "A\0B\0\0"
        ' returns 4, Substring(0, 3) gives "A\0B", and Split gives {"A", "B"}.
        buffer = buffer.Substring(0, length - 1)

        Dim list As New List(Of String)
        Dim name As String
        Dim exists As Boolean
        ' A file can repeat a header or spell it in another case. Only the first spelling is kept,
        ' so each name appears once under case-insensitive comparison.
        For Each name In buffer.Split(ChrW(0))
            exists = False
            For Each item As String In list
                If item.Equals(name, StringComparison.CurrentCultureIgnoreCase) Then
                    exists = True
                    Exit For
                End If
            Next
            If Not exists Then
                list.Add(name)
            End If
        Next
        Return list.ToArray()
    End Function
    ''' <summary>
    ''' 获取一个值，此值指示 IniFile 是否包含指定名称的“Section”
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写</param>
    ''' <returns>如果包含指定名称的“Section”，则为 true；否则，为 false</returns>
    ''' <remarks>Section 名称不区分大小写和前后所有空格。</remarks>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    Public Function ContainsSection(ByVal sectionName As String) As Boolean
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        Dim nameSect As String
        ' Every call reads all section names from the file, so the result reflects changes made
        ' since the last call.
        For Each nameSect In ReadSectionNames()
            If nameSect.Equals(sectionName, StringComparison.CurrentCultureIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' 将一个“Section”及其所包含的数据写入 IniFile 。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="strings">遵循 Key = Value 格式的一组字符串。</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称的长度不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">失败调用相应的系统错误被转换成一个更友好的Win32Exception异常。</exception>
    Public Sub WriteSection(ByVal sectionName As String, ByVal strings As String())
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        Dim value As String
        Dim i As Integer
        If strings Is Nothing Then
            ' Nothing becomes an empty array, so the written value is a single NUL and the
            ' section's entries are replaced by none.
            strings = New String(-1) {}
        Else
            For i = 0 To strings.Length - 1
                ' An empty entry would put two NULs in a row and end the native list early. It is
                ' replaced by a line break so the entries after it are still written.
                If strings(i) Is Nothing OrElse strings(i).Length = 0 Then
                    strings(i) = ControlChars.CrLf
                Else
                    strings(i) = strings(i).Replace(ChrW(0), " ")
                End If
            Next
        End If
        ' Entries are NUL-separated with a trailing NUL, and the marshalled string adds one more,
        ' giving the double NUL that ends the list. For example, {"a=1", "b=2"} becomes
        ' "a=1\0b=2\0".
        value = String.Join(ControlChars.NullChar, strings) & ControlChars.NullChar
        If Not WritePrivateProfileSection(sectionName, value, _fileInfo.FullName) Then
            ' 获取错误代码并将错误号码翻译成一个友好的消息
            Throw New Win32Exception
        End If
    End Sub

    ''' <summary>
    ''' 从 IniFile 中读取一个“Section”及其所包含的数据。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <returns>遵循 Key = Value 格式的一组字符串的数组。</returns>
    Public Function ReadSection(ByVal sectionName As String) As String()
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        Dim buffer As String = New [String](ChrW(0), _bufferIncrement)
        Dim length As Integer = GetPrivateProfileSection( _
            sectionName, buffer, buffer.Length, _fileInfo.FullName)

        ' GetPrivateProfileSection signals a truncated list the same way, with size minus 2.
        While (length = (buffer.Length - 2))
            buffer = New [String](ChrW(0), buffer.Length + _bufferIncrement)
            length = GetPrivateProfileSection(sectionName, buffer, buffer.Length, _fileInfo.FullName)
        End While

        If (length = 0) Then Return New String(-1) {}

        buffer = buffer.Substring(0, length - 1)
        Return buffer.Split(ControlChars.NullChar)
    End Function

    ''' <summary>
    ''' 创建 Section 对象
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <returns>Section 对象</returns>
    ''' <remarks>
    ''' <code lang="VB">
    ''' Dim iniFile As QQ飞车登录器.IniFile = QQ飞车登录器.IniFile.Get("fcgamepath.ini")
    ''' Dim section As QQ飞车登录器.Section = iniFile.GetSection("fstr")
    ''' Dim str As String = section.GetKey("fstr2").ReadString()
    ''' </code>
    ''' </remarks>
    Public Function GetSection(ByVal sectionName As String) As Section
        Return New Section(Me, sectionName)
    End Function
    ''' <summary>
    ''' 获取所有 Section 对象
    ''' </summary>
    ''' <returns>Section 对象数组</returns>
    Public Function GetSections() As Section()
        Dim names As String() = ReadSectionNames()
        ' No section names gives an empty array, never Nothing.
        If names.Length = 0 Then Return New Section(-1) {}

        Dim sections(names.Length - 1) As Section
        Dim i As Integer
        For i = 0 To names.Length - 1
            sections(i) = New Section(Me, names(i))
        Next
        Return sections
    End Function

#End Region

#Region " Methods for Key "

    ''' <summary>
    ''' 从 IniFile 中删除某个“Section”中的“Key”，如果同名的“Section”或“Key”存在多个，则全部删除。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Sub DeleteKey(ByVal sectionName As String, ByVal keyName As String)
        ' Returns quietly when the section is missing, so the delete call runs only against a
        ' section that was found.
        If Not ContainsSection(sectionName) Then Return

        sectionName = sectionName.Replace(ChrW(0), " ").Trim()

        ' Nothing becomes an empty name, because a null key name passed to
        ' WritePrivateProfileString removes the whole section.
        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        ' Nothing as the value deletes the key instead of writing an empty one.
        If Not WritePrivateProfileString(sectionName, keyName, Nothing, _fileInfo.FullName) Then
            ' 获取错误代码并将错误号码翻译成一个友好的消息
            Throw New Win32Exception
        End If
    End Sub

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的所有“Key”的名称。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <returns>“Key”名称的数组。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    Public Function ReadKeyNames(ByVal sectionName As String) As String()
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        Dim buffer As String = New [String](ChrW(0), _bufferIncrement)
        ' Nothing as the key and default makes the call return the section's key names.
        Dim length As Integer = GetPrivateProfileString( _
            sectionName, Nothing, Nothing, buffer, buffer.Length, _fileInfo.FullName)

        ' With a Nothing key name, GetPrivateProfileString lists the key names and signals
        ' truncation with size minus 2.
        While (length = (buffer.Length - 2))
            buffer = New [String](ChrW(0), buffer.Length + _bufferIncrement)
            length = GetPrivateProfileString( _
                sectionName, Nothing, Nothing, buffer, buffer.Length, _fileInfo.FullName)
        End While

        If (length = 0) Then Return New String(-1) {}

        buffer = buffer.Substring(0, length - 1)

        Dim list As New List(Of String)
        Dim name As String
        Dim exists As Boolean
        ' Key names are de-duplicated the same way as section names: the first spelling wins.
        For Each name In buffer.Split(ControlChars.NullChar)
            exists = False
            For Each item As String In list
                If item.Equals(name, StringComparison.CurrentCultureIgnoreCase) Then
                    exists = True
                    Exit For
                End If
            Next
            If Not exists Then
                list.Add(name)
            End If
        Next

        Return list.ToArray()
    End Function

    ''' <summary>
    ''' 获取一个值，此值指示 IniFile 中的某个“Section”是否包含指定名称的“Key”
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>如果包含指定名称的“Key”，则为 true；否则，为 false。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Overloads Function ContainsKey(ByVal sectionName As String, ByVal keyName As String) As Boolean
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        Dim nameKey As String
        ' Key names come back already de-duplicated, so the first case-insensitive match decides.
        For Each nameKey In ReadKeyNames(sectionName)
            If nameKey.Equals(keyName, StringComparison.CurrentCultureIgnoreCase) Then Return True
        Next
        Return False
    End Function

#Region " String "

    ''' <summary>
    ''' 将一个字符串值写入 IniFile 中的某个“Section”下的“Key”，如果同名的“Key”存在，则覆盖之。
    ''' <seealso cref="WriteData"/>写入数组
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="stringValue">“Key”的值</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”的字符串值字节长度不应超过 65,535 个字节。</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    Public Sub WriteString(ByVal sectionName As String, ByVal keyName As String, ByVal stringValue As String)
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If stringValue Is Nothing Then
            stringValue = String.Empty
        Else
            stringValue = stringValue.Replace(ChrW(0), " ").Trim()
            ' The limit counts bytes in the system ANSI code page, not characters, so one
            ' character may count as more than one byte. The value is fully trimmed first, so
            ' leading and trailing spaces are never stored.
            If System.Text.Encoding.Default.GetByteCount(stringValue) > 65535 Then
                Throw New ArgumentOutOfRangeException("stringValue", "Key 的字符串值的长度不应超过 65,535 个字节。")
            End If
        End If

        If Not WritePrivateProfileString(sectionName, keyName, stringValue, _fileInfo.FullName) Then
            ' 获取错误代码并将错误号码翻译成一个友好的消息
            Throw New Win32Exception
        End If
    End Sub

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个字符串。
    ''' <seealso cref="ReadData"/>读取数组
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>“Key”的字符串值，如果指定的“Key”不存在，则返回默认字符串值 String.Empty。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Function ReadString(ByVal sectionName As String, ByVal keyName As String) As String
        Return ReadString(sectionName, keyName, String.Empty)
    End Function

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个字符串。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="defaultString">指定“Key”不存在时，返回的默认字符串值。</param>
    ''' <returns>“Key”的字符串值，如果指定的“Key”不存在，则返回默认字符串值 defaultString。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Function ReadString(ByVal sectionName As String, ByVal keyName As String, ByVal defaultString As String) As String
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If defaultString Is Nothing Then
            defaultString = String.Empty
        Else
            ' Only trailing spaces are removed from the default. Leading ones are kept.
            defaultString = defaultString.Replace(ChrW(0), " ").TrimEnd()
            If defaultString.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("defaultString", _
                    "Key 的默认字符串值的长度不应超过 32,767 个字符。")
            End If
        End If

        Dim buffer As String = New [String](ChrW(0), _bufferIncrement)
        Dim length As Integer = GetPrivateProfileString( _
            sectionName, keyName, defaultString, buffer, buffer.Length, _fileInfo.FullName)

        ' With a key name given, truncation is signalled by size minus 1, unlike the list calls,
        ' which use size minus 2.
        While (length = (buffer.Length - 1))
            buffer = New [String](ChrW(0), buffer.Length + _bufferIncrement)
            length = GetPrivateProfileString( _
                sectionName, keyName, defaultString, buffer, buffer.Length, _fileInfo.FullName)
        End While

        ' On success the count excludes the terminator, so the substring is exactly the value, or
        ' the default when the key is missing.
        Return buffer.Substring(0, length)
    End Function

#End Region

#Region " Data "

    ''' <summary>
    ''' 将一个数组值写入 IniFile 中的某个“Section”下的“Key”，如果同名的“Key”存在，则覆盖之。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="data">“Key”的值</param>
    ''' <remarks>“Key”的值总是按字符串的形式保存在 IniFile 中，不支持直接写数值，故数字需要经转换才能保存
    ''' <seealso cref="WriteString"/>写入字符串
    ''' </remarks>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”的数据值的长度不应超过 32,766 个字节。</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    Public Sub WriteData(ByVal sectionName As String, ByVal keyName As String, ByVal data As Byte())
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        ' A Nothing or empty array writes a zero-size struct, leaving only the checksum.
        If (data Is Nothing) OrElse (data.Length = 0) Then
            ' tmp only gives the ByRef parameter an address. With a size of zero no byte of it is
            ' used.
            Dim tmp As Byte = 0
            If Not WritePrivateProfileStruct(sectionName, keyName, tmp, 0, _fileInfo.FullName) Then
                ' 获取错误代码并将错误号码翻译成一个友好的消息
                Throw New Win32Exception
            End If
            Return
        End If

        ' The limit is checked only for non-empty data, so an empty array always takes the path
        ' above.
        If data.Length > 32766 Then
            Throw New ArgumentOutOfRangeException("data", "Key 的数据值的长度不应超过 32,766 个字节。")
        End If

        ' 如果数组 value 为空，那么指向该数组的第一个元素的句柄 (handle) 为空。
        ' 调用 .NET Framework 安全检查功能，造成异常，故防止异常发生。
        If Not WritePrivateProfileStruct(sectionName, keyName, data(0), data.Length, _fileInfo.FullName) Then
            ' 获取错误代码并将错误号码翻译成一个友好的消息
            Throw New Win32Exception
        End If
    End Sub

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个数组。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>“Key”的数组值，如果指定的“Key”不存在，则返回空数组。</returns>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    Public Function ReadData(ByVal sectionName As String, ByVal keyName As String) As Byte()
        '读出 Key 是否存在，数据是否有效，数据不正确返回长度为 0
        '第二判断是否存在 Key，处理 0 的情况，（就算存储空数组，还会附带一个 0:00），否则异常走不下去
        Dim strValue As String = ReadString(sectionName, keyName, String.Empty)
        ' Hex text always has an even length. An odd length cannot be a stored struct, so error 13
        ' is raised, the code the comment calls invalid data.
        If (strValue.Length Mod 2) <> 0 Then
            Throw New Win32Exception(&HD) ' 数据无效
        End If
        '数据不存在返回空数组 || 空数组也是两个字节，需要判断 Key 是否存在
        If strValue.Length = 0 Then Return New Byte(-1) {}
        ' Two characters are the checksum alone, which is what a zero-size write leaves. For zero
        ' bytes only "00" is accepted. Any other pair is treated as invalid.
        If strValue.Length = 2 Then
            If strValue.Equals("00") Then
                Return New Byte(-1) {}
            Else
                Throw New Win32Exception(&HD)
            End If
        End If
        '排除可能的个的空格
        sectionName = sectionName.Replace(ChrW(0), " ").Trim()
        keyName = keyName.Replace(ChrW(0), " ").Trim()

        ' Struct text holds two hex digits per byte plus a two-digit checksum. Three stored bytes
        ' appear as 8 characters, and (8 - 2) \ 2 gives 3. The buffer is sized to the stored byte
        ' count so the read covers the whole value.
        Dim buffer(0 To ((strValue.Length - 2) \ 2) - 1) As Byte
        If Not GetPrivateProfileStruct(sectionName, keyName, buffer(0), buffer.Length, _fileInfo.FullName) Then
            Throw New Win32Exception
        End If
        Return buffer
    End Function
    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个匹配数据长度的数组。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="matchLength">指定的数组值长度，用于匹配数据！</param>
    ''' <returns>“Key”的数组值，如果指定的数组匹配长度小于实际长度，则返回较小的长度，使用前请确认长度！</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">匹配长度应在 0 到 32,766 之间</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    Public Function ReadData(ByVal sectionName As String, ByVal keyName As String, ByVal matchLength As Integer) As Byte()
        ' 符合 “初始配置文档文件格式”，没有将数据暴露，直接读取使用可能有问题！
        ' 可用于检查是否存储的空数组
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If (matchLength < 0) Or (matchLength > 32766) Then
            Throw New ArgumentOutOfRangeException("matchLength", "Key 的数据匹配长度应在 0 与 32,766 之间。")
        End If

        ' A zero length makes a zero-size call and returns an empty array. A failing call throws
        ' instead of returning.
        If matchLength = 0 Then
            Dim tmp As Byte = 0
            If Not GetPrivateProfileStruct(sectionName, keyName, tmp, 0, _fileInfo.FullName) Then
                ' 获取错误代码并将错误号码翻译成一个友好的消息
                Throw New Win32Exception
            End If
            Return New Byte(-1) {}
        End If
        ' 匹配长度与数组个数是相同的
        Dim buffer(0 To matchLength - 1) As Byte
        ' The buffer has the caller's length, not the stored one, so the caller must know the size
        ' that was written.
        If Not GetPrivateProfileStruct(sectionName, keyName, buffer(0), buffer.Length, _fileInfo.FullName) Then
            ' 获取错误代码并将错误号码翻译成一个友好的消息
            Throw New Win32Exception
        End If
        Return buffer
    End Function

#End Region

#Region " Integer "

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个 32 位有符号整数。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>“Key”的 32 位有符号整数值，如果指定的“Key”不存在，则返回默认的 32 位有符号整数 0。</returns>
    ''' <remarks>指定的“Key”不存在则返回默认的 32 位有符号整数 0。</remarks>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Function ReadInteger(ByVal sectionName As String, ByVal keyName As String) As Integer
        Return ReadInteger(sectionName, keyName, 0)
    End Function

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个 32 位有符号整数。
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="defaultValue">指定“Key”不存在时，返回的默认的 32 位有符号整数。</param>
    ''' <returns>“Key”的 32 位有符号整数值，如果指定的“Key”不存在，则返回默认的 32 位有符号整数 defaultValue。</returns>
    ''' <remarks><seealso cref="WriteString">保存（写入）为字符串可以保存数字，请使用 ReadString 读取，再转换为整数。</seealso></remarks>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Function ReadInteger(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As Integer) As Integer
        If sectionName Is Nothing Then
            sectionName = String.Empty
        Else
            sectionName = sectionName.Replace(ChrW(0), " ").Trim()
            If sectionName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("sectionName", _
                    "Section 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        If keyName Is Nothing Then
            keyName = String.Empty
        Else
            keyName = keyName.Replace(ChrW(0), " ").Trim()
            If keyName.Length > 32767 Then
                Throw New ArgumentOutOfRangeException("keyName", _
                    "Key 的名称的长度不应超过 32,767 个字符。")
            End If
        End If

        ' Returns defaultValue when the key is missing. No separate text check is done here.
        Return GetPrivateProfileInt(sectionName, keyName, defaultValue, _fileInfo.FullName)
    End Function

#End Region

    ''' <summary>
    ''' 创建 Key 对象
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>Key 对象</returns>
    ''' <remarks>
    ''' <code lang="VB">
    ''' Dim iniFile As QQ飞车登录器.IniFile = QQ飞车登录器.IniFile.Get("fcgamepath.ini")
    ''' Dim key As QQ飞车登录器.Key = iniFile.GetKey("fstr", "fstr2")
    ''' Dim str As String = key.ReadString()
    ''' </code>
    ''' </remarks>
    Public Function GetKey(ByVal sectionName As String, ByVal keyName As String) As Key
        Return New Key(Me, sectionName, keyName)
    End Function
    ''' <summary>
    ''' 遍历 Section 下的所有 Key，并创建 Key 对象
    ''' </summary>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <returns>Key 对象数组</returns>
    Public Function GetKeys(ByVal sectionName As String) As Key()
        Dim names() As String = ReadKeyNames(sectionName)
        ' No key names gives an empty array, never Nothing.
        If names.Length = 0 Then Return New Key(-1) {}

        Dim keys(names.Length - 1) As Key
        Dim i As Integer
        For i = 0 To names.Length - 1
            ' Each Key gets the section name as the caller passed it, not the trimmed form used
            ' for reading.
            keys(i) = New Key(Me, sectionName, names(i))
        Next
        Return keys
    End Function

#End Region

#Region " Methods Override from Object "

    ''' <summary>
    ''' 确定指定的 IniFile 实例是否与当前的 IniFile 实例相同。
    ''' </summary>
    ''' <param name="other">要与当前的 IniFile 实例比较的 IniFile 实例。</param>
    ''' <returns>如果该实例与当前的 IniFile 实例匹配，则为 true；否则，为 false。</returns>
    Public Overloads Function Equals(ByVal other As IniFile) As Boolean
        ' Nothing never equals an instance.
        If other Is Nothing Then Return False
        ' ini文件1.ini 和 ini文件2.ini 不相等！
        Return other.FileName.Equals(_fileInfo.FullName, StringComparison.CurrentCultureIgnoreCase)
    End Function

    ''' <summary>
    ''' 返回表示当前 IniFile 的字符串。
    ''' </summary>
    ''' <returns>INI 格式的字符串。</returns>
    Public Overrides Function ToString() As String
        Dim iniString As String = [String].Empty

        Dim name, nameKey As String
        For Each name In ReadSectionNames()
            ' The text is rebuilt through the profile functions, so each section or key name
            ' appears once and every value is read fresh.
            iniString += "[" + name + "]" + ControlChars.CrLf

            For Each nameKey In ReadKeyNames(name)
                iniString += (nameKey + "=" + ReadString(name, nameKey, [String].Empty) + ControlChars.CrLf)
            Next

            iniString += ControlChars.CrLf
        Next

        ' Only the blank line after the last section is removed. Inner separators stay.
        Return iniString.TrimEnd(ControlChars.Lf, ControlChars.Cr)
    End Function

#End Region

#Region " Methods Shared "

#Region " Only Create Object "

    ''' <summary>
    ''' 获取 INI 文件的 IniFile 对象
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <returns>IniFile 实例。</returns>
    ''' <remarks>仅生成 Ini 单个调用方便。
    ''' <example>
    ''' <code lang="VB">
    ''' Dim str2 As String = QQ飞车登录器.IniFile.Get("fcgamepath.ini").ReadString("fstr", "fstr2")
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Shared Function [Get](ByVal fileName As String) As IniFile
        ' Each static helper builds a fresh instance with the largest increment, so no state is
        ' shared between calls.
        Return [Get](fileName, 32767) ' (64kb(65535) - 1) / sizeof(Char)
    End Function
    ''' <summary>
    ''' 获取 INI 文件的 IniFile 对象
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="bufferIncrement">在读写 INI 文件时用于增加缓冲区的大小，单位是字符。</param>
    ''' <returns>IniFile 实例。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">缓冲区增加值应在 256 ~ 32,767 之间</exception>
    Public Shared Function [Get](ByVal fileName As String, ByVal bufferIncrement As Integer) As IniFile
        Dim ini As IniFile = New IniFile(fileName, bufferIncrement)
        Return ini
    End Function

#End Region

#Region " Create On Not Exists "

    ''' <summary>
    ''' 创建文件，如果文件已存在，则不会清空文件
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <returns>IniFile 实例。</returns>
    Public Shared Function Create(ByVal fileName As String) As IniFile
        Return Create(fileName, 32767, False) ' (64kb(65535) - 1) / sizeof(Char)
    End Function
    ''' <summary>
    ''' 创建文件，如果文件已存在，则不会清空文件
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="bufferIncrement">在读写 INI 文件时用于增加缓冲区的大小，单位是字符。</param>
    ''' <returns>IniFile 实例。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">缓冲区增加值应在 256 ~ 32,767 之间</exception>
    Public Shared Function Create(ByVal fileName As String, ByVal bufferIncrement As Integer) As IniFile
        Return Create(fileName, bufferIncrement, False)
    End Function
    ''' <summary>
    ''' 创建文件
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="truncate">指定是否清空已经存在的文件。</param>
    ''' <returns>IniFile 实例。</returns>
    Public Shared Function Create(ByVal fileName As String, ByVal truncate As Boolean) As IniFile
        Return Create(fileName, 32767, truncate) ' (64kb(65535) - 1) / sizeof(Char)
    End Function
    ''' <summary>
    ''' 创建文件
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="bufferIncrement">在读写 INI 文件时用于增加缓冲区的大小，单位是字符。</param>
    ''' <param name="truncate">指定是否清空已经存在的文件。</param>
    ''' <returns>IniFile 实例。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">缓冲区增加值应在 256 ~ 32,767 之间</exception>
    Public Shared Function Create(ByVal fileName As String, ByVal bufferIncrement As Integer, ByVal truncate As Boolean) As IniFile
        Dim ini As IniFile = New IniFile(fileName, bufferIncrement)
        ' The instance Create runs before return, so the file exists on return unless creation
        ' threw.
        ini.Create(truncate)
        Return ini
    End Function

#End Region

#Region " Only ForWriteString/ Data "

    ''' <summary>
    ''' 将一个字符串值或数组值写入 IniFile 中的某个“Section”下的“Key”，如果同名的“Key”存在，则覆盖之。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="stringValue">“Key”的字符串值。</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”的字符串值字节长度不应超过 65,535 个字节。</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    ''' <remarks><seealso cref="Get">写入多个数据请使用 Get 方法。</seealso></remarks>
    Public Shared Sub ForWriteString(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String, ByVal stringValue As String)
        ' The write goes through WriteString, so the same trimming and limits apply.
        Dim ini As IniFile = New IniFile(fileName, 32767)
        ini.WriteString(sectionName, keyName, stringValue)
    End Sub
    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个字符串。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>“Key”的字符串值，如果指定的“Key”不存在，则返回默认字符串值 String.Empty。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <remarks><seealso cref="Get">读取多个数据请使用 Get 方法。</seealso></remarks>
    Public Shared Function ForReadString(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String) As String
        Return ForReadString(fileName, sectionName, keyName, String.Empty)
    End Function
    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个字符串。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="defaultString">指定“Key”不存在时，返回的默认字符串值。</param>
    ''' <returns>“Key”的字符串值，如果指定的“Key”不存在，则返回默认字符串值 defaultString。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <remarks><seealso cref="Get">读取多个数据请使用 Get 方法。</seealso></remarks>
    Public Shared Function ForReadString(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String, _
        ByVal defaultString As String) As String
        Dim ini As New IniFile(fileName, 32767)
        Return ini.ReadString(sectionName, keyName, defaultString)
    End Function

    ''' <summary>
    ''' 将一个数组值写入 IniFile 中的某个“Section”下的“Key”，如果同名的“Key”存在，则覆盖之。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="data">“Key”的数组值。</param>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”的数据值的长度不应超过 32,766 个字节。</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    ''' <remarks><seealso cref="Get">写入多个数据请使用 Get 方法。</seealso></remarks>
    Public Shared Sub ForWriteData(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String, _
        ByVal data As Byte())
        Dim ini As New IniFile(fileName, 32767)
        ini.WriteData(sectionName, keyName, data)
    End Sub
    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个数组。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>“Key”的数组值，如果指定的“Key”不存在，则返回空数组。</returns>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    ''' <remarks><seealso cref="Get">读取多个数据请使用 Get 方法。</seealso></remarks>
    Public Shared Function ForReadData(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String) As Byte()
        Dim ini As New IniFile(fileName, 32767)
        Return ini.ReadData(sectionName, keyName)
    End Function
    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个匹配数据长度的数组。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="matchLength">指定的数组值长度，用于匹配数据！</param>
    ''' <returns>“Key”的数组值，如果指定的数组匹配长度小于实际长度，则返回较小的长度，使用前请确认长度！</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">匹配长度应在 0 到 32,766 之间</exception>
    ''' <exception cref="System.ComponentModel.Win32Exception">发生其他错误，Win32Exception有其自己的值信息。</exception>
    ''' <remarks><seealso cref="Get">读取多个数据请使用 Get 方法。</seealso></remarks>
    Public Shared Function ForReadData(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String, _
        ByVal matchLength As Integer) As Byte()
        Dim ini As New IniFile(fileName, 32767)
        Return ini.ReadData(sectionName, keyName, matchLength)
    End Function

#End Region

#Region " Only Read Integer "

    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个 32 位有符号整数。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <returns>“Key”的 32 位有符号整数值，如果指定的“Key”不存在，则返回默认的 32 位有符号整数 0。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Shared Function ForReadInteger(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String) As Integer
        Return ForReadInteger(fileName, sectionName, keyName, 0)
    End Function
    ''' <summary>
    ''' 从 IniFile 中读取某个“Section”下的“Key”的值，转换为一个 32 位有符号整数。
    ''' </summary>
    ''' <param name="fileName">INI 文件名。</param>
    ''' <param name="sectionName">“Section”名称，不区分大小写。</param>
    ''' <param name="keyName">“Key”名称，不区分大小写。</param>
    ''' <param name="defaultValue">指定“Key”不存在时，返回的默认的 32 位有符号整数。</param>
    ''' <returns>“Key”的 32 位有符号整数值，如果指定的“Key”不存在，则返回默认的 32 位有符号整数 defaultValue。</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Section”名称不应超过 32,767 个字符。</exception>
    ''' <exception cref="System.ArgumentOutOfRangeException">“Key”名称不应超过 32,767 个字符。</exception>
    Public Shared Function ForReadInteger(ByVal fileName As String, ByVal sectionName As String, ByVal keyName As String, _
        ByVal defaultValue As Integer) As Integer
        Dim ini As New IniFile(fileName, 32767)
        Return ini.ReadInteger(sectionName, keyName, defaultValue)
    End Function

#End Region

#End Region

End Class
