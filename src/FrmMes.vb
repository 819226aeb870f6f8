''' <summary>
''' Shows and edits DrataLioMes. The message panel saves it with AddMsg or EditMes on OK.
''' </summary>
Public Class FrmMes

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub FrmMes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtPhone.Text = DrataLioMes.mPhone
        TxtItem.Text = DrataLioMes.mItem
        DateMesTime.Value = DrataLioMes.mTime
        ChkWrite.Checked = DrataLioMes.mWrite
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        DrataLioMes.mPhone = Trim(TxtPhone.Text)
        DrataLioMes.mItem = TxtItem.Text
        DrataLioMes.mTime = DateMesTime.Value
        DrataLioMes.mWrite = ChkWrite.Checked
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
