' Hosts the message grid and an SMS send panel inside a user control owned by a MainForm. ButClick
' dispatches toolbar commands by their caption text. Card reading and writing are started through
' the owner's _OperateHeadSet, while add, edit, delete and reply work on DrataLioMes, which
' OnChangedGrid keeps in step with the grid's current row. The grid shows
' DrataLioManageInfo.m_TableMsg; a card read clears that binding and FinishedCard restores it. The
' send panel passes trimmed text fields to the native SendSms function and shows the string it
' returns in lblError.
Imports System.Runtime.InteropServices

Public Class MessageForm
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Owner form passed to the constructor; its edit flag, headset operations, list refresh and
    ''' view count are all driven from this control.
    ''' </summary>
    Dim ParentWindow As MainForm

    Public Sub New(ByVal mForm As MainForm)

        ' 此调用是 Windows 窗体设计器所必需的。
        ParentWindow = mForm
        InitializeComponent()

    End Sub

    Public Sub ShowPhoneCount(ByVal mCount As String, ByVal mPhone As String)
        ' With an empty phone only the capacity is shown; otherwise the phone number follows after
        ' a run of padding spaces.
        If mPhone <> "" Then
            Me.Label1.Text = "当前手机卡最大容量：" & mCount & "            当前手机号码为:" & mPhone
        Else
            Me.Label1.Text = "当前手机卡最大容量：" & mCount
        End If

    End Sub

    ''' <summary>
    ''' Matches the exact caption text; an unknown caption skips every case and only refreshes the
    ''' view count at the end.
    ''' </summary>
    Public Sub ButClick(ByVal mButName As String)
        Select Case mButName
            Case "读手机卡"
                ' The edit flag is set and the grid is unbound before the read begins; the grid
                ' stays empty until FinishedCard rebinds it.
                ParentWindow._blnIsEdit = True
                Me.DataGrid1.SetDataBinding(Nothing, "")
                ParentWindow._OperateHeadSet.BeginReadCardMsg()

            Case "添加短信"
                ' Only a new message resets DrataLioMes. Editing keeps the values of the selected
                ' row.
                DrataLioMes.Init()
                Dim MyFrmMes As FrmMes
                MyFrmMes = New FrmMes
                MyFrmMes.Text = "添加短信"
                ' The dialog edits DrataLioMes; AddMsg runs only when it closes with OK, and the
                ' list is refreshed through OwnOption either way.
                If MyFrmMes.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ParentWindow._blnIsEdit = True
                    DrataLioManageInfo.AddMsg()
                End If
                ParentWindow.OwnOption(EnumOpterate.查看短信)

            Case "编辑短信"
                Dim MyFrmMes As FrmMes
                MyFrmMes = New FrmMes
                ' Same flow as adding, but without setting a caption and with EditMes run on OK.
                If MyFrmMes.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ParentWindow._blnIsEdit = True
                    DrataLioManageInfo.EditMes()
                End If
                ParentWindow.OwnOption(EnumOpterate.查看短信)

            Case "删除短信"
                ' Sync DrataLioMes with the current row before deleting, so the prompt and the
                ' delete use that row.
                OnChangedGrid()
                ' mID is -1 when no current row could be read, so nothing is deleted on an empty
                ' grid.
                If DrataLioMes.mID <> -1 Then
                    ' The confirmation prompt appears only when curDelAwake is set; with it off
                    ' the delete goes ahead at once.
                    If Not DrataLioSystemPara.curDelAwake OrElse (DrataLioSystemPara.curDelAwake And MessageBox.Show("是否确定删除短信息 '" & DrataLioMes.mItem & "' ？", "系统维护", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK) Then
                        ParentWindow._blnIsEdit = True
                        DrataLioManageInfo.DelMsgTable()
                        ' Called again after the delete so DrataLioMes follows whichever row
                        ' becomes current.
                        OnChangedGrid()
                        ParentWindow.OwnOption(EnumOpterate.查看短信)
                    End If
                End If

            Case "回复短信"
                OnChangedGrid()
                ' SendMes opens only when the current row has a phone number to reply to.
                If DrataLioMes.mPhone <> "" Then
                    Dim FrmSendMes As SendMes = New SendMes
                    FrmSendMes._mPhone = DrataLioMes.mPhone
                    FrmSendMes.ShowDialog()
                End If

            Case "写手机卡"
                ' Writing leaves the grid binding in place, unlike reading.
                ParentWindow._OperateHeadSet.BeginWriteCardMsg()
        End Select
        ' Runs after every case, so the owner's count always reflects the table's default view
        ' after the command.
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TableMsg.DefaultView.Count)
    End Sub
    Public Sub FinishedCard()
        ' Rebinds the grid that the card read cleared and reports the new row count.
        Me.DataGrid1.SetDataBinding(DrataLioManageInfo.m_TableMsg, "")
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TableMsg.DefaultView.Count)
    End Sub

