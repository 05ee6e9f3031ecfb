<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Restore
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.LV = New System.Windows.Forms.ListView
        Me.filename = New System.Windows.Forms.ColumnHeader
        Me.time = New System.Windows.Forms.ColumnHeader
        Me.count = New System.Windows.Forms.ColumnHeader
        Me.Butok = New System.Windows.Forms.Button
        Me.Butdel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(460, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Chọn bản sao lưu rồi bấm 'Phục hồi' để ghi nó lại vào registry , hoặc 'Xóa' để xóa nó"
        '
        'LV
        '
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.filename, Me.time, Me.count})
        Me.LV.FullRowSelect = True
        Me.LV.HideSelection = False
        Me.LV.Location = New System.Drawing.Point(12, 42)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(460, 250)
        Me.LV.TabIndex = 1
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'filename
        '
        Me.filename.Text = "Tập tin"
        Me.filename.Width = 140
        '
        'time
        '
        Me.time.Text = "Thời gian"
        Me.time.Width = 200
        '
        'count
        '
        Me.count.Text = "Số mục"
        Me.count.Width = 100
        '
        'Butok
        '
        Me.Butok.Location = New System.Drawing.Point(266, 300)
        Me.Butok.Name = "Butok"
        Me.Butok.Size = New System.Drawing.Size(100, 23)
        Me.Butok.TabIndex = 2
        Me.Butok.Text = "Phục hồi"
        Me.Butok.UseVisualStyleBackColor = True
        '
        'Butdel
        '
        Me.Butdel.Location = New System.Drawing.Point(372, 300)
        Me.Butdel.Name = "Butdel"
        Me.Butdel.Size = New System.Drawing.Size(100, 23)
        Me.Butdel.TabIndex = 3
        Me.Butdel.Text = "Xóa"
        Me.Butdel.UseVisualStyleBackColor = True
        '
        'Restore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(484, 335)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.Butok)
        Me.Controls.Add(Me.Butdel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Restore"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Phục hồi"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents filename As System.Windows.Forms.ColumnHeader
    Friend WithEvents time As System.Windows.Forms.ColumnHeader
    Friend WithEvents count As System.Windows.Forms.ColumnHeader
    Friend WithEvents Butok As System.Windows.Forms.Button
    Friend WithEvents Butdel As System.Windows.Forms.Button
End Class
