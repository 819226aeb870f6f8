''' <summary>
''' Tests for the contact tables and for the picture and card panels that edit them: edits, merges
''' from saved files, group deletion and city post codes. Each test starts the program with
''' StartProgram, which resets the shared records, and closes it in Finally so the next test starts
''' from the same data. The merge tests save the tables to a temp file, change the open data, then
''' read the file back with ReadSerializeDataAdd or the 导入 button. They then check that IDs were
''' renumbered and that links between rows were kept. Dialogs are answered by queued answers, in the
''' order they appear.
''' </summary>
Public Class ManageInfoTests

    <Fact>
    Public Sub EditedContactKeepsEveryEditedPhone()
        Dim mForm As MainForm = StartProgram()
        Try
            ' Init clears the shared card record, so only the fields set next go into the new
            ' contact.
            DrataLioFormInfo.Init()
            DrataLioFormInfo.mName = "张三"
            DrataLioFormInfo.mWriteCardPhone = "13800000001"
            DrataLioFormInfo.mHomePhone = "0755111"
            DrataLioFormInfo.mMobilePhoneMain = "13900000002"
            DrataLioManageInfo.AddMangeInfoTable()
            ' The contact is reloaded from the tables before the edit, so EditMangeInfoTable
            ' starts from the stored record, with the write-card phone left untouched.
            DrataLioManageInfo.GetMangeInfo("张三")
            DrataLioFormInfo.mHomePhone = "0755999"
            DrataLioFormInfo.mMobilePhoneMain = "13911111111"
            DrataLioManageInfo.EditMangeInfoTable()
            DrataLioManageInfo.GetMangeInfo("张三")
            Assert.Equal("0755999", DrataLioFormInfo.mHomePhone)
            Assert.Equal("13911111111", DrataLioFormInfo.mMobilePhoneMain)
            ' The untouched write-card number must survive alongside the two changed ones.
            Assert.Equal("13800000001", DrataLioFormInfo.mWriteCardPhone)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub MergedPictureStaysWithItsContact()
        Dim mFile As String = TempFile("pictures.dat")
        Dim mForm As MainForm = StartProgram()
        Try
            ' 李四 is added before 张三, so in the saved file 张三 holds the higher of the two new IDs.
            DrataLioManageInfo.AddPhone("李四", "13100000004", True)
            DrataLioManageInfo.AddPhone("张三", "13100000003", True)
            DrataLioPic.Init()
            DrataLioPic.mPath = "zhangsan.png"
            DrataLioPic.mMangeID = DrataLioManageInfo.FindMangeID("张三")
            DrataLioManageInfo.AddPic()
            ' The same password, "pw", must be given again to merge the file.
            DrataLioManageInfo.SerializeData(mFile, "pw")
        Finally
            CloseProgram(mForm)
        End Try

        ' A fresh start resets the tables, so only the file links the picture to 张三.
        mForm = StartProgram()
        Try
            ' 王二 takes the next ID, so the file's 张三 ID is 李四's here.
            DrataLioManageInfo.AddPhone("王二", "13100000002", True)
            Assert.True(DrataLioManageInfo.ReadSerializeDataAdd(mFile, "pw"))
            Dim mPic() As DataRow = DrataLioManageInfo.m_TablePic.Select("colPath = 'zhangsan.png'")
            ' The merged picture must follow the ID 张三 has in this session, not the ID stored in
            ' the file.
            Assert.Equal(DrataLioManageInfo.FindMangeID("张三"), CInt(mPic(0).Item("colIDMange")))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub MergedRowsTakeNewIDs()
        Dim mFile As String = TempFile("ids.dat")
        Dim mForm As MainForm = StartProgram()
        Try
            With DrataLioManageInfo
                .AddPhone("赵六", "13600000006", True)
                .AddMsg("早上好", "13600000006", Now, 1, False)
                Dim mID As Integer = .FindMangeID("赵六")
                ' Each of the five tables gets one row before saving, so after the merge each
                ' should hold two.
                .m_TablePic.Rows.Add(Nothing, "zhao.png", Now, "", 1, mID)
                .m_TableAwake.Rows.Add(Nothing, Now, "回电话", False, False, False)
                .m_TableAffair.Rows.Add(Nothing, Now, "签合同", "", "赵六", mID)
                .SerializeData(mFile, "")
                ' A number new here, so that the file's phone row is merged too.
                .m_TablePhone.Rows(0).Item("colPhoneCode") = "13600000007"
                Assert.True(.ReadSerializeDataAdd(mFile, ""))
                For Each mTable As DataTable In New DataTable() {.m_TableMsg, .m_TablePhone, .m_TablePic, .m_TableAwake, .m_TableAffair}
                    ' Two distinct colID values per table mean each merged row took a fresh ID. A
                    ' reused ID would count only one.
                    Assert.Equal(2, mTable.Rows.Cast(Of DataRow)().Select(Function(r) r.Item("colID")).Distinct().Count())
                Next
            End With
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ImportWithNoContactLeftNumbersContactsFromOne()
        Dim mFile As String = TempFile("nocontact.dat")
        Dim mForm As MainForm = StartProgram()
        Try
            DrataLioManageInfo.SerializeData(mFile, "")
            DrataLioManageInfo.DelMangeInfoTable()
            ' The second call runs on tables that are already empty.
            DrataLioManageInfo.DelMangeInfoTable()
            AnswerFile(mForm.OpenFileDialog1, mFile)
            AnswerInput("")
            mForm.ButClick("导入")
            ' With no contact left, the first imported contact is numbered 1.
            Assert.Equal(1, DrataLioManageInfo.FindMangeID("星河电子"))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub PictureAddedFromThePanelIsSavedForTheChosenContact()
        Dim mForm As MainForm = StartProgram()
        Try
            ' A save file is set so that the 保存 click below needs no dialog.
            DrataLioState.curSaveFile = TempFile("picture.dat")
            mForm.ButPic.PerformClick()
            ClickToolBar(mForm, "添加")
            Dim mPanel As PictureForm = mForm._PictureForm
            ' XpButton1 opens a FindMangeID chooser that blocks until closed, so the answer
            ' choosing 远航信息 and pressing ButOK is queued before the click.
            Answer(Sub(f)
                       CType(f, FindMangeID).LstMange.SelectedItem = "远航信息"
                       CType(f, FindMangeID).ButOK.PerformClick()
                   End Sub)
            mPanel.XpButton1.PerformClick()
            Assert.Equal("远航信息", mPanel.TxtPicName.Text)
            mPanel.TxtPicPath.Text = "logo.png"
            mPanel.TxtPicRemark.Text = "标志"
            ClickToolBar(mForm, "保存")
            Dim mPic() As DataRow = DrataLioManageInfo.m_TablePic.Select("colPath = 'logo.png'")
            ' The saved row links to the chosen contact's ID and keeps the remark typed in the
            ' panel.
            Assert.Equal(DrataLioManageInfo.FindMangeID("远航信息"), CInt(mPic(0).Item("colIDMange")))
            Assert.Equal("标志", mPic(0).Item("colRemark"))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingAPictureShowsItOrNoneWhenItsFileIsGone()
        Dim mImage As String = TempFile("shown.png")
        ' A real 4x4 image is written, so one row points at a loadable file. The second row's path
        ' was just deleted by TempFile, so that file does not exist.
        Call New Bitmap(4, 4).Save(mImage)
        Dim mForm As MainForm = StartProgram()
        Try
            Dim mID As Integer = DrataLioManageInfo.FindMangeID("星河电子")
            DrataLioManageInfo.m_TablePic.Rows.Add(Nothing, mImage, Now, "", 1, mID)
            DrataLioManageInfo.m_TablePic.Rows.Add(Nothing, TempFile("gone.png"), Now, "", 1, mID)
            mForm.ButPic.PerformClick()
            Dim mPanel As PictureForm = mForm._PictureForm
            ' Moving to row 1, the missing file, must leave the picture box empty rather than
            ' fail. Row 0 then loads the saved image.
            mPanel.DataGrid3.CurrentCell = New DataGridCell(1, 1)
            Assert.Null(mPanel.PictureBox1.Image)
            mPanel.DataGrid3.CurrentCell = New DataGridCell(0, 1)
            Assert.NotNull(mPanel.PictureBox1.Image)
        Finally
            CloseProgram(mForm)
            ' Mono's file dialogs, which later tests open here, hang making thumbnails of images.
            File.Delete(mImage)
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAGroupDeletesItsSubgroupsButNotGroupsThatShareItsStart()
        Dim mForm As MainForm = StartProgram()
        Try
            With DrataLioManageInfo
                .AddGroupType("人员分组\同学\大学")
                ' 人员分组\同学会 begins with the same characters as 人员分组\同学 but is not beneath it, so
                ' deleting the group must match whole path parts.
                .AddGroupType("人员分组\同学会")
                .DelGroupAndGroupTypeByNode(.FindGroupIDType("人员分组\同学"))
                ' -1 means no group with that path remains.
                Assert.Equal(-1, .FindGroupIDType("人员分组\同学"))
                Assert.Equal(-1, .FindGroupIDType("人员分组\同学\大学"))
                Assert.NotEqual(-1, .FindGroupIDType("人员分组\同学会"))
            End With
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub PickingCityWhileEditingFillsItsPostCode()
        Dim mForm As MainForm = StartProgram()
        Try
            DrataLioState.curSaveFile = TempFile("city.dat")
            Dim mCard As InformationForm = mForm._InformationForm
            ClickToolBar(mForm, "编辑")
            ' 北京 is picked first, then 广东, so that 深圳 is chosen from a city list refilled after a
            ' province change.
            mCard.ComProvince.SelectedItem = "北京"
            mCard.ComProvince.SelectedItem = "广东"
            mCard.ComCity.SelectedItem = "深圳"
            Assert.Equal("518000", mCard.TxtPostCode.Text)
            ClickToolBar(mForm, "保存")
            ' Saving copies the card's city and post code into the shared record.
            Assert.Equal("518000", DrataLioFormInfo.mPostCode)
            Assert.Equal("深圳", DrataLioFormInfo.mCity)
            ' With no city chosen the post code stays.
            mCard.ComCity.SelectedIndex = -1
            Assert.Equal("518000", mCard.TxtPostCode.Text)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub
End Class
