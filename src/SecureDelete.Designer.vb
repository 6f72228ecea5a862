<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecureDelete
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
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.Butstart = New System.Windows.Forms.Button
        Me.RB1 = New System.Windows.Forms.RadioButton
        Me.GB2 = New System.Windows.Forms.GroupBox
        Me.RB5 = New System.Windows.Forms.RadioButton
        Me.RB6 = New System.Windows.Forms.RadioButton
        Me.CBrename = New System.Windows.Forms.CheckBox
        Me.RB3 = New System.Windows.Forms.RadioButton
        Me.RB4 = New System.Windows.Forms.RadioButton
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog
        Me.LV = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Butdel = New System.Windows.Forms.Button
        Me.Butadd = New System.Windows.Forms.Button
        Me.NUD = New System.Windows.Forms.NumericUpDown
        Me.Lb1 = New System.Windows.Forms.Label
        Me.P3 = New System.Windows.Forms.Panel
        Me.PBtotal = New System.Windows.Forms.ProgressBar
        Me.Lb2 = New System.Windows.Forms.Label
        Me.PBfile = New System.Windows.Forms.ProgressBar
        Me.Butstop = New System.Windows.Forms.Button
        Me.RB2 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GB2.SuspendLayout()
        CType(Me.NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OFD
        '
        Me.OFD.Filter = "*.*|*.*"
        Me.OFD.Multiselect = True
        '
        'Butstart
        '
        Me.Butstart.BackColor = System.Drawing.Color.Transparent
        Me.Butstart.Location = New System.Drawing.Point(169, 438)
        Me.Butstart.Name = "Butstart"
        Me.Butstart.Size = New System.Drawing.Size(75, 23)
        Me.Butstart.TabIndex = 2
        Me.Butstart.Text = "Bắt đầu"
        Me.Butstart.UseVisualStyleBackColor = False
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.BackColor = System.Drawing.Color.Transparent
        Me.RB1.Checked = True
        Me.RB1.Location = New System.Drawing.Point(0, 0)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(58, 17)
        Me.RB1.TabIndex = 4
        Me.RB1.TabStop = True
        Me.RB1.Text = "Tập tin"
        Me.RB1.UseVisualStyleBackColor = False
        '
        'GB2
        '
        Me.GB2.BackColor = System.Drawing.Color.Transparent
        Me.GB2.Controls.Add(Me.RB5)
        Me.GB2.Controls.Add(Me.RB6)
        Me.GB2.Controls.Add(Me.CBrename)
        Me.GB2.Controls.Add(Me.RB3)
        Me.GB2.Controls.Add(Me.RB4)
        Me.GB2.Location = New System.Drawing.Point(12, 12)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(470, 165)
        Me.GB2.TabIndex = 6
        Me.GB2.TabStop = False
        Me.GB2.Text = "Cách xóa"
        '
        'RB5
        '
        Me.RB5.AutoSize = True
        Me.RB5.Location = New System.Drawing.Point(6, 78)
        Me.RB5.Name = "RB5"
        Me.RB5.Size = New System.Drawing.Size(174, 17)
        Me.RB5.TabIndex = 9
        Me.RB5.TabStop = True
        Me.RB5.Text = "Ghi đè bằng dữ liệu ngẫu nhiên"
        Me.RB5.UseVisualStyleBackColor = True
        '
        'RB6
        '
        Me.RB6.AutoSize = True
        Me.RB6.Location = New System.Drawing.Point(6, 101)
        Me.RB6.Name = "RB6"
        Me.RB6.Size = New System.Drawing.Size(173, 30)
        Me.RB6.TabIndex = 8
        Me.RB6.TabStop = True
        Me.RB6.Text = "US DoD 5220.22-M" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Chậm hơn vài lần , an toàn hơn" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.RB6.UseVisualStyleBackColor = True
        '
        'CBrename
        '
        Me.CBrename.AutoSize = True
        Me.CBrename.Checked = True
        Me.CBrename.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBrename.Location = New System.Drawing.Point(6, 142)
        Me.CBrename.Name = "CBrename"
        Me.CBrename.Size = New System.Drawing.Size(212, 17)
        Me.CBrename.TabIndex = 7
        Me.CBrename.Text = "Đổi tên tập tin trước khi xóa , sẽ tốt hơn"
        Me.CBrename.UseVisualStyleBackColor = True
        '
        'RB3
        '
        Me.RB3.AutoSize = True
        Me.RB3.Location = New System.Drawing.Point(6, 19)
        Me.RB3.Name = "RB3"
        Me.RB3.Size = New System.Drawing.Size(452, 30)
        Me.RB3.TabIndex = 5
        Me.RB3.TabStop = True
        Me.RB3.Text = "Siêu nhanh . Cách này sẽ bịp được những chương trình phục hồi dữ liệu dựa vào hệ t" & _
            "hống" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tập tin , đừng dùng nếu bạn c" & _
            "ó yêu cầu cao"
        Me.RB3.UseVisualStyleBackColor = True
        '
        'RB4
        '
        Me.RB4.AutoSize = True
        Me.RB4.Checked = True
        Me.RB4.Location = New System.Drawing.Point(6, 55)
        Me.RB4.Name = "RB4"
        Me.RB4.Size = New System.Drawing.Size(176, 17)
        Me.RB4.TabIndex = 6
        Me.RB4.TabStop = True
        Me.RB4.Text = "Ghi đè lên tập tin bằng dữ liệu 0"
        Me.RB4.UseVisualStyleBackColor = True
        '
        'LV
        '
        Me.LV.AllowDrop = True
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LV.FullRowSelect = True
        Me.LV.HideSelection = False
        Me.LV.LabelWrap = False
        Me.LV.Location = New System.Drawing.Point(12, 183)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(470, 176)
        Me.LV.TabIndex = 6
        Me.LV.TileSize = New System.Drawing.Size(275, 15)
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tập tin"
        Me.ColumnHeader1.Width = 400
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Kích thước"
        '
        'Butdel
        '
        Me.Butdel.BackColor = System.Drawing.Color.Transparent
        Me.Butdel.Location = New System.Drawing.Point(250, 365)
        Me.Butdel.Name = "Butdel"
        Me.Butdel.Size = New System.Drawing.Size(75, 23)
        Me.Butdel.TabIndex = 3
        Me.Butdel.Text = "Xóa"
        Me.Butdel.UseVisualStyleBackColor = False
        '
        'Butadd
        '
        Me.Butadd.BackColor = System.Drawing.Color.Transparent
        Me.Butadd.Location = New System.Drawing.Point(169, 365)
        Me.Butadd.Name = "Butadd"
        Me.Butadd.Size = New System.Drawing.Size(75, 23)
        Me.Butadd.TabIndex = 2
        Me.Butadd.Text = "Thêm"
        Me.Butadd.UseVisualStyleBackColor = False
        '
        'NUD
        '
        Me.NUD.Location = New System.Drawing.Point(140, 0)
        Me.NUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD.Name = "NUD"
        Me.NUD.Size = New System.Drawing.Size(75, 20)
        Me.NUD.TabIndex = 5
        Me.NUD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lb1
        '
        Me.Lb1.AutoSize = True
        Me.Lb1.Location = New System.Drawing.Point(3, 4)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(131, 13)
        Me.Lb1.TabIndex = 4
        Me.Lb1.Text = "Số lần lặp lại quá trình xóa"
        '
        'P3
        '
        Me.P3.AutoSize = True
        Me.P3.BackColor = System.Drawing.Color.Transparent
        Me.P3.Controls.Add(Me.Lb1)
        Me.P3.Controls.Add(Me.NUD)
        Me.P3.Location = New System.Drawing.Point(112, 409)
        Me.P3.Name = "P3"
        Me.P3.Size = New System.Drawing.Size(218, 23)
        Me.P3.TabIndex = 7
        '
        'PBtotal
        '
        Me.PBtotal.Location = New System.Drawing.Point(118, 467)
        Me.PBtotal.Maximum = 1000
        Me.PBtotal.Name = "PBtotal"
        Me.PBtotal.Size = New System.Drawing.Size(300, 15)
        Me.PBtotal.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBtotal.TabIndex = 9
        '
        'Lb2
        '
        Me.Lb2.AutoSize = True
        Me.Lb2.BackColor = System.Drawing.Color.Transparent
        Me.Lb2.Location = New System.Drawing.Point(12, 467)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(77, 39)
        Me.Lb2.TabIndex = 10
        Me.Lb2.Text = "Tổng quá trình" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tập tin hiện tại"
        '
        'PBfile
        '
        Me.PBfile.Location = New System.Drawing.Point(118, 491)
        Me.PBfile.Maximum = 1000
        Me.PBfile.Name = "PBfile"
        Me.PBfile.Size = New System.Drawing.Size(300, 15)
        Me.PBfile.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBfile.TabIndex = 11
        '
        'Butstop
        '
        Me.Butstop.BackColor = System.Drawing.Color.Transparent
        Me.Butstop.Enabled = False
        Me.Butstop.Location = New System.Drawing.Point(250, 438)
        Me.Butstop.Name = "Butstop"
        Me.Butstop.Size = New System.Drawing.Size(75, 23)
        Me.Butstop.TabIndex = 12
        Me.Butstop.Text = "Dừng lại"
        Me.Butstop.UseVisualStyleBackColor = False
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.BackColor = System.Drawing.Color.Transparent
        Me.RB2.Location = New System.Drawing.Point(0, 23)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(67, 17)
        Me.RB2.TabIndex = 3
        Me.RB2.TabStop = True
        Me.RB2.Text = "Thư mục"
        Me.RB2.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.RB1)
        Me.Panel1.Controls.Add(Me.RB2)
        Me.Panel1.Location = New System.Drawing.Point(33, 365)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(70, 43)
        Me.Panel1.TabIndex = 13
        '
        'SecureDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(494, 518)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Butstop)
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.PBfile)
        Me.Controls.Add(Me.Butdel)
        Me.Controls.Add(Me.Butadd)
        Me.Controls.Add(Me.Lb2)
        Me.Controls.Add(Me.PBtotal)
        Me.Controls.Add(Me.P3)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.Butstart)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "SecureDelete"
        Me.Text = "RegToy - Secure Delete"
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        CType(Me.NUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Butstart As System.Windows.Forms.Button
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB4 As System.Windows.Forms.RadioButton
    Friend WithEvents FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Butdel As System.Windows.Forms.Button
    Friend WithEvents Butadd As System.Windows.Forms.Button
    Friend WithEvents NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents P3 As System.Windows.Forms.Panel
    Friend WithEvents CBrename As System.Windows.Forms.CheckBox
    Friend WithEvents PBtotal As System.Windows.Forms.ProgressBar
    Friend WithEvents Lb2 As System.Windows.Forms.Label
    Friend WithEvents PBfile As System.Windows.Forms.ProgressBar
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Butstop As System.Windows.Forms.Button
    Friend WithEvents RB6 As System.Windows.Forms.RadioButton
    Friend WithEvents RB5 As System.Windows.Forms.RadioButton
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
