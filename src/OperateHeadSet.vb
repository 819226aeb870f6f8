' Wraps a native SIM card reader library in a WinForms control so that MainForm can read and write
' the card's phone book and short messages. InitHeadSetCard must succeed first. After that, each
' Begin method that passes its SystemBuzy and handle checks aborts any live worker and starts one
' of four worker routines on _CardThread. A worker connects through the shared _mCtx, reads the
' card's own number, selects the phone book or SMS file, loops over its record slots and
' disconnects. Workers never touch the form directly: they post progress, state, counts and
' completion through BeginInvoke to four delegates that forward to MainForm. StopCard aborts a
' running worker and disconnects, and destroying the handle also finalizes the library.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class OperateHeadSet
    Inherits Control
    ''' <summary>
    ''' Every UI update ends here, because the delegates built in the constructor only forward to
    ''' this form's methods.
    ''' </summary>
    Private ParentWindow As MainForm
    ''' <summary>
    ''' Binds each delegate to its private forwarder once, so every worker posts through the same
    ''' instances.
    ''' </summary>
    Public Sub New(ByVal mFrm As MainForm)
        ParentWindow = mFrm
        _SetStatusBarProgress = New SetStatusBarDelegate(AddressOf SetStatusBar)
        _ControlShowSysState = New ControlShowSysStateDelegate(AddressOf ControlShowSysState)
        _FinishedCard = New FinishedCardDelegate(AddressOf FinishedCard)
        _ShowCardCountAndNum = New ShowCardCountAndNumDelegate(AddressOf ShowCardCountAndNum)
    End Sub

    ''' <summary>
    ''' Stops any running card thread and disconnects before the native library is finalized. Both
    ''' happen before the base call, while the handle can still accept the FinishedCard post from
    ''' StopCard. A handle recreation skips both, so the library stays initialized.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
        'Window Handle被销毁时调用
        If Not Me.RecreatingHandle Then
            StopCard()
            FinalHeadSetCard()
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after a worker posts it. The record count reaches MainForm as text,
    ''' and if file selection failed it is the zero left in a fresh FT_FILE_CTX.
    ''' </summary>
    Private Sub ShowCardCountAndNum(ByVal mCount As Integer, ByVal mPhoneNum As String)
        ParentWindow.OnShowPhoneCount(mCount.ToString, mPhoneNum)
    End Sub

    ''' <summary>
    ''' Receives a percentage from the worker loops, from 0 up to (n-1)*100/n rounded, for n slots.
    ''' </summary>
    Private Sub SetStatusBar(ByVal value As Integer)
        ParentWindow.SetStatusBarProgress(value)
    End Sub

    ''' <summary>
    ''' Posted by a worker when it finishes or gives up after a caught failure, and also by
    ''' StopCard.
    ''' </summary>
    Private Sub FinishedCard()
        ParentWindow.OnFinishedCard()
    End Sub

    ''' <summary>
    ''' Apart from StopCard, this is the only place in this file that sets DrataLioOperate. The
    ''' workers post it, so the state changes only when the UI thread handles that message.
    ''' </summary>
    Private Sub ControlShowSysState(ByVal value As EnumOpterate)
        DrataLioOperate = value
        ParentWindow.ShowSysState(value)
    End Sub


#Region " 定 义 频 道 "
    '
    '   DRATALIO SIM CARD, 频道： carte_sim.h
    '   DRATALIO SIM CARD, 文件目录
    '
#Region " 结 构 定 义 "


    ''' <summary>
    ''' The signatures match the private forwarders, so Control.BeginInvoke can marshal each call
    ''' with its arguments packed in an Object array.
    ''' </summary>
    Public Delegate Sub FinishedCardDelegate()
    Public Delegate Sub ControlShowSysStateDelegate(ByVal mValue As EnumOpterate)
    Public Delegate Sub SetStatusBarDelegate(ByVal mValue As Integer)
    Public Delegate Sub ShowCardCountAndNumDelegate(ByVal mCount As Integer, ByVal mPhone As String)
    ''' <summary>
    ''' Assigned once in the constructor and only read after that, from worker threads and from
    ''' StopCard.
    ''' </summary>
    Private _FinishedCard As FinishedCardDelegate
    Private _ControlShowSysState As ControlShowSysStateDelegate
    Private _SetStatusBarProgress As SetStatusBarDelegate
    Private _ShowCardCountAndNum As ShowCardCountAndNumDelegate
    ''' <summary>
    '   SIM传输通道结构定义
    ''' </summary>
    Public Structure FT_SIM_CTX
        ''' <summary>
        ''' Set to Marshal.SizeOf before every connect. With the 64-byte reserved block, the
        ''' marshaled size is 68 bytes.
        ''' </summary>
        Public dwSize As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=FT_SIM_CTX_RFU_SIZE)> Public RFU() As Byte
    End Structure
    ''' <summary>
    '   SIM的PIN码信息结构定义
    ''' </summary>
    Public Structure FT_SIM_PIN_CTX
        ''' <summary>
        ''' Dim fields in a Structure are Public, so these are as visible as the fields declared
        ''' Public elsewhere.
        ''' </summary>
        Dim dwSize As Integer
        Dim bPinl As Integer
        Dim nPin1Count As Integer
        Dim nPuk1Count As Integer
        Dim nPin2Count As Integer
        Dim nPuk2Count As Integer
    End Structure
    ''' <summary>
    '   文件上下文结构定义
    ''' </summary>
    Public Structure FT_FILE_CTX
        ''' <summary>
        ''' Workers set this to Marshal.SizeOf, which is 76 bytes: three Integers plus the 64-byte
        ''' reserved block.
        ''' </summary>
        Dim dwSize As Integer                                   ''//结构的大小
        ''' <summary>
        ''' Filled by the select call and used as the slot count by every read and write loop. It is
        ''' 0 in a fresh context, and that 0 is what ShowCardCountAndNum receives when selection
        ''' fails.
        ''' </summary>
        Dim nRecCount As Integer                                ''//文件的记录数
        Dim nRecSize As Integer                                 ''//文件的记录大小
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=FT_FILE_CTX_RFU_SIZE)> Public RFU() As Byte
    End Structure
    ''' <summary>
    '   通知数据结构定义
    ''' </summary>
    Public Structure FT_NOTIFY_DATA
        Dim nRecIndex As Integer        '' 记录序号
        Dim nRecCount As Integer        '' 记录总数
    End Structure
    ''' <summary>
    '   电话本项目的结构定义
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure FT_ADN_ITEMW
        ''' <summary>
        ''' Marshal.SizeOf gives 1616 bytes. ByValTStr SizeConst counts characters, so under
        ''' CharSet.Unicode the name takes 512 bytes and the number 1024.
        ''' </summary>
        Public dwSize As Integer                                            ''//结构的大小
        Public Index As Integer                                             ''//电话记录序号(0..nRecCount-1)
        ''' <summary>
        ''' ByValTStr copies into a fixed buffer, so a longer string is cut short when marshaled.
        ''' The read loop skips items whose name and number both come back empty.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=FT_ADN_NAME_SIZE)> Public Name As String                   ''//电话名称
        Public NameLen As Integer                                           ''//电话名称的长度(as neeeded)
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=FT_ADN_NUM_SIZE)> Public Num As String                  ''//电话号码
        Public NumLen As Integer                                            ''//电话号码的长度(as neeeded)		
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=FT_ADN_ITEM_RFU_SIZE)> Dim RFU() As Byte    ''//保留
    End Structure
    ''' <summary>
    '   短消息项目的结构定义
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure FT_SMS_ITEMW
        Public dwSize As Integer                                    ''//结构的大小
        ''' <summary>
        ''' The loops set this to the slot number before each call. One ItemW is reused, so any
        ''' field a loop does not set keeps the previous slot's value.
        ''' </summary>
        Public Index As Integer                                     ''//短消息序号(0..nRecCount-1)
        ''' <summary>
        ''' On read it is passed to AddMsg unchanged, and on write it is taken from colType. The
        ''' FT_SMS_TYPE constants below list its values.
        ''' </summary>
        Public Type As Integer                                      ''//短消息类型 (FT_SMS_TYPE_XXXX)
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=FT_SMS_NUM_SIZE)> Public Num As String           ''//短消息的电话号码
        Public NumLen As Integer                                    ''//短消息的电话号码长度
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=FT_SMS_MSG_SIZE)> Public Msg As String           ''//短消息的内容
        Public MsgLen As Integer                                    ''//消息的内容长度
        ''' <summary>
        ''' Converted to a DateTime on read, which throws for an out-of-range value such as month 0.
        ''' Writers fill it field by field from colTime.
        ''' </summary>
        Public SaveTime As SYSTEMTIME                               ''//短消息的发送/接收时间
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=FT_SMS_ITEM_RFU_SIZE)> Dim RFU() As Byte     ''//保留
    End Structure
    ''' <summary>
    '   呼叫信息项目的结构定义
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure FT_CC_ITEMW
        Public dwSize As UInteger                                       ''//结构的大小
        Public Index As Integer                                         ''//呼叫信息记录序号(0..nRecCount-1)
        Public dwMask As Integer                                        ''//掩码说明性项目FT_CC_MASK_NAMENUM, FT_CC_MASK_INDEX等 
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=FT_CC_NAME_SIZE)> Public Name As String        ''//呼叫名称
        Public NameLen As Integer                                       ''//呼叫名称长度
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=FT_CC_NUM_SIZE)> Public Num As String        ''//呼叫号码
        Public NumLen As Integer                                        ''//号码长度
        Public GroupID As Integer                                       ''//组ID
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=FT_CC_ITEM_RFU_SIZE)> Dim RFU() As Byte                         ''//保留
    End Structure
