' Shows and edits one contact record held in the shared DrataLioFormInfo, copying its fields into
' the controls with ReadToForm and back with WriteToData. The four selectable slots reach record
' fields through DrataLioRelations via GetMangeInfoTxt and SetMangeInfoTxt, and the relation menus
' change that mapping only after saving the slots' current text. ButClick runs add, edit, delete,
' save and browse against the DrataLioManageInfo data layer and reports the new mode to the owning
' MainForm. FormEnable switches between viewing and editing, and the province and city combo boxes
' fill from DrataLioCityInfo and supply the post code.
Imports System.IO
''' <summary>
''' Panel for one contact record. It reads from and writes to the shared DrataLioFormInfo record;
''' DrataLioRelations(0..3) decides which field each of the four selectable slots shows.
''' </summary>
Public Class InformationForm

    ''' <summary>
    ''' Owning main window, assigned before InitializeComponent; ButClick and the navigation buttons
    ''' use it to switch modes and to refresh the tree and the record count.
    ''' </summary>
    Dim ParentWindow As MainForm
    ''' <summary>
    ''' Slots 0 and 1 of DrataLioRelations are the phone slots, and slots 2 and 3 are the
    ''' other-contact slots. SetOther1_Click depends on this split.
    ''' </summary>
    Private Const conPhones As Integer = 2
    ''' <summary>
    ''' Number of other-contact slots, so SetOther1_Click walks DrataLioRelations indexes conPhones
    ''' to conPhones + conOtherAddrs - 1, which is 2 to 3.
    ''' </summary>
    Private Const conOtherAddrs As Integer = 2

    Public Sub New(ByVal mForm As MainForm)
        MyBase.New()

        'Windows 窗体设计器所必需的
        ParentWindow = mForm
        InitializeComponent()

    End Sub

    Private Sub Information_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mAdBarNo, i As Integer
        If DrataLioState.curLinkInternet Then
            ' Rnd() lies in [0, 1), so 10 * Rnd() + 1 lies in [1, 11) and Int gives 1 to 10; for
            ' example, Rnd() = 0.37 gives 4.7 and then 4.
            mAdBarNo = Int((10 * Rnd()) + 1)
            AxShockwaveFlash1.Movie = "http://www.adserver.example/flash/adbar" & mAdBarNo.ToString() & ".swf"
        Else
            ' Offline, the movie is replaced only when the local file exists; otherwise Movie
            ' keeps its designer value and Play still runs.
            If File.Exists(DrataLioState.sysPath & "\adbar1.swf") Then _
            AxShockwaveFlash1.Movie = DrataLioState.sysPath & "\adbar1.swf"
        End If
        AxShockwaveFlash1.Play()
        '地区
        For i = 0 To DrataLioCityInfo.DrataLioProvince.Count - 1
            ' Combo index i matches DrataLioProvince(i), and ComProvince_SelectedIndexChanged
            ' relies on that to look up DrataLioCity at the same index.
            ComProvince.Items.Add(DrataLioCityInfo.DrataLioProvince(i))
        Next
        ' The form opens showing the current record in view mode.
        ReadToForm()
        FormEnable(False)

    End Sub

