Partial Class PictureForm
    Inherits System.Windows.Forms.UserControl

#Region " Windows 窗体设计器生成的代码 "

    'UserControl 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGrid3 As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ButPath As XPButton
    Friend WithEvents DatePicTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtPicRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtPicPath As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtPicName As System.Windows.Forms.TextBox
    Friend WithEvents XpButton1 As XPButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.DataGrid3 = New System.Windows.Forms.DataGrid
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.XpButton1 = New XPButton
    Me.ButPath = New XPButton
    Me.DatePicTime = New System.Windows.Forms.DateTimePicker
    Me.Label17 = New System.Windows.Forms.Label
    Me.TxtPicRemark = New System.Windows.Forms.TextBox
    Me.Label15 = New System.Windows.Forms.Label
    Me.Label13 = New System.Windows.Forms.Label
    Me.TxtPicPath = New System.Windows.Forms.TextBox
    Me.Label12 = New System.Windows.Forms.Label
    Me.TxtPicName = New System.Windows.Forms.TextBox
    CType(Me.DataGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox3.SuspendLayout()
    Me.SuspendLayout()
    '
    'PictureBox1
    '
    Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Right
    Me.PictureBox1.Location = New System.Drawing.Point(337, 0)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(303, 440)
    Me.PictureBox1.TabIndex = 1
    Me.PictureBox1.TabStop = False
    '
    'DataGrid3
    '
    Me.DataGrid3.AllowNavigation = False
    Me.DataGrid3.AlternatingBackColor = System.Drawing.Color.LightGray
    Me.DataGrid3.BackColor = System.Drawing.Color.DarkGray
    Me.DataGrid3.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
    Me.DataGrid3.CaptionBackColor = System.Drawing.Color.White
    Me.DataGrid3.CaptionFont = New System.Drawing.Font("Verdana", 10.0!)
    Me.DataGrid3.CaptionForeColor = System.Drawing.Color.Navy
    Me.DataGrid3.CaptionVisible = False
    Me.DataGrid3.DataMember = ""
    Me.DataGrid3.Dock = System.Windows.Forms.DockStyle.Top
    Me.DataGrid3.ForeColor = System.Drawing.Color.Black
    Me.DataGrid3.GridLineColor = System.Drawing.Color.Black
    Me.DataGrid3.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
    Me.DataGrid3.HeaderBackColor = System.Drawing.Color.Silver
    Me.DataGrid3.HeaderForeColor = System.Drawing.Color.Black
    Me.DataGrid3.LinkColor = System.Drawing.Color.Navy
    Me.DataGrid3.Location = New System.Drawing.Point(0, 0)
    Me.DataGrid3.Name = "DataGrid3"
    Me.DataGrid3.ParentRowsBackColor = System.Drawing.Color.White
    Me.DataGrid3.ParentRowsForeColor = System.Drawing.Color.Black
    Me.DataGrid3.ReadOnly = True
    Me.DataGrid3.SelectionBackColor = System.Drawing.Color.Navy
    Me.DataGrid3.SelectionForeColor = System.Drawing.Color.White
    Me.DataGrid3.Size = New System.Drawing.Size(337, 250)
    Me.DataGrid3.TabIndex = 11
    '
    'GroupBox3
    '
    Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
    Me.GroupBox3.Controls.Add(Me.XpButton1)
    Me.GroupBox3.Controls.Add(Me.ButPath)
    Me.GroupBox3.Controls.Add(Me.DatePicTime)
    Me.GroupBox3.Controls.Add(Me.Label17)
    Me.GroupBox3.Controls.Add(Me.TxtPicRemark)
    Me.GroupBox3.Controls.Add(Me.Label15)
    Me.GroupBox3.Controls.Add(Me.Label13)
    Me.GroupBox3.Controls.Add(Me.TxtPicPath)
    Me.GroupBox3.Controls.Add(Me.Label12)
    Me.GroupBox3.Controls.Add(Me.TxtPicName)
    Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox3.Location = New System.Drawing.Point(0, 250)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(337, 190)
    Me.GroupBox3.TabIndex = 12
    Me.GroupBox3.TabStop = False
    '
    'XpButton1
    '
    Me.XpButton1.Location = New System.Drawing.Point(284, 48)
    Me.XpButton1.Name = "XpButton1"
    Me.XpButton1.Size = New System.Drawing.Size(32, 22)
    Me.XpButton1.TabIndex = 33
    Me.XpButton1.Text = "..."
    '
    'ButPath
    '
    Me.ButPath.Location = New System.Drawing.Point(284, 21)
    Me.ButPath.Name = "ButPath"
    Me.ButPath.Size = New System.Drawing.Size(32, 22)
    Me.ButPath.TabIndex = 32
    Me.ButPath.Text = "..."
    '
    'DatePicTime
    '
    Me.DatePicTime.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
    Me.DatePicTime.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
    Me.DatePicTime.Location = New System.Drawing.Point(65, 77)
    Me.DatePicTime.Name = "DatePicTime"
    Me.DatePicTime.Size = New System.Drawing.Size(210, 21)
    Me.DatePicTime.TabIndex = 29
    Me.DatePicTime.Value = New Date(2003, 11, 20, 6, 8, 16, 500)
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.Location = New System.Drawing.Point(18, 82)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(29, 17)
    Me.Label17.TabIndex = 28
    Me.Label17.Text = "时间"
    '
    'TxtPicRemark
    '
    Me.TxtPicRemark.BackColor = System.Drawing.Color.White
    Me.TxtPicRemark.Location = New System.Drawing.Point(65, 105)
    Me.TxtPicRemark.Multiline = True
    Me.TxtPicRemark.Name = "TxtPicRemark"
    Me.TxtPicRemark.Size = New System.Drawing.Size(210, 48)
    Me.TxtPicRemark.TabIndex = 27
    Me.TxtPicRemark.Text = ""
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Location = New System.Drawing.Point(18, 113)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(29, 17)
    Me.Label15.TabIndex = 23
    Me.Label15.Text = "说明"
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(7, 52)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(54, 17)
    Me.Label13.TabIndex = 21
    Me.Label13.Text = "来源姓名"
    '
    'TxtPicPath
    '
    Me.TxtPicPath.BackColor = System.Drawing.Color.White
    Me.TxtPicPath.Location = New System.Drawing.Point(65, 21)
    Me.TxtPicPath.Name = "TxtPicPath"
    Me.TxtPicPath.Size = New System.Drawing.Size(210, 21)
    Me.TxtPicPath.TabIndex = 20
    Me.TxtPicPath.Text = ""
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(18, 24)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(29, 17)
    Me.Label12.TabIndex = 19
    Me.Label12.Text = "路径"
    '
    'TxtPicName
    '
    Me.TxtPicName.BackColor = System.Drawing.Color.White
    Me.TxtPicName.Location = New System.Drawing.Point(65, 49)
    Me.TxtPicName.Name = "TxtPicName"
    Me.TxtPicName.Size = New System.Drawing.Size(210, 21)
    Me.TxtPicName.TabIndex = 26
    Me.TxtPicName.Text = ""
    '
    'PictureForm
    '
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.DataGrid3)
    Me.Controls.Add(Me.PictureBox1)
    Me.Name = "PictureForm"
    Me.Size = New System.Drawing.Size(640, 440)
    CType(Me.DataGrid3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox3.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
