' Runs the main window of the address book. The constructor builds the shared DrataLioManageInfo
' before any panel, so that the panels can read it, and docks all four panels hidden. ShowWork
' then swaps which panel is visible and which command names the toolbar carries. _mCurWork is the
' shared switch: ToolBar1_ButtonClick and the card-reader callbacks both route by it. The group
' tree is rebuilt from the group tables after drops, file loads and card reads. _blnIsEdit is set
' by tree drops and imports and cleared by open and save until the closing prompt checks it.
Imports System.IO
''' <summary>
''' Main window. It creates the data manager, the four work panels and the card reader control, and
''' passes itself to each of them as ParentWindow.
''' </summary>
Public Class MainForm

    '数据是否已修改
    Public _blnIsEdit As Boolean
    '读卡器
    Public _OperateHeadSet As OperateHeadSet

    Friend _InformationForm As InformationForm
    Friend _PictureForm As PictureForm
    Friend _PhoneForm As PhoneForm
    Friend _MessageForm As MessageForm
    '当前显示的工作
    Private _mCurWork As EnumMainWork
    ''' <summary>
    ''' The marker string that SerializeData writes into the open file and the readers check.
    ''' </summary>
    Private _mPassChars As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' DrataLioManageInfo must exist before the panels are built and before GetMangeInfoByid(0)
        ' loads the starting contact that every panel first shows.
        DrataLioManageInfo = New ManageInfo
        DrataLioFormInfo.Init()
        DrataLioPic.Init()
        DrataLioMes.Init()
        DrataLioManageInfo.GetMangeInfoByid(0)
        Me.Text = DrataLioState.mMainFormTxt

        _InformationForm = New InformationForm(Me)
        _PictureForm = New PictureForm(Me)
        _PhoneForm = New PhoneForm(Me)
        _MessageForm = New MessageForm(Me)
        ' All four panels start hidden and fill PanelWork, and ShowWork below makes exactly one
        ' visible. A fifth panel would also need a line in ShowWork, or it would never show.
        For Each mPanel As Control In New Control() {_InformationForm, _PictureForm, _PhoneForm, _MessageForm}
            mPanel.Dock = DockStyle.Fill
            mPanel.Visible = False
            PanelWork.Controls.Add(mPanel)
        Next

        ' A zero-sized child, so that its handle is created with the form's.
        _OperateHeadSet = New OperateHeadSet(Me)
        _OperateHeadSet.Size = New Size(0, 0)
        Me.Controls.Add(_OperateHeadSet)

        ' Opens on the info panel with its toolbar, then draws the tree from the tables loaded
        ' above.
        ShowWork(EnumMainWork.基本信息)
        InitTreeView()
        ShowSysState(DrataLioOperate)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs in Load rather than in the constructor, once the form's handle (and with it the
        ' reader control's) exists. The reminder timer is switched on only after the reader has
        ' been started.
        _OperateHeadSet.InitHeadSetCard()
        Timer1.Enabled = True
    End Sub

#Region "状态显示"
    ''' <summary>
    ''' Changes the shared operation state and shows it; ShowSysState alone only repaints the status
    ''' text.
    ''' </summary>
    Public Sub OwnOption(ByVal mOperate As EnumOpterate)
        DrataLioOperate = mOperate
        ShowSysState(mOperate)
    End Sub

    Public Sub ShowSysState(ByVal mOperate As EnumOpterate)
        StatusBarPanel1.Text = "当前操作: " & mOperate.ToString()
    End Sub

    Public Sub SetStatusBarProgress(ByVal value As Integer)
        ' ProgressBar.Value throws outside Minimum..Maximum, so callers must pass a value within
        ' the bar's range.
        ProgressBar1.Value = value
    End Sub

    Public Sub OnChangeViewCount(ByVal mCount As Integer)
        StatusBarPanel3.Text = "记录数: " & mCount
    End Sub

    ''' <summary>
    ''' Card work starts from the toolbar of the panel shown, so its counts go to that panel.
    ''' </summary>
    Public Sub OnShowPhoneCount(ByVal mCount As String, ByVal mPhone As String)
        ' Every panel other than the message panel, including the picture and info panels, sends
        ' its counts to the phone panel.
        If _mCurWork = EnumMainWork.短信管理 Then
            _MessageForm.ShowPhoneCount(mCount, mPhone)
        Else
            _PhoneForm.ShowPhoneCount(mCount, mPhone)
        End If
    End Sub

    ''' <summary>
    ''' Both grids are bound again; the shown panel's last, so that the status bar counts its rows.
    ''' </summary>
    Public Sub OnFinishedCard()
        If _mCurWork = EnumMainWork.短信管理 Then
            _PhoneForm.FinishedCard()
            _MessageForm.FinishedCard()
        Else
            _MessageForm.FinishedCard()
            _PhoneForm.FinishedCard()
        End If
        ' Rebuilt because a card read can add contacts, which the tree lists under their groups.
        InitTreeView()
    End Sub

    Private Sub ShowTitle()
        ' With a file open, only its name is shown: a save path ending in book.dat gives the base
        ' title followed by " - book.dat".
        If DrataLioState.curSaveFile = "" Then
            Me.Text = DrataLioState.mMainFormTxt
        Else
            Me.Text = DrataLioState.mMainFormTxt & " - " & Path.GetFileName(DrataLioState.curSaveFile)
        End If
    End Sub
#End Region

#Region "分组树"
    ''' <summary>
    ''' One node per part of each group path, and under each group one node per member.
    ''' </summary>
    Public Sub InitTreeView()
        Dim mNodes As TreeNodeCollection
        Dim mNode As myTreeNode
        Dim mParts() As String
        Dim I As Integer
        ' BeginUpdate holds repainting while every node is thrown away and rebuilt, so any
        ' selection is lost.
        TreeView1.BeginUpdate()
        TreeView1.Nodes.Clear()
        For Each mTypeRow As DataRow In DrataLioManageInfo.m_TableGroupType.Rows
            If mTypeRow.RowState = DataRowState.Deleted Then Continue For
            mNodes = TreeView1.Nodes
            ' A group type named 人员分组\商务 gives a root node 人员分组 with a child 商务. A second type
            ' under the same root reuses that root instead of adding another.
            mParts = Split(CStr(mTypeRow.Item("colGroupName")), "\")
            For I = 0 To mParts.Length - 1
                mNode = Nothing
                ' If several siblings share the text, the last one found is used, because the loop
                ' does not stop at the first match.
                For Each mChild As myTreeNode In mNodes
                    If mChild.Text = mParts(I) Then mNode = mChild
                Next
                If mNode Is Nothing Then
                    ' New path nodes start with ID -1 and type 0. Only the node that ends a path
                    ' gets its group type's colID below, so a root with no group type of its own
                    ' keeps -1 and refuses drops.
                    mNode = New myTreeNode(mParts(I), -1, 0, 0)
                    mNodes.Add(mNode)
                End If
                mNodes = mNode.Nodes
            Next
            mNode.mID = mTypeRow.Item("colID")
            ' Every group row is checked for each group type. A match adds a type 1 member node
            ' that carries the group row's ID and the contact's ID and is labelled with the
            ' contact's name.
            For Each mGroupRow As DataRow In DrataLioManageInfo.m_TableGroup.Rows
                If mGroupRow.RowState <> DataRowState.Deleted AndAlso mGroupRow.Item("colIDGroupType") = mNode.mID Then
                    mNode.Nodes.Add(New myTreeNode(DrataLioManageInfo.FindMangeName(mGroupRow.Item("colIDMange")), mGroupRow.Item("colID"), mGroupRow.Item("colIDMange"), 1))
                End If
            Next
        Next
        TreeView1.ExpandAll()
        TreeView1.EndUpdate()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim mNode As myTreeNode = CType(e.Node, myTreeNode)
        ' A member node (type 1) loads its contact into DrataLioFormInfo and refreshes all four
        ' panels. A group node clears the contact from the picture, phone and message panels but
        ' leaves the info panel showing the last contact.
        If mNode.mType = 1 Then
            DrataLioFormInfo.mID = mNode.mMangeID
            DrataLioManageInfo.GetMangeInfo(DrataLioFormInfo.mID)
            _InformationForm.OnChangeUserCode()
            _PictureForm.OnChangeUserCode()
            _PhoneForm.OnChangeUserCode()
            _MessageForm.OnChangeUserCode()
        Else
            _PictureForm.OnUnChangeUserCode()
            _PhoneForm.OnUnChangeUserCode()
            _MessageForm.OnUnChangeUserCode()
        End If
    End Sub

    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter, TreeView1.DragOver
        ' Handles both DragEnter and DragOver, so the effect is set again as the drag moves. Only
        ' text payloads are accepted, which matches what DragDrop reads.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' InformationForm.Panel4 drags the contact's ID as text; dropped on a group it joins that group.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        ' e.X and e.Y are screen coordinates, so they are turned into tree coordinates before the
        ' node is looked up.
        Dim mNode As myTreeNode = TreeView1.GetNodeAt(TreeView1.PointToClient(New Point(e.X, e.Y)))
        ' Only group nodes that carry a group type ID take a drop; member nodes and ID-less path
        ' nodes are ignored.
        If mNode Is Nothing OrElse mNode.mType <> 0 OrElse mNode.mID = -1 Then Exit Sub
        ' The dragged text is read as the contact's ID. A -1 from AddGroup leaves the edit flag
        ' and the tree as they were.
        If DrataLioManageInfo.AddGroup(CInt(e.Data.GetData(DataFormats.Text)), mNode.mID) <> -1 Then
            _blnIsEdit = True
            InitTreeView()
        End If
    End Sub
#End Region

#Region "主要工作"
    Private Sub ButInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButInfo.Click, ButPic.Click, ButMes.Click, ButPhone.Click, ButView.Click
        ' Five buttons share this handler and route by their caption, so a caption must match a
        ' Case in But1Click exactly or the click does nothing.
        But1Click(CType(sender, Button).Text)
    End Sub

    Public Sub But1Click(ByVal mButName As String)
        Select Case mButName
            Case "基本信息"
                ShowWork(EnumMainWork.基本信息)
            Case "图像管理"
                ShowWork(EnumMainWork.图像管理)
            Case "短信管理"
                ShowWork(EnumMainWork.短信管理)
            Case "电话本管理"
                ShowWork(EnumMainWork.电话本管理)
            ' 浏览 opens the info panel, refreshes it for the current contact and records the
            ' viewing operation.
            Case "浏览"
                ShowWork(EnumMainWork.基本信息)
                _InformationForm.OnChangeUserCode()
                OwnOption(EnumOpterate.查看信息)
        End Select
    End Sub

    ''' <summary>
    ''' Shows one panel and puts its commands on the toolbar; each button's text is the name its
    ''' panel's ButClick takes.
    ''' </summary>
    Private Sub ShowWork(ByVal mWork As EnumMainWork)
        Dim mButtons() As String
        ' Set first, so that toolbar clicks and card callbacks go to the panel shown from now on.
        _mCurWork = mWork
        _InformationForm.Visible = (mWork = EnumMainWork.基本信息)
        _PictureForm.Visible = (mWork = EnumMainWork.图像管理)
        _PhoneForm.Visible = (mWork = EnumMainWork.电话本管理)
        _MessageForm.Visible = (mWork = EnumMainWork.短信管理)
        Select Case mWork
            Case EnumMainWork.图像管理
                mButtons = New String() {"添加", "编辑", "删除", "保存"}
            Case EnumMainWork.电话本管理
                mButtons = New String() {"添加电话", "编辑电话", "删除电话", "读手机卡", "写手机卡", "发送短信"}
            Case EnumMainWork.短信管理
                mButtons = New String() {"添加短信", "编辑短信", "删除短信", "回复短信", "读手机卡", "写手机卡"}
            Case Else
                mButtons = New String() {"添加", "编辑", "删除", "保存", "浏览"}
        End Select
        ' The toolbar is rebuilt from these names on every switch; each button's text is the
        ' command that the panel receives.
        ToolBar1.Buttons.Clear()
        For Each mName As String In mButtons
            ToolBar1.Buttons.Add(mName)
        Next
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Routes by the panel shown, not by the button. The phone panel's entry point is
        ' ButPhoneClick, while the others use ButClick.
        Select Case _mCurWork
            Case EnumMainWork.图像管理
                _PictureForm.ButClick(e.Button.Text)
            Case EnumMainWork.电话本管理
                _PhoneForm.ButPhoneClick(e.Button.Text)
            Case EnumMainWork.短信管理
                _MessageForm.ButClick(e.Button.Text)
            Case Else
                _InformationForm.ButClick(e.Button.Text)
        End Select
    End Sub
#End Region

#Region "文件"
    Private Sub MenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen.Click, MenuImport.Click, MenuSave.Click, MenuExit.Click
        ' Menu items route by caption, in the same way as the work buttons.
        ButClick(CType(sender, MenuItem).Text)
    End Sub

    Public Sub ButClick(ByVal mButName As String)
        Dim mPassChars As String
        Select Case mButName
            Case "打开", "导入"
                If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
                mPassChars = InputBox("请输入文件密码:", "系统维护")
                ' 打开 replaces the data and remembers the file and the password for later saves. 导入
                ' reads another file in through ReadSerializeDataAdd, keeps the current file name
                ' and marks the data edited. A False from either reader returns before any state
                ' changes.
                If mButName = "打开" Then
                    If Not DrataLioManageInfo.ReadSerializeData(OpenFileDialog1.FileName, mPassChars) Then Exit Sub
                    DrataLioState.curSaveFile = OpenFileDialog1.FileName
                    _mPassChars = mPassChars
                    _blnIsEdit = False
                    ShowTitle()
                Else
                    If Not DrataLioManageInfo.ReadSerializeDataAdd(OpenFileDialog1.FileName, mPassChars) Then Exit Sub
                    _blnIsEdit = True
                End If
                ' After either read, the starting contact is loaded again and every panel rebinds
                ' to the new tables before the tree is redrawn.
                DrataLioManageInfo.GetMangeInfoByid(0)
                _InformationForm.NewDataSet()
                _PictureForm.NewDataSet()
                _PhoneForm.NewDataSet()
                _MessageForm.NewDataSet()
                InitTreeView()
            Case "保存"
                ' Only the first save of a new book asks for a file and a password; later saves
                ' reuse both. Cancelling the file dialog leaves _blnIsEdit set, which
                ' MainForm_Closing checks.
                If DrataLioState.curSaveFile = "" Then
                    If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
                    DrataLioState.curSaveFile = SaveFileDialog1.FileName
                    _mPassChars = InputBox("请设置文件密码:", "系统维护")
                End If
                ' The name and password are kept even if SerializeData returns False, so the next
                ' save reuses them without asking. Only success clears the edit flag and updates
                ' the title.
                If DrataLioManageInfo.SerializeData(DrataLioState.curSaveFile, _mPassChars) Then
                    _blnIsEdit = False
                    ShowTitle()
                End If
            Case "退出"
                ' Goes through MainForm_Closing, so unsaved data still brings up the prompt.
                Me.Close()
        End Select
    End Sub
#End Region

    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' No closes without saving. Only Cancel, or a save that leaves the data edited, keeps the
        ' window open.
        If _blnIsEdit Then
            Select Case MessageBox.Show("数据已修改，是否保存？", "系统维护", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    ButClick("保存")
                    ' A cancelled save leaves the changes unsaved, so the window stays open.
                    If _blnIsEdit Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Case DialogResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        ' StopCard, run when the reader's handle goes, takes any other state for a running card
        ' operation.
        If Not _OperateHeadSet.SystemBuzy Then DrataLioOperate = EnumOpterate.无
    End Sub

    ''' <summary>
    ''' AwakeInline's windows are 15 seconds wide, so it is asked every 10 seconds.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' An empty result means nothing is due; any other text is shown as one reminder box.
        Dim mStr As String = DrataLioManageInfo.AwakeInline()
        If mStr <> "" Then
            MessageBox.Show(mStr, "提醒", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
