' Shows the picture records linked to management records and lets them be added, edited, deleted
' and previewed. A read-only grid is bound to DrataLioManageInfo.m_TablePic, and selecting a row
' loads that record into DrataLioPic, fills the text fields and loads the image. MainForm calls
' ButClick with a button caption. DrataLioOperate then decides whether saving adds or edits. State
' is shared through the global DrataLioPic and DrataLioFormInfo objects, so ReadToForm and
' WriteToData are only correct once those hold the intended record.
Option Strict Off
Option Explicit On
Public Class PictureForm

    Public Sub New(ByVal mForm As MainForm)
        MyBase.New()

        ' The parent supplies the shared open-file dialog and receives mode changes, save requests
        ' and view counts.
        ParentWindow = mForm
        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

    End Sub

  Dim ParentWindow As MainForm
  Private Sub PicInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    InitPicGrid()
    ' The form starts in view mode, with its fields locked until 添加 or 编辑.
    FormEnable(False)
  End Sub

  Private Sub ButPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPath.Click
    Dim mOpen As String
    ParentWindow.OpenFileDialog1.InitialDirectory = DrataLioState.sysPath
    ParentWindow.OpenFileDialog1.Filter = "位图文件(*.bmp,*.gif,*.jpeg,*.png)|*.BMP;*.GIF;*.JPG;*.JPEG;*.PNG|图元文件(*.emf,*.wmf)|*.EMF;*.WMF"
    ParentWindow.OpenFileDialog1.ShowDialog()
    mOpen = ParentWindow.OpenFileDialog1.FileName
    ' The path box changes only when the dialog holds a non-empty file name.
    If mOpen.Length > 0 Then
      TxtPicPath.Text = mOpen
    End If
  End Sub

  Private Sub ReadToForm()
    ' The name always comes from DrataLioFormInfo, so the shown name follows the linked management
    ' record rather than the picture record.
    DrataLioPic.mName = DrataLioFormInfo.mName
    TxtPicName.Text = DrataLioPic.mName
    TxtPicPath.Text = DrataLioPic.mPath
    TxtPicRemark.Text = DrataLioPic.mRemark
    DatePicTime.Value = DrataLioPic.mTime
  End Sub
  Private Sub WriteToData()
    DrataLioPic.mName = DrataLioFormInfo.mName
    DrataLioPic.mPath = Trim(TxtPicPath.Text)
    DrataLioPic.mRemark = Trim(TxtPicRemark.Text)
    DrataLioPic.mTime = DatePicTime.Value
    ' This links the saved picture to whichever management record DrataLioFormInfo holds at save
    ' time.
    DrataLioPic.mMangeID = DrataLioFormInfo.mID
  End Sub

  Public Sub FormEnable(ByVal SetEnable As Boolean)
    Dim ctlexam As System.Windows.Forms.Control
    Dim enu As System.Collections.IEnumerator
    ' TxtPicName's Enabled state stands for the whole group, so the controls are toggled only when
    ' the mode actually changes.
    If TxtPicName.Enabled <> SetEnable Then
      enu = Me.GroupBox3.Controls.GetEnumerator
      While enu.MoveNext
        ctlexam = CType(enu.Current, System.Windows.Forms.Control)
        ctlexam.Enabled = SetEnable
      End While
      ' Because this runs after the loop, the date picker ends up enabled in both modes.
      Me.DatePicTime.Enabled = True
    End If
  End Sub
  Public Sub NewDataSet()
    ' Clearing the binding first makes the grid take up the table again, even when the same table
    ' object is passed.
    DataGrid3.SetDataBinding(Nothing, "")
    DataGrid3.SetDataBinding(DrataLioManageInfo.m_TablePic, "")
    ReadToForm()
  End Sub

  Private Sub InitPicGrid()
    Dim colStyle As DataGridTextBoxColumn
    Dim mTableStyle As New DataGridTableStyle()
    DataGrid3.SetDataBinding(DrataLioManageInfo.m_TablePic, "")
    ' The style applies only to a table whose name matches this mapping name.
    mTableStyle.MappingName = "Pic"
    colStyle = New DataGridTextBoxColumn()
    With colStyle
      .HeaderText = "ID"
      .MappingName = "colID"
      .Alignment = HorizontalAlignment.Left
      ' A width of 0 hides the ID, but it stays column 0, where OnChangedGrid reads the record ID.
      .Width = 0
    End With
    mTableStyle.GridColumnStyles.Add(colStyle)
    colStyle = New DataGridTextBoxColumn()
    With colStyle
      .HeaderText = "路径"
      .MappingName = "colPath"
      .Alignment = HorizontalAlignment.Left
      .Width = 110
    End With
    colStyle.TextBox.Enabled = False
    mTableStyle.GridColumnStyles.Add(colStyle)
    colStyle = New DataGridTextBoxColumn()
    With colStyle
      .HeaderText = "时间"
      .MappingName = "colTime"
      .Alignment = HorizontalAlignment.Left
      .Width = 108
    End With
    colStyle.TextBox.Enabled = False
    mTableStyle.GridColumnStyles.Add(colStyle)
    colStyle = New DataGridTextBoxColumn()
    With colStyle
      .HeaderText = "说明"
      .MappingName = "colRemark"
      .Alignment = HorizontalAlignment.Left
      .Width = 80
    End With
    colStyle.TextBox.Enabled = False
    mTableStyle.GridColumnStyles.Add(colStyle)
    DataGrid3.TableStyles.Clear()
    DataGrid3.TableStyles.Add(mTableStyle)
    DataGrid3.Refresh()
    DataGrid3.ReadOnly = True
  End Sub

  Public Sub ButClick(ByVal mButName As String)
    Select Case mButName
      Case "添加"
        ParentWindow.OwnOption(EnumOpterate.添加图片)
        DrataLioPic.Init()
        DrataLioFormInfo.Init()
        ReadToForm()
        ParentWindow._blnIsEdit = True
        FormEnable(True)
        OnUnChangeUserCode()
      Case "编辑"
        ParentWindow.OwnOption(EnumOpterate.编辑图片)
        ParentWindow._blnIsEdit = True
        FormEnable(True)
        OnUnChangeUserCode()
      Case "删除"
        ' Refreshes DrataLioPic.mID from the current row so the -1 check below reflects the
        ' selection.
        OnChangedGrid()
        If DrataLioPic.mID <> -1 Then
          ' OrElse skips the confirmation entirely when curDelAwake is off.
          If Not DrataLioSystemPara.curDelAwake OrElse MessageBox.Show("是否删除关联图片信息 '" & DrataLioPic.mPath & "' ？" & Microsoft.VisualBasic.ControlChars.Cr & "(注：不删除图片本身)", "系统维护", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            DrataLioManageInfo.DelPicTableByID()
            ' The selection is read again after the row is removed, so the form shows whichever
            ' row is now current.
            OnChangedGrid()
            ParentWindow._blnIsEdit = True
            DrataLioOperate = EnumOpterate.查看图片
            FormEnable(False)
          End If
        End If
      Case "保存"
        WriteToData()
        ' Any other mode writes nothing to the table, but the form is still locked and the parent
        ' is still told to save.
        Select Case DrataLioOperate
          Case EnumOpterate.编辑图片
            DrataLioManageInfo.EditPic()
          Case EnumOpterate.添加图片
            DrataLioManageInfo.AddPic()
        End Select
        FormEnable(False)
        OnUnChangeUserCode()
        ParentWindow.ButClick("保存")
        ParentWindow.OwnOption(EnumOpterate.查看图片)
    End Select
    ' This runs for every caption, including unknown ones, and reports the number of rows the
    ' filtered view shows.
    ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TablePic.DefaultView.Count)
  End Sub
  Public Sub OnChangedGrid()
    Dim curID As Integer
    Dim curPic As System.Drawing.Image
    Try
      ' Having no current row, or a value that is not an integer, throws here and maps to -1.
      curID = CType(DataGrid3(DataGrid3.CurrentCell.RowNumber, 0), Integer)
    Catch ex As Exception
      curID = -1
    End Try

    ' Moving to another cell in the same row keeps the same ID, so only FormEnable runs and the
    ' image is not reloaded.
    If curID <> DrataLioPic.mID Then
      DrataLioPic.mID = curID
      DrataLioManageInfo.GetPicInfo(curID)
      ' The picture record is loaded first, so its mMangeID is current for this lookup.
      DrataLioManageInfo.GetMangeInfo(DrataLioPic.mMangeID)
      ReadToForm()
      ' Freeing the previous bitmap also unlocks its file.
      If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()
      If DrataLioPic.mPath <> "" Then
        ' A file that was moved or deleted shows no picture.
        Try
          curPic = New System.Drawing.Bitmap(DrataLioPic.mPath)
        Catch ex As Exception
          curPic = Nothing
        End Try
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox1.Image = curPic
      Else
        PictureBox1.Image = Nothing
      End If
    End If
    ' Any move in the grid locks the fields, even in the middle of an edit.
    FormEnable(False)
  End Sub

  Private Sub DataGrid3_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid3.CurrentCellChanged
    OnChangedGrid()
  End Sub

  Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
    Try
      ' The file opens in its associated program, and any failure is ignored.
      System.Diagnostics.Process.Start(DrataLioPic.mPath)
    Catch ex As Exception
    End Try
  End Sub

  Public Sub OnChangeUserCode()
    ' This keeps only the pictures of the current management record. For example, mID 7 gives the
    ' filter "colIDMange= 7".
    DrataLioManageInfo.m_TablePic.DefaultView.RowFilter = "colIDMange= " & DrataLioFormInfo.mID.ToString
  End Sub
  Public Sub OnUnChangeUserCode()
    DrataLioManageInfo.m_TablePic.DefaultView.RowFilter = ""
  End Sub
  Private Sub XpButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton1.Click
    Dim FindMange As New FindMangeID
    FindMange.ShowDialog()
    ' The name box is refreshed from DrataLioFormInfo after the dialog closes.
    DrataLioPic.mName = DrataLioFormInfo.mName
    TxtPicName.Text = DrataLioPic.mName
  End Sub
End Class
