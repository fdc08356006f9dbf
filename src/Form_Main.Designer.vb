Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.pnl_header = New System.Windows.Forms.Panel()
        Me.pb_logo = New System.Windows.Forms.PictureBox()
        Me.tmwaittoconnect = New System.Windows.Forms.Timer(Me.components)
        Me.timwaitverif = New System.Windows.Forms.Timer(Me.components)
        Me.tm_connected = New System.Windows.Forms.Timer(Me.components)
        Me.pnlbigstate = New System.Windows.Forms.Panel()
        Me.pb_minimize = New System.Windows.Forms.PictureBox()
        Me.lbl_bar3 = New System.Windows.Forms.Label()
        Me.pb_close = New System.Windows.Forms.PictureBox()
        Me.pb_bigstate = New System.Windows.Forms.PictureBox()
        Me.lbl_bigstate = New BriteVan.XRails.XRails_Label()
        Me.ntfyicon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.img_icopanel = New System.Windows.Forms.ImageList(Me.components)
        Me.MainTab = New BriteVan.Theme.AirFoxMainTabControl()
        Me.tb_index = New System.Windows.Forms.TabPage()
        Me.pnl_active = New System.Windows.Forms.Panel()
        Me.pnl_connected_bottom = New System.Windows.Forms.Panel()
        Me.lbl_gogeoip = New System.Windows.Forms.Label()
        Me.pb_pin = New System.Windows.Forms.PictureBox()
        Me.pnl_connected_header = New System.Windows.Forms.Panel()
        Me.lbl_actualsvr = New System.Windows.Forms.Label()
        Me.pb_actualsvr = New System.Windows.Forms.PictureBox()
        Me.pb_connectok = New System.Windows.Forms.PictureBox()
        Me.lbl_lst_connectedsince = New System.Windows.Forms.Label()
        Me.lbl_lst_ipaddress = New System.Windows.Forms.Label()
        Me.lbl_lst_servername = New System.Windows.Forms.Label()
        Me.lbl_connected_longcountry = New System.Windows.Forms.Label()
        Me.lbl_connected_time = New System.Windows.Forms.Label()
        Me.lbl_connected_ip = New System.Windows.Forms.Label()
        Me.btn_vpn = New System.Windows.Forms.Button()
        Me.TabSvrsChoice = New BriteVan.Theme.AirFoxSubTabControl()
        Me.tbcountry = New System.Windows.Forms.TabPage()
        Me.pnlcountry = New System.Windows.Forms.Panel()
        Me.tbfavoris = New System.Windows.Forms.TabPage()
        Me.pnlfavoris = New System.Windows.Forms.Panel()
        Me.tbdetails = New System.Windows.Forms.TabPage()
        Me.pnldetails = New System.Windows.Forms.Panel()
        Me.pnl_loading = New System.Windows.Forms.Panel()
        Me.pnl_connecting_bottom = New System.Windows.Forms.Panel()
        Me.lbl_state = New System.Windows.Forms.Label()
        Me.pb_loadingconnect = New System.Windows.Forms.PictureBox()
        Me.pnl_connecting_header = New System.Windows.Forms.Panel()
        Me.pb_actualsvr2 = New System.Windows.Forms.PictureBox()
        Me.lbl_actualsvr2 = New System.Windows.Forms.Label()
        Me.pb_lock_connecting = New System.Windows.Forms.PictureBox()
        Me.tb_account = New System.Windows.Forms.TabPage()
        Me.lbl_bar2 = New System.Windows.Forms.Label()
        Me.lbl_bar1 = New System.Windows.Forms.Label()
        Me.btn_gosubscription = New System.Windows.Forms.Button()
        Me.btn_support = New System.Windows.Forms.Button()
        Me.btn_goaccount = New System.Windows.Forms.Button()
        Me.lbl_validity = New System.Windows.Forms.Label()
        Me.account_validity = New System.Windows.Forms.Label()
        Me.lbl_username = New System.Windows.Forms.Label()
        Me.lbl_account2 = New System.Windows.Forms.Label()
        Me.account_username = New System.Windows.Forms.Label()
        Me.tb_settings = New System.Windows.Forms.TabPage()
        Me.pnl_settings = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnl_update = New System.Windows.Forms.Panel()
        Me.lbl_update_lastver = New System.Windows.Forms.Label()
        Me.lbl_update_go = New System.Windows.Forms.Label()
        Me.lbl_separator9 = New System.Windows.Forms.Label()
        Me.lbl_update = New System.Windows.Forms.Label()
        Me.lbl_h_9 = New System.Windows.Forms.Label()
        Me.lblsettings = New System.Windows.Forms.Label()
        Me.cbdiscret = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_txt_s4 = New System.Windows.Forms.Label()
        Me.lbl_h_s4 = New System.Windows.Forms.Label()
        Me.cbautoconnect = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_separator3 = New System.Windows.Forms.Label()
        Me.lbl_txt_s3 = New System.Windows.Forms.Label()
        Me.lbl_h_s3 = New System.Windows.Forms.Label()
        Me.cbautologin = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_separator2 = New System.Windows.Forms.Label()
        Me.lbl_txt_s2 = New System.Windows.Forms.Label()
        Me.lbl_h_s2 = New System.Windows.Forms.Label()
        Me.cbautostart = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_separator1 = New System.Windows.Forms.Label()
        Me.lbl_txt_s1 = New System.Windows.Forms.Label()
        Me.lbl_h_s1 = New System.Windows.Forms.Label()
        Me.cb_langfr = New BriteVan.Theme.AirFoxCheckBox()
        Me.pb_langfr = New System.Windows.Forms.PictureBox()
        Me.cb_langen = New BriteVan.Theme.AirFoxCheckBox()
        Me.pb_langus = New System.Windows.Forms.PictureBox()
        Me.pb_spacesettings = New System.Windows.Forms.PictureBox()
        Me.cb_tcp = New BriteVan.Theme.AirFoxCheckBox()
        Me.cb_udp = New BriteVan.Theme.AirFoxCheckBox()
        Me.lbl_txt_s9 = New System.Windows.Forms.Label()
        Me.lbl_h_s9 = New System.Windows.Forms.Label()
        Me.lbl_separator8 = New System.Windows.Forms.Label()
        Me.lbl_txt_s8 = New System.Windows.Forms.Label()
        Me.lbl_h_s8 = New System.Windows.Forms.Label()
        Me.cbdnsleak = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_separator7 = New System.Windows.Forms.Label()
        Me.lbl_txt_s7 = New System.Windows.Forms.Label()
        Me.lbl_h_s7 = New System.Windows.Forms.Label()
        Me.cbverifip = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_separator6 = New System.Windows.Forms.Label()
        Me.lbl_txt_s6 = New System.Windows.Forms.Label()
        Me.lbl_h_s6 = New System.Windows.Forms.Label()
        Me.cbconfirmclose = New BriteVan.Theme.AirFoxOnOffBox()
        Me.lbl_separator5 = New System.Windows.Forms.Label()
        Me.lbl_txt_s5 = New System.Windows.Forms.Label()
        Me.lbl_h_s5 = New System.Windows.Forms.Label()
        Me.tb_secure = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbsecure = New BriteVan.Theme.AirFoxCheckBox()
        Me.btndelsecure = New System.Windows.Forms.Button()
        Me.btnaddsecure = New System.Windows.Forms.Button()
        Me.lblsecurity_explain = New System.Windows.Forms.Label()
        Me.lbltitle_secure = New System.Windows.Forms.Label()
        Me.lvsecurity = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tb_exclude = New System.Windows.Forms.TabPage()
        Me.pnl_back_exclude = New System.Windows.Forms.Panel()
        Me.lbl_ip = New System.Windows.Forms.Label()
        Me.btndelexclusions = New System.Windows.Forms.Button()
        Me.btnaddexclusions = New System.Windows.Forms.Button()
        Me.txt_ip = New System.Windows.Forms.TextBox()
        Me.lstexceptips = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblexplainexceptions = New System.Windows.Forms.Label()
        Me.lbltitle_exclusions = New System.Windows.Forms.Label()
        Me.tb_ports = New System.Windows.Forms.TabPage()
        Me.btn_goport = New System.Windows.Forms.Button()
        Me.lbl_ports_explain = New System.Windows.Forms.Label()
        Me.lbl_portsloading = New System.Windows.Forms.Label()
        Me.lst_ports = New System.Windows.Forms.ComboBox()
        Me.btn_getports = New System.Windows.Forms.Button()
        Me.lbltitle_ports = New System.Windows.Forms.Label()
        Me.tb_help = New System.Windows.Forms.TabPage()
        Me.btn_gosupport = New System.Windows.Forms.Button()
        Me.BtnShowDebug = New System.Windows.Forms.Button()
        Me.btn_loadservice = New System.Windows.Forms.Button()
        Me.btn_createconnexion = New System.Windows.Forms.Button()
        Me.lbl_explain_help = New System.Windows.Forms.Label()
        Me.lbl_help = New System.Windows.Forms.Label()
        Me.pnl_loadservice = New System.Windows.Forms.Label()
        Me.pnl_header.SuspendLayout()
        CType(Me.pb_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlbigstate.SuspendLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_bigstate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTab.SuspendLayout()
        Me.tb_index.SuspendLayout()
        Me.pnl_active.SuspendLayout()
        Me.pnl_connected_bottom.SuspendLayout()
        CType(Me.pb_pin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_connected_header.SuspendLayout()
        CType(Me.pb_actualsvr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_connectok, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSvrsChoice.SuspendLayout()
        Me.tbcountry.SuspendLayout()
        Me.tbfavoris.SuspendLayout()
        Me.tbdetails.SuspendLayout()
        Me.pnl_loading.SuspendLayout()
        Me.pnl_connecting_bottom.SuspendLayout()
        CType(Me.pb_loadingconnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_connecting_header.SuspendLayout()
        CType(Me.pb_actualsvr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_lock_connecting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_account.SuspendLayout()
        Me.tb_settings.SuspendLayout()
        Me.pnl_settings.SuspendLayout()
        Me.pnl_update.SuspendLayout()
        CType(Me.pb_langfr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_langus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_spacesettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_secure.SuspendLayout()
        Me.tb_exclude.SuspendLayout()
        Me.pnl_back_exclude.SuspendLayout()
        Me.tb_ports.SuspendLayout()
        Me.tb_help.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_header
        '
        Me.pnl_header.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.pnl_header.Controls.Add(Me.pb_logo)
        resources.ApplyResources(Me.pnl_header, "pnl_header")
        Me.pnl_header.Name = "pnl_header"
        '
        'pb_logo
        '
        resources.ApplyResources(Me.pb_logo, "pb_logo")
        Me.pb_logo.Name = "pb_logo"
        Me.pb_logo.TabStop = False
        '
        'tmwaittoconnect
        '
        Me.tmwaittoconnect.Interval = 5000
        '
        'timwaitverif
        '
        '
        'tm_connected
        '
        Me.tm_connected.Interval = 1000
        '
        'pnlbigstate
        '
        Me.pnlbigstate.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.pnlbigstate.Controls.Add(Me.pb_minimize)
        Me.pnlbigstate.Controls.Add(Me.lbl_bar3)
        Me.pnlbigstate.Controls.Add(Me.pb_close)
        Me.pnlbigstate.Controls.Add(Me.pb_bigstate)
        Me.pnlbigstate.Controls.Add(Me.lbl_bigstate)
        resources.ApplyResources(Me.pnlbigstate, "pnlbigstate")
        Me.pnlbigstate.Name = "pnlbigstate"
        '
        'pb_minimize
        '
        resources.ApplyResources(Me.pb_minimize, "pb_minimize")
        Me.pb_minimize.Name = "pb_minimize"
        Me.pb_minimize.TabStop = False
        '
        'lbl_bar3
        '
        resources.ApplyResources(Me.lbl_bar3, "lbl_bar3")
        Me.lbl_bar3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_bar3.Name = "lbl_bar3"
        '
        'pb_close
        '
        resources.ApplyResources(Me.pb_close, "pb_close")
        Me.pb_close.Name = "pb_close"
        Me.pb_close.TabStop = False
        '
        'pb_bigstate
        '
        resources.ApplyResources(Me.pb_bigstate, "pb_bigstate")
        Me.pb_bigstate.Name = "pb_bigstate"
        Me.pb_bigstate.TabStop = False
        '
        'lbl_bigstate
        '
        resources.ApplyResources(Me.lbl_bigstate, "lbl_bigstate")
        Me.lbl_bigstate.BackColor = System.Drawing.Color.Transparent
        Me.lbl_bigstate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbl_bigstate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(118, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.lbl_bigstate.Name = "lbl_bigstate"
        '
        'ntfyicon
        '
        resources.ApplyResources(Me.ntfyicon, "ntfyicon")
        '
        'img_icopanel
        '
        Me.img_icopanel.ImageStream = CType(resources.GetObject("img_icopanel.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_icopanel.TransparentColor = System.Drawing.Color.Transparent
        Me.img_icopanel.Images.SetKeyName(0, "dashboard.png")
        Me.img_icopanel.Images.SetKeyName(1, "account.png")
        Me.img_icopanel.Images.SetKeyName(2, "settings.png")
        Me.img_icopanel.Images.SetKeyName(3, "security.png")
        Me.img_icopanel.Images.SetKeyName(4, "exceptions.png")
        Me.img_icopanel.Images.SetKeyName(5, "ports.png")
        Me.img_icopanel.Images.SetKeyName(6, "help.png")
        '
        'MainTab
        '
        resources.ApplyResources(Me.MainTab, "MainTab")
        Me.MainTab.Controls.Add(Me.tb_index)
        Me.MainTab.Controls.Add(Me.tb_account)
        Me.MainTab.Controls.Add(Me.tb_settings)
        Me.MainTab.Controls.Add(Me.tb_secure)
        Me.MainTab.Controls.Add(Me.tb_exclude)
        Me.MainTab.Controls.Add(Me.tb_ports)
        Me.MainTab.Controls.Add(Me.tb_help)
        Me.MainTab.ImageList = Me.img_icopanel
        Me.MainTab.Multiline = True
        Me.MainTab.Name = "MainTab"
        Me.MainTab.OverIndex = -1
        Me.MainTab.SelectedIndex = 0
        Me.MainTab.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.MainTab.Warning = False
        '
        'tb_index
        '
        Me.tb_index.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tb_index, "tb_index")
        Me.tb_index.Controls.Add(Me.pnl_active)
        Me.tb_index.Controls.Add(Me.btn_vpn)
        Me.tb_index.Controls.Add(Me.TabSvrsChoice)
        Me.tb_index.Controls.Add(Me.pnl_loading)
        Me.tb_index.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_index.Name = "tb_index"
        '
        'pnl_active
        '
        Me.pnl_active.BackColor = System.Drawing.Color.White
        Me.pnl_active.Controls.Add(Me.pnl_connected_bottom)
        Me.pnl_active.Controls.Add(Me.pnl_connected_header)
        Me.pnl_active.Controls.Add(Me.pb_connectok)
        Me.pnl_active.Controls.Add(Me.lbl_lst_connectedsince)
        Me.pnl_active.Controls.Add(Me.lbl_lst_ipaddress)
        Me.pnl_active.Controls.Add(Me.lbl_lst_servername)
        Me.pnl_active.Controls.Add(Me.lbl_connected_longcountry)
        Me.pnl_active.Controls.Add(Me.lbl_connected_time)
        Me.pnl_active.Controls.Add(Me.lbl_connected_ip)
        resources.ApplyResources(Me.pnl_active, "pnl_active")
        Me.pnl_active.Name = "pnl_active"
        '
        'pnl_connected_bottom
        '
        Me.pnl_connected_bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.pnl_connected_bottom.Controls.Add(Me.lbl_gogeoip)
        Me.pnl_connected_bottom.Controls.Add(Me.pb_pin)
        resources.ApplyResources(Me.pnl_connected_bottom, "pnl_connected_bottom")
        Me.pnl_connected_bottom.Name = "pnl_connected_bottom"
        '
        'lbl_gogeoip
        '
        resources.ApplyResources(Me.lbl_gogeoip, "lbl_gogeoip")
        Me.lbl_gogeoip.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_gogeoip.Name = "lbl_gogeoip"
        '
        'pb_pin
        '
        resources.ApplyResources(Me.pb_pin, "pb_pin")
        Me.pb_pin.Name = "pb_pin"
        Me.pb_pin.TabStop = False
        '
        'pnl_connected_header
        '
        Me.pnl_connected_header.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.pnl_connected_header.Controls.Add(Me.lbl_actualsvr)
        Me.pnl_connected_header.Controls.Add(Me.pb_actualsvr)
        resources.ApplyResources(Me.pnl_connected_header, "pnl_connected_header")
        Me.pnl_connected_header.Name = "pnl_connected_header"
        '
        'lbl_actualsvr
        '
        resources.ApplyResources(Me.lbl_actualsvr, "lbl_actualsvr")
        Me.lbl_actualsvr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_actualsvr.Name = "lbl_actualsvr"
        '
        'pb_actualsvr
        '
        resources.ApplyResources(Me.pb_actualsvr, "pb_actualsvr")
        Me.pb_actualsvr.Name = "pb_actualsvr"
        Me.pb_actualsvr.TabStop = False
        '
        'pb_connectok
        '
        resources.ApplyResources(Me.pb_connectok, "pb_connectok")
        Me.pb_connectok.Name = "pb_connectok"
        Me.pb_connectok.TabStop = False
        '
        'lbl_lst_connectedsince
        '
        resources.ApplyResources(Me.lbl_lst_connectedsince, "lbl_lst_connectedsince")
        Me.lbl_lst_connectedsince.ForeColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lbl_lst_connectedsince.Name = "lbl_lst_connectedsince"
        '
        'lbl_lst_ipaddress
        '
        resources.ApplyResources(Me.lbl_lst_ipaddress, "lbl_lst_ipaddress")
        Me.lbl_lst_ipaddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lbl_lst_ipaddress.Name = "lbl_lst_ipaddress"
        '
        'lbl_lst_servername
        '
        resources.ApplyResources(Me.lbl_lst_servername, "lbl_lst_servername")
        Me.lbl_lst_servername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lbl_lst_servername.Name = "lbl_lst_servername"
        '
        'lbl_connected_longcountry
        '
        resources.ApplyResources(Me.lbl_connected_longcountry, "lbl_connected_longcountry")
        Me.lbl_connected_longcountry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_connected_longcountry.Name = "lbl_connected_longcountry"
        '
        'lbl_connected_time
        '
        resources.ApplyResources(Me.lbl_connected_time, "lbl_connected_time")
        Me.lbl_connected_time.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_connected_time.Name = "lbl_connected_time"
        '
        'lbl_connected_ip
        '
        resources.ApplyResources(Me.lbl_connected_ip, "lbl_connected_ip")
        Me.lbl_connected_ip.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_connected_ip.Name = "lbl_connected_ip"
        '
        'btn_vpn
        '
        Me.btn_vpn.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(144, Byte), Integer))
        resources.ApplyResources(Me.btn_vpn, "btn_vpn")
        Me.btn_vpn.ForeColor = System.Drawing.Color.White
        Me.btn_vpn.Name = "btn_vpn"
        Me.btn_vpn.UseVisualStyleBackColor = False
        '
        'TabSvrsChoice
        '
        Me.TabSvrsChoice.Controls.Add(Me.tbcountry)
        Me.TabSvrsChoice.Controls.Add(Me.tbfavoris)
        Me.TabSvrsChoice.Controls.Add(Me.tbdetails)
        resources.ApplyResources(Me.TabSvrsChoice, "TabSvrsChoice")
        Me.TabSvrsChoice.Name = "TabSvrsChoice"
        Me.TabSvrsChoice.OverIndex = -1
        Me.TabSvrsChoice.SelectedIndex = 0
        Me.TabSvrsChoice.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'tbcountry
        '
        Me.tbcountry.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tbcountry, "tbcountry")
        Me.tbcountry.Controls.Add(Me.pnlcountry)
        Me.tbcountry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.tbcountry.Name = "tbcountry"
        '
        'pnlcountry
        '
        resources.ApplyResources(Me.pnlcountry, "pnlcountry")
        Me.pnlcountry.BackColor = System.Drawing.Color.White
        Me.pnlcountry.Name = "pnlcountry"
        '
        'tbfavoris
        '
        Me.tbfavoris.BackColor = System.Drawing.Color.White
        Me.tbfavoris.Controls.Add(Me.pnlfavoris)
        resources.ApplyResources(Me.tbfavoris, "tbfavoris")
        Me.tbfavoris.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.tbfavoris.Name = "tbfavoris"
        '
        'pnlfavoris
        '
        resources.ApplyResources(Me.pnlfavoris, "pnlfavoris")
        Me.pnlfavoris.Name = "pnlfavoris"
        '
        'tbdetails
        '
        Me.tbdetails.BackColor = System.Drawing.Color.White
        Me.tbdetails.Controls.Add(Me.pnldetails)
        resources.ApplyResources(Me.tbdetails, "tbdetails")
        Me.tbdetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.tbdetails.Name = "tbdetails"
        '
        'pnldetails
        '
        resources.ApplyResources(Me.pnldetails, "pnldetails")
        Me.pnldetails.Name = "pnldetails"
        '
        'pnl_loading
        '
        Me.pnl_loading.BackColor = System.Drawing.Color.Transparent
        Me.pnl_loading.Controls.Add(Me.pnl_connecting_bottom)
        Me.pnl_loading.Controls.Add(Me.pnl_connecting_header)
        Me.pnl_loading.Controls.Add(Me.pb_lock_connecting)
        resources.ApplyResources(Me.pnl_loading, "pnl_loading")
        Me.pnl_loading.Name = "pnl_loading"
        '
        'pnl_connecting_bottom
        '
        Me.pnl_connecting_bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.pnl_connecting_bottom.Controls.Add(Me.lbl_state)
        Me.pnl_connecting_bottom.Controls.Add(Me.pb_loadingconnect)
        resources.ApplyResources(Me.pnl_connecting_bottom, "pnl_connecting_bottom")
        Me.pnl_connecting_bottom.Name = "pnl_connecting_bottom"
        '
        'lbl_state
        '
        resources.ApplyResources(Me.lbl_state, "lbl_state")
        Me.lbl_state.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_state.Name = "lbl_state"
        '
        'pb_loadingconnect
        '
        resources.ApplyResources(Me.pb_loadingconnect, "pb_loadingconnect")
        Me.pb_loadingconnect.Name = "pb_loadingconnect"
        Me.pb_loadingconnect.TabStop = False
        '
        'pnl_connecting_header
        '
        Me.pnl_connecting_header.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.pnl_connecting_header.Controls.Add(Me.pb_actualsvr2)
        Me.pnl_connecting_header.Controls.Add(Me.lbl_actualsvr2)
        resources.ApplyResources(Me.pnl_connecting_header, "pnl_connecting_header")
        Me.pnl_connecting_header.Name = "pnl_connecting_header"
        '
        'pb_actualsvr2
        '
        resources.ApplyResources(Me.pb_actualsvr2, "pb_actualsvr2")
        Me.pb_actualsvr2.Name = "pb_actualsvr2"
        Me.pb_actualsvr2.TabStop = False
        '
        'lbl_actualsvr2
        '
        resources.ApplyResources(Me.lbl_actualsvr2, "lbl_actualsvr2")
        Me.lbl_actualsvr2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_actualsvr2.Name = "lbl_actualsvr2"
        '
        'pb_lock_connecting
        '
        resources.ApplyResources(Me.pb_lock_connecting, "pb_lock_connecting")
        Me.pb_lock_connecting.Name = "pb_lock_connecting"
        Me.pb_lock_connecting.TabStop = False
        '
        'tb_account
        '
        Me.tb_account.BackColor = System.Drawing.Color.White
        Me.tb_account.Controls.Add(Me.lbl_bar2)
        Me.tb_account.Controls.Add(Me.lbl_bar1)
        Me.tb_account.Controls.Add(Me.btn_gosubscription)
        Me.tb_account.Controls.Add(Me.btn_support)
        Me.tb_account.Controls.Add(Me.btn_goaccount)
        Me.tb_account.Controls.Add(Me.lbl_validity)
        Me.tb_account.Controls.Add(Me.account_validity)
        Me.tb_account.Controls.Add(Me.lbl_username)
        Me.tb_account.Controls.Add(Me.lbl_account2)
        Me.tb_account.Controls.Add(Me.account_username)
        resources.ApplyResources(Me.tb_account, "tb_account")
        Me.tb_account.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_account.Name = "tb_account"
        '
        'lbl_bar2
        '
        resources.ApplyResources(Me.lbl_bar2, "lbl_bar2")
        Me.lbl_bar2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_bar2.Name = "lbl_bar2"
        '
        'lbl_bar1
        '
        resources.ApplyResources(Me.lbl_bar1, "lbl_bar1")
        Me.lbl_bar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_bar1.Name = "lbl_bar1"
        '
        'btn_gosubscription
        '
        Me.btn_gosubscription.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_gosubscription, "btn_gosubscription")
        Me.btn_gosubscription.ForeColor = System.Drawing.Color.White
        Me.btn_gosubscription.Name = "btn_gosubscription"
        Me.btn_gosubscription.UseVisualStyleBackColor = False
        '
        'btn_support
        '
        Me.btn_support.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_support, "btn_support")
        Me.btn_support.ForeColor = System.Drawing.Color.White
        Me.btn_support.Name = "btn_support"
        Me.btn_support.UseVisualStyleBackColor = False
        '
        'btn_goaccount
        '
        Me.btn_goaccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_goaccount, "btn_goaccount")
        Me.btn_goaccount.ForeColor = System.Drawing.Color.White
        Me.btn_goaccount.Name = "btn_goaccount"
        Me.btn_goaccount.UseVisualStyleBackColor = False
        '
        'lbl_validity
        '
        resources.ApplyResources(Me.lbl_validity, "lbl_validity")
        Me.lbl_validity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_validity.Name = "lbl_validity"
        '
        'account_validity
        '
        resources.ApplyResources(Me.account_validity, "account_validity")
        Me.account_validity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.account_validity.Name = "account_validity"
        '
        'lbl_username
        '
        resources.ApplyResources(Me.lbl_username, "lbl_username")
        Me.lbl_username.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_username.Name = "lbl_username"
        '
        'lbl_account2
        '
        resources.ApplyResources(Me.lbl_account2, "lbl_account2")
        Me.lbl_account2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_account2.Name = "lbl_account2"
        '
        'account_username
        '
        resources.ApplyResources(Me.account_username, "account_username")
        Me.account_username.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.account_username.Name = "account_username"
        '
        'tb_settings
        '
        Me.tb_settings.BackColor = System.Drawing.Color.White
        Me.tb_settings.Controls.Add(Me.pnl_settings)
        resources.ApplyResources(Me.tb_settings, "tb_settings")
        Me.tb_settings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_settings.Name = "tb_settings"
        '
        'pnl_settings
        '
        resources.ApplyResources(Me.pnl_settings, "pnl_settings")
        Me.pnl_settings.Controls.Add(Me.Label3)
        Me.pnl_settings.Controls.Add(Me.Label2)
        Me.pnl_settings.Controls.Add(Me.pnl_update)
        Me.pnl_settings.Controls.Add(Me.lbl_separator9)
        Me.pnl_settings.Controls.Add(Me.lbl_update)
        Me.pnl_settings.Controls.Add(Me.lbl_h_9)
        Me.pnl_settings.Controls.Add(Me.lblsettings)
        Me.pnl_settings.Controls.Add(Me.cbdiscret)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s4)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s4)
        Me.pnl_settings.Controls.Add(Me.cbautoconnect)
        Me.pnl_settings.Controls.Add(Me.lbl_separator3)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s3)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s3)
        Me.pnl_settings.Controls.Add(Me.cbautologin)
        Me.pnl_settings.Controls.Add(Me.lbl_separator2)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s2)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s2)
        Me.pnl_settings.Controls.Add(Me.cbautostart)
        Me.pnl_settings.Controls.Add(Me.lbl_separator1)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s1)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s1)
        Me.pnl_settings.Controls.Add(Me.cb_langfr)
        Me.pnl_settings.Controls.Add(Me.pb_langfr)
        Me.pnl_settings.Controls.Add(Me.cb_langen)
        Me.pnl_settings.Controls.Add(Me.pb_langus)
        Me.pnl_settings.Controls.Add(Me.pb_spacesettings)
        Me.pnl_settings.Controls.Add(Me.cb_tcp)
        Me.pnl_settings.Controls.Add(Me.cb_udp)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s9)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s9)
        Me.pnl_settings.Controls.Add(Me.lbl_separator8)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s8)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s8)
        Me.pnl_settings.Controls.Add(Me.cbdnsleak)
        Me.pnl_settings.Controls.Add(Me.lbl_separator7)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s7)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s7)
        Me.pnl_settings.Controls.Add(Me.cbverifip)
        Me.pnl_settings.Controls.Add(Me.lbl_separator6)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s6)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s6)
        Me.pnl_settings.Controls.Add(Me.cbconfirmclose)
        Me.pnl_settings.Controls.Add(Me.lbl_separator5)
        Me.pnl_settings.Controls.Add(Me.lbl_txt_s5)
        Me.pnl_settings.Controls.Add(Me.lbl_h_s5)
        Me.pnl_settings.Name = "pnl_settings"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'pnl_update
        '
        Me.pnl_update.Controls.Add(Me.lbl_update_lastver)
        Me.pnl_update.Controls.Add(Me.lbl_update_go)
        resources.ApplyResources(Me.pnl_update, "pnl_update")
        Me.pnl_update.Name = "pnl_update"
        '
        'lbl_update_lastver
        '
        resources.ApplyResources(Me.lbl_update_lastver, "lbl_update_lastver")
        Me.lbl_update_lastver.ForeColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lbl_update_lastver.Name = "lbl_update_lastver"
        '
        'lbl_update_go
        '
        resources.ApplyResources(Me.lbl_update_go, "lbl_update_go")
        Me.lbl_update_go.ForeColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lbl_update_go.Name = "lbl_update_go"
        '
        'lbl_separator9
        '
        resources.ApplyResources(Me.lbl_separator9, "lbl_separator9")
        Me.lbl_separator9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator9.Name = "lbl_separator9"
        '
        'lbl_update
        '
        resources.ApplyResources(Me.lbl_update, "lbl_update")
        Me.lbl_update.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_update.Name = "lbl_update"
        '
        'lbl_h_9
        '
        resources.ApplyResources(Me.lbl_h_9, "lbl_h_9")
        Me.lbl_h_9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_9.Name = "lbl_h_9"
        '
        'lblsettings
        '
        resources.ApplyResources(Me.lblsettings, "lblsettings")
        Me.lblsettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblsettings.Name = "lblsettings"
        '
        'cbdiscret
        '
        Me.cbdiscret.Checked = False
        Me.cbdiscret.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbdiscret.EnabledCalc = True
        resources.ApplyResources(Me.cbdiscret, "cbdiscret")
        Me.cbdiscret.Name = "cbdiscret"
        '
        'lbl_txt_s4
        '
        resources.ApplyResources(Me.lbl_txt_s4, "lbl_txt_s4")
        Me.lbl_txt_s4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s4.Name = "lbl_txt_s4"
        '
        'lbl_h_s4
        '
        resources.ApplyResources(Me.lbl_h_s4, "lbl_h_s4")
        Me.lbl_h_s4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s4.Name = "lbl_h_s4"
        '
        'cbautoconnect
        '
        Me.cbautoconnect.Checked = False
        Me.cbautoconnect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbautoconnect.EnabledCalc = True
        resources.ApplyResources(Me.cbautoconnect, "cbautoconnect")
        Me.cbautoconnect.Name = "cbautoconnect"
        '
        'lbl_separator3
        '
        resources.ApplyResources(Me.lbl_separator3, "lbl_separator3")
        Me.lbl_separator3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator3.Name = "lbl_separator3"
        '
        'lbl_txt_s3
        '
        resources.ApplyResources(Me.lbl_txt_s3, "lbl_txt_s3")
        Me.lbl_txt_s3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s3.Name = "lbl_txt_s3"
        '
        'lbl_h_s3
        '
        resources.ApplyResources(Me.lbl_h_s3, "lbl_h_s3")
        Me.lbl_h_s3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s3.Name = "lbl_h_s3"
        '
        'cbautologin
        '
        Me.cbautologin.Checked = False
        Me.cbautologin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbautologin.EnabledCalc = True
        resources.ApplyResources(Me.cbautologin, "cbautologin")
        Me.cbautologin.Name = "cbautologin"
        '
        'lbl_separator2
        '
        resources.ApplyResources(Me.lbl_separator2, "lbl_separator2")
        Me.lbl_separator2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator2.Name = "lbl_separator2"
        '
        'lbl_txt_s2
        '
        resources.ApplyResources(Me.lbl_txt_s2, "lbl_txt_s2")
        Me.lbl_txt_s2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s2.Name = "lbl_txt_s2"
        '
        'lbl_h_s2
        '
        resources.ApplyResources(Me.lbl_h_s2, "lbl_h_s2")
        Me.lbl_h_s2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s2.Name = "lbl_h_s2"
        '
        'cbautostart
        '
        Me.cbautostart.Checked = False
        Me.cbautostart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbautostart.EnabledCalc = True
        resources.ApplyResources(Me.cbautostart, "cbautostart")
        Me.cbautostart.Name = "cbautostart"
        '
        'lbl_separator1
        '
        resources.ApplyResources(Me.lbl_separator1, "lbl_separator1")
        Me.lbl_separator1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator1.Name = "lbl_separator1"
        '
        'lbl_txt_s1
        '
        resources.ApplyResources(Me.lbl_txt_s1, "lbl_txt_s1")
        Me.lbl_txt_s1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s1.Name = "lbl_txt_s1"
        '
        'lbl_h_s1
        '
        resources.ApplyResources(Me.lbl_h_s1, "lbl_h_s1")
        Me.lbl_h_s1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s1.Name = "lbl_h_s1"
        '
        'cb_langfr
        '
        resources.ApplyResources(Me.cb_langfr, "cb_langfr")
        Me.cb_langfr.Bold = False
        Me.cb_langfr.Checked = False
        Me.cb_langfr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cb_langfr.EnabledCalc = True
        Me.cb_langfr.Name = "cb_langfr"
        '
        'pb_langfr
        '
        resources.ApplyResources(Me.pb_langfr, "pb_langfr")
        Me.pb_langfr.Name = "pb_langfr"
        Me.pb_langfr.TabStop = False
        '
        'cb_langen
        '
        resources.ApplyResources(Me.cb_langen, "cb_langen")
        Me.cb_langen.Bold = False
        Me.cb_langen.Checked = False
        Me.cb_langen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cb_langen.EnabledCalc = True
        Me.cb_langen.Name = "cb_langen"
        '
        'pb_langus
        '
        resources.ApplyResources(Me.pb_langus, "pb_langus")
        Me.pb_langus.Name = "pb_langus"
        Me.pb_langus.TabStop = False
        '
        'pb_spacesettings
        '
        resources.ApplyResources(Me.pb_spacesettings, "pb_spacesettings")
        Me.pb_spacesettings.Name = "pb_spacesettings"
        Me.pb_spacesettings.TabStop = False
        '
        'cb_tcp
        '
        Me.cb_tcp.Bold = False
        Me.cb_tcp.Checked = False
        Me.cb_tcp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cb_tcp.EnabledCalc = True
        resources.ApplyResources(Me.cb_tcp, "cb_tcp")
        Me.cb_tcp.Name = "cb_tcp"
        '
        'cb_udp
        '
        Me.cb_udp.Bold = False
        Me.cb_udp.Checked = False
        Me.cb_udp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cb_udp.EnabledCalc = True
        resources.ApplyResources(Me.cb_udp, "cb_udp")
        Me.cb_udp.Name = "cb_udp"
        '
        'lbl_txt_s9
        '
        resources.ApplyResources(Me.lbl_txt_s9, "lbl_txt_s9")
        Me.lbl_txt_s9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s9.Name = "lbl_txt_s9"
        '
        'lbl_h_s9
        '
        resources.ApplyResources(Me.lbl_h_s9, "lbl_h_s9")
        Me.lbl_h_s9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s9.Name = "lbl_h_s9"
        '
        'lbl_separator8
        '
        resources.ApplyResources(Me.lbl_separator8, "lbl_separator8")
        Me.lbl_separator8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator8.Name = "lbl_separator8"
        '
        'lbl_txt_s8
        '
        resources.ApplyResources(Me.lbl_txt_s8, "lbl_txt_s8")
        Me.lbl_txt_s8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s8.Name = "lbl_txt_s8"
        '
        'lbl_h_s8
        '
        resources.ApplyResources(Me.lbl_h_s8, "lbl_h_s8")
        Me.lbl_h_s8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s8.Name = "lbl_h_s8"
        '
        'cbdnsleak
        '
        Me.cbdnsleak.Checked = False
        Me.cbdnsleak.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbdnsleak.EnabledCalc = True
        resources.ApplyResources(Me.cbdnsleak, "cbdnsleak")
        Me.cbdnsleak.Name = "cbdnsleak"
        '
        'lbl_separator7
        '
        resources.ApplyResources(Me.lbl_separator7, "lbl_separator7")
        Me.lbl_separator7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator7.Name = "lbl_separator7"
        '
        'lbl_txt_s7
        '
        resources.ApplyResources(Me.lbl_txt_s7, "lbl_txt_s7")
        Me.lbl_txt_s7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s7.Name = "lbl_txt_s7"
        '
        'lbl_h_s7
        '
        resources.ApplyResources(Me.lbl_h_s7, "lbl_h_s7")
        Me.lbl_h_s7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s7.Name = "lbl_h_s7"
        '
        'cbverifip
        '
        Me.cbverifip.Checked = False
        Me.cbverifip.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbverifip.EnabledCalc = True
        resources.ApplyResources(Me.cbverifip, "cbverifip")
        Me.cbverifip.Name = "cbverifip"
        '
        'lbl_separator6
        '
        resources.ApplyResources(Me.lbl_separator6, "lbl_separator6")
        Me.lbl_separator6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator6.Name = "lbl_separator6"
        '
        'lbl_txt_s6
        '
        resources.ApplyResources(Me.lbl_txt_s6, "lbl_txt_s6")
        Me.lbl_txt_s6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s6.Name = "lbl_txt_s6"
        '
        'lbl_h_s6
        '
        resources.ApplyResources(Me.lbl_h_s6, "lbl_h_s6")
        Me.lbl_h_s6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s6.Name = "lbl_h_s6"
        '
        'cbconfirmclose
        '
        Me.cbconfirmclose.Checked = False
        Me.cbconfirmclose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbconfirmclose.EnabledCalc = True
        resources.ApplyResources(Me.cbconfirmclose, "cbconfirmclose")
        Me.cbconfirmclose.Name = "cbconfirmclose"
        '
        'lbl_separator5
        '
        resources.ApplyResources(Me.lbl_separator5, "lbl_separator5")
        Me.lbl_separator5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.lbl_separator5.Name = "lbl_separator5"
        '
        'lbl_txt_s5
        '
        resources.ApplyResources(Me.lbl_txt_s5, "lbl_txt_s5")
        Me.lbl_txt_s5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.lbl_txt_s5.Name = "lbl_txt_s5"
        '
        'lbl_h_s5
        '
        resources.ApplyResources(Me.lbl_h_s5, "lbl_h_s5")
        Me.lbl_h_s5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_h_s5.Name = "lbl_h_s5"
        '
        'tb_secure
        '
        Me.tb_secure.BackColor = System.Drawing.Color.White
        Me.tb_secure.Controls.Add(Me.Label1)
        Me.tb_secure.Controls.Add(Me.cbsecure)
        Me.tb_secure.Controls.Add(Me.btndelsecure)
        Me.tb_secure.Controls.Add(Me.btnaddsecure)
        Me.tb_secure.Controls.Add(Me.lblsecurity_explain)
        Me.tb_secure.Controls.Add(Me.lbltitle_secure)
        Me.tb_secure.Controls.Add(Me.lvsecurity)
        resources.ApplyResources(Me.tb_secure, "tb_secure")
        Me.tb_secure.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_secure.Name = "tb_secure"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'cbsecure
        '
        Me.cbsecure.BackColor = System.Drawing.Color.DarkGray
        Me.cbsecure.Bold = False
        Me.cbsecure.Checked = False
        Me.cbsecure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbsecure.EnabledCalc = True
        resources.ApplyResources(Me.cbsecure, "cbsecure")
        Me.cbsecure.Name = "cbsecure"
        '
        'btndelsecure
        '
        Me.btndelsecure.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(130, Byte), Integer))
        resources.ApplyResources(Me.btndelsecure, "btndelsecure")
        Me.btndelsecure.ForeColor = System.Drawing.Color.White
        Me.btndelsecure.Name = "btndelsecure"
        Me.btndelsecure.UseVisualStyleBackColor = False
        '
        'btnaddsecure
        '
        Me.btnaddsecure.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(174, Byte), Integer), CType(CType(130, Byte), Integer))
        resources.ApplyResources(Me.btnaddsecure, "btnaddsecure")
        Me.btnaddsecure.ForeColor = System.Drawing.Color.White
        Me.btnaddsecure.Name = "btnaddsecure"
        Me.btnaddsecure.UseVisualStyleBackColor = False
        '
        'lblsecurity_explain
        '
        resources.ApplyResources(Me.lblsecurity_explain, "lblsecurity_explain")
        Me.lblsecurity_explain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblsecurity_explain.Name = "lblsecurity_explain"
        '
        'lbltitle_secure
        '
        resources.ApplyResources(Me.lbltitle_secure, "lbltitle_secure")
        Me.lbltitle_secure.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbltitle_secure.Name = "lbltitle_secure"
        '
        'lvsecurity
        '
        Me.lvsecurity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvsecurity.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        resources.ApplyResources(Me.lvsecurity, "lvsecurity")
        Me.lvsecurity.FullRowSelect = True
        Me.lvsecurity.GridLines = True
        Me.lvsecurity.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvsecurity.HideSelection = False
        Me.lvsecurity.MultiSelect = False
        Me.lvsecurity.Name = "lvsecurity"
        Me.lvsecurity.UseCompatibleStateImageBehavior = False
        Me.lvsecurity.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'tb_exclude
        '
        Me.tb_exclude.BackColor = System.Drawing.Color.White
        Me.tb_exclude.Controls.Add(Me.pnl_back_exclude)
        Me.tb_exclude.Controls.Add(Me.lstexceptips)
        Me.tb_exclude.Controls.Add(Me.lblexplainexceptions)
        Me.tb_exclude.Controls.Add(Me.lbltitle_exclusions)
        resources.ApplyResources(Me.tb_exclude, "tb_exclude")
        Me.tb_exclude.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_exclude.Name = "tb_exclude"
        '
        'pnl_back_exclude
        '
        Me.pnl_back_exclude.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_back_exclude.Controls.Add(Me.lbl_ip)
        Me.pnl_back_exclude.Controls.Add(Me.btndelexclusions)
        Me.pnl_back_exclude.Controls.Add(Me.btnaddexclusions)
        Me.pnl_back_exclude.Controls.Add(Me.txt_ip)
        resources.ApplyResources(Me.pnl_back_exclude, "pnl_back_exclude")
        Me.pnl_back_exclude.Name = "pnl_back_exclude"
        '
        'lbl_ip
        '
        resources.ApplyResources(Me.lbl_ip, "lbl_ip")
        Me.lbl_ip.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_ip.Name = "lbl_ip"
        '
        'btndelexclusions
        '
        Me.btndelexclusions.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(130, Byte), Integer))
        resources.ApplyResources(Me.btndelexclusions, "btndelexclusions")
        Me.btndelexclusions.ForeColor = System.Drawing.Color.White
        Me.btndelexclusions.Name = "btndelexclusions"
        Me.btndelexclusions.UseVisualStyleBackColor = False
        '
        'btnaddexclusions
        '
        Me.btnaddexclusions.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(174, Byte), Integer), CType(CType(130, Byte), Integer))
        resources.ApplyResources(Me.btnaddexclusions, "btnaddexclusions")
        Me.btnaddexclusions.ForeColor = System.Drawing.Color.White
        Me.btnaddexclusions.Name = "btnaddexclusions"
        Me.btnaddexclusions.UseVisualStyleBackColor = False
        '
        'txt_ip
        '
        resources.ApplyResources(Me.txt_ip, "txt_ip")
        Me.txt_ip.Name = "txt_ip"
        '
        'lstexceptips
        '
        Me.lstexceptips.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstexceptips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5})
        resources.ApplyResources(Me.lstexceptips, "lstexceptips")
        Me.lstexceptips.FullRowSelect = True
        Me.lstexceptips.GridLines = True
        Me.lstexceptips.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstexceptips.HideSelection = False
        Me.lstexceptips.MultiSelect = False
        Me.lstexceptips.Name = "lstexceptips"
        Me.lstexceptips.UseCompatibleStateImageBehavior = False
        Me.lstexceptips.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'lblexplainexceptions
        '
        resources.ApplyResources(Me.lblexplainexceptions, "lblexplainexceptions")
        Me.lblexplainexceptions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblexplainexceptions.Name = "lblexplainexceptions"
        '
        'lbltitle_exclusions
        '
        resources.ApplyResources(Me.lbltitle_exclusions, "lbltitle_exclusions")
        Me.lbltitle_exclusions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbltitle_exclusions.Name = "lbltitle_exclusions"
        '
        'tb_ports
        '
        Me.tb_ports.BackColor = System.Drawing.Color.White
        Me.tb_ports.Controls.Add(Me.btn_goport)
        Me.tb_ports.Controls.Add(Me.lbl_ports_explain)
        Me.tb_ports.Controls.Add(Me.lbl_portsloading)
        Me.tb_ports.Controls.Add(Me.lst_ports)
        Me.tb_ports.Controls.Add(Me.btn_getports)
        Me.tb_ports.Controls.Add(Me.lbltitle_ports)
        resources.ApplyResources(Me.tb_ports, "tb_ports")
        Me.tb_ports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_ports.Name = "tb_ports"
        '
        'btn_goport
        '
        Me.btn_goport.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_goport, "btn_goport")
        Me.btn_goport.ForeColor = System.Drawing.Color.White
        Me.btn_goport.Name = "btn_goport"
        Me.btn_goport.UseVisualStyleBackColor = False
        '
        'lbl_ports_explain
        '
        resources.ApplyResources(Me.lbl_ports_explain, "lbl_ports_explain")
        Me.lbl_ports_explain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_ports_explain.Name = "lbl_ports_explain"
        '
        'lbl_portsloading
        '
        resources.ApplyResources(Me.lbl_portsloading, "lbl_portsloading")
        Me.lbl_portsloading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_portsloading.Name = "lbl_portsloading"
        '
        'lst_ports
        '
        Me.lst_ports.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.lst_ports, "lst_ports")
        Me.lst_ports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lst_ports.FormattingEnabled = True
        Me.lst_ports.Name = "lst_ports"
        '
        'btn_getports
        '
        Me.btn_getports.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_getports, "btn_getports")
        Me.btn_getports.ForeColor = System.Drawing.Color.White
        Me.btn_getports.Name = "btn_getports"
        Me.btn_getports.UseVisualStyleBackColor = False
        '
        'lbltitle_ports
        '
        resources.ApplyResources(Me.lbltitle_ports, "lbltitle_ports")
        Me.lbltitle_ports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbltitle_ports.Name = "lbltitle_ports"
        '
        'tb_help
        '
        Me.tb_help.BackColor = System.Drawing.Color.White
        Me.tb_help.Controls.Add(Me.btn_gosupport)
        Me.tb_help.Controls.Add(Me.BtnShowDebug)
        Me.tb_help.Controls.Add(Me.btn_loadservice)
        Me.tb_help.Controls.Add(Me.btn_createconnexion)
        Me.tb_help.Controls.Add(Me.lbl_explain_help)
        Me.tb_help.Controls.Add(Me.lbl_help)
        Me.tb_help.Controls.Add(Me.pnl_loadservice)
        resources.ApplyResources(Me.tb_help, "tb_help")
        Me.tb_help.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tb_help.Name = "tb_help"
        '
        'btn_gosupport
        '
        Me.btn_gosupport.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_gosupport, "btn_gosupport")
        Me.btn_gosupport.ForeColor = System.Drawing.Color.White
        Me.btn_gosupport.Name = "btn_gosupport"
        Me.btn_gosupport.UseVisualStyleBackColor = False
        '
        'BtnShowDebug
        '
        Me.BtnShowDebug.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.BtnShowDebug, "BtnShowDebug")
        Me.BtnShowDebug.ForeColor = System.Drawing.Color.White
        Me.BtnShowDebug.Name = "BtnShowDebug"
        Me.BtnShowDebug.UseVisualStyleBackColor = False
        '
        'btn_loadservice
        '
        Me.btn_loadservice.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_loadservice, "btn_loadservice")
        Me.btn_loadservice.ForeColor = System.Drawing.Color.White
        Me.btn_loadservice.Name = "btn_loadservice"
        Me.btn_loadservice.UseVisualStyleBackColor = False
        '
        'btn_createconnexion
        '
        Me.btn_createconnexion.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(178, Byte), Integer))
        resources.ApplyResources(Me.btn_createconnexion, "btn_createconnexion")
        Me.btn_createconnexion.ForeColor = System.Drawing.Color.White
        Me.btn_createconnexion.Name = "btn_createconnexion"
        Me.btn_createconnexion.UseVisualStyleBackColor = False
        '
        'lbl_explain_help
        '
        resources.ApplyResources(Me.lbl_explain_help, "lbl_explain_help")
        Me.lbl_explain_help.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_explain_help.Name = "lbl_explain_help"
        '
        'lbl_help
        '
        resources.ApplyResources(Me.lbl_help, "lbl_help")
        Me.lbl_help.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_help.Name = "lbl_help"
        '
        'pnl_loadservice
        '
        resources.ApplyResources(Me.pnl_loadservice, "pnl_loadservice")
        Me.pnl_loadservice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnl_loadservice.Name = "pnl_loadservice"
        '
        'Form_Main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Controls.Add(Me.pnlbigstate)
        Me.Controls.Add(Me.MainTab)
        Me.Controls.Add(Me.pnl_header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "Form_Main"
        Me.pnl_header.ResumeLayout(False)
        CType(Me.pb_logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlbigstate.ResumeLayout(False)
        Me.pnlbigstate.PerformLayout()
        CType(Me.pb_minimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_bigstate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTab.ResumeLayout(False)
        Me.tb_index.ResumeLayout(False)
        Me.pnl_active.ResumeLayout(False)
        Me.pnl_active.PerformLayout()
        Me.pnl_connected_bottom.ResumeLayout(False)
        Me.pnl_connected_bottom.PerformLayout()
        CType(Me.pb_pin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_connected_header.ResumeLayout(False)
        Me.pnl_connected_header.PerformLayout()
        CType(Me.pb_actualsvr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_connectok, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSvrsChoice.ResumeLayout(False)
        Me.tbcountry.ResumeLayout(False)
        Me.tbfavoris.ResumeLayout(False)
        Me.tbdetails.ResumeLayout(False)
        Me.pnl_loading.ResumeLayout(False)
        Me.pnl_connecting_bottom.ResumeLayout(False)
        Me.pnl_connecting_bottom.PerformLayout()
        CType(Me.pb_loadingconnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_connecting_header.ResumeLayout(False)
        Me.pnl_connecting_header.PerformLayout()
        CType(Me.pb_actualsvr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_lock_connecting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_account.ResumeLayout(False)
        Me.tb_account.PerformLayout()
        Me.tb_settings.ResumeLayout(False)
        Me.pnl_settings.ResumeLayout(False)
        Me.pnl_settings.PerformLayout()
        Me.pnl_update.ResumeLayout(False)
        Me.pnl_update.PerformLayout()
        CType(Me.pb_langfr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_langus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_spacesettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_secure.ResumeLayout(False)
        Me.tb_secure.PerformLayout()
        Me.tb_exclude.ResumeLayout(False)
        Me.tb_exclude.PerformLayout()
        Me.pnl_back_exclude.ResumeLayout(False)
        Me.pnl_back_exclude.PerformLayout()
        Me.tb_ports.ResumeLayout(False)
        Me.tb_ports.PerformLayout()
        Me.tb_help.ResumeLayout(False)
        Me.tb_help.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
