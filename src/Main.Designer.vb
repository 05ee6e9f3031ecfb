<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DLL dùng chung")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DLL đã biết")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bộ giải mã âm thanh")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tập tin Help")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Phông chữ")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Âm thanh")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bộ gõ")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Start Menu")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Các phần mềm")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Chương trình")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Danh sách thường dùng")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Installer -> Folders")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kiểu tập tin")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ActiveX và COM")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Đường dẫn")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tất cả", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8, TreeNode9, TreeNode10, TreeNode11, TreeNode12, TreeNode13, TreeNode14, TreeNode15})
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Run MRU")
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tìm kiếm")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tài liệu thường dùng")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Customize Notifications")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Common Dialogs : Open , Save , Lastvisited ; Copy Move to")
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Khóa cuối cùng được mở trong Registry Editor")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Registry Editor Favorites")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Explorer Stream MRU")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ảnh nền MRU")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Windows", New System.Windows.Forms.TreeNode() {TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21, TreeNode22, TreeNode23, TreeNode24, TreeNode25})
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Microsoft Word")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Windows Media Player")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Paint")
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wordpad")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Phần mềm", New System.Windows.Forms.TreeNode() {TreeNode27, TreeNode28, TreeNode29, TreeNode30})
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Địa chỉ đã được gõ trong Internet Explorer")
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Netmeeting call MRU")
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Map Network Drive MRU")
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kết nối mạng", New System.Windows.Forms.TreeNode() {TreeNode32, TreeNode33, TreeNode34})
        Me.TS = New System.Windows.Forms.ToolStrip
        Me.Butscan = New System.Windows.Forms.ToolStripButton
        Me.Butstop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Butslall = New System.Windows.Forms.ToolStripButton
        Me.Butslnone = New System.Windows.Forms.ToolStripButton
        Me.Butdel = New System.Windows.Forms.ToolStripButton
        Me.Buthelp = New System.Windows.Forms.ToolStripButton
        Me.Butrestore = New System.Windows.Forms.ToolStripButton
        Me.SC = New System.Windows.Forms.SplitContainer
        Me.TV = New System.Windows.Forms.TreeView
        Me.LV = New System.Windows.Forms.ListView
        Me.type = New System.Windows.Forms.ColumnHeader
        Me.key = New System.Windows.Forms.ColumnHeader
        Me.valuename = New System.Windows.Forms.ColumnHeader
        Me.valuedata = New System.Windows.Forms.ColumnHeader
        Me.desc = New System.Windows.Forms.ColumnHeader
        Me.CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Gotokey = New System.Windows.Forms.ToolStripMenuItem
        Me.SS = New System.Windows.Forms.ToolStrip
        Me.Slb = New System.Windows.Forms.ToolStripLabel
        Me.Slbcount = New System.Windows.Forms.ToolStripLabel
        Me.TSmain = New System.Windows.Forms.ToolStrip
        Me.Butregistry = New System.Windows.Forms.ToolStripButton
        Me.Butprivacy = New System.Windows.Forms.ToolStripButton
        Me.P1 = New System.Windows.Forms.Panel
        Me.P2 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TP1 = New System.Windows.Forms.TabPage
        Me.TVprivacy = New System.Windows.Forms.TreeView
        Me.Butclean = New System.Windows.Forms.Button
        Me.TP2 = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LVbho = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.LVinfo = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.TSbho = New System.Windows.Forms.ToolStrip
        Me.Butenable = New System.Windows.Forms.ToolStripButton
        Me.Butdisable = New System.Windows.Forms.ToolStripButton
        Me.Butdelbho = New System.Windows.Forms.ToolStripButton
        Me.Butopenfolder = New System.Windows.Forms.ToolStripButton
        Me.Butrefresh = New System.Windows.Forms.ToolStripButton
        Me.TS.SuspendLayout()
        Me.SC.Panel1.SuspendLayout()
        Me.SC.Panel2.SuspendLayout()
        Me.SC.SuspendLayout()
        Me.CMS.SuspendLayout()
        Me.SS.SuspendLayout()
        Me.TSmain.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TP1.SuspendLayout()
        Me.TP2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TSbho.SuspendLayout()
        Me.SuspendLayout()
        '
        'TS
        '
        Me.TS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Butscan, Me.Butstop, Me.ToolStripSeparator1, Me.Butslall, Me.Butslnone, Me.Butdel, Me.Buthelp, Me.Butrestore})
        Me.TS.Location = New System.Drawing.Point(0, 0)
        Me.TS.Name = "TS"
        Me.TS.Size = New System.Drawing.Size(694, 25)
        Me.TS.TabIndex = 0
        '
        'Butscan
        '
        Me.Butscan.AutoSize = False
        Me.Butscan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butscan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butscan.Name = "Butscan"
        Me.Butscan.Size = New System.Drawing.Size(100, 22)
        Me.Butscan.Text = "Tìm"
        '
        'Butstop
        '
        Me.Butstop.AutoSize = False
        Me.Butstop.BackColor = System.Drawing.Color.Transparent
        Me.Butstop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butstop.Enabled = False
        Me.Butstop.Image = CType(resources.GetObject("Butstop.Image"), System.Drawing.Image)
        Me.Butstop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butstop.Name = "Butstop"
        Me.Butstop.Size = New System.Drawing.Size(100, 22)
        Me.Butstop.Text = "Dừng lại"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Butslall
        '
        Me.Butslall.AutoSize = False
        Me.Butslall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butslall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butslall.Name = "Butslall"
        Me.Butslall.Size = New System.Drawing.Size(100, 22)
        Me.Butslall.Text = "Chọn hết"
        '
        'Butslnone
        '
        Me.Butslnone.AutoSize = False
        Me.Butslnone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butslnone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butslnone.Name = "Butslnone"
        Me.Butslnone.Size = New System.Drawing.Size(100, 22)
        Me.Butslnone.Text = "Bỏ hết"
        '
        'Butdel
        '
        Me.Butdel.AutoSize = False
        Me.Butdel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butdel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butdel.Name = "Butdel"
        Me.Butdel.Size = New System.Drawing.Size(100, 22)
        Me.Butdel.Text = "Xóa"
        '
        'Buthelp
        '
        Me.Buthelp.AutoSize = False
        Me.Buthelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Buthelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Buthelp.Name = "Buthelp"
        Me.Buthelp.Size = New System.Drawing.Size(50, 22)
        Me.Buthelp.Text = "?"
        '
        'Butrestore
        '
        Me.Butrestore.AutoSize = False
        Me.Butrestore.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butrestore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butrestore.Name = "Butrestore"
        Me.Butrestore.Size = New System.Drawing.Size(100, 22)
        Me.Butrestore.Text = "Phục hồi"
        '
        'SC
        '
        Me.SC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SC.Location = New System.Drawing.Point(0, 25)
        Me.SC.Name = "SC"
        '
        'SC.Panel1
        '
        Me.SC.Panel1.Controls.Add(Me.TV)
        '
        'SC.Panel2
        '
        Me.SC.Panel2.Controls.Add(Me.LV)
        Me.SC.Size = New System.Drawing.Size(688, 440)
        Me.SC.SplitterDistance = 128
        Me.SC.TabIndex = 1
        '
        'TV
        '
        Me.TV.CheckBoxes = True
        Me.TV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV.FullRowSelect = True
        Me.TV.HideSelection = False
        Me.TV.Location = New System.Drawing.Point(0, 0)
        Me.TV.MinimumSize = New System.Drawing.Size(4, 350)
        Me.TV.Name = "TV"
        TreeNode1.Checked = True
        TreeNode1.Name = "shareddll"
        TreeNode1.Text = "DLL dùng chung"
        TreeNode2.Checked = True
        TreeNode2.Name = "knowndll"
        TreeNode2.Text = "DLL đã biết"
        TreeNode3.Checked = True
        TreeNode3.Name = "codec"
        TreeNode3.Text = "Bộ giải mã âm thanh"
        TreeNode4.Checked = True
        TreeNode4.Name = "htmlhelp"
        TreeNode4.Text = "Tập tin Help"
        TreeNode5.Checked = True
        TreeNode5.Name = "font"
        TreeNode5.Text = "Phông chữ"
        TreeNode6.Checked = True
        TreeNode6.Name = "sound"
        TreeNode6.Text = "Âm thanh"
        TreeNode7.Checked = True
        TreeNode7.Name = "keyboard"
        TreeNode7.Text = "Bộ gõ"
        TreeNode8.Checked = True
        TreeNode8.Name = "startmenu"
        TreeNode8.Text = "Start Menu"
        TreeNode9.Checked = True
        TreeNode9.Name = "software"
        TreeNode9.Text = "Các phần mềm"
        TreeNode10.Checked = True
        TreeNode10.Name = "apppath"
        TreeNode10.Text = "Chương trình"
        TreeNode11.Checked = True
        TreeNode11.Name = "history"
        TreeNode11.Text = "Danh sách thường dùng"
        TreeNode12.Checked = True
        TreeNode12.Name = "InstallerFolder"
        TreeNode12.Text = "Installer -> Folders"
        TreeNode13.Checked = True
        TreeNode13.Name = "filetype"
        TreeNode13.Text = "Kiểu tập tin"
        TreeNode14.Checked = True
        TreeNode14.Name = "activexcom"
        TreeNode14.Text = "ActiveX và COM"
        TreeNode15.Checked = True
        TreeNode15.Name = "path"
        TreeNode15.Text = "Đường dẫn"
        TreeNode16.Checked = True
        TreeNode16.Name = "all"
        TreeNode16.Text = "Tất cả"
        Me.TV.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode16})
        Me.TV.ShowLines = False
        Me.TV.Size = New System.Drawing.Size(128, 440)
        Me.TV.TabIndex = 0
        '
        'LV
        '
        Me.LV.CheckBoxes = True
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.type, Me.key, Me.valuename, Me.valuedata, Me.desc})
        Me.LV.ContextMenuStrip = Me.CMS
        Me.LV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV.ForeColor = System.Drawing.Color.Black
        Me.LV.FullRowSelect = True
        Me.LV.HideSelection = False
        Me.LV.Location = New System.Drawing.Point(0, 0)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(556, 440)
        Me.LV.TabIndex = 0
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'type
        '
        Me.type.Text = "Loại"
        Me.type.Width = 69
        '
        'key
        '
        Me.key.Text = "Khóa"
        Me.key.Width = 180
        '
        'valuename
        '
        Me.valuename.Text = "Tên"
        Me.valuename.Width = 71
        '
        'valuedata
        '
        Me.valuedata.Text = "Giá trị"
        Me.valuedata.Width = 149
        '
        'desc
        '
        Me.desc.Text = "Giải thích"
        Me.desc.Width = 181
        '
        'CMS
        '
        Me.CMS.BackColor = System.Drawing.Color.AliceBlue
        Me.CMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Gotokey})
        Me.CMS.Name = "ContextMenuStrip1"
        Me.CMS.Size = New System.Drawing.Size(191, 26)
        '
        'Gotokey
        '
        Me.Gotokey.Name = "Gotokey"
        Me.Gotokey.Size = New System.Drawing.Size(190, 22)
        Me.Gotokey.Text = "Mở với Registry Editor"
        '
        'SS
        '
        Me.SS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Slb, Me.Slbcount})
        Me.SS.Location = New System.Drawing.Point(0, 468)
        Me.SS.Name = "SS"
        Me.SS.Size = New System.Drawing.Size(694, 25)
        Me.SS.TabIndex = 2
        '
        'Slb
        '
        Me.Slb.AutoSize = False
        Me.Slb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Slb.Name = "Slb"
        Me.Slb.Size = New System.Drawing.Size(550, 19)
        Me.Slb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Slbcount
        '
        Me.Slbcount.AutoSize = False
        Me.Slbcount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Slbcount.Name = "Slbcount"
        Me.Slbcount.Size = New System.Drawing.Size(100, 19)
        Me.Slbcount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TSmain
        '
        Me.TSmain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TSmain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Butregistry, Me.Butprivacy})
        Me.TSmain.Location = New System.Drawing.Point(0, 0)
        Me.TSmain.Name = "TSmain"
        Me.TSmain.Size = New System.Drawing.Size(694, 25)
        Me.TSmain.TabIndex = 3
        '
        'Butregistry
        '
        Me.Butregistry.AutoSize = False
        Me.Butregistry.Checked = True
        Me.Butregistry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Butregistry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butregistry.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butregistry.Name = "Butregistry"
        Me.Butregistry.Size = New System.Drawing.Size(340, 22)
        Me.Butregistry.Text = "Xóa lỗi trong Registry"
        '
        'Butprivacy
        '
        Me.Butprivacy.AutoSize = False
        Me.Butprivacy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butprivacy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butprivacy.Name = "Butprivacy"
        Me.Butprivacy.Size = New System.Drawing.Size(340, 22)
        Me.Butprivacy.Text = "Xóa những thứ khác được lưu trong Registry"
        '
        'P1
        '
        Me.P1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.P1.Controls.Add(Me.TS)
        Me.P1.Controls.Add(Me.SS)
        Me.P1.Controls.Add(Me.SC)
        Me.P1.Location = New System.Drawing.Point(0, 25)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(694, 493)
        Me.P1.TabIndex = 4
        '
        'P2
        '
        Me.P2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.P2.Controls.Add(Me.TabControl1)
        Me.P2.Location = New System.Drawing.Point(0, 25)
        Me.P2.Name = "P2"
        Me.P2.Size = New System.Drawing.Size(694, 493)
        Me.P2.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TP1)
        Me.TabControl1.Controls.Add(Me.TP2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(694, 493)
        Me.TabControl1.TabIndex = 2
        '
        'TP1
        '
        Me.TP1.BackColor = System.Drawing.Color.AliceBlue
        Me.TP1.Controls.Add(Me.TVprivacy)
        Me.TP1.Controls.Add(Me.Butclean)
        Me.TP1.Location = New System.Drawing.Point(4, 22)
        Me.TP1.Name = "TP1"
        Me.TP1.Padding = New System.Windows.Forms.Padding(3)
        Me.TP1.Size = New System.Drawing.Size(686, 467)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "Tài liệu thường dùng MRU , tracks"
        '
        'TVprivacy
        '
        Me.TVprivacy.CheckBoxes = True
        Me.TVprivacy.FullRowSelect = True
        Me.TVprivacy.HideSelection = False
        Me.TVprivacy.Location = New System.Drawing.Point(6, 6)
        Me.TVprivacy.Name = "TVprivacy"
        TreeNode17.Checked = True
        TreeNode17.Name = "run"
        TreeNode17.Text = "Run MRU"
        TreeNode18.Checked = True
        TreeNode18.Name = "find"
        TreeNode18.Text = "Tìm kiếm"
        TreeNode19.Checked = True
        TreeNode19.Name = "document"
        TreeNode19.Text = "Tài liệu thường dùng"
        TreeNode20.Checked = True
        TreeNode20.Name = "ntfct"
        TreeNode20.Text = "Customize Notifications"
        TreeNode21.Checked = True
        TreeNode21.Name = "cmdl"
        TreeNode21.Text = "Common Dialogs : Open , Save , Lastvisited ; Copy Move to"
        TreeNode22.Checked = True
        TreeNode22.Name = "regkey"
        TreeNode22.Text = "Khóa cuối cùng được mở trong Registry Editor"
        TreeNode23.Name = "regfavorites"
        TreeNode23.Text = "Registry Editor Favorites"
        TreeNode24.Checked = True
        TreeNode24.Name = "stream"
        TreeNode24.Text = "Explorer Stream MRU"
        TreeNode25.Checked = True
        TreeNode25.Name = "wallpaper"
        TreeNode25.Text = "Ảnh nền MRU"
        TreeNode26.Name = "windows"
        TreeNode26.Text = "Windows"
        TreeNode27.Checked = True
        TreeNode27.Name = "word"
        TreeNode27.Text = "Microsoft Word"
        TreeNode28.Checked = True
        TreeNode28.Name = "wmp"
        TreeNode28.Text = "Windows Media Player"
        TreeNode29.Checked = True
        TreeNode29.Name = "paint"
        TreeNode29.Text = "Paint"
        TreeNode30.Checked = True
        TreeNode30.Name = "wordpad"
        TreeNode30.Text = "Wordpad"
        TreeNode31.Checked = True
        TreeNode31.Name = "software"
        TreeNode31.Text = "Phần mềm"
        TreeNode32.Checked = True
        TreeNode32.Name = "address"
        TreeNode32.Text = "Địa chỉ đã được gõ trong Internet Explorer"
        TreeNode33.Checked = True
        TreeNode33.Name = "netmeeting"
        TreeNode33.Text = "Netmeeting call MRU"
        TreeNode34.Checked = True
        TreeNode34.Name = "mnd"
        TreeNode34.Text = "Map Network Drive MRU"
        TreeNode35.Checked = True
        TreeNode35.Name = "network"
        TreeNode35.Text = "Kết nối mạng"
        Me.TVprivacy.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode26, TreeNode31, TreeNode35})
        Me.TVprivacy.Size = New System.Drawing.Size(674, 350)
        Me.TVprivacy.TabIndex = 0
        '
        'Butclean
        '
        Me.Butclean.Location = New System.Drawing.Point(193, 362)
        Me.Butclean.Name = "Butclean"
        Me.Butclean.Size = New System.Drawing.Size(300, 23)
        Me.Butclean.TabIndex = 1
        Me.Butclean.Text = "Xóa những mục được chọn"
        Me.Butclean.UseVisualStyleBackColor = True
        '
        'TP2
        '
        Me.TP2.BackColor = System.Drawing.Color.AliceBlue
        Me.TP2.Controls.Add(Me.SplitContainer1)
        Me.TP2.Controls.Add(Me.TSbho)
        Me.TP2.Location = New System.Drawing.Point(4, 22)
        Me.TP2.Name = "TP2"
        Me.TP2.Padding = New System.Windows.Forms.Padding(3)
        Me.TP2.Size = New System.Drawing.Size(686, 467)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "Browser Help Objects"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LVbho)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LVinfo)
        Me.SplitContainer1.Size = New System.Drawing.Size(680, 436)
        Me.SplitContainer1.SplitterDistance = 257
        Me.SplitContainer1.TabIndex = 4
        '
        'LVbho
        '
        Me.LVbho.CheckBoxes = True
        Me.LVbho.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LVbho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVbho.FullRowSelect = True
        Me.LVbho.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVbho.HideSelection = False
        Me.LVbho.Location = New System.Drawing.Point(0, 0)
        Me.LVbho.Name = "LVbho"
        Me.LVbho.Size = New System.Drawing.Size(680, 257)
        Me.LVbho.SmallImageList = Me.IL
        Me.LVbho.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LVbho.TabIndex = 0
        Me.LVbho.UseCompatibleStateImageBehavior = False
        Me.LVbho.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tên"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Đường dẫn"
        Me.ColumnHeader2.Width = 500
        '
        'IL
        '
        Me.IL.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IL.ImageSize = New System.Drawing.Size(16, 16)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        '
        'LVinfo
        '
        Me.LVinfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.LVinfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVinfo.FullRowSelect = True
        Me.LVinfo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LVinfo.HideSelection = False
        Me.LVinfo.Location = New System.Drawing.Point(0, 0)
        Me.LVinfo.MultiSelect = False
        Me.LVinfo.Name = "LVinfo"
        Me.LVinfo.Size = New System.Drawing.Size(680, 175)
        Me.LVinfo.TabIndex = 3
        Me.LVinfo.UseCompatibleStateImageBehavior = False
        Me.LVinfo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 170
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = ""
        Me.ColumnHeader4.Width = 600
        '
        'TSbho
        '
        Me.TSbho.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TSbho.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TSbho.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Butenable, Me.Butdisable, Me.Butdelbho, Me.Butopenfolder, Me.Butrefresh})
        Me.TSbho.Location = New System.Drawing.Point(3, 439)
        Me.TSbho.Name = "TSbho"
        Me.TSbho.Size = New System.Drawing.Size(680, 25)
        Me.TSbho.TabIndex = 2
        '
        'Butenable
        '
        Me.Butenable.AutoSize = False
        Me.Butenable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butenable.Image = CType(resources.GetObject("Butenable.Image"), System.Drawing.Image)
        Me.Butenable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butenable.Name = "Butenable"
        Me.Butenable.Size = New System.Drawing.Size(125, 22)
        Me.Butenable.Text = "Cho phép"
        '
        'Butdisable
        '
        Me.Butdisable.AutoSize = False
        Me.Butdisable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butdisable.Image = CType(resources.GetObject("Butdisable.Image"), System.Drawing.Image)
        Me.Butdisable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butdisable.Name = "Butdisable"
        Me.Butdisable.Size = New System.Drawing.Size(125, 22)
        Me.Butdisable.Text = "Vô hiệu"
        '
        'Butdelbho
        '
        Me.Butdelbho.AutoSize = False
        Me.Butdelbho.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butdelbho.Image = CType(resources.GetObject("Butdelbho.Image"), System.Drawing.Image)
        Me.Butdelbho.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butdelbho.Name = "Butdelbho"
        Me.Butdelbho.Size = New System.Drawing.Size(125, 22)
        Me.Butdelbho.Text = "Xóa"
        '
        'Butopenfolder
        '
        Me.Butopenfolder.AutoSize = False
        Me.Butopenfolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butopenfolder.Image = CType(resources.GetObject("Butopenfolder.Image"), System.Drawing.Image)
        Me.Butopenfolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butopenfolder.Name = "Butopenfolder"
        Me.Butopenfolder.Size = New System.Drawing.Size(125, 22)
        Me.Butopenfolder.Text = "Mở thư mục"
        '
        'Butrefresh
        '
        Me.Butrefresh.AutoSize = False
        Me.Butrefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Butrefresh.Image = CType(resources.GetObject("Butrefresh.Image"), System.Drawing.Image)
        Me.Butrefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Butrefresh.Name = "Butrefresh"
        Me.Butrefresh.Size = New System.Drawing.Size(125, 22)
        Me.Butrefresh.Text = "Làm tươi"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(694, 518)
        Me.Controls.Add(Me.TSmain)
        Me.Controls.Add(Me.P1)
        Me.Controls.Add(Me.P2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Main"
        Me.Text = "RegToy - Registry Cleaner"
        Me.TS.ResumeLayout(False)
        Me.TS.PerformLayout()
        Me.SC.Panel1.ResumeLayout(False)
        Me.SC.Panel2.ResumeLayout(False)
        Me.SC.ResumeLayout(False)
        Me.CMS.ResumeLayout(False)
        Me.SS.ResumeLayout(False)
        Me.SS.PerformLayout()
        Me.TSmain.ResumeLayout(False)
        Me.TSmain.PerformLayout()
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        Me.TP2.ResumeLayout(False)
        Me.TP2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TSbho.ResumeLayout(False)
        Me.TSbho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TS As System.Windows.Forms.ToolStrip
    Friend WithEvents Butscan As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butslall As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butslnone As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butdel As System.Windows.Forms.ToolStripButton
    Friend WithEvents SC As System.Windows.Forms.SplitContainer
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents type As System.Windows.Forms.ColumnHeader
    Friend WithEvents key As System.Windows.Forms.ColumnHeader
    Friend WithEvents valuename As System.Windows.Forms.ColumnHeader
    Friend WithEvents valuedata As System.Windows.Forms.ColumnHeader
    Friend WithEvents desc As System.Windows.Forms.ColumnHeader
    Friend WithEvents SS As System.Windows.Forms.ToolStrip
    Friend WithEvents Slb As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Butrestore As System.Windows.Forms.ToolStripButton
    Friend WithEvents Slbcount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Butstop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSmain As System.Windows.Forms.ToolStrip
    Friend WithEvents Butregistry As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butprivacy As System.Windows.Forms.ToolStripButton
    Friend WithEvents P1 As System.Windows.Forms.Panel
    Friend WithEvents P2 As System.Windows.Forms.Panel
    Friend WithEvents Butclean As System.Windows.Forms.Button
    Friend WithEvents TVprivacy As System.Windows.Forms.TreeView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents TSbho As System.Windows.Forms.ToolStrip
    Friend WithEvents Butenable As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butdisable As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butdelbho As System.Windows.Forms.ToolStripButton
    Friend WithEvents Butopenfolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVbho As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents LVinfo As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Butrefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buthelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents CMS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Gotokey As System.Windows.Forms.ToolStripMenuItem

End Class
