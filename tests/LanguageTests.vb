''' <summary>
''' Tests the form texts. With HKCU\Software\RegToy's Language set to English, the texts come from
''' the English language file, and a missing file leaves the Vietnamese texts. Gotokey writes the
''' selected row's key to Registry Editor's LastKey. The constructor adds a font value naming
''' gone.ttf, so each scan lists one invalid font row to tick or select. Dispose removes the
''' Language value so each test starts from the default.
''' </summary>
Public Class LanguageTests
    Implements IDisposable
    Const regtoy As String = "HKEY_CURRENT_USER\Software\RegToy"
    Const regedit As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit"

    Sub New()
        setvalue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts", "Gone (TrueType)", "gone.ttf")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' delvalue takes a missing value quietly, as after the second test has already removed it.
        delvalue(regtoy, "Language")
    End Sub

    <Fact>
    Public Sub english_texts_come_from_the_language_file()
        ' Set before openmain, as the form has its texts once it opens.
        setvalue(regtoy, "Language", "English")
        Dim form As Main = openmain()
        Assert.Equal({"Registry errors", "Scan", "Stop", "Select all", "Select none", "Delete", "Restore"}, {form.Butregistry.Text, form.Butscan.Text, form.Butstop.Text, form.Butslall.Text, form.Butslnone.Text, form.Butdel.Text, form.Butrestore.Text})
        Assert.Equal({"Type", "Key", "Name", "Data", "Description"}, form.LV.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        Assert.Equal("Open with Registry Editor", form.Gotokey.Text)
        Assert.Equal({"Windows", "Run MRU", "Map Network Drive MRU"}, {form.TVprivacy.Nodes(0).Text, form.TVprivacy.Nodes(0).Nodes(0).Text, form.TVprivacy.Nodes(2).Nodes(2).Text})
        Assert.Equal({"Clean the checked items", "Enable", "Disable", "Delete", "Open folder", "Refresh", "Name", "Path"}, {form.Butclean.Text, form.Butenable.Text, form.Butdisable.Text, form.Butdelbho.Text, form.Butopenfolder.Text, form.Butrefresh.Text, form.LVbho.Columns(0).Text, form.LVbho.Columns(1).Text})

        scan(form)
        Assert.Equal("Done", form.Slb.Text)
        Assert.Equal("Fonts : 1", form.TV.Nodes(0).Nodes("font").Text)
        Assert.StartsWith("All : ", form.TV.Nodes(0).Text)
        ' rows joins each row's subitem texts with |, so this pins the category, the value name,
        ' its data and the texts after them.
        Assert.Contains(rows(form), Function(r) r.StartsWith("Fonts|") And r.EndsWith("|Gone (TrueType)|gone.ttf|Invalid|value"))

        row(form, "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts", "Gone (TrueType)").Checked = True
        Dim question As Func(Of String) = answer("No")
        form.Butdel.PerformClick()
        Assert.Equal("Are you sure you want to delete all the checked keys?", question())

        Dim texts() As String = Nothing
        ' Restore is shown modally, so the handler is set up before the click; closing the dialog
        ' lets PerformClick return.
        ondialog(Function(dialog) TypeOf dialog Is Restore, Sub(form2)
                                Dim dialog As Restore = form2
                                texts = {dialog.Label1.Text, dialog.Butok.Text, dialog.Butdel.Text, dialog.LV.Columns(0).Text, dialog.LV.Columns(1).Text, dialog.LV.Columns(2).Text}
                                dialog.Close()
                            End Sub)
        form.Butrestore.PerformClick()
        Assert.Equal({"Select a backup, then press Restore to write it back into the registry, or Delete to remove it.", "Restore", "Delete", "File", "Time", "Entries"}, texts)
        Dim help As Func(Of String) = answer("OK")
        form.Buthelp.PerformClick()
        Assert.EndsWith("scan again to find them." + vbCrLf + "This is not a fault of the program.", help())
    End Sub

    <Fact>
    Public Sub a_missing_language_file_leaves_the_vietnamese_texts()
        setvalue(regtoy, "Language", "Klingon")
        ' The message naming the missing file comes while the form opens, so its answer is set up
        ' first.
        Dim shown As Func(Of String) = answer("OK")
        Dim form As Main = openmain()
        Assert.Contains("Klingon.txt", shown())
        Assert.Equal("Tìm", form.Butscan.Text)
        delvalue(regtoy, "Language")
        ' With no Language value, language falls back to Việt Nam.
        Assert.Equal("Việt Nam", language)
    End Sub

    <Fact>
    Public Sub gotokey_opens_registry_editor_at_the_selected_row()
        ' A known LastKey shows that Gotokey with no row selected writes nothing.
        setvalue(regedit, "LastKey", "unchanged")
        Dim form As Main = openmain()
        scan(form)
        form.Gotokey.PerformClick()
        Assert.Equal("unchanged", getvalue(regedit, "LastKey"))
        Dim item As ListViewItem = row(form, "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts", "Gone (TrueType)")
        item.Selected = True
        form.Gotokey.PerformClick()
        Assert.Equal("My Computer\" + item.SubItems(1).Text, getvalue(regedit, "LastKey"))
        setvalue(regedit, "LastKey", "unchanged")
        ' OnDoubleClick raises LV's DoubleClick as a user's double-click would, and must open
        ' Registry Editor at the same key.
        form.LV.GetType.GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.LV, {EventArgs.Empty})
        Assert.Equal("My Computer\" + item.SubItems(1).Text, getvalue(regedit, "LastKey"))
    End Sub
End Class
