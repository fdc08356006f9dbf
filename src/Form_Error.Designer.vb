<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Error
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Error))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pb_minimize = New System.Windows.Forms.PictureBox()
        Me.pb_close = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_title = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_resolve_title = New System.Windows.Forms.Label()
        Me.btn_hide = New System.Windows.Forms.Button()
        Me.btn_goaccount = New System.Windows.Forms.Button()
        Me.txt_resolv = New System.Windows.Forms.RichTextBox()
        Me.txt_description = New System.Windows.Forms.RichTextBox()
        Me.btn_resolv = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(95, Byte), Integer))
        Me.Panel1.Controls.Add(Me.pb_minimize)
        Me.Panel1.Controls.Add(Me.pb_close)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_title)
        Me.Panel1.Name = "Panel1"
        '
        'pb_minimize
        '
        resources.ApplyResources(Me.pb_minimize, "pb_minimize")
        Me.pb_minimize.Image = Global.BriteVan.My.Resources.Resources.minimize
        Me.pb_minimize.Name = "pb_minimize"
        Me.pb_minimize.TabStop = False
        '
        'pb_close
        '
        resources.ApplyResources(Me.pb_close, "pb_close")
        Me.pb_close.Image = Global.BriteVan.My.Resources.Resources.close
        Me.pb_close.Name = "pb_close"
        Me.pb_close.TabStop = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        Me.lbl_title.ForeColor = System.Drawing.Color.White
        Me.lbl_title.Name = "lbl_title"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lbl_resolve_title
        '
        resources.ApplyResources(Me.lbl_resolve_title, "lbl_resolve_title")
        Me.lbl_resolve_title.Name = "lbl_resolve_title"
        '
        'btn_hide
        '
        resources.ApplyResources(Me.btn_hide, "btn_hide")
        Me.btn_hide.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.btn_hide.FlatAppearance.BorderSize = 0
        Me.btn_hide.ForeColor = System.Drawing.Color.White
        Me.btn_hide.Name = "btn_hide"
        Me.btn_hide.UseVisualStyleBackColor = False
        '
        'btn_goaccount
        '
        resources.ApplyResources(Me.btn_goaccount, "btn_goaccount")
        Me.btn_goaccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.btn_goaccount.FlatAppearance.BorderSize = 0
        Me.btn_goaccount.ForeColor = System.Drawing.Color.White
        Me.btn_goaccount.Name = "btn_goaccount"
        Me.btn_goaccount.UseVisualStyleBackColor = False
        '
        'txt_resolv
        '
        resources.ApplyResources(Me.txt_resolv, "txt_resolv")
        Me.txt_resolv.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.txt_resolv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_resolv.ForeColor = System.Drawing.Color.White
        Me.txt_resolv.Name = "txt_resolv"
        '
        'txt_description
        '
        resources.ApplyResources(Me.txt_description, "txt_description")
        Me.txt_description.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.txt_description.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_description.ForeColor = System.Drawing.Color.White
        Me.txt_description.Name = "txt_description"
        '
        'btn_resolv
        '
        resources.ApplyResources(Me.btn_resolv, "btn_resolv")
        Me.btn_resolv.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.btn_resolv.FlatAppearance.BorderSize = 0
        Me.btn_resolv.ForeColor = System.Drawing.Color.White
        Me.btn_resolv.Name = "btn_resolv"
        Me.btn_resolv.UseVisualStyleBackColor = False
        '
        'Form_Error
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.Controls.Add(Me.btn_resolv)
        Me.Controls.Add(Me.txt_description)
        Me.Controls.Add(Me.txt_resolv)
        Me.Controls.Add(Me.btn_goaccount)
        Me.Controls.Add(Me.btn_hide)
        Me.Controls.Add(Me.lbl_resolve_title)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Error"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_title As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_resolve_title As System.Windows.Forms.Label
    Friend WithEvents btn_hide As System.Windows.Forms.Button
    Friend WithEvents btn_goaccount As System.Windows.Forms.Button
    Friend WithEvents txt_resolv As System.Windows.Forms.RichTextBox
    Friend WithEvents txt_description As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_resolv As System.Windows.Forms.Button
    Friend WithEvents pb_minimize As System.Windows.Forms.PictureBox
    Friend WithEvents pb_close As System.Windows.Forms.PictureBox
End Class
