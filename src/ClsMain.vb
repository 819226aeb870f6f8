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

'系统的参数
<Serializable()> Public Structure stuSystemPara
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
    MSN = 12
End Enum
