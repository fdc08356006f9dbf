<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Systray
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnl_serv1 = New System.Windows.Forms.Panel()
        Me.lbl_serv1 = New System.Windows.Forms.Label()
        Me.pb_serv1 = New System.Windows.Forms.PictureBox()
        Me.pnl_serv2 = New System.Windows.Forms.Panel()
        Me.lbl_serv2 = New System.Windows.Forms.Label()
        Me.pb_serv2 = New System.Windows.Forms.PictureBox()
        Me.btn_vpn = New System.Windows.Forms.Button()
        Me.pnl_serv1.SuspendLayout()
        Me.pnl_serv2.SuspendLayout()
        CType(Me.pb_serv1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_serv2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_serv1
        '
        Me.pnl_serv1.Controls.Add(Me.lbl_serv1)
        Me.pnl_serv1.Controls.Add(Me.pb_serv1)
        Me.pnl_serv1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnl_serv1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_serv1.Name = "pnl_serv1"
        Me.pnl_serv1.Size = New System.Drawing.Size(200, 36)
        '
        'lbl_serv1
        '
        Me.lbl_serv1.Location = New System.Drawing.Point(40, 0)
        Me.lbl_serv1.Name = "lbl_serv1"
        Me.lbl_serv1.Size = New System.Drawing.Size(156, 36)
        Me.lbl_serv1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pb_serv1
        '
        Me.pb_serv1.Location = New System.Drawing.Point(8, 8)
        Me.pb_serv1.Name = "pb_serv1"
        Me.pb_serv1.Size = New System.Drawing.Size(24, 20)
        Me.pb_serv1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pb_serv1.TabStop = False
        '
        'pnl_serv2
        '
        Me.pnl_serv2.Controls.Add(Me.lbl_serv2)
        Me.pnl_serv2.Controls.Add(Me.pb_serv2)
        Me.pnl_serv2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnl_serv2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_serv2.Name = "pnl_serv2"
        Me.pnl_serv2.Size = New System.Drawing.Size(200, 36)
        '
        'lbl_serv2
        '
        Me.lbl_serv2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lbl_serv2.Location = New System.Drawing.Point(40, 0)
        Me.lbl_serv2.Name = "lbl_serv2"
        Me.lbl_serv2.Size = New System.Drawing.Size(156, 36)
        Me.lbl_serv2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pb_serv2
        '
        Me.pb_serv2.Location = New System.Drawing.Point(8, 8)
        Me.pb_serv2.Name = "pb_serv2"
        Me.pb_serv2.Size = New System.Drawing.Size(24, 20)
        Me.pb_serv2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pb_serv2.TabStop = False
        '
        'btn_vpn
        '
        Me.btn_vpn.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.btn_vpn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_vpn.Dock = System.Windows.Forms.DockStyle.Top
        Me.btn_vpn.FlatAppearance.BorderSize = 0
        Me.btn_vpn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_vpn.ForeColor = System.Drawing.Color.White
        Me.btn_vpn.Name = "btn_vpn"
        Me.btn_vpn.Size = New System.Drawing.Size(200, 36)
        Me.btn_vpn.UseVisualStyleBackColor = False
        Me.btn_vpn.Visible = False
        '
        'Form_Systray
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(200, 108)
        Me.Controls.Add(Me.btn_vpn)
        Me.Controls.Add(Me.pnl_serv2)
        Me.Controls.Add(Me.pnl_serv1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Systray"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.pnl_serv1.ResumeLayout(False)
        Me.pnl_serv2.ResumeLayout(False)
        CType(Me.pb_serv1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_serv2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_serv1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_serv1 As System.Windows.Forms.Label
    Friend WithEvents pb_serv1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_serv2 As System.Windows.Forms.Panel
    Friend WithEvents lbl_serv2 As System.Windows.Forms.Label
    Friend WithEvents pb_serv2 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_vpn As System.Windows.Forms.Button
End Class