#Region "块状形态路线"
#Region "基本函数"
#Region "数据写入"
    ''' <summary>
    ''' Province and city go into both the combo box and the text box because FormEnable brings only
    ''' one of each pair to the front. The slot texts depend on the current DrataLioRelations.
    ''' mImportance must lie within TrackBar1's Minimum and Maximum, or setting Value throws.
    ''' </summary>
    Public Sub ReadToForm()
        TxtWritePhone.Text = DrataLioFormInfo.mWriteCardPhone
        TxTName.Text = DrataLioFormInfo.mName
        TxtCoAddr.Text = DrataLioFormInfo.mCoAddr
        TxtCompany.Text = DrataLioFormInfo.mCompany

        ComProvince.Text = DrataLioFormInfo.mProvince
        TxtProvince.Text = DrataLioFormInfo.mProvince
        ComCity.Text = DrataLioFormInfo.mCity
        TxtCity.Text = DrataLioFormInfo.mCity
        TxtPostCode.Text = DrataLioFormInfo.mPostCode
        TxtTitle.Text = DrataLioFormInfo.mTitle
        TxtPhone1.Text = GetMangeInfoTxt(0)
        TxtPhone2.Text = GetMangeInfoTxt(1)

        TxtOther1.Text = GetMangeInfoTxt(2)
        TxtOther2.Text = GetMangeInfoTxt(3)

        TxtRemarks.Text = DrataLioFormInfo.mRemark

        TrackBar1.Value = DrataLioFormInfo.mImportance

    End Sub

    ''' <summary>
    ''' Every value is trimmed, and province and city are taken from the combo boxes, not the text
    ''' boxes. Slot text is stored under whatever field each slot maps to now, so this must run
    ''' before DrataLioRelations changes; both menu handlers call it first for that reason.
    ''' </summary>
    Private Sub WriteToData()
        DrataLioFormInfo.mWriteCardPhone = Trim(TxtWritePhone.Text)
        DrataLioFormInfo.mName = Trim(TxTName.Text)
        DrataLioFormInfo.mCoAddr = Trim(TxtCoAddr.Text)

        DrataLioFormInfo.mProvince = Trim(ComProvince.Text)
        DrataLioFormInfo.mCity = Trim(ComCity.Text)
        DrataLioFormInfo.mPostCode = Trim(TxtPostCode.Text)

        DrataLioFormInfo.mCompany = Trim(TxtCompany.Text)
        DrataLioFormInfo.mTitle = Trim(TxtTitle.Text)

        SetMangeInfoTxt(0, Trim(TxtPhone1.Text))
        SetMangeInfoTxt(1, Trim(TxtPhone2.Text))

        SetMangeInfoTxt(2, Trim(TxtOther1.Text))
        SetMangeInfoTxt(3, Trim(TxtOther2.Text))

        DrataLioFormInfo.mRemark = Trim(TxtRemarks.Text)

        DrataLioFormInfo.mImportance = TrackBar1.Value

    End Sub

    ''' <summary>
    ''' Only refreshes the controls from the record and leaves the enabled state unchanged.
    ''' </summary>
    Public Sub NewDataSet()
        ReadToForm()
    End Sub
#End Region

    ''' <summary>
    ''' Num is a slot index, 0 to 3, into DrataLioRelations. A relation with no case here yields an
    ''' empty string, so the slot shows blank.
    ''' </summary>
    Private Function GetMangeInfoTxt(ByVal Num As Integer) As String
        Select Case DrataLioRelations(Num)
            Case EnumRelation.住宅电话
                Return DrataLioFormInfo.mHomePhone
            Case EnumRelation.公司电话主
                Return DrataLioFormInfo.mCoPhoneMain
            Case EnumRelation.公司电话
                Return DrataLioFormInfo.mCoPhone
            Case EnumRelation.移动电话
                Return DrataLioFormInfo.mMobilePhone
            Case EnumRelation.移动电话主
                Return DrataLioFormInfo.mMobilePhoneMain
            Case EnumRelation.传真
                Return DrataLioFormInfo.mFax
            Case EnumRelation.MSN
                Return DrataLioFormInfo.mMsn
            Case EnumRelation.QQ号
                Return DrataLioFormInfo.mQQCode
            Case EnumRelation.个人主页
                Return DrataLioFormInfo.mWWW
            Case EnumRelation.公司主页
                Return DrataLioFormInfo.mCoWWW
            Case EnumRelation.电子邮件
                Return DrataLioFormInfo.mEmail
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Mirror of GetMangeInfoTxt. A relation with no case here drops mTxt without storing it.
    ''' </summary>
    Private Sub SetMangeInfoTxt(ByVal Num As Integer, ByVal mTxt As String)
        Select Case DrataLioRelations(Num)
            Case EnumRelation.住宅电话
                DrataLioFormInfo.mHomePhone = mTxt
            Case EnumRelation.公司电话主
                DrataLioFormInfo.mCoPhoneMain = mTxt
            Case EnumRelation.公司电话
                DrataLioFormInfo.mCoPhone = mTxt
            Case EnumRelation.移动电话主
                DrataLioFormInfo.mMobilePhoneMain = mTxt
            Case EnumRelation.移动电话
                DrataLioFormInfo.mMobilePhone = mTxt
            Case EnumRelation.传真
                DrataLioFormInfo.mFax = mTxt
            Case EnumRelation.MSN
                DrataLioFormInfo.mMsn = mTxt
            Case EnumRelation.QQ号
                DrataLioFormInfo.mQQCode = mTxt
            Case EnumRelation.个人主页
                DrataLioFormInfo.mWWW = mTxt
            Case EnumRelation.公司主页
                DrataLioFormInfo.mCoWWW = mTxt
            Case EnumRelation.电子邮件
                DrataLioFormInfo.mEmail = mTxt
        End Select
    End Sub
