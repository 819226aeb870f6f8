' Drives the whole program through card reading and writing and through short-message sending.
' Card tests write a tab-separated card file and point DRATALIO_SIM_CARD at it. They then click
' toolbar commands and Pump until the result appears, and WaitForCard lets the reader go idle. The
' asserts read the data tables, panel labels, grid and the card file itself. Gateway tests name a
' gateway list and an outbox file through environment variables, then check what the message panel
' and the send dialog report and what lands in the outbox. Each test closes the program in
' Finally, even when an assert fails.
Imports System.Reflection

Public Class CardAndSmsTests

    ''' <summary>
    ''' Each line is a tab-separated record tagged NUMBER, ADN_SLOTS, SMS_SLOTS, ADN or SMS. The
    ''' slot count 5 is what the phone panel reports as capacity, and mMoreLines appends further
    ''' records after the single ADN entry and the single SMS entry.
    ''' </summary>
    Private Function WriteCard(Optional ByVal mMoreLines As String = "") As String
        Dim mCard As String = TempFile("card.txt")
        File.WriteAllText(mCard, "NUMBER" & vbTab & "13811112222" & vbLf & "ADN_SLOTS" & vbTab & "5" & vbLf & "SMS_SLOTS" & vbTab & "4" & vbLf &
                          "ADN" & vbTab & "1" & vbTab & "周八" & vbTab & "13122223333" & vbLf &
                          "SMS" & vbTab & "2" & vbTab & "1" & vbTab & "2026-11-20 09:30:00" & vbTab & "13122223333" & vbTab & "晚上见" & vbLf & mMoreLines)
        ' Set before StartProgram, so the program finds this card whenever a test reads or writes
        ' it.
        Environment.SetEnvironmentVariable("DRATALIO_SIM_CARD", mCard)
        Return mCard
    End Function

    Private Sub WaitForCard(ByVal mForm As MainForm)
        ' Returns once the operation state is back to 无 and the reader is not busy. The extra
        ' DoEvents lets messages queued at the end of the card work run before the asserts.
        Pump(Function() DrataLioOperate = EnumOpterate.无 AndAlso Not mForm._OperateHeadSet.SystemBuzy)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ReadingCardAddsPhoneBookAndShowsCapacityAndNumber()
        WriteCard()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButPhone.PerformClick()
            ClickToolBar(mForm, "读手机卡")
            ' The read finishes while messages are pumped, so the test waits for the new contact
            ' before waiting for the reader to go idle.
            Pump(Function() DrataLioManageInfo.FindMangeID("周八") <> -1)
            WaitForCard(mForm)
            Assert.Single(DrataLioManageInfo.m_TablePhone.Select("colPhoneCode = '13122223333'"))
            ' Label1 carries both the capacity from ADN_SLOTS and the card's own NUMBER.
            Assert.Contains("当前手机卡最大容量：5", mForm._PhoneForm.Label1.Text)
            Assert.Contains("13811112222", mForm._PhoneForm.Label1.Text)
            ' The contact read from the card is placed in the 全体人员 group, which the tree rebuild
            ' in OnFinishedCard shows.
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\全体人员\周八"))
            ' The counts go to the panel that read the card.
            Assert.DoesNotContain("当前手机卡最大容量：5", mForm._MessageForm.Label1.Text)
            ' One phone row, counted from the phone grid because OnFinishedCard binds the grid of
            ' the panel shown last.
            Assert.Equal("记录数: 1", mForm.StatusBarPanel3.Text)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAPhoneAfterReadingTheCardDeletesTheChosenRow()
        ' Adds two more phone entries, so the grid holds three numbers.
        WriteCard("ADN" & vbTab & "2" & vbTab & "王小明" & vbTab & "13912345678" & vbLf & "ADN" & vbTab & "3" & vbTab & "李华" & vbTab & "075588886666" & vbLf)
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButPhone.PerformClick()
            ClickToolBar(mForm, "读手机卡")
            Pump(Function() DrataLioManageInfo.FindMangeID("李华") <> -1)
            WaitForCard(mForm)
            ' Sorted by number, 王小明's row is the last; sorted by ID, 李华's is.
            Dim mGrid As DataGrid = mForm._PhoneForm.DataGrid1
            ' Row 2, column 1 is the name cell of the third row. The numbers sort as text 0755… <
            ' 131… < 139…, so the 139 number is last.
            Assert.Equal("王小明", mGrid(2, 1))
            mGrid.CurrentCell = New DataGridCell(2, 1)
            ' The confirmation box takes the focus from the grid, which ends its edit.
            mGrid.EndEdit(mGrid.TableStyles(0).GridColumnStyles(1), 2, False)
            ' The answer to the delete confirmation is queued before the click that raises it.
            AnswerMessage()
            ClickToolBar(mForm, "删除电话")
            ' Only the chosen row goes; the row that sorts last by ID stays.
            Assert.Empty(DrataLioManageInfo.m_TablePhone.Select("colPhoneCode = '13912345678'"))
            Assert.Single(DrataLioManageInfo.m_TablePhone.Select("colPhoneCode = '075588886666'"))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub MessageAddedWithTheDialogIsWrittenToTheCard()
        Dim mCard As String = WriteCard()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButMes.PerformClick()
            ' The answer is queued before 添加短信 opens FrmMes modally. ChkWrite marks the message to
            ' go on the card.
            Answer(Sub(f)
                       CType(f, FrmMes).TxtPhone.Text = "13900000009"
                       CType(f, FrmMes).TxtItem.Text = "明早出发"
                       CType(f, FrmMes).ChkWrite.Checked = True
                       CType(f, FrmMes).ButOK.PerformClick()
                   End Sub)
            ClickToolBar(mForm, "添加短信")
            ClickToolBar(mForm, "写手机卡")
            ' An empty slot (type 0) is not written to the card.
            Pump(Function() File.ReadAllText(mCard).Contains("明早出发"))
            WaitForCard(mForm)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub WritingCardStoresMarkedRowsAndBlanksTheRestThenReadsThemBack()
        Dim mCard As String = WriteCard()
        Dim mForm As MainForm = StartProgram()
        Try
            ' One message is marked for the card and one is not. The card's own entries were never
            ' read in, so writing must blank them.
            DrataLioManageInfo.AddPhone("吴九", "13255556666", True)
            DrataLioManageInfo.AddMsg("带上资料", "13255556666", New DateTime(2026, 12, 1, 8, 15, 0), 7, True)
            DrataLioManageInfo.AddMsg("不写卡", "13255556666", Now, 1, False)
            mForm.ButMes.PerformClick()
            ' Messages and the phone book are written in separate runs, and each run is waited out
            ' before the next starts.
            ClickToolBar(mForm, "写手机卡")
            Pump(Function() File.ReadAllText(mCard).Contains("带上资料"))
            WaitForCard(mForm)
            mForm.ButPhone.PerformClick()
            ClickToolBar(mForm, "写手机卡")
            Pump(Function() File.ReadAllText(mCard).Contains("吴九"))
            WaitForCard(mForm)
            Dim mText As String = File.ReadAllText(mCard)
            ' The marked message keeps its type 7 and its time to the second. The card's old
            ' message, the unmarked message and the old phone entry are gone from the file.
            Assert.Contains("SMS" & vbTab & "0" & vbTab & "7" & vbTab & "2026-12-01 08:15:00" & vbTab & "13255556666" & vbTab & "带上资料", mText)
            Assert.DoesNotContain("晚上见", mText)
            Assert.DoesNotContain("不写卡", mText)
            Assert.Contains(vbTab & "吴九" & vbTab & "13255556666", mText)
            Assert.DoesNotContain("周八", mText)

            ' With the table emptied, every row after the read comes from the card.
            DrataLioManageInfo.m_TableMsg.Clear()
            mForm.ButMes.PerformClick()
            ClickToolBar(mForm, "读手机卡")
            Pump(Function() DrataLioManageInfo.m_TableMsg.Rows.Count > 0)
            WaitForCard(mForm)
            Assert.Equal("带上资料", DrataLioManageInfo.m_TableMsg.Rows(0).Item("colItem"))
            Assert.Equal(New DateTime(2026, 12, 1, 8, 15, 0), DrataLioManageInfo.m_TableMsg.Rows(0).Item("colTime"))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ReadingWithNoCardSaysSo()
        ' Points at a file that is never created, so the reader finds no card.
        Environment.SetEnvironmentVariable("DRATALIO_SIM_CARD", TempFile("missing.txt"))
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButPhone.PerformClick()
            ' mMessage stays Nothing until a message box is shown, which Pump waits for.
            Dim mMessage As Func(Of String) = AnswerMessage()
            ClickToolBar(mForm, "读手机卡")
            Pump(Function() mMessage() IsNot Nothing)
            Assert.Contains("读卡器无卡", mMessage())
            WaitForCard(mForm)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub CardWorkAfterTheReaderFailedToStartEndsIdle()
        WriteCard()
        Dim mForm As MainForm = StartProgram()
        Try
            ' As InitHeadSetCard leaves it when the reader does not start.
            GetType(OperateHeadSet).GetField("mblnInitSuccess", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(mForm._OperateHeadSet, False)
            mForm.ButPhone.PerformClick()
            ClickToolBar(mForm, "读手机卡")
            Pump(Function() mForm._PhoneForm.DataGrid1.DataSource IsNot Nothing)
            WaitForCard(mForm)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub WritingANumberTheCardRefusesSaysSo()
        WriteCard()
        Dim mForm As MainForm = StartProgram()
        Try
            ' Unlike the digits-only numbers elsewhere in these tests, this number holds a dash.
            DrataLioManageInfo.AddPhone("钱七", "0755-88886666", True)
            mForm.ButPhone.PerformClick()
            Dim mMessage As Func(Of String) = AnswerMessage()
            ClickToolBar(mForm, "写手机卡")
            Pump(Function() mMessage() IsNot Nothing)
            Assert.Contains("不能正确写入电话本", mMessage())
            WaitForCard(mForm)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    Private Function SetUpGateway() As String
        Dim mList As String = TempFile("gateways.txt")
        ' Three gateway entries: the first two carry a number after the name and the last carries
        ' none, which the send tests use to get a refusal.
        File.WriteAllText(mList, "sina.com        070" & vbLf & "onest.net       140" & vbLf & "263.net" & vbLf)
        Environment.SetEnvironmentVariable("KKSTAR_SMS_GATEWAYS", mList)
        Dim mOutbox As String = TempFile("outbox.txt")
        ' The outbox is not created here, so its absence after a refused send shows that nothing
        ' was written.
        Environment.SetEnvironmentVariable("KKSTAR_SMS_OUTBOX", mOutbox)
        Return mOutbox
    End Function

    <Fact>
    Public Sub MessagePanelListsGatewaysAndSendsToOutbox()
        Dim mOutbox As String = SetUpGateway()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButMes.PerformClick()
            Dim mPanel As MessageForm = mForm._MessageForm
            ' XpButton1 loads the gateway list into cmbGateway, one item per line.
            mPanel.XpButton1.PerformClick()
            Assert.Equal(3, mPanel.cmbGateway.Items.Count)
            mPanel.cmbGateway.SelectedIndex = 0
            mPanel.txtUserName.Text = "user"
            mPanel.txtPhone.Text = "13900000009"
            mPanel.edtSms.Text = "会议改期"
            mPanel.Button1.PerformClick()
            Assert.Contains("发送成功", mPanel.lblError.Text)
            Assert.Contains("13900000009", File.ReadAllText(mOutbox))
            ' An entry with no limit is sent whole; the gateway's refusal is shown.
            mPanel.cmbGateway.SelectedIndex = 2
            mPanel.Button1.PerformClick()
            Assert.Contains("发送失败", mPanel.lblError.Text)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub SendDialogFromPhoneBookSendsAndNeedsANumber()
        Dim mOutbox As String = SetUpGateway()
        Dim mForm As MainForm = StartProgram()
        Try
            DrataLioManageInfo.AddPhone("郑十", "13011110000", True)
            mForm.ButPhone.PerformClick()
            ' Selecting the first row makes the send dialog start with that row's number.
            mForm._PhoneForm.DataGrid1.CurrentCell = New DataGridCell(0, 1)
            Dim mSent As DialogResult
            Answer(Sub(f)
                       Dim mSend As SendMes = CType(f, SendMes)
                       Assert.Equal("13011110000", mSend.txtPhone.Text)
                       ' With the phone box emptied, no send happens and the outbox file is still
                       ' absent.
                       mSend.XpButton1.PerformClick()
                       mSend.cmbGateway.SelectedIndex = 1
                       mSend.txtUserName.Text = "user"
                       mSend.edtSms.Text = "你好"
                       mSend.txtPhone.Text = ""
                       mSend.Button1.PerformClick()
                       Assert.False(File.Exists(mOutbox))
                       ' A send that the gateway refuses keeps the dialog open and shows why.
                       mSend.txtPhone.Text = "13011110000"
                       mSend.cmbGateway.SelectedIndex = 2
                       mSend.Button1.PerformClick()
                       Assert.Equal(DialogResult.None, mSend.DialogResult)
                       Assert.Contains("发送失败", mSend.lblError.Text)
                       ' Only the accepted send closes the dialog with OK. mSent is read after
                       ' ClickToolBar returns.
                       mSend.cmbGateway.SelectedIndex = 1
                       mSend.Button1.PerformClick()
                       mSent = mSend.DialogResult
                   End Sub)
            ClickToolBar(mForm, "发送短信")
            Assert.Equal(DialogResult.OK, mSent)
            ' The outbox line holds the gateway, the user name and the number as tab-separated
            ' fields.
            Assert.Contains(vbTab & "onest.net" & vbTab & "user" & vbTab & "13011110000" & vbTab, File.ReadAllText(mOutbox))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub
End Class