#Region "Win32 接口"
    ''' <summary>
    ''' These strings are passed as ANSI char*. A plain ByVal String in a Declare is passed by
    ''' reference and copied back, which Mono cannot do for non-ASCII text.
    ''' </summary>
    Private Declare Function SendSms Lib "kkstar_sms.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal cGateWay As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal cUserName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal cPassword As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal cPhone As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal cContent As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal cNickName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal cExtent As String) As String
    ''' <summary>
    ''' Returns the gateway entries as one CR-LF separated string, which XpButton1_Click splits into
    ''' the combo box.
    ''' </summary>
    Private Declare Function GetGatewayList Lib "kkstar_sms.dll" () As String
#End Region

    Private Sub MesInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid style is set up before the saved SMS settings are copied into the send fields.
        InitMsgGrid()
        InitSystemParameter()
    End Sub

    Private Sub InitSystemParameter()
        Me.txtUserName.Text = DrataLioSystemPara.curMesUserName
        Me.txtPassword.Text = DrataLioSystemPara.curMesPassWord
        Me.txtNickName.Text = DrataLioSystemPara.curMesNickName
        Me.cmbGateway.Text = DrataLioSystemPara.curMesGateWay
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim returnCode As String
        ' Only the first 16 characters of the gateway entry, trimmed, are sent as the gateway
        ' name; the last three are read separately as a length limit.
        Dim cGateWay As String = Trim(Microsoft.VisualBasic.Left(Me.cmbGateway.Text, 16))
        Dim cUserName As String = Trim(Me.txtUserName.Text)
        Dim cPassword As String = Trim(Me.txtPassWord.Text)
        Dim cPhone As String = Trim(Me.txtPhone.Text)
        Dim cContent As String = Me.edtSms.Text
        Dim cNickName As String = Trim(Me.txtNickName.Text)
        Dim cExtent As String = ""
        ' Sending needs gateway, user name, phone and content; password and nickname may be empty.
        ' If any required field is empty nothing happens and lblError keeps its text.
        If Len(cGateWay) > 0 And Len(cUserName) > 0 And Len(cPhone) > 0 And Len(cContent) > 0 Then
            ' A gateway entry ending in three digits gives the per-message character limit; an entry
            ' ending in "070" gives 70. Other entries set no limit.
            Dim curCharCount As Integer
            ' With a limit of 70 and 100 characters of content, the user is asked whether to send
            ' it as several messages; any answer but Yes cancels the send.
            If Integer.TryParse(Microsoft.VisualBasic.Right(Me.cmbGateway.Text, 3), curCharCount) AndAlso cContent.Length > curCharCount Then
                If MessageBox.Show("你的内容超过了" & curCharCount & "个汉字,将分多条发送,继续么?", "系统提示", MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            ' cExtent is always passed empty.
            returnCode = SendSms(cGateWay, cUserName, cPassword, cPhone, cContent, cNickName, cExtent)
            Me.lblError.Text = returnCode
        End If
    End Sub

    Private Sub InitMsgGrid()
        Dim SysTextColumn As DataGridTextBoxColumn
        Dim SysBoolColumn As DataGridBoolColumn
        Dim SysTableStyle As DataGridTableStyle = New DataGridTableStyle
        ' The table style below only applies if m_TableMsg's table name matches its MappingName
        ' "Msg".
        Me.DataGrid1.SetDataBinding(DrataLioManageInfo.m_TableMsg, "")
        SysTableStyle.MappingName = "Msg"
        SysTextColumn = New DataGridTextBoxColumn
        With SysTextColumn
            .HeaderText = "ID"
            .MappingName = "colID"
            .Alignment = HorizontalAlignment.Left
            ' Width 0 hides the ID while keeping it as column 0, which OnChangedGrid reads as the
            ' message ID.
            .Width = 0
        End With
        SysTableStyle.GridColumnStyles.Add(SysTextColumn)

        SysTextColumn = New DataGridTextBoxColumn
        With SysTextColumn
            .HeaderText = "发送号码"
            .MappingName = "colPhone"
            .Alignment = HorizontalAlignment.Left
            .Width = 110
        End With
        ' Disabling the cell editor keeps this column from being typed into in the grid.
        SysTextColumn.TextBox.Enabled = False
        SysTableStyle.GridColumnStyles.Add(SysTextColumn)

        SysTextColumn = New DataGridTextBoxColumn
        With SysTextColumn
            .HeaderText = "信息内容"
            .MappingName = "colItem"
            .Alignment = HorizontalAlignment.Left
            .Width = 350
        End With
        SysTextColumn.TextBox.Enabled = False
        SysTableStyle.GridColumnStyles.Add(SysTextColumn)

        SysTextColumn = New DataGridTextBoxColumn
        With SysTextColumn
            .HeaderText = "发送时间"
            .MappingName = "colTime"
            .Alignment = HorizontalAlignment.Left
            ' "D" shows DateTime values in the long date pattern.
            .Format = "D"
            .Width = 110
        End With
        SysTextColumn.TextBox.Enabled = False
        SysTableStyle.GridColumnStyles.Add(SysTextColumn)

        SysBoolColumn = New DataGridBoolColumn
        With SysBoolColumn
            .HeaderText = "写入"
            .MappingName = "colIsWrite"
            .Alignment = HorizontalAlignment.Left
            .Width = 30
        End With
        SysTableStyle.GridColumnStyles.Add(SysBoolColumn)

        ' Clearing first leaves exactly one style on the grid, even if the load runs again.
        Me.DataGrid1.TableStyles.Clear()
        Me.DataGrid1.TableStyles.Add(SysTableStyle)
    End Sub

    Public Sub NewDataSet()
        ' Unbinding and then rebinding makes the grid rebuild from the current m_TableMsg
        ' reference.
        Me.DataGrid1.SetDataBinding(Nothing, "")
        Me.DataGrid1.SetDataBinding(DrataLioManageInfo.m_TableMsg, "")
    End Sub

    Private Sub OnChangedGrid()
        Dim curMesID As Integer
        Try
            ' Reads column 0, the hidden ID, of the current row; any failure, such as no current
            ' row or a cell that cannot convert, gives -1.
            curMesID = CInt(Me.DataGrid1(Me.DataGrid1.CurrentCell.RowNumber, 0))
        Catch ex As Exception
            curMesID = -1
        End Try
        ' GetMesInfo runs only when the ID differs from DrataLioMes.mID, so repeated calls on the
        ' same row do not reload it.
        If curMesID <> DrataLioMes.mID Then
            DrataLioMes.mID = curMesID
            DrataLioManageInfo.GetMesInfo(curMesID)
        End If
    End Sub


    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        OnChangedGrid()
    End Sub

    Private Sub XpButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton1.Click

        Dim curGatewayString As String
        Dim listGateway() As String
        Dim i As Integer

        curGatewayString = GetGatewayList()

        '填充下拉列表
        listGateway = Split(curGatewayString, vbCrLf)
        ' The list is replaced by one item per line, then the saved gateway is put back as the
        ' combo text.
        Me.cmbGateway.Items.Clear()
        For i = 0 To listGateway.Length - 1
            Me.cmbGateway.Items.Add(listGateway(i))
        Next

        Me.cmbGateway.Text = DrataLioSystemPara.curMesGateWay

        ' The saved gateway's last three characters are shown as the per-message limit, only when
        ' it is longer than three characters.
        If DrataLioSystemPara.curMesGateWay IsNot Nothing AndAlso DrataLioSystemPara.curMesGateWay.Length > 3 Then
            Dim curCharCount As String = DrataLioSystemPara.curMesGateWay.Substring(DrataLioSystemPara.curMesGateWay.Length - 3)
            Me.lblError.Text = "单条最大字符数:" & curCharCount
        End If

    End Sub

    Public Sub OnChangeUserCode()
    End Sub

    Public Sub OnUnChangeUserCode()
    End Sub

    Private Sub XpButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton2.Click
        ' Uses the same 16-character gateway name as sending.
        Dim cGateWay As String = Trim(Microsoft.VisualBasic.Left(Me.cmbGateway.Text, 16))
        If cGateWay = "" Then
            MessageBox.Show("请选择网关!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim cRegURL As String

        Select Case cGateWay
            Case "139130.net" : cRegURL = "http://sms.139130.net/"
            Case "263.net" : cRegURL = "http://www.263.net/"
            Case "139000.com" : cRegURL = "http://www.139000.com"
            Case "smschina-fee" : cRegURL = "http://www.smschina.com/"
            Case "smschina-point" : cRegURL = "http://www.smschina.com/"
            Case "mfun86-point" : cRegURL = "http://www.mfun86.com/"
            Case "mfun86-fee" : cRegURL = "http://www.mfun86.com/"
            Case "sohu.com" : cRegURL = "http://www.sohu.com/"
            Case "sz1860.com" : cRegURL = "http://www.sz1860.com/"
            Case "onest.net" : cRegURL = "http://sms.onest.net/"
            Case "sina.com" : cRegURL = ""
            Case "zju.edu" : cRegURL = ""
            Case Else : cRegURL = "http://" & cGateWay
        End Select

        ' Any failure to launch the address is swallowed.
        Try
            System.Diagnostics.Process.Start(cRegURL)
        Catch exp As Exception
        End Try

    End Sub

    Private Sub cmbGateway_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGateway.SelectedIndexChanged
        Dim tmpGateway As String = Me.cmbGateway.Text
        If tmpGateway = "" Then Exit Sub
        ' The same three-character suffix as the send check.
        Dim curCharCount As String = Microsoft.VisualBasic.Right(tmpGateway, 3)
        ' Unlike the send check, the suffix is shown here even when it is not a number.
        Me.lblError.Text = "单条最大字符数:" & curCharCount
    End Sub

    Private Sub XpButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton3.Click
        Try
            ' Opens a fixed web page; any failure to start it is swallowed.
            System.Diagnostics.Process.Start("http://www.smsclub.example/aspsmsweb/more_sms.asp?classid=11")
        Catch exp As Exception
        End Try
    End Sub

    Private Sub XpButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton4.Click
        Dim tmpFrm As New FindMangeID
        tmpFrm.ShowDialog()
        ' The phone number is read from DrataLioFormInfo once the dialog closes, whatever the
        ' dialog result.
        Me.txtPhone.Text = DrataLioFormInfo.mWriteCardPhone
    End Sub

    Private Sub DataGrid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.DoubleClick
        ' A double-click runs the same edit flow as the 编辑短信 command.
        ButClick("编辑短信")
    End Sub

    Private Sub edtSms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtSms.TextChanged

    End Sub
End Class
