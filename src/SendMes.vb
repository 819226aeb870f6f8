' A dialog that sends an SMS message through a native library, with gateway, account and phone
' fields filled from DrataLioSystemPara and _mPhone when it loads. Each gateway entry packs a name
' in its first 16 characters and a per-message character limit in its last 3. Sending, the limit
' display and opening a gateway's web page all parse the combo box text that way. The dialog
' closes with OK only after a successful send, and with Cancel on Escape.
Imports System

Public Class SendMes
    ''' <summary>
    ''' Native send call; every argument is marshalled as an ANSI C string, and the returned string
    ''' is the gateway's reply text.
    ''' </summary>
    Private Declare Function SendSms Lib "kkstar_sms.dll" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cGateWay As String, _
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cUserName As String, _
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cPassword As String, _
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cPhone As String, _
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cContent As String, _
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cNickName As String, _
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cExtent As String) As String
    ''' <summary>
    ''' Returns all available gateway entries as one string, one entry per CRLF-separated line.
    ''' </summary>
    Private Declare Function GetGatewayList Lib "kkstar_sms.dll" () As String
    ''' <summary>
    ''' Set by the caller before the form loads; InitSystemParameter copies it into the phone box.
    ''' </summary>
    Public _mPhone As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on Load, so it prefills the form from the stored account settings and _mPhone.
    ''' </summary>
    Private Sub InitSystemParameter()
        '——1 系统参数

        txtUserName.Text = DrataLioSystemPara.curMesUserName
        txtPassword.Text = DrataLioSystemPara.curMesPassWord
        txtNickName.Text = DrataLioSystemPara.curMesNickName
        cmbGateway.Text = DrataLioSystemPara.curMesGateWay
        txtPhone.Text = _mPhone


    End Sub
    Private Sub SendMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character 27 is Escape.
        If e.KeyChar = Chr(27) Then
            Me.DialogResult = DialogResult.Cancel '窗体关闭
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim cResult, cGateWay, cUserName, cPassword, cPhone, cContent, cNickName, cExtent As String
        ' Only the first 16 characters are the gateway name; Trim strips the padding before the
        ' limit digits.
        cGateWay = Trim(Strings.Left(cmbGateway.Text, 16))
        cUserName = Trim(txtUserName.Text)
        cPassword = Trim(txtPassword.Text)
        cPhone = Trim(txtPhone.Text)
        cContent = edtSms.Text
        cNickName = Trim(txtNickName.Text)
        cExtent = ""
        ' Password and nickname may be empty. If any of the four checked fields is empty, the
        ' click does nothing and shows no message.
        If Len(cGateWay) > 0 And Len(cUserName) > 0 And Len(cPhone) > 0 And Len(cContent) > 0 Then
            ' The last three characters of the gateway entry give the per-message limit, so an
            ' entry ending in "070" gives 70. An entry that does not end in three digits sets no
            ' limit.
            Dim nMaxCount As Integer
            If Integer.TryParse(Strings.Right(cmbGateway.Text, 3), nMaxCount) AndAlso cContent.Length > nMaxCount Then
                ' The prompt warns that the text is over the limit and will go out as several
                ' messages. Any answer but Yes returns without sending.
                If (MessageBox.Show("你的内容超过了" & nMaxCount & "个汉字,将分多条发送,继续么?", "系统提示", MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes) Then
                    Return
                End If
            End If
            cResult = SendSms(cGateWay, cUserName, cPassword, cPhone, cContent, cNickName, cExtent)
            ' The gateway's reply is shown; only one that reports the message sent closes the dialog.
            lblError.Text = cResult
            If Strings.Left(cResult, 4) = "发送成功" Then Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub XpButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton1.Click
        '取网关列表
        '先清空列表中数据
        Dim curGatewayString, listGateway() As String
        Dim i As Integer
        Dim curCharCount As String
        curGatewayString = GetGatewayList()
        ' A trailing CRLF would add an empty last entry to the list.
        listGateway = Split(curGatewayString, vbCrLf)
        cmbGateway.Items.Clear()
        For i = 0 To listGateway.Length - 1
            cmbGateway.Items.Add(listGateway(i))
        Next i
        ' Clearing the items also loses the current text, so the saved gateway is put back.
        cmbGateway.Text = DrataLioSystemPara.curMesGateWay '我记住这个网管信息的 :P

        ' Requires at least 4 characters before taking the last 3 as the limit. For example, a
        ' saved entry ending in "070" shows 070.
        If Not DrataLioSystemPara.curMesGateWay Is Nothing AndAlso DrataLioSystemPara.curMesGateWay.Length > 3 Then
            curCharCount = DrataLioSystemPara.curMesGateWay.Substring(DrataLioSystemPara.curMesGateWay.Length - 3)
            lblError.Text = "单条最大字符数:" & curCharCount
        End If
    End Sub

    Private Sub XpButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton2.Click
        Dim cGateWay As String
        Dim sURL As String
        cGateWay = Trim(Strings.Left(cmbGateway.Text, 16))
        If cGateWay = "" Then
            MessageBox.Show("请选择网关!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Select Case cGateWay
            Case "139130.net"
                sURL = "http://sms.139130.net/"
            Case "263.net"
                sURL = "http://www.263.net/"
            Case "139000.com"
                sURL = "http://www.139000.com"
            Case "smschina-fee"
                sURL = "http://www.smschina.com/"
            Case "smschina-point"
                sURL = "http://www.smschina.com/"
            Case "mfun86-point"
                sURL = "http://www.mfun86.com/"
            Case "mfun86-fee"
                sURL = "http://www.mfun86.com/"
            Case "sohu.com"
                sURL = "http://www.sohu.com/"
            Case "sz1860.com"
                sURL = "http://www.sz1860.com/"
            Case "onest.net"
                sURL = "http://sms.onest.net/"
            Case "sina.com"
                sURL = ""
            Case "zju.edu"
                sURL = ""
            Case Else
                sURL = "http://" & cGateWay
        End Select

        ' Any exception from starting the page is swallowed, so the dialog stays open with no
        ' message.
        Try
            System.Diagnostics.Process.Start(sURL)
        Catch ee As Exception

        End Try
    End Sub

    Private Sub cmbGateway_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGateway.SelectedIndexChanged
        Dim tmpGateway As String = cmbGateway.Text
        Dim curCharCount As String
        If Not tmpGateway = "" Then
            ' Strings.Right returns the whole text when it is shorter than 3 characters. Unlike
            ' the check in XpButton1_Click, short entries are therefore shown as they are.
            curCharCount = Strings.Right(tmpGateway, 3)
            lblError.Text = "单条最大字符数:" & curCharCount
        End If
    End Sub

    Private Sub SendMes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitSystemParameter()
    End Sub

End Class
