<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDebug
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDebug))
        Me.txtdebug = New System.Windows.Forms.TextBox()
        Me.pnl_header = New System.Windows.Forms.Panel()
        Me.pb_minimize = New System.Windows.Forms.PictureBox()
        Me.pb_close = New System.Windows.Forms.PictureBox()
        Me.lbl_copy = New System.Windows.Forms.LinkLabel()
        Me.lbl_title = New System.Windows.Forms.Label()
        Me.linklblsave = New System.Windows.Forms.LinkLabel()
        Me.linklbldelete = New System.Windows.Forms.LinkLabel()
        Me.pnl_header.SuspendLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtdebug
        '
        Me.txtdebug.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.txtdebug.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtdebug, "txtdebug")
        Me.txtdebug.ForeColor = System.Drawing.Color.White
        Me.txtdebug.Name = "txtdebug"
        Me.txtdebug.ReadOnly = True
        '
        'pnl_header
        '
        Me.pnl_header.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnl_header.Controls.Add(Me.pb_minimize)
        Me.pnl_header.Controls.Add(Me.pb_close)
        Me.pnl_header.Controls.Add(Me.lbl_copy)
        Me.pnl_header.Controls.Add(Me.lbl_title)
        Me.pnl_header.Controls.Add(Me.linklblsave)
        Me.pnl_header.Controls.Add(Me.linklbldelete)
        resources.ApplyResources(Me.pnl_header, "pnl_header")
        Me.pnl_header.Name = "pnl_header"
        '
        'pb_minimize
        '
        Me.pb_minimize.Image = My.Resources.Resources.minimize
        resources.ApplyResources(Me.pb_minimize, "pb_minimize")
        Me.pb_minimize.Name = "pb_minimize"
        Me.pb_minimize.TabStop = False
        '
        'pb_close
        '
        Me.pb_close.Image = My.Resources.Resources.close
        resources.ApplyResources(Me.pb_close, "pb_close")
        Me.pb_close.Name = "pb_close"
        Me.pb_close.TabStop = False
        '
        'lbl_copy
        '
        resources.ApplyResources(Me.lbl_copy, "lbl_copy")
        Me.lbl_copy.BackColor = System.Drawing.Color.Transparent
        Me.lbl_copy.LinkColor = System.Drawing.Color.White
        Me.lbl_copy.Name = "lbl_copy"
        Me.lbl_copy.TabStop = True
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        Me.lbl_title.ForeColor = System.Drawing.Color.White
        Me.lbl_title.Name = "lbl_title"
        '
        'linklblsave
        '
        resources.ApplyResources(Me.linklblsave, "linklblsave")
        Me.linklblsave.BackColor = System.Drawing.Color.Transparent
        Me.linklblsave.LinkColor = System.Drawing.Color.White
        Me.linklblsave.Name = "linklblsave"
        Me.linklblsave.TabStop = True
        '
        'linklbldelete
        '
        resources.ApplyResources(Me.linklbldelete, "linklbldelete")
        Me.linklbldelete.BackColor = System.Drawing.Color.Transparent
        Me.linklbldelete.LinkColor = System.Drawing.Color.White
        Me.linklbldelete.Name = "linklbldelete"
        Me.linklbldelete.TabStop = True
        '
        'FrmDebug
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Controls.Add(Me.pnl_header)
        Me.Controls.Add(Me.txtdebug)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDebug"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.pnl_header.ResumeLayout(False)
        Me.pnl_header.PerformLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtdebug As TextBox
    Friend WithEvents pnl_header As Panel
    Friend WithEvents pb_minimize As PictureBox
    Friend WithEvents pb_close As PictureBox
    Friend WithEvents lbl_copy As LinkLabel
    Friend WithEvents lbl_title As Label
    Friend WithEvents linklblsave As LinkLabel
    Friend WithEvents linklbldelete As LinkLabel
End Class
