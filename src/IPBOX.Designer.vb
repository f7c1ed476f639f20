<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPBOX
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txt_DECIMAL3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_DECIMAL2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_DECIMAL1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_OCTET4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_OCTET3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_OCTET2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_OCTET1 As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txt_DECIMAL3 = New System.Windows.Forms.TextBox
        Me.txt_DECIMAL2 = New System.Windows.Forms.TextBox
        Me.txt_DECIMAL1 = New System.Windows.Forms.TextBox
        Me.txt_OCTET4 = New System.Windows.Forms.TextBox
        Me.txt_OCTET3 = New System.Windows.Forms.TextBox
        Me.txt_OCTET2 = New System.Windows.Forms.TextBox
        Me.txt_OCTET1 = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.CausesValidation = False
        Me.Panel1.Controls.Add(Me.txt_DECIMAL3)
        Me.Panel1.Controls.Add(Me.txt_DECIMAL2)
        Me.Panel1.Controls.Add(Me.txt_DECIMAL1)
        Me.Panel1.Controls.Add(Me.txt_OCTET4)
        Me.Panel1.Controls.Add(Me.txt_OCTET3)
        Me.Panel1.Controls.Add(Me.txt_OCTET2)
        Me.Panel1.Controls.Add(Me.txt_OCTET1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(180, 60)
        Me.Panel1.TabIndex = 0
        '
        'txt_DECIMAL3
        '
        Me.txt_DECIMAL3.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txt_DECIMAL3.AutoSize = False
        Me.txt_DECIMAL3.BackColor = System.Drawing.Color.White
        Me.txt_DECIMAL3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_DECIMAL3.CausesValidation = False
        Me.txt_DECIMAL3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_DECIMAL3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DECIMAL3.Location = New System.Drawing.Point(88, 0)
        Me.txt_DECIMAL3.MaxLength = 1
        Me.txt_DECIMAL3.Name = "txt_DECIMAL3"
        Me.txt_DECIMAL3.ReadOnly = True
        Me.txt_DECIMAL3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_DECIMAL3.Size = New System.Drawing.Size(8, 20)
        Me.txt_DECIMAL3.TabIndex = 6
        Me.txt_DECIMAL3.TabStop = False
        Me.txt_DECIMAL3.Text = "."
        Me.txt_DECIMAL3.WordWrap = False
        '
        'txt_DECIMAL2
        '
        Me.txt_DECIMAL2.AutoSize = False
        Me.txt_DECIMAL2.BackColor = System.Drawing.Color.White
        Me.txt_DECIMAL2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_DECIMAL2.CausesValidation = False
        Me.txt_DECIMAL2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_DECIMAL2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DECIMAL2.Location = New System.Drawing.Point(56, 0)
        Me.txt_DECIMAL2.MaxLength = 1
        Me.txt_DECIMAL2.Name = "txt_DECIMAL2"
        Me.txt_DECIMAL2.ReadOnly = True
        Me.txt_DECIMAL2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_DECIMAL2.Size = New System.Drawing.Size(8, 20)
        Me.txt_DECIMAL2.TabIndex = 5
        Me.txt_DECIMAL2.TabStop = False
        Me.txt_DECIMAL2.Text = "."
        '
        'txt_DECIMAL1
        '
        Me.txt_DECIMAL1.AutoSize = False
        Me.txt_DECIMAL1.BackColor = System.Drawing.Color.White
        Me.txt_DECIMAL1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_DECIMAL1.CausesValidation = False
        Me.txt_DECIMAL1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_DECIMAL1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DECIMAL1.Location = New System.Drawing.Point(24, 0)
        Me.txt_DECIMAL1.MaxLength = 1
        Me.txt_DECIMAL1.Name = "txt_DECIMAL1"
        Me.txt_DECIMAL1.ReadOnly = True
        Me.txt_DECIMAL1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_DECIMAL1.Size = New System.Drawing.Size(8, 20)
        Me.txt_DECIMAL1.TabIndex = 4
        Me.txt_DECIMAL1.TabStop = False
        Me.txt_DECIMAL1.Text = "."
        '
        'txt_OCTET4
        '
        Me.txt_OCTET4.AutoSize = False
        Me.txt_OCTET4.BackColor = System.Drawing.Color.White
        Me.txt_OCTET4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_OCTET4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OCTET4.Location = New System.Drawing.Point(96, 0)
        Me.txt_OCTET4.MaxLength = 3
        Me.txt_OCTET4.Name = "txt_OCTET4"
        Me.txt_OCTET4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_OCTET4.Size = New System.Drawing.Size(34, 20)
        Me.txt_OCTET4.TabIndex = 4
        Me.txt_OCTET4.Tag = "4"
        Me.txt_OCTET4.Text = ""
        Me.txt_OCTET4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_OCTET4.WordWrap = False
        '
        'txt_OCTET3
        '
        Me.txt_OCTET3.AutoSize = False
        Me.txt_OCTET3.BackColor = System.Drawing.Color.White
        Me.txt_OCTET3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_OCTET3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OCTET3.Location = New System.Drawing.Point(64, 0)
        Me.txt_OCTET3.MaxLength = 3
        Me.txt_OCTET3.Name = "txt_OCTET3"
        Me.txt_OCTET3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_OCTET3.Size = New System.Drawing.Size(24, 20)
        Me.txt_OCTET3.TabIndex = 2
        Me.txt_OCTET3.Tag = "3"
        Me.txt_OCTET3.Text = ""
        Me.txt_OCTET3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_OCTET3.WordWrap = False
        '
        'txt_OCTET2
        '
        Me.txt_OCTET2.AutoSize = False
        Me.txt_OCTET2.BackColor = System.Drawing.Color.White
        Me.txt_OCTET2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_OCTET2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OCTET2.Location = New System.Drawing.Point(32, 0)
        Me.txt_OCTET2.MaxLength = 3
        Me.txt_OCTET2.Name = "txt_OCTET2"
        Me.txt_OCTET2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_OCTET2.Size = New System.Drawing.Size(24, 20)
        Me.txt_OCTET2.TabIndex = 1
        Me.txt_OCTET2.Tag = "2"
        Me.txt_OCTET2.Text = ""
        Me.txt_OCTET2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_OCTET2.WordWrap = False
        '
        'txt_OCTET1
        '
        Me.txt_OCTET1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txt_OCTET1.AutoSize = False
        Me.txt_OCTET1.BackColor = System.Drawing.Color.White
        Me.txt_OCTET1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_OCTET1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OCTET1.Location = New System.Drawing.Point(0, 0)
        Me.txt_OCTET1.MaxLength = 3
        Me.txt_OCTET1.Name = "txt_OCTET1"
        Me.txt_OCTET1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_OCTET1.Size = New System.Drawing.Size(24, 20)
        Me.txt_OCTET1.TabIndex = 0
        Me.txt_OCTET1.Tag = "1"
        Me.txt_OCTET1.Text = ""
        Me.txt_OCTET1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_OCTET1.WordWrap = False
        '
        'IPBOX
        '
        Me.Controls.Add(Me.Panel1)
        Me.Name = "IPBOX"
        Me.Size = New System.Drawing.Size(180, 60)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
