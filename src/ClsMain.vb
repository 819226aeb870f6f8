Option Strict Off
Option Explicit On 

'界面操作的状态
Public Structure stuState
    '树是否需要刷新
    Public mTreeGroupName() As String
    '保存的卡文件
    Public curSaveFile As String
    Public mMainFormTxt As String
    Public sysPath As String
    Public QQPath As String
    '是否连接互联网
    Public curLinkInternet As Boolean
End Structure

'联系人信息
Public Structure stuMangeInfo
    ''' <summary>
    ''' Init sets this to -1 rather than the default 0, so a record prepared with Init can be told
    ''' apart from a zero-filled one.
    ''' </summary>
    Public mID As Integer
    Public mName As String
    Public mTitle As String
    Public mPart As String
    Public mCompany As String
    Public mCoAddr As String
    Public mCity As String
    Public mProvince As String
    Public mPostCode As String
    Public mRemark As String
    ''' <summary>
    ''' Init defaults this to 3, the only numeric field here that does not start at zero or -1.
    ''' </summary>
    Public mImportance As Integer
    Public mWWW As String
    Public mQQCode As String
    Public mEmail As String
    Public mMsn As String
    Public mCoWWW As String
    Public mWriteCardPhone As String
    Public mHomePhone As String
    Public mMobilePhoneMain As String
    Public mMobilePhone As String
    Public mCoPhoneMain As String
    Public mCoPhone As String
    Public mFax As String

    ''' <summary>
    ''' A VB structure cannot declare a parameterless constructor, so this method sets the defaults
    ''' instead; a stuMangeInfo declared without calling Init keeps mID at 0, mImportance at 0 and
    ''' every string at Nothing rather than "".
    ''' </summary>
    Public Sub Init()
        mID = -1
        mName = "" : mTitle = "" : mPart = "" : mCompany = "" : mCoAddr = ""
        mCity = "" : mProvince = "" : mPostCode = "" : mRemark = ""
        mWWW = "" : mQQCode = "" : mEmail = "" : mMsn = "" : mCoWWW = ""
        mWriteCardPhone = "" : mHomePhone = "" : mMobilePhoneMain = "" : mMobilePhone = ""
        mCoPhoneMain = "" : mCoPhone = "" : mFax = ""
        mImportance = 3
    End Sub
End Structure

'图片信息
Public Structure stuPicShow
    Public mID As Integer
    Public mPath As String
    ''' <summary>
    ''' Holds the local time; Init fills it with Now at the moment Init is called, not when the
    ''' picture is saved.
    ''' </summary>
    Public mTime As DateTime
    Public mRemark As String
    Public mPicTypeID As Integer
    ''' <summary>
    ''' Init sets this and mPicTypeID to 0 while mID gets -1, so only mID uses -1 as its unset
    ''' value.
    ''' </summary>
    Public mMangeID As Integer
    Public mName As String

    Public Sub Init()
        mID = -1
        mPath = "" : mRemark = "" : mName = ""
        mTime = Now
        mPicTypeID = 0 : mMangeID = 0
    End Sub
End Structure

'提醒信息
Public Structure stuAwake
    Public mID As Integer
    Public mTime As DateTime
    Public mItem As String
    ''' <summary>
    ''' Init clears all three flags to False, so a new reminder starts with no delivery channel
    ''' chosen and not yet marked successful.
    ''' </summary>
    Public mAwakeInLine As Boolean
    Public mAwakeInMes As Boolean
    Public mAwakeSuccess As Boolean

    Public Sub Init()
        mID = -1
        mTime = Now
        mItem = ""
        mAwakeInLine = False : mAwakeInMes = False : mAwakeSuccess = False
    End Sub
End Structure

'电话信息
Public Structure stuPhone
    Public mID As Integer
    Public mName As String
    Public mPhone As String
    Public mWrite As Boolean
    Public mMangeID As Integer
    ''' <summary>
    ''' Init sets this to 0, so a phone entry has no relation type until a caller assigns one of the
    ''' EnumRelation values.
    ''' </summary>
    Public mType As EnumRelation

    Public Sub Init()
        mID = -1
        mName = "" : mPhone = ""
        mWrite = False
        mMangeID = 0
        ' The 0 is assigned to an enum field without a cast, which Option Strict Off at the top of
        ' the file permits.
        mType = 0
    End Sub
