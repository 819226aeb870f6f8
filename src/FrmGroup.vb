''' <summary>
''' Group dialog of the contact card. _mGroupIDArray holds the group type IDs of the contact being
''' edited; the card fills it on 编辑, clears it on 添加 and hands it to AddGroup on 保存.
''' </summary>
Public Class FrmGroup
    Public Shared _mGroupIDArray As New ArrayList
    ''' <summary>
    ''' The name typed on the card.
    ''' </summary>
    Public _mName As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub FrmGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mGroups As New ArrayList
        LblName.Text = _mName
        DrataLioManageInfo.GetGroupNames(mGroups)
        For Each mName As String In mGroups
            LstGroup.Items.Add(mName, _mGroupIDArray.Contains(DrataLioManageInfo.FindGroupIDType(mName)))
        Next
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        _mGroupIDArray.Clear()
        For Each mName As String In LstGroup.CheckedItems
            _mGroupIDArray.Add(DrataLioManageInfo.FindGroupIDType(mName))
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
