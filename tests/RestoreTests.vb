''' <summary>
''' Checks the Restore dialog against backups made by deleting scanned entries. DeleteTests.scanned
''' gives a Main with entries ticked. deleted answers Yes, presses Butdel and takes the greatest
''' file name in DeleteTests.backups as the new backup. onrestore hands ondialog a match for Restore
''' and an action, then clicks Butrestore, so the action runs on the shown dialog before it is
''' closed. The constructor empties the backups folder first, so each test lists only the backups it
''' made.
''' </summary>
Public Class RestoreTests
    Sub New()
        If Directory.Exists(DeleteTests.backups) Then Directory.Delete(DeleteTests.backups, True)
    End Sub

    ''' <summary>
    ''' Deletes what DeleteTests.scanned ticked through Main and gives the backup's file name.
    ''' </summary>
    Function deleted(ByVal form As Main) As String
        ' The answer is set before the click, so the confirmation that Butdel raises gets Yes.
        answer("Yes")
        form.Butdel.PerformClick()
        ' Max compares full paths as strings. With two backups present, the newer one must have
        ' the greater name.
        Return Path.GetFileName(Directory.GetFiles(DeleteTests.backups).Max)
    End Function

    ''' <summary>
    ''' Opens Restore from Main's button and runs action on it while it is shown.
    ''' </summary>
    Sub onrestore(ByVal form As Main, ByVal action As Action(Of Restore))
        ' The handler is given before the click that shows the dialog. It closes the dialog after
        ' action so the test carries on.
        ondialog(Function(dialog) TypeOf dialog Is Restore, Sub(dialog)
                     action(dialog)
                     dialog.Close()
                 End Sub)
        form.Butrestore.PerformClick()
    End Sub

    Function listed(ByVal dialog As Restore) As List(Of String)
        Return dialog.LV.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(name) name).ToList
    End Function

    <Fact>
    Public Sub restore_writes_the_selected_backup_back()
        Dim form As Main = DeleteTests.scanned()
        Dim key As String = exported(DeleteTests.apppath)
        Dim backup As String = deleted(form)
        Dim item As ListViewItem = Nothing
        onrestore(form, Sub(dialog)
                            item = dialog.LV.Items(0)
                            item.Selected = True
                            dialog.Butok.PerformClick()
                        End Sub)
        Assert.Equal({backup, "3"}, {item.Text, item.SubItems(2).Text})
        Assert.True(Date.Parse(item.SubItems(1).Text) > Now.AddMinutes(-1))
        ' Restoring must rebuild the app path key exactly as it was exported before the delete. It
        ' must also recreate the empty key and bring back the SharedDlls dword 12, written as hex
        ' 0000000c.
        Assert.Equal(key, exported(DeleteTests.apppath))
        Assert.Contains("[HKEY_CURRENT_USER\software\emptydeltest]", exported(DeleteTests.emptykey))
        Assert.Contains("""/nowhere/deltest.dll""=dword:0000000c", exported(DeleteTests.shareddlls))
    End Sub

    <Fact>
    Public Sub restore_lists_new_backups_and_deletes_the_selected_one()
        Dim form As Main = DeleteTests.scanned()
        Dim first As String = deleted(form)
        ' The first opening lists exactly the one backup made so far.
        onrestore(form, Sub(dialog) Assert.Equal({first}, listed(dialog)))

        ' a backup made while the program runs shows the next time the dialog opens
        Threading.Thread.Sleep(1000)
        ' A second scanned form is deleted a second later, giving a second backup file.
        form = DeleteTests.scanned()
        Dim second As String = deleted(form)
        onrestore(form, Sub(dialog)
                            Assert.Equal({first, second}, listed(dialog))
                            ' with nothing selected, both buttons do nothing
                            dialog.Butdel.PerformClick()
                            dialog.Butok.PerformClick()
                            Assert.Equal({first, second}, listed(dialog))
                            dialog.LV.FindItemWithText(first).Selected = True
                            ' Deleting the selected backup drops it from the list. The last
                            ' assertion shows it is also gone from disk.
                            dialog.Butdel.PerformClick()
                            Assert.Equal({second}, listed(dialog))
                        End Sub)
        Assert.Equal({second}, Directory.GetFiles(DeleteTests.backups).Select(Function(f) Path.GetFileName(f)))
    End Sub
End Class
