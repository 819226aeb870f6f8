''' <summary>
''' Exercises the group, message, phone and contact-picker dialogs through the running main window.
''' Each test queues a handler with Answer before the click that opens a modal dialog, then fills in
''' or cancels the dialog there. Afterwards it checks the data tables, the tree or the panel fields
''' that the dialog should have changed, and it checks that cancelling leaves them as they were.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub GroupDialogPutsEditedContactInCheckedGroup()
        Dim mForm As MainForm = StartProgram()
        Try
            ' MainForm.ButClick only opens the save dialog when curSaveFile is empty, so setting
            ' it keeps saves from blocking on a dialog.
            DrataLioState.curSaveFile = TempFile("groups.dat")
            Dim mCard As InformationForm = mForm._InformationForm
            ' 编辑 fills _mGroupIDArray with the starting contact's group IDs. A cancelled FrmGroup
            ' leaves them alone, so two groups remain.
            mForm._InformationForm.ButClick("编辑")
            Answer(Sub(f) CType(f, FrmGroup).ButCancel.PerformClick())
            mCard.ButGroup.PerformClick()
            Assert.Equal(2, FrmGroup._mGroupIDArray.Count)
            Answer(Sub(f)
                       Dim mGroups As CheckedListBox = CType(f, FrmGroup).LstGroup
                       Assert.Equal("星河电子", CType(f, FrmGroup).LblName.Text)
                       Assert.True(mGroups.GetItemChecked(mGroups.Items.IndexOf("人员分组\商务")))
                       ' Checking another group and pressing OK rebuilds the array from all
                       ' checked items, which 保存 then hands to AddGroup.
                       mGroups.SetItemChecked(mGroups.Items.IndexOf("人员分组\亲友"), True)
                       CType(f, FrmGroup).ButOK.PerformClick()
                   End Sub)
            mCard.ButGroup.PerformClick()
            mCard.ButClick("保存")
            ' The tree rebuilt after the save shows the contact under the newly checked group.
            Assert.NotNull(FindNode(mForm.TreeView1.Nodes, "人员分组\亲友\星河电子"))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub MessageDialogAddsAndEditsMessagesAndCancelAddsNone()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButMes.PerformClick()
            Answer(Sub(f)
                       CType(f, FrmMes).TxtPhone.Text = "13900000009"
                       CType(f, FrmMes).TxtItem.Text = "下午三点见"
                       CType(f, FrmMes).ChkWrite.Checked = True
                       CType(f, FrmMes).ButOK.PerformClick()
                   End Sub)
            ClickToolBar(mForm, "添加短信")
            Dim mRows() As DataRow = DrataLioManageInfo.m_TableMsg.Select()
            Assert.Single(mRows)
            Assert.Equal("13900000009", mRows(0).Item("colPhone"))
            Assert.Equal("下午三点见", mRows(0).Item("colItem"))
            Assert.True(CBool(mRows(0).Item("colIsWrite")))

            ' Cancel must not add a row, so the table still holds the one message.
            Answer(Sub(f) CType(f, FrmMes).ButCancel.PerformClick())
            ClickToolBar(mForm, "添加短信")
            Assert.Single(DrataLioManageInfo.m_TableMsg.Select())

            ' GetMesInfo loads the message into DrataLioMes, which FrmMes shows and 编辑短信 saves.
            ' mRows(0) is the same DataRow, so the edit is visible on it.
            DrataLioManageInfo.GetMesInfo(CInt(mRows(0).Item("colID")))
            Answer(Sub(f)
                       Assert.Equal("下午三点见", CType(f, FrmMes).TxtItem.Text)
                       CType(f, FrmMes).TxtItem.Text = "改到四点"
                       CType(f, FrmMes).ButOK.PerformClick()
                   End Sub)
            ClickToolBar(mForm, "编辑短信")
            Assert.Equal("改到四点", mRows(0).Item("colItem"))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub EditingMessageWithNoneChosenSaysSo()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButMes.PerformClick()
            ' The dialog is accepted, but with no message chosen the edit is refused with a
            ' message box.
            Answer(Sub(f) CType(f, FrmMes).ButOK.PerformClick())
            Dim mMessage As Func(Of String) = AnswerMessage()
            ClickToolBar(mForm, "编辑短信")
            Assert.Contains("不能正确编辑信息", mMessage())
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub PhoneDialogAddsNumberForNewContactAndEditsIt()
        Dim mForm As MainForm = StartProgram()
        Try
            mForm.ButPhone.PerformClick()
            Answer(Sub(f)
                       ' The title decides the action: 添加电话号码 adds through AddPhone, which creates
                       ' the contact from the typed name.
                       Assert.Equal("添加电话号码", f.Text)
                       CType(f, FrmOther).TxtName.Text = "陈七"
                       CType(f, FrmOther).TxtPhone.Text = "13700000007"
                       CType(f, FrmOther).ButOK.PerformClick()
                   End Sub)
            ClickToolBar(mForm, "添加电话")
            Dim mID As Integer = DrataLioManageInfo.FindMangeID("陈七")
            Assert.NotEqual(-1, mID)
            Dim mPhones() As DataRow = DrataLioManageInfo.m_TablePhone.Select("colIDMange = " & mID)
            Assert.Equal("13700000007", mPhones(0).Item("colPhoneCode"))

            DrataLioManageInfo.GetPhoneInfo(CInt(mPhones(0).Item("colID")))
            ' Built directly with the edit title, so ButOK takes the EditPhone path with the
            ' number that GetPhoneInfo loaded into DrataLioPhone.
            Dim mEdit As New FrmOther With {._mEditPhone = "编辑电话号码", ._mName = DrataLioPhone.mName, ._mPhone = DrataLioPhone.mPhone}
            Answer(Sub(f)
                       CType(f, FrmOther).TxtPhone.Text = "13700000008"
                       CType(f, FrmOther).ButOK.PerformClick()
                   End Sub)
            mEdit.ShowDialog()
            Assert.Equal("13700000008", mPhones(0).Item("colPhoneCode"))

            ' A cancelled add leaves the contact with its one number.
            Answer(Sub(f) CType(f, FrmOther).ButCancel.PerformClick())
            ClickToolBar(mForm, "添加电话")
            Assert.Single(DrataLioManageInfo.m_TablePhone.Select("colIDMange = " & mID))
        Finally
            CloseProgram(mForm)
        End Try
    End Sub

    <Fact>
    Public Sub ContactPickerFillsPhoneAndCancelKeepsCurrentContact()
        Dim mForm As MainForm = StartProgram()
        Try
            DrataLioManageInfo.AddPhone("远航信息", "13300000003", True)
            mForm.ButMes.PerformClick()
            Dim mMessages As MessageForm = mForm._MessageForm
            ' Cancelling the picker leaves DrataLioFormInfo on the starting contact.
            Answer(Sub(f) CType(f, FindMangeID).ButCancel.PerformClick())
            mMessages.XpButton4.PerformClick()
            Assert.Equal("星河电子", DrataLioFormInfo.mName)
            Answer(Sub(f)
                       ' Choosing a contact by name fills the message panel's phone box with that
                       ' contact's number.
                       CType(f, FindMangeID).LstMange.SelectedItem = "远航信息"
                       CType(f, FindMangeID).ButOK.PerformClick()
                   End Sub)
            mMessages.XpButton4.PerformClick()
            Assert.Equal("13300000003", mMessages.txtPhone.Text)
        Finally
            CloseProgram(mForm)
        End Try
    End Sub
End Class