#End Region

#Region "辅助函数"
    ''' <summary>
    ''' Acts only when TxTName's state differs from SetEnable, so repeated calls with the same value
    ''' do nothing. TxTName stands in for the whole group, which is why ButClick's edit path first
    ''' calls FormEnable(False) through OnChangeUserCode and then FormEnable(True).
    ''' </summary>
    Public Sub FormEnable(ByVal SetEnable As Boolean)
        Dim ctl As Control
        If TxTName.Enabled <> SetEnable Then
            TxTName.Enabled = SetEnable
            TxtCompany.Enabled = SetEnable
            TxtCoAddr.Enabled = SetEnable
            TrackBar1.Enabled = SetEnable
            For Each ctl In GroupBox2.Controls
                ctl.Enabled = SetEnable
            Next
            ' The combo box and text box of each pair overlap: the combo boxes are in front for
            ' editing and the text boxes for viewing.
            If SetEnable Then
                ComProvince.BringToFront()
                ComCity.BringToFront()
            Else
                TxtProvince.BringToFront()
                TxtCity.BringToFront()
            End If
            ' Set after the GroupBox2 loop in both modes, so these controls stay usable while
            ' viewing even if the loop disabled them.
            AxShockwaveFlash1.Enabled = True
            Panel4.Enabled = True
            ButCall1.Enabled = True
            ButCall2.Enabled = True
        End If
    End Sub

#End Region

#Region "用户触发函数"
#Region "调出相关信息操作"
    ''' <summary>
    ''' Shared by both phone buttons. Each opening first re-enables every item and then disables the
    ''' relations held by either phone slot.
    ''' </summary>
    Private Sub SetPhone1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetPhone1.Click, SetPhone2.Click
        Dim but As Button
        Dim menuItemObj As MenuItem
        Dim vPos As Point
        Dim i As Integer
        '选择按钮可能扩展到的属性
        but = CType(sender, Button)
        '设定目前所有的选择为可选择的
        For Each menuItemObj In mnuPhoneRelation.MenuItems
            menuItemObj.Enabled = True
        Next
        '将已经选择的机能移除
        For i = 0 To conPhones - 1
            ' Disables every relation already used by a phone slot, so one field cannot appear in
            ' both slots. The menu lists the relations in enum order, from 移动电话主.
            mnuPhoneRelation.MenuItems(DrataLioRelations(i) - EnumRelation.移动电话主).Enabled = False
        Next i
        '设定要显示的位置
        ' Opens the menu at the button's lower-right corner.
        vPos.X = but.Width
        vPos.Y = but.Height
        mnuPhoneRelation.Show(but, vPos)
    End Sub

    ''' <summary>
    ''' WriteToData runs first so both slots' text is saved under the old mapping before the slot is
    ''' remapped. For example, slot 0 shows 住宅电话 as "123"; choosing 传真号码 stores "123" in mHomePhone,
    ''' then shows mFax. The target slot is read from ActiveControl, which is the phone button that
    ''' opened the menu.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click, MenuItem3.Click, MenuItem4.Click, MenuItem5.Click, MenuItem6.Click
        WriteToData()
        Dim but As Button
        Dim mItem As MenuItem
        Dim mRelation As EnumRelation
        Dim mTxt, mName As String
        '选择按钮可能扩展到的属性
        mItem = CType(sender, MenuItem)
        ' The caption keeps the menu text as written, while the match below uses its trimmed form.
        mName = mItem.Text

        Select Case Trim(mItem.Text)
            Case "移动电话(主)"
                mRelation = EnumRelation.移动电话主
                mTxt = DrataLioFormInfo.mMobilePhoneMain
            Case "公司电话(主)"
                mRelation = EnumRelation.公司电话主
                mTxt = DrataLioFormInfo.mCoPhoneMain
            Case "公司电话"
                mRelation = EnumRelation.公司电话
                mTxt = DrataLioFormInfo.mCoPhone
            Case "移动电话"
                mRelation = EnumRelation.移动电话
                mTxt = DrataLioFormInfo.mMobilePhone
            Case "住宅电话"
                mRelation = EnumRelation.住宅电话
                mTxt = DrataLioFormInfo.mHomePhone
            Case "传真号码"
                mRelation = EnumRelation.传真
                mTxt = DrataLioFormInfo.mFax
        End Select
        '设定
        If TypeOf Me.ActiveControl Is Button Then
            '修改字段
            but = CType(Me.ActiveControl, Button)
            but.Text = mName
            Select Case but.Name
                Case "SetPhone1"
                    DrataLioRelations(0) = mRelation
                    TxtPhone1.Text = mTxt
                Case "SetPhone2"
                    DrataLioRelations(1) = mRelation
                    TxtPhone2.Text = mTxt
            End Select
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shared by both other-contact buttons and built like SetPhone1_Click, working over slots 2
    ''' and 3.
    ''' </summary>
    Private Sub SetOther1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetOther1.Click, SetOther2.Click
        Dim but As Button
        Dim menuItemObj As MenuItem
        Dim vPos As Point
        Dim i As Integer
        '选择按钮可能扩展到的属性
        but = CType(sender, Button)

        '设定目前所有的选择为可选择的
        For Each menuItemObj In mnuOtherRelation.MenuItems
            menuItemObj.Enabled = True
        Next
        '将已经选择的机能移除
        For i = conPhones To conPhones + conOtherAddrs - 1
            ' Same rule as the phone menu; this one starts at 电子邮件.
            mnuOtherRelation.MenuItems(DrataLioRelations(i) - EnumRelation.电子邮件).Enabled = False
        Next i

        '设定要显示的位置
        vPos.X = but.Width
        vPos.Y = but.Height
        mnuOtherRelation.Show(but, vPos)
    End Sub

    ''' <summary>
    ''' Works like MenuItem1_Click for slots 2 and 3. mNum is the call button's ImageIndex, which
    ''' ButCall1_Click uses to pick an action: 0 opens a web page, 1 an email, 2 QQ, and -1 hides
    ''' the button. For example, choosing 公司主页 on SetOther2 sets DrataLioRelations(3), shows mCoWWW
    ''' and makes ButCall2 a page opener.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click, MenuItem7.Click, MenuItem9.Click, MenuItem10.Click, MenuItem11.Click
        WriteToData()
        Dim but As Button
        Dim mItem As MenuItem
        Dim mRelation As EnumRelation
        Dim mName, mTxt As String
        Dim mNum As Integer
        '选择按钮可能扩展到的属性
        mItem = CType(sender, MenuItem)
        mName = mItem.Text
        Select Case Trim(mItem.Text)
            Case "MSN"
                mRelation = EnumRelation.MSN
                mTxt = DrataLioFormInfo.mMsn
                mNum = -1
            Case "QQ号"
                mRelation = EnumRelation.QQ号
                mTxt = DrataLioFormInfo.mQQCode
                mNum = 2
            Case "个人主页"
                mRelation = EnumRelation.个人主页
                mTxt = DrataLioFormInfo.mWWW
                mNum = 0
            Case "公司主页"
                mRelation = EnumRelation.公司主页
                mTxt = DrataLioFormInfo.mCoWWW
                mNum = 0
            Case "电子邮件"
                mRelation = EnumRelation.电子邮件
                mTxt = DrataLioFormInfo.mEmail
                mNum = 1
        End Select
        '设定
        If TypeOf Me.ActiveControl Is Button Then
            '修改字段
            but = CType(Me.ActiveControl, Button)
            but.Text = mName
            Select Case but.Name
                Case "SetOther1"
                    DrataLioRelations(2) = mRelation
                    TxtOther1.Text = mTxt
                    If mNum <> -1 Then
                        ButCall1.ImageIndex = mNum
                        ButCall1.Visible = True
                    Else
                        ButCall1.Visible = False
                    End If
                Case "SetOther2"
                    DrataLioRelations(3) = mRelation
                    TxtOther2.Text = mTxt
                    If mNum <> -1 Then
                        ButCall2.ImageIndex = mNum
                        ButCall2.Visible = True
                    Else
                        ButCall2.Visible = False
                    End If
            End Select
        End If
    End Sub
#End Region

#Region "事件函数"
    ''' <summary>
    ''' The city list is cleared on every change. Each city entry is an ArrayList holding the name
    ''' at 0 and the post code at 1. TxtProvince is copied only when a list item is selected, so
    ''' typed text that matches no item is not mirrored.
    ''' </summary>
    Private Sub ComProvince_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComProvince.SelectedIndexChanged
        Dim i, mProvincePos As Integer
        Dim mCityEntry As ArrayList
        Dim mCitys As ArrayList
        mProvincePos = ComProvince.SelectedIndex
        ComCity.Items.Clear()
        If mProvincePos <> -1 Then
            mCitys = DrataLioCityInfo.DrataLioCity(mProvincePos)
            For i = 0 To mCitys.Count - 1
                mCityEntry = mCitys.Item(i)
                ComCity.Items.Add(mCityEntry(0))
            Next
            TxtProvince.Text = ComProvince.Text
        End If

    End Sub

    ''' <summary>
    ''' ComCity's items come from the same DrataLioCity list for the selected province, so mCityPos
    ''' indexes straight into it and the post code is taken from entry index 1.
    ''' </summary>
    Private Sub ComCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComCity.SelectedIndexChanged
        Dim mProvincePos As Integer
        Dim mCityPos As Integer
        Dim mCityEntry As ArrayList
        Dim mCitys As ArrayList

        mProvincePos = ComProvince.SelectedIndex
        mCityPos = ComCity.SelectedIndex
        ' -1 means no city is chosen; the post code then stays.
        If mCityPos = -1 Then Exit Sub
        mCitys = DrataLioCityInfo.DrataLioCity(mProvincePos)
        mCityEntry = mCitys.Item(mCityPos)
        TxtCity.Text = ComCity.Text
        TxtPostCode.Text = mCityEntry(1)
    End Sub

