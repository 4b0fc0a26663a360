Imports System.IO
Imports System.Text

''' <summary>
''' IniFile read through the stand-in profile functions, and the 其他工具 menu built from
''' Tools.ini beside the program.
''' </summary>
Public Class ToolTests
    Inherits WindowTest

    <Fact> Public Sub IniFileFindsSectionsAndKeysWithoutRegardToCase()
        Dim file As String = Path.GetTempFileName()
        ' The file has a UTF-8 byte order mark, a comment line, spaces around a key and its value,
        ' mixed CRLF and LF endings, and 记事本 named twice. That section is still listed once, in
        ' first-seen order.
        IO.File.WriteAllText(file, "; tools" & vbCrLf & "[记事本]" & vbCrLf & " ExeName = 编辑.sh " & vbCrLf & "unmanaged=1" & vbCrLf &
                                   "[Other]" & vbLf & "Arguments=a b" & vbLf & "[记事本]" & vbLf, New UTF8Encoding(True))
        Dim ini As New IniFile(file)
        Dim sections = ini.GetSections()
        Assert.Equal({"记事本", "Other"}, sections.Select(Function(s) s.Name))
        ' Key names match without regard to case, and the value comes back trimmed.
        Assert.Equal("编辑.sh", sections(0).ReadString("EXENAME"))
        Assert.Equal(1, sections(0).ReadInteger("Unmanaged"))
        ' A key absent from its section reads as an empty string, or as 0 when read as an integer.
        Assert.Equal({"", "a b"}, {sections(1).ReadString("ExeName"), ini.GetKey("other", "arguments").ReadString()})
        Assert.Equal(0, sections(1).ReadInteger("Unmanaged"))
        Assert.Equal("默认", ini.ReadString("Other", "Missing", "默认"))
        IO.File.Delete(file)
        ' Once the file is gone, no sections are found and reads fall back to the default given,
        ' here 7.
        Assert.Empty(ini.GetSections())
        Assert.Equal(7, ini.ReadInteger("Other", "Unmanaged", 7))
    End Sub

    <Fact> Public Sub IniFileGrowsItsBufferUntilEverythingFits()
        Dim file As String = Path.GetTempFileName()
        Dim names = Enumerable.Range(1, 100).Select(Function(i) "工具" & i).ToArray()
        Dim value As New String("值"c, 300)
        IO.File.WriteAllText(file, String.Concat(names.Select(Function(n) "[" & n & "]" & vbLf & "Arguments=" & value & vbLf)))
        ' The starting buffer of 256 is smaller than the list of 100 section names and smaller
        ' than one 300-character value. Both reads succeed only if the buffer is enlarged and the
        ' read retried.
        Dim ini As New IniFile(file, 256)
        Assert.Equal(names, ini.ReadSectionNames())
        Assert.Equal(value, ini.ReadString("工具100", "Arguments"))
        IO.File.Delete(file)
    End Sub

    <Fact> Public Sub OtherToolsStartsEachToolAndEndsOnlyTheManagedOnesOnExit()
        Dim tools As String = DataFile("Tools")
        Directory.CreateDirectory(tools)
        ' The script writes its own process id to the file named by its argument. exec then keeps
        ' that same process alive as sleep, so the recorded id is the process to end.
        IO.File.WriteAllText(Path.Combine(tools, "wait.sh"), "#!/bin/sh" & vbLf & "echo $$ > ""$1""" & vbLf & "exec sleep 60" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(tools, "wait.sh")).WaitForExit()
        Dim managedPid As String = Path.GetTempFileName(), unmanagedPid As String = Path.GetTempFileName()
        IO.File.WriteAllText(DataFile("Tools.ini"), "[托管]" & vbLf & "ExeName=wait.sh" & vbLf & "Arguments=" & managedPid & vbLf &
                                                  "[独立]" & vbLf & "ExeName=wait.sh" & vbLf & "Arguments=" & unmanagedPid & vbLf & "Unmanaged=1" & vbLf)
        Dim form = Driver.StartMainWindow()
        ' The drop-down is opened and closed before the submenu is read, so its items are in place
        ' when checked.
        form.mnuTool.ShowDropDown()
        form.mnuTool.HideDropDown()
        Assert.True(form.mnuOtherTools.Enabled)
        Dim items = form.mnuOtherTools.DropDownItems.Cast(Of ToolStripItem)().ToArray()
        Assert.Equal({"托管", "独立"}, items.Select(Function(i) i.Text))
        items(0).PerformClick()
        items(1).PerformClick()
        Assert.True(WaitFor(Function() New FileInfo(managedPid).Length > 0 AndAlso New FileInfo(unmanagedPid).Length > 0))
        ' Only the section without Unmanaged=1 is tracked in ManagedTools.
        Assert.Single(ManagedTools)
        Dim managed = ManagedTools(0)

        ' Closing the main window must end the managed tool and leave the unmanaged one running,
        ' which the test then kills. ManagedTools is cleared so no later test sees the entry.
        form.Close()
        Assert.True(WaitFor(Function() managed.HasExited))
        Dim unmanaged = Process.GetProcessById(CInt(IO.File.ReadAllText(unmanagedPid).Trim()))
        Assert.False(unmanaged.HasExited)
        unmanaged.Kill()
        ManagedTools.Clear()
    End Sub

End Class
