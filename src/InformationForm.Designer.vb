Partial Class InformationForm
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtCoAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxTName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AxShockwaveFlash1 As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComProvince As System.Windows.Forms.ComboBox
    Friend WithEvents ComCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mnuPhoneRelation As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOtherRelation As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TxtProvince As System.Windows.Forms.TextBox
    Friend WithEvents TxtCity As System.Windows.Forms.TextBox
    Friend WithEvents TxtPostCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtCompany As System.Windows.Forms.TextBox
    Friend WithEvents TxtTitle As System.Windows.Forms.TextBox
    Friend WithEvents ButCall2 As System.Windows.Forms.Button
    Friend WithEvents ButCall1 As System.Windows.Forms.Button
    Friend WithEvents TxtOther2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtOther1 As System.Windows.Forms.TextBox
    Friend WithEvents SetOther2 As HeatSetCardDrataLio.XPButton
    Friend WithEvents SetOther1 As HeatSetCardDrataLio.XPButton
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button1 As HeatSetCardDrataLio.XPButton
    Friend WithEvents Button2 As HeatSetCardDrataLio.XPButton
    Friend WithEvents Button3 As HeatSetCardDrataLio.XPButton
    Friend WithEvents Button4 As HeatSetCardDrataLio.XPButton
    Friend WithEvents SetPhone2 As HeatSetCardDrataLio.XPButton
    Friend WithEvents SetPhone1 As HeatSetCardDrataLio.XPButton
    Friend WithEvents SetCardPhone As HeatSetCardDrataLio.XPButton
    Friend WithEvents TxtPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPhone1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtWritePhone As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButGroup As HeatSetCardDrataLio.XPButton

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(InformationForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New HeatSetCardDrataLio.XPButton()
        Me.Button3 = New HeatSetCardDrataLio.XPButton()
        Me.Button2 = New HeatSetCardDrataLio.XPButton()
        Me.Button1 = New HeatSetCardDrataLio.XPButton()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtCoAddr = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCompany = New System.Windows.Forms.TextBox()
        Me.TxTName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButGroup = New HeatSetCardDrataLio.XPButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.AxShockwaveFlash1 = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.SetOther2 = New HeatSetCardDrataLio.XPButton()
        Me.SetOther1 = New HeatSetCardDrataLio.XPButton()
        Me.SetPhone2 = New HeatSetCardDrataLio.XPButton()
        Me.SetPhone1 = New HeatSetCardDrataLio.XPButton()
        Me.SetCardPhone = New HeatSetCardDrataLio.XPButton()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.ButCall2 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ButCall1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtOther2 = New System.Windows.Forms.TextBox()
        Me.TxtOther1 = New System.Windows.Forms.TextBox()
        Me.TxtPhone2 = New System.Windows.Forms.TextBox()
        Me.TxtPhone1 = New System.Windows.Forms.TextBox()
        Me.TxtWritePhone = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtTitle = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtPostCode = New System.Windows.Forms.TextBox()
        Me.TxtProvince = New System.Windows.Forms.TextBox()
        Me.TxtCity = New System.Windows.Forms.TextBox()
        Me.ComProvince = New System.Windows.Forms.ComboBox()
        Me.ComCity = New System.Windows.Forms.ComboBox()
        Me.mnuPhoneRelation = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuOtherRelation = New System.Windows.Forms.ContextMenu()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AxShockwaveFlash1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TrackBar1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtCoAddr)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtCompany)
        Me.GroupBox1.Controls.Add(Me.TxTName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(640, 100)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Location = New System.Drawing.Point(126, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(35, 23)
        Me.Button4.TabIndex = 69
        Me.Button4.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.Button4, "最后一条")
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Location = New System.Drawing.Point(91, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(35, 23)
        Me.Button3.TabIndex = 68
        Me.Button3.Text = ">"
        Me.ToolTip1.SetToolTip(Me.Button3, "下一条")
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(56, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 23)
        Me.Button2.TabIndex = 67
        Me.Button2.Text = "<"
        Me.ToolTip1.SetToolTip(Me.Button2, "上一条")
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(21, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 23)
        Me.Button1.TabIndex = 66
        Me.Button1.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.Button1, "第一条")
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(72, 50)
        Me.TrackBar1.Maximum = 5
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(104, 45)
        Me.TrackBar1.TabIndex = 65
        Me.TrackBar1.Value = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(322, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 17)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "单位名称"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 63)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 17)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "客户等级"
        '
        'TxtCoAddr
        '
        Me.TxtCoAddr.BackColor = System.Drawing.Color.White
        Me.TxtCoAddr.Location = New System.Drawing.Point(240, 60)
        Me.TxtCoAddr.Name = "TxtCoAddr"
        Me.TxtCoAddr.Size = New System.Drawing.Size(375, 21)
        Me.TxtCoAddr.TabIndex = 3
        Me.TxtCoAddr.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(181, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "单位地址"
        '
        'TxtCompany
        '
        Me.TxtCompany.BackColor = System.Drawing.Color.White
        Me.TxtCompany.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TxtCompany.Location = New System.Drawing.Point(380, 23)
        Me.TxtCompany.Name = "TxtCompany"
        Me.TxtCompany.Size = New System.Drawing.Size(235, 21)
        Me.TxtCompany.TabIndex = 2
        Me.TxtCompany.Text = ""
        '
        'TxTName
        '
        Me.TxTName.BackColor = System.Drawing.Color.White
        Me.TxTName.Location = New System.Drawing.Point(240, 23)
        Me.TxTName.Name = "TxTName"
        Me.TxTName.Size = New System.Drawing.Size(80, 21)
        Me.TxTName.TabIndex = 1
        Me.TxTName.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(181, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "姓　　名"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.ButGroup)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.AxShockwaveFlash1)
        Me.GroupBox2.Controls.Add(Me.Panel4)
        Me.GroupBox2.Controls.Add(Me.SetOther2)
        Me.GroupBox2.Controls.Add(Me.SetOther1)
        Me.GroupBox2.Controls.Add(Me.SetPhone2)
        Me.GroupBox2.Controls.Add(Me.SetPhone1)
        Me.GroupBox2.Controls.Add(Me.SetCardPhone)
        Me.GroupBox2.Controls.Add(Me.TxtRemarks)
        Me.GroupBox2.Controls.Add(Me.ButCall2)
        Me.GroupBox2.Controls.Add(Me.ButCall1)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TxtOther2)
        Me.GroupBox2.Controls.Add(Me.TxtOther1)
        Me.GroupBox2.Controls.Add(Me.TxtPhone2)
        Me.GroupBox2.Controls.Add(Me.TxtPhone1)
        Me.GroupBox2.Controls.Add(Me.TxtWritePhone)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TxtTitle)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtPostCode)
        Me.GroupBox2.Controls.Add(Me.TxtProvince)
        Me.GroupBox2.Controls.Add(Me.TxtCity)
        Me.GroupBox2.Controls.Add(Me.ComProvince)
        Me.GroupBox2.Controls.Add(Me.ComCity)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(640, 340)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'ButGroup
        '
        Me.ButGroup.BackColor = System.Drawing.Color.Gainsboro
        Me.ButGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButGroup.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButGroup.ForeColor = System.Drawing.Color.White
        Me.ButGroup.Location = New System.Drawing.Point(71, 107)
        Me.ButGroup.Name = "ButGroup"
        Me.ButGroup.Size = New System.Drawing.Size(87, 25)
        Me.ButGroup.TabIndex = 87
        Me.ButGroup.Text = "..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "组　　别"
        '
        'AxShockwaveFlash1
        '
        Me.AxShockwaveFlash1.ContainingControl = Me
        Me.AxShockwaveFlash1.Enabled = True
        Me.AxShockwaveFlash1.Location = New System.Drawing.Point(32, 240)
        Me.AxShockwaveFlash1.Name = "AxShockwaveFlash1"
        Me.AxShockwaveFlash1.OcxState = CType(resources.GetObject("AxShockwaveFlash1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxShockwaveFlash1.Size = New System.Drawing.Size(592, 80)
        Me.AxShockwaveFlash1.TabIndex = 85
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Location = New System.Drawing.Point(24, 184)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(32, 32)
        Me.Panel4.TabIndex = 84
        '
        'SetOther2
        '
        Me.SetOther2.BackColor = System.Drawing.Color.Gainsboro
        Me.SetOther2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SetOther2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetOther2.ForeColor = System.Drawing.Color.White
        Me.SetOther2.Location = New System.Drawing.Point(168, 112)
        Me.SetOther2.Name = "SetOther2"
        Me.SetOther2.Size = New System.Drawing.Size(80, 24)
        Me.SetOther2.TabIndex = 81
        Me.SetOther2.Text = "公司主页"
        '
        'SetOther1
        '
        Me.SetOther1.BackColor = System.Drawing.Color.Gainsboro
        Me.SetOther1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SetOther1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetOther1.ForeColor = System.Drawing.Color.White
        Me.SetOther1.Location = New System.Drawing.Point(168, 88)
        Me.SetOther1.Name = "SetOther1"
        Me.SetOther1.Size = New System.Drawing.Size(80, 24)
        Me.SetOther1.TabIndex = 80
        Me.SetOther1.Text = "电子邮件"
        '
        'SetPhone2
        '
        Me.SetPhone2.BackColor = System.Drawing.Color.Gainsboro
        Me.SetPhone2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SetPhone2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetPhone2.ForeColor = System.Drawing.Color.White
        Me.SetPhone2.Location = New System.Drawing.Point(168, 64)
        Me.SetPhone2.Name = "SetPhone2"
        Me.SetPhone2.Size = New System.Drawing.Size(80, 24)
        Me.SetPhone2.TabIndex = 79
        Me.SetPhone2.Text = "公司电话(主)"
        '
        'SetPhone1
        '
        Me.SetPhone1.BackColor = System.Drawing.Color.Gainsboro
        Me.SetPhone1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SetPhone1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetPhone1.ForeColor = System.Drawing.Color.White
        Me.SetPhone1.Location = New System.Drawing.Point(168, 40)
        Me.SetPhone1.Name = "SetPhone1"
        Me.SetPhone1.Size = New System.Drawing.Size(80, 24)
        Me.SetPhone1.TabIndex = 78
        Me.SetPhone1.Text = "移动电话(主)"
        '
        'SetCardPhone
        '
        Me.SetCardPhone.BackColor = System.Drawing.Color.Gainsboro
        Me.SetCardPhone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SetCardPhone.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetCardPhone.ForeColor = System.Drawing.Color.White
        Me.SetCardPhone.Location = New System.Drawing.Point(168, 16)
        Me.SetCardPhone.Name = "SetCardPhone"
        Me.SetCardPhone.Size = New System.Drawing.Size(80, 24)
        Me.SetCardPhone.TabIndex = 76
        Me.SetCardPhone.Text = "写卡电话"
        Me.ToolTip1.SetToolTip(Me.SetCardPhone, "写手机卡默认电话")
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.White
        Me.TxtRemarks.Location = New System.Drawing.Point(72, 139)
        Me.TxtRemarks.Multiline = True
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(542, 88)
        Me.TxtRemarks.TabIndex = 69
        Me.TxtRemarks.Text = ""
        '
        'ButCall2
        '
        Me.ButCall2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButCall2.ForeColor = System.Drawing.Color.White
        Me.ButCall2.ImageIndex = 0
        Me.ButCall2.ImageList = Me.ImageList1
        Me.ButCall2.Location = New System.Drawing.Point(599, 112)
        Me.ButCall2.Name = "ButCall2"
        Me.ButCall2.Size = New System.Drawing.Size(23, 23)
        Me.ButCall2.TabIndex = 68
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ButCall1
        '
        Me.ButCall1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButCall1.ForeColor = System.Drawing.Color.White
        Me.ButCall1.ImageIndex = 1
        Me.ButCall1.ImageList = Me.ImageList1
        Me.ButCall1.Location = New System.Drawing.Point(599, 88)
        Me.ButCall1.Name = "ButCall1"
        Me.ButCall1.Size = New System.Drawing.Size(23, 23)
        Me.ButCall1.TabIndex = 67
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 17)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "备　　注"
        '
        'TxtOther2
        '
        Me.TxtOther2.BackColor = System.Drawing.Color.White
        Me.TxtOther2.Location = New System.Drawing.Point(252, 112)
        Me.TxtOther2.Name = "TxtOther2"
        Me.TxtOther2.Size = New System.Drawing.Size(345, 21)
        Me.TxtOther2.TabIndex = 16
        Me.TxtOther2.Text = ""
        '
        'TxtOther1
        '
        Me.TxtOther1.BackColor = System.Drawing.Color.White
        Me.TxtOther1.Location = New System.Drawing.Point(252, 88)
        Me.TxtOther1.Name = "TxtOther1"
        Me.TxtOther1.Size = New System.Drawing.Size(345, 21)
        Me.TxtOther1.TabIndex = 15
        Me.TxtOther1.Text = ""
        '
        'TxtPhone2
        '
        Me.TxtPhone2.BackColor = System.Drawing.Color.White
        Me.TxtPhone2.Location = New System.Drawing.Point(252, 64)
        Me.TxtPhone2.Name = "TxtPhone2"
        Me.TxtPhone2.Size = New System.Drawing.Size(370, 21)
        Me.TxtPhone2.TabIndex = 14
        Me.TxtPhone2.Text = ""
        '
        'TxtPhone1
        '
        Me.TxtPhone1.BackColor = System.Drawing.Color.White
        Me.TxtPhone1.Location = New System.Drawing.Point(251, 40)
        Me.TxtPhone1.Name = "TxtPhone1"
        Me.TxtPhone1.Size = New System.Drawing.Size(370, 21)
        Me.TxtPhone1.TabIndex = 11
        Me.TxtPhone1.Text = ""
        '
        'TxtWritePhone
        '
        Me.TxtWritePhone.BackColor = System.Drawing.Color.White
        Me.TxtWritePhone.Location = New System.Drawing.Point(251, 16)
        Me.TxtWritePhone.Name = "TxtWritePhone"
        Me.TxtWritePhone.Size = New System.Drawing.Size(370, 21)
        Me.TxtWritePhone.TabIndex = 10
        Me.TxtWritePhone.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "职　　位"
        '
        'TxtTitle
        '
        Me.TxtTitle.BackColor = System.Drawing.Color.White
        Me.TxtTitle.Location = New System.Drawing.Point(71, 84)
        Me.TxtTitle.Name = "TxtTitle"
        Me.TxtTitle.Size = New System.Drawing.Size(87, 21)
        Me.TxtTitle.TabIndex = 8
        Me.TxtTitle.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 17)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "地区(省)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 17)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "邮政编码"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 17)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "城　　市"
        '
        'TxtPostCode
        '
        Me.TxtPostCode.BackColor = System.Drawing.Color.White
        Me.TxtPostCode.Location = New System.Drawing.Point(71, 61)
        Me.TxtPostCode.Name = "TxtPostCode"
        Me.TxtPostCode.Size = New System.Drawing.Size(87, 21)
        Me.TxtPostCode.TabIndex = 74
        Me.TxtPostCode.Text = ""
        '
        'TxtProvince
        '
        Me.TxtProvince.BackColor = System.Drawing.Color.White
        Me.TxtProvince.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TxtProvince.Location = New System.Drawing.Point(71, 15)
        Me.TxtProvince.Name = "TxtProvince"
        Me.TxtProvince.Size = New System.Drawing.Size(87, 21)
        Me.TxtProvince.TabIndex = 4
        Me.TxtProvince.Text = ""
        '
        'TxtCity
        '
        Me.TxtCity.BackColor = System.Drawing.Color.White
        Me.TxtCity.Location = New System.Drawing.Point(71, 38)
        Me.TxtCity.Name = "TxtCity"
        Me.TxtCity.Size = New System.Drawing.Size(87, 21)
        Me.TxtCity.TabIndex = 73
        Me.TxtCity.Text = ""
        '
        'ComProvince
        '
        Me.ComProvince.BackColor = System.Drawing.Color.White
        Me.ComProvince.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComProvince.Location = New System.Drawing.Point(72, 15)
        Me.ComProvince.Name = "ComProvince"
        Me.ComProvince.Size = New System.Drawing.Size(87, 20)
        Me.ComProvince.TabIndex = 48
        '
        'ComCity
        '
        Me.ComCity.BackColor = System.Drawing.Color.White
        Me.ComCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComCity.Location = New System.Drawing.Point(72, 39)
        Me.ComCity.Name = "ComCity"
        Me.ComCity.Size = New System.Drawing.Size(87, 20)
        Me.ComCity.TabIndex = 49
        '
        'mnuPhoneRelation
        '
        Me.mnuPhoneRelation.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "移动电话(主)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "公司电话(主)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "传真号码"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "住宅电话"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "移动电话"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "公司电话"
        '
        'mnuOtherRelation
        '
        Me.mnuOtherRelation.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11})
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "电子邮件"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "公司主页"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "个人主页"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "　QQ号"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 4
        Me.MenuItem11.Text = "　MSN"
        '
        'InformationForm
        '
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InformationForm"
        Me.Size = New System.Drawing.Size(640, 440)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.AxShockwaveFlash1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