#End Region

#Region "打开拨号器事件"
    ''' <summary>
    ''' The text comes from the slot beside the clicked button, and the action from the ImageIndex
    ''' set in MenuItem7_Click. Failures to start a page or an email are caught and ignored.
    ''' </summary>
    Private Sub ButCall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCall1.Click, ButCall2.Click
        Dim but As Button
        Dim Txt As String = ""
        '选择按钮可能扩展到的属性
        but = CType(sender, Button)
        If but Is ButCall1 Then Txt = TxtOther1.Text
        If but Is ButCall2 Then Txt = TxtOther2.Text
        Select Case but.ImageIndex
            Case 0
                '主页
                Try
                    System.Diagnostics.Process.Start(Txt)
                Catch ex As Exception
                End Try
            Case 1 'Email
                Try
                    System.Diagnostics.Process.Start("mailto: " & Txt)
                Catch ex As Exception
                End Try
            Case 2 'QQ
                ' The QQ case ignores the slot text and only launches the program. QQPath is
                ' joined straight to the file name, so it must end with a path separator.
                If File.Exists(DrataLioState.QQPath & "QQ.exe") Then
                    System.Diagnostics.Process.Start(DrataLioState.QQPath & "QQ.exe")
                End If
        End Select

    End Sub

    Private Sub Panel4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel4.MouseDown
        ' mID -1 means no stored record, so there is nothing to drag. Otherwise the id is dragged
        ' as text with the Copy effect.
        If DrataLioFormInfo.mID <> -1 Then Panel4.DoDragDrop(DrataLioFormInfo.mID.ToString, DragDropEffects.Copy)
    End Sub


