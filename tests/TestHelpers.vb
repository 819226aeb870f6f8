Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as ModMain.Main does, pumps its messages, and answers the dialogs it opens.
''' </summary>
Friend Module TestHelpers

    ''' <summary>
    ''' InitSystem, then a shown MainForm, as ModMain.Main runs them.
    ''' </summary>
    Function StartProgram() As MainForm
        ' A new process starts with empty records.
        DrataLioState = New stuState
        DrataLioFormInfo = New stuMangeInfo
        DrataLioPic = New stuPicShow
        DrataLioPhone = New stuPhone
        DrataLioMes = New stuMes
        DrataLioAwake = New stuAwake
        mAnswers.Clear()
        If mTimer IsNot Nothing Then mTimer.Dispose()
        mTimer = Nothing
        FrmGroup._mGroupIDArray.Clear()
        GetType(ModMain).GetMethod("InitSystem", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Dim mForm As New MainForm
        mForm.Show()
        Pump(Function() mForm.IsHandleCreated)
        Return mForm
    End Function

    ''' <summary>
    ''' Closes the window as a user would, with nothing left to save.
    ''' </summary>
    Sub CloseProgram(ByVal mForm As MainForm)
        mForm._blnIsEdit = False
        mForm.Close()
        mForm.Dispose()
    End Sub

    Sub Pump(ByVal mDone As Func(Of Boolean), Optional ByVal mSeconds As Integer = 10)
        Dim mEnd As DateTime = Now.AddSeconds(mSeconds)
        Do
            Application.DoEvents()
            If mDone() Then Return
            Threading.Thread.Sleep(10)
        Loop While Now < mEnd
        Throw New TimeoutException()
    End Sub

    Private mAnswers As New Queue(Of Action(Of Form))
    Private mAnswered As New List(Of Form)
    Private mTimer As Timer

    ''' <summary>
    ''' Queues an answer: each dialog that shows takes the next one, on the dialog's own thread.
    ''' </summary>
    Sub Answer(ByVal mAnswer As Action(Of Form))
        mAnswers.Enqueue(mAnswer)
        If mTimer IsNot Nothing Then Return
        mTimer = New Timer With {.Interval = 50}
        AddHandler mTimer.Tick, AddressOf AnswerTick
        mTimer.Start()
    End Sub

    Private Sub AnswerTick(ByVal sender As Object, ByVal e As EventArgs)
        mAnswered.RemoveAll(Function(f) Not f.Visible)
        For Each mDialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If TypeOf mDialog Is MainForm OrElse Not mDialog.Visible OrElse mAnswered.Contains(mDialog) Then Continue For
            mAnswered.Add(mDialog)
            Dim mAnswer As Action(Of Form) = mAnswers.Dequeue()
            If mAnswers.Count = 0 Then
                mTimer.Dispose()
                mTimer = Nothing
            End If
            If mDialog.InvokeRequired Then mDialog.Invoke(mAnswer, mDialog) Else mAnswer(mDialog)
            Return
        Next
    End Sub

    ''' <summary>
    ''' Answers the next dialog by reading its text, then closing it with OK; gives the text.
    ''' </summary>
    Function AnswerMessage() As Func(Of String)
        Dim mText As String = Nothing
        Answer(Sub(f)
                   mText = String.Join(" ", AllControls(f).Select(Function(c) c.Text).ToArray()) & " " & f.Text & " " & MessageText(f)
                   f.DialogResult = DialogResult.OK
               End Sub)
        Return Function() mText
    End Function

    Private Function MessageText(ByVal f As Form) As String
        Dim mField As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If mField Is Nothing Then Return ""
        Return CStr(mField.GetValue(f))
    End Function

    Function AllControls(ByVal mParent As Control) As IEnumerable(Of Control)
        Dim mList As New List(Of Control)
        For Each c As Control In mParent.Controls
            mList.Add(c)
            mList.AddRange(AllControls(c))
        Next
        Return mList
    End Function

    ''' <summary>
    ''' Types mText into the InputBox that the program opens, then presses OK.
    ''' </summary>
    Sub AnswerInput(ByVal mText As String)
        Answer(Sub(f)
                   AllControls(f).OfType(Of TextBox)().First().Text = mText
                   AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Picks mFile in the open or save dialog the program shows.
    ''' </summary>
    Sub AnswerFile(ByVal mDialog As FileDialog, ByVal mFile As String)
        Answer(Sub(f)
                   Dim mFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                   CType(GetType(FileDialog).GetField("fileNameComboBox", mFlags).GetValue(mDialog), ComboBox).Text = mFile
                   CType(GetType(FileDialog).GetField("openSaveButton", mFlags).GetValue(mDialog), Button).PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Clicks a toolbar button of the main window, as a user would.
    ''' </summary>
    Sub ClickToolBar(ByVal mForm As MainForm, ByVal mText As String)
        Dim mButton As ToolBarButton = mForm.ToolBar1.Buttons.Cast(Of ToolBarButton)().First(Function(b) b.Text = mText)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mForm.ToolBar1, New Object() {New ToolBarButtonClickEventArgs(mButton)})
    End Sub

    Function FindNode(ByVal mNodes As TreeNodeCollection, ByVal mPath As String) As TreeNode
        Dim mNode As TreeNode = Nothing
        For Each mPart As String In mPath.Split("\"c)
            mNode = mNodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text = mPart)
            If mNode Is Nothing Then Return Nothing
            mNodes = mNode.Nodes
        Next
        Return mNode
    End Function

    Function TempFile(ByVal mName As String) As String
        Dim mDir As String = Path.Combine(Path.GetTempPath(), "pim-tests")
        Directory.CreateDirectory(mDir)
        Dim mFile As String = Path.Combine(mDir, mName)
        If File.Exists(mFile) Then File.Delete(mFile)
        Return mFile
    End Function
End Module
