''' <summary>
''' Hosts a data grid over the shared phone table and routes commands, passed in by name, to
''' dialogs, deletion and card read/write operations on the owning main form. Grid selection is
''' mirrored into DrataLioPhone through OnChangedGrid, which the selection-dependent commands call
''' first so they act on the row under the cursor. The table's default view filter is shared, so the
''' panel keeps its own copy in _mRowFilter, reapplies it when shown and clears the view's filter
''' when hidden. After each command and filter change, the visible row count is pushed back to the
''' main form through OnChangeViewCount.
''' </summary>
Public Class PhoneForm
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Keeps the owning form, which later handlers use for edit flags, card operations and
    ''' row-count updates.
    ''' </summary>
    Public Sub New(ByVal mForm As MainForm)
        MyBase.New()
        ParentWindow = mForm
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub


    Private ParentWindow As MainForm
    ' The filter that the tree's selection last set, put back whenever the panel is shown.
    Private _mRowFilter As String = "colIsWrite"

    ''' <summary>
    ''' On load the grid is bound and styled, and the view starts with the colIsWrite filter, the
    ''' same value _mRowFilter starts with.
    ''' </summary>
    Private Sub PhoneInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitPhoneGrid()
        DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter = "colIsWrite"
    End Sub

    ''' <summary>
    ''' Shows the card capacity and appends the current number only when one is given, so an empty
    ''' mPhone leaves just the capacity text.
    ''' </summary>
    Public Sub ShowPhoneCount(ByVal mCount As String, ByVal mPhone As String)
        If mPhone <> "" Then
            Label1.Text = "当前手机卡最大容量：" & mCount & "      " & "      当前手机号码为:" & mPhone
        Else
            Label1.Text = "当前手机卡最大容量：" & mCount
        End If
    End Sub

    ''' <summary>
    ''' Dispatches a command by its caption (add, edit, delete, read card, write card, send
    ''' message); an unmatched name does nothing but still refreshes the count at the end.
    ''' </summary>
    Public Sub ButPhoneClick(ByVal mButName As String)
        Select Case mButName
            Case "添加电话"
                Dim mFrmOther As New FrmOther
                mFrmOther._mEditPhone = "添加电话号码"
                mFrmOther._mName = ""
                mFrmOther._mPhone = ""
                mFrmOther.ShowDialog()
                ' The edit flag is set once the dialog closes, whatever the dialog did.
                ParentWindow._blnIsEdit = True
            Case "编辑电话"
                OnChangedGrid()
                ' Editing needs a positive ID; OnChangedGrid stores -1 when no row can be read.
                If DrataLioPhone.mID > 0 Then
                    Dim mFrmOther As New FrmOther
                    mFrmOther._mEditPhone = "编辑电话号码"
                    mFrmOther._mName = DrataLioPhone.mName
                    mFrmOther._mPhone = DrataLioPhone.mPhone
                    mFrmOther.ShowDialog()

                    ParentWindow._blnIsEdit = True
                End If
            Case "删除电话"
                OnChangedGrid()
                If DrataLioPhone.mID <> -1 Then
                    ' OrElse skips the prompt when curDelAwake is False, so deletion goes ahead
                    ' unasked; when it is True, deletion happens only on OK.
                    If DrataLioSystemPara.curDelAwake = False OrElse (DrataLioSystemPara.curDelAwake And _
                            MessageBox.Show("是否确定删除电话号码 '" & DrataLioPhone.mPhone & "' ？", _
                                      "系统维护", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK) Then
                        ParentWindow._blnIsEdit = True
                        DrataLioManageInfo.DelPhoneTable()
                        ' Reading the selection again after the delete moves DrataLioPhone onto
                        ' whichever row now holds the cursor, or to -1 if none.
                        OnChangedGrid()
                    End If
                End If
            Case "读手机卡"
                ParentWindow._blnIsEdit = True
                ' The grid stays unbound while the card is read, until FinishedCard binds it
                ' again.
                DataGrid1.SetDataBinding(Nothing, "")
                ParentWindow._OperateHeadSet.BeginReadCardPhone()
            Case "写手机卡"
                ParentWindow._OperateHeadSet.BeginWriteCardPhone()
            Case "发送短信"
                OnChangedGrid()
                If DrataLioPhone.mPhone <> "" Then
                    Dim FrmSendMes As New SendMes
                    FrmSendMes._mPhone = DrataLioPhone.mPhone
                    FrmSendMes.ShowDialog()
                End If
        End Select

        ' Runs after every branch, so the main form's count reflects rows added, removed or
        ' filtered.
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TablePhone.DefaultView.Count)
    End Sub

    Public Sub FinishedCard()
        DataGrid1.SetDataBinding(DrataLioManageInfo.m_TablePhone, "")
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TablePhone.DefaultView.Count)
    End Sub

    ''' <summary>
    ''' The table style takes effect only while its MappingName matches the bound table's name. The
    ''' ID column has width 0, which hides it but keeps it at index 0, where OnChangedGrid reads the
    ''' selected phone's ID.
    ''' </summary>
    Private Sub InitPhoneGrid()
        Dim colStyle As DataGridTextBoxColumn
        Dim mTableStyle As New DataGridTableStyle
        DataGrid1.SetDataBinding(DrataLioManageInfo.m_TablePhone, "")
        mTableStyle.MappingName = "Phone"
        colStyle = New DataGridTextBoxColumn
        With colStyle
            .HeaderText = "ID"
            .MappingName = "colID"
            .Alignment = HorizontalAlignment.Left
            .Width = 0
        End With
        mTableStyle.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridTextBoxColumn
        With colStyle
            .HeaderText = "姓名"
            .MappingName = "colName"
            .Alignment = HorizontalAlignment.Left
            .Width = 300
        End With
        ' Disabled cell text boxes keep the columns read-only in the grid, so changes go through
        ' the dialogs.
        colStyle.TextBox.Enabled = False
        mTableStyle.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridTextBoxColumn
        With colStyle
            .HeaderText = "写卡号码"
            .MappingName = "colPhoneCode"
            .Alignment = HorizontalAlignment.Left
            .Width = 250
        End With
        colStyle.TextBox.Enabled = False
        mTableStyle.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridPhoneColumn
        With colStyle
            .HeaderText = "类型"
            .MappingName = "colIDPhoneType"
            .Alignment = HorizontalAlignment.Left
            .Width = 100
        End With
        colStyle.TextBox.Enabled = False
        mTableStyle.GridColumnStyles.Add(colStyle)
        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(mTableStyle)
    End Sub

    ''' <summary>
    ''' Unbinding before binding again makes the grid take up the table afresh.
    ''' </summary>
    Public Sub NewDataSet()
        DataGrid1.SetDataBinding(Nothing, "")
        DataGrid1.SetDataBinding(DrataLioManageInfo.m_TablePhone, "")
    End Sub

    ''' <summary>
    ''' Reads the hidden ID from column 0 of the current row; any failure, such as an empty grid or
    ''' a null cell, yields -1. GetPhoneInfo runs only when the ID differs from the stored one, so
    ''' repeated calls on the same row do no further work.
    ''' </summary>
    Private Sub OnChangedGrid()
        Dim mPhoneID As Integer
        Try
            mPhoneID = CType(DataGrid1.Item(DataGrid1.CurrentCell.RowNumber, 0), Integer)
        Catch ex As Exception
            mPhoneID = -1
        End Try
        If mPhoneID <> DrataLioPhone.mID Then
            DrataLioPhone.mID = mPhoneID
            DrataLioManageInfo.GetPhoneInfo(mPhoneID)
        End If
    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        OnChangedGrid()
    End Sub

    Public Sub OnChangeUserCode()
        ' With a DrataLioFormInfo.mID of 7, the filter becomes "colIDMange= 7 and colIsWrite ",
        ' which keeps only written rows for that entry.
        _mRowFilter = "colIDMange= " & DrataLioFormInfo.mID & " and colIsWrite "
        DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter = _mRowFilter
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TablePhone.DefaultView.Count)
    End Sub

    Public Sub OnUnChangeUserCode()
        ' Drops the per-entry condition and returns to the filter the panel starts with.
        _mRowFilter = "colIsWrite"
        DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter = _mRowFilter
        ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TablePhone.DefaultView.Count)
    End Sub

    Private Sub DataGrid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.DoubleClick
        ButPhoneClick("编辑电话")
    End Sub

    Private Sub PhoneInfo_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            ' Showing the panel puts its filter back and counts its rows. Hiding the panel clears
            ' the filter.
            DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter = _mRowFilter
            ParentWindow.OnChangeViewCount(DrataLioManageInfo.m_TablePhone.DefaultView.Count)
        Else
            ' The cleared filter is not saved, so _mRowFilter still holds the last selection's
            ' filter for the next time the panel is shown.
            DrataLioManageInfo.m_TablePhone.DefaultView.RowFilter = ""
        End If
    End Sub

End Class