#End Region

#Region "函数调用接口"
    '按钮函数
    Public Sub ButClick(ByVal mButName As String)
        ' 添加 resets the record with Init, shows it blank and enabled, clears the shared group ids
        ' and puts the main window in add mode.
        Select Case mButName
            Case "添加"
                DrataLioFormInfo.Init()
                ReadToForm()

                FormEnable(True)
                ParentWindow._blnIsEdit = True
                ' A new record starts with no groups. FrmGroup._mGroupIDArray is shared with the
                ' group dialog and with save.
                FrmGroup._mGroupIDArray.Clear()

                ParentWindow.OwnOption(EnumOpterate.添加信息)
            Case "编辑"
                '设定编辑操作
                OnChangeUserCode()
                FormEnable(True)
                ParentWindow._blnIsEdit = True
                DrataLioManageInfo.GetGroupID(FrmGroup._mGroupIDArray, DrataLioFormInfo.mID)
                ParentWindow.OwnOption(EnumOpterate.编辑信息)
            Case "删除"
                If DrataLioFormInfo.mID <> -1 Then
                    ' With OrElse, confirmation is asked only when curDelAwake is True; when it is
                    ' False, deletion goes ahead at once.
                    If (DrataLioSystemPara.curDelAwake = False) OrElse (DrataLioSystemPara.curDelAwake = True And MessageBox.Show("是否确定删除名片信息 '" + DrataLioFormInfo.mName + "' ？", "系统维护", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK) Then
                        DrataLioManageInfo.DelMangeInfoTable()
                        ' Redisplays whatever record DrataLioFormInfo holds after
                        ' DelMangeInfoTable, in view mode.
                        ReadToForm()
                        FormEnable(False)
                        ParentWindow.InitTreeView()
                        ParentWindow._blnIsEdit = True
                        ParentWindow.OwnOption(EnumOpterate.查看信息)
                    End If
                End If
            Case "保存"
                ' The controls are copied into the record before the insert or update, and
                ' AddGroup then stores the shared group ids under mID after that call has run.
                WriteToData()
                ' DrataLioOperate chooses between insert and update. Any other value saves only the
                ' groups.
                Select Case DrataLioOperate
                    Case EnumOpterate.编辑信息
                        DrataLioManageInfo.EditMangeInfoTable()
                    Case EnumOpterate.添加信息
                        DrataLioManageInfo.AddMangeInfoTable()
                End Select
                DrataLioManageInfo.AddGroup(DrataLioFormInfo.mID, FrmGroup._mGroupIDArray)
                FormEnable(False)
                ParentWindow.OwnOption(EnumOpterate.查看信息)
                ParentWindow.InitTreeView()
                ParentWindow.ButClick("保存")
            Case "浏览"
                ' Browsing is passed to the main window unchanged.
                ParentWindow.But1Click("浏览")
        End Select
        '改变视图条数
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TableMangeInfo.Rows.Count)
    End Sub


    ''' <summary>
    ''' Reloads the record by its current mID, which drops any unsaved edits shown in the controls,
    ''' and returns to view mode.
    ''' </summary>
    Public Sub OnChangeUserCode()
        DrataLioManageInfo.GetMangeInfo(DrataLioFormInfo.mID)
        ReadToForm()
        FormEnable(False)
    End Sub