#End Region
#Region " 常 量 定 义 "
    ''' <summary>
    ''' The SizeConst attributes refer to these buffer sizes, so changing one changes the layout the
    ''' library receives.
    ''' </summary>
    Const FT_SIM_CTX_RFU_SIZE As Integer = 64
    Const FT_FILE_CTX_RFU_SIZE As Integer = 64
    Const FT_ADN_ITEM_RFU_SIZE As Integer = 64
    Const FT_ADN_NAME_SIZE As Integer = 256
    Const FT_ADN_NUM_SIZE As Integer = 512

    Const FT_SMS_ITEM_RFU_SIZE As Integer = 64
    Const FT_SMS_NUM_SIZE As Integer = 44
    Const FT_SMS_MSG_SIZE As Integer = 256

    '''   短消息类型的定义
    '''   中文系统
    Const FT_SMS_TYPE_EMPTY As Integer = 0
    '''   已读(英文已读)	 
    Const FT_SMS_TYPE_READ As Integer = 1
    '''   未读(英文未读)	 
    Const FT_SMS_TYPE_UNREAD As Integer = 3
    '''   已发(英文已发)	 
    Const FT_SMS_TYPE_SENT As Integer = 5
    '''   未发(英文未发)	 
    Const FT_SMS_TYPE_SAVED As Integer = 7
    '''   未用(待编辑)	 
    Const FT_SMS_TYPE_UNUSED As Integer = 255
    Const FT_SMS_TYPE_STATUS_READ As Integer = 257
    Const FT_SMS_TYPE_STATUS_UNREAD As Integer = 259
    Const FT_SMS_TYPE_UNKNOW As Integer = 65535

    Const FT_CC_ITEM_RFU_SIZE As Integer = 64
    Const FT_CC_NAME_SIZE As Integer = 256
    Const FT_CC_NUM_SIZE As Integer = 512
    ''' <summary>
    '''   呼叫信息掩码的定义
    ''' </summary>
    Const FT_CC_MASK_NAMENUM As Integer = 1
    Const FT_CC_MASK_INDEX As Integer = 16

    '
    '   DrataLio设备操作的成功/错误代码
    '
    Const MAKE_ERRCODE As Integer = &HA0000000
    ''' <summary>
    ''' The literal &amp;HA0000000 is a negative Integer, so every FE_ error code below is negative
    ''' and only FE_SUCCESS is zero. For example, FE_NO_CARD is &amp;HA000000A.
    ''' </summary>
    Const FE_SUCCESS As Integer = 0
    Const FE_NOTSUPPORT As Integer = (MAKE_ERRCODE + 1)
    Const FE_PARAM As Integer = (MAKE_ERRCODE + 2)
    Const FE_SIZE As Integer = (MAKE_ERRCODE + 3)
    Const FE_INIT As Integer = (MAKE_ERRCODE + 4)
    Const FE_CONNECT As Integer = (MAKE_ERRCODE + 5)
    Const FE_INVALID_HANDLE As Integer = (MAKE_ERRCODE + 6)
    Const FE_DENIED As Integer = (MAKE_ERRCODE + 7)
    Const FE_READ As Integer = (MAKE_ERRCODE + 8)
    Const FE_WRITE As Integer = (MAKE_ERRCODE + 9)
    Const FE_NO_CARD As Integer = (MAKE_ERRCODE + 10)
    Const FE_READER_INUSE As Integer = (MAKE_ERRCODE + 11)
    Const FE_DIR_NOT_FOUND As Integer = (MAKE_ERRCODE + 12)
    Const FE_FILE_NOT_FOUND As Integer = (MAKE_ERRCODE + 13)
    Const FE_UNSUPPORT_SMSCODE As Integer = (MAKE_ERRCODE + 14)
    Const FE_CANCEL_OPERATION As Integer = (MAKE_ERRCODE + 15)
    Const FE_PIN_BLOCKED As Integer = (MAKE_ERRCODE + 16)
    Const FE_FORAMT As Integer = (MAKE_ERRCODE + 17)
    ''' <summary>
    ''' This second group of codes starts 256 above the base, apart from the 1 to 17 group.
    ''' </summary>
    Const FE_DATA As Integer = (MAKE_ERRCODE + 256)
    Const FE_STK As Integer = (MAKE_ERRCODE + 257)
    Const FE_EXIST As Integer = (MAKE_ERRCODE + 258)
    Const FE_NOTEXIST As Integer = (MAKE_ERRCODE + 259)
    Const FE_WRONGNAME As Integer = (MAKE_ERRCODE + 260)
    Const FE_WRONGNUM As Integer = (MAKE_ERRCODE + 261)
    Const FE_OTHER As Integer = (MAKE_ERRCODE + 262)
    Const FE_VER As Integer = (MAKE_ERRCODE + 263)
    Const FE_FULL As Integer = (MAKE_ERRCODE + 264)

    ' 初始化设备
    Public Declare Auto Function FTSIM_Init Lib "DRATALIOHAND.dll" () As Integer
    ' 销毁设备
    Public Declare Auto Function FTSIM_Final Lib "DRATALIOHAND.dll" () As Integer
    ' 建立设备通道
    Public Declare Auto Function FTSIM_Connect Lib "DRATALIOHAND.dll" (ByRef pCtx As FT_SIM_CTX) As Integer
    ' 拆销设备通道
    Public Declare Auto Function FTSIM_Disconnect Lib "DRATALIOHAND.dll" (ByRef pCtx As FT_SIM_CTX) As Integer

    ' 选择文件

    Public Declare Auto Function FTADN_SelectFile Lib "DRATALIOHAND.dll" (ByRef pCtx As FT_FILE_CTX) As Integer
    ' 读取电话本

    Public Declare Auto Function FTADN_ReadItemW Lib "DRATALIOHAND.dll" (ByRef pItem As FT_ADN_ITEMW) As Integer
    ' 写电话本

    Public Declare Auto Function FTADN_WriteItemW Lib "DRATALIOHAND.dll" (ByRef pItem As FT_ADN_ITEMW) As Integer

    ''' <summary>
    ''' Only WriteCardPhone calls this, after its write loops.
    ''' </summary>
    Public Declare Auto Function FTADN_Flush Lib "DRATALIOHAND.dll" () As Integer


    ' 选择文件

    Public Declare Auto Function FTSMS_SelectFile Lib "DRATALIOHAND.dll" (ByRef pItem As FT_FILE_CTX) As Integer
    ' 读取短消息

    Public Declare Auto Function FTSMS_ReadItemW Lib "DRATALIOHAND.dll" (ByRef pItem As FT_SMS_ITEMW) As Integer
    ' 写短消息

    Public Declare Auto Function FTSMS_WriteItemW Lib "DRATALIOHAND.dll" (ByRef pItem As FT_SMS_ITEMW) As Integer

    '取手机卡手机号

    Public Declare Auto Function FTPhoneNumber Lib "DRATALIOHAND.dll" (<InAttribute(), OutAttribute()> ByVal strChar() As Byte) As Integer

