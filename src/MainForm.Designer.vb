Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuImport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents PanelWork As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ButInfo As XPButton
    Friend WithEvents ButPic As XPButton
    Friend WithEvents ButMes As XPButton
    Friend WithEvents ButPhone As XPButton
    Friend WithEvents ButView As XPButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuOpen = New System.Windows.Forms.MenuItem
        Me.MenuImport = New System.Windows.Forms.MenuItem
        Me.MenuSave = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PanelLeft = New System.Windows.Forms.Panel
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ButView = New XPButton
        Me.ButPhone = New XPButton
        Me.ButMes = New XPButton
        Me.ButPic = New XPButton
        Me.ButInfo = New XPButton
        Me.PanelWork = New System.Windows.Forms.Panel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuOpen, Me.MenuImport, Me.MenuSave, Me.MenuExit})
        Me.MenuFile.Text = "文件"
        '
        'MenuOpen
        '
        Me.MenuOpen.Index = 0
        Me.MenuOpen.Text = "打开"
        '
        'MenuImport
        '
        Me.MenuImport.Index = 1
        Me.MenuImport.Text = "导入"
        '
        'MenuSave
        '
        Me.MenuSave.Index = 2
        Me.MenuSave.Text = "保存"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 3
        Me.MenuExit.Text = "退出"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(72, 24)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(800, 28)
        Me.ToolBar1.TabIndex = 0
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'StatusBar1
        '
        Me.StatusBar1.Controls.Add(Me.ProgressBar1)
        Me.StatusBar1.Location = New System.Drawing.Point(0, 498)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(800, 22)
        Me.StatusBar1.TabIndex = 1
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Width = 200
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Width = 200
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(202, 3)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(196, 16)
        Me.ProgressBar1.TabIndex = 0
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.TreeView1)
        Me.PanelLeft.Controls.Add(Me.ButView)
        Me.PanelLeft.Controls.Add(Me.ButPhone)
        Me.PanelLeft.Controls.Add(Me.ButMes)
        Me.PanelLeft.Controls.Add(Me.ButPic)
        Me.PanelLeft.Controls.Add(Me.ButInfo)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 28)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(160, 470)
        Me.PanelLeft.TabIndex = 2
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(0, 130)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(160, 340)
        Me.TreeView1.TabIndex = 5
        '
        'ButView
        '
        Me.ButView.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButView.Location = New System.Drawing.Point(0, 104)
        Me.ButView.Name = "ButView"
        Me.ButView.Size = New System.Drawing.Size(160, 26)
        Me.ButView.TabIndex = 4
        Me.ButView.Text = "浏览"
        '
        'ButPhone
        '
        Me.ButPhone.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButPhone.Location = New System.Drawing.Point(0, 78)
        Me.ButPhone.Name = "ButPhone"
        Me.ButPhone.Size = New System.Drawing.Size(160, 26)
        Me.ButPhone.TabIndex = 3
        Me.ButPhone.Text = "电话本管理"
        '
        'ButMes
        '
        Me.ButMes.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButMes.Location = New System.Drawing.Point(0, 52)
        Me.ButMes.Name = "ButMes"
        Me.ButMes.Size = New System.Drawing.Size(160, 26)
        Me.ButMes.TabIndex = 2
        Me.ButMes.Text = "短信管理"
        '
        'ButPic
        '
        Me.ButPic.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButPic.Location = New System.Drawing.Point(0, 26)
        Me.ButPic.Name = "ButPic"
        Me.ButPic.Size = New System.Drawing.Size(160, 26)
        Me.ButPic.TabIndex = 1
        Me.ButPic.Text = "图像管理"
        '
        'ButInfo
        '
        Me.ButInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButInfo.Location = New System.Drawing.Point(0, 0)
        Me.ButInfo.Name = "ButInfo"
        Me.ButInfo.Size = New System.Drawing.Size(160, 26)
        Me.ButInfo.TabIndex = 0
        Me.ButInfo.Text = "基本信息"
        '
        'PanelWork
        '
        Me.PanelWork.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelWork.Location = New System.Drawing.Point(160, 28)
        Me.PanelWork.Name = "PanelWork"
        Me.PanelWork.Size = New System.Drawing.Size(640, 470)
        Me.PanelWork.TabIndex = 3
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 520)
        Me.Controls.Add(Me.PanelWork)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
