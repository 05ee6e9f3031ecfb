Imports Microsoft.Win32
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Helpers shared by the program's screens: folders, language, and registry keys given by their
''' full names as RegistryKey.Name gives them.
''' </summary>
Module MD
    ' "{ENTER}" in the language file stands for this line break.
    Public xd As String = vbCrLf
    ' Environ gives "" when windir is not set, so none of these fail.
    Public windir As String = Environ("windir")
    Public sysdir As String = windir + "\system32"
    Public sysdrive As String = Left(windir, 1)
    ' reg.exe export writes here, and backupkey reads it back.
    Public tmp As String = Path.Combine(Path.GetTempPath, "RegistryCleaner.reg")

    Private Declare Function setworkingset Lib "kernel32" Alias "SetProcessWorkingSetSize" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer

    ''' <summary>
    ''' "Việt Nam", built into the forms, unless HKCU\Software\RegToy's value Language names
    ''' another language file.
    ''' </summary>
    Public ReadOnly Property language() As String
        Get
            Return If(Registry.GetValue("HKEY_CURRENT_USER\Software\RegToy", "Language", Nothing), "Việt Nam")
        End Get
    End Property

    ''' <summary>
    ''' Trims the working set. Without kernel32, as under Mono, nothing is done.
    ''' </summary>
    Public Sub SetProcessWorkingSetSize()
        Try
            setworkingset(Process.GetCurrentProcess.Handle, -1, -1)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The lines after "[GENERAL]" in the language file, up to the next "[" line.
    ''' </summary>
    Public Function loadgeneralword() As String()
        Dim words As New List(Of String)
        Using sr As StreamReader = File.OpenText(curdir + "\Language\" + language + ".txt")
            While sr.ReadLine.ToUpper <> "[GENERAL]"
            End While
            Dim line As String = sr.ReadLine
            While line IsNot Nothing AndAlso line.StartsWith("[") = False
                words.Add(line.Replace("{ENTER}", xd))
                line = sr.ReadLine
            End While
        End Using
        Return words.ToArray
    End Function

    Public Function isnodata(ByVal key As RegistryKey) As Boolean
        Return key.ValueCount = 0 And key.SubKeyCount = 0
    End Function

    ''' <summary>
    ''' Ignores case, as registry names do. Mono gives key names lowercased.
    ''' </summary>
    Public Function existstring(ByVal array() As String, ByVal text As String) As Boolean
        For Each s As String In array
            If String.Compare(s, text, True) = 0 Then Return True
        Next
        Return False
    End Function

    Public Function existvalue(ByVal key As RegistryKey, ByVal name As String) As Boolean
        Return existstring(key.GetValueNames, name)
    End Function

    ''' <summary>
    ''' The file or folder a registry value names, or "" for a bare name or plain words.
    ''' "C:\App\app.exe" "%1", C:\App\app.exe /open %1 and C:\App\app.exe,-3 give C:\App\app.exe.
    ''' </summary>
    Public Function getpath(ByVal value As String) As String
        value = Environment.ExpandEnvironmentVariables(value).Trim
        If value.StartsWith("@") Then value = value.Substring(1)
        If value.StartsWith("""") Then
            value = value.Substring(1)
            If value.Contains("""") Then value = value.Remove(value.IndexOf(""""))
        ElseIf File.Exists(value) = False And Directory.Exists(value) = False Then
            If value.Contains(",") Then value = value.Remove(value.IndexOf(","))
            ' the file name ends at its extension, the arguments follow after a space
            Dim m As Match = Regex.Match(value, "^.*?\\[^\\]*?\.\w+(?=\s)")
            If m.Success Then value = m.Value
        End If
        If value.StartsWith("\") Or value.StartsWith("/") Or value Like "?:\*" Then Return value
        Return ""
    End Function

    ''' <summary>
    ''' A TypeLib's win32 value may end in "\resource number" after the file.
    ''' </summary>
    Public Function validwin32(ByVal value As String) As Boolean
        If File.Exists(value) Then Return True
        Dim pos As Integer = value.LastIndexOf("\")
        Return pos > 0 AndAlso IsNumeric(value.Substring(pos + 1)) AndAlso File.Exists(value.Remove(pos))
    End Function

    ' the hive of a full key name
    Public Function gethive(ByVal key As String) As RegistryKey
        Select Case key.Split("\")(0).ToUpper
            Case "HKEY_CLASSES_ROOT"
                Return Registry.ClassesRoot
            Case "HKEY_CURRENT_USER"
                Return Registry.CurrentUser
            Case "HKEY_LOCAL_MACHINE"
                Return Registry.LocalMachine
        End Select
        Return Nothing
    End Function

    ' "HKEY_CURRENT_USER\Software\X" gives "Software\X"
    Public Function getsubkey(ByVal key As String) As String
        Return key.Substring(key.IndexOf("\") + 1)
    End Function

    ''' <summary>
    ''' A key that is already gone is no error.
    ''' </summary>
    Public Sub delkeytree(ByVal key As String)
        gethive(key).DeleteSubKeyTree(getsubkey(key), False)
    End Sub

    ''' <summary>
    ''' "" is the default value. A key or value that is already gone is no error.
    ''' </summary>
    Public Sub delvalue(ByVal key As String, ByVal valuename As String)
        Dim k As RegistryKey = gethive(key).OpenSubKey(getsubkey(key), True)
        If k IsNot Nothing Then
            k.DeleteValue(valuename, False)
            k.Close()
        End If
    End Sub

    ''' <summary>
    ''' The registry has no rename: the key is copied to its sibling newname, then deleted.
    ''' </summary>
    Public Sub renamekey(ByVal key As String, ByVal newname As String)
        Dim hive As RegistryKey = gethive(key)
        Dim name As String = getsubkey(key)
        Dim target As RegistryKey = hive.CreateSubKey(name.Remove(name.LastIndexOf("\") + 1) + newname)
        copykey(hive.OpenSubKey(name), target)
        target.Close()
        hive.DeleteSubKeyTree(name)
    End Sub

    Public Sub copykey(ByVal source As RegistryKey, ByVal target As RegistryKey)
        For Each valuename As String In source.GetValueNames
            target.SetValue(valuename, source.GetValue(valuename, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames), source.GetValueKind(valuename))
        Next
        For Each subkeyname As String In source.GetSubKeyNames
            Dim subkey As RegistryKey = target.CreateSubKey(subkeyname)
            copykey(source.OpenSubKey(subkeyname), subkey)
            subkey.Close()
        Next
    End Sub

    ''' <summary>
    ''' Opens Explorer at the file's folder with the file selected.
    ''' </summary>
    Public Sub browse(ByVal path As String)
        Shell("explorer.exe /select,""" + path + """", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Registry Editor opens at the key kept in its LastKey.
    ''' </summary>
    Public Sub gotokey(ByVal key As String)
        Dim regedit As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit")
        regedit.SetValue("LastKey", "My Computer\" + key)
        regedit.Close()
        Shell("regedit.exe", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' A new row with the same subitem texts. Mono's Clone leaves the copy's subitems with the
    ''' original row, and a ListView then draws only the copy's first column.
    ''' </summary>
    Public Function copyitem(ByVal item As ListViewItem) As ListViewItem
        Dim texts As New List(Of String)
        For Each subitem As ListViewItem.ListViewSubItem In item.SubItems
            texts.Add(subitem.Text)
        Next
        Return New ListViewItem(texts.ToArray)
    End Function
End Module
