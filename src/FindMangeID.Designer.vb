Partial Class FindMangeID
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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LstMange As System.Windows.Forms.ListBox
    Friend WithEvents ButOK As XPButton
    Friend WithEvents ButCancel As XPButton
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LstMange = New System.Windows.Forms.ListBox
        Me.ButOK = New HandSetReadCard.HeatSetCardDrataLio.XPButton
        Me.ButCancel = New HandSetReadCard.HeatSetCardDrataLio.XPButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LstMange)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 230)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'LstMange
        '
        Me.LstMange.Location = New System.Drawing.Point(8, 20)
        Me.LstMange.Name = "LstMange"
        Me.LstMange.Size = New System.Drawing.Size(260, 200)
        Me.LstMange.TabIndex = 0
        '
        'ButOK
        '
        Me.ButOK.Location = New System.Drawing.Point(298, 16)
        Me.ButOK.Name = "ButOK"
        Me.ButOK.Size = New System.Drawing.Size(70, 26)
        Me.ButOK.TabIndex = 10
        Me.ButOK.Text = "确定"
        '
        'ButCancel
        '
        Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButCancel.Location = New System.Drawing.Point(298, 48)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(70, 26)
        Me.ButCancel.TabIndex = 11
        Me.ButCancel.Text = "取消"
        '
        'FindMangeID
        '
        Me.AcceptButton = Me.ButOK
        Me.CancelButton = Me.ButCancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(380, 240)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.ButOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FindMangeID"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择联系人"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
