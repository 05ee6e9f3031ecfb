''' <summary>
''' Seeds one invalid or empty entry per scan category plus one valid font, then runs the scan
''' through Main and reads the results from LV, TV and Slb. The constructor creates a font file
''' under windir's Fonts folder next to a registry font that names a missing file. It also writes an
''' App Paths key and a SharedDlls value naming missing files, an empty key, and a file type whose
''' open command names a missing program. The tests check the reported rows, the per-category counts
''' in TV, filtering, sorting, the tick-all buttons and stopping a scan midway.
''' </summary>
Public Class ScanTests
    Const fonts As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
    Const apppaths As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths"
    Const shareddlls As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\SharedDlls"

    Sub New()
        Directory.CreateDirectory(windir + "/Fonts")
        File.WriteAllText(windir + "/Fonts/here.ttf", "")
        setvalue(fonts, "Gone (TrueType)", "gone.ttf")
        setvalue(fonts, "Here (TrueType)", "here.ttf")
        setvalue(apppaths + "\gone.exe", "", "/nowhere/gone.exe")
        setvalue("HKEY_CURRENT_USER\Software\EmptyScan", Nothing, Nothing)
        setvalue(shareddlls, "/nowhere/gone.dll", 12, RegistryValueKind.DWord)
        setvalue("HKEY_CLASSES_ROOT\.gon", "", "gonfile")
        setvalue("HKEY_CLASSES_ROOT\gonfile\shell\open\command", "", """/nowhere/gon.exe"" ""%1""")
        setvalue("HKEY_CLASSES_ROOT\CLSID", Nothing, Nothing)
        setvalue("HKEY_CLASSES_ROOT\Applications\app.exe", "a", "b")
        setvalue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts", Nothing, Nothing)
    End Sub

    <Fact>
    Public Sub scan_lists_each_invalid_entry_under_its_category()
        ' the scan thread reaches the controls through Invoke, as Windows requires
        Control.CheckForIllegalCrossThreadCalls = True
        Dim form As Main = openmain()
        scan(form)
        Dim found As List(Of String) = rows(form)
        ' Fields are category, key, value name, data, status and kind. Key paths come back
        ' lowercased except the hive name, so the expected path is built the same way.
        Assert.Contains("Phông chữ|" + fonts.ToLower.Replace("hkey_local_machine", "HKEY_LOCAL_MACHINE") + "|Gone (TrueType)|gone.ttf|Không hợp lệ|value", found)
        ' The font whose file exists under Fonts is not reported.
        Assert.DoesNotContain(found, Function(r) r.Contains("Here (TrueType)"))
        ' The App Paths row is matched by its start and end, so the lowercased middle of the path
        ' need not be spelled out.
        Assert.Contains(found, Function(r) r.StartsWith("Chương trình|") And r.EndsWith("\gone.exe||/nowhere/gone.exe|Không hợp lệ|key"))
        Assert.Contains("Các phần mềm|HKEY_CURRENT_USER\software\emptyscan|||Rỗng|key", found)
        ' a .reg dword is hexadecimal: 12 is 0000000C
        Assert.Contains(found, Function(r) r.StartsWith("DLL dùng chung|") And r.EndsWith("|/nowhere/gone.dll|dword:0000000C|Không hợp lệ|value"))
        ' For a file type, the row names the command key and gives the quoted command as its data.
        Assert.Contains("Kiểu tập tin|HKEY_CLASSES_ROOT\gonfile\shell\open\command||""/nowhere/gon.exe"" ""%1""|Command không hợp lệ|key", found)
        ' Category nodes read "name : count", and the root node counts every row.
        Assert.Equal("Phông chữ : 1", form.TV.Nodes(0).Nodes("font").Text)
        Assert.Equal("Tất cả : " & found.Count, form.TV.Nodes(0).Text)
        Assert.Equal("Xong rồi", form.Slb.Text)
    End Sub

    <Fact>
    Public Sub category_filter_sort_and_select_all()
        Dim form As Main = openmain()
        scan(form)
        Dim all As Integer = form.LV.Items.Count
        form.TV.SelectedNode = form.TV.Nodes(0).Nodes("font")
        Assert.All(rows(form), Sub(r) Assert.StartsWith("Phông chữ|", r))
        form.TV.SelectedNode = form.TV.Nodes(0)
        Assert.Equal(all, form.LV.Items.Count)
        ' a row draws a column where its subitem lies: in the row's own line
        Application.DoEvents()
        Assert.All(form.LV.Items.Cast(Of ListViewItem), Sub(item) Assert.Equal(item.Bounds.Y, item.SubItems(4).Bounds.Y))

        ' OnColumnClick is not public, so it is called through reflection to sort on column 1 as a
        ' header click would. The keys must then be in current-culture order.
        form.LV.GetType.GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.LV, {New ColumnClickEventArgs(1)})
        Dim keys As List(Of String) = form.LV.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToList
        Assert.Equal(keys.OrderBy(Function(k) k, StringComparer.CurrentCulture).ToList, keys)

        ' Select all ticks every row in the full list, and select none clears them all.
        form.Butslall.PerformClick()
        Assert.Equal(all, form.LV.CheckedItems.Count)
        form.Butslnone.PerformClick()
        Assert.Equal(0, form.LV.CheckedItems.Count)
    End Sub

    <Fact>
    Public Sub stop_ends_a_running_scan()
        Dim form As Main = openmain()
        ' Stop is pressed straight after starting, and pump(1) runs before the private scanthread
        ' field is read.
        form.Butscan.PerformClick()
        form.Butstop.PerformClick()
        pump(1)
        Assert.False(CType(field(form, "scanthread"), Threading.Thread).IsAlive)
        ' At least one category node has no " : " count, which shows the scan ended before it
        ' reached every category.
        Assert.Contains(form.TV.Nodes(0).Nodes.Cast(Of TreeNode), Function(node) Not node.Text.Contains(" : "))
        ' After a stop the buttons are reset as after a finished scan, and the status reads the
        ' same.
        Assert.True(form.Butscan.Enabled)
        Assert.False(form.Butstop.Enabled)
        Assert.Equal("Xong rồi", form.Slb.Text)
    End Sub
End Class