End Structure

'短信信息
Public Structure stuMes
    Public mID As Integer
    Public mItem As String
    Public mTime As DateTime
    Public mType As Integer
    Public mPhone As String
    Public mWrite As Boolean

    Public Sub Init()
        mID = -1
        mItem = "" : mPhone = ""
        mTime = Now
        ' 1 as GetMesInfo reads a message with no type; 0 is an empty slot on the card.
        mType = 1
        mWrite = False
    End Sub
End Structure

'工作事务
Public Structure stuAffair
    Public mID As Integer
    Public mTime As DateTime
    Public mItem As String
    Public mStutaus As String
    Public mName As String
    Public mCoName As String
    Public mMangeID As Integer

    Public Sub Init()
        mID = -1
        mTime = Now
        mItem = "" : mStutaus = "" : mName = "" : mCoName = ""
        mMangeID = 0
    End Sub
End Structure

'短消息时间 (Win32 SYSTEMTIME)
Public Structure SYSTEMTIME
    ''' <summary>
    ''' Every field is a 16-bit Short in the Win32 order, and VB structures default to sequential
    ''' layout, so reordering or widening a field would change the memory layout a native call
    ''' fills.
    ''' </summary>
    Public wYear As Short
    Public wMonth As Short
    Public wDayOfWeek As Short
    Public wDay As Short
    Public wHour As Short
    Public wMinute As Short
    Public wSecond As Short
    Public wMilliseconds As Short
End Structure

'系统的参数
<Serializable()> Public Structure stuSystemPara
    ''' <summary>
    ''' The structure is marked Serializable, so renaming, retyping or reordering its fields can
    ''' stop data written by a .NET formatter from reading back.
    ''' </summary>
    Public curMesGateWay As String
    Public curMesUserName As String
    Public curMesPassWord As String
    Public curMesNickName As String
    Public mAwakeTime As Integer
    Public curDelAwake As Boolean
End Structure

'地区信息
<Serializable()> Public Structure stuCityInfo
    ''' <summary>
    ''' Copying this structure copies only the list references, so both copies share the same
    ''' lists.
    ''' </summary>
    Public DrataLioProvince As ArrayList
    ''' <summary>
    ''' Both lists start as Nothing because the structure has no initializer, and as untyped
    ''' ArrayLists they hold Object items that readers must cast.
    ''' </summary>
    Public DrataLioCity As ArrayList
End Structure

''' <summary>
''' 文件 is 0, the default, so an unassigned EnumOpterate reads as 文件 rather than 无.
''' </summary>
Public Enum EnumOpterate
    文件
    读取电话号码
    读取短信
    写电话号码
    写短信
    卡安全
    添加信息
    编辑信息
    查看信息
    查看电话本
    添加图片
    编辑图片
    查看图片
    添加业务
    编辑业务
    查看业务
    添加短信
    编辑短信
    查看短信
    添加记事
    编辑记事
    查看记事
    无
End Enum

''' <summary>
''' As with EnumOpterate, the default value 0 is 文件, not 无.
''' </summary>
Public Enum EnumMainWork
    文件
    基本信息
    图像管理
    短信管理
    电话本管理
    提醒服务
    浏览
    客户管理
    无
End Enum

'移动手机联系人关系
Public Enum EnumRelation
    写卡电话 = 1
    移动电话主 = 2
    公司电话主 = 3
    传真 = 4
    住宅电话 = 5
    移动电话 = 6
    公司电话 = 7
    电子邮件 = 8
    公司主页 = 9
    个人主页 = 10
    ''' <summary>
    ''' Numbering starts at 1, so an unset value 0 matches no member.
    ''' </summary>
    QQ号 = 11
    ''' <summary>
    ''' The numbering runs 1 to 12 without gaps, so any value outside that range belongs to no
    ''' relation.
    ''' </summary>
    MSN = 12
End Enum
