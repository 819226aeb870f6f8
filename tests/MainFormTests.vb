Imports System.Reflection

Public Class MainFormTests

    <Fact>
    Public Sub StartShowsTreeAndFirstContactCard()
        ' StartProgram resets the shared records and runs InitSystem before showing the form, so
        ' the tree and card checked below come only from the program's starting data.
        Dim mForm As MainForm = StartProgram()
        Try
            Assert.Equal("敏于行个人信息管理平台", mForm.Text)
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\全体人员\星河电子"))
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\商务\远航信息"))
            ' The card's text boxes are read directly, so the check covers what the shown panel
            ' holds rather than the stored record.
            Dim mCard As InformationForm = mForm._InformationForm
            Assert.True(mCard.Visible)
            Assert.Equal("星河电子", mCard.TxTName.Text)
            Assert.Equal("广东", mCard.TxtProvince.Text)
            Assert.Equal("深圳", mCard.TxtCity.Text)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub StartWithAnUnreadableCityFileListsNoProvince()
        ' The city list comes from CityInfo.bin beside the program assembly. Its bytes are saved
        ' first and written back in Finally, because every later StartProgram would otherwise read
        ' the broken file.
        Dim mCityFile As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "CityInfo.bin")
        Dim mSaved() As Byte = File.ReadAllBytes(mCityFile)
        Dim mForm As MainForm = Nothing
        Try
            ' Writing text instead of deleting keeps the file present but unreadable. StartProgram
            ' must then succeed with an empty province list rather than throw.
            File.WriteAllText(mCityFile, "not a city list")
            mForm = StartProgram()
            Assert.Empty(mForm._InformationForm.ComProvince.Items)
        Finally
            File.WriteAllBytes(mCityFile, mSaved)
            ' mForm is still Nothing if StartProgram itself threw, so the close is guarded.
            If mForm IsNot Nothing Then CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub EachMainWorkButtonShowsItsPanelAndToolbar()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButPhone.PerformClick()
            Assert.True(mForm._PhoneForm.Visible)
            Assert.False(mForm._InformationForm.Visible)
            ' Joining the button texts with spaces checks both the set of toolbar buttons and
            ' their order in one comparison.
            Assert.Equal("添加电话 编辑电话 删除电话 读手机卡 写手机卡 发送短信", String.Join(" ", mForm.ToolBar1.Buttons.Cast(Of ToolBarButton)().Select(Function(b) b.Text)))
            mForm.ButMes.PerformClick()
            Assert.True(mForm._MessageForm.Visible)
            mForm.ButPic.PerformClick()
            Assert.True(mForm._PictureForm.Visible)
            ' The picture panel's four buttons replace the phone panel's six, so the toolbar is
            ' rebuilt on each switch.
            Assert.Equal("添加 编辑 删除 保存", String.Join(" ", mForm.ToolBar1.Buttons.Cast(Of ToolBarButton)().Select(Function(b) b.Text)))
            mForm.ButView.PerformClick()
            Assert.True(mForm._InformationForm.Visible)
            ' DrataLioOperate is shared state, so going back to the view panel must reset the
            ' operation mode as well as swap the visible panel.
            Assert.Equal(EnumOpterate.查看信息, DrataLioOperate)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ContactAddedAndSavedFromTheToolbarJoinsTheTreeAndTheFile()
        Dim mForm As MainForm = StartProgram()
        Try
            ' curSaveFile points at a fresh temp file and no dialog answer is queued, so the 保存
            ' click below is expected to write straight there.
            DrataLioState.curSaveFile = TempFile("added.dat")
            ' ClickToolBar raises the toolbar's ButtonClick through the protected OnButtonClick,
            ' as a real click would.
            ClickToolBar(mForm, "添加")
            Assert.Equal(EnumOpterate.添加信息, DrataLioOperate)
            mForm._InformationForm.TxTName.Text = "张三"
            mForm._InformationForm.TxtWritePhone.Text = "13800000001"
            ClickToolBar(mForm, "保存")
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\全体人员\张三"))
            ' After a save the unsaved-changes flag must be cleared.
            Assert.False(mForm._blnIsEdit)
            Assert.True(File.Exists(DrataLioState.curSaveFile))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub SelectingContactNodeLoadsItsCardAndPhones()
        Dim mForm As MainForm = StartProgram()
        Try
            ' Two contacts get phones so the filter has another contact's row to exclude.
            ' InitTreeView rebuilds the tree from the changed tables before a node is selected.
            DrataLioManageInfo.AddPhone("远航信息", "0755123", True)
            DrataLioManageInfo.AddPhone("郑十", "13011110000", True)
            mForm.InitTreeView()
            mForm.TreeView1.SelectedNode = FindNode(mForm.TreeView1.Nodes, "人员分组\商务\远航信息")
            Assert.Equal("远航信息", mForm._InformationForm.TxTName.Text)
            Assert.Equal("0755123", mForm._InformationForm.TxtWritePhone.Text)
            ' Selecting a contact node filters the shared phone table by that contact's ID and
            ' colIsWrite. The filter string is compared exactly, spacing included.
            Assert.Equal("colIDMange= " & DrataLioFormInfo.mID & " and colIsWrite ", DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter)
            ' The phone panel, shown afterwards, lists that contact's numbers alone.
            mForm.ButPhone.PerformClick()
            ' Showing the phone panel must keep the contact filter rather than reset it. The
            ' status bar then counts the one 0755123 row.
            Assert.Equal("colIDMange= " & DrataLioFormInfo.mID & " and colIsWrite ", DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter)
            Assert.Equal("记录数: 1", mForm.StatusBarPanel3.Text)
            mForm.TreeView1.SelectedNode = FindNode(mForm.TreeView1.Nodes, "人员分组\商务")
            ' Selecting a group node drops the contact part of the filter and leaves only
            ' colIsWrite.
            Assert.Equal("colIsWrite", DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub PhoneGridNamesTheTypeOfEachNumber()
        Dim mForm As MainForm = StartProgram()
        Try
            ' The five-argument AddPhone gives the row an explicit contact ID and an EnumRelation
            ' type, so the type column has a name to draw.
            DrataLioManageInfo.AddPhone("0755111", "远航信息", True, DrataLioManageInfo.FindMangeID("远航信息"), EnumRelation.住宅电话)
            mForm.ButPhone.PerformClick()
            mForm.TreeView1.SelectedNode = FindNode(mForm.TreeView1.Nodes, "人员分组\商务\远航信息")
            Dim mGrid As DataGrid = mForm._PhoneForm.DataGrid1
            Dim mColumn As DataGridColumnStyle = mGrid.TableStyles(0).GridColumnStyles("colIDPhoneType")
            Assert.IsType(Of DataGridPhoneColumn)(mColumn)
            ' The cell is filled red; the type name is drawn over it.
            Dim mBitmap As New Bitmap(100, 20)
            ' Paint is protected, so the overload taking graphics, bounds, currency manager and
            ' row number is found by reflection.
            Dim mPaint As MethodInfo = GetType(DataGridPhoneColumn).GetMethod("Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Graphics), GetType(Rectangle), GetType(CurrencyManager), GetType(Integer)}, Nothing)
            mPaint.Invoke(mColumn, New Object() {Graphics.FromImage(mBitmap), New Rectangle(0, 0, 100, 20), mGrid.BindingContext(mGrid.DataSource, mGrid.DataMember), 0})
            ' Scans pixels 0 to 1999, the top 20 rows of the 100-wide bitmap; for example i = 250
            ' gives x = 50, y = 2. Any pixel that is not pure red shows text was drawn over the
            ' fill.
            Assert.Contains(Enumerable.Range(0, 2000).Select(Function(i) mBitmap.GetPixel(i Mod 100, i \ 100).ToArgb()), Function(c) c <> Color.Red.ToArgb())
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub DroppingContactOnGroupAddsItThere()
        Dim mForm As MainForm = StartProgram()
        Try
            Dim mTarget As TreeNode = FindNode(mForm.TreeView1.Nodes, "人员分组\亲友")
            ' DragEventArgs carries screen coordinates, so the point is converted from the tree's
            ' client area. Five pixels in at mid-height lands on the 亲友 node.
            Dim mPoint As Point = mForm.TreeView1.PointToScreen(New Point(mTarget.Bounds.X + 5, mTarget.Bounds.Y + mTarget.Bounds.Height \ 2))
            Dim mData As New DataObject(DataFormats.Text, DrataLioManageInfo.FindMangeID("星河电子").ToString)
            Dim mArgs As New DragEventArgs(mData, 0, mPoint.X, mPoint.Y, DragDropEffects.Copy, DragDropEffects.Copy)
            ' OnDragDrop is protected on Control, so it is invoked by reflection to raise DragDrop
            ' without a real mouse drag.
            GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mForm.TreeView1, New Object() {mArgs})
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\亲友\星河电子"))
            ' A drop counts as an unsaved change.
            Assert.True(mForm._blnIsEdit)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub SavedFileOpensWithItsPasswordAndRefusesAnother()
        Dim mFile As String = TempFile("backup.dat")
        Dim mForm As MainForm = StartProgram()
        Try
            DrataLioManageInfo.AddPhone("王五", "13500000005", True)
            ' Answers are taken in the order the dialogs appear: first the save file dialog, then
            ' the password InputBox.
            AnswerFile(mForm.SaveFileDialog1, mFile)
            AnswerInput("secret")
            mForm.ButClick("保存")
            Assert.Equal(mFile, DrataLioState.curSaveFile)

            ' The tables are emptied first, so the later tree check passes only if the file was
            ' really loaded.
            DrataLioManageInfo.DelMangeInfoTable()
            AnswerFile(mForm.OpenFileDialog1, mFile)
            AnswerInput("wrong")
            ' This answer is queued after the wrong password, so it takes the message box that
            ' follows. The returned function reads the captured text later.
            Dim mMessage As Func(Of String) = AnswerMessage()
            mForm.ButClick("打开")
            Assert.Contains("密码不正确", mMessage())

            AnswerFile(mForm.OpenFileDialog1, mFile)
            AnswerInput("secret")
            mForm.ButClick("打开")
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\全体人员\王五"))
            Assert.Equal("星河电子", mForm._InformationForm.TxTName.Text)
            Assert.EndsWith("backup.dat", mForm.Text)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ImportMergesTheFileIntoTheOpenData()
        Dim mFile As String = TempFile("import.dat")
        Dim mForm As MainForm = StartProgram()
        Try
            DrataLioManageInfo.AddPhone("赵六", "13600000006", True)
            ' Saved with an empty password, which the import's InputBox answer below repeats.
            DrataLioManageInfo.SerializeData(mFile, "")
            DrataLioManageInfo.DelMangeInfoTable()
            mForm.InitTreeView()
            ' With the tables cleared and the tree rebuilt, the starting contact is gone, so its
            ' return proves the import merged it.
            Assert.Null(FindNode(mForm.TreeView1.Nodes, "人员分组\全体人员\星河电子"))
            AnswerFile(mForm.OpenFileDialog1, mFile)
            AnswerInput("")
            mForm.ButClick("导入")
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\全体人员\星河电子"))
            Assert.True(mForm._blnIsEdit)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingStaysOpenWhenTheSaveItAskedForIsCancelled()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm._blnIsEdit = True
            ' With unsaved changes, closing asks whether to save. Yes leads to the save dialog,
            ' and the second answer presses that dialog's private cancelButton.
            Answer(Sub(f) f.DialogResult = DialogResult.Yes)
            Answer(Sub(f) CType(GetType(FileDialog).GetField("cancelButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mForm.SaveFileDialog1), Button).PerformClick())
            mForm.Close()
            ' Cancelling the save must also cancel the close, so the form is not disposed and the
            ' changes stay flagged.
            Assert.False(mForm.IsDisposed)
            Assert.True(mForm._blnIsEdit)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingAfterAViewOperationDoesNotFail()
        Dim mForm As MainForm = StartProgram()
        ' There is no Try/Finally because the close itself is under test. Afterwards the shared
        ' operation returns to 无.
        mForm.OwnOption(EnumOpterate.查看信息)
        mForm.Close()
        Assert.True(mForm.IsDisposed)
        Assert.Equal(EnumOpterate.无, DrataLioOperate)
    End Sub

    <Fact>
    Public Sub DueReminderIsShown()
        Dim mForm As MainForm = StartProgram()
        Try
            ' Init clears the shared reminder record before the item and the mAwakeInLine flag are
            ' set, and AddAwake then stores it.
            DrataLioAwake.Init()
            DrataLioAwake.mItem = "给星河电子回电话"
            DrataLioAwake.mAwakeInLine = True
            DrataLioManageInfo.AddAwake()
            ' A 50 ms interval makes Timer1 fire well within Pump's default ten-second limit.
            mForm.Timer1.Interval = 50
            Dim mMessage As Func(Of String) = AnswerMessage()
            Pump(Function() mMessage() IsNot Nothing)
            Assert.Contains("给星河电子回电话", mMessage())
        Finally
            CloseProgram(mForm)
        End Try
    End Sub
End Class