#End Region
#End Region

#Region "声明全局变量"
    ''' <summary>
    ''' Each connect rewrites this context, and both DisConnect and the workers' final disconnect
    ''' pass this same instance, so it belongs to whichever worker connected last.
    ''' </summary>
    Private _mCtx As FT_SIM_CTX
    ''' <summary>
    ''' Holds the single worker thread. Each Begin method aborts and joins a live one before
    ''' replacing it, and StopCard sets it to Nothing.
    ''' </summary>
    Private _CardThread As Threading.Thread
    ''' <summary>
    ''' Only InitHeadSetCard sets this. While it is False, the workers only post the idle state and
    ''' FinishedCard, and FinalHeadSetCard skips the native call.
    ''' </summary>
    Private mblnInitSuccess As Boolean
#End Region

#Region "读卡/写卡"
    ''' <summary>
    ''' 初始化卡
    ''' </summary>
    Public Function InitHeadSetCard() As Boolean
        ' An exception from the native call, such as a missing DLL, and a nonzero return both lead
        ' to the same message and a False result.
        Dim lngResult As Integer
        Try
            lngResult = FTSIM_Init()
        Catch mExp As Exception
            mblnInitSuccess = False
            MessageBox.Show("初始化卡失败，请检查是否正确连接读卡器!", _
            "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
        If lngResult <> 0 Then
            MessageBox.Show("初始化卡失败，请检查是否正确连接读卡器!", _
                "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            mblnInitSuccess = False
        Else
            mblnInitSuccess = True
        End If
        Return mblnInitSuccess
    End Function

    ''' <summary>
    ''' Called only from OnHandleDestroyed. Exceptions are swallowed so that handle teardown goes
    ''' on.
    ''' </summary>
    Private Sub FinalHeadSetCard()
        If mblnInitSuccess = False Then Exit Sub
        Try
            FTSIM_Final()
        Catch mExp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uses the shared _mCtx. StopCard calls it after aborting the worker, and a worker when a step
    ''' after its connect throws. It does not check whether a connection exists.
    ''' </summary>
    Private Sub DisConnect()
        Try
            FTSIM_Disconnect(_mCtx)
        Catch mExp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True for any of the four task states. Workers post those states through BeginInvoke, so this
    ''' turns True only after the UI thread handles the post. Until then, a second Begin call passes
    ''' the check and aborts the first worker.
    ''' </summary>
    Public ReadOnly Property SystemBuzy() As Boolean
        Get
            If DrataLioOperate = EnumOpterate.写电话号码 Or DrataLioOperate = EnumOpterate.读取电话号码 Or _
                DrataLioOperate = EnumOpterate.读取短信 Or DrataLioOperate = EnumOpterate.写短信 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#Region "读取短信"
    ''' <summary>
    ''' 读取短信
    ''' </summary>
    Private Sub ReadCardMes()
        ' Works through connect, phone number, SMS file selection and slot reading, posting every
        ' UI change. It hands each non-empty message to DrataLioManageInfo.AddMsg.
        Dim lngResult As Integer
        Dim mSMSCtx As New FT_FILE_CTX
        Dim mPhone As String

        ' Posted rather than called: this runs on _CardThread, and MainForm is reached only
        ' through the control's handle on the UI thread.
        BeginInvoke(_SetStatusBarProgress, New Object() {0})
        ' The state shows the phone-number step first and switches to the SMS step only after
        ' FTPhoneNumber returns.
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.读取电话号码})
        ' Without a successful init, the worker only resets the state and signals completion.
        If mblnInitSuccess = False Then
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            BeginInvoke(_FinishedCard)
            Exit Sub
        End If

        ' mStage tracks progress: 0 means not connected, 1 connected, and 2 file selected. The
        ' later steps and the final disconnect all depend on it.
        Dim mStage As Integer = 0
        ' Rewritten before each connect because _mCtx is shared by all workers.
        _mCtx.dwSize = Marshal.SizeOf(_mCtx)
        Try
            lngResult = FTSIM_Connect(_mCtx)
        Catch mExp As Exception
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            BeginInvoke(_FinishedCard)
            Exit Sub
        End Try
        ' On a failure code, a message box is shown from this worker thread and mStage stays 0.
        ' The method still goes on: the phone number is requested, and the state and completion
        ' are still posted.
        Select Case lngResult
            Case FE_SUCCESS
                mStage += 1
            Case FE_INIT
                MessageBox.Show("初始化卡失败", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_NO_CARD
                MessageBox.Show("读卡器无卡，请插入SIM", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_READER_INUSE
                MessageBox.Show("读卡器被占用", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_CONNECT
                MessageBox.Show("不能正确连接，请检查连接线路", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("连接失败，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

        Try
            ' Nums(20) declares 21 bytes, indices 0 through 20, and the loop zeroes all of them
            ' before the library fills the buffer.
            Dim Nums(20) As Byte
            For i As Integer = 0 To 20
                Nums(i) = 0
            Next
            ' The array is passed ByVal with In and Out attributes, so the native side writes into
            ' this managed buffer.
            FTPhoneNumber(Nums)
            ' All 21 bytes are decoded with Encoding.Default, trailing zero bytes included.
            mPhone = System.Text.Encoding.Default.GetString(Nums)
        Catch mExp As Exception
            ' Disconnects only if the connect succeeded.
            If mStage > 0 Then DisConnect()
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            BeginInvoke(_FinishedCard)
            Exit Sub
        End Try

        BeginInvoke(_SetStatusBarProgress, New Object() {0})
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.读取短信})
        ' After a failed connect, mStage is 0 and this whole block is skipped.
        If mStage >= 1 Then
            mStage = 1
            mSMSCtx.dwSize = Marshal.SizeOf(mSMSCtx)
            Try
                lngResult = FTSMS_SelectFile(mSMSCtx)
            Catch mExp As Exception
                DisConnect()
                BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
                BeginInvoke(_FinishedCard)
                Exit Sub
            End Try
            Select Case lngResult
                Case FE_SUCCESS
                    mStage += 1
                Case FE_DIR_NOT_FOUND
                    MessageBox.Show("短消息目录不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case FE_FILE_NOT_FOUND
                    MessageBox.Show("短消息文件不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("不能正确读取短消息，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            ' Posted whether or not selection succeeded. On failure, the count is the 0 of the
            ' fresh context.
            BeginInvoke(_ShowCardCountAndNum, New Object() {mSMSCtx.nRecCount, mPhone})

        End If

        If mStage = 2 Then
            Dim ItemW As New FT_SMS_ITEMW
            ItemW.dwSize = Marshal.SizeOf(ItemW)
            ' With nRecCount 0 the loop does not run, so the progress division below never divides
            ' by zero.
            For i As Integer = 0 To mSMSCtx.nRecCount - 1
                ItemW.Index = i
                Try
                    ' The same ItemW is passed in each time, and the library fills it for slot i.
                    lngResult = FTSMS_ReadItemW(ItemW)
                Catch mExp As Exception
                    ' An exception ends the loop early, but the disconnect and the final posts
                    ' below still run.
                    BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
                    Exit For
                End Try
                ' Only successful reads with a non-empty message or number are stored, so blank
                ' slots are skipped.
                If lngResult = FE_SUCCESS _
                        AndAlso (ItemW.Msg.Length > 0 Or ItemW.Num.Length > 0) Then
                    Dim mTime As DateTime
                    Try
                        ' The SYSTEMTIME fields map straight onto DateTime. An invalid value such
                        ' as month 0 throws and leaves mTime as Nothing, which for DateTime is
                        ' DateTime.MinValue.
                        mTime = New DateTime _
                            (ItemW.SaveTime.wYear, _
                             ItemW.SaveTime.wMonth, _
                             ItemW.SaveTime.wDay, _
                             ItemW.SaveTime.wHour, _
                             ItemW.SaveTime.wMinute, _
                             ItemW.SaveTime.wSecond)
                    Catch mExp As Exception
                        mTime = Nothing
                    End Try

                    DrataLioManageInfo.AddMsg(ItemW.Msg, ItemW.Num, mTime, ItemW.Type, True)


                End If
                ' In VB, / is floating-point division and CInt rounds. With 3 slots the posts are
                ' 0, 33 and 67, so 100 is never posted. With 250 slots the last post is 99.6,
                ' rounded to 100.
                BeginInvoke(_SetStatusBarProgress, New Object() {CInt(i * 100 / mSMSCtx.nRecCount)})
            Next
        End If
        ' Only a connected session is closed, and the result is ignored.
        If mStage > 0 Then
            Try
                lngResult = FTSIM_Disconnect(_mCtx)
            Catch mExp As Exception
            End Try
        End If
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
        BeginInvoke(_FinishedCard)
    End Sub

    ''' <summary>
    ''' Follows the same stages as ReadCardMes, but on the phone book. It keeps the phone-number
    ''' state throughout and hands each non-empty name or number pair to AddPhone.
    ''' </summary>
    Private Sub ReadCardPhone()
        Dim lngResult As Integer
        Dim mADNCtx As FT_FILE_CTX = New FT_FILE_CTX
        Dim mPhone As String = ""

        BeginInvoke(_SetStatusBarProgress, New Object() {0})
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.读取电话号码})
        If mblnInitSuccess = False Then
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            BeginInvoke(_FinishedCard)
            Exit Sub
        End If

        Dim mStage As Integer = 0
        _mCtx.dwSize = Marshal.SizeOf(_mCtx)
        Try
            lngResult = FTSIM_Connect(_mCtx)
        Catch mExp As Exception
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            BeginInvoke(_FinishedCard)
            Exit Sub
        End Try
        Select Case lngResult
            Case FE_SUCCESS
                mStage += 1
            Case FE_INIT
                MessageBox.Show("初始化卡失败", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_NO_CARD
                MessageBox.Show("读卡器无卡，请插入SIM", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_READER_INUSE
                MessageBox.Show("读卡器被占用", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_CONNECT
                MessageBox.Show("不能正确连接，请检查连接线路", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("连接失败，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

        Try
            Dim Nums(20) As Byte
            For i As Integer = 0 To 20
                Nums(i) = 0
            Next
            FTPhoneNumber(Nums)
            mPhone = System.Text.Encoding.Default.GetString(Nums)
        Catch mExp As Exception
            If mStage > 0 Then DisConnect()
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            BeginInvoke(_FinishedCard)
            Exit Sub
        End Try

        ' The file is selected only when mStage is exactly 1, the value a successful connect
        ' gives.
        If mStage = 1 Then
            mADNCtx.dwSize = Marshal.SizeOf(mADNCtx)
            Try
                lngResult = FTADN_SelectFile(mADNCtx)
            Catch mExp As Exception
                DisConnect()
                BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
                BeginInvoke(_FinishedCard)
                Exit Sub
            End Try
            Select Case lngResult
                Case FE_SUCCESS
                    mStage += 1
                Case FE_DIR_NOT_FOUND
                    MessageBox.Show("电话本目录不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case FE_FILE_NOT_FOUND
                    MessageBox.Show("电话本文件不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("不能正确读取电话本，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            ' Posted even when selection failed, with the count from the fresh context.
            BeginInvoke(_ShowCardCountAndNum, New Object() {mADNCtx.nRecCount, mPhone})
        End If

        If mStage = 2 Then
            Dim ItemW As New FT_ADN_ITEMW
            ItemW.dwSize = Marshal.SizeOf(ItemW)
            For i As Integer = 0 To mADNCtx.nRecCount - 1
                ItemW.Index = i
                Try
                    lngResult = FTADN_ReadItemW(ItemW)
                Catch mExp As Exception
                    ' Unlike ReadCardMes, no idle state is posted here. The common ending below
                    ' posts it.
                    Exit For
                End Try
                If lngResult = FE_SUCCESS _
                        AndAlso (ItemW.Name.Length > 0 Or ItemW.Num.Length > 0) Then
                    DrataLioManageInfo.AddPhone(ItemW.Name, ItemW.Num, True)
                End If
                ' Uses the same rounding as the SMS read loop, so for small phone books the last
                ' value stays below 100.
                BeginInvoke(_SetStatusBarProgress, New Object() {CInt(i * 100 / mADNCtx.nRecCount)})
            Next
        End If
        If mStage > 0 Then
            Try
                lngResult = FTSIM_Disconnect(_mCtx)
            Catch mExp As Exception
            End Try
        End If
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
        BeginInvoke(_FinishedCard)
    End Sub

    ''' <summary>
    ''' Writes the Phone rows marked colIsWrite to phone book slots by position, then flushes. It
    ''' posts FinishedCard before the idle state, the reverse of the read workers.
    ''' </summary>
    Private Sub WriteCardPhone()
        Dim lngResult As Integer
        Dim mADNCtx As FT_FILE_CTX = New FT_FILE_CTX

        Dim mPhone As String

        BeginInvoke(_SetStatusBarProgress, New Object() {0})
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.写电话号码})
        If mblnInitSuccess = False Then
            BeginInvoke(_FinishedCard)
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            Exit Sub
        End If

        Dim mStage As Integer = 0
        _mCtx.dwSize = Marshal.SizeOf(_mCtx)
        Try
            lngResult = FTSIM_Connect(_mCtx)
        Catch mExp As Exception
            BeginInvoke(_FinishedCard)
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            Exit Sub
        End Try
        Select Case lngResult
            Case FE_SUCCESS
                mStage += 1
            Case FE_INIT
                MessageBox.Show("初始化卡失败", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_NO_CARD
                MessageBox.Show("读卡器无卡，请插入SIM", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_READER_INUSE
                MessageBox.Show("读卡器被占用", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_CONNECT
                MessageBox.Show("不能正确连接，请检查连接线路", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("连接失败，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

        Try
            Dim Nums(20) As Byte
            For i As Integer = 0 To 20
                Nums(i) = 0
            Next
            FTPhoneNumber(Nums)
            mPhone = System.Text.Encoding.Default.GetString(Nums)
        Catch mExp As Exception
            If mStage > 0 Then DisConnect()
            BeginInvoke(_FinishedCard)
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            Exit Sub
        End Try

        If mStage = 1 Then
            mADNCtx.dwSize = Marshal.SizeOf(mADNCtx)
            Try
                lngResult = FTADN_SelectFile(mADNCtx)
            Catch mExp As Exception
                DisConnect()
                BeginInvoke(_FinishedCard)
                BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
                Exit Sub
            End Try
            Select Case lngResult
                Case FE_SUCCESS
                    mStage += 1
                Case FE_DIR_NOT_FOUND
                    MessageBox.Show("电话本目录不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case FE_FILE_NOT_FOUND
                    MessageBox.Show("电话本文件不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("不能正确读取电话本，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            BeginInvoke(_ShowCardCountAndNum, New Object() {mADNCtx.nRecCount, mPhone})
        End If

        If mStage = 2 Then
            Dim ItemW As New FT_ADN_ITEMW
            ItemW.dwSize = Marshal.SizeOf(ItemW)
            ' A filter that is only a Boolean column name returns the rows where that column is
            ' True, in table order. Row i goes to slot i.
            Dim mRows() As Data.DataRow = DrataLioManageInfo.m_DataSet.Tables("Phone").Select("colIsWrite")
            ' With more rows than slots, only the first nRecCount rows are written. Otherwise all
            ' rows are written and the remaining slots are blanked; with equal counts the blanking
            ' loop runs zero times. For example, 250 slots and 3 rows write slots 0 to 2 and blank
            ' slots 3 to 249.
            If mRows.Length > mADNCtx.nRecCount Then
                For i As Integer = 0 To mADNCtx.nRecCount - 1
                    ItemW.Index = i
                    ' The Object value is converted to String implicitly, and the library receives
                    ' it cut to the fixed buffer size.
                    ItemW.Name = mRows(i).Item("colName")
                    ItemW.Num = mRows(i).Item("colPhoneCode")
                    Try
                        lngResult = FTADN_WriteItemW(ItemW)
                    Catch mExp As Exception
                        Exit For
                    End Try
                    ' A record that the card refuses stops this loop.
                    If lngResult <> FE_SUCCESS Then
                        MessageBox.Show("不能正确写入电话本", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    BeginInvoke(_SetStatusBarProgress, New Object() {CInt(i * 100 / mADNCtx.nRecCount)})
                Next
            Else
                ' Fewer rows than slots, or the same number: each row is written to the slot with
                ' its own index.
                For i As Integer = 0 To mRows.Length - 1
                    ItemW.Index = i
                    ItemW.Name = mRows(i).Item("colName")
                    ItemW.Num = mRows(i).Item("colPhoneCode")
                    Try
                        lngResult = FTADN_WriteItemW(ItemW)
                    Catch mExp As Exception
                        Exit For
                    End Try
                    If lngResult <> FE_SUCCESS Then
                        MessageBox.Show("不能正确写入电话本", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    BeginInvoke(_SetStatusBarProgress, New Object() {CInt(i * 100 / mADNCtx.nRecCount)})
                Next
                ' This loop starts at mRows.Length however the loop above ended, so an early exit
                ' there still lets the blanking run.
                For i As Integer = mRows.Length To mADNCtx.nRecCount - 1
                    ItemW.Index = i
                    ' Empty strings clear the name and number of the slot.
                    ItemW.Name = ""
                    ItemW.Num = ""
                    Try
                        lngResult = FTADN_WriteItemW(ItemW)
                    Catch mExp As Exception
                        Exit For
                    End Try
                    If lngResult <> FE_SUCCESS Then
                        MessageBox.Show("不能正确写入电话本", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    BeginInvoke(_SetStatusBarProgress, New Object() {CInt(i * 100 / mADNCtx.nRecCount)})
                Next
            End If
        End If
        ' The flush runs on every path that reaches here, including when the connect or the
        ' selection failed. An exception posts the idle state early.
        Try
            FTADN_Flush()
        Catch mExp As Exception
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
        End Try

        ' Only a session that was connected is closed.
        If mStage > 0 Then
            Try
                lngResult = FTSIM_Disconnect(_mCtx)
            Catch mExp As Exception
            End Try
        End If
        BeginInvoke(_FinishedCard)
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
    End Sub

    Private Sub WriteCardMes()
        ' Writes every Msg row with colIsWrite True to the card's SMS store, one slot per row by
        ' position, and blanks the slots after the last row. The library has no SMS flush.
        Dim lngResult As Integer
        ' Holds the SMS file size after selection; the write loop covers every one of its slots.
        Dim mSMSCtx As FT_FILE_CTX = New FT_FILE_CTX
        Dim mPhone As String

        BeginInvoke(_SetStatusBarProgress, New Object() {0})
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.写短信})
        If mblnInitSuccess = False Then
            BeginInvoke(_FinishedCard)
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            Exit Sub
        End If

        Dim mStage As Integer = 0
        _mCtx.dwSize = Marshal.SizeOf(_mCtx)
        Try
            lngResult = FTSIM_Connect(_mCtx)
        Catch mExp As Exception
            BeginInvoke(_FinishedCard)
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            Exit Sub
        End Try
        Select Case lngResult
            Case FE_SUCCESS
                mStage += 1
            Case FE_INIT
                MessageBox.Show("初始化卡失败", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_NO_CARD
                MessageBox.Show("读卡器无卡，请插入SIM", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_READER_INUSE
                MessageBox.Show("读卡器被占用", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case FE_CONNECT
                MessageBox.Show("不能正确连接，请检查连接线路", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("连接失败，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

        Try
            ' There is no zeroing loop here, because a new VB array already starts with every byte
            ' set to zero.
            Dim Nums(20) As Byte
            FTPhoneNumber(Nums)
            mPhone = System.Text.Encoding.Default.GetString(Nums)
        Catch mExp As Exception
            If mStage > 0 Then DisConnect()
            BeginInvoke(_FinishedCard)
            BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
            Exit Sub
        End Try

        If mStage = 1 Then
            mSMSCtx.dwSize = Marshal.SizeOf(mSMSCtx)
            Try
                lngResult = FTSMS_SelectFile(mSMSCtx)
            Catch mExp As Exception
                DisConnect()
                BeginInvoke(_FinishedCard)
                BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
                Exit Sub
            End Try
            Select Case lngResult
                Case FE_SUCCESS
                    mStage += 1
                Case FE_DIR_NOT_FOUND
                    MessageBox.Show("短消息目录不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case FE_FILE_NOT_FOUND
                    MessageBox.Show("短消息文件不存在", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("不能正确读取短消息，请重起本程序", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            BeginInvoke(_ShowCardCountAndNum, New Object() {mSMSCtx.nRecCount, mPhone})
        End If

        If mStage = 2 Then
            Dim ItemW As New FT_SMS_ITEMW
            Dim mTime As DateTime
            ItemW.dwSize = Marshal.SizeOf(ItemW)
            ' Uses the same filter as WriteCardPhone, on the Msg table.
            Dim mRows() As Data.DataRow = DrataLioManageInfo.m_DataSet.Tables("Msg").Select("colIsWrite")
            ' Rows past the slot count are dropped, as in WriteCardPhone.
            For i As Integer = 0 To mSMSCtx.nRecCount - 1
                ItemW.Index = i
                ' Slots below the row count take a row and the rest are blanked in the same loop,
                ' so one pass covers every slot.
                If i < mRows.Length Then
                    ItemW.Num = mRows(i).Item("colPhone")
                    ItemW.Msg = mRows(i).Item("colItem")
                    ItemW.Type = mRows(i).Item("colType")
                    ' colTime is converted to DateTime implicitly and then split into SYSTEMTIME
                    ' fields. DayOfWeek gives 0 for Sunday through 6 for Saturday.
                    mTime = mRows(i).Item("colTime")
                    ItemW.SaveTime.wYear = mTime.Year
                    ItemW.SaveTime.wMonth = mTime.Month
                    ItemW.SaveTime.wDayOfWeek = mTime.DayOfWeek
                    ItemW.SaveTime.wDay = mTime.Day
                    ItemW.SaveTime.wHour = mTime.Hour
                    ItemW.SaveTime.wMinute = mTime.Minute
                    ItemW.SaveTime.wSecond = mTime.Second
                    ItemW.SaveTime.wMilliseconds = mTime.Millisecond
                Else
                    ItemW.Num = ""
                    ItemW.Msg = ""
                    ' A blank slot gets type FT_SMS_TYPE_EMPTY and an all-zero SYSTEMTIME.
                    ItemW.Type = FT_SMS_TYPE_EMPTY
                    ItemW.SaveTime = New SYSTEMTIME
                End If
                Try
                    lngResult = FTSMS_WriteItemW(ItemW)
                Catch mExp As Exception
                    Exit For
                End Try
                ' A record that the card refuses stops the writing.
                If lngResult <> FE_SUCCESS Then
                    MessageBox.Show("不能正确写入短消息", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit For
                End If
                ' Uses the same rounding as the read loops: with 4 slots the posts are 0, 25, 50
                ' and 75.
                BeginInvoke(_SetStatusBarProgress, New Object() {CInt(i * 100 / mSMSCtx.nRecCount)})
            Next
        End If

        ' The session is closed only if the connect succeeded.
        If mStage > 0 Then
            Try
                lngResult = FTSIM_Disconnect(_mCtx)
            Catch mExp As Exception
            End Try
        End If
        BeginInvoke(_FinishedCard)
        BeginInvoke(_ControlShowSysState, New Object() {EnumOpterate.无})
    End Sub

#End Region

    ''' <summary>
    ''' Refused while a task state is shown, and when no handle exists, since the workers post
    ''' through BeginInvoke. A live worker is aborted and joined on the calling thread before the
    ''' new one starts.
    ''' </summary>
    Public Sub BeginReadCardPhone()
        If SystemBuzy Then Exit Sub
        If Me.IsHandleCreated Then
            If Not _CardThread Is Nothing Then
                If _CardThread.IsAlive Then
                    ' Abort raises ThreadAbortException in the worker. A Catch around the
                    ' interrupted step still runs, and Join waits until the thread has ended.
                    _CardThread.Abort()
                    _CardThread.Join()
                End If
            End If
            _CardThread = New Threading.Thread(AddressOf ReadCardPhone)
            _CardThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guard and restart sequence as BeginReadCardPhone, but starts ReadCardMes.
    ''' </summary>
    Public Sub BeginReadCardMsg()
        If SystemBuzy Then Exit Sub
        If Me.IsHandleCreated Then
            If Not _CardThread Is Nothing Then
                If _CardThread.IsAlive Then
                    _CardThread.Abort()
                    _CardThread.Join()
                End If
            End If
            _CardThread = New Threading.Thread(AddressOf ReadCardMes)
            _CardThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guard and restart sequence, but starts WriteCardPhone.
    ''' </summary>
    Public Sub BeginWriteCardPhone()
        If SystemBuzy Then Exit Sub
        If Me.IsHandleCreated Then
            If Not _CardThread Is Nothing Then
                If _CardThread.IsAlive Then
                    _CardThread.Abort()
                    _CardThread.Join()
                End If
            End If
            _CardThread = New Threading.Thread(AddressOf WriteCardPhone)
            _CardThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guard and restart sequence, but starts WriteCardMes.
    ''' </summary>
    Public Sub BeginWriteCardMsg()
        If SystemBuzy Then Exit Sub
        If Me.IsHandleCreated Then
            If Not _CardThread Is Nothing Then
                If _CardThread.IsAlive Then
                    _CardThread.Abort()
                    _CardThread.Join()
                End If
            End If
            _CardThread = New Threading.Thread(AddressOf WriteCardMes)
            _CardThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' 暂停操作
    ''' </summary>
    Public Sub StopCard()
        ' Idle means there is nothing to stop. A state posted by a worker that an earlier stop
        ' ended can leave no thread here.
        If DrataLioOperate = EnumOpterate.无 Then Exit Sub
        ' Joins before disconnecting, so the worker has stopped using _mCtx by the time DisConnect
        ' passes it.
        If Not _CardThread Is Nothing AndAlso _CardThread.IsAlive Then
            _CardThread.Abort()
            _CardThread.Join()
        End If
        _CardThread = Nothing
        ' Runs even if the worker never connected or had already disconnected.
        DisConnect()
        ' Completion is posted, while the idle state below is set and shown directly on the
        ' calling thread.
        BeginInvoke(_FinishedCard)
        DrataLioOperate = EnumOpterate.无
        ControlShowSysState(EnumOpterate.无)
    End Sub

#End Region
End Class
