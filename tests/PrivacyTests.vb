''' <summary>
''' Exercises the privacy and helper tabs of Main through its buttons, tree and lists. Each test
''' seeds registry keys and values, opens the form, presses Butprivacy and then checks what the
''' registry holds afterwards. The first two tests tick or untick nodes in TVprivacy and press
''' Butclean, asserting which whole keys vanish and which single values go while their neighbours
''' stay. The third seeds Browser Helper Object keys and their CLSID entries, then drives LVbho
''' through ticking, selecting, Butdisable, Butenable, Butrefresh and Butdelbho, reading rows back
''' through helperrows. A helper key whose name ends in "-" is the unticked, disabled form of the
''' same CLSID.
''' </summary>
Public Class PrivacyTests
    Const explorer As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer"
    Const regedit As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit"
    Const word As String = "HKEY_CURRENT_USER\Software\Microsoft\Office\11.0\Word\Data"
    Const helpers As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Browser Helper Objects"
    ''' <summary>
    ''' CLSID-shaped names used both as helper subkeys and as HKEY_CLASSES_ROOT\CLSID keys.
    ''' </summary>
    Const a As String = "{aaaaaaaa-0000-0000-0000-000000000001}"
    Const b As String = "{bbbbbbbb-0000-0000-0000-000000000002}"
    Const c As String = "{cccccccc-0000-0000-0000-000000000003}"

    <Fact>
    Public Sub clean_removes_what_the_ticked_items_name()
        ' Most of these values sit where a ticked item should clean. TrayNotify\Third and the
        ' Regedit Favorites value check that cleaning stops at what the items name.
        setvalue(explorer + "\RunMRU", "a", "notepad")
        setvalue(explorer + "\RecentDocs\.txt", "0", "x.txt")
        setvalue(explorer + "\TrayNotify", "IconStreams", New Byte() {1}, RegistryValueKind.Binary)
        setvalue(explorer + "\TrayNotify", "PastIconsStream", New Byte() {2}, RegistryValueKind.Binary)
        setvalue(explorer + "\TrayNotify", "Third", "kept")
        setvalue(explorer + "\ComDlg32\LastVisitedMRU", "a", "x")
        setvalue(explorer + "\ComDlg32\OpenSaveMRU\txt", "a", "x.txt")
        setvalue(explorer + "\CopyMoveTo", "LastFolder", "/tmp")
        setvalue(regedit, "LastKey", "My Computer\HKEY_CURRENT_USER")
        setvalue(regedit + "\Favorites", "Mine", "My Computer\HKEY_CURRENT_USER\Software")
        setvalue(word, "Settings", New Byte() {3}, RegistryValueKind.Binary)
        setvalue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\TypedURLs", "url1", "http://example.com/")
        Dim form As Main = openmain()
        ' Butclean acts on the nodes as they are ticked when the form opens.
        form.Butprivacy.PerformClick()
        form.Butclean.PerformClick()

        ' These whole keys are expected to be gone. RecentDocs goes even though only its .txt
        ' subkey was seeded, and OpenSaveMRU goes although its data lay in the txt subkey.
        For Each key As String In {explorer + "\RunMRU", explorer + "\RecentDocs", explorer + "\ComDlg32\LastVisitedMRU", explorer + "\ComDlg32\OpenSaveMRU", "HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\TypedURLs"}
            Assert.False(keyexists(key), key)
        Next
        ' In TrayNotify only the two stream values go, and Third stays, so this item deletes
        ' values rather than the key.
        Assert.Null(getvalue(explorer + "\TrayNotify", "IconStreams"))
        Assert.Null(getvalue(explorer + "\TrayNotify", "PastIconsStream"))
        Assert.Equal("kept", getvalue(explorer + "\TrayNotify", "Third"))
        Assert.Null(getvalue(explorer + "\CopyMoveTo", "LastFolder"))
        Assert.Null(getvalue(regedit, "LastKey"))
        Assert.Null(getvalue(word, "Settings"))
        ' Registry Editor Favorites is unticked at start
        Assert.NotNull(getvalue(regedit + "\Favorites", "Mine"))
    End Sub

    <Fact>
    Public Sub unticking_a_group_unticks_its_children()
        setvalue(word, "Settings", New Byte() {3}, RegistryValueKind.Binary)
        Dim form As Main = openmain()
        ' Only the group node is unticked. The assertion shows the form passes this on to every
        ' child of software, so the later clean leaves the Word data in place.
        form.TVprivacy.Nodes("software").Checked = False
        Assert.All(form.TVprivacy.Nodes("software").Nodes.Cast(Of TreeNode), Sub(node) Assert.False(node.Checked))
        form.Butprivacy.PerformClick()
        form.Butclean.PerformClick()
        Assert.NotNull(getvalue(word, "Settings"))
    End Sub

    ''' <summary>
    ''' Flattens each LVbho row to name|server file|CLSID|ticked|red and sorts the rows ordinally,
    ''' so comparisons don't depend on list order. An enabled helper whose server file exists gives
    ''' "Helper A|&lt;path&gt;|{aaaa…}|True|False". The rows for c and d start with "{", which sorts
    ''' after "H", so they come last.
    ''' </summary>
    Function helperrows(ByVal form As Main) As List(Of String)
        Return form.LVbho.Items.Cast(Of ListViewItem).Select(Function(i) i.Text + "|" + i.SubItems(1).Text + "|" + i.SubItems(2).Text + "|" + i.Checked.ToString + "|" + (i.ForeColor = Color.Red).ToString).OrderBy(Function(r) r, StringComparer.Ordinal).ToList
    End Function

    <Fact>
    Public Sub helpers_are_listed_enabled_disabled_inspected_and_removed()
        ' Helper A's server is a file in the working directory, so its row is not red and LVinfo
        ' has a real file to describe.
        Dim file As String = Path.GetFullPath("RegistryCleaner.exe")
        ' a is enabled and holds a value, b is stored under its "-" name, and c has no CLSID
        ' entry.
        setvalue(helpers + "\" + a, "NoExplorer", 1, RegistryValueKind.DWord)
        setvalue(helpers + "\" + b + "-", Nothing, Nothing)
        setvalue(helpers + "\" + c, Nothing, Nothing)
        setvalue("HKEY_CLASSES_ROOT\CLSID\" + a, "", "Helper A")
        setvalue("HKEY_CLASSES_ROOT\CLSID\" + a + "\InprocServer32", "", file)
        setvalue("HKEY_CLASSES_ROOT\CLSID\" + b, "", "Helper B")
        setvalue("HKEY_CLASSES_ROOT\CLSID\" + b + "\InprocServer32", "", "/nowhere/b.dll")
        Dim form As Main = openmain()
        form.Butprivacy.PerformClick()
        form.TabControl1.SelectedTab = form.TP2
        ' b shows unticked and red because its server path is missing. c, with no CLSID entry, is
        ' listed with its CLSID as the name and an empty file, in red.
        Assert.Equal({"Helper A|" + file + "|" + a + "|True|False", "Helper B|/nowhere/b.dll|" + b + "|False|True", c + "||" + c + "|True|True"}, helperrows(form))

        Dim first As ListViewItem = form.LVbho.FindItemWithText("Helper A")
        ' Unticking at once renames the key to its "-" form and carries its NoExplorer value with
        ' it. Ticking moves it back.
        first.Checked = False
        Assert.False(keyexists(helpers + "\" + a))
        Assert.Equal(1, getvalue(helpers + "\" + a + "-", "NoExplorer"))
        first.Checked = True
        Assert.Equal(1, getvalue(helpers + "\" + a, "NoExplorer"))
        Assert.False(keyexists(helpers + "\" + a + "-"))

        ' Selecting a row fills LVinfo with nine rows about the server file, starting with File
        ' Version.
        first.Selected = True
        Assert.Equal("File Version", form.LVinfo.Items(0).Text)
        Assert.Equal(9, form.LVinfo.Items.Count)
        form.Butdisable.PerformClick()
        Assert.True(keyexists(helpers + "\" + a + "-"))
        form.Butenable.PerformClick()
        Assert.True(keyexists(helpers + "\" + a))

        ' a CLSID with no server key is listed red, as a missing server file is
        Dim d As String = "{dddddddd-0000-0000-0000-000000000004}"
        setvalue(helpers + "\" + d, Nothing, Nothing)
        setvalue("HKEY_CLASSES_ROOT\CLSID\" + d, "", "Helper D")
        form.Butrefresh.PerformClick()
        ' Refresh reads the helpers key again, so d joins the three earlier rows, making four.
        Assert.Equal(4, form.LVbho.Items.Count)
        Assert.Contains("Helper D||" + d + "|True|True", helperrows(form))

        form.LVbho.FindItemWithText("Helper A").Selected = True
        form.LVbho.FindItemWithText("Helper B").Selected = True
        ' Both selected keys are removed under the names they hold now, including b's "-" form,
        ' which leaves c and d listed.
        form.Butdelbho.PerformClick()
        Assert.False(keyexists(helpers + "\" + a))
        Assert.False(keyexists(helpers + "\" + b + "-"))
        Assert.Equal(2, form.LVbho.Items.Count)
        ' Removes the whole helpers tree this test seeded.
        delkeytree(helpers)
    End Sub
End Class
