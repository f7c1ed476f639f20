Partial Class frm_MAIN

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents tmr_LAUNCH As System.Windows.Forms.Timer
    Friend WithEvents panel_ADVERTISEMENTS As System.Windows.Forms.Panel
    Friend WithEvents pic_DATEIT As System.Windows.Forms.PictureBox
    Friend WithEvents rdo_VERSION_1_0 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_EDIT As System.Windows.Forms.Button
    Friend WithEvents pic_CALVAREXS As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_COUNT_DOWN As System.Windows.Forms.Label
    Friend WithEvents panel_LAUNCH As System.Windows.Forms.Panel
    Friend WithEvents pic_PAYPAL As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_PORT As System.Windows.Forms.Label
    Friend WithEvents tmr_LOAD As System.Windows.Forms.Timer
    Friend WithEvents lbl_PORT_TAG As System.Windows.Forms.Label
    Friend WithEvents lbl_LAUNCHING As System.Windows.Forms.Label
    Friend WithEvents pic_ACTIVISION As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_IP_TAG As System.Windows.Forms.Label
    Friend WithEvents btn_LAUNCH As System.Windows.Forms.Button
    Friend WithEvents lbl_IP As System.Windows.Forms.Label
    Friend WithEvents lbl_VERSION As System.Windows.Forms.Label
    Friend WithEvents rdo_VERSION_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_DELETE As System.Windows.Forms.Button
    Friend WithEvents ServerList As System.Windows.Forms.ComboBox
    Friend WithEvents btn_ADD As System.Windows.Forms.Button
    Friend WithEvents tmr_UPDATE As System.Windows.Forms.Timer
    Friend WithEvents btn_UPGRADE As System.Windows.Forms.Button
    Friend WithEvents pic_INFINITYWARD As System.Windows.Forms.PictureBox
    Friend WithEvents btn_SWITCH_PATCH As System.Windows.Forms.Button
    Friend WithEvents ScrollingMarque1 As ScrollingMarque
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tmr_SCROLL As System.Windows.Forms.Timer
    Friend WithEvents grp_PATCH_SWITCH As System.Windows.Forms.GroupBox

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_MAIN))
        Me.tmr_LAUNCH = New System.Windows.Forms.Timer(Me.components)
        Me.panel_ADVERTISEMENTS = New System.Windows.Forms.Panel()
        Me.ScrollingMarque1 = New ScrollingMarque()
        Me.pic_ACTIVISION = New System.Windows.Forms.PictureBox()
        Me.pic_INFINITYWARD = New System.Windows.Forms.PictureBox()
        Me.pic_PAYPAL = New System.Windows.Forms.PictureBox()
        Me.pic_DATEIT = New System.Windows.Forms.PictureBox()
        Me.lbl_VERSION = New System.Windows.Forms.Label()
        Me.panel_LAUNCH = New System.Windows.Forms.Panel()
        Me.btn_UPGRADE = New System.Windows.Forms.Button()
        Me.ServerList = New System.Windows.Forms.ComboBox()
        Me.lbl_LAUNCHING = New System.Windows.Forms.Label()
        Me.lbl_COUNT_DOWN = New System.Windows.Forms.Label()
        Me.lbl_PORT_TAG = New System.Windows.Forms.Label()
        Me.lbl_PORT = New System.Windows.Forms.Label()
        Me.lbl_IP_TAG = New System.Windows.Forms.Label()
        Me.lbl_IP = New System.Windows.Forms.Label()
        Me.btn_EDIT = New System.Windows.Forms.Button()
        Me.pic_CALVAREXS = New System.Windows.Forms.PictureBox()
        Me.btn_DELETE = New System.Windows.Forms.Button()
        Me.btn_LAUNCH = New System.Windows.Forms.Button()
        Me.btn_ADD = New System.Windows.Forms.Button()
        Me.grp_PATCH_SWITCH = New System.Windows.Forms.GroupBox()
        Me.btn_SWITCH_PATCH = New System.Windows.Forms.Button()
        Me.rdo_VERSION_1_3 = New System.Windows.Forms.RadioButton()
        Me.rdo_VERSION_1_0 = New System.Windows.Forms.RadioButton()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmr_LOAD = New System.Windows.Forms.Timer(Me.components)
        Me.tmr_UPDATE = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tmr_SCROLL = New System.Windows.Forms.Timer(Me.components)
        Me.panel_ADVERTISEMENTS.SuspendLayout()
        Me.panel_LAUNCH.SuspendLayout()
        Me.grp_PATCH_SWITCH.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmr_LAUNCH
        '
        Me.tmr_LAUNCH.Interval = 1000
        '
        'panel_ADVERTISEMENTS
        '
        Me.panel_ADVERTISEMENTS.BackColor = System.Drawing.Color.Black
        Me.panel_ADVERTISEMENTS.Controls.Add(Me.ScrollingMarque1)
        Me.panel_ADVERTISEMENTS.Controls.Add(Me.pic_ACTIVISION)
        Me.panel_ADVERTISEMENTS.Controls.Add(Me.pic_INFINITYWARD)
        Me.panel_ADVERTISEMENTS.Controls.Add(Me.pic_PAYPAL)
        Me.panel_ADVERTISEMENTS.Controls.Add(Me.pic_DATEIT)
        Me.panel_ADVERTISEMENTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_ADVERTISEMENTS.Location = New System.Drawing.Point(0, 234)
        Me.panel_ADVERTISEMENTS.Name = "panel_ADVERTISEMENTS"
        Me.panel_ADVERTISEMENTS.Size = New System.Drawing.Size(515, 76)
        Me.panel_ADVERTISEMENTS.TabIndex = 2
        '
        'ScrollingMarque1
        '
        Me.ScrollingMarque1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ScrollingMarque1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScrollingMarque1.ForeColor = System.Drawing.Color.Snow
        Me.ScrollingMarque1.Location = New System.Drawing.Point(0, 54)
        Me.ScrollingMarque1.MarqueeText = Nothing
        Me.ScrollingMarque1.Name = "ScrollingMarque1"
        Me.ScrollingMarque1.ScrollSpeed = 5
        Me.ScrollingMarque1.ShadowColor = System.Drawing.Color.White
        Me.ScrollingMarque1.Size = New System.Drawing.Size(515, 22)
        Me.ScrollingMarque1.TabIndex = 15
        Me.ScrollingMarque1.TextShadow = False
        '
        'pic_ACTIVISION
        '
        Me.pic_ACTIVISION.Image = CType(resources.GetObject("pic_ACTIVISION.Image"), System.Drawing.Image)
        Me.pic_ACTIVISION.Location = New System.Drawing.Point(111, 8)
        Me.pic_ACTIVISION.Name = "pic_ACTIVISION"
        Me.pic_ACTIVISION.Size = New System.Drawing.Size(112, 34)
        Me.pic_ACTIVISION.TabIndex = 14
        Me.pic_ACTIVISION.TabStop = False
        '
        'pic_INFINITYWARD
        '
        Me.pic_INFINITYWARD.BackColor = System.Drawing.Color.Black
        Me.pic_INFINITYWARD.Image = CType(resources.GetObject("pic_INFINITYWARD.Image"), System.Drawing.Image)
        Me.pic_INFINITYWARD.Location = New System.Drawing.Point(14, 5)
        Me.pic_INFINITYWARD.Name = "pic_INFINITYWARD"
        Me.pic_INFINITYWARD.Size = New System.Drawing.Size(34, 41)
        Me.pic_INFINITYWARD.TabIndex = 13
        Me.pic_INFINITYWARD.TabStop = False
        '
        'pic_PAYPAL
        '
        Me.pic_PAYPAL.BackgroundImage = CType(resources.GetObject("pic_PAYPAL.BackgroundImage"), System.Drawing.Image)
        Me.pic_PAYPAL.Location = New System.Drawing.Point(446, 13)
        Me.pic_PAYPAL.Name = "pic_PAYPAL"
        Me.pic_PAYPAL.Size = New System.Drawing.Size(64, 24)
        Me.pic_PAYPAL.TabIndex = 10
        Me.pic_PAYPAL.TabStop = False
        '
        'pic_DATEIT
        '
        Me.pic_DATEIT.BackColor = System.Drawing.Color.Black
        Me.pic_DATEIT.Image = CType(resources.GetObject("pic_DATEIT.Image"), System.Drawing.Image)
        Me.pic_DATEIT.Location = New System.Drawing.Point(265, 7)
        Me.pic_DATEIT.Name = "pic_DATEIT"
        Me.pic_DATEIT.Size = New System.Drawing.Size(138, 36)
        Me.pic_DATEIT.TabIndex = 7
        Me.pic_DATEIT.TabStop = False
        '
        'lbl_VERSION
        '
        Me.lbl_VERSION.AutoSize = True
        Me.lbl_VERSION.ForeColor = System.Drawing.Color.White
        Me.lbl_VERSION.Location = New System.Drawing.Point(6, 212)
        Me.lbl_VERSION.Name = "lbl_VERSION"
        Me.lbl_VERSION.Size = New System.Drawing.Size(35, 16)
        Me.lbl_VERSION.TabIndex = 11
        Me.lbl_VERSION.Text = "v1.0.1"
        '
        'panel_LAUNCH
        '
        Me.panel_LAUNCH.BackColor = System.Drawing.Color.Transparent
        Me.panel_LAUNCH.BackgroundImage = CType(resources.GetObject("panel_LAUNCH.BackgroundImage"), System.Drawing.Image)
        Me.panel_LAUNCH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_LAUNCH.Controls.Add(Me.btn_UPGRADE)
        Me.panel_LAUNCH.Controls.Add(Me.ServerList)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_LAUNCHING)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_COUNT_DOWN)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_PORT_TAG)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_PORT)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_IP_TAG)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_IP)
        Me.panel_LAUNCH.Controls.Add(Me.btn_EDIT)
        Me.panel_LAUNCH.Controls.Add(Me.pic_CALVAREXS)
        Me.panel_LAUNCH.Controls.Add(Me.btn_DELETE)
        Me.panel_LAUNCH.Controls.Add(Me.btn_LAUNCH)
        Me.panel_LAUNCH.Controls.Add(Me.btn_ADD)
        Me.panel_LAUNCH.Controls.Add(Me.grp_PATCH_SWITCH)
        Me.panel_LAUNCH.Controls.Add(Me.lbl_VERSION)
        Me.panel_LAUNCH.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_LAUNCH.Location = New System.Drawing.Point(0, 0)
        Me.panel_LAUNCH.Name = "panel_LAUNCH"
        Me.panel_LAUNCH.Size = New System.Drawing.Size(515, 234)
        Me.panel_LAUNCH.TabIndex = 43
        '
        'btn_UPGRADE
        '
        Me.btn_UPGRADE.BackColor = System.Drawing.Color.Black
        Me.btn_UPGRADE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UPGRADE.ForeColor = System.Drawing.Color.Red
        Me.btn_UPGRADE.Location = New System.Drawing.Point(48, 188)
        Me.btn_UPGRADE.Name = "btn_UPGRADE"
        Me.btn_UPGRADE.Size = New System.Drawing.Size(146, 40)
        Me.btn_UPGRADE.TabIndex = 60
        Me.btn_UPGRADE.Text = "Upgrade Available Click Me To Upgrade"
        Me.btn_UPGRADE.Visible = False
        '
        'ServerList
        '
        Me.ServerList.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ServerList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ServerList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerList.ItemHeight = 13
        Me.ServerList.Location = New System.Drawing.Point(164, 24)
        Me.ServerList.MaxDropDownItems = 10
        Me.ServerList.Name = "ServerList"
        Me.ServerList.Size = New System.Drawing.Size(296, 21)
        Me.ServerList.Sorted = True
        Me.ServerList.TabIndex = 59
        '
        'lbl_LAUNCHING
        '
        Me.lbl_LAUNCHING.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LAUNCHING.ForeColor = System.Drawing.Color.White
        Me.lbl_LAUNCHING.Location = New System.Drawing.Point(318, 104)
        Me.lbl_LAUNCHING.Name = "lbl_LAUNCHING"
        Me.lbl_LAUNCHING.Size = New System.Drawing.Size(106, 22)
        Me.lbl_LAUNCHING.TabIndex = 58
        Me.lbl_LAUNCHING.Text = "Launching..."
        Me.lbl_LAUNCHING.Visible = False
        '
        'lbl_COUNT_DOWN
        '
        Me.lbl_COUNT_DOWN.BackColor = System.Drawing.Color.Transparent
        Me.lbl_COUNT_DOWN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_COUNT_DOWN.ForeColor = System.Drawing.Color.White
        Me.lbl_COUNT_DOWN.Location = New System.Drawing.Point(426, 104)
        Me.lbl_COUNT_DOWN.Name = "lbl_COUNT_DOWN"
        Me.lbl_COUNT_DOWN.Size = New System.Drawing.Size(16, 22)
        Me.lbl_COUNT_DOWN.TabIndex = 57
        Me.lbl_COUNT_DOWN.Visible = False
        '
        'lbl_PORT_TAG
        '
        Me.lbl_PORT_TAG.AutoSize = True
        Me.lbl_PORT_TAG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PORT_TAG.ForeColor = System.Drawing.Color.White
        Me.lbl_PORT_TAG.Location = New System.Drawing.Point(334, 52)
        Me.lbl_PORT_TAG.Name = "lbl_PORT_TAG"
        Me.lbl_PORT_TAG.Size = New System.Drawing.Size(29, 16)
        Me.lbl_PORT_TAG.TabIndex = 56
        Me.lbl_PORT_TAG.Text = "Port:"
        '
        'lbl_PORT
        '
        Me.lbl_PORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PORT.ForeColor = System.Drawing.Color.White
        Me.lbl_PORT.Location = New System.Drawing.Point(364, 52)
        Me.lbl_PORT.Name = "lbl_PORT"
        Me.lbl_PORT.Size = New System.Drawing.Size(58, 16)
        Me.lbl_PORT.TabIndex = 55
        '
        'lbl_IP_TAG
        '
        Me.lbl_IP_TAG.AutoSize = True
        Me.lbl_IP_TAG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_IP_TAG.ForeColor = System.Drawing.Color.White
        Me.lbl_IP_TAG.Location = New System.Drawing.Point(202, 52)
        Me.lbl_IP_TAG.Name = "lbl_IP_TAG"
        Me.lbl_IP_TAG.Size = New System.Drawing.Size(19, 16)
        Me.lbl_IP_TAG.TabIndex = 54
        Me.lbl_IP_TAG.Text = "IP:"
        '
        'lbl_IP
        '
        Me.lbl_IP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_IP.ForeColor = System.Drawing.Color.White
        Me.lbl_IP.Location = New System.Drawing.Point(226, 52)
        Me.lbl_IP.Name = "lbl_IP"
        Me.lbl_IP.Size = New System.Drawing.Size(107, 16)
        Me.lbl_IP.TabIndex = 53
        '
        'btn_EDIT
        '
        Me.btn_EDIT.BackColor = System.Drawing.Color.Transparent
        Me.btn_EDIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_EDIT.ForeColor = System.Drawing.Color.White
        Me.btn_EDIT.Location = New System.Drawing.Point(256, 70)
        Me.btn_EDIT.Name = "btn_EDIT"
        Me.btn_EDIT.Size = New System.Drawing.Size(57, 24)
        Me.btn_EDIT.TabIndex = 2
        Me.btn_EDIT.Text = "&Edit"
        '
        'pic_CALVAREXS
        '
        Me.pic_CALVAREXS.BackColor = System.Drawing.Color.Transparent
        Me.pic_CALVAREXS.Location = New System.Drawing.Point(402, 210)
        Me.pic_CALVAREXS.Name = "pic_CALVAREXS"
        Me.pic_CALVAREXS.Size = New System.Drawing.Size(110, 24)
        Me.pic_CALVAREXS.TabIndex = 51
        Me.pic_CALVAREXS.TabStop = False
        '
        'btn_DELETE
        '
        Me.btn_DELETE.BackColor = System.Drawing.Color.Transparent
        Me.btn_DELETE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_DELETE.ForeColor = System.Drawing.Color.White
        Me.btn_DELETE.Location = New System.Drawing.Point(314, 70)
        Me.btn_DELETE.Name = "btn_DELETE"
        Me.btn_DELETE.Size = New System.Drawing.Size(57, 24)
        Me.btn_DELETE.TabIndex = 3
        Me.btn_DELETE.Text = "&Delete"
        '
        'btn_LAUNCH
        '
        Me.btn_LAUNCH.BackColor = System.Drawing.Color.Transparent
        Me.btn_LAUNCH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_LAUNCH.ForeColor = System.Drawing.Color.White
        Me.btn_LAUNCH.Location = New System.Drawing.Point(370, 70)
        Me.btn_LAUNCH.Name = "btn_LAUNCH"
        Me.btn_LAUNCH.Size = New System.Drawing.Size(57, 24)
        Me.btn_LAUNCH.TabIndex = 4
        Me.btn_LAUNCH.Text = "&Launch"
        '
        'btn_ADD
        '
        Me.btn_ADD.BackColor = System.Drawing.Color.Transparent
        Me.btn_ADD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ADD.ForeColor = System.Drawing.Color.White
        Me.btn_ADD.Location = New System.Drawing.Point(200, 70)
        Me.btn_ADD.Name = "btn_ADD"
        Me.btn_ADD.Size = New System.Drawing.Size(57, 24)
        Me.btn_ADD.TabIndex = 1
        Me.btn_ADD.Text = "&Add"
        '
        'grp_PATCH_SWITCH
        '
        Me.grp_PATCH_SWITCH.BackColor = System.Drawing.Color.Transparent
        Me.grp_PATCH_SWITCH.Controls.Add(Me.btn_SWITCH_PATCH)
        Me.grp_PATCH_SWITCH.Controls.Add(Me.rdo_VERSION_1_3)
        Me.grp_PATCH_SWITCH.Controls.Add(Me.rdo_VERSION_1_0)
        Me.grp_PATCH_SWITCH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_PATCH_SWITCH.ForeColor = System.Drawing.Color.White
        Me.grp_PATCH_SWITCH.Location = New System.Drawing.Point(30, 8)
        Me.grp_PATCH_SWITCH.Name = "grp_PATCH_SWITCH"
        Me.grp_PATCH_SWITCH.Size = New System.Drawing.Size(112, 96)
        Me.grp_PATCH_SWITCH.TabIndex = 62
        Me.grp_PATCH_SWITCH.TabStop = False
        Me.grp_PATCH_SWITCH.Text = "Patch Selection"
        '
        'btn_SWITCH_PATCH
        '
        Me.btn_SWITCH_PATCH.Location = New System.Drawing.Point(18, 64)
        Me.btn_SWITCH_PATCH.Name = "btn_SWITCH_PATCH"
        Me.btn_SWITCH_PATCH.TabIndex = 2
        Me.btn_SWITCH_PATCH.Text = "Switch"
        '
        'rdo_VERSION_1_3
        '
        Me.rdo_VERSION_1_3.BackColor = System.Drawing.Color.Transparent
        Me.rdo_VERSION_1_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdo_VERSION_1_3.Location = New System.Drawing.Point(3, 40)
        Me.rdo_VERSION_1_3.Name = "rdo_VERSION_1_3"
        Me.rdo_VERSION_1_3.Size = New System.Drawing.Size(106, 24)
        Me.rdo_VERSION_1_3.TabIndex = 1
        Me.rdo_VERSION_1_3.Text = "Version 1.3"
        '
        'rdo_VERSION_1_0
        '
        Me.rdo_VERSION_1_0.BackColor = System.Drawing.Color.Transparent
        Me.rdo_VERSION_1_0.Checked = True
        Me.rdo_VERSION_1_0.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdo_VERSION_1_0.ForeColor = System.Drawing.Color.White
        Me.rdo_VERSION_1_0.Location = New System.Drawing.Point(3, 16)
        Me.rdo_VERSION_1_0.Name = "rdo_VERSION_1_0"
        Me.rdo_VERSION_1_0.Size = New System.Drawing.Size(106, 24)
        Me.rdo_VERSION_1_0.TabIndex = 0
        Me.rdo_VERSION_1_0.TabStop = True
        Me.rdo_VERSION_1_0.Text = "Version 1.0"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Calvarexs"
        '
        'tmr_LOAD
        '
        Me.tmr_LOAD.Enabled = True
        Me.tmr_LOAD.Interval = 60000
        '
        'tmr_UPDATE
        '
        Me.tmr_UPDATE.Enabled = True
        Me.tmr_UPDATE.Interval = 1000
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frm_MAIN
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(515, 310)
        Me.Controls.Add(Me.panel_ADVERTISEMENTS)
        Me.Controls.Add(Me.panel_LAUNCH)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(525, 350)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(525, 300)
        Me.Name = "frm_MAIN"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CalvaRex's Patch Switcher"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.panel_ADVERTISEMENTS.ResumeLayout(False)
        Me.panel_LAUNCH.ResumeLayout(False)
        Me.grp_PATCH_SWITCH.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
