Imports System.IO

''' <summary>
''' Lists the backups that Main's Butdel_Click writes into the working folder's
''' RegistryCleanerBackup, and restores or deletes the selected ones.
''' </summary>
Public Class Restore

    ''' <summary>
    ''' The list is read again each time the dialog opens, so a backup made since shows. Line 2 of
    ''' a backup is its time and line 3 its count, as Butdel_Click writes them.
    ''' </summary>
    Private Sub Restore_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible = False Then Exit Sub
        LV.Items.Clear()
        If Directory.Exists(curdir + "\RegistryCleanerBackup") = False Then Exit Sub
        For Each backup As String In Directory.GetFiles(curdir + "\RegistryCleanerBackup", "*.reg")
            Dim lines() As String = File.ReadAllLines(backup)
            Dim item As ListViewItem = LV.Items.Add(Path.GetFileName(backup))
            item.SubItems.Add(lines(2))
            item.SubItems.Add(lines(3))
        Next
    End Sub

    Private Sub Butok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butok.Click
        For Each item As ListViewItem In LV.SelectedItems
            ' Wait is True, so each backup is in the registry before the next one.
            Shell("reg.exe import """ + curdir + "\RegistryCleanerBackup\" + item.Text + """", AppWinStyle.Hide, True)
        Next
    End Sub

    Private Sub Butdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdel.Click
        For Each item As ListViewItem In LV.SelectedItems
            File.Delete(curdir + "\RegistryCleanerBackup\" + item.Text)
            item.Remove()
        Next
    End Sub
End Class
