' Starts the application and fills a set of public module-level fields that hold shared state.
' Main stops if another process with the same name is running. Otherwise it calls InitSystem and
' then runs MainForm. InitSystem sets sysPath first, because both CityInfo.bin and
' SystemParameter.bin are looked up in that directory. clsLogFile stands apart: each WriteFile
' call opens its file, appends one entry and closes it again.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32

Module ModMain
    ''' <summary>
    ''' Four entries, indices 0 to 3, filled in InitSystem.
    ''' </summary>
    Public DrataLioRelations(3) As EnumRelation     '系统设定 与写卡手机建立联系人时初始状态

    Public DrataLioManageInfo As ManageInfo         '管理器信息
    Public DrataLioState As stuState                '系统标题及状态信息
    Public DrataLioSystemPara As stuSystemPara      '系统参数
    Public DrataLioOperate As EnumOpterate          '用户当前所作的操作
    Public DrataLioCityInfo As stuCityInfo          '城市信息
    Public DrataLioFormInfo As stuMangeInfo         '管理器信息
    Public DrataLioPic As stuPicShow                '图片信息
    Public DrataLioAwake As stuAwake                '嘱咐信息
    Public DrataLioPhone As stuPhone                '电话簿信息
    Public DrataLioMes As stuMes                    '手机短信管理信息
    Public DrataLioAffair As stuAffair              '日程安排

    <STAThread()> _
    Public Sub Main(ByVal args() As String)

        '检查系统是否已存在运行
        If PrevInstance() Then
            MessageBox.Show("系统已在运行中!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        '初始化系统数据
        Call InitSystem()

        Dim mMainForm As New MainForm
        Application.Run(mMainForm)

    End Sub

    Private Function PrevInstance() As Boolean

        ' The returned array includes the current process, so UBound > 0 means at least two
        ' processes share this name, and any executable with the same name counts. When the test
        ' fails, the function returns its default, False.
        If (UBound(Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)) > 0) Then
            PrevInstance = True
        End If
    End Function

#Region "初始化系统数据"

    ''' <summary>
    ''' Sets up the state that Main needs before it shows the form.
    ''' </summary>
    Private Sub InitSystem()

        DrataLioOperate = EnumOpterate.无

        DrataLioState.mMainFormTxt = "敏于行个人信息管理平台"

        Dim exepath As String

        exepath = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Stored without a trailing separator, so the file paths below add "\" themselves.
        DrataLioState.sysPath = Path.GetDirectoryName(exepath)

        Dim Key As RegistryKey
        Dim QQKey As RegistryKey
        Try
            Key = Registry.LocalMachine.OpenSubKey("SOFTWARE", False)
            ' Any failure while reading the registry value leaves QQPath as an empty string.
            QQKey = Key.OpenSubKey("腾讯QQ", False)
            '获取QQ路径的注册表信息
            DrataLioState.QQPath = QQKey.GetValue("Install", "")
        Catch ex As Exception
            DrataLioState.QQPath = ""
        Finally
            Key.Close()
        End Try

        DrataLioState.curLinkInternet = False

        '初始化分组信息
        ReDim DrataLioState.mTreeGroupName(5)
        ' Six group paths, all under the same root, in a fixed order starting at index 0.
        DrataLioState.mTreeGroupName(0) = "人员分组\全体人员"
        DrataLioState.mTreeGroupName(1) = "人员分组\商务"
        DrataLioState.mTreeGroupName(2) = "人员分组\亲友"
        DrataLioState.mTreeGroupName(3) = "人员分组\同事"
        DrataLioState.mTreeGroupName(4) = "人员分组\同学"
        DrataLioState.mTreeGroupName(5) = "人员分组\其他"



        '初始化城市信息
        DrataLioCityInfo = New stuCityInfo
        DrataLioRelations(0) = EnumRelation.移动电话主
        DrataLioRelations(1) = EnumRelation.公司电话主
        DrataLioRelations(2) = EnumRelation.电子邮件
        DrataLioRelations(3) = EnumRelation.公司主页
        ' Empty lists are created first, so the lists exist even when the file below is missing.
        DrataLioCityInfo.DrataLioCity = New ArrayList
        DrataLioCityInfo.DrataLioProvince = New ArrayList

        If File.Exists(DrataLioState.sysPath & "\CityInfo.bin") Then
            '打开城市信息文件
            Dim sr As Stream = File.OpenRead(DrataLioState.sysPath & "\CityInfo.bin")
            '文件的数据反序列化到对象中
            Dim bf As New BinaryFormatter
            ' A file that is present replaces the whole structure, lists included. One that cannot be
            ' read leaves the lists empty.
            Try
                DrataLioCityInfo = CType(bf.Deserialize(sr), stuCityInfo)
            Catch ex As Exception
            Finally
                sr.Close()
            End Try
        End If

        '初始化系统参数
        If File.Exists(DrataLioState.sysPath & "\SystemParameter.bin") Then
            Dim sr As Stream = File.OpenRead(DrataLioState.sysPath & "\SystemParameter.bin")
            Dim bf As New BinaryFormatter
            Try
                ' If the file cannot be read, the same defaults are applied as when it is missing.
                DrataLioSystemPara = CType(bf.Deserialize(sr), stuSystemPara)
            Catch ex As Exception
                DrataLioSystemPara.mAwakeTime = 1
                DrataLioSystemPara.curDelAwake = True
            Finally
                sr.Close()
            End Try
        Else
            '若不存在初始化
            DrataLioSystemPara.mAwakeTime = 1
            DrataLioSystemPara.curDelAwake = True
        End If

    End Sub

#End Region
End Module

Public Class clsLogFile
    Private _mFileName As String

    Public Sub New(ByVal mFilename As String)
        _mFileName = mFilename
    End Sub

    ''' <summary>
    ''' Each call opens the file, creating it if needed, writes one entry and closes it, so no
    ''' handle stays open between calls.
    ''' </summary>
    Public Sub WriteFile(ByVal input As String)
        Dim objStreamWriter As StreamWriter
        '创建文件流
        Dim objFileStream As New IO.FileStream(Me._mFileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
        ' FileMode.OpenOrCreate starts at position 0, so the seek to the end is needed to keep
        ' existing entries from being overwritten.
        objStreamWriter = New StreamWriter(objFileStream)

        ' 将指针设到文件的最后
        objStreamWriter.BaseStream.Seek(0, SeekOrigin.End)        ' Move to end of the file.

        ' 写入新的信息
        objStreamWriter.Write(vbCr & "日志项 : ")
        ' Writes the header as the time then the date, using the current culture, followed by two
        ' bare carriage returns (vbCr, not CRLF).
        objStreamWriter.Write("{0} {1} " & vbCr & vbCr, DateTime.Now.ToLongTimeString(), DateTime.Now.ToLongDateString())

        ' 写入日志的内容
        objStreamWriter.Write(input & vbCr)
        ' Each entry ends with a dashed separator line. Closing the writer afterwards also closes
        ' the FileStream.
        objStreamWriter.Write("------------------------------------" & vbCr)

        '可能还缓存中的内容，更新到堆栈中，清空缓冲区
        objStreamWriter.Flush()

        '关闭操作堆栈。
        objStreamWriter.Close()
    End Sub
End Class
