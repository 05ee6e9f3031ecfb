''' <summary>
''' Checks MD's path, case and registry helpers; the last test works on HKCU\Software\MDTest and
''' leaves it deleted.
''' </summary>
Public Class MDTests
    <Fact>
    Public Sub getpath_takes_the_file_or_folder_a_value_names()
        Assert.Equal("C:\App\app.exe", getpath("""C:\App\app.exe"" ""%1"""))
        Assert.Equal("C:\App\app.exe", getpath("C:\App\app.exe /open %1"))
        ' The lazy pattern stops at the first name with an extension followed by a space, so
        ' spaces inside folder names are kept.
        Assert.Equal("C:\Program Files\My App\app.exe", getpath("C:\Program Files\My App\app.exe -n ""%1"""))
        ' The @ is dropped, %windir% expanded and the resource after the comma cut.
        Assert.Equal(windir + "\x.dll", getpath("@%windir%\x.dll,-3"))
        Assert.Equal("C:\Program Files\App\", getpath("C:\Program Files\App\"))
        ' A bare name starts with no drive or slash, so it gives an empty string.
        Assert.Equal("", getpath("notepad.exe"))
        Assert.Equal("", getpath("plain words"))
    End Sub

    <Fact>
    Public Sub validwin32_allows_a_resource_number_after_the_file()
        Dim file As String = Path.GetFullPath("RegistryCleaner.exe")
        Assert.True(validwin32(file))
        Assert.True(validwin32(file + "\3"))
        Assert.False(validwin32(file + "\x"))
        Assert.False(validwin32("/nowhere/lib.tlb\3"))
    End Sub

    <Fact>
    Public Sub registry_names_match_ignoring_case()
        Assert.True(existstring({"HKEY_LOCAL_MACHINE\software\classes"}, "HKEY_LOCAL_MACHINE\SOFTWARE\Classes"))
        Assert.False(existstring({"HKEY_LOCAL_MACHINE\software\classes"}, "HKEY_LOCAL_MACHINE\SOFTWARE"))
        setvalue("HKEY_CURRENT_USER\Software\MDTest", "BlockOnTSNonInstallMode", 1, RegistryValueKind.DWord)
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\MDTest")
        Assert.True(existvalue(key, "blockontsnoninstallmode"))
        Assert.False(isnodata(key))
        delkeytree("hkey_current_user\Software\MDTest")
        ' Deleting the key again, and a value of a missing key, raise no error.
        delkeytree("hkey_current_user\Software\MDTest")
        delvalue("HKEY_CURRENT_USER\Software\MDTest", "gone")
        Assert.False(keyexists("HKEY_CURRENT_USER\Software\MDTest"))
    End Sub
End Class
