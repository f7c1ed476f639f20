Partial Class AddServer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Ipbox1 As IPBOX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_SAVE As System.Windows.Forms.Button
    Friend WithEvents txt_SERVER_NAME As System.Windows.Forms.TextBox
    Friend WithEvents txt_GAME_PORT As System.Windows.Forms.TextBox
    Friend WithEvents btn_CANCEL As System.Windows.Forms.Button
    Friend WithEvents grp_GAME_SELECTION As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_PASSWORD As System.Windows.Forms.TextBox
    Friend WithEvents radio_BF1942 As System.Windows.Forms.RadioButton
    Friend WithEvents radio_DC As System.Windows.Forms.RadioButton
    Friend WithEvents radio_HL2 As System.Windows.Forms.RadioButton
    Friend WithEvents radio_CS As System.Windows.Forms.RadioButton
    Friend WithEvents radio_DODS As System.Windows.Forms.RadioButton
    Friend WithEvents radio_BF2 As System.Windows.Forms.RadioButton
    Friend WithEvents pic_DODS As System.Windows.Forms.PictureBox
    Friend WithEvents pic_BF2 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_HL2 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_CS As System.Windows.Forms.PictureBox
    Friend WithEvents pic_DC As System.Windows.Forms.PictureBox
    Friend WithEvents pic_BF1942 As System.Windows.Forms.PictureBox
    Friend WithEvents radio_COD2 As System.Windows.Forms.RadioButton
    Friend WithEvents pic_COD2 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AddServer))
        Me.btn_SAVE = New System.Windows.Forms.Button
        Me.btn_CANCEL = New System.Windows.Forms.Button
        Me.txt_SERVER_NAME = New System.Windows.Forms.TextBox
        Me.Ipbox1 = New IPBOX
        Me.txt_GAME_PORT = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grp_GAME_SELECTION = New System.Windows.Forms.GroupBox
        Me.radio_BF2 = New System.Windows.Forms.RadioButton
        Me.radio_DODS = New System.Windows.Forms.RadioButton
        Me.radio_BF1942 = New System.Windows.Forms.RadioButton
        Me.radio_HL2 = New System.Windows.Forms.RadioButton
        Me.radio_DC = New System.Windows.Forms.RadioButton
        Me.radio_CS = New System.Windows.Forms.RadioButton
        Me.pic_DODS = New System.Windows.Forms.PictureBox
        Me.pic_BF2 = New System.Windows.Forms.PictureBox
        Me.pic_HL2 = New System.Windows.Forms.PictureBox
        Me.pic_CS = New System.Windows.Forms.PictureBox
        Me.pic_DC = New System.Windows.Forms.PictureBox
        Me.pic_BF1942 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_PASSWORD = New System.Windows.Forms.TextBox
        Me.radio_COD2 = New System.Windows.Forms.RadioButton
        Me.pic_COD2 = New System.Windows.Forms.PictureBox
        Me.grp_GAME_SELECTION.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_SAVE
        '
        Me.btn_SAVE.BackColor = System.Drawing.Color.Transparent
        Me.btn_SAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SAVE.Location = New System.Drawing.Point(108, 246)
        Me.btn_SAVE.Name = "btn_SAVE"
        Me.btn_SAVE.Size = New System.Drawing.Size(68, 24)
        Me.btn_SAVE.TabIndex = 4
        Me.btn_SAVE.Text = "Save"
        '
        'btn_CANCEL
        '
        Me.btn_CANCEL.BackColor = System.Drawing.Color.Transparent
        Me.btn_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_CANCEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CANCEL.Location = New System.Drawing.Point(184, 246)
        Me.btn_CANCEL.Name = "btn_CANCEL"
        Me.btn_CANCEL.Size = New System.Drawing.Size(68, 24)
        Me.btn_CANCEL.TabIndex = 5
        Me.btn_CANCEL.Text = "Cancel"
        '
        'txt_SERVER_NAME
        '
        Me.txt_SERVER_NAME.Location = New System.Drawing.Point(46, 172)
        Me.txt_SERVER_NAME.Name = "txt_SERVER_NAME"
        Me.txt_SERVER_NAME.Size = New System.Drawing.Size(266, 20)
        Me.txt_SERVER_NAME.TabIndex = 0
        Me.txt_SERVER_NAME.Text = "<Enter Server Name>"
        '
        'Ipbox1
        '
        Me.Ipbox1.BackColor = System.Drawing.SystemColors.Control
        Me.Ipbox1.IPBackcolor = System.Drawing.SystemColors.Control
        Me.Ipbox1.Location = New System.Drawing.Point(112, 196)
        Me.Ipbox1.Name = "Ipbox1"
        Me.Ipbox1.Size = New System.Drawing.Size(130, 20)
        Me.Ipbox1.TabIndex = 1
        '
        'txt_GAME_PORT
        '
        Me.txt_GAME_PORT.Location = New System.Drawing.Point(270, 196)
        Me.txt_GAME_PORT.Name = "txt_GAME_PORT"
        Me.txt_GAME_PORT.Size = New System.Drawing.Size(40, 20)
        Me.txt_GAME_PORT.TabIndex = 2
        Me.txt_GAME_PORT.Text = "27015"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(242, 198)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Port:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(46, 198)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "IP Address:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(246, 198)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Port:"
        '
        'grp_GAME_SELECTION
        '
        Me.grp_GAME_SELECTION.BackColor = System.Drawing.Color.Transparent
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_COD2)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_COD2)
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_BF2)
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_DODS)
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_BF1942)
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_HL2)
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_DC)
        Me.grp_GAME_SELECTION.Controls.Add(Me.radio_CS)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_DODS)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_BF2)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_HL2)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_CS)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_DC)
        Me.grp_GAME_SELECTION.Controls.Add(Me.pic_BF1942)
        Me.grp_GAME_SELECTION.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grp_GAME_SELECTION.Location = New System.Drawing.Point(4, 2)
        Me.grp_GAME_SELECTION.Name = "grp_GAME_SELECTION"
        Me.grp_GAME_SELECTION.Size = New System.Drawing.Size(354, 166)
        Me.grp_GAME_SELECTION.TabIndex = 6
        Me.grp_GAME_SELECTION.TabStop = False
        Me.grp_GAME_SELECTION.Text = "Game Selection"
        '
        'radio_BF2
        '
        Me.radio_BF2.ForeColor = System.Drawing.Color.Transparent
        Me.radio_BF2.Location = New System.Drawing.Point(8, 111)
        Me.radio_BF2.Name = "radio_BF2"
        Me.radio_BF2.Size = New System.Drawing.Size(16, 12)
        Me.radio_BF2.TabIndex = 23
        Me.radio_BF2.Text = "RadioButton6"
        '
        'radio_DODS
        '
        Me.radio_DODS.ForeColor = System.Drawing.Color.Transparent
        Me.radio_DODS.Location = New System.Drawing.Point(122, 112)
        Me.radio_DODS.Name = "radio_DODS"
        Me.radio_DODS.Size = New System.Drawing.Size(16, 12)
        Me.radio_DODS.TabIndex = 22
        Me.radio_DODS.Text = "RadioButton5"
        '
        'radio_BF1942
        '
        Me.radio_BF1942.Checked = True
        Me.radio_BF1942.ForeColor = System.Drawing.Color.Transparent
        Me.radio_BF1942.Location = New System.Drawing.Point(8, 31)
        Me.radio_BF1942.Name = "radio_BF1942"
        Me.radio_BF1942.Size = New System.Drawing.Size(16, 12)
        Me.radio_BF1942.TabIndex = 0
        Me.radio_BF1942.TabStop = True
        Me.radio_BF1942.Text = "RadioButton4"
        '
        'radio_HL2
        '
        Me.radio_HL2.ForeColor = System.Drawing.Color.Transparent
        Me.radio_HL2.Location = New System.Drawing.Point(122, 72)
        Me.radio_HL2.Name = "radio_HL2"
        Me.radio_HL2.Size = New System.Drawing.Size(16, 12)
        Me.radio_HL2.TabIndex = 4
        Me.radio_HL2.Text = "RadioButton3"
        '
        'radio_DC
        '
        Me.radio_DC.ForeColor = System.Drawing.Color.Transparent
        Me.radio_DC.Location = New System.Drawing.Point(8, 71)
        Me.radio_DC.Name = "radio_DC"
        Me.radio_DC.Size = New System.Drawing.Size(16, 12)
        Me.radio_DC.TabIndex = 1
        Me.radio_DC.Text = "RadioButton2"
        '
        'radio_CS
        '
        Me.radio_CS.ForeColor = System.Drawing.Color.Transparent
        Me.radio_CS.Location = New System.Drawing.Point(122, 32)
        Me.radio_CS.Name = "radio_CS"
        Me.radio_CS.Size = New System.Drawing.Size(16, 12)
        Me.radio_CS.TabIndex = 3
        Me.radio_CS.Text = "RadioButton1"
        '
        'pic_DODS
        '
        Me.pic_DODS.BackColor = System.Drawing.Color.Transparent
        Me.pic_DODS.ForeColor = System.Drawing.Color.White
        Me.pic_DODS.Image = CType(resources.GetObject("pic_DODS.Image"), System.Drawing.Image)
        Me.pic_DODS.Location = New System.Drawing.Point(140, 99)
        Me.pic_DODS.Name = "pic_DODS"
        Me.pic_DODS.Size = New System.Drawing.Size(91, 37)
        Me.pic_DODS.TabIndex = 17
        Me.pic_DODS.TabStop = False
        '
        'pic_BF2
        '
        Me.pic_BF2.BackColor = System.Drawing.Color.Transparent
        Me.pic_BF2.ForeColor = System.Drawing.Color.White
        Me.pic_BF2.Image = CType(resources.GetObject("pic_BF2.Image"), System.Drawing.Image)
        Me.pic_BF2.Location = New System.Drawing.Point(26, 99)
        Me.pic_BF2.Name = "pic_BF2"
        Me.pic_BF2.Size = New System.Drawing.Size(91, 37)
        Me.pic_BF2.TabIndex = 15
        Me.pic_BF2.TabStop = False
        '
        'pic_HL2
        '
        Me.pic_HL2.BackColor = System.Drawing.Color.Transparent
        Me.pic_HL2.ForeColor = System.Drawing.Color.White
        Me.pic_HL2.Image = CType(resources.GetObject("pic_HL2.Image"), System.Drawing.Image)
        Me.pic_HL2.Location = New System.Drawing.Point(140, 59)
        Me.pic_HL2.Name = "pic_HL2"
        Me.pic_HL2.Size = New System.Drawing.Size(91, 37)
        Me.pic_HL2.TabIndex = 14
        Me.pic_HL2.TabStop = False
        '
        'pic_CS
        '
        Me.pic_CS.BackColor = System.Drawing.Color.Transparent
        Me.pic_CS.ForeColor = System.Drawing.Color.White
        Me.pic_CS.Image = CType(resources.GetObject("pic_CS.Image"), System.Drawing.Image)
        Me.pic_CS.Location = New System.Drawing.Point(140, 19)
        Me.pic_CS.Name = "pic_CS"
        Me.pic_CS.Size = New System.Drawing.Size(91, 37)
        Me.pic_CS.TabIndex = 13
        Me.pic_CS.TabStop = False
        '
        'pic_DC
        '
        Me.pic_DC.BackColor = System.Drawing.Color.Transparent
        Me.pic_DC.ForeColor = System.Drawing.Color.White
        Me.pic_DC.Image = CType(resources.GetObject("pic_DC.Image"), System.Drawing.Image)
        Me.pic_DC.Location = New System.Drawing.Point(26, 59)
        Me.pic_DC.Name = "pic_DC"
        Me.pic_DC.Size = New System.Drawing.Size(91, 37)
        Me.pic_DC.TabIndex = 12
        Me.pic_DC.TabStop = False
        '
        'pic_BF1942
        '
        Me.pic_BF1942.BackColor = System.Drawing.Color.Transparent
        Me.pic_BF1942.ForeColor = System.Drawing.Color.White
        Me.pic_BF1942.Image = CType(resources.GetObject("pic_BF1942.Image"), System.Drawing.Image)
        Me.pic_BF1942.Location = New System.Drawing.Point(26, 19)
        Me.pic_BF1942.Name = "pic_BF1942"
        Me.pic_BF1942.Size = New System.Drawing.Size(91, 37)
        Me.pic_BF1942.TabIndex = 11
        Me.pic_BF1942.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(52, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 16)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Password:"
        '
        'txt_PASSWORD
        '
        Me.txt_PASSWORD.Location = New System.Drawing.Point(112, 222)
        Me.txt_PASSWORD.Name = "txt_PASSWORD"
        Me.txt_PASSWORD.Size = New System.Drawing.Size(198, 20)
        Me.txt_PASSWORD.TabIndex = 3
        Me.txt_PASSWORD.Text = ""
        '
        'radio_COD2
        '
        Me.radio_COD2.ForeColor = System.Drawing.Color.Transparent
        Me.radio_COD2.Location = New System.Drawing.Point(236, 32)
        Me.radio_COD2.Name = "radio_COD2"
        Me.radio_COD2.Size = New System.Drawing.Size(16, 12)
        Me.radio_COD2.TabIndex = 24
        Me.radio_COD2.Text = "RadioButton1"
        '
        'pic_COD2
        '
        Me.pic_COD2.BackColor = System.Drawing.Color.Transparent
        Me.pic_COD2.ForeColor = System.Drawing.Color.White
        Me.pic_COD2.Image = CType(resources.GetObject("pic_COD2.Image"), System.Drawing.Image)
        Me.pic_COD2.Location = New System.Drawing.Point(254, 19)
        Me.pic_COD2.Name = "pic_COD2"
        Me.pic_COD2.Size = New System.Drawing.Size(91, 37)
        Me.pic_COD2.TabIndex = 25
        Me.pic_COD2.TabStop = False
        '
        'AddServer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(360, 274)
        Me.Controls.Add(Me.txt_PASSWORD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.grp_GAME_SELECTION)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_GAME_PORT)
        Me.Controls.Add(Me.Ipbox1)
        Me.Controls.Add(Me.txt_SERVER_NAME)
        Me.Controls.Add(Me.btn_CANCEL)
        Me.Controls.Add(Me.btn_SAVE)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(366, 300)
        Me.MinimizeBox = False
        Me.Name = "AddServer"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Server"
        Me.TopMost = True
        Me.grp_GAME_SELECTION.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
