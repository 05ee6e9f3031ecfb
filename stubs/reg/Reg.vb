' Stand-in for Windows' reg.exe, which is not on this machine. It does the real work of the two
' commands RegToy Registry Cleaner runs, on Mono's registry:
'   reg.exe export "HKCU\Software\X" "<file>"  writes the key and every subkey below it as a .reg file
'   reg.exe import "<file>"                    writes each [key] section's values back, creating the keys
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Module Reg
    Function Main(ByVal args() As String) As Integer
        Select Case args(0).ToLower
            Case "export"
                Dim key As RegistryKey = gethive(args(1)).OpenSubKey(args(1).Substring(args(1).IndexOf("\") + 1))
                If key Is Nothing Then
                    Console.Error.WriteLine("ERROR: The system was unable to find the specified registry key or value.")
                    Return 1
                End If
                Dim write As StreamWriter = File.CreateText(args(2))
                write.WriteLine("Windows Registry Editor Version 5.00")
                write.WriteLine()
                export(key, write)
                write.Close()
            Case "import"
                import(args(1))
        End Select
        Console.WriteLine("The operation completed successfully.")
        Return 0
    End Function

    Function gethive(ByVal key As String) As RegistryKey
        Select Case key.Split("\")(0).ToUpper
            Case "HKEY_CLASSES_ROOT", "HKCR"
                Return Registry.ClassesRoot
            Case "HKEY_CURRENT_USER", "HKCU"
                Return Registry.CurrentUser
            Case "HKEY_LOCAL_MACHINE", "HKLM"
                Return Registry.LocalMachine
        End Select
        Throw New ArgumentException("ERROR: Invalid key name.")
    End Function

    ' one section for the key, then one for each subkey below it
    Sub export(ByVal key As RegistryKey, ByVal write As StreamWriter)
        write.WriteLine("[" + key.Name + "]")
        For Each valuename As String In key.GetValueNames
            Dim name As String = "@"
            If valuename <> "" Then name = quote(valuename)
            write.WriteLine(name + "=" + regdata(key, valuename))
        Next
        write.WriteLine()
        For Each subkeyname As String In key.GetSubKeyNames
            export(key.OpenSubKey(subkeyname), write)
        Next
    End Sub

    Function quote(ByVal text As String) As String
        Return """" + text.Replace("\", "\\").Replace("""", "\""") + """"
    End Function

    ' the data of a .reg line: "text", dword:0000000c, hex:.. for binary, hex(kind):.. for the rest
    Function regdata(ByVal key As RegistryKey, ByVal valuename As String) As String
        Dim value As Object = key.GetValue(valuename, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
        Select Case key.GetValueKind(valuename)
            Case RegistryValueKind.String
                Return quote(value)
            Case RegistryValueKind.DWord
                Return "dword:" + CInt(value).ToString("x8")
            Case RegistryValueKind.ExpandString
                Return "hex(2):" + hexbytes(Encoding.Unicode.GetBytes(value + vbNullChar))
            Case RegistryValueKind.MultiString
                Return "hex(7):" + hexbytes(Encoding.Unicode.GetBytes(String.Join(vbNullChar, CType(value, String())) + vbNullChar + vbNullChar))
            Case RegistryValueKind.QWord
                Return "hex(b):" + hexbytes(BitConverter.GetBytes(CLng(value)))
        End Select
        Return "hex:" + hexbytes(value)
    End Function

    Function hexbytes(ByVal bytes() As Byte) As String
        Return String.Join(",", Array.ConvertAll(bytes, Function(b) b.ToString("x2")))
    End Function

    ' Lines that are not a section or a value, such as a backup's own header, are passed over.
    Sub import(ByVal regfile As String)
        Dim key As RegistryKey = Nothing
        For Each line As String In File.ReadAllLines(regfile)
            If line.StartsWith("[") And line.EndsWith("]") Then
                Dim name As String = line.Substring(1, line.Length - 2)
                key = gethive(name).CreateSubKey(name.Substring(name.IndexOf("\") + 1))
            ElseIf key IsNot Nothing And (line.StartsWith("@=") Or line.StartsWith("""")) Then
                Dim pos As Integer = 1
                Dim valuename As String = ""
                If line.StartsWith("""") Then valuename = unquote(line, pos)
                setdata(key, valuename, line.Substring(pos + 1))
            End If
        Next
    End Sub

    ' the text between the quote before pos and the next unescaped quote; pos ends after it
    Function unquote(ByVal line As String, ByRef pos As Integer) As String
        Dim text As New StringBuilder
        While line(pos) <> """"
            If line(pos) = "\" Then pos += 1
            text.Append(line(pos))
            pos += 1
        End While
        pos += 1
        Return text.ToString
    End Function

    Sub setdata(ByVal key As RegistryKey, ByVal valuename As String, ByVal data As String)
        If data.StartsWith("""") Then
            key.SetValue(valuename, unquote(data, 1), RegistryValueKind.String)
        ElseIf data.StartsWith("dword:") Then
            key.SetValue(valuename, Convert.ToInt32(data.Substring(6), 16), RegistryValueKind.DWord)
        ElseIf data.StartsWith("hex") Then
            Dim bytes() As Byte = Array.ConvertAll(data.Substring(data.IndexOf(":") + 1).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries), Function(b) Convert.ToByte(b, 16))
            Dim text As String = Encoding.Unicode.GetString(bytes).TrimEnd(vbNullChar)
            Select Case data.Remove(data.IndexOf(":"))
                Case "hex(2)"
                    key.SetValue(valuename, text, RegistryValueKind.ExpandString)
                Case "hex(7)"
                    key.SetValue(valuename, text.Split(vbNullChar), RegistryValueKind.MultiString)
                Case "hex(b)"
                    key.SetValue(valuename, BitConverter.ToInt64(bytes, 0), RegistryValueKind.QWord)
                Case Else
                    key.SetValue(valuename, bytes, RegistryValueKind.Binary)
            End Select
        End If
    End Sub
End Module
