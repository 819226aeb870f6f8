''' <summary>
''' Adds a phone-book number, or edits the selected one (DrataLioPhone).
''' </summary>
Public Class FrmOther
    ''' <summary>
    ''' The title: "添加电话号码" adds, "编辑电话号码" edits.
    ''' </summary>
    Public _mEditPhone As String
    Public _mName As String
    Public _mPhone As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub FrmOther_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = _mEditPhone
        TxtName.Text = _mName
        TxtPhone.Text = _mPhone
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        If _mEditPhone = "添加电话号码" Then
            ' Finds the contact by name, or creates it.
            DrataLioManageInfo.AddPhone(Trim(TxtName.Text), Trim(TxtPhone.Text), True)
        Else
            DrataLioManageInfo.EditPhone(DrataLioPhone.mMangeID, Trim(TxtName.Text), Trim(TxtPhone.Text), DrataLioPhone.mType)
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
