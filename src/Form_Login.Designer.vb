<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Login
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Login))
        Me.XRails_RightPanel1 = New BriteVan.XRails.XRails_RightPanel()
        Me.pb_minimize = New System.Windows.Forms.PictureBox()
        Me.pb_close = New System.Windows.Forms.PictureBox()
        Me.lbl_link_lostpass = New System.Windows.Forms.Label()
        Me.lbl_title = New System.Windows.Forms.Label()
        Me.RBAutomatic = New BriteVan.Theme.AirFoxRadioButton()
        Me.btnconnect = New BriteVan.XRails.XRails_Button()
        Me.Label_LoggingIn = New BriteVan.XRails.XRails_Label()
        Me.txtpass = New BriteVan.XRails.XRails_TextBox()
        Me.txtlogin = New BriteVan.XRails.XRails_TextBox()
        Me.XRails_Label1 = New BriteVan.XRails.XRails_Label()
        Me.XRails_LeftPanel1 = New BriteVan.XRails.XRails_LeftPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pblogo = New System.Windows.Forms.PictureBox()
        Me.XRails_RightPanel1.SuspendLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XRails_LeftPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pblogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XRails_RightPanel1
        '
        Me.XRails_RightPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.XRails_RightPanel1.Controls.Add(Me.pb_minimize)
        Me.XRails_RightPanel1.Controls.Add(Me.pb_close)
        Me.XRails_RightPanel1.Controls.Add(Me.lbl_link_lostpass)
        Me.XRails_RightPanel1.Controls.Add(Me.lbl_title)
        Me.XRails_RightPanel1.Controls.Add(Me.RBAutomatic)
        Me.XRails_RightPanel1.Controls.Add(Me.btnconnect)
        Me.XRails_RightPanel1.Controls.Add(Me.Label_LoggingIn)
        Me.XRails_RightPanel1.Controls.Add(Me.txtpass)
        Me.XRails_RightPanel1.Controls.Add(Me.txtlogin)
        Me.XRails_RightPanel1.Controls.Add(Me.XRails_Label1)
        Me.XRails_RightPanel1.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.XRails_RightPanel1, "XRails_RightPanel1")
        Me.XRails_RightPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.XRails_RightPanel1.Name = "XRails_RightPanel1"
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
        'lbl_link_lostpass
        '
        resources.ApplyResources(Me.lbl_link_lostpass, "lbl_link_lostpass")
        Me.lbl_link_lostpass.Name = "lbl_link_lostpass"
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        Me.lbl_title.ForeColor = System.Drawing.Color.Gainsboro
        Me.lbl_title.Name = "lbl_title"
        '
        'RBAutomatic
        '
        Me.RBAutomatic.Bold = False
        Me.RBAutomatic.Checked = False
        Me.RBAutomatic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RBAutomatic.EnabledCalc = True
        Me.RBAutomatic.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.RBAutomatic, "RBAutomatic")
        Me.RBAutomatic.Name = "RBAutomatic"
        '
        'btnconnect
        '
        Me.btnconnect.BackColor = System.Drawing.Color.Transparent
        Me.btnconnect.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.btnconnect, "btnconnect")
        Me.btnconnect.Name = "btnconnect"
        Me.btnconnect.Radius = 20
        '
        'Label_LoggingIn
        '
        Me.Label_LoggingIn.BackColor = System.Drawing.Color.Transparent
        Me.Label_LoggingIn.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.Label_LoggingIn, "Label_LoggingIn")
        Me.Label_LoggingIn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label_LoggingIn.Name = "Label_LoggingIn"
        '
        'txtpass
        '
        Me.txtpass.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        resources.ApplyResources(Me.txtpass, "txtpass")
        Me.txtpass.ForeColor = System.Drawing.Color.White
        Me.txtpass.Image = CType(resources.GetObject("txtpass.Image"), System.Drawing.Image)
        Me.txtpass.MaxLength = 32767
        Me.txtpass.Multiline = False
        Me.txtpass.Name = "txtpass"
        Me.txtpass.ReadOnly = False
        Me.txtpass.ShortcutsEnabled = True
        Me.txtpass.ShowBottomBorder = True
        Me.txtpass.ShowTopBorder = False
        Me.txtpass.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtpass.UseSystemPasswordChar = True
        Me.txtpass.Watermark = "Mot de passe "
        Me.txtpass.WatermarkColor = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(129, Byte), Integer))
        '
        'txtlogin
        '
        Me.txtlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        resources.ApplyResources(Me.txtlogin, "txtlogin")
        Me.txtlogin.ForeColor = System.Drawing.Color.White
        Me.txtlogin.Image = CType(resources.GetObject("txtlogin.Image"), System.Drawing.Image)
        Me.txtlogin.MaxLength = 32767
        Me.txtlogin.Multiline = False
        Me.txtlogin.Name = "txtlogin"
        Me.txtlogin.ReadOnly = False
        Me.txtlogin.ShortcutsEnabled = True
        Me.txtlogin.ShowBottomBorder = False
        Me.txtlogin.ShowTopBorder = True
        Me.txtlogin.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtlogin.UseSystemPasswordChar = False
        Me.txtlogin.Watermark = "Username"
        Me.txtlogin.WatermarkColor = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(129, Byte), Integer))
        '
        'XRails_Label1
        '
        resources.ApplyResources(Me.XRails_Label1, "XRails_Label1")
        Me.XRails_Label1.BackColor = System.Drawing.Color.Transparent
        Me.XRails_Label1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.XRails_Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.XRails_Label1.Name = "XRails_Label1"
        '
        'XRails_LeftPanel1
        '
        Me.XRails_LeftPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.XRails_LeftPanel1.Controls.Add(Me.PictureBox1)
        Me.XRails_LeftPanel1.Controls.Add(Me.pblogo)
        Me.XRails_LeftPanel1.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.XRails_LeftPanel1, "XRails_LeftPanel1")
        Me.XRails_LeftPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.XRails_LeftPanel1.Name = "XRails_LeftPanel1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.mascotte
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'pblogo
        '
        Me.pblogo.Image = My.Resources.Resources.logo_white_small
        resources.ApplyResources(Me.pblogo, "pblogo")
        Me.pblogo.Name = "pblogo"
        Me.pblogo.TabStop = False
        '
        'Form_Login
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.XRails_RightPanel1)
        Me.Controls.Add(Me.XRails_LeftPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Login"
        Me.XRails_RightPanel1.ResumeLayout(False)
        Me.XRails_RightPanel1.PerformLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XRails_LeftPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pblogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents XRails_LeftPanel1 As XRails.XRails_LeftPanel
    Friend WithEvents pblogo As PictureBox
    Friend WithEvents XRails_RightPanel1 As XRails.XRails_RightPanel
    Friend WithEvents lbl_link_lostpass As Label
    Friend WithEvents lbl_title As Label
    Friend WithEvents RBAutomatic As Theme.AirFoxRadioButton
    Friend WithEvents btnconnect As XRails.XRails_Button
    Friend WithEvents Label_LoggingIn As XRails.XRails_Label
    Friend WithEvents txtpass As XRails.XRails_TextBox
    Friend WithEvents txtlogin As XRails.XRails_TextBox
    Friend WithEvents XRails_Label1 As XRails.XRails_Label
    Friend WithEvents pb_minimize As PictureBox
    Friend WithEvents pb_close As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
End Class
