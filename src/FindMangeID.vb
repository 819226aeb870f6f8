''' <summary>
''' Lists the contacts; OK loads the chosen one into DrataLioFormInfo.
''' </summary>
Public Class FindMangeID

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub FindMangeID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Deleted rows are skipped because their fields can't be read.
        For Each mRow As DataRow In DrataLioManageInfo.m_TableMangeInfo.Rows
            ' Each item is the contact's name, which GetMangeInfo later takes to find the contact.
            If mRow.RowState <> DataRowState.Deleted Then LstMange.Items.Add(mRow.Item("colName"))
        Next
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click, LstMange.DoubleClick
        ' With nothing selected, the dialog stays open and nothing is loaded.
        If LstMange.SelectedIndex = -1 Then Exit Sub
        DrataLioManageInfo.GetMangeInfo(CStr(LstMange.SelectedItem))
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
