''' <summary>
''' Tests Main's Delete button. A Yes answer writes the ticked rows into one .reg backup and then
''' removes them from the registry and the list, while a No answer or no ticked row changes nothing.
''' Each test starts from scanned, which writes entries, opens Main, scans and ticks three rows. The
''' constructor empties the backup folder first, so a test finds only the backup it made.
''' </summary>
Public Class DeleteTests
    Public Const apppath As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\deltest.exe"
    Public Const emptykey As String = "HKEY_CURRENT_USER\Software\EmptyDelTest"
    Public Const shareddlls As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\SharedDlls"
    Public Shared ReadOnly backups As String = CurDir() + "/RegistryCleanerBackup"

    ''' <summary>
    ''' Two invalid keys, one with a subkey and values of its own, and one invalid value, then a
    ''' scan that lists them with each one ticked.
    ''' </summary>
    Public Shared Function scanned() As Main
        setvalue(apppath, "", "/nowhere/deltest.exe")
        setvalue(apppath, "Count", 7, RegistryValueKind.DWord)
        ' The DWord, the subkey and a string with quotes and a backslash give the backup a dword
        ' line, a second section and escaped text, all checked at the end of the first test.
        setvalue(apppath + "\Sub", "Kept", "text ""quoted"" \ slash")
        ' A name of Nothing only creates the key, leaving it with no values or subkeys.
        setvalue(emptykey, Nothing, Nothing)
        setvalue(shareddlls, "/nowhere/deltest.dll", 12, RegistryValueKind.DWord)
        Dim form As Main = openmain()
        scan(form)
        row(form, apppath).Checked = True
        row(form, emptykey).Checked = True
        row(form, shareddlls, "/nowhere/deltest.dll").Checked = True
        Return form
    End Function

    Sub New()
        If Directory.Exists(backups) Then Directory.Delete(backups, True)
    End Sub

    <Fact>
    Public Sub delete_backs_up_then_removes_the_checked_entries()
        Dim form As Main = scanned()
        Dim count As Integer = form.LV.Items.Count
        ' The MessageBox is modal, so its answer is set up first and clicked from the message loop
        ' while PerformClick waits.
        Dim question As Func(Of String) = answer("Yes")
        form.Butdel.PerformClick()

        Assert.Contains("Bạn có chắc là muốn xóa tất cả những khóa được chọn", question())
        Assert.False(keyexists(apppath))
        Assert.False(keyexists(emptykey))
        Assert.Null(getvalue(shareddlls, "/nowhere/deltest.dll"))
        Assert.Equal(count - 3, form.LV.Items.Count)
        ' & binds looser than -, so with 10 rows before the delete this expects the root's label
        ' text followed by 7.
        Assert.Equal("Tất cả : " & count - 3, form.TV.Nodes(0).Text)
        ' the rows kept for the categories draw all their columns
        form.TV.SelectedNode = form.TV.Nodes(0).Nodes(0)
        form.TV.SelectedNode = form.TV.Nodes(0)
        ' Each row's fifth column must be drawn on the same line as the row itself.
        Assert.All(form.LV.Items.Cast(Of ListViewItem), Sub(item) Assert.Equal(item.Bounds.Y, item.SubItems(4).Bounds.Y))

        Dim backup As String = Directory.GetFiles(backups).Single
        Assert.Matches("^\d{12}\.reg$", Path.GetFileName(backup))
        Dim lines() As String = File.ReadAllLines(backup)
        Assert.Equal({"Windows Registry Editor Version 5.00", "RegToy Registry Cleaner 's backup"}, lines.Take(2))
        Assert.Equal("3", lines(3))
        Dim text As String = String.Join(vbLf, lines.Skip(5))
        ' Key names come back lowercased from Mono, and the backup writes them that way.
        Assert.Contains("[HKEY_LOCAL_MACHINE\software\microsoft\windows\currentversion\app paths\deltest.exe]", text)
        Assert.Contains("@=""/nowhere/deltest.exe""", text)
        Assert.Contains("""Count""=dword:00000007", text)
        Assert.Contains("[HKEY_LOCAL_MACHINE\software\microsoft\windows\currentversion\app paths\deltest.exe\sub]" + vbLf + """Kept""=""text \""quoted\"" \\ slash""", text)
        Assert.Contains("[HKEY_CURRENT_USER\software\emptydeltest]", text)
        Assert.Contains("[HKEY_LOCAL_MACHINE\software\microsoft\windows\currentversion\shareddlls]" + vbLf + """/nowhere/deltest.dll""=dword:0000000C", text)
    End Sub

    <Fact>
    Public Sub delete_changes_nothing_on_no_or_with_nothing_checked()
        Dim form As Main = scanned()
        Dim count As Integer = form.LV.Items.Count
        answer("No")
        form.Butdel.PerformClick()
        Assert.True(keyexists(apppath))
        Assert.True(keyexists(emptykey))
        Assert.Equal(12, getvalue(shareddlls, "/nowhere/deltest.dll"))
        Assert.Equal(count, form.LV.Items.Count)

        form.Butslnone.PerformClick()
        Dim question As Func(Of String) = answer("Yes")
        form.Butdel.PerformClick()
        pump(0.5)
        ' question() stays Nothing because no MessageBox came; pump gives one time to appear.
        Assert.Null(question())
        Assert.Equal(count, form.LV.Items.Count)
        Assert.False(Directory.Exists(backups))
    End Sub
End Class
