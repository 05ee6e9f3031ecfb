' Scans the Windows registry for entries whose file, folder, class or key target no longer exists,
' lists them, and deletes checked entries after writing a .reg backup. It also clears fixed
' privacy keys and enables, disables or removes browser helper objects. Butscan_Click starts
' startscan on a worker thread, which calls scan for each checked child of TV.Nodes(0); scan
' dispatches by node Name to one scanner, and every finding goes through the five-argument additem
' into both l and LV. Worker code touches controls only through Me.Invoke or the callback helpers,
' while section, count and total are shared between the worker and the UI. detectnodename must run
' after loadlanguage and before any scan, because every caption is rebuilt from its snapshot.
Imports System.Threading
Imports Microsoft.Win32
Imports System.IO

Public Class Main
    ''' <summary>
    ''' Holds a copy of every row found in the current scan, across all categories. TV_AfterSelect
    ''' refills LV from it when filtering, and Butdel_Click rebuilds it from the rows left in LV
    ''' after a deletion.
    ''' </summary>
    Dim l As New List(Of ListViewItem)
    ''' <summary>
    ''' Caption of the category being scanned. scan sets it before dispatching, and additem stamps
    ''' it into each row's first column, which TV_AfterSelect later compares against to filter rows
    ''' by category.
    ''' </summary>
    Dim section As String
    ''' <summary>
    ''' Rows found in the current category; scan resets it to 0 and appends it to the node caption
    ''' when the category ends.
    ''' </summary>
    Dim count As Integer
    ''' <summary>
    ''' Rows found across the whole run. Butscan_Click resets it, additem raises it, and
    ''' Butdel_Click recounts it from LV after deleting.
    ''' </summary>
    Dim total As Integer
    ''' <summary>
    ''' Backup writer that is open only inside Butdel_Click's Try block; backupkey and backupvalue
    ''' write to it and assume it is already open.
    ''' </summary>
    Dim write As StreamWriter
    ''' <summary>
    ''' Stays Nothing until the first scan starts; Butstop_Click calls Abort on it.
    ''' </summary>
    Dim scanthread As Thread = Nothing

    ''' <summary>
    ''' Each delegate matches one marshalling helper's signature, so that helper can hand itself to
    ''' Me.Invoke when called from the worker thread.
    ''' </summary>
    Delegate Sub SetItemCallback(ByVal item As ListViewItem)
    Delegate Sub SetTextCallback(ByVal node As TreeNode, ByVal text As String)
    Delegate Sub SetButtonCallback(ByVal canscan As Boolean, ByVal canstop As Boolean)
    Delegate Sub SetNodeCallback(ByVal node As TreeNode)

    ''' <summary>
    ''' Message texts, read by index. Index 0 is the count template shown in Slbcount with {0}
    ''' replaced by total, 1 is the status after a scan or deletion, 2 is the delete confirmation, 3
    ''' is the status during deletion, and 4 is the Buthelp message. loadlanguage overwrites them in
    ''' index order.
    ''' </summary>
    Dim str() As String = {"Đã tìm thấy : {0}", "Xong rồi", "Bạn có chắc là muốn xóa tất cả những khóa được chọn", "Đang xóa", "Khi bạn xóa ~ khóa trong mục 'Kiểu tập tin' và 'ActiveX & COM' , có thể sẽ có thêm giá trị không hợp lệ trong registry , bạn nên kiểm tra lại để tìm tụi nó . Đây không phải lỗi của chương trình"}
    ''' <summary>
    ''' Row descriptions, read by index. Scanners use 0 when a whole key or value has no data, 1 as
    ''' a template for an empty named part, 2 when a target is missing, and 3 as a template for a
    ''' named part whose target is missing. loadlanguage overwrites them in order.
    ''' </summary>
    Dim ds() As String = {"Rỗng", "{0} rỗng", "Không hợp lệ", "{0} không hợp lệ"}
    ''' <summary>
    ''' Opened writable by detectbho and stays Nothing when the key is absent. LVbho_ItemChecked
    ''' renames its subkeys and Butdelbho_Click deletes them.
    ''' </summary>
    Dim bho As RegistryKey
    ''' <summary>
    ''' loadedbho stays False while detectbho fills the list. Setting item.Checked there raises
    ''' ItemChecked, and without this guard every row loaded would rename its key in the registry.
    ''' </summary>
    Dim loadedbho As Boolean = False

    ''' <summary>
    ''' Translation runs before detectnodename, so nodename records translated captions. detectbho
    ''' runs last, and LVbho filling is guarded by loadedbho.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetProcessWorkingSetSize()
        Icon = My.Resources.registrycleaner
        ' The built-in texts are kept for this language name. For any other name the file is
        ' loaded, and a failure part way leaves the texts replaced so far in place after showing
        ' the error.
        If language <> "Việt Nam" Then
            Try
                loadlanguage()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        detectnodename()
        TV.ExpandAll()
        TVprivacy.ExpandAll()
        detectbho()
    End Sub

    ''' <summary>
    ''' Texts are assigned strictly by line order after the section header, one line per control or
    ''' array slot. Adding or reordering a control here therefore shifts every following line of
    ''' every language file. Each {ENTER} marker in a line is replaced with xd. If the file is
    ''' short, or the header is missing, ReadLine returns Nothing and the following ToUpper or
    ''' Replace throws; Main_Load catches and shows that exception.
    ''' </summary>
    Public Sub loadlanguage()
        Using sr As StreamReader = File.OpenText(curdir + "\Language\" + language + ".txt")
            While sr.ReadLine.ToUpper <> "[REGISTRY CLEANER]"
            End While
            sr.ReadLine() ' the section's own title line

            ' The array mixes unrelated control and node types, so obj.text is resolved by late
            ' binding at run time.
            For Each obj In { _
            Butregistry, Butprivacy, Butscan, Butrestore, CMS.Items(0), TV.Nodes(0)}
                obj.text = sr.ReadLine.Replace("{ENTER}", xd)
            Next
            ' One line per direct child of TV.Nodes(0), in node order, which detectnodename later
            ' copies into nodename.
            For i As Integer = 0 To TV.Nodes(0).Nodes.Count - 1
                TV.Nodes(0).Nodes(i).Text = sr.ReadLine.Replace("{ENTER}", xd)
            Next
            ' Only columns 0 to 3 come from the file; column 4 takes s(20) further down.
            For i = 0 To 3
                LV.Columns(i).Text = sr.ReadLine.Replace("{ENTER}", xd)
            Next
            ' str and ds are overwritten in place, so the file's lines must follow their index
            ' order exactly.
            For i = 0 To str.Length - 1
                str(i) = sr.ReadLine.Replace("{ENTER}", xd)
            Next
            For i = 0 To ds.Length - 1
                ds(i) = sr.ReadLine.Replace("{ENTER}", xd)
            Next

            ' s is a shared word list indexed by fixed positions: 0, 1, 6, 7, 8, 17, 18, 20, 21
            ' and 22 are used below and in the Restore captions.
            Dim s As String() = loadgeneralword()
            With Restore
                ' Two column captions and the label of the Restore dialog are read from the file;
                ' its first column and buttons reuse s and Butrestore's new text.
                For Each obj In {.LV.Columns(1), .LV.Columns(2), .Label1}
                    obj.Text = sr.ReadLine.Replace("{ENTER}", xd)
                Next
                .LV.Columns(0).Text = s(1)
                .Butdel.Text = s(6)
                .Butok.Text = Butrestore.Text
            End With

            TP1.Text = sr.ReadLine.Replace("{ENTER}", xd)
            ' Walks the privacy tree depth first: each top node's line is followed by one line per
            ' child, so the file must list groups and children in the same order.
            For Each node As TreeNode In TVprivacy.Nodes
                node.Text = sr.ReadLine.Replace("{ENTER}", xd)
                For Each subnode As TreeNode In node.Nodes
                    subnode.Text = sr.ReadLine.Replace("{ENTER}", xd)
                Next
            Next

            Butclean.Text = sr.ReadLine.Replace("{ENTER}", xd)
            Butenable.Text = sr.ReadLine.Replace("{ENTER}", xd)
            Butdisable.Text = sr.ReadLine.Replace("{ENTER}", xd)

            ' These captions come from the shared word list rather than this file's section, so
            ' they take no lines from sr.
            Butstop.Text = s(21)
            Butdel.Text = s(6)
            Butslall.Text = s(7)
            Butslnone.Text = s(8)
            LV.Columns(4).Text = s(20)

            LVbho.Columns(0).Text = s(0)
            LVbho.Columns(1).Text = s(18)

            Butdelbho.Text = s(6)
            Butopenfolder.Text = s(22)
            Butrefresh.Text = s(17)
        End Using
    End Sub

    ''' <summary>
    ''' Sixteen slots. Indices 0 to 14 hold the captions of the first fifteen children of
    ''' TV.Nodes(0), matching the fifteen cases in scan, and index 15 holds the root caption.
    ''' </summary>
    Dim nodename(15) As String
    ''' <summary>
    ''' Captures the captions before any " : n" count is appended. startscan, scan and showresult
    ''' rebuild captions from this snapshot, so it must be taken after translation and before the
    ''' first scan. TV.Nodes(0) needs at least fifteen children or the loop throws.
    ''' </summary>
    Public Sub detectnodename()
        ' the last entry holds the root's text
        nodename(nodename.Length - 1) = TV.Nodes(0).Text
        For i = 0 To nodename.Length - 2
            nodename(i) = TV.Nodes(0).Nodes(i).Text
        Next
    End Sub

    ''' <summary>
    ''' A new comparer on the clicked column index is installed and applied on each click.
    ''' Butscan_Click removes it so that rows arriving during a scan are not re-sorted.
    ''' </summary>
    Private Sub LV_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LV.ColumnClick
        LV.ListViewItemSorter = New ListViewItemComparer(e.Column)
        LV.Sort()
    End Sub

    ''' <summary>
    ''' Touches only the rows currently shown in LV, which after filtering may be just one
    ''' category's rows.
    ''' </summary>
    Private Sub Butslall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butslall.Click
        For Each item As ListViewItem In LV.Items
            item.Checked = True
        Next
    End Sub

    Private Sub Butslnone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butslnone.Click
        For Each item As ListViewItem In LV.Items
            item.Checked = False
        Next
    End Sub

    Private Sub Butrestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butrestore.Click
        Restore.ShowDialog()
    End Sub

    ''' <summary>
    ''' Aborting the worker ends its scan at once. showresult then runs here on the UI thread, where
    ''' its Invoke calls execute directly, and rows already added stay listed.
    ''' </summary>
    Private Sub Butstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butstop.Click
        scanthread.Abort()
        showresult()
    End Sub

    ''' <summary>
    ''' Checking or clearing the node named all copies that state to its direct children. Each child
    ''' change raises AfterCheck again, but the children are not named all, so the cascade stops
    ''' there.
    ''' </summary>
    Private Sub TV_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterCheck
        If e.Node.Name = "all" Then
            If e.Node.Checked Then
                For Each subnode As TreeNode In e.Node.Nodes
                    subnode.Checked = True
                Next
            Else
                For Each subnode As TreeNode In e.Node.Nodes
                    subnode.Checked = False
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds LV from l. The node named all shows every row. A green or red node, meaning its
    ''' scan finished, shows only the rows whose first column equals its caption without the count.
    ''' Black or blue nodes leave LV empty.
    ''' </summary>
    Private Sub TV_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterSelect
        LV.Items.Clear()
        If e.Node.Name = "all" Then
            For Each item As ListViewItem In l
                LV.Items.Add(item)
            Next
        ElseIf e.Node.ForeColor = Color.Green Or e.Node.ForeColor = Color.Red Then
            ' Strips the " : n" suffix. For a caption "Fonts : 3" the colon is at 6, and Remove(5)
            ' keeps "Fonts", dropping the space too. This matches the section text additem stamped
            ' on each row.
            Dim pos As Integer = TV.SelectedNode.Text.IndexOf(":")
            Dim temp As String = TV.SelectedNode.Text.Remove(pos - 1)
            For Each item As ListViewItem In l
                If item.Text = temp Then
                    LV.Items.Add(item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' All per-run state is cleared on the UI thread before the worker starts, so startscan never
    ''' sees rows from a previous run. The buttons are switched after Start, leaving only Stop
    ''' usable while scanning.
    ''' </summary>
    Private Sub Butscan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butscan.Click
        total = 0
        l.Clear()
        LV.ListViewItemSorter = Nothing
        LV.Items.Clear()
        Slbcount.Text = ""
        scanthread = New Thread(AddressOf startscan)
        scanthread.Start()
        enablebutton(False, True)
    End Sub

    ''' <summary>
    ''' Runs on the worker at the end of startscan, or on the UI thread from Butstop_Click, so every
    ''' control access goes through Invoke or a marshalling helper. The root caption becomes "name :
    ''' total". Selecting the root lets TV_AfterSelect refill LV from l when that changes the
    ''' selection.
    ''' </summary>
    Public Sub showresult()
        changetext(TV.Nodes(0), nodename(nodename.Length - 1) + " : " + CStr(total))
        setnode(TV.Nodes(0))
        Me.Invoke(Sub() Slb.Text = str(1))
        Me.Invoke(Sub() Slbcount.Text = "")
        enablebutton(True, False)
    End Sub

    ''' <summary>
    ''' The first pass strips the counts and black-paints every category, so results from an earlier
    ''' run do not look current. The second pass scans only the checked children, in tree order. The
    ''' worker reads node.Checked directly, without marshalling.
    ''' </summary>
    Sub startscan()
        changetext(TV.Nodes(0), nodename(nodename.Length - 1))
        For Each node As TreeNode In TV.Nodes(0).Nodes
            changetext(node, nodename(node.Index))
            Me.Invoke(Sub() node.ForeColor = Color.Black)
        Next

        For Each node As TreeNode In TV.Nodes(0).Nodes
            If node.Checked Then
                ' node.Index doubles as the nodename index and as the child index that scan
                ' paints.
                scan(node.Index)
            End If
        Next
        showresult()
    End Sub

    ''' <summary>
    ''' Me.Invoke blocks until the UI thread has added the row, so the worker never runs ahead of
    ''' LV. The same pattern is used in changetext, enablebutton and setnode.
    ''' </summary>
    Public Sub additem(ByVal item As ListViewItem)
        If SS.InvokeRequired Then
            Dim d As New SetItemCallback(AddressOf additem)
            Me.Invoke(d, New Object() {item})
        Else
            LV.Items.Add(item)
        End If
    End Sub

    Public Sub changetext(ByVal node As TreeNode, ByVal text As String)
        If TV.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf changetext)
            Me.Invoke(d, New Object() {node, text})
        Else
            ' Reached on the UI thread, either directly or through the Invoke above it.
            node.Text = text
        End If
    End Sub

    Public Sub enablebutton(ByVal canscan As Boolean, ByVal canstop As Boolean)
        If TS.InvokeRequired Then
            Dim d As New SetButtonCallback(AddressOf enablebutton)
            Me.Invoke(d, New Object() {canscan, canstop})
        Else
            ' canscan and canstop are set together, so Scan and Stop are toggled as a pair:
            ' (False, True) while scanning, (True, False) afterwards.
            Butscan.Enabled = canscan
            Butstop.Enabled = canstop
        End If
    End Sub

    Public Sub setnode(ByVal node As TreeNode)
        If TV.InvokeRequired Then
            Dim d As New SetNodeCallback(AddressOf setnode)
            Me.Invoke(d, New Object() {node})
        Else
            ' Changing SelectedNode can raise TV_AfterSelect, which repopulates LV.
            TV.SelectedNode = node
        End If
    End Sub

    ''' <summary>
    ''' i is both the child index of TV.Nodes(0) and the nodename index. The node is blue while it
    ''' runs, then green, or red if the scanner threw. A node Name that matches no case scans
    ''' nothing and ends green with a count of 0. When Butstop aborts the thread, the runtime
    ''' rethrows the abort at the end of the Catch block, so the two lines after it are skipped and
    ''' the node stays blue without a count.
    ''' </summary>
    Public Sub scan(ByVal i As Integer)
        ' Must be set before the scanner runs, because additem reads section for every row.
        section = nodename(i)
        Me.Invoke(Sub() TV.Nodes(0).Nodes(i).ForeColor = Color.Blue)
        count = 0
        Dim done As Color = Color.Green
        Try
            Select Case TV.Nodes(0).Nodes(i).Name.ToLower
                Case "filetype"
                    scanfiletype()
                Case "activexcom"
                    scanactivexcom()
                Case "shareddll"
                    scanshareddll()
                Case "knowndll"
                    scanknowndll()
                Case "codec"
                    scancodec()
                Case "htmlhelp"
                    scanhtmlhelp()
                Case "font"
                    scanfont()
                Case "sound"
                    scansound()
                Case "keyboard"
                    scankeyboard()
                Case "startmenu"
                    scanstartmenu()
                Case "software"
                    scanunusedsoftware()
                Case "apppath"
                    scanapp()
                Case "history"
                    scanhistory()
                Case "path"
                    scanpath()
                Case "installerfolder"
                    scaninsdir()
            End Select
        Catch
            ' a scanner that stops part way is marked red, and its rows are still listed
            done = Color.Red
        End Try
        ' done stays Green unless the Catch ran; rows added before a failure remain in l and LV.
        Me.Invoke(Sub() TV.Nodes(0).Nodes(i).ForeColor = done)
        changetext(TV.Nodes(0).Nodes(i), nodename(i) + " : " + CStr(count))
    End Sub


    ''' <summary>
    ''' Builds a row with six columns: section, key path, value name, value data, description and
    ''' deltype. Butdel_Click relies on this layout, reading column 1 as the key, column 2 as the
    ''' value name, column 3 as the data, and column 5 ("key" or "value") to choose between deleting
    ''' the whole key and one value.
    ''' </summary>
    Public Sub additem(ByVal key As String, ByVal valuename As String, ByVal valuedata As String, ByVal desc As String, ByVal deltype As String)
        ' Both counters are raised on the worker thread, and total is also read by UI-thread code.
        count += 1
        total += 1
        Dim item As New ListViewItem
        item.Text = section
        item.SubItems.Add(key)
        item.SubItems.Add(valuename)
        item.SubItems.Add(valuedata)
        item.SubItems.Add(desc)
        item.SubItems.Add(deltype)
        ' l keeps a copy while LV gets the original. A ListViewItem can sit in only one list at a
        ' time, and l must survive LV.Items.Clear when the user filters by category.
        l.Add(copyitem(item))
        additem(item)
        ' The count label is refreshed after every row, through a blocking Invoke.
        Me.Invoke(Sub() Slbcount.Text = str(0).Replace("{0}", total))
    End Sub

    ''' <summary>
    ''' Makes two passes. The first goes over every HKCR subkey; extension keys starting with "."
    ''' also get ProgID, OpenWithList, OpenWithProgids and PersistentHandler checks. Every key gets
    ''' the DefaultIcon, shell verb, CurVer and CLSID checks. The second pass covers the per-user
    ''' FileExts entries. A key flagged as a whole skips its remaining checks through Continue For.
    ''' </summary>
    Public Sub scanfiletype()
        Dim classesroot As RegistryKey = Registry.ClassesRoot
        Dim clsid As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID")
        Dim application As RegistryKey = classesroot.OpenSubKey("Applications")
        ' The registered application names under HKCR\Applications are read once and reused by
        ' both passes for existstring lookups.
        Dim appname() As String = application.GetSubKeyNames
        Dim subkey As RegistryKey
        Dim curver, value As String

        Me.Invoke(Sub() Slb.Text = classesroot.Name)
        For Each filetypename As String In classesroot.GetSubKeyNames
            subkey = classesroot.OpenSubKey(filetypename)
            ' A key flagged as having no data is reported once and its sub-checks are skipped.
            If isnodata(subkey) Then
                additem(subkey.Name, "", "", ds(0), "key")
                Continue For
            End If

            '.xxx & xxxx_auto_file split
            If filetypename(0) = "." Then '.xxx section
                '(default) value
                Dim progid As String = subkey.GetValue("", "")
                ' An empty default value is not checked. Only a default that names a ProgID with
                ' no HKCR key flags the whole extension key, with that ProgID shown as data.
                If progid.Length > 0 Then
                    If classesroot.OpenSubKey(progid) Is Nothing Then
                        additem(subkey.Name, "", progid, ds(2), "key")
                        Continue For
                    End If
                End If
                '
                'OpenWithList
                Dim OpenWithList As RegistryKey = subkey.OpenSubKey("OpenWithList")
                If OpenWithList IsNot Nothing Then
                    ' An OpenWithList key with no subkeys is flagged as empty. Otherwise each
                    ' subkey is flagged when its name is not in appname, and the row path ends
                    ' with that subkey.
                    If OpenWithList.GetSubKeyNames.Length = 0 Then
                        additem(OpenWithList.Name, "", "", ds(1).Replace("{0}", "OpenWithList"), "key")
                    Else
                        For Each app As String In OpenWithList.GetSubKeyNames
                            If existstring(appname, app) = False Then
                                additem(OpenWithList.Name + "\" + app, "", "", ds(3).Replace("{0}", app), "key")
                            End If
                        Next
                    End If
                End If
                '
                'OpenWithProgids
                Dim OpenWithProgids As RegistryKey = subkey.OpenSubKey("OpenWithProgids")
                If OpenWithProgids IsNot Nothing Then
                    If OpenWithProgids.GetValueNames.Length = 0 Then
                        additem(OpenWithProgids.Name, "", "", ds(1).Replace("{0}", "OpenWithProgids"), "key")
                    Else
                        ' Each value name here is expected to be an HKCR key name. Missing ones
                        ' produce "value" rows, so only that value would be deleted, not the
                        ' OpenWithProgids key.
                        For Each valuename As String In OpenWithProgids.GetValueNames
                            If classesroot.OpenSubKey(valuename) Is Nothing Then
                                additem(OpenWithProgids.Name, valuename, "", ds(3).Replace("{0}", valuename), "value")
                            End If
                        Next
                    End If
                End If
                '
                'PersistentHandler
                Dim PersistentHandler As RegistryKey = subkey.OpenSubKey("PersistentHandler")
                If PersistentHandler IsNot Nothing Then
                    ' The default value must name a subkey of HKCR\CLSID; an empty default flags
                    ' the key as empty.
                    value = PersistentHandler.GetValue("", "")
                    If value = "" Then
                        additem(PersistentHandler.Name, "", "", ds(1).Replace("{0}", "PersistentHandler"), "key")
                    Else
                        If clsid.OpenSubKey(value) Is Nothing Then
                            additem(PersistentHandler.Name, "", "", ds(3).Replace("{0}", "PersistentHandler"), "key")
                        End If
                    End If
                End If
                '
            End If
            'DefaultIcon
            Dim DefaultIcon As RegistryKey = subkey.OpenSubKey("DefaultIcon")
            If DefaultIcon IsNot Nothing Then
                value = DefaultIcon.GetValue("", "")
                If value = "" Then
                    additem(DefaultIcon.Name, "", "", ds(1).Replace("{0}", "DefaultIcon"), "key")
                Else
                    ' The path is taken from the value by getpath. When getpath returns an empty
                    ' string, nothing is checked.
                    Dim path As String = getpath(value)
                    If path.Length > 0 Then
                        If File.Exists(path) = False Then
                            additem(DefaultIcon.Name, "", value, ds(3).Replace("{0}", "DefaultIcon"), "key")
                        End If
                    End If
                End If
            End If
            'Shell
            Dim shell As RegistryKey = subkey.OpenSubKey("shell")
            If shell IsNot Nothing Then
                If isnodata(shell) Then
                    additem(shell.Name, "", "", ds(1).Replace("{0}", "Shell"), "key")
                Else
                    ' For each verb: a verb with no data flags the verb, a missing command subkey
                    ' flags the verb, an empty command default flags the command key, and
                    ' otherwise the extracted path must exist.
                    For Each shellname As String In shell.GetSubKeyNames
                        Dim verb As RegistryKey = shell.OpenSubKey(shellname)
                        If isnodata(verb) Then
                            additem(verb.Name, "", "", ds(1).Replace("{0}", shellname), "key")
                            Continue For
                        End If

                        Dim command As RegistryKey = verb.OpenSubKey("command")
                        If command Is Nothing Then
                            additem(verb.Name, "", "", ds(1).Replace("{0}", "Command"), "key")
                            Continue For
                        End If

                        If command.GetValue("", "") = "" Then
                            additem(command.Name, "", "", ds(1).Replace("{0}", "Command"), "key")
                            Continue For
                        End If

                        value = command.GetValue("", "")
                        Dim path As String = getpath(value)
                        If path.Length > 0 Then
                            ' A path that exists as either a file or a directory passes.
                            If File.Exists(path) = False And Directory.Exists(path) = False Then
                                additem(command.Name, "", value, ds(3).Replace("{0}", "Command"), "key")
                            End If
                        End If
                    Next
                End If
            End If
            'CurVer
            Dim curverreg As RegistryKey = subkey.OpenSubKey("curver")
            If curverreg IsNot Nothing Then
                ' CurVer's default must name an existing HKCR key; an empty default flags CurVer
                ' as empty.
                curver = curverreg.GetValue("", "")
                If curver = "" Then
                    additem(curverreg.Name, "", "", ds(1).Replace("{0}", "Curver"), "key")
                Else
                    If classesroot.OpenSubKey(curver) Is Nothing Then
                        additem(curverreg.Name, "", curver, ds(3).Replace("{0}", "Curver"), "key")
                    End If
                End If
            End If
            '
            'CLSID
            Dim clsidfile As RegistryKey = subkey.OpenSubKey("CLSID")
            If clsidfile IsNot Nothing Then
                ' The class key's default must name a subkey of HKCR\CLSID.
                value = clsidfile.GetValue("", "")
                If value = "" Then
                    additem(clsidfile.Name, "", "", ds(1).Replace("{0}", "CLSID"), "key")
                Else
                    If clsid.OpenSubKey(value) Is Nothing Then
                        additem(clsidfile.Name, "", value, ds(3).Replace("{0}", "CLSID"), "key")
                    End If
                End If
            End If
            '
        Next


        ' If FileExts is absent, OpenSubKey returns Nothing and the next line throws; scan then
        ' marks the category red, keeping the first pass's rows.
        Dim currentuser As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts")
        Me.Invoke(Sub() Slb.Text = currentuser.Name)
        For Each filetypename As String In currentuser.GetSubKeyNames
            subkey = currentuser.OpenSubKey(filetypename)
            If isnodata(subkey) Then
                additem(subkey.Name, "", "", ds(0), "key")
                Continue For
            End If

            'OpenWithList
            Dim OpenWithList As RegistryKey = subkey.OpenSubKey("OpenWithList")
            If OpenWithList IsNot Nothing Then
                ' The per-user OpenWithList holds values rather than subkeys, so emptiness is
                ' judged by isnodata instead of a subkey count.
                If isnodata(OpenWithList) Then
                    additem(OpenWithList.Name, "", "", ds(1).Replace("{0}", "OpenWithList"), "key")
                Else
                    For Each valuename As String In OpenWithList.GetValueNames
                        ' Only one-character value names are checked, and their data must be a
                        ' name in appname; longer names are skipped.
                        If valuename.Length = 1 Then
                            Dim valuedata As String = OpenWithList.GetValue(valuename)
                            If existstring(appname, valuedata) = False Then
                                additem(OpenWithList.Name, valuename, valuedata, ds(3).Replace("{0}", valuedata), "value")
                            End If
                        End If
                    Next
                End If
            End If
            '
            'OpenWithProgids
            Dim OpenWithProgids As RegistryKey = subkey.OpenSubKey("OpenWithProgids")
            If OpenWithProgids IsNot Nothing Then
                If OpenWithProgids.GetValueNames.Length = 0 Then
                    additem(OpenWithProgids.Name, "", "", ds(1).Replace("{0}", "OpenWithProgids"), "key")
                Else
                    ' Same rule as the HKCR pass: each value name must exist as an HKCR key.
                    For Each valuename As String In OpenWithProgids.GetValueNames
                        If classesroot.OpenSubKey(valuename) Is Nothing Then
                            additem(OpenWithProgids.Name, valuename, "", ds(3).Replace("{0}", valuename), "value")
                        End If
                    Next
                End If
            End If
            '
        Next
    End Sub

    ''' <summary>
    ''' Each value name under SharedDlls is a file path. A path that does not exist is flagged as a
    ''' single value, with its data rebuilt in .reg dword form for the backup. The key is not
    ''' null-checked, so its absence throws and scan marks the category red.
    ''' </summary>
    Public Sub scanshareddll()
        Dim shareddll As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\SharedDlls")
        Me.Invoke(Sub() Slb.Text = shareddll.Name)
        For Each valuename As String In shareddll.GetValueNames
            If File.Exists(valuename) = False Then
                ' The "dword:" prefix makes backupvalue write the data without quotes. A .reg
                ' dword is hexadecimal, so a count of 12 becomes "dword:0000000C".
                Dim valuedata As String = "dword:" + Hex(shareddll.GetValue(valuename)).PadLeft(8, "0")
                additem(shareddll.Name, valuename, valuedata, ds(2), "value")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks two help-file keys, each of which may be absent. A value name is a file name and its
    ''' data is the folder, so the file checked is data\name; for example, name "x.chm" with data
    ''' "C:\Help" checks "C:\Help\x.chm". A missing file flags only that value.
    ''' </summary>
    Public Sub scanhtmlhelp()
        Dim hhreg As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\HTML Help")
        Dim helpreg As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\Help")
        Dim path As String
        If hhreg IsNot Nothing Then
            Me.Invoke(Sub() Slb.Text = hhreg.Name)
            For Each valuename As String In hhreg.GetValueNames
                path = hhreg.GetValue(valuename, "")
                If File.Exists(path + "\" + valuename) = False Then
                    additem(hhreg.Name, valuename, path, ds(2), "value")
                End If
            Next
        End If
        If helpreg IsNot Nothing Then
            Me.Invoke(Sub() Slb.Text = helpreg.Name)
            For Each valuename As String In helpreg.GetValueNames
                path = helpreg.GetValue(valuename, "")
                If File.Exists(path + "\" + valuename) = False Then
                    additem(helpreg.Name, valuename, path, ds(2), "value")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each value's data is a file name joined to windir\Fonts; a missing file flags only that
    ''' value.
    ''' </summary>
    Public Sub scanfont()
        Dim fontreg As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts")
        If fontreg Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = fontreg.Name)
        Dim font As String
        For Each valuename As String In fontreg.GetValueNames
            font = fontreg.GetValue(valuename, "")
            If File.Exists(windir + "\Fonts\" + font) = False Then
                additem(fontreg.Name, valuename, font, ds(2), "value")
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each application event, the default values of its .Current and .Default subkeys are
    ''' checked. An empty value flags the key with ds(0). A bare file name, one with no backslash,
    ''' is looked for under windir\Media. Flagged rows show the resolved path, but their deltype is
    ''' "key", so the backup exports the real key rather than this data.
    ''' </summary>
    Public Sub scansound()
        Dim current, defaultkey As RegistryKey
        Dim apps As RegistryKey = Registry.CurrentUser.OpenSubKey("AppEvents\Schemes\Apps\.Default")
        If apps Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = apps.Name)
        Dim soundpath As String
        Dim deletethis As Boolean
        For Each appname As String In apps.GetSubKeyNames
            current = apps.OpenSubKey(appname + "\.Current")
            If current IsNot Nothing Then
                soundpath = current.GetValue("", "")
                If soundpath = "" Then
                    additem(current.Name, "", soundpath, ds(0), "key")
                Else
                    ' deletethis is reset before each check so a result never carries over from
                    ' the previous one.
                    deletethis = False
                    If soundpath.Contains("\") = False Then
                        soundpath = windir + "\Media\" + soundpath
                        If File.Exists(soundpath) = False Then deletethis = True
                    Else
                        If File.Exists(soundpath) = False Then deletethis = True
                    End If
                    If deletethis Then
                        additem(current.Name, "", soundpath, ds(2), "key")
                    End If
                End If
            End If
            defaultkey = apps.OpenSubKey(appname + "\.Default")
            If defaultkey IsNot Nothing Then
                soundpath = defaultkey.GetValue("", "")
                If soundpath = "" Then
                    additem(defaultkey.Name, "", soundpath, ds(0), "key")
                Else
                    deletethis = False
                    If soundpath.Contains("\") = False Then
                        soundpath = windir + "\Media\" + soundpath
                        If File.Exists(soundpath) = False Then deletethis = True
                    Else
                        If File.Exists(soundpath) = False Then deletethis = True
                    End If
                    If deletethis Then
                        additem(defaultkey.Name, "", soundpath, ds(2), "key")
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each subkey name under MenuOrder's Programs is a folder name. It is flagged only when the
    ''' folder exists neither under the current user's Start Menu\Programs nor under sd. smd already
    ''' ends with a backslash and sd does not, hence the extra "\" in the second test.
    ''' </summary>
    Public Sub scanstartmenu()
        Dim sd As String = sysdrive + ":\Documents and Settings\All Users\Start Menu\Programs"
        Dim startmenu As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\Programs")
        If startmenu Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = startmenu.Name)
        Dim smd As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\"
        For Each folder As String In startmenu.GetSubKeyNames
            If Directory.Exists(smd + folder) = False And Directory.Exists(sd + "\" + folder) = False Then
                additem(startmenu.Name + "\" + folder, "", "", ds(2), "key")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each Drivers32 value names a driver file. An empty value is flagged with ds(0), and a value
    ''' whose resolved file is missing is flagged with ds(2); both flag only the value.
    ''' </summary>
    Public Sub scancodec()
        Dim codec As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Drivers32")
        If codec Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = codec.Name)

        Dim value As String
        For Each valuename As String In codec.GetValueNames
            value = codec.GetValue(valuename)
            ' When the value name has no data, GetValue returns Nothing, and VB string comparison
            ' treats Nothing as equal to "", so such values land here too.
            If value = "" Then
                additem(codec.Name, valuename, "", ds(0), "value")
            Else
                ' Bare driver file names are resolved against sysdir. The row keeps the stored
                ' data, which the backup writes back.
                If value.Contains("\") = False Then
                    value = sysdir + "\" + value
                End If
                If File.Exists(value) = False Then
                    additem(codec.Name, valuename, codec.GetValue(valuename), ds(2), "value")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the direct children of HKCU\Software and HKLM\Software are examined, with no recursion;
    ''' each child with no data is flagged as a whole key.
    ''' </summary>
    Public Sub scanunusedsoftware()
        Dim currentusersoftware As RegistryKey = Registry.CurrentUser.OpenSubKey("Software")
        Me.Invoke(Sub() Slb.Text = currentusersoftware.Name)
        Dim key As RegistryKey
        For Each subkeyname As String In currentusersoftware.GetSubKeyNames
            key = currentusersoftware.OpenSubKey(subkeyname)
            If isnodata(key) Then
                additem(key.Name, "", "", ds(0), "key")
            End If
        Next

        Dim localmachinesoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Me.Invoke(Sub() Slb.Text = localmachinesoftware.Name)
        For Each subkeyname As String In localmachinesoftware.GetSubKeyNames
            key = localmachinesoftware.OpenSubKey(subkeyname)
            If isnodata(key) Then
                additem(key.Name, "", "", ds(0), "key")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes two passes. The first checks each App Paths key's default value: empty flags the key,
    ''' a bare name with no path from getpath must exist in windir or sysdir, and any other path
    ''' must exist as a file. The second pass checks the shell verbs under HKCR\Applications with
    ''' the same rules as scanfiletype.
    ''' </summary>
    Public Sub scanapp()
        Dim apppaths As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths")
        If apppaths Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = apppaths.Name)
        Dim subkey, commandkey, shell As RegistryKey
        Dim value, path, command As String
        Dim app, apps As RegistryKey

        For Each appname In apppaths.GetSubKeyNames
            app = apppaths.OpenSubKey(appname)
            If isnodata(app) Then
                additem(app.Name, "", "", ds(0), "key")
                Continue For
            End If

            ' Keys for which existvalue reports either of these value names are skipped entirely.
            If existvalue(app, "BlockOnTSNonInstallMode") Or existvalue(app, "RunAsOnNonAdminInstall") Then
                Continue For
            End If
            value = app.GetValue("", "")
            If value = "" Then
                additem(app.Name, "", "", ds(0), "key")
            Else
                path = getpath(value)
                If path = "" Then
                    If File.Exists(windir + "\" + value) = False And File.Exists(sysdir + "\" + value) = False Then
                        additem(app.Name, "", value, ds(2), "key")
                    End If
                Else
                    If File.Exists(path) = False Then
                        additem(app.Name, "", value, ds(2), "key")
                    End If
                End If
            End If
        Next

        ' Neither apps nor app is null-checked; a failure here throws into scan, which marks the
        ' category red.
        apps = Registry.ClassesRoot.OpenSubKey("Applications")
        For Each appname As String In apps.GetSubKeyNames
            app = apps.OpenSubKey(appname)
            shell = app.OpenSubKey("shell")
            If shell IsNot Nothing Then
                If isnodata(shell) Then
                    additem(shell.Name, "", "", ds(1).Replace("{0}", "Shell"), "key")
                Else
                    For Each shellname As String In shell.GetSubKeyNames
                        subkey = shell.OpenSubKey(shellname)
                        If isnodata(subkey) Then
                            additem(subkey.Name, "", "", ds(1).Replace("{0}", shellname), "key")
                            Continue For
                        End If
                        commandkey = subkey.OpenSubKey("command")
                        If commandkey Is Nothing Then
                            additem(subkey.Name, "", "", ds(1).Replace("{0}", "Command"), "key")
                        Else
                            If commandkey.GetValue("", "") = "" Then
                                additem(commandkey.Name, "", "", ds(1).Replace("{0}", "Command"), "key")
                            Else
                                command = commandkey.GetValue("", "")
                                path = getpath(command)
                                If path.Length > 0 Then
                                    If File.Exists(path) = False And Directory.Exists(path) = False Then
                                        additem(commandkey.Name, "", command, ds(3).Replace("{0}", "Command"), "key")
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' DllDirectory gives the folder, and each other value's data is a DLL file name that must
    ''' exist in it. An empty value is flagged with ds(0). Rows flag single values.
    ''' </summary>
    Public Sub scanknowndll()
        Dim known As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\KnownDLLs")
        If known Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = known.Name)

        Dim fromdir As String = known.GetValue("DllDirectory", "")
        Dim dll, valuename As String
        For Each valuename In known.GetValueNames
            dll = known.GetValue(valuename)
            ' The DllDirectory value itself is skipped after being read, so it is never reported.
            If valuename = "DllDirectory" Then Continue For
            If dll = "" Then
                additem(known.Name, valuename, "", ds(0), "value")
            Else
                If File.Exists(fromdir + "\" + dll) = False Then
                    additem(known.Name, valuename, dll, ds(2), "value")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each layout subkey's "Layout File" value names a file in sysdir. A missing or empty value,
    ''' which VB compares equal to "", flags the layout key with ds(0). The layout name goes in the
    ''' value-name column only for display, because the deltype "key" makes deletion remove the
    ''' whole layout key.
    ''' </summary>
    Public Sub scankeyboard()
        Dim keyboardreg As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Keyboard Layouts")
        If keyboardreg Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = keyboardreg.Name)
        Dim key As RegistryKey
        Dim layoutfile, layout As String
        For Each layout In keyboardreg.GetSubKeyNames
            key = keyboardreg.OpenSubKey(layout)
            layoutfile = key.GetValue("Layout File")
            If layoutfile = "" Then
                additem(key.Name, layout, "", ds(0), "key")
            Else
                If File.Exists(sysdir + "\" + layoutfile) = False Then
                    additem(key.Name, layout, layoutfile, ds(2), "key")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes two passes. In MUICache the value names are paths: names from which getpath extracts
    ''' nothing are skipped, and a missing file flags that value, showing its stored data. In
    ''' OpenSaveMRU each subkey's one-character values hold file paths that must exist. The
    ''' OpenSaveMRU key is not null-checked.
    ''' </summary>
    Public Sub scanhistory()
        Dim muicache As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\ShellNoRoam\MUICache")
        If muicache Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = muicache.Name)
        Dim path As String
        For Each valuename As String In muicache.GetValueNames
            path = getpath(valuename)
            If path <> "" Then
                If File.Exists(path) = False Then
                    additem(muicache.Name, valuename, muicache.GetValue(valuename), ds(2), "value")
                End If
            End If
        Next

        Dim opensavemru, subkey As RegistryKey
        Dim valuedata As String
        opensavemru = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU")
        Me.Invoke(Sub() Slb.Text = opensavemru.Name)
        For Each subkeyname As String In opensavemru.GetSubKeyNames
            subkey = opensavemru.OpenSubKey(subkeyname)
            For Each valuename As String In subkey.GetValueNames
                If valuename.Length = 1 Then
                    valuedata = subkey.GetValue(valuename)
                    If File.Exists(valuedata) = False Then
                        additem(subkey.Name, valuename, valuedata, ds(2), "value")
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each value name under Installer\Folders is a folder path; when getpath extracts one that
    ''' does not exist, the value is flagged with its stored data.
    ''' </summary>
    Public Sub scaninsdir()
        Dim insdir As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\Folders")
        If insdir Is Nothing Then Exit Sub
        Me.Invoke(Sub() Slb.Text = insdir.Name)
        Dim folder As String
        For Each valuename As String In insdir.GetValueNames
            folder = getpath(valuename)
            If folder <> "" Then
                If Directory.Exists(folder) = False Then
                    additem(insdir.Name, valuename, insdir.GetValue(valuename), ds(2), "value")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes three passes: every HKCR\CLSID class, then every TypeLib version, then every
    ''' Interface. Each pass compares references against the other two trees, or against files on
    ''' disk, and reports missing targets.
    ''' </summary>
    Public Sub scanactivexcom()
        Dim classesroot As RegistryKey = Registry.ClassesRoot
        Dim subkey As RegistryKey
        Dim typelib As RegistryKey = Registry.ClassesRoot.OpenSubKey("TypeLib")
        Dim clsid As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID")
        Dim interfacereg As RegistryKey = classesroot.OpenSubKey("Interface")
        Me.Invoke(Sub() Slb.Text = clsid.Name)
        Dim classkey As RegistryKey
        Dim value, pathfile As String
        For Each clsidname As String In clsid.GetSubKeyNames
            classkey = clsid.OpenSubKey(clsidname)
            For Each subkeyname As String In classkey.GetSubKeyNames
                subkey = classkey.OpenSubKey(subkeyname)
                ' Subkey names are compared in lower case, so the match ignores case; subkeys of
                ' any other kind are not examined.
                Select Case subkeyname.ToLower
                    Case "progid", "versionindependentprogid"
                        value = subkey.GetValue("", "")
                        If value = "" Then
                            additem(subkey.Name, "", "", ds(1).Replace("{0}", subkeyname), "key")
                        Else
                            If classesroot.OpenSubKey(value) Is Nothing Then
                                additem(subkey.Name, "", value, ds(3).Replace("{0}", subkeyname), "key")
                            End If
                        End If
                    ' The extracted bitmap path must exist as a file; an empty default flags the
                    ' subkey as empty.
                    Case "toolboxbitmap32"
                        value = subkey.GetValue("", "")
                        If value = "" Then
                            additem(subkey.Name, "", "", ds(1).Replace("{0}", "ToolboxBitmap32"), "key")
                        Else
                            pathfile = getpath(value)
                            If pathfile.Length > 0 Then
                                If File.Exists(pathfile) = False Then
                                    additem(subkey.Name, "", value, ds(3).Replace("{0}", "ToolboxBitmap32"), "key")
                                End If
                            End If
                        End If
                    Case "inprocserver32"
                        ' An InprocServer32 key with subkeys is skipped. When flagged, the row
                        ' points at the whole CLSID key (classkey), so deleting it removes the
                        ' class registration.
                        If subkey.GetSubKeyNames.Length = 0 Then
                            value = subkey.GetValue("", "")
                            If value = "" Then
                                additem(classkey.Name, "", "", ds(1).Replace("{0}", "InprocServer32"), "key")
                            Else
                                pathfile = getpath(value)
                                If pathfile.Length > 0 Then
                                    If File.Exists(pathfile) = False Then
                                        additem(classkey.Name, "", value, ds(3).Replace("{0}", "InprocServer32"), "key")
                                    End If
                                End If
                            End If
                        End If
                    ' Like InprocServer32, a flagged row points at the whole class key, but a
                    ' LocalServer32 key is checked whether or not it has subkeys.
                    Case "localserver32"
                        value = subkey.GetValue("", "")
                        If value = "" Then
                            additem(classkey.Name, "", "", ds(1).Replace("{0}", "LocalServer32"), "key")
                        Else
                            pathfile = getpath(value)
                            If pathfile.Length > 0 Then
                                If File.Exists(pathfile) = False Then
                                    additem(classkey.Name, "", value, ds(3).Replace("{0}", "LocalServer32"), "key")
                                End If
                            End If
                        End If
                    Case "defaulticon"
                        ' A DefaultIcon key with subkeys is skipped; otherwise only this subkey,
                        ' not the class, is flagged.
                        If subkey.GetSubKeyNames.Length = 0 Then
                            value = subkey.GetValue("", "")
                            If value = "" Then
                                additem(subkey.Name, "", value, ds(1).Replace("{0}", "DefaultIcon"), "key")
                            Else
                                pathfile = getpath(value)
                                If pathfile.Length > 0 Then
                                    If File.Exists(pathfile) = False Then
                                        additem(subkey.Name, "", value, ds(3).Replace("{0}", "DefaultIcon"), "key")
                                    End If
                                End If
                            End If
                        End If
                    Case "typelib"
                        value = subkey.GetValue("", "")
                        If value = "" Then
                            additem(subkey.Name, "", value, ds(1).Replace("{0}", "TypeLib"), "key")
                        Else
                            ' The default must name a subkey of HKCR\TypeLib.
                            If typelib.OpenSubKey(value) Is Nothing Then
                                additem(subkey.Name, "", value, ds(3).Replace("{0}", "TypeLib"), "key")
                            End If
                        End If
                    Case "persistenthandler"
                        value = subkey.GetValue("", "")
                        If value = "" Then
                            additem(subkey.Name, "", value, ds(1).Replace("{0}", "PersistentHandler"), "key")
                        Else
                            ' The default must name another class under HKCR\CLSID.
                            If clsid.OpenSubKey(value) Is Nothing Then
                                additem(subkey.Name, "", value, ds(3).Replace("{0}", "PersistentHandler"), "key")
                            End If
                        End If
                End Select
            Next
        Next

        Dim subsubkey As RegistryKey
        Me.Invoke(Sub() Slb.Text = typelib.Name)
        For Each subkeyname As String In typelib.GetSubKeyNames
            subkey = typelib.OpenSubKey(subkeyname)
            For Each subsubkeyname As String In subkey.GetSubKeyNames
                ' Only locale 0 is checked: for a typelib GUID and version "1.0" this opens
                ' TypeLib\{guid}\1.0\0\win32. Whether a non-empty path is valid is decided by
                ' validwin32.
                subsubkey = subkey.OpenSubKey(subsubkeyname + "\0\win32")
                If subsubkey IsNot Nothing Then
                    value = subsubkey.GetValue("", "")
                    If value = "" Then
                        additem(subsubkey.Name, "", value, ds(1).Replace("{0}", "WIN32"), "key")
                    Else
                        If validwin32(value) = False Then
                            additem(subsubkey.Name, "", value, ds(3).Replace("{0}", "WIN32"), "key")
                        End If
                    End If
                End If

                subsubkey = subkey.OpenSubKey(subsubkeyname + "\HELPDIR")
                If subsubkey IsNot Nothing Then
                    ' Quotes are stripped first. A trailing backslash is then removed, so
                    ' "C:\Help\" becomes "C:\Help", and the folder, or a file of that name, must
                    ' exist. The row shows the cleaned value.
                    value = subsubkey.GetValue("", "").Replace("""", "")
                    If value = "" Then
                        additem(subsubkey.Name, "", value, ds(1).Replace("{0}", "HELPDIR"), "key")
                    Else
                        If value.EndsWith("\") Then value = value.Remove(value.LastIndexOf("\"))
                        If Directory.Exists(value) = False And File.Exists(value) = False Then
                            additem(subsubkey.Name, "", value, ds(3).Replace("{0}", "HELPDIR"), "key")
                        End If
                    End If
                End If
            Next
        Next

        Me.Invoke(Sub() Slb.Text = interfacereg.Name)
        ' Every child of every interface key is checked. An empty default flags that child as
        ' empty. BaseInterface, ProxyStubClsid32 and TypeLib defaults must name an existing
        ' Interface, CLSID or TypeLib key respectively, and other children with data pass. Rows
        ' here carry no data.
        For Each subkeyname As String In interfacereg.GetSubKeyNames
            subkey = interfacereg.OpenSubKey(subkeyname)
            For Each subsubkeyname As String In subkey.GetSubKeyNames
                subsubkey = subkey.OpenSubKey(subsubkeyname)
                value = subsubkey.GetValue("", "")
                If value = "" Then
                    additem(subsubkey.Name, "", "", ds(1).Replace("{0}", subsubkeyname), "key")
                Else
                    Select Case subsubkeyname.ToLower
                        Case "baseinterface"
                            If interfacereg.OpenSubKey(value) Is Nothing Then
                                additem(subsubkey.Name, "", "", ds(3).Replace("{0}", subsubkeyname), "key")
                            End If
                        Case "proxystubclsid32"
                            If clsid.OpenSubKey(value) Is Nothing Then
                                additem(subsubkey.Name, "", "", ds(3).Replace("{0}", subsubkeyname), "key")
                            End If
                        Case "typelib"
                            If typelib.OpenSubKey(value) Is Nothing Then
                                additem(subsubkey.Name, "", "", ds(3).Replace("{0}", subsubkeyname), "key")
                            End If
                    End Select
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Walks every subkey under HKCU\software and then HKLM\software through scanpathkey, showing
    ''' only the top-level key being walked in the status label.
    ''' </summary>
    Public Sub scanpath()
        Dim software As RegistryKey = Registry.CurrentUser.OpenSubKey("software")
        For Each subsoftware As String In software.GetSubKeyNames
            Me.Invoke(Sub() Slb.Text = software.Name + "\" + subsoftware)
            scanpathkey(software.OpenSubKey(subsoftware))
        Next

        software = Registry.LocalMachine.OpenSubKey("software")
        For Each subsoftware As String In software.GetSubKeyNames
            Me.Invoke(Sub() Slb.Text = software.Name + "\" + subsoftware)
            scanpathkey(software.OpenSubKey(subsoftware))
        Next
    End Sub

    ''' <summary>
    ''' Full key names compared by existstring; a matching key is not examined, and neither are its
    ''' subkeys.
    ''' </summary>
    Dim ignorekey() As String = {"HKEY_LOCAL_MACHINE\SOFTWARE\Classes", "HKEY_CURRENT_USER\Software\Classes"}
    ''' <summary>
    ''' Recursive. Each string or expand-string value is checked: a value that is itself an existing
    ''' file or folder passes; otherwise the path from getpath, if any, must exist as a file or
    ''' folder. GetValue returns expand-string data with environment variables already expanded, so
    ''' the check and the row use the expanded text.
    ''' </summary>
    Public Sub scanpathkey(ByVal key As RegistryKey)
        If existstring(ignorekey, key.Name) Then Exit Sub
        Dim value, path, subkeyname As String

        For Each valuename As String In key.GetValueNames
            If key.GetValueKind(valuename) = RegistryValueKind.String Or _
            key.GetValueKind(valuename) = RegistryValueKind.ExpandString Then
                value = key.GetValue(valuename)
                If File.Exists(value) = True Or Directory.Exists(value) = True Then
                    Continue For
                End If
                path = getpath(value)
                If path.Length > 0 Then
                    If File.Exists(path) = False And Directory.Exists(path) = False Then
                        additem(key.Name, valuename, value, ds(2), "value")
                    End If
                End If
            End If
        Next

        For Each subkeyname In key.GetSubKeyNames
            ' A failure inside one subkey's branch, including a Nothing key from OpenSubKey
            ' throwing on key.Name, is swallowed, so only that branch is lost. The top-level calls
            ' from scanpath have no such guard.
            Try
                scanpathkey(key.OpenSubKey(subkeyname))
            Catch
            End Try
        Next
    End Sub

    Private Sub Butdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdel.Click
        ' The root is selected before CheckedItems is read.
        TV.SelectedNode = TV.Nodes(0)
        Dim time As DateTime
        Dim filename As String
        If LV.CheckedItems.Count > 0 Then
            ' Deletion happens only after the user confirms; No is the default button.
            If MessageBox.Show(str(2), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Slb.Text = str(3)
                ' Forces the status strip to repaint before the long synchronous delete loop
                ' blocks the UI thread.
                SS.Update()
                If Directory.Exists(curdir + "\RegistryCleanerBackup") = False Then
                    Directory.CreateDirectory(curdir + "\RegistryCleanerBackup")
                End If
                time = My.Computer.Clock.LocalTime
                ' Builds a twelve-digit name: the year's last two digits, then month, day, hour,
                ' minute and second, each padded to two digits, so a month of 3 becomes "03".
                filename = String.Concat({time.Year.ToString.Substring(2), _
                                            time.Month.ToString.PadLeft(2, "0"), _
                                            time.Day.ToString.PadLeft(2, "0"), _
                                            time.Hour.ToString.PadLeft(2, "0"), _
                                            time.Minute.ToString.PadLeft(2, "0"), _
                                            time.Second.ToString.PadLeft(2, "0")})

                write = File.CreateText(curdir + "\RegistryCleanerBackup\" + filename + ".reg")
                ' The first line is the .reg file signature. The tool line, the time and the
                ' number of checked rows follow, then a blank line, and after that one block per
                ' deleted row written by backupkey or backupvalue.
                write.WriteLine("Windows Registry Editor Version 5.00")
                write.WriteLine("RegToy Registry Cleaner 's backup")
                write.WriteLine(time)
                write.WriteLine(LV.CheckedItems.Count)
                write.WriteLine()
                Dim item As ListViewItem
                Try
                    ' Each row is backed up before it is deleted: key rows through backupkey and
                    ' delkeytree on column 1, value rows through backupvalue and delvalue on
                    ' columns 1 to 3. If any step throws, Finally still closes the backup, the
                    ' exception leaves this handler, and l and total are not rebuilt.
                    For Each item In LV.CheckedItems
                        If item.SubItems(5).Text = "key" Then
                            backupkey(item.SubItems(1).Text)
                            delkeytree(item.SubItems(1).Text)
                        Else
                            backupvalue(item.SubItems(1).Text, item.SubItems(2).Text, item.SubItems(3).Text)
                            delvalue(item.SubItems(1).Text, item.SubItems(2).Text)
                        End If
                        item.Remove()
                    Next
                Finally
                    write.Close()
                End Try
                ' Deleted rows were removed only from LV, so l and total are rebuilt from the rows
                ' left there. Only the root caption is updated; the per-category counts keep their
                ' scan-time numbers.
                total = 0
                l.Clear()
                For Each item In LV.Items
                    l.Add(copyitem(item))
                    total += 1
                Next
                TV.Nodes(0).Text = nodename(nodename.Length - 1) + " : " + CStr(total)
                Slb.Text = str(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one .reg block: the key in brackets, then name=data. An empty value name becomes @,
    ''' meaning the default value, so an empty name with data x is written as @="x". Other names and
    ''' data are quoted with backslashes doubled, unless the data already starts with "dword:".
    ''' </summary>
    Public Sub backupvalue(ByVal key As String, ByVal value As String, ByVal data As String)
        '[HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\LastVisitedMRU]
        If value = "" Then
            value = "@"
        Else
            value = """" + value.Replace("\", "\\") + """"
        End If
        write.WriteLine("[" + key + "]")

        '"a"=dword:00000000
        '"b"="c:\\ffdsfds\\dfdsf.exe"
        If data.StartsWith("dword:") = False Then
            data = """" + data.Replace("\", "\\") + """"
        End If
        write.WriteLine(value + "=" + data)
        write.WriteLine()
    End Sub

    ''' <summary>
    ''' Exports the key with reg.exe and appends the export to the open backup. The hive part before
    ''' the first backslash is shortened for reg.exe, so "HKEY_CLASSES_ROOT\.abc" becomes "HKCR"
    ''' plus "\.abc". Other hive names pass through unchanged.
    ''' </summary>
    Public Sub backupkey(ByVal key As String)
        Dim subkey As String = key.Substring(key.IndexOf("\"))
        Dim hive As String = key.Substring(0, key.IndexOf("\"))
        Select Case hive
            Case "HKEY_CLASSES_ROOT"
                hive = "HKCR"
            Case "HKEY_CURRENT_USER"
                hive = "HKCU"
            Case "HKEY_LOCAL_MACHINE"
                hive = "HKLM"
        End Select

        ' Wait is True, so tmp is complete before it is read back into the backup. The last key's
        ' tmp goes first, so a failed export adds nothing.
        File.Delete(tmp)
        ' Embedded quotes in the key path are escaped with a backslash so the path stays one
        ' argument to reg.exe.
        Shell("reg.exe export """ + (hive + subkey).Replace("""", "\""") + """ """ + tmp + """", AppWinStyle.Hide, True)
        If File.Exists(tmp) Then
            Dim lines() As String = File.ReadAllLines(tmp)
            ' Starts at index 2 to skip the signature line and the blank line reg export writes
            ' first, since the backup file already has its own header.
            For i = 2 To lines.Length - 1
                write.WriteLine(lines(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The two toolbar buttons behave as a pair: exactly one is checked, and its panel is brought
    ''' to the front.
    ''' </summary>
    Private Sub Butregistry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butregistry.Click
        Butregistry.Checked = True
        Butprivacy.Checked = False
        P1.BringToFront()
    End Sub

    Private Sub Butprivacy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butprivacy.Click
        Butregistry.Checked = False
        Butprivacy.Checked = True
        P2.BringToFront()
    End Sub

    ''' <summary>
    ''' Only the checked children of the first three privacy top nodes are cleaned, in tree order,
    ''' each passed to clean by its Name.
    ''' </summary>
    Private Sub Butclean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butclean.Click
        For Each subnode As TreeNode In TVprivacy.Nodes(0).Nodes
            If subnode.Checked Then
                clean(subnode.Name)
            End If
        Next
        For Each subnode As TreeNode In TVprivacy.Nodes(1).Nodes
            If subnode.Checked Then
                clean(subnode.Name)
            End If
        Next
        For Each subnode As TreeNode In TVprivacy.Nodes(2).Nodes
            If subnode.Checked Then
                clean(subnode.Name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps a privacy node name, compared in lower case, to fixed HKCU keys or values that are
    ''' deleted outright with no backup. An unknown name does nothing. The word case removes the
    ''' Settings value under four numbered Office keys.
    ''' </summary>
    Public Sub clean(ByVal name As String)
        Select Case name.ToLower
            Case "run"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\RunMRU")
            Case "find"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Search Assistant\ACMru")
            Case "document"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\RecentDocs")
            Case "ntfct" 'notification
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\TrayNotify", "IconStreams")
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\TrayNotify", "PastIconsStream")
            Case "cmdl" 'commondialog
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\LastVisitedMRU")
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU")
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CopyMoveTo", "LastFolder")
            Case "regkey"
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey")
            Case "regfavorites"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit\Favorites")
            Case "stream"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\StreamMRU")
            Case "wallpaper"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Wallpaper\MRU")

            Case "word" 'ms office
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Office\8.0\Word\Data", "Settings") 'ms office 97
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Office\9.0\Word\Data", "Settings") 'ms office 2000
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Office\10.0\Word\Data", "Settings") 'ms office xp
                delvalue("HKEY_CURRENT_USER\Software\Microsoft\Office\11.0\Word\Data", "Settings") 'ms office 2003

            Case "wmp" 'windows media player
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\MediaPlayer\Player\RecentFileList")

            Case "paint"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Paint\Recent File List")

            Case "wordpad"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Wordpad\Recent File List")

            Case "address"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\TypedURLs")

            Case "netmeeting"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Conferencing\UI\CallMRU")

            Case "mnd"
                delkeytree("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Map Network Drive MRU")
        End Select
    End Sub

    Private Sub TVprivacy_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVprivacy.AfterCheck
        ' Checking or clearing one of the three group nodes copies its state to every child.
        If e.Node.Name = "windows" Or e.Node.Name = "software" Or e.Node.Name = "network" Then
            For Each subnode As TreeNode In e.Node.Nodes
                subnode.Checked = e.Node.Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each subkey of the writable BHO key is a CLSID, and a trailing "-" marks it disabled: for
    ''' example "{abc}-" gives CLSID "{abc}" and an unchecked row. A CLSID with no HKCR class is
    ''' shown red under its raw name with an empty path. Otherwise the row shows the class default
    ''' name and its InprocServer32 path, with an icon taken from that file, or from getpath's
    ''' result, or turns red when neither exists.
    ''' </summary>
    Public Sub detectbho()
        bho = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Browser Helper Objects", True)
        LVbho.Items.Clear()
        If bho IsNot Nothing Then
            loadedbho = False
            Dim clsid As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID")
            Dim value As String
            Dim classkey As RegistryKey
            Dim item As ListViewItem
            Dim check As Boolean
            For Each subkeyname As String In bho.GetSubKeyNames
                If subkeyname.EndsWith("-") Then
                    check = False
                    subkeyname = subkeyname.Remove(subkeyname.Length - 1)
                Else
                    check = True
                End If

                classkey = clsid.OpenSubKey(subkeyname)
                If classkey Is Nothing Then
                    item = LVbho.Items.Add(subkeyname)
                    item.SubItems.Add("")
                    item.ForeColor = Color.Red
                Else
                    item = LVbho.Items.Add(classkey.GetValue("", ""))
                    Dim server As RegistryKey = classkey.OpenSubKey("InprocServer32")
                    item.SubItems.Add(If(server Is Nothing, "", server.GetValue("", "")))
                    value = item.SubItems(1).Text
                    If File.Exists(value) Then
                        IL.Images.Add(value, Icon.ExtractAssociatedIcon(value))
                        item.ImageKey = value
                    Else
                        value = getpath(value)
                        If File.Exists(value) Then
                            IL.Images.Add(value, Icon.ExtractAssociatedIcon(value))
                            item.ImageKey = value
                        Else
                            item.ForeColor = Color.Red
                        End If
                    End If
                End If
                ' Column 2 always holds the bare CLSID without the "-"; LVbho_ItemChecked and
                ' Butdelbho_Click build subkey names from it.
                item.SubItems.Add(subkeyname)
                item.Checked = check
            Next
            loadedbho = True

        End If
    End Sub

    ''' <summary>
    ''' Checked means enabled. Checking renames CLSID- to CLSID, and clearing renames CLSID to
    ''' CLSID-, so the subkey is disabled without being deleted. Butenable and Butdisable reach the
    ''' registry through this handler, because they only set Checked.
    ''' </summary>
    Private Sub LVbho_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LVbho.ItemChecked
        If loadedbho = False Then Exit Sub
        Dim CLSID As String = e.Item.SubItems(2).Text
        If e.Item.Checked Then
            renamekey(bho.Name + "\" + CLSID + "-", CLSID)
        Else
            renamekey(bho.Name + "\" + CLSID, CLSID + "-")
        End If
    End Sub

    ''' <summary>
    ''' Shows version details for the selected row's file. The path is tried as stored and then as
    ''' extracted by getpath, and nothing is listed when neither exists.
    ''' </summary>
    Private Sub LVbho_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVbho.SelectedIndexChanged
        LVinfo.Items.Clear()
        If LVbho.SelectedItems.Count > 0 Then
            Dim path As String = LVbho.SelectedItems(0).SubItems(1).Text
            Dim check As Boolean
            If File.Exists(path) Then
                check = True
            Else
                path = getpath(path)
                If File.Exists(path) Then
                    check = True
                End If
            End If

            If check Then
                Dim vi As FileVersionInfo = FileVersionInfo.GetVersionInfo(path)
                LVinfo.Items.Add("File Version").SubItems.Add(vi.FileVersion)
                LVinfo.Items.Add("Description").SubItems.Add(vi.FileDescription)
                LVinfo.Items.Add("Legal Copyright").SubItems.Add(vi.LegalCopyright)
                LVinfo.Items.Add("Legal Trademarks").SubItems.Add(vi.LegalTrademarks)
                LVinfo.Items.Add("Company").SubItems.Add(vi.CompanyName)
                LVinfo.Items.Add("Product Name").SubItems.Add(vi.ProductName)
                LVinfo.Items.Add("Product Version").SubItems.Add(vi.ProductVersion)
                LVinfo.Items.Add("Comments").SubItems.Add(vi.Comments)
                LVinfo.Items.Add("Original Filename").SubItems.Add(vi.OriginalFilename)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the selected rows change, and each change is written to the registry through
    ''' LVbho_ItemChecked.
    ''' </summary>
    Private Sub Butenable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butenable.Click
        For Each item As ListViewItem In LVbho.SelectedItems
            item.Checked = True
        Next
    End Sub

    Private Sub Butdisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdisable.Click
        For Each item As ListViewItem In LVbho.SelectedItems
            item.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' The path is tried as stored and then through getpath; rows whose file exists under neither
    ''' form are skipped.
    ''' </summary>
    Private Sub Butopenfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butopenfolder.Click
        For Each item As ListViewItem In LVbho.SelectedItems
            Dim filepath As String = item.SubItems(1).Text
            If File.Exists(filepath) Then
                browse(filepath)
            Else
                filepath = getpath(filepath)
                If File.Exists(filepath) Then
                    browse(filepath)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each selected row, regsvr32 is started silently with /u without waiting for it. The BHO
    ''' subkey is then deleted under its enabled or disabled name. Delete failures are ignored, and
    ''' the row is removed either way.
    ''' </summary>
    Private Sub Butdelbho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdelbho.Click
        Dim clsid As String
        For Each item As ListViewItem In LVbho.SelectedItems
            Dim path As String = item.SubItems(1).Text
            If File.Exists(path) Then
                Shell("regsvr32.exe /u /s """ + path + """", AppWinStyle.MinimizedFocus, False)
            Else
                path = getpath(path)
                If File.Exists(path) Then
                    Shell("regsvr32.exe /u /s """ + path + """", AppWinStyle.MinimizedFocus, False)
                End If
            End If

            clsid = item.SubItems(2).Text
            ' An unchecked row is stored disabled, so its subkey carries the "-" suffix.
            If item.Checked = False Then clsid += "-"
            Try
                bho.DeleteSubKey(clsid)
            Catch
            End Try
            item.Remove()
        Next
    End Sub

    Private Sub Butrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butrefresh.Click
        detectbho()
    End Sub

    Private Sub Buthelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buthelp.Click
        MessageBox.Show(str(4), "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Column 1 holds the registry key path of the first selected row; the same path is used by
    ''' LV_DoubleClick.
    ''' </summary>
    Private Sub Gotokey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gotokey.Click
        If LV.SelectedItems.Count > 0 Then
            MD.gotokey(LV.SelectedItems(0).SubItems(1).Text)
        End If
    End Sub

    Private Sub LV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV.DoubleClick
        If LV.SelectedItems.Count > 0 Then
            MD.gotokey(LV.SelectedItems(0).SubItems(1).Text)
        End If
    End Sub

End Class
