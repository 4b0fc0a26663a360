''' <summary>
''' 表示封装多个流的存储区。 
''' </summary>
''' <remarks>
'''    <para>
'''    存储区(Storage)包含多个数据项, 每个数据项由唯一的名字标识。 数据成员可以写入到存储区或
'''    从存储区读取。
'''  </para>
''' </remarks>
Class StorageStream
    Implements IDisposable
    ''' <summary>
    ''' 创建新存储实例。
    ''' </summary>
    ''' <param name="stream">基础流。</param>

    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="stream"/>为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="stream"/>不支持读取和查找时引发。
    ''' </exception>
    ''' <remarks>
    ''' 创建两个存储实例使用相同基础流是不安全的，因为存储在进行所有读/写操作时不同步，
    ''' 并仅在使用过程中避免它们之间的重叠操作。可以拒绝指定的基础流可能用于其他存储的
    ''' 方法支持，在测试项的存在和流类型使用一个字典的方式.
    ''' </remarks>
    Public Sub New(ByVal stream As System.IO.Stream)
        ' Delegates with leaveOpen False, so disposing the storage also closes the stream. It
        ' passes a Nothing comparer, so the name dictionary uses the default equality comparer for
        ' String.
        Me.New(stream, False, Nothing)
    End Sub
    ''' <summary>
    ''' 创建新的存储实例。
    ''' </summary>
    ''' <param name="stream">基础流。</param>
    ''' <param name="leaveOpen">该值为True时，释放存储区后，可以保留流<paramref name="stream"/>处于打开状态；
    ''' 该值为False时，存储区的释放导致流<paramref name="stream"/>的关闭。 
    ''' </param>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="stream"/>为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="stream"/>不支持读取和查找时引发。
    ''' </exception>
    ''' <remarks>
    ''' 创建两个存储实例使用相同基础流是不安全的，因为存储在进行所有读/写操作时不同步，
    ''' 并仅在使用过程中避免它们之间的重叠操作。可以拒绝指定的基础流可能用于其他存储的
    ''' 方法支持，在测试项的存在和流类型使用一个字典的方式。
    ''' </remarks>
    Public Sub New(ByVal stream As System.IO.Stream,
                   ByVal leaveOpen As Boolean)
        ' Passes a Nothing comparer, so names are matched with the dictionary's default string
        ' comparer.
        Me.New(stream,
               leaveOpen,
               Nothing)
    End Sub
    ''' <summary>
    ''' 创建新存储实例。
    ''' </summary>
    ''' <param name="stream">基础流。</param>
    ''' <param name="comparer">为存储区的组件名称执行字符串比较时使用的<see cref="System.Collections.Generic.IEqualityComparer(Of String)" />。</param>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="stream"/>为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="stream"/>不支持读取和查找时引发。
    ''' </exception>
    ''' <remarks>
    ''' 创建两个存储实例使用相同基础流是不安全的，因为存储在进行所有读/写操作时不同步，
    ''' 并仅在使用过程中避免它们之间的重叠操作。可以拒绝指定的基础流可能用于其他存储的
    ''' 方法支持，在测试项的存在和流类型使用一个字典的方式。
    ''' </remarks>
    Public Sub New(ByVal stream As System.IO.Stream,
                   ByVal comparer As System.Collections.Generic.IEqualityComparer(Of String))
        ' Uses leaveOpen False, so disposing the storage also closes the stream.
        Me.New(stream,
               False,
               comparer)
    End Sub
    ''' <summary>
    ''' 创建新的存储实例。
    ''' </summary>
    ''' <param name="stream">基础流。</param>
    ''' <param name="leaveOpen">该值为True时，释放存储区后，可以保留流<paramref name="stream"/>处于打开状态；
    ''' 该值为False时，存储区的释放导致流<paramref name="stream"/>的关闭。 
    ''' </param>
    ''' <param name="comparer">为存储区的组件名称执行字符串比较时使用的<see cref="System.Collections.Generic.IEqualityComparer(Of String)" />。</param>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="stream"/>为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="stream"/>不支持读取和查找时引发。
    ''' </exception>
    ''' <remarks>
    ''' 创建两个存储实例使用相同基础流是不安全的，因为存储在进行所有读/写操作时不同步，
    ''' 并仅在使用过程中避免它们之间的重叠操作。可以拒绝指定的基础流可能用于其他存储的
    ''' 方法支持，在测试项的存在和流类型使用一个字典的方式。
    ''' </remarks>
    Public Sub New(ByVal stream As System.IO.Stream,
                   ByVal leaveOpen As Boolean,
                   ByVal comparer As System.Collections.Generic.IEqualityComparer(Of String))
        ' Only readability and seekability are required here. A read-only stream is accepted, but
        ' Remove and both Write overloads later throw InvalidOperationException on it.
        If stream Is Nothing Then Throw New ArgumentNullException("stream")
        If Not stream.CanRead Then Throw New ArgumentException("流不支持读取。", "stream")
        If Not stream.CanSeek Then Throw New ArgumentException("流不支持查找。", "stream")

        ' The scan walks the records one after another from the stream's current position, not
        ' from offset zero. Example: a live record at 0 with a 3-byte name and 10 data bytes ends
        ' at 0+11+3+10 = 24. A removed record at 24 with a 2-byte name and 5 data bytes ends at
        ' 42. With a stream length of 42 the loop then stops, and 42 becomes the append position.
        Dim length As Long, pos As Long, items As Dictionary(Of String, StorageItem), removedItems As List(Of StorageItem)

        length = stream.Length
        pos = stream.Position
        ' When comparer is Nothing, Dictionary falls back to the default comparer for String.
        items = New Dictionary(Of String, StorageItem)(comparer)
        removedItems = New List(Of StorageItem)
        Do While pos < length
            Dim buff() As Byte, item As StorageItem
            ' Each record starts with an 11-byte header: a flag byte, a 2-byte name length and an
            ' 8-byte data length. The StorageItem constructor parses it.
            buff = New Byte(0 To 10) {}
            ' Fewer than 11 bytes left means a trailing fragment. The scan stops in front of it,
            ' and the next appended record is written from that offset.
            If stream.Read(buff, 0, buff.Length) <> buff.Length Then Exit Do
            item = New StorageItem(buff, pos)
            ' A negative data length, or a record that would run past the stream's end, ends the
            ' scan. pos still holds this record's start, so that offset becomes the append
            ' position.
            If (item.DataLength < 0) OrElse (item.EndPosition > length) Then Exit Do
            ' Removed records are kept only so their space can be reused. Their names are never
            ' read, so they take no part in name lookups.
            If item.IsRemoved Then
                removedItems.Add(item)
            Else
                ' NameLength can be 0. That gives an empty array, which decodes to the
                ' empty-string name.
                buff = New Byte(0 To item.NameLength - 1) {}
                stream.Read(buff, 0, item.NameLength)
                Try
                    ' Names are decoded as UTF-8, as Write encodes them. A second live record
                    ' whose name the comparer treats as equal makes Add throw. The scan stops
                    ' there, so that record and everything after it are left out.
                    items.Add(System.Text.Encoding.UTF8.GetString(buff), item)
                Catch ex As ArgumentException
                    Exit Do
                End Try
            End If
            pos = item.EndPosition
            ' Reading the name left the position at DataPosition; for a removed record it is just
            ' after the header. The explicit seek jumps over the data to the next header.
            stream.Seek(pos, System.IO.SeekOrigin.Begin)
        Loop
        ' The buffer size starts at 4096 and can be changed through BufferSize. All fields are
        ' assigned only after the scan completes.
        _bufferSize = 4096
        _leaveOpen = leaveOpen
        _stream = stream
        ' The offset where the scan stopped is where Write appends new records.
        _endPosition = pos
        _items = items
        _removedItems = removedItems
    End Sub
    ''' <summary>
    ''' 关闭存储区并释放资源。
    ''' </summary>
    ''' <remarks>
    '''    <para>
    '''	  <see cref="Close()"/> 是<see cref="Dispose()"/> 的简单别名。 
    '''  </para>
    ''' </remarks>
    Public Overridable Sub Close()
        ' Dispose(True) does the release. A second call finds _disposed already set and does
        ' nothing.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' 关闭存储区并释放资源。
    ''' </summary>
    ''' <remarks>
    '''    <para>
    '''	  该方法调用<see cref="Close()"/>方法。
    '''  </para>
    ''' </remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
    ''' <summary>
    ''' 关闭存储区并释放资源。
    ''' </summary>
    ''' <param name="disposing">True - 同时释放托管资源和非托管资源; 
    ''' False - 仅释放非托管资源。</param>
    ''' <remarks>
    '''    <para>
    '''   调用<see cref="Close()"/>方法或<see cref="Dispose()"/>方法执行的自定义清理操作
    '''    可以放在这里。
    '''  </para>
    ''' </remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the disposing path releases anything. A call with False leaves every field
        ' unchanged, including _disposed, so the instance stays usable. After release, BaseStream
        ' returns Nothing, and the members that check _disposed throw ObjectDisposedException.
        If Not _disposed Then
            If disposing Then
                ' With leaveOpen True the caller keeps ownership of the stream and must close it.
                If Not _leaveOpen Then _stream.Close()
                _stream = Nothing
                _items = Nothing
                _removedItems = Nothing
                _endPosition = 0
                _bufferSize = 0
                _disposed = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' 将所有数据项复制到另一个流。
    ''' </summary>
    ''' <param name="outputStream">输出流。</param>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="outputStream"/>为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="outputStream"/>不支持写入时引发。
    ''' </exception>
    Public Overridable Sub CopyTo(ByVal outputStream As System.IO.Stream)
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If outputStream Is Nothing Then Throw New ArgumentNullException("outputStream")
        If Not outputStream.CanWrite Then Throw New ArgumentException("流不支持写入。", "outputStream")

        Dim buffer() As Byte, byteCount As Long, item As StorageItem, blockSize As Integer

        ' Each live record is copied whole (header, name and data, from StartPosition to
        ' EndPosition) in the dictionary's enumeration order. Removed records are skipped, so the
        ' output has the same record layout with no freed space. Example: a 3-byte name and 5000
        ' data bytes give 11+3+5000 = 5014 bytes, copied as 4096 then 918 with the default buffer.
        buffer = New Byte(0 To _bufferSize - 1) {}
        For Each item In _items.Values
            ' blockSize is reset for every record, because the last block of the previous record
            ' may have shrunk it.
            blockSize = buffer.Length
            byteCount = item.EndPosition - item.StartPosition
            _stream.Seek(item.StartPosition, System.IO.SeekOrigin.Begin)
            Do While byteCount > 0
                If byteCount < blockSize Then
                    blockSize = CInt(byteCount)
                End If
                _stream.Read(buffer, 0, blockSize)
                outputStream.Write(buffer, 0, blockSize)
                byteCount -= blockSize
            Loop
        Next
    End Sub
    ''' <summary>
    ''' 删除指定的存储区。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。如果为空，
    ''' 则默认为 empty string ("")。</param>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="name"/>是无效的或指定的存储区不存在时引发。
    ''' </exception>
    ''' <exception cref="InvalidOperationException">
    ''' 当<see cref="BaseStream"/> 属性指定的基础流不支持写入时引发。
    ''' </exception>
    Public Overridable Sub Remove(ByVal name As String)
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        Dim item As StorageItem
        item = Nothing
        ' The lookup runs before the writability check, so an unknown name raises
        ' ArgumentException even when the stream is read-only.
        If Not _items.TryGetValue(name, item) Then Throw New ArgumentException("未找到指定名称的数据项。", "name")
        If Not _stream.CanWrite Then Throw New InvalidOperationException("基础流不支持该操作。")
        ' 将一个删除标记写入相应的数据项
        _stream.Seek(item.StartPosition, System.IO.SeekOrigin.Begin)
        ' Only the flag byte at the record's start changes; the name and data stay on disk. A
        ' later Write can take this space when its name plus data has exactly the same total size.
        _stream.WriteByte(1)
        _stream.Flush()
        ' The same StorageItem value moves to the removed list, so Count drops by one and
        ' RemovedCount grows by one.
        _items.Remove(name)
        _removedItems.Add(item)
    End Sub
    ''' <summary>
    ''' 写入存储区。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。如果为空，
    ''' 则默认为 empty string("")。</param>
    ''' <param name="inputStream">包含数据输入流。</param>
    ''' <remarks>
    ''' 该方法循环在当前存储区名称一样被提供，将创建一个新的存储区;
    ''' 否则，以前写入到一个组件。
    ''' </remarks>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="name"/>是无效的时或
    ''' 当<paramref name="inputStream"/>不支持读取和查找时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="inputStream"/> 为空时，引发此异常。
    ''' </exception>
    ''' <exception cref="InvalidOperationException">
    ''' 当<see cref="BaseStream"/> 属性指定的基础流不支持写入时引发。
    ''' </exception>
    Public Overridable Sub Write(ByVal name As String,
                                   ByVal inputStream As System.IO.Stream)
        ' Stores everything from inputStream's current position to its end under the given name,
        ' replacing a live record of that name if there is one. The content goes into the first
        ' removed record whose name-plus-data size matches exactly; if none matches, it goes onto
        ' the end of the storage.
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        Dim buffer() As Byte, nameLen As Integer, index As Integer, removeCount As Integer, blockSize As Integer, dataLen As Long, newItem As StorageItem, removedItem As StorageItem, nameBytes() As Byte
        nameBytes = System.Text.Encoding.UTF8.GetBytes(name)
        nameLen = nameBytes.Length
        ' The header keeps the name length in two bytes, so the UTF-8 byte count is capped at
        ' 65535, not the character count. Example: 30000 characters of three bytes each make 90000
        ' bytes and are rejected.
        If nameLen > 65535 Then Throw New ArgumentException("指定的数据项名称过长。", "name")
        If inputStream Is Nothing Then Throw New ArgumentNullException("inputStream")
        If Not inputStream.CanRead Then Throw New ArgumentException("流不支持读取。", "inputStream")
        If Not inputStream.CanSeek Then Throw New ArgumentException("流不支持查找。", "inputStream")
        ' This check comes after the argument checks, so argument errors are reported first even
        ' on a read-only storage.
        If Not _stream.CanWrite Then Throw New InvalidOperationException("基础流不支持该操作。")

        ' The count is taken once before the search. In this branch list entries are only
        ' overwritten during the search, never added.
        removeCount = _removedItems.Count
        ' Example: an input of length 5000 positioned at 1000 gives 4000 bytes to store.
        dataLen = inputStream.Length - inputStream.Position

        ' removedItem here is the live record being replaced. It is retired only after the new
        ' content has been fully written.
        If _items.TryGetValue(name, removedItem) Then
            ' First fit: the removed list is scanned in order, and the first record whose CanReuse
            ' returns True is taken.
            While index < removeCount
                ' 原来的数据项既可以重新使用，也可以改名
                newItem = _removedItems(index)
                ' An exact size match keeps EndPosition unchanged, so the following record stays
                ' where it is. Example: a removed record with a 4-byte name and 96 data bytes can
                ' take a 10-byte name with 90 data bytes (both total 100), but not 91 data bytes.
                If newItem.CanReuse(nameLen, dataLen) Then
                    ' 该数据项可以重用
                    newItem.NameLength = nameLen
                    ' newItem is a copy of the list entry, because StorageItem is a structure.
                    ' Changing it leaves the list untouched until the slot is overwritten below.
                    newItem.DataLength = dataLen
                    ' 更新数据项的名称
                    If nameLen > 0 Then
                        _stream.Seek(newItem.NamePosition, System.IO.SeekOrigin.Begin)
                        _stream.Write(nameBytes, 0, nameLen)
                    End If
                    ' 更新数据项的数据
                    If dataLen > 0 Then
                        ' Data goes in blocks of up to _bufferSize bytes, and the last block
                        ' shrinks to the remainder. Example: 10000 bytes are written as 4096, 4096
                        ' and 1808.
                        blockSize = _bufferSize
                        buffer = New Byte(0 To blockSize - 1) {}
                        _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                        Do While dataLen > 0
                            If dataLen < blockSize Then blockSize = CInt(dataLen)
                            inputStream.Read(buffer, 0, blockSize)
                            _stream.Write(buffer, 0, blockSize)
                            dataLen -= blockSize
                        Loop
                    End If
                    ' 在重新命名的数据项中写入新的结构
                    _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
                    ' The header is rewritten last, with the flag cleared and the new lengths. The
                    ' record therefore reads as live only once its name and data are in place.
                    _stream.Write(newItem.GetStruct(False), 0, 11)
                    ' 写入一个删除标记在原项
                    _stream.Seek(removedItem.StartPosition, System.IO.SeekOrigin.Begin)
                    ' Only after that is the old record's flag set, and the dictionary entry
                    ' switched to the reused record.
                    _stream.WriteByte(1)
                    _stream.Flush()
                    _items(name) = newItem
                    ' The retired record takes over the reused record's slot, so RemovedCount
                    ' stays the same.
                    _removedItems(index) = removedItem
                    Return
                End If
                index += 1
            End While
            ' No removed record fits, so a fresh record is built at the current append position.
            newItem = New StorageItem(_endPosition)
            newItem.NameLength = nameLen
            newItem.DataLength = dataLen
            ' 写入数据项
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            ' The header is first written with the removed flag set. A write cut short therefore
            ' leaves a record that a later scan treats as removed, or as the end of the storage if
            ' it is truncated.
            _stream.Write(newItem.GetStruct(True), 0, 11)
            If nameLen > 0 Then _stream.Write(nameBytes, 0, nameLen)
            If dataLen > 0 Then
                blockSize = _bufferSize
                buffer = New Byte(0 To blockSize - 1) {}
                _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                Do While dataLen > 0
                    If dataLen < blockSize Then blockSize = CInt(dataLen)
                    inputStream.Read(buffer, 0, blockSize)
                    _stream.Write(buffer, 0, blockSize)
                    dataLen -= blockSize
                Loop
            End If
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            ' Clearing this single flag byte, after the name and data are written, is what makes
            ' the appended record live.
            _stream.WriteByte(0)
            _stream.Seek(removedItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.WriteByte(1)
            _stream.Flush()
            _items(name) = newItem
            ' The replaced record joins the removed list for later reuse, and the append position
            ' moves past the new record.
            _removedItems.Add(removedItem)
            _endPosition = newItem.EndPosition
        Else
            ' Here the name is new: the search is the same first-fit search, but no existing
            ' record is retired.
            While index < removeCount
                ' 可以在下面使用一个数据项
                newItem = _removedItems(index)
                If newItem.CanReuse(nameLen, dataLen) Then
                    ' 这个项目可以重用
                    newItem.NameLength = nameLen
                    newItem.DataLength = dataLen
                    ' 更新数据项的名称
                    If nameLen > 0 Then
                        _stream.Seek(newItem.NamePosition, System.IO.SeekOrigin.Begin)
                        _stream.Write(nameBytes, 0, nameLen)
                    End If
                    ' 更新数据项的数据
                    If dataLen > 0 Then
                        blockSize = _bufferSize
                        buffer = New Byte(0 To blockSize - 1) {}
                        _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                        Do While dataLen > 0
                            If dataLen < blockSize Then blockSize = CInt(dataLen)
                            inputStream.Read(buffer, 0, blockSize)
                            _stream.Write(buffer, 0, blockSize)
                            dataLen -= blockSize
                        Loop
                    End If
                    ' 写入新的结构数据项重命名
                    _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
                    _stream.Write(newItem.GetStruct(False), 0, 11)
                    _stream.Flush()
                    _items.Add(name, newItem)
                    ' The reused record leaves the removed list and nothing takes its place, so
                    ' RemovedCount drops by one.
                    _removedItems.RemoveAt(index)
                    Return
                End If
                index += 1
            End While
            newItem = New StorageItem(_endPosition)
            newItem.NameLength = nameLen
            newItem.DataLength = dataLen
            ' 写入数据项
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.Write(newItem.GetStruct(True), 0, 11)
            If nameLen > 0 Then _stream.Write(nameBytes, 0, nameLen)
            If dataLen > 0 Then
                blockSize = _bufferSize
                buffer = New Byte(0 To blockSize - 1) {}
                _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                Do While dataLen > 0
                    If dataLen < blockSize Then blockSize = CInt(dataLen)
                    inputStream.Read(buffer, 0, blockSize)
                    _stream.Write(buffer, 0, blockSize)
                    dataLen -= blockSize
                Loop
            End If
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.WriteByte(0)
            _stream.Flush()
            _items.Add(name, newItem)
            ' Appending is the only path that moves _endPosition. Reusing removed space never
            ' grows the storage.
            _endPosition = newItem.EndPosition
        End If
    End Sub
    ''' <summary>
    ''' 写入存储区
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。如果为空，
    ''' 则默认为 empty string("")。</param>
    ''' <param name="inputStream">包含数据输入流。</param>
    ''' <param name="count">要复制到存储区的字节数。可以为0。</param>
    ''' <remarks>
    ''' 该方法循环在当前存储区名称一样被提供，将创建一个新的存储区; 	 
    ''' 否则，以前写入到一个组件。
    ''' </remarks>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    Public Overridable Sub Write(ByVal name As String,
                                   ByVal inputStream As System.IO.Stream,
                                   ByVal count As Long)
        ' Follows the same flow as the two-argument Write. The difference is that exactly count
        ' bytes are taken from inputStream's current position, and the rest of the input is left
        ' unread.
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        Dim buffer() As Byte, nameLen As Integer, index As Integer, removeCount As Integer, blockSize As Integer, newItem As StorageItem, removedItem As StorageItem, nameBytes() As Byte
        nameBytes = System.Text.Encoding.UTF8.GetBytes(name)
        nameLen = nameBytes.Length
        If nameLen > 65535 Then Throw New ArgumentException("指定的数据项名称过长。", "name")
        If inputStream Is Nothing Then Throw New ArgumentNullException("inputStream")
        If Not inputStream.CanRead Then Throw New ArgumentException("流不支持读取。", "inputStream")
        If Not inputStream.CanSeek Then Throw New ArgumentException("流不支持查找。", "inputStream")
        If count < 0 Then Throw New ArgumentOutOfRangeException("count", "要求正数。")
        ' Example: with input length 1000 and position 200, count up to 800 is accepted and 801 is
        ' rejected. A count of 0 stores a record that has a name and no data.
        If inputStream.Length - inputStream.Position < count Then Throw New ArgumentOutOfRangeException("count", "从输入流读取的字节数超出输入流的长度。")
        If Not _stream.CanWrite Then Throw New InvalidOperationException("基础流不支持该操作。")

        removeCount = _removedItems.Count

        If _items.TryGetValue(name, removedItem) Then
            While index < removeCount
                ' 原来的数据项既可以重新使用，也可以改名
                newItem = _removedItems(index)
                ' Reuse is judged against count, the size that will be stored, not against the
                ' input's remaining length.
                If newItem.CanReuse(nameLen, count) Then
                    ' 该数据项可以重用
                    newItem.NameLength = nameLen
                    newItem.DataLength = count

                    ' 更新数据项的名称
                    If nameLen > 0 Then
                        _stream.Seek(newItem.NamePosition, System.IO.SeekOrigin.Begin)
                        _stream.Write(nameBytes, 0, nameLen)
                    End If
                    ' 更新数据项的数据
                    If count > 0 Then
                        blockSize = _bufferSize
                        buffer = New Byte(0 To blockSize - 1) {}
                        _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                        Do While count > 0
                            If count < blockSize Then blockSize = CInt(count)
                            inputStream.Read(buffer, 0, blockSize)
                            _stream.Write(buffer, 0, blockSize)
                            count -= blockSize
                        Loop
                    End If
                    ' 在重新命名的数据项中写入新的结构
                    _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
                    ' As in the other overload, the header goes last with the flag cleared, and
                    ' only then is the old record flagged removed.
                    _stream.Write(newItem.GetStruct(False), 0, 11)
                    ' 写入一个删除标记在原项
                    _stream.Seek(removedItem.StartPosition, System.IO.SeekOrigin.Begin)
                    _stream.WriteByte(1)
                    _stream.Flush()
                    _items(name) = newItem
                    _removedItems(index) = removedItem
                    Return
                End If
                index += 1
            End While
            newItem = New StorageItem(_endPosition)
            newItem.NameLength = nameLen
            newItem.DataLength = count
            ' 写入数据项
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            ' Written with the removed flag set, then cleared further down once the name and data
            ' are complete.
            _stream.Write(newItem.GetStruct(True), 0, 11)
            If nameLen > 0 Then _stream.Write(nameBytes, 0, nameLen)
            If count > 0 Then
                blockSize = _bufferSize
                buffer = New Byte(0 To blockSize - 1) {}
                _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                Do While count > 0
                    If count < blockSize Then blockSize = CInt(count)
                    inputStream.Read(buffer, 0, blockSize)
                    _stream.Write(buffer, 0, blockSize)
                    count -= blockSize
                Loop
            End If
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.WriteByte(0)
            _stream.Seek(removedItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.WriteByte(1)
            _stream.Flush()
            _items(name) = newItem
            _removedItems.Add(removedItem)
            _endPosition = newItem.EndPosition
        Else
            While index < removeCount
                ' 可以在下面使用一个数据项
                newItem = _removedItems(index)
                If newItem.CanReuse(nameLen, count) Then
                    ' 该数据项可以重用
                    newItem.NameLength = nameLen
                    newItem.DataLength = count
                    ' 更新数据项的名称
                    If nameLen > 0 Then
                        _stream.Seek(newItem.NamePosition, System.IO.SeekOrigin.Begin)
                        _stream.Write(nameBytes, 0, nameLen)
                    End If
                    ' 更新数据项的数据
                    If count > 0 Then
                        blockSize = _bufferSize
                        buffer = New Byte(0 To blockSize - 1) {}
                        _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                        Do While count > 0
                            If count < blockSize Then blockSize = CInt(count)
                            inputStream.Read(buffer, 0, blockSize)
                            _stream.Write(buffer, 0, blockSize)
                            count -= blockSize
                        Loop
                    End If
                    ' 写入新的结构数据项重命名
                    _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
                    _stream.Write(newItem.GetStruct(False), 0, 11)
                    _stream.Flush()
                    _items.Add(name, newItem)
                    ' No record is retired for a new name, so the reused slot is simply taken out
                    ' of the list.
                    _removedItems.RemoveAt(index)
                    Return
                End If
                index += 1
            End While
            newItem = New StorageItem(_endPosition)
            newItem.NameLength = nameLen
            newItem.DataLength = count
            ' 写入数据项
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.Write(newItem.GetStruct(True), 0, 11)
            If nameLen > 0 Then _stream.Write(nameBytes, 0, nameLen)
            If count > 0 Then
                blockSize = _bufferSize
                buffer = New Byte(0 To blockSize - 1) {}
                _stream.Seek(newItem.DataPosition, System.IO.SeekOrigin.Begin)
                Do While count > 0
                    If count < blockSize Then blockSize = CInt(count)
                    inputStream.Read(buffer, 0, blockSize)
                    _stream.Write(buffer, 0, blockSize)
                    count -= blockSize
                Loop
            End If
            _stream.Seek(newItem.StartPosition, System.IO.SeekOrigin.Begin)
            _stream.WriteByte(0)
            _stream.Flush()
            _items.Add(name, newItem)
            ' The storage grows only on this append path.
            _endPosition = newItem.EndPosition
        End If
    End Sub
    ''' <summary>
    ''' 获取所有数据项名称的数组。
    ''' </summary>
    ''' <returns> 保存所有数据项名称的数组。</returns>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    Public Overridable Function GetNames() As String()
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        Dim result() As String
        ' Returns a copy of the live names in the dictionary's enumeration order. With no items
        ' the bounds are 0 To -1, so the array is empty. Removed records contribute no names.
        result = New String(0 To _items.Count - 1) {}
        _items.Keys.CopyTo(result, 0)
        Return result
    End Function
    ''' <summary>
    ''' 检查存储区是否包含指定的存储。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。如果
    ''' 为空，则默认为 empty string ("")。</param>
    ''' <returns><see langword="True"/> 如果指定的存储存在; 否则, <see langword="False"/>.</returns>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    Public Overridable Function Contains(ByVal name As String) As Boolean
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        ' Matching uses the storage's comparer. With a case-insensitive comparer, for example,
        ' names that differ only in case refer to the same item.
        Return _items.ContainsKey(name)
    End Function
    ''' <summary>
    ''' 获取存储区的大小 此次存储区。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。如果为空，
    ''' 则默认为 empty string ("")。</param>
    ''' <returns> 存储区的大小以字节为单位的（不包括头部的实体）。 </returns>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="name"/>是无效的或指定的数据项不存在时引发。
    ''' </exception>
    Public Overridable Function SizeOf(ByVal name As String) As Long
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        Dim item As StorageItem
        item = Nothing
        If Not _items.TryGetValue(name, item) Then Throw New ArgumentException("未找到指定名称的数据项。", "name")
        ' This is only the data length; the 11-byte header and the name bytes are not included.
        Return item.DataLength
    End Function
    ''' <summary>
    ''' 读取存储。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。如果为空，
    ''' 则默认为 empty string ("")。</param>
    ''' <param name="outputStream">输出流。</param>
    ''' <returns>被读取的字节数。</returns>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    Public Overridable Function Read(ByVal name As String, _
                                       ByVal outputStream As System.IO.Stream) As Long
        ' An offset of 0 copies the item's whole data and returns its length.
        Return Me.Read(name,
                            0,
                            outputStream)
    End Function
    ''' <summary>
    ''' 读取存储。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。
    ''' 如果为空，则默认为 empty string
    ''' </param>
    ''' <param name="offset">开始读取和数据存储的相对偏移量。</param>
    ''' <param name="outputStream">输出流。</param>
    ''' <returns>被读取的字节数。</returns>
    ''' <remarks>
    ''' <para>
    ''' 偏移是相对的，而不是存储流的开始。如果偏移量为0，该
    ''' 方法读取所有存储区。
    ''' </para>	
    ''' </remarks>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="name"/>是无效的或指定的数据项不存在时引发。
    ''' </exception>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="outputStream"/> 为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="outputStream"/> 不支持写入时引发。
    ''' </exception>
    ''' <exception cref="ArgumentOutOfRangeException">
    ''' 当<paramref name="offset"/>小于0或大于数据项大小时引发。
    ''' </exception>
    Public Overridable Function Read(ByVal name As String,
                                       ByVal offset As Long,
                                       ByVal outputStream As System.IO.Stream) As Long
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        Dim item As StorageItem, count As Long, buffer() As Byte
        item = Nothing
        If Not _items.TryGetValue(name, item) Then Throw New ArgumentException("未找到指定名称的数据项。", "name")
        If offset < 0 Then Throw New ArgumentOutOfRangeException("offset", "要求正数。")
        ' An offset equal to DataLength is allowed: nothing is copied and the result is 0.
        If offset > item.DataLength Then Throw New ArgumentOutOfRangeException("offset", "偏移量超出数据项的数据量。")
        If outputStream Is Nothing Then Throw New ArgumentNullException("outputStream")
        If Not outputStream.CanWrite Then Throw New ArgumentException("流不支持写入。", "outputStream")

        ' Example: DataLength 10000 with offset 2000 gives 8000 bytes, copied as 4096 then 3904
        ' with the default buffer. The method returns that count.
        count = item.DataLength - offset
        If count > 0 Then
            Dim streamByte As Long

            streamByte = count
            Dim blockSize As Integer = _bufferSize

            buffer = New Byte(0 To blockSize - 1) {}
            ' offset counts from the start of the item's data, so the seek adds it to
            ' DataPosition, past the header and the name.
            _stream.Seek(item.DataPosition + offset, System.IO.SeekOrigin.Begin)
            Do While streamByte > 0
                If streamByte < blockSize Then
                    blockSize = CInt(streamByte)
                End If
                _stream.Read(buffer, 0, blockSize)
                outputStream.Write(buffer, 0, blockSize)
                streamByte -= blockSize
            Loop
        End If
        Return count
    End Function
    ''' <summary>
    ''' 读取存储区。
    ''' </summary>
    ''' <param name="name">一个存储区的名称，用于检查是否存在。
    ''' 如果为空，则默认为 empty string ("")。</param>
    ''' <param name="offset">开始读取和数据存储的相对偏移量。</param>
    ''' <param name="count">要读取的字节数。</param>
    ''' <param name="outputStream">输出流.</param>
    ''' <returns>被读取的字节数。</returns>
    ''' <remarks>
    '''    <para>
    '''   偏移是相对的，而不是存储流的开始。如果偏移量为0，该
    '''方法读取所有存储区。
    '''  </para>
    ''' </remarks>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="name"/>是无效的或指定的数据项不存在时引发。
    ''' </exception>
    ''' <exception cref="ArgumentNullException">
    ''' 当<paramref name="outputStream"/> 为空时引发。
    ''' </exception>
    ''' <exception cref="ArgumentException">
    ''' 当<paramref name="outputStream"/> 不支持写入时引发。
    ''' </exception>
    ''' <exception cref="ArgumentOutOfRangeException">
    ''' 当<paramref name="offset"/>小于0或大于数据项大小时引发。或者, 
    ''' 当<paramref name="count"/>小于0时引发。
    ''' </exception>
    Public Overridable Function Read(ByVal name As String,
                                       ByVal offset As Long,
                                       ByVal count As Long,
                                       ByVal outputStream As System.IO.Stream) As Long
        If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
        If name Is Nothing Then name = String.Empty
        Dim item As StorageItem, streamByte As Long, buffer() As Byte, blockSize As Integer
        item = Nothing
        If Not _items.TryGetValue(name, item) Then Throw New ArgumentException("未找到指定名称的数据项。", "name")
        If offset < 0 Then Throw New ArgumentOutOfRangeException("offset", "要求正数。")
        If offset > item.DataLength Then Throw New ArgumentOutOfRangeException("offset", "偏移量超出数据项的数据量。")
        If count < 0 Then Throw New ArgumentOutOfRangeException("count", "要求正数。")
        If outputStream Is Nothing Then Throw New ArgumentNullException("outputStream")
        If Not outputStream.CanWrite Then Throw New ArgumentException("流不支持写入。", "outputStream")

        ' The amount copied is the smaller of count and the data left after offset. Example:
        ' DataLength 100 with offset 40 gives 60 for count 100 and 25 for count 25. Count 0 gives
        ' 0, and nothing is written.
        streamByte = item.DataLength - offset
        If count < streamByte Then streamByte = count
        If streamByte > 0 Then
            ' count is reused as the loop's remaining-bytes counter, while streamByte keeps the
            ' total to return.
            count = streamByte
            blockSize = _bufferSize
            buffer = New Byte(0 To blockSize - 1) {}
            _stream.Seek(item.DataPosition + offset, System.IO.SeekOrigin.Begin)
            Do While count > 0
                If count < blockSize Then
                    blockSize = CInt(count)
                End If
                _stream.Read(buffer, 0, blockSize)
                outputStream.Write(buffer, 0, blockSize)
                count -= blockSize
            Loop
        End If
        Return streamByte
    End Function
    ''' <summary>
    ''' 获取保存数据的流。
    ''' </summary>
    Public Overridable ReadOnly Property BaseStream() As System.IO.Stream
        Get
            ' There is no disposed check here; after disposal this returns Nothing.
            Return _stream
        End Get
    End Property
    ''' <summary>
    ''' 获取一个<see cref="System.Collections.Generic.IEqualityComparer(Of String)" />是标准的存储区名称和执行字符串比较的一个平等比较。
    ''' </summary>
    Public Overridable ReadOnly Property Comparer() As System.Collections.Generic.IEqualityComparer(Of String)
        Get
            ' This is the dictionary's comparer. When Nothing was passed to the constructor, it is
            ' the default comparer for String.
            Return _items.Comparer
        End Get
    End Property
    ''' <summary>
    ''' 读取或写入到一个存储的<see cref="StorageStream" /> 的内部缓冲区的大小。
    ''' 默认大小是 4096 字节。
    ''' </summary>
    ''' <value> 内部缓冲区的大小。 </value>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    ''' <exception cref="ArgumentOutOfRangeException">
    ''' 当值小于或等于0时引发。
    ''' </exception>
    Public Overridable Property BufferSize() As Integer
        Get
            If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
            Return _bufferSize
        End Get
        Set(ByVal Value As Integer)
            If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
            If Value <= 0 Then Throw New ArgumentOutOfRangeException("value", "BufferSize 的值必须大于 0。")
            ' Takes effect at the next copy, because each Read, Write and CopyTo call allocates
            ' its buffer from the current value.
            _bufferSize = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取存储区中的数据项数。
    ''' </summary>
    ''' <value>
    ''' 数据项的数量。已删除的数据项的物理存储在此不考虑。
    ''' </value>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    Public Overridable ReadOnly Property Count() As Integer
        Get
            If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
            ' Counts only live records; removed ones are counted by RemovedCount.
            Return _items.Count
        End Get
    End Property
    ''' <summary>
    ''' 获取已从存储区删除的数据项数。
    ''' </summary>
    ''' <value> 存储区中的数据项数。已删除的数据项的物理存储是考虑到在这里。
    ''' </value>
    ''' <remarks>
    '''    <para>
    '''删除的数据项被保留，直到创建一个新的数据项，
    ''' 可以重复使用的数据项存储在一个存储区。 
    ''' </para>
    ''' </remarks>
    ''' <exception cref="ObjectDisposedException">
    ''' 在存储区关闭时，引发此异常。
    ''' </exception>
    Public Overridable ReadOnly Property RemovedCount() As Integer
        Get
            If _disposed Then Throw New ObjectDisposedException(Nothing, "无法访问已关闭的存储区。")
            ' Includes records found flagged when the storage was opened, as well as those retired
            ' by Remove and Write. The count drops only when a Write under a name not yet stored
            ' reuses one.
            Return _removedItems.Count
        End Get
    End Property

    ''' <summary>
    ''' _endPosition is the offset just past the last record accepted by the scan or the last record
    ''' appended, and it is where new records go. _bufferSize starts at 4096.
    ''' </summary>
    Private _disposed, _leaveOpen As Boolean, _stream As System.IO.Stream, _endPosition As Long, _bufferSize As Integer
	''' <summary>
	''' Maps each live record by name, using the comparer given to the constructor.
	''' </summary>
	Private _items As Dictionary(Of String, StorageItem)
	''' <summary>
	''' Holds the records flagged removed. Their space is offered to Write when the name-plus-data
	''' size matches exactly.
	''' </summary>
	Private _removedItems As List(Of StorageItem)

    ' 结构为: Byte Flag (删除标记), Int16 Name Length (姓名长度以字节为单位的), 
    '               Int64 Data Length (数据长度以字节为单位的).
    Private Structure StorageItem
        ''' <summary>
        ''' Creates a record at itemStart with zero lengths and IsRemoved False. Write sets the
        ''' lengths before any position is computed from them.
        ''' </summary>
        Public Sub New(ByVal itemStart As Long)
            Me.StartPosition = itemStart
        End Sub
        ''' <summary>
        ''' Parses an 11-byte header. BlockCopy moves the two name-length bytes into the low-order
        ''' bytes of a zeroed Integer, so on a little-endian machine the length reads as 0 to 65535.
        ''' The data length is a signed Int64 and can come out negative from damaged bytes, which
        ''' the scanning constructor rejects. Any nonzero flag byte counts as removed.
        ''' </summary>
        Public Sub New(ByVal struct() As Byte,
                       ByVal itemStart As Long)
            Dim nameLen As Integer(), dataLen As Int64()
            nameLen = New Integer(0 To 0) {}
            dataLen = New Int64(0 To 0) {}
            System.Buffer.BlockCopy(struct, 1, nameLen, 0, 2)
            System.Buffer.BlockCopy(struct, 3, dataLen, 0, 8)
            Me.NameLength = nameLen(0)
            Me.DataLength = dataLen(0)
            Me.IsRemoved = struct(0) <> 0
            Me.StartPosition = itemStart
        End Sub
        ''' <summary>
        ''' Compares only the combined name and data size. A record can therefore be reused with a
        ''' different split between the two, as long as EndPosition stays where it was.
        ''' </summary>
        Public Function CanReuse(ByVal newNameLength As Integer, _
                                                                 ByVal newDataLength As Long) As Boolean
            Return Me.NameLength + Me.DataLength = newNameLength + newDataLength
        End Function
        ''' <summary>
        ''' Builds the header that the parsing constructor reads back. The flag is 1 when
        ''' itemRemoved is set and otherwise stays 0 from the zero-filled array; then come the low
        ''' two bytes of NameLength and all eight bytes of DataLength. Because only two bytes of
        ''' NameLength survive, Write rejects names over 65535 bytes.
        ''' </summary>
        Public Function GetStruct(ByVal itemRemoved As Boolean) As Byte()
            Dim struct(0 To 10) As Byte, nameLen As Integer(), dataLen As Int64()
            nameLen = New Integer(0 To 0) {}
            dataLen = New Int64(0 To 0) {}
            nameLen(0) = Me.NameLength
            dataLen(0) = Me.DataLength
            If itemRemoved Then struct(0) = 1
            System.Buffer.BlockCopy(nameLen, 0, struct, 1, 2)
            System.Buffer.BlockCopy(dataLen, 0, struct, 3, 8)
            Return struct
        End Function

        ''' <summary>
        ''' StartPosition is the absolute offset of the flag byte in the base stream. IsRemoved is
        ''' set only by the parsing constructor.
        ''' </summary>
        Public StartPosition As Long, IsRemoved As Boolean, NameLength As Integer, DataLength As Long
        Public ReadOnly Property NamePosition() As Long
            Get
                Return Me.StartPosition + 11
            End Get
        End Property
        Public ReadOnly Property DataPosition() As Long
            Get
                Return Me.StartPosition + 11 + Me.NameLength
            End Get
        End Property
        ''' <summary>
        ''' Example: a record at 100 with a 5-byte name and 20 data bytes has NamePosition 111,
        ''' DataPosition 116 and EndPosition 136, which is where the next record starts.
        ''' </summary>
        Public ReadOnly Property EndPosition() As Long
            Get
                Return Me.StartPosition + 11 + Me.NameLength + Me.DataLength
            End Get
        End Property
    End Structure
End Class
