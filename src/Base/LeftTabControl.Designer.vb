Namespace Base
Partial Class LeftTabControl
    Inherits System.Windows.Forms.TabControl

    Friend WithEvents AirFoxMainTabControl1 As Theme.AirFoxMainTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private Sub InitializeComponent()
        Me.AirFoxMainTabControl1 = New Theme.AirFoxMainTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.AirFoxMainTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AirFoxMainTabControl1
        '
        Me.AirFoxMainTabControl1.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.AirFoxMainTabControl1.Controls.Add(Me.TabPage1)
        Me.AirFoxMainTabControl1.Controls.Add(Me.TabPage2)
        Me.AirFoxMainTabControl1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.AirFoxMainTabControl1.ItemSize = New System.Drawing.Size(40, 180)
        Me.AirFoxMainTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.AirFoxMainTabControl1.Multiline = True
        Me.AirFoxMainTabControl1.Name = "AirFoxMainTabControl1"
        Me.AirFoxMainTabControl1.OverIndex = -1
        Me.AirFoxMainTabControl1.SelectedIndex = 0
        Me.AirFoxMainTabControl1.Size = New System.Drawing.Size(200, 100)
        Me.AirFoxMainTabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.AirFoxMainTabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TabPage1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(200, 100)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TabPage2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(200, 100)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.AirFoxMainTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
