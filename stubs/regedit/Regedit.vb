' Stand-in for Windows' Registry Editor, a host program that is not on this machine. Registry
' Editor opens at the key kept in its LastKey value; this prints that key.
Imports Microsoft.Win32

Module Regedit
    Sub Main()
        Console.WriteLine("regedit.exe " + Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", ""))
    End Sub
End Module