#End Region

#Region "控制按钮"
    ''' <summary>
    ''' The caption picks the direction code 0 to 3 for GetMangeInfoByid, so the captions must stay
    ''' "&lt;&lt;", "&lt;", "&gt;" and "&gt;&gt;"; any other caption just redisplays the current
    ''' record. WriteToData is not called, so edits in the controls are not carried over.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click
        Dim mButton As Button
        mButton = CType(sender, Button)
        Select Case mButton.Text
            Case "<<"
                DrataLioManageInfo.GetMangeInfoByid(0)
            Case "<"
                DrataLioManageInfo.GetMangeInfoByid(1)
            Case ">"
                DrataLioManageInfo.GetMangeInfoByid(2)
            Case ">>"
                DrataLioManageInfo.GetMangeInfoByid(3)
        End Select
        ReadToForm()
        FormEnable(False)
        ParentWindow.OwnOption(EnumOpterate.查看信息)
    End Sub
#End Region
#End Region

#Region " 组管理区 "
    ''' <summary>
    ''' Opens the group dialog modally with the name as typed, not as saved. Its choices stay in
    ''' FrmGroup._mGroupIDArray until save passes them to AddGroup.
    ''' </summary>
    Private Sub ButGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButGroup.Click

        Dim groupForm As FrmGroup
        groupForm = New FrmGroup()
        groupForm._mName = TxTName.Text
        groupForm.ShowDialog()
        groupForm.Dispose()
    End Sub

#End Region

End Class
