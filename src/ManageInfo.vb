' Keeps contacts and their phone numbers, group memberships, pictures, work items, messages and
' reminders in memory as DataTables joined by integer IDs, and saves or restores them as a binary
' backup file. The constructor builds the columns, puts the tables in one DataSet, adds the
' relations, then seeds the fixed type rows and two sample contacts. The Add, Edit and Get methods
' move values between table rows and the shared records: Add and Edit write a record into a row
' and hand new IDs back through it, and Get fills a record from a row. SerializeData writes eleven
' blocks in a fixed order, with a pass string as the fourth. ReadSerializeData and
' ReadSerializeDataAdd check that string first, then either replace every table or merge the file
' into the tables already loaded.
#Region "引用"

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary


#End Region '引用

#Region "实体管理类"
''' <summary>
''' Holds the companion's data as ten DataTables in one DataSet, linked by colID columns. Most
''' methods exchange values through the shared DrataLioFormInfo, DrataLioMes, DrataLioPic,
''' DrataLioPhone, DrataLioAwake and DrataLioAffair records instead of parameters. Each table's
''' DefaultView is shared by all methods, so every Find sets Sort just before it, and every
''' RowFilter is reset to "" afterwards.
''' </summary>
Public Class ManageInfo
    '管理信息表
    '电话表
    Public m_DataSet As DataSet
    ''' <summary>
    ''' Message rows hold the text, a time, an integer type, a phone number and a written flag. No
    ''' relation links this table to the contacts, so deleting a contact leaves its messages in
    ''' place.
    ''' </summary>
    Public m_TableMsg As DataTable
    Public m_TableMangeInfo As DataTable '联系人
    ''' <summary>
    ''' Unlike the other tables this one is private. Its rows are the seven phone types InitData
    ''' writes with explicit EnumRelation IDs, and nothing else in this class adds to it except a
    ''' full restore.
    ''' </summary>
    Private m_TablePhoneType As DataTable
    Public m_TablePhone As DataTable '电话
    Public m_TableGroupType As DataTable '分组类型
    ''' <summary>
    ''' Join table with one row per pair of contact ID and group-type ID. The Integer AddGroup
    ''' overload refuses a pair that is already present, and the ArrayList overload skips IDs the
    ''' contact already has.
    ''' </summary>
    Public m_TableGroup As DataTable '分组
    Public m_TablePic As DataTable '相片
    Public m_TablePicType As DataTable '相片类型
    ''' <summary>
    ''' Reminder rows. Only the rows whose colAwakeInLine is True are scanned by AwakeInline.
    ''' </summary>
    Public m_TableAwake As DataTable '唤醒
    Public m_TableAffair As DataTable '工作事务

    '只允许备份文件中出现的类型
    Private Class ManageDataBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Each block in a backup is an ArrayList of Object() rows holding Int32, String, Boolean,
        ''' DateTime or DBNull values, except the pass block, which is a single String. DBNull
        ''' travels through UnitySerializationHolder, so that name has to be listed as well. Any
        ''' other type name makes Deserialize throw a SerializationException, which the two readers
        ''' report as a bad file format.
        ''' </summary>
        Private Shared ReadOnly mAllowedTypes As String() = {"System.Collections.ArrayList", "System.Object[]", "System.String", "System.Int32", "System.Boolean", "System.DateTime", "System.DBNull", "System.UnitySerializationHolder"}

        ''' <summary>
        ''' The assemblyName argument is ignored: each allowed name is resolved in the assembly that
        ''' defines Object, which holds all eight listed types. Array.IndexOf matches names exactly
        ''' and case-sensitively, so "system.string" would be refused.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If Array.IndexOf(mAllowedTypes, typeName) = -1 Then
                Throw New System.Runtime.Serialization.SerializationException(typeName)
            End If
            Return GetType(Object).Assembly.GetType(typeName)
        End Function
    End Class

    ''' <summary>
    ''' Builds the ten empty tables and their columns. Each colID is Int32 and is auto-numbered from
    ''' 1 in steps of 1, except in the phone-type table, whose IDs come from EnumRelation. Column
    ''' order matters beyond this method: the backup stores rows as ItemArray, and
    ''' ReadSerializeDataAdd reads fixed positions, such as index 1 for a contact name, index 2 for
    ''' a phone code and index 5 for the contact ID of pictures and work items.
    ''' </summary>
    Private Sub InitDataStucture()
        '短信
        m_TableMsg = New DataTable("Msg")
        '实体信息
        m_TableMangeInfo = New DataTable("MangeInfo")
        '电话类型
        m_TablePhoneType = New DataTable("MangePhoneType")

        '电话
        m_TablePhone = New DataTable("Phone")
        '分组类型
        m_TableGroupType = New DataTable("GroupType")
        '分组
        m_TableGroup = New DataTable("Group")

        '相片
        m_TablePic = New DataTable("Pic")
        '相片类型
        m_TablePicType = New DataTable("PicType")

        '唤醒
        m_TableAwake = New DataTable("Awake")
        '工作事务
        m_TableAffair = New DataTable("Affair")


        Dim StrType As Type = System.Type.GetType("System.String")
        Dim IntType As Type = System.Type.GetType("System.Int32")
        Dim DateTimeType As Type = System.Type.GetType("System.DateTime")
        Dim BoolType As Type = System.Type.GetType("System.Boolean")

        Dim mColumn As DataColumn
        ' m_DataSet is still Nothing at this point, so ClearDataSet skips the relations and only
        ' empties the ten tables just made. It must stay after the New DataTable lines above,
        ' because it calls Clear on every table field.
        ClearDataSet()
        '电话类型
        mColumn = New DataColumn("colID", IntType)
        ' There is no AutoIncrement on this colID. InitData writes each EnumRelation value into
        ' it, and GetMangeInfo maps colIDPhoneType back through those same values, so the two have
        ' to stay equal.
        m_TablePhoneType.Columns.Add(mColumn)
        mColumn = New DataColumn("colTypeName", StrType)
        m_TablePhoneType.Columns.Add(mColumn)

        '电话
        mColumn = New DataColumn("colID", IntType)
        ' IDs start at 1 and rise by 1.
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        m_TablePhone.Columns.Add(mColumn)

        ' colName copies the contact's name when the phone row is made. EditPhone updates only
        ' colPhoneCode on an existing row, so renaming a contact leaves its older phone rows with
        ' the old name.
        mColumn = New DataColumn("colName", StrType)
        m_TablePhone.Columns.Add(mColumn)
        mColumn = New DataColumn("colPhoneCode", StrType)
        m_TablePhone.Columns.Add(mColumn)
        mColumn = New DataColumn("colIsWrite", BoolType)
        m_TablePhone.Columns.Add(mColumn)
        ' colIDMange links to the contact table and colIDPhoneType links to the phone-type table,
        ' through the MangeToPhone and PhoneToType relations added in InitDataRelation.
        mColumn = New DataColumn("colIDMange", IntType)
        m_TablePhone.Columns.Add(mColumn)
        mColumn = New DataColumn("colIDPhoneType", IntType)
        m_TablePhone.Columns.Add(mColumn)

        '实体
        mColumn = New DataColumn("colID", IntType)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        m_TableMangeInfo.Columns.Add(mColumn)
        ' colID is position 0 and colName is position 1 of each row. The merge import depends on
        ' both positions when it matches contacts by name.
        mColumn = New DataColumn("colName", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colTitle", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colPart", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colCompany", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colCoAddr", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colCity", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colProvince", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colPostCode", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colRemark", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        ' The value 3 is used when a contact is made from a bare name in AddPhone, and it is what
        ' GetMangeInfo reports when the stored value is DBNull.
        mColumn = New DataColumn("colImportance", IntType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colWWW", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colQQCode", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colEmail", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colMSN", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)
        mColumn = New DataColumn("colCoWWW", StrType)
        m_TableMangeInfo.Columns.Add(mColumn)


        '分组类型
        mColumn = New DataColumn("colID", IntType)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        m_TableGroupType.Columns.Add(mColumn)
        mColumn = New DataColumn("colGroupName", StrType)
        m_TableGroupType.Columns.Add(mColumn)

        '分组
        mColumn = New DataColumn("colID", IntType)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        m_TableGroup.Columns.Add(mColumn)
        ' Both columns are children in relations: colIDMange under the contact colID and
        ' colIDGroupType under the group-type colID.
        mColumn = New DataColumn("colIDMange", IntType)
        m_TableGroup.Columns.Add(mColumn)
        mColumn = New DataColumn("colIDGroupType", IntType)
        m_TableGroup.Columns.Add(mColumn)

        '短信
        mColumn = New DataColumn("colID", IntType)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        m_TableMsg.Columns.Add(mColumn)
        mColumn = New DataColumn("colItem", StrType)
        m_TableMsg.Columns.Add(mColumn)
        mColumn = New DataColumn("colTime", DateTimeType)
        m_TableMsg.Columns.Add(mColumn)
        mColumn = New DataColumn("colType", IntType)
        m_TableMsg.Columns.Add(mColumn)
        mColumn = New DataColumn("colPhone", StrType)
        m_TableMsg.Columns.Add(mColumn)
        mColumn = New DataColumn("colIsWrite", BoolType)
        m_TableMsg.Columns.Add(mColumn)

        '相片
        mColumn = New DataColumn("colID", IntType)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        m_TablePic.Columns.Add(mColumn)
        mColumn = New DataColumn("colPath", StrType)
        m_TablePic.Columns.Add(mColumn)
        mColumn = New DataColumn("colTime", DateTimeType)
        m_TablePic.Columns.Add(mColumn)
        mColumn = New DataColumn("colRemark", StrType)
        m_TablePic.Columns.Add(mColumn)
        ' With this order colIDMange is position 5 of a picture row, which is the index
        ' ReadSerializeDataAdd remaps to the new contact ID.
        mColumn = New DataColumn("colIDPicType", IntType)
        m_TablePic.Columns.Add(mColumn)
        mColumn = New DataColumn("colIDMange", IntType)
        m_TablePic.Columns.Add(mColumn)

        '相片类型
        mColumn = New DataColumn("colID", IntType)
        ' Here AutoIncrement is set after Columns.Add, but it is the same column object, so rows
        ' added later are still numbered 1, 2, 3, …; 照片, added first in InitData, gets ID 1, the
        ' value AddPic and EditPic always store.
        m_TablePicType.Columns.Add(mColumn)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        mColumn = New DataColumn("colTypeName", StrType)
        m_TablePicType.Columns.Add(mColumn)


        '唤醒
        mColumn = New DataColumn("colID", IntType)
        m_TableAwake.Columns.Add(mColumn)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        mColumn = New DataColumn("colTime", DateTimeType)
        m_TableAwake.Columns.Add(mColumn)
        mColumn = New DataColumn("colItem", StrType)
        m_TableAwake.Columns.Add(mColumn)

        ' Three independent flags. colAwakeInLine selects the rows AwakeInline checks; the other
        ' two are only stored and read back.
        mColumn = New DataColumn("colAwakeInLine", BoolType)
        m_TableAwake.Columns.Add(mColumn)
        mColumn = New DataColumn("colAwakeInMes", BoolType)
        m_TableAwake.Columns.Add(mColumn)
        mColumn = New DataColumn("colAwakeSuccess", BoolType)
        m_TableAwake.Columns.Add(mColumn)
        '工作事务
        mColumn = New DataColumn("colID", IntType)
        m_TableAffair.Columns.Add(mColumn)
        mColumn.AutoIncrement = True
        mColumn.AutoIncrementSeed = 1
        mColumn.AutoIncrementStep = 1
        mColumn = New DataColumn("colTime", DateTimeType)
        m_TableAffair.Columns.Add(mColumn)
        mColumn = New DataColumn("colItem", StrType)
        m_TableAffair.Columns.Add(mColumn)
        mColumn = New DataColumn("colStatus", StrType)
        m_TableAffair.Columns.Add(mColumn)
        mColumn = New DataColumn("colName", StrType)
        m_TableAffair.Columns.Add(mColumn)
        ' With this order colIDMange is position 5 of a work-item row, which the merge import
        ' remaps, while colName at position 4 keeps the name as the file stored it.
        mColumn = New DataColumn("colIDMange", IntType)
        m_TableAffair.Columns.Add(mColumn)

    End Sub


    ''' <summary>
    ''' Makes a new DataSet and adds the ten tables. A DataTable can belong to only one DataSet, so
    ''' this runs once, from New, and it must come before InitDataRelation, because a relation needs
    ''' both of its tables in the same set.
    ''' </summary>
    Private Sub AddTable()
        m_DataSet = New DataSet()
        m_DataSet.Tables.Add(m_TableMsg)
        m_DataSet.Tables.Add(m_TableMangeInfo)
        m_DataSet.Tables.Add(m_TablePhoneType)
        m_DataSet.Tables.Add(m_TablePhone)
        m_DataSet.Tables.Add(m_TableGroupType)
        m_DataSet.Tables.Add(m_TableGroup)
        m_DataSet.Tables.Add(m_TablePic)
        m_DataSet.Tables.Add(m_TablePicType)
        m_DataSet.Tables.Add(m_TableAwake)
        m_DataSet.Tables.Add(m_TableAffair)

    End Sub

    ''' <summary>
    ''' Adds seven parent-child links. Four of them come from the contact colID, to the phone,
    ''' group, picture and work-item tables, and three come from the phone-type, group-type and
    ''' picture-type IDs. By default each relation also puts a unique constraint on the parent
    ''' column and a foreign-key constraint on the child column. While constraints are enforced, a
    ''' child row whose ID has no parent throws, and the Add methods catch that and call CancelEdit.
    ''' </summary>
    Private Sub InitDataRelation()
        Dim mColumnParent As DataColumn
        Dim mColumnChild As DataColumn

        Dim mRelationTable As DataRelation

        mColumnParent = m_TableMangeInfo.Columns("colID")
        mColumnChild = m_TablePhone.Columns("colIDMange")
        mRelationTable = New DataRelation("MangeToPhone", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)

        mColumnParent = m_TablePhoneType.Columns("colID")
        mColumnChild = m_TablePhone.Columns("colIDPhoneType")
        mRelationTable = New DataRelation("PhoneToType", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)


        mColumnParent = m_TableMangeInfo.Columns("colID")
        mColumnChild = m_TableGroup.Columns("colIDMange")
        mRelationTable = New DataRelation("MangeToGroup", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)

        mColumnParent = m_TableGroupType.Columns("colID")
        mColumnChild = m_TableGroup.Columns("colIDGroupType")
        mRelationTable = New DataRelation("GroupToType", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)

        mColumnParent = m_TableMangeInfo.Columns("colID")
        mColumnChild = m_TablePic.Columns("colIDMange")
        mRelationTable = New DataRelation("MangeToPic", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)

        mColumnParent = m_TablePicType.Columns("colID")
        mColumnChild = m_TablePic.Columns("colIDPicType")
        mRelationTable = New DataRelation("PicToType", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)

        mColumnParent = m_TableMangeInfo.Columns("colID")
        mColumnChild = m_TableAffair.Columns("colIDMange")
        mRelationTable = New DataRelation("MangeToAffair", mColumnParent, mColumnChild)
        m_DataSet.Relations.Add(mRelationTable)

    End Sub

    ''' <summary>
    ''' Seeds the reference rows first and then two sample contacts, because the sample contacts'
    ''' group rows refer to group types that must already exist. Each sample contact ends up in
    ''' 人员分组\全体人员 through AddMangeInfoTable and in 人员分组\商务 through the explicit AddGroup call.
    ''' </summary>
    Public Sub InitData()
        '基本数据
        Dim I As Integer
        Dim mGroupTypeView As DataView
        Dim mPicTypeView As DataView
        Dim mRowView As DataRowView
        Dim mInfo As stuMangeInfo


        ' The IDs are the EnumRelation values of the phone types. AddPhone(name, phone, flag)
        ' always uses 写卡电话.
        With m_TablePhoneType.DefaultView
            ' AddNew on the DefaultView starts a pending row and EndEdit commits it. The colID is
            ' written explicitly because this column has no AutoIncrement.
            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.写卡电话
            mRowView.Item("colTypeName") = "写卡电话"
            mRowView.EndEdit()
            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.住宅电话
            mRowView.Item("colTypeName") = "住宅电话"
            mRowView.EndEdit()

            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.移动电话主
            mRowView.Item("colTypeName") = "移动电话(主)"
            mRowView.EndEdit()
            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.移动电话
            mRowView.Item("colTypeName") = "移动电话"
            mRowView.EndEdit()

            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.公司电话主
            mRowView.Item("colTypeName") = "公司电话(主)"
            mRowView.EndEdit()
            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.公司电话
            mRowView.Item("colTypeName") = "公司电话"
            mRowView.EndEdit()

            mRowView = .AddNew
            mRowView.Item("colID") = EnumRelation.传真
            mRowView.Item("colTypeName") = "传真"
            mRowView.EndEdit()
        End With

        mGroupTypeView = m_TableGroupType.DefaultView
        ' Names are tree paths such as "人员分组\全体人员". Their order in DrataLioState.mTreeGroupName
        ' sets their auto IDs, starting at 1.
        For I = 0 To DrataLioState.mTreeGroupName.Length - 1
            mRowView = mGroupTypeView.AddNew
            mRowView.Item("colGroupName") = DrataLioState.mTreeGroupName(I)
            mRowView.EndEdit()
        Next

        ' Picture types get IDs 1 to 4 in the order added, so 照片 is 1 and 证件 is 4.
        mPicTypeView = m_TablePicType.DefaultView
        mRowView = mPicTypeView.AddNew
        mRowView.Item("colTypeName") = "照片"
        mRowView.EndEdit()
        mRowView = mPicTypeView.AddNew
        mRowView.Item("colTypeName") = "图片"
        mRowView.EndEdit()
        mRowView = mPicTypeView.AddNew
        mRowView.Item("colTypeName") = "票据"
        mRowView.EndEdit()
        mRowView = mPicTypeView.AddNew
        mRowView.Item("colTypeName") = "证件"
        mRowView.EndEdit()

        ' stuMangeInfo is a value type, since Init is called on a local that was never assigned.
        ' Calling Init again wipes the first sample's fields before the variable is reused for the
        ' second one.
        mInfo.Init()
        mInfo.mName = "星河电子"
        mInfo.mProvince = "广东"
        mInfo.mCity = "深圳"
        mInfo.mCoAddr = "深圳市福田区示例路示例大厦12层"
        mInfo.mCompany = "STARLINE"
        mInfo.mCoPhone = ""
        mInfo.mCoWWW = "http://www.starline.example"
        mInfo.mEmail = "admin@starline.example"
        mInfo.mRemark = "手机伴侣祝您成功！"
        ' AddMangeInfoTable also makes DrataLioFormInfo this contact and files it under 人员分组\全体人员.
        ' The next line looks the new ID up by name, because the ID set inside AddMangeInfoTable
        ' goes to its own ByVal copy.
        Me.AddMangeInfoTable(mInfo)
        Me.AddGroup(Me.FindMangeID(mInfo.mName), Me.FindGroupIDType("人员分组\商务"))

        mInfo.Init()
        mInfo.mName = "远航信息"
        mInfo.mProvince = "广东"
        mInfo.mCity = "深圳"
        mInfo.mCoAddr = "深圳市福田区示例路示例大厦24层"
        mInfo.mCompany = "远航信息有限公司"
        mInfo.mCoPhone = ""
        mInfo.mCoWWW = "http://www.yuanhang.example"
        mInfo.mEmail = "info@yuanhang.example"
        mInfo.mRemark = "成功的关键在于执行！"
        Me.AddMangeInfoTable(mInfo)
        Me.AddGroup(Me.FindMangeID(mInfo.mName), Me.FindGroupIDType("人员分组\商务"))

    End Sub


    ''' <summary>
    ''' Order matters here: columns are built before the tables join the set, the set exists before
    ''' relations are added, and relations exist before the seed data. The ClearDataSet call finds
    ''' m_DataSet still Nothing and so only empties the tables again.
    ''' </summary>
    Public Sub New()
        InitDataStucture()
        ClearDataSet()
        AddTable()
        InitDataRelation()
        InitData()
    End Sub

    '清空数据集
    Public Sub ClearDataSet()
        ' Removes every relation when the set exists, then every row of all ten tables; the
        ' columns stay. Only New adds relations, so after a full restore, which calls this method,
        ' the tables no longer have DataRelations between them.
        If Not (m_DataSet Is Nothing) Then
            m_DataSet.Relations.Clear()
        End If
        '清空表
        m_TableMsg.Clear()
        m_TablePhone.Clear()
        m_TablePhoneType.Clear()
        m_TableGroup.Clear()
        m_TableGroupType.Clear()
        m_TablePic.Clear()
        m_TablePicType.Clear()
        m_TableMangeInfo.Clear()
        m_TableAwake.Clear()
        m_TableAffair.Clear()
    End Sub

    '插入一项数据 
    Public Sub AddPhone(ByVal mPhone As String, ByVal mName As String, ByVal blnIsWrite As Boolean, ByVal mIDMange As Integer, ByVal mType As EnumRelation)
        '插入一项数据
        Dim mView As DataView
        ' Adds one number for a known contact ID unless that contact already has exactly that
        ' number; the same number under another contact ID is still added. For example, with
        ' contact 4 already holding 1381, a second 1381 for contact 4 is skipped, but 1381 for
        ' contact 5 is added.
        Dim mRowView As DataRowView

        mView = m_TablePhone.DefaultView
        ' An empty number returns before the RowFilter is set, so the shared view is left as it
        ' was.
        If mPhone = "" Then Return
        ' Single quotes are doubled for the filter syntax. A number 13'8 for contact 4 gives
        ' colPhoneCode= '13''8' and colIDMange =4; the contact ID is an integer and needs no
        ' quotes.
        mView.RowFilter = "colPhoneCode= '" & Replace(mPhone, "'", "''") & "' and colIDMange =" & mIDMange
        If mView.Count = 0 Then
            Try
                mRowView = mView.AddNew()
                mRowView.Item("colPhoneCode") = mPhone
                mRowView.Item("colName") = mName
                mRowView.Item("colIsWrite") = blnIsWrite
                mRowView.Item("colIDMange") = mIDMange
                mRowView.Item("colIDPhoneType") = CInt(mType)
                mRowView.EndEdit()
            Catch ex As Exception
                ' A rejected row, for example one whose contact ID has no parent row while the
                ' relation constraints apply, is discarded without a message and the table stays
                ' as it was.
                mRowView.CancelEdit()
            End Try

        End If
        ' The filter is cleared so that later users of the shared phone view see every row again.
        mView.RowFilter = ""
    End Sub
    '插入到联系人
    Public Sub AddPhone(ByVal mName As String, ByVal mPhone As String, ByVal blnIsWrite As Boolean)
        ' Takes its arguments name first, unlike the overload above. It finds the contact by name,
        ' or creates a bare one (empty strings, importance 3, group 人员分组\全体人员), and then adds the
        ' number. Both DefaultView sorts are left changed: the phones by colPhoneCode and the
        ' contacts by colName.
        Dim mIDMange As Integer
        Dim I As Integer
        '插入一项数据
        Dim mView As DataView
        Dim mViewMange As DataView
        mView = m_TablePhone.DefaultView
        mView.Sort = "colPhoneCode"
        mViewMange = m_TableMangeInfo.DefaultView
        mViewMange.Sort = "colName"
        '搜索联系人
        I = mViewMange.Find(mName)
        If I = -1 Then
            Dim mRowView As DataRowView
            '没有找到新建一个联系人
            mRowView = mViewMange.AddNew
            mRowView.Item("colName") = mName
            mRowView.Item("colTitle") = ""
            mRowView.Item("colPart") = ""
            mRowView.Item("colCompany") = ""
            mRowView.Item("colCoAddr") = ""
            mRowView.Item("colQQCode") = ""
            mRowView.Item("colEmail") = ""
            mRowView.Item("colMSN") = ""
            mRowView.Item("colCity") = ""
            mRowView.Item("colProvince") = ""
            mRowView.Item("colPostCode") = ""
            mRowView.Item("colWWW") = ""
            mRowView.Item("colCoWWW") = ""
            mRowView.Item("colRemark") = ""
            mRowView.Item("colImportance") = 3
            mRowView.EndEdit()
            ' The auto-numbered colID can be read right after EndEdit, and it is what the new
            ' group row and phone row refer to.
            mIDMange = mRowView.Item("colID")
            Me.AddGroup(mIDMange, Me.FindGroupIDType("人员分组\全体人员"))
        Else
            mIDMange = mViewMange.Item(I).Item("colID")
        End If
        '查找电话号码是否有重复
        I = mView.Find(mPhone)
        If I = -1 Then
            Dim mRowView As DataRowView
            mRowView = mView.AddNew()
            Try
                mRowView.Item("colIDMange") = mIDMange
                mRowView.Item("colPhoneCode") = mPhone
                mRowView.Item("colName") = mName
                mRowView.Item("colIsWrite") = blnIsWrite
                mRowView.Item("colIDPhoneType") = EnumRelation.写卡电话
                mRowView.EndEdit()
            Catch ex As Exception
                mRowView.CancelEdit()
            End Try
        End If
    End Sub

    '插入一项数据 
    Public Sub AddMsg(ByVal mItem As String, ByVal mPhone As String, ByVal mTime As DateTime, ByVal mType As Integer, ByVal blnIsWrite As Boolean)
        ' Appends a message with no duplicate check. A failure is cancelled without a message and
        ' without any way for the caller to tell.
        Dim mView As DataView
        Dim mRowView As DataRowView

        mView = m_TableMsg.DefaultView

        mRowView = mView.AddNew()
        Try
            mRowView.Item("colItem") = mItem
            mRowView.Item("colTime") = mTime
            mRowView.Item("colType") = mType
            mRowView.Item("colPhone") = mPhone
            mRowView.Item("colIsWrite") = blnIsWrite
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try

    End Sub
    '插入一项数据 
    Public Sub AddMsg()
        ' Same as the overload above, but it takes the values from DrataLioMes and writes the new
        ' colID back into DrataLioMes.mID so the caller can find the row again.
        Dim mView As DataView
        Dim mRowView As DataRowView

        mView = m_TableMsg.DefaultView
        ' A new row moves the bound message grid, which reloads DrataLioMes, so the values are
        ' read from a copy made before.
        Dim mMes As stuMes = DrataLioMes

        mRowView = mView.AddNew()
        Try
            mRowView.Item("colItem") = mMes.mItem
            mRowView.Item("colTime") = mMes.mTime
            mRowView.Item("colType") = mMes.mType
            mRowView.Item("colPhone") = mMes.mPhone
            mRowView.Item("colIsWrite") = mMes.mWrite
            mRowView.EndEdit()
            DrataLioMes.mID = mRowView.Item("colID") '得到新增ID后的任务ID
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try

    End Sub

    '插入一项数据 
    Public Sub AddMangeInfoTable(ByVal mInfo As stuMangeInfo)
        ' A name that already exists is skipped with no message and without changing
        ' DrataLioFormInfo. mInfo is a ByVal structure copy, so setting its mID does not reach the
        ' caller; callers read the new ID from DrataLioFormInfo or look it up with FindMangeID.
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer
        mView = m_TableMangeInfo.DefaultView
        mView.Sort = "colName"
        '搜索名称
        If mInfo.mName = "" Then Return
        ' An empty name has already returned above, so Find never runs with an empty key here.
        I = mView.Find(mInfo.mName)
        If I = -1 Then
            '没有找到
            mRowView = mView.AddNew
            Try
                mRowView.Item("colName") = mInfo.mName
                mRowView.Item("colTitle") = mInfo.mTitle
                mRowView.Item("colPart") = mInfo.mPart
                mRowView.Item("colCompany") = mInfo.mCompany
                mRowView.Item("colCoAddr") = mInfo.mCoAddr
                mRowView.Item("colQQCode") = mInfo.mQQCode
                mRowView.Item("colEmail") = mInfo.mEmail
                mRowView.Item("colMSN") = mInfo.mMsn
                mRowView.Item("colCity") = mInfo.mCity
                mRowView.Item("colProvince") = mInfo.mProvince
                mRowView.Item("colPostCode") = mInfo.mPostCode
                mRowView.Item("colWWW") = mInfo.mWWW
                mRowView.Item("colCoWWW") = mInfo.mCoWWW
                mRowView.Item("colRemark") = mInfo.mRemark
                mRowView.Item("colImportance") = mInfo.mImportance
                mRowView.EndEdit()
                mInfo.mID = mRowView.Item("colID")
            Catch ex As Exception
                mRowView.CancelEdit()
                ' On failure the method returns before DrataLioFormInfo, the phones or the groups
                ' are touched, so nothing about the contact is half added.
                Return
            End Try
            ' DrataLioFormInfo becomes this contact, with its new ID set, before the phones are
            ' added.
            DrataLioFormInfo = mInfo

            ' Each phone field becomes one row of its own type. AddPhone skips empty numbers, and
            ' only the 写卡电话 row is stored with colIsWrite True.
            AddPhone(mInfo.mWriteCardPhone, mInfo.mName, True, DrataLioFormInfo.mID, EnumRelation.写卡电话)
            AddPhone(mInfo.mHomePhone, mInfo.mName, False, DrataLioFormInfo.mID, EnumRelation.住宅电话)
            AddPhone(mInfo.mMobilePhoneMain, mInfo.mName, False, DrataLioFormInfo.mID, EnumRelation.移动电话主)
            AddPhone(mInfo.mMobilePhone, mInfo.mName, False, DrataLioFormInfo.mID, EnumRelation.移动电话)
            AddPhone(mInfo.mFax, mInfo.mName, False, DrataLioFormInfo.mID, EnumRelation.传真)
            AddPhone(mInfo.mCoPhoneMain, mInfo.mName, False, DrataLioFormInfo.mID, EnumRelation.公司电话主)
            AddPhone(mInfo.mCoPhone, mInfo.mName, False, DrataLioFormInfo.mID, EnumRelation.公司电话)
            '插入到全体人员
            AddGroup(mInfo.mID, FindGroupIDType("人员分组\全体人员"))
        End If
    End Sub

    '插入一项数据 
    Public Sub AddMangeInfoTable()
        ' Works like the overload above but reads DrataLioFormInfo directly and writes the new
        ' colID back into DrataLioFormInfo.mID. If the insert fails, DrataLioFormInfo is reset
        ' with Init, unlike the other overload, which leaves the shared record unchanged.
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer
        mView = m_TableMangeInfo.DefaultView
        mView.Sort = "colName"
        '搜索名称
        If DrataLioFormInfo.mName = "" Then Return
        I = mView.Find(DrataLioFormInfo.mName)
        If I = -1 Then
            '没有找到
            mRowView = mView.AddNew
            Try
                mRowView.Item("colName") = DrataLioFormInfo.mName
                mRowView.Item("colTitle") = DrataLioFormInfo.mTitle
                mRowView.Item("colPart") = DrataLioFormInfo.mPart
                mRowView.Item("colCompany") = DrataLioFormInfo.mCompany
                mRowView.Item("colCoAddr") = DrataLioFormInfo.mCoAddr
                mRowView.Item("colQQCode") = DrataLioFormInfo.mQQCode
                mRowView.Item("colEmail") = DrataLioFormInfo.mEmail
                mRowView.Item("colMSN") = DrataLioFormInfo.mMsn
                mRowView.Item("colCity") = DrataLioFormInfo.mCity
                mRowView.Item("colProvince") = DrataLioFormInfo.mProvince
                mRowView.Item("colPostCode") = DrataLioFormInfo.mPostCode
                mRowView.Item("colWWW") = DrataLioFormInfo.mWWW
                mRowView.Item("colCoWWW") = DrataLioFormInfo.mCoWWW
                mRowView.Item("colRemark") = DrataLioFormInfo.mRemark
                mRowView.Item("colImportance") = DrataLioFormInfo.mImportance
                mRowView.EndEdit()
                DrataLioFormInfo.mID = mRowView.Item("colID")
            Catch ex As Exception
                mRowView.CancelEdit()
                DrataLioFormInfo.Init()
                Return
            End Try
            With DrataLioFormInfo
                ' The fields are read through DrataLioFormInfo. The five-argument AddPhone never
                ' assigns it, so the values stay as they were set above across all seven calls.
                AddPhone(.mWriteCardPhone, .mName, True, DrataLioFormInfo.mID, EnumRelation.写卡电话)
                AddPhone(.mHomePhone, .mName, False, DrataLioFormInfo.mID, EnumRelation.住宅电话)
                AddPhone(.mMobilePhoneMain, .mName, False, DrataLioFormInfo.mID, EnumRelation.移动电话主)
                AddPhone(.mMobilePhone, .mName, False, DrataLioFormInfo.mID, EnumRelation.移动电话)
                AddPhone(.mFax, .mName, False, DrataLioFormInfo.mID, EnumRelation.传真)
                AddPhone(.mCoPhoneMain, .mName, False, DrataLioFormInfo.mID, EnumRelation.公司电话主)
                AddPhone(.mCoPhone, .mName, False, DrataLioFormInfo.mID, EnumRelation.公司电话)
            End With
            '插入到全体人员
            AddGroup(DrataLioFormInfo.mID, FindGroupIDType("人员分组\全体人员"))
        End If
    End Sub

    '插入一项数据 相片
    Public Sub AddPic()
        '插入一项数据
        Dim mView As DataView
        ' Appends a picture from DrataLioPic and fills in its new colID and the contact's name.
        ' FindMangeName leaves the contact view sorted by colID.
        Dim mRowView As DataRowView

        mView = m_TablePic.DefaultView
        ' A new row moves the bound picture grid, which reloads DrataLioPic, so the values are
        ' read from a copy made before.
        Dim mPic As stuPicShow = DrataLioPic

        mRowView = mView.AddNew()
        Try
            mRowView.Item("colPath") = mPic.mPath
            mRowView.Item("colTime") = mPic.mTime
            mRowView.Item("colIDPicType") = 1 '没有级连选择相片功能 统一插入相片
            mRowView.Item("colRemark") = mPic.mRemark
            mRowView.Item("colIDMange") = mPic.mMangeID
            mRowView.EndEdit()
            DrataLioPic.mID = mRowView.Item("colID")
            ' A contact ID with no contact gives an empty name rather than an error.
            DrataLioPic.mName = FindMangeName(mPic.mMangeID)

        Catch ex As Exception
            mRowView.CancelEdit()
        End Try

    End Sub

    '插入一项数据 工作事务
    Public Sub AddAffair()
        '插入一项数据
        Dim mView As DataView
        ' Reads DrataLioAffair without taking a copy first and stores the new colID back into
        ' DrataLioAffair.mID. colName is saved as given and is not looked up from the contact ID.
        Dim mRowView As DataRowView

        mView = m_TableAffair.DefaultView

        mRowView = mView.AddNew()
        Try
            mRowView.Item("colTime") = DrataLioAffair.mTime
            mRowView.Item("colItem") = DrataLioAffair.mItem
            mRowView.Item("colStatus") = DrataLioAffair.mStutaus
            mRowView.Item("colIDMange") = DrataLioAffair.mMangeID
            mRowView.Item("colName") = DrataLioAffair.mName
            mRowView.EndEdit()
            DrataLioAffair.mID = mRowView.Item("colID")
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try

    End Sub

    '插入一项数据 唤醒
    Public Sub AddAwake()
        '插入一项数据
        Dim mView As DataView
        ' Appends a reminder from DrataLioAwake. Of the Add methods for messages, pictures, work
        ' items and reminders, it is the only one that shows a message box when the insert fails.
        Dim mRowView As DataRowView

        mView = m_TableAwake.DefaultView

        mRowView = mView.AddNew()
        Try
            mRowView.Item("colItem") = DrataLioAwake.mItem
            mRowView.Item("colTime") = DrataLioAwake.mTime
            mRowView.Item("colAwakeInLine") = DrataLioAwake.mAwakeInLine
            mRowView.Item("colAwakeInMes") = DrataLioAwake.mAwakeInMes
            mRowView.Item("colAwakeSuccess") = DrataLioAwake.mAwakeSuccess
            mRowView.EndEdit()
            DrataLioAwake.mID = mRowView.Item("colID")
        Catch ex As Exception
            mRowView.CancelEdit()
            MessageBox.Show("不能正确添加信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    '插入一项数据 
    Public Function AddGroup(ByVal mMangeID As Integer, ByVal mMangeGroupID As Integer) As Integer
        ' Returns the colID of the new join row, or -1 when the pair already exists or the insert
        ' fails. Calling it twice with (3, 2) gives an ID the first time and -1 the second.
        Dim mView As DataView
        Dim mRowView As DataRowView

        mView = m_TableGroup.DefaultView
        ' Both values are integers, so the filter needs no quoting; it is cleared again at the end
        ' on every path.
        mView.RowFilter = "colIDMange= " & mMangeID & " and colIDGroupType =" & mMangeGroupID
        If mView.Count = 0 Then
            Try
                mRowView = mView.AddNew()
                mRowView.Item("colIDMange") = mMangeID
                mRowView.Item("colIDGroupType") = mMangeGroupID
                mRowView.EndEdit()
                AddGroup = mRowView.Item("colID")
            Catch ex As Exception
                mRowView.CancelEdit()
                AddGroup = -1
            End Try
        Else
            AddGroup = -1
        End If
        mView.RowFilter = ""
    End Function
    '插入一项数据 
    Public Sub AddGroup(ByVal mMangeID As Integer, ByVal mArray As ArrayList)
        ' mArray holds group-type IDs. The view is narrowed to this contact and sorted by group
        ' type so that Find can tell which IDs the contact already has. A row added in the loop
        ' matches the filter, so an ID that appears twice in mArray is inserted only once. The
        ' sort is left as colIDGroupType.
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim mIndex As Integer
        Dim I As Integer

        mView = m_TableGroup.DefaultView
        mView.RowFilter = "colIDMange= " & mMangeID

        mView.Sort = "colIDGroupType"
        For I = 0 To mArray.Count - 1
            mIndex = mView.Find(mArray(I))
            If mIndex = -1 Then
                Try
                    mRowView = mView.AddNew()
                    mRowView.Item("colIDMange") = mMangeID
                    mRowView.Item("colIDGroupType") = mArray(I)
                    mRowView.EndEdit()
                Catch ex As Exception
                    mRowView.CancelEdit()
                End Try
            End If
        Next
        mView.RowFilter = ""
    End Sub
    '插入一项分组数据    
    Public Function AddGroupType(ByVal mGroupName As String) As Integer
        ' Appends a group path with no duplicate check and returns its auto colID. Because
        ' FindGroupIDType matches a path exactly, two rows with the same path make that lookup
        ' return whichever one Find hits.
        Dim mView As DataView
        Dim mRowView As DataRowView
        mView = m_TableGroupType.DefaultView

        Try
            mRowView = mView.AddNew()
            mRowView.Item("colGroupName") = mGroupName
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try
        AddGroupType = mRowView.Item("colID")
    End Function
    ''' <summary>
    ''' Loads picture mIDPic into DrataLioPic, or resets it when the ID is not found. A DBNull time
    ''' becomes Nothing, and the type is always reported as 1.
    ''' </summary>
    Public Sub GetPicInfo(ByVal mIDPic As Integer)

        '查询出的相片记录
        Dim drs As DataRow()
        ' Select skips deleted rows. Only the first match is read.
        drs = m_TablePic.Select("colID = " & mIDPic)


        If drs.Length = 0 Then
            DrataLioPic.Init()
            Return
        End If
        DrataLioPic.mID = mIDPic
        DrataLioPic.mPath = drs(0).Item("colPath")
        Try
            DrataLioPic.mTime = drs(0).Item("colTime")
        Catch ex As Exception
            DrataLioPic.mTime = Nothing
        End Try
        DrataLioPic.mRemark = drs(0).Item("colRemark")
        DrataLioPic.mPicTypeID = 1
        DrataLioPic.mMangeID = drs(0).Item("colIDMange")
        DrataLioPic.mName = FindMangeName(drs(0).Item("colIDMange"))
    End Sub

    ''' <summary>
    ''' Loads affair mIDAffair into DrataLioAffair, with empty strings for DBNull text and Now for a
    ''' missing time. The name and company come from the contact row; if the contact is missing,
    ''' mMangeID is -1 and both are empty.
    ''' </summary>
    Public Sub GetAffairInfo(ByVal mIDAffair As Integer)

        '查询出的事务记录
        Dim drs As DataRow()
        ' Same lookup pattern as GetPicInfo: an unknown ID resets the record and returns.
        drs = m_TableAffair.Select("colID = " & mIDAffair)

        If drs.Length = 0 Then
            DrataLioAffair.Init()
            Return
        End If
        DrataLioAffair.mID = mIDAffair
        If IsDBNull(drs(0).Item("colItem")) Then
            DrataLioAffair.mItem = ""
        Else
            DrataLioAffair.mItem = drs(0).Item("colItem")
        End If
        Try
            DrataLioAffair.mTime = drs(0).Item("colTime")
        Catch ex As Exception
            DrataLioAffair.mTime = Now
        End Try
        If IsDBNull(drs(0).Item("colStatus")) Then
            DrataLioAffair.mStutaus = ""
        Else
            DrataLioAffair.mStutaus = drs(0).Item("colStatus")
        End If
        If IsDBNull(drs(0).Item("colIDMange")) Then
            DrataLioAffair.mMangeID = -1
        Else
            DrataLioAffair.mMangeID = drs(0).Item("colIDMange")
        End If
        ' When mMangeID is -1 this Select matches nothing, because contact IDs start at 1, so both
        ' the name and the company come out empty.
        drs = m_TableMangeInfo.Select("colID = " & DrataLioAffair.mMangeID)
        If drs.Length > 0 Then
            If IsDBNull(drs(0).Item("colName")) Then
                DrataLioAffair.mName = ""
            Else
                DrataLioAffair.mName = drs(0).Item("colName")
            End If
            If IsDBNull(drs(0).Item("colCompany")) Then
                DrataLioAffair.mCoName = ""
            Else
                DrataLioAffair.mCoName = drs(0).Item("colCompany")
            End If
        Else
            DrataLioAffair.mName = ""
            DrataLioAffair.mCoName = ""
        End If

    End Sub

    ''' <summary>
    ''' Loads message mIDMsg into DrataLioMes. DBNull gives type 1, empty strings and False.
    ''' </summary>
    Public Sub GetMesInfo(ByVal mIDMsg As Integer)
        '查询出的短信记录
        Dim drs As DataRow()
        ' An unknown ID resets DrataLioMes with Init, so its mID no longer names a row.
        drs = m_TableMsg.Select("colID = " & mIDMsg)


        If drs.Length = 0 Then
            DrataLioMes.Init()
            Return
        End If
        DrataLioMes.mID = mIDMsg
        Try
            ' "coltime" still finds colTime, because DataColumnCollection falls back to a
            ' case-insensitive name match. A DBNull time fails the cast and becomes Nothing.
            DrataLioMes.mTime = drs(0).Item("coltime")
        Catch ex As Exception
            DrataLioMes.mTime = Nothing
        End Try
        If IsDBNull(drs(0).Item("colItem")) Then
            DrataLioMes.mItem = ""
        Else
            DrataLioMes.mItem = drs(0).Item("colItem")
        End If
        If IsDBNull(drs(0).Item("colType")) Then
            DrataLioMes.mType = 1
        Else
            DrataLioMes.mType = drs(0).Item("colType")
        End If
        If IsDBNull(drs(0).Item("colPhone")) Then
            DrataLioMes.mPhone = ""
        Else
            DrataLioMes.mPhone = drs(0).Item("colPhone")
        End If
        If IsDBNull(drs(0).Item("colIsWrite")) Then
            DrataLioMes.mWrite = False
        Else
            DrataLioMes.mWrite = drs(0).Item("colIsWrite")
        End If

    End Sub
    ''' <summary>
    ''' Loads phone mIDPhone into DrataLioPhone. The fields are read without DBNull checks.
    ''' </summary>
    Public Sub GetPhoneInfo(ByVal mIDPhone As Integer)
        '查询出的电话记录
        Dim drs As DataRow()

        ' Unlike the message and work-item readers, a DBNull in any of these columns makes the
        ' assignment throw, and the exception reaches the caller.
        drs = m_TablePhone.Select("colID = " & mIDPhone)
        If drs.Length = 0 Then
            DrataLioPhone.Init()
            Return
        End If

        DrataLioPhone.mID = mIDPhone
        DrataLioPhone.mName = drs(0).Item("colName")
        DrataLioPhone.mPhone = drs(0).Item("colPhoneCode")
        DrataLioPhone.mWrite = drs(0).Item("colIsWrite")
        '设置实体保存ID
        DrataLioPhone.mMangeID = drs(0).Item("colIDMange")
        DrataLioPhone.mType = drs(0).Item("colIDPhoneType")


    End Sub

    ''' <summary>
    ''' Loads reminder mIDAwake into DrataLioAwake, or resets it when the ID is not found. Only the
    ''' time is guarded: a DBNull time becomes Nothing, and the other columns are assigned directly.
    ''' </summary>
    Public Sub GetAwakeInfo(ByVal mIDAwake As Integer)
        '查询出的唤醒记录
        Dim drs As DataRow()
        drs = m_TableAwake.Select("colID = " & mIDAwake)


        If drs.Length = 0 Then
            DrataLioAwake.Init()
            Return
        End If
        DrataLioAwake.mID = mIDAwake
        DrataLioAwake.mItem = drs(0).Item("colItem")
        Try
            DrataLioAwake.mTime = drs(0).Item("coltime")
        Catch ex As Exception
            DrataLioAwake.mTime = Nothing
        End Try
        DrataLioAwake.mAwakeInLine = drs(0).Item("colAwakeInLine")
        DrataLioAwake.mAwakeInMes = drs(0).Item("colAwakeInMes")
        DrataLioAwake.mAwakeSuccess = drs(0).Item("colAwakeSuccess")

    End Sub

    ''' <summary>
    ''' The ByRef list is cleared and refilled in table row order. For the seeded rows that is the
    ''' order of DrataLioState.mTreeGroupName, followed by any paths added later with AddGroupType.
    ''' </summary>
    Public Sub GetGroupNames(ByRef mGroups As ArrayList)
        '获取所有分组名
        Dim mRow As DataRow
        mGroups.Clear()
        For Each mRow In m_TableGroupType.Rows
            mGroups.Add(CStr(mRow.Item("colGroupName")))
        Next
    End Sub
    ''' <summary>
    ''' Fills the list with the group-type IDs this contact belongs to, as Integers, which is the
    ''' form the ArrayList overload of AddGroup expects.
    ''' </summary>
    Public Sub GetGroupID(ByRef mGroups As ArrayList, ByVal mMangeID As Integer)
        '获取联系人所在的分组ID
        Dim mRow As DataRow
        Dim drs As DataRow()
        drs = m_TableGroup.Select("colIDMange =" & mMangeID)
        mGroups.Clear()
        For Each mRow In drs
            mGroups.Add(CInt(mRow.Item("colIDGroupType")))
        Next

    End Sub
    ''' <summary>
    ''' Collects the names of contacts in a group path and in every path that starts with it. Each
    ''' name appears once, in the order first met.
    ''' </summary>
    Public Sub GetMangeNameLikeInGroup(ByVal mGroup As String, ByRef mMangeArray As ArrayList)
        '获取分组内的联系人名

        Dim drs As DataRow()
        Dim mMangeHash As New Hashtable
        Dim I, mIDGroupType, mIDMange, mIndex As Integer
        Dim mMangeName As String
        mMangeArray.Clear()
        ' LIKE with a trailing * is a prefix match. 人员分组 matches 人员分组\全体人员 and 人员分组\商务, and it
        ' also matches any path that merely begins with those characters. The RowFilter is set on
        ' the shared group-type view and cleared again at the end.
        m_TableGroupType.DefaultView.RowFilter = "colGroupName like '" & Replace(mGroup, "'", "''") & "*'"
        For I = 0 To m_TableGroupType.DefaultView.Count - 1
            ' Column 0 of the group-type table is colID.
            mIDGroupType = m_TableGroupType.DefaultView.Item(I).Item(0)
            drs = m_TableGroup.Select("colIDGroupType = " & mIDGroupType)
            For mIndex = 0 To drs.Length - 1
                mIDMange = drs(mIndex).Item("colIDMange")
                mMangeName = FindMangeName(mIDMange)
                ' The Hashtable keeps a name from being added twice: a contact in both 人员分组\全体人员
                ' and 人员分组\商务 is listed once. A join row whose contact is missing gives the empty
                ' name, which is added once like any other.
                If mMangeHash.Item(mMangeName) Is Nothing Then
                    mMangeHash.Add(mMangeName, mMangeName)
                    mMangeArray.Add(mMangeName)
                End If
            Next
        Next
        m_TableGroupType.DefaultView.RowFilter = ""
    End Sub
    ''' <summary>
    ''' Loads a contact and its phones into DrataLioFormInfo. An unknown ID leaves it in its Init
    ''' state. Text fields are read without DBNull checks.
    ''' </summary>
    Public Sub GetMangeInfo(ByVal mMangeID As Integer)
        '查询出的联系人记录
        Dim drs As DataRow()
        Dim mRowView As DataRowView
        Dim mViewPhone As DataView
        Dim mRowViewresult As DataRowView()
        Dim mMangeInfo As New stuMangeInfo
        mMangeInfo.Init()

        drs = m_TableMangeInfo.Select("colID = " & mMangeID)
        If drs.Length <> 0 Then

            mMangeInfo.mID = mMangeID
            mMangeInfo.mName = drs(0).Item("colName")
            mMangeInfo.mTitle = drs(0).Item("colTitle")
            mMangeInfo.mPart = drs(0).Item("colPart")
            mMangeInfo.mCompany = drs(0).Item("colCompany")
            mMangeInfo.mCoAddr = drs(0).Item("colCoAddr")
            mMangeInfo.mQQCode = drs(0).Item("colQQCode")
            mMangeInfo.mEmail = drs(0).Item("colEmail")
            mMangeInfo.mMsn = drs(0).Item("colMSN")
            mMangeInfo.mCity = drs(0).Item("colCity")
            mMangeInfo.mProvince = drs(0).Item("colProvince")
            mMangeInfo.mPostCode = drs(0).Item("colPostCode")
            mMangeInfo.mWWW = drs(0).Item("colWWW")
            mMangeInfo.mCoWWW = drs(0).Item("colCoWWW")
            mMangeInfo.mRemark = drs(0).Item("colRemark")
            mMangeInfo.mImportance = IIf(IsDBNull(drs(0).Item("colImportance")), 3, drs(0).Item("colImportance"))
            ''''查找电话
            mViewPhone = New DataView(m_TablePhone, "", "colIDMange", DataViewRowState.CurrentRows)

            ' A private view sorted by colIDMange lets FindRows return every phone of the contact
            ' without touching the sort or filter of the shared phone DefaultView.
            mRowViewresult = mViewPhone.FindRows(mMangeID)
            ' mWriteCardPhone is not cleared with the others, so when the contact has no 写卡电话 row
            ' it keeps the value Init gave it.
            mMangeInfo.mHomePhone = ""
            mMangeInfo.mMobilePhone = ""
            mMangeInfo.mMobilePhoneMain = ""
            mMangeInfo.mCoPhone = ""
            mMangeInfo.mCoPhoneMain = ""
            mMangeInfo.mFax = ""
            For Each mRowView In mRowViewresult
                ' Each phone type fills one field. If a contact has two rows of the same type, the
                ' later one in colIDMange order wins, and types outside these seven are ignored.
                Select Case CInt(mRowView.Item("colIDPhoneType"))
                    Case EnumRelation.写卡电话
                        mMangeInfo.mWriteCardPhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.住宅电话
                        mMangeInfo.mHomePhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.移动电话
                        mMangeInfo.mMobilePhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.移动电话主
                        mMangeInfo.mMobilePhoneMain = mRowView.Item("colPhoneCode")
                    Case EnumRelation.公司电话
                        mMangeInfo.mCoPhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.公司电话主
                        mMangeInfo.mCoPhoneMain = mRowView.Item("colPhoneCode")
                    Case EnumRelation.传真
                        mMangeInfo.mFax = mRowView.Item("colPhoneCode")
                End Select
            Next
        End If
        ' The record is built in a local and assigned once, so DrataLioFormInfo is replaced as a
        ' whole; for an unknown ID that whole is the Init state.
        DrataLioFormInfo = mMangeInfo
    End Sub
    ''' <summary>
    ''' Same as the ID overload, but it finds the contact by name and takes the ID from the matching
    ''' row.
    ''' </summary>
    Public Sub GetMangeInfo(ByVal mMangeName As String)
        '查询出的联系人记录
        Dim drs As DataRow()
        Dim mRowView As DataRowView
        Dim mViewPhone As DataView
        Dim mRowViewresult As DataRowView()
        Dim mMangeInfo As New stuMangeInfo
        mMangeInfo.Init()

        ' Select uses the table's CaseSensitive setting, which is False by default, so O'Neil also
        ' matches o'neil; the quote is doubled to O''Neil for the expression. The first matching
        ' row is used.
        drs = m_TableMangeInfo.Select("colName = '" & Replace(mMangeName, "'", "''") & "'")
        If drs.Length <> 0 Then

            mMangeInfo.mID = drs(0).Item("colID")
            ' The name comes from the argument, so its letter case can differ from the stored
            ' name.
            mMangeInfo.mName = mMangeName
            mMangeInfo.mTitle = drs(0).Item("colTitle")
            mMangeInfo.mPart = drs(0).Item("colPart")
            mMangeInfo.mCompany = drs(0).Item("colCompany")
            mMangeInfo.mCoAddr = drs(0).Item("colCoAddr")
            mMangeInfo.mQQCode = drs(0).Item("colQQCode")
            mMangeInfo.mEmail = drs(0).Item("colEmail")
            mMangeInfo.mMsn = drs(0).Item("colMSN")
            mMangeInfo.mCity = drs(0).Item("colCity")
            mMangeInfo.mProvince = drs(0).Item("colProvince")
            mMangeInfo.mPostCode = drs(0).Item("colPostCode")
            mMangeInfo.mWWW = drs(0).Item("colWWW")
            mMangeInfo.mCoWWW = drs(0).Item("colCoWWW")
            mMangeInfo.mRemark = drs(0).Item("colRemark")
            mMangeInfo.mImportance = IIf(IsDBNull(drs(0).Item("colImportance")), 3, drs(0).Item("colImportance"))
            ''''查找电话
            mViewPhone = New DataView(m_TablePhone, "", "colIDMange", DataViewRowState.CurrentRows)

            mRowViewresult = mViewPhone.FindRows(mMangeInfo.mID)
            mMangeInfo.mHomePhone = ""
            mMangeInfo.mMobilePhone = ""
            mMangeInfo.mMobilePhoneMain = ""
            mMangeInfo.mCoPhone = ""
            mMangeInfo.mCoPhoneMain = ""
            mMangeInfo.mFax = ""
            For Each mRowView In mRowViewresult
                Select Case CInt(mRowView.Item("colIDPhoneType"))
                    Case EnumRelation.写卡电话
                        mMangeInfo.mWriteCardPhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.住宅电话
                        mMangeInfo.mHomePhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.移动电话
                        mMangeInfo.mMobilePhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.移动电话主
                        mMangeInfo.mMobilePhoneMain = mRowView.Item("colPhoneCode")
                    Case EnumRelation.公司电话
                        mMangeInfo.mCoPhone = mRowView.Item("colPhoneCode")
                    Case EnumRelation.公司电话主
                        mMangeInfo.mCoPhoneMain = mRowView.Item("colPhoneCode")
                    Case EnumRelation.传真
                        mMangeInfo.mFax = mRowView.Item("colPhoneCode")
                End Select
            Next
        End If
        DrataLioFormInfo = mMangeInfo
    End Sub

    ''' <summary>
    ''' Moves the current contact in colID order: 0 is first, 1 previous, 2 next, 3 last, and any
    ''' other value resets DrataLioFormInfo. With IDs 1, 2, 5, 7 and the current ID 5 (index 2),
    ''' direction 1 loads ID 2 and direction 2 loads ID 7. The sort stays colID.
    ''' </summary>
    Public Sub GetMangeInfoByid(ByVal mDirection As Integer)
        '按位置浏览联系人记录
        Dim mView As DataView
        mView = m_TableMangeInfo.DefaultView
        If mView.Count < 1 Then
            DrataLioFormInfo.Init()
            Exit Sub
        End If
        mView.Sort = "colID"
        Dim I As Integer
        ' An ID not in the view gives -1, so direction 1 falls to the first item and direction 2
        ' computes index 0, which is also the first item.
        I = mView.Find(DrataLioFormInfo.mID)
        Select Case mDirection
            Case 0
                DrataLioFormInfo.mID = mView.Item(0).Item("colID")
                GetMangeInfo(DrataLioFormInfo.mID)
            Case 1
                ' At index 1 the test fails and the else branch loads index 0, which is the same
                ' row the true branch would pick, so previous never goes below the first contact.
                If I - 1 > 0 Then
                    DrataLioFormInfo.mID = mView.Item(I - 1).Item("colID")
                    GetMangeInfo(DrataLioFormInfo.mID)
                Else
                    DrataLioFormInfo.mID = mView.Item(0).Item("colID")
                    GetMangeInfo(DrataLioFormInfo.mID)
                End If
            Case 2
                ' At the last index the test fails and the last contact is loaded again, so next
                ' stops at the end rather than wrapping around.
                If I + 1 <= mView.Count - 1 Then
                    DrataLioFormInfo.mID = mView.Item(I + 1).Item("colID")
                    GetMangeInfo(DrataLioFormInfo.mID)
                Else
                    DrataLioFormInfo.mID = mView.Item(mView.Count - 1).Item("colID")
                    GetMangeInfo(DrataLioFormInfo.mID)
                End If
            Case 3
                DrataLioFormInfo.mID = mView.Item(mView.Count - 1).Item("colID")
                GetMangeInfo(DrataLioFormInfo.mID)
            Case Else
                DrataLioFormInfo.Init()
        End Select
    End Sub

    '找到分组对象
    Public Function FindGroupIDType(ByVal mName As String) As Integer
        ' Finds the ID of a group path by exact whole-path match, for example 人员分组\全体人员, and
        ' returns -1 when there is no such path. The group-type view stays sorted by colGroupName.
        Dim I As Integer
        Dim mViewGroup As DataView
        mViewGroup = m_TableGroupType.DefaultView
        mViewGroup.Sort = "colGroupName"
        '搜索名称
        I = mViewGroup.Find(mName)
        If I = -1 Then
            '没有找到
            FindGroupIDType = -1
        Else
            ' Column 0 is colID.
            FindGroupIDType = mViewGroup.Item(I)(0)
        End If
    End Function

    ''' <summary>
    ''' Returns the name for a contact ID, or the empty string when the ID is unknown. The contact
    ''' view stays sorted by colID, which replaces any colName sort set earlier.
    ''' </summary>
    Public Function FindMangeName(ByVal mID As Integer) As String
        Dim I As Integer
        Dim mViewMange As DataView
        mViewMange = m_TableMangeInfo.DefaultView
        mViewMange.Sort = "colID"
        '搜索名称
        I = mViewMange.Find(mID)
        If I = -1 Then
            '没有找到
            FindMangeName = ""
        Else
            FindMangeName = mViewMange.Item(I).Item("colName")
        End If
    End Function

    ''' <summary>
    ''' Returns the colID for a name, or -1 when it is not found. The comparison follows the table's
    ''' case setting, and the contact view stays sorted by colName.
    ''' </summary>
    Public Function FindMangeID(ByVal mName As String) As Integer
        Dim I As Integer
        Dim mViewMange As DataView
        mViewMange = m_TableMangeInfo.DefaultView
        mViewMange.Sort = "colName"
        '搜索名称
        I = mViewMange.Find(mName)
        If I = -1 Then
            '没有找到
            FindMangeID = -1
        Else
            FindMangeID = mViewMange.Item(I)(0)
        End If
    End Function


#Region "修改事件"

    ''' <summary>
    ''' Writes DrataLioFormInfo back to the row with its mID, then makes each phone type match the
    ''' form. An empty name makes no change.
    ''' </summary>
    Public Sub EditMangeInfoTable()
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        '搜索名称
        If DrataLioFormInfo.mName = "" Then Return

        mView = m_TableMangeInfo.DefaultView
        mView.Sort = "colID"
        ' The row is found by ID, not by name, so renaming is allowed. The new name is not checked
        ' against the names of other contacts.
        I = mView.Find(DrataLioFormInfo.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            ' BeginEdit and EndEdit commit all fifteen fields together. CancelEdit in the Catch
            ' restores every field, and the phones are then left as they were.
            mRowView.BeginEdit()
            mRowView.Item("colName") = DrataLioFormInfo.mName
            mRowView.Item("colTitle") = DrataLioFormInfo.mTitle
            mRowView.Item("colPart") = DrataLioFormInfo.mPart
            mRowView.Item("colCompany") = DrataLioFormInfo.mCompany
            mRowView.Item("colCoAddr") = DrataLioFormInfo.mCoAddr
            mRowView.Item("colQQCode") = DrataLioFormInfo.mQQCode
            mRowView.Item("colEmail") = DrataLioFormInfo.mEmail
            mRowView.Item("colMSN") = DrataLioFormInfo.mMsn
            mRowView.Item("colCity") = DrataLioFormInfo.mCity
            mRowView.Item("colProvince") = DrataLioFormInfo.mProvince
            mRowView.Item("colPostCode") = DrataLioFormInfo.mPostCode
            mRowView.Item("colWWW") = DrataLioFormInfo.mWWW
            mRowView.Item("colCoWWW") = DrataLioFormInfo.mCoWWW
            mRowView.Item("colRemark") = DrataLioFormInfo.mRemark
            mRowView.Item("colImportance") = DrataLioFormInfo.mImportance
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
            Exit Sub
        End Try
        ' Each EditPhone call that finds an existing row reloads DrataLioFormInfo from the tables
        ' through GetMangeInfo, so the numbers are read from a copy made before the calls.
        Dim mInfo As stuMangeInfo = DrataLioFormInfo
        With mInfo
            EditPhone(.mID, .mName, .mWriteCardPhone, EnumRelation.写卡电话)
            EditPhone(.mID, .mName, .mWriteCardPhone, EnumRelation.写卡电话)
            EditPhone(.mID, .mName, .mHomePhone, EnumRelation.住宅电话)
            EditPhone(.mID, .mName, .mMobilePhoneMain, EnumRelation.移动电话主)
            EditPhone(.mID, .mName, .mMobilePhone, EnumRelation.移动电话)
            EditPhone(.mID, .mName, .mCoPhoneMain, EnumRelation.公司电话主)
            EditPhone(.mID, .mName, .mCoPhone, EnumRelation.公司电话)
            EditPhone(.mID, .mName, .mFax, EnumRelation.传真)
        End With
    End Sub

    ''' <summary>
    ''' Brings one phone type of a contact in line with the form. With no row and a non-empty number
    ''' a row is added; with no row and an empty number nothing happens; with a row and an empty
    ''' number it is deleted; otherwise its number is replaced. Only the first row of that type is
    ''' changed or deleted.
    ''' </summary>
    Public Sub EditPhone(ByVal IDMange As Integer, ByVal mName As String, ByVal mPhone As String, ByVal mType As EnumRelation)
        '编辑一项数据
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim mTypeID As Integer
        mView = m_TablePhone.DefaultView
        mTypeID = mType
        mView.RowFilter = "colIDMange= " & IDMange & " and colIDPhoneType =" & mTypeID
        If mView.Count = 0 Then
            If mPhone <> "" Then
                Try
                    mRowView = mView.AddNew
                    mRowView.Item("colPhoneCode") = mPhone
                    ' A row added here is always marked as written, whatever its type, unlike
                    ' AddPhone, where only 写卡电话 rows get True.
                    mRowView.Item("colIsWrite") = True
                    mRowView.Item("colIDMange") = IDMange
                    mRowView.Item("colName") = mName
                    mRowView.Item("colIDPhoneType") = mTypeID
                    mRowView.EndEdit()
                Catch ex As Exception
                    mRowView.CancelEdit()
                End Try
            End If
        Else
            If mPhone = "" Then
                ' Deleting an existing type removes the row entirely rather than storing an empty
                ' number.
                mView.Item(0).Delete()
            Else
                mRowView = mView.Item(0)
                mRowView.BeginEdit()
                mRowView.Item("colPhoneCode") = mPhone
                mRowView.EndEdit()
            End If

            ' Reloads the contact in DrataLioFormInfo.mID, not IDMange.
            GetMangeInfo(DrataLioFormInfo.mID)
        End If
        ' The filter is cleared on every path, including after GetMangeInfo has run.
        mView.RowFilter = ""
    End Sub

    ''' <summary>
    ''' Writes DrataLioPic back to its row by colID and refreshes its contact name. An unknown ID
    ''' shows a message and changes nothing.
    ''' </summary>
    Public Sub EditPic()
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TablePic.DefaultView
        mView.Sort = "colID"
        I = mView.Find(DrataLioPic.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colPath") = DrataLioPic.mPath
            ' mTime is written as it is; GetPicInfo stores Nothing there when a row's time could
            ' not be read.
            mRowView.Item("colTime") = DrataLioPic.mTime
            mRowView.Item("colIDPicType") = 1 '没有级连选择相片功能 统一插入相片
            mRowView.Item("colRemark") = DrataLioPic.mRemark
            mRowView.Item("colIDMange") = DrataLioPic.mMangeID
            mRowView.EndEdit()
            DrataLioPic.mName = FindMangeName(DrataLioPic.mMangeID)
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the given message record to the row with its mID. The record is taken ByVal, so
    ''' DrataLioMes is not involved.
    ''' </summary>
    Public Sub EditMes(ByVal mstuMes As stuMes)
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TableMsg.DefaultView
        mView.Sort = "colID"
        I = mView.Find(mstuMes.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colItem") = mstuMes.mItem
            mRowView.Item("colTime") = mstuMes.mTime
            mRowView.Item("colType") = mstuMes.mType
            mRowView.Item("colPhone") = mstuMes.mPhone
            mRowView.Item("colIsWrite") = mstuMes.mWrite
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the overload above, but it takes the values from DrataLioMes.
    ''' </summary>
    Public Sub EditMes()
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TableMsg.DefaultView
        mView.Sort = "colID"
        I = mView.Find(DrataLioMes.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colItem") = DrataLioMes.mItem
            mRowView.Item("colTime") = DrataLioMes.mTime
            mRowView.Item("colType") = DrataLioMes.mType
            mRowView.Item("colPhone") = DrataLioMes.mPhone
            mRowView.Item("colIsWrite") = DrataLioMes.mWrite
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the given work-item record to the row with its mID, including the contact ID and the
    ''' name exactly as passed.
    ''' </summary>
    Public Sub EditAffair(ByVal mStuAffair As stuAffair)
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TableAffair.DefaultView
        mView.Sort = "colID"
        I = mView.Find(mStuAffair.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colTime") = mStuAffair.mTime
            mRowView.Item("colItem") = mStuAffair.mItem
            mRowView.Item("colStatus") = mStuAffair.mStutaus
            mRowView.Item("colIDMange") = mStuAffair.mMangeID
            mRowView.Item("colName") = mStuAffair.mName
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try
    End Sub
    ''' <summary>
    ''' Same as the overload above, but it takes the values from DrataLioAffair.
    ''' </summary>
    Public Sub EditAffair()
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TableAffair.DefaultView
        mView.Sort = "colID"
        I = mView.Find(DrataLioAffair.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colTime") = DrataLioAffair.mTime
            mRowView.Item("colItem") = DrataLioAffair.mItem
            mRowView.Item("colStatus") = DrataLioAffair.mStutaus
            '''''''''''''2006-07-27使用IDMangeView后联系人的ID号可能会有变化
            mRowView.Item("colIDMange") = DrataLioAffair.mMangeID
            mRowView.Item("colName") = DrataLioAffair.mName
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try

    End Sub

    ''' <summary>
    ''' Writes DrataLioAwake back to its row by colID. An unknown ID shows a message; a failed write
    ''' is cancelled silently.
    ''' </summary>
    Public Sub EditAwake()
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TableAwake.DefaultView
        mView.Sort = "colID"
        I = mView.Find(DrataLioAwake.mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colItem") = DrataLioAwake.mItem
            mRowView.Item("colTime") = DrataLioAwake.mTime
            mRowView.Item("colAwakeInLine") = DrataLioAwake.mAwakeInLine
            mRowView.Item("colAwakeInMes") = DrataLioAwake.mAwakeInMes
            mRowView.Item("colAwakeSuccess") = DrataLioAwake.mAwakeSuccess
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try

    End Sub
    ''' <summary>
    ''' Renames one group path by its colID. Only this row changes: rows whose paths begin with the
    ''' old text keep that text, so 人员分组\商务\客户 is not renamed along with 人员分组\商务.
    ''' </summary>
    Public Sub EditGroupTableType(ByVal mID As Integer, ByVal mName As String)
        Dim mView As DataView
        Dim mRowView As DataRowView
        Dim I As Integer

        mView = m_TableGroupType.DefaultView
        mView.Sort = "colID"
        I = mView.Find(mID)
        If I = -1 Then
            MessageBox.Show("不能正确编辑信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mRowView = mView.Item(I)
        Try
            mRowView.BeginEdit()
            mRowView.Item("colGroupName") = mName
            mRowView.EndEdit()
        Catch ex As Exception
            mRowView.CancelEdit()
        End Try
    End Sub

#End Region

#Region "删除事件"

    ''' <summary>
    ''' Uses its own DataView so the shared DefaultView sort is untouched. Afterwards the current
    ''' contact becomes the lowest remaining colID, or -1, which leaves DrataLioFormInfo empty.
    ''' </summary>
    Public Sub DelMangeInfoTable()
        '删除关联记录 
        Dim mView As DataView = New DataView(m_TableMangeInfo)
        ' The ID is taken before anything runs, because DelPhoneTable reloads DrataLioFormInfo for
        ' the deleted ID, which resets it to the Init state before the later child deletes run.
        Dim IntIDMange As Integer = DrataLioFormInfo.mID
        Dim mRowView As DataRowView
        Dim mName As String
        Dim index As Integer
        mView.Sort = "colID"
        index = mView.Find(DrataLioFormInfo.mID)
        If index = -1 Then
            MessageBox.Show("不能正确删除信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            mView.Sort = ""
            Exit Sub
        End If
        mName = mView.Item(index).Item("colName")
        ' Deleting through the private view removes the row from that view at once, so the Count
        ' and Item(0) checks below see only the contacts that remain.
        mView.Delete(index)
        ' These calls clear the phone, group, work-item and picture rows that still point at the
        ' old contact ID. Messages and reminders are not tied to contacts and stay.
        Call DelPhoneTable(IntIDMange)
        Call DelGroupTable(IntIDMange)
        Call DelAffairByMangeID(IntIDMange)
        Call DelPicTableByMangeID(IntIDMange)

        If (mView.Count > 0) Then
            mRowView = mView.Item(0)
            DrataLioFormInfo.mID = mRowView.Item("colID")
        Else
            DrataLioFormInfo.mID = -1
        End If
        GetMangeInfo(DrataLioFormInfo.mID)

    End Sub

    '删除分组节点
    Public Sub DelGroupTableNode(ByVal intIDGroup As Integer)
        ' Removes one membership row by its own colID, not by contact or group type. The shared
        ' group view stays sorted by colID.
        Dim mView As DataView = m_TableGroup.DefaultView
        Dim index As Integer = 0
        mView.Sort = "colID"
        index = mView.Find(intIDGroup)
        If index <> -1 Then
            mView.Delete(index)
        Else
            '不能正确删除记录
            MessageBox.Show("不能正确删除信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

    End Sub

    '删除某分组类型下的所有分组节点
    Public Sub DelGroupTablebyType(ByVal intIDGroupType As Integer)

        ' Deletes every membership in one group type, one Find at a time. With three rows of type
        ' 4, the loop runs three deletes plus a fourth Find that returns -1 and ends it.
        Dim mView As DataView = m_TableGroup.DefaultView
        Dim index As Integer = 0
        mView.Sort = "colIDGroupType"
        While index <> -1
            index = mView.Find(intIDGroupType)
            If index <> -1 Then
                mView.Delete(index)
            End If
        End While

    End Sub


    '删除分组节点和分组类型节点 以及子节点
    Public Sub DelGroupAndGroupTypeByNode(ByVal intIDGroupType As Integer)
        ' Removes a group path, every path under it, and all memberships in any of them. An
        ' unknown ID or an empty name does nothing and shows no message.
        Dim mView As DataView = m_TableGroupType.DefaultView
        Dim mGroupName As String
        Dim drs As DataRow()
        Dim index As Integer = 0
        mView.Sort = "colID"
        index = mView.Find(intIDGroupType)
        If index <> -1 Then
            mGroupName = mView.Item(index).Item("colGroupName")
            If mGroupName <> "" Then
                ' The group itself and the groups under it, whose paths go on after a "\".
                mGroupName = Replace(mGroupName, "'", "''")
                ' For 人员分组\商务 this matches that path and 人员分组\商务\客户, but not 人员分组\商务2, because the
                ' LIKE pattern requires the backslash.
                drs = m_TableGroupType.Select("colGroupName = '" & mGroupName & "' or colGroupName like '" & mGroupName & "\*'")
                For I As Integer = 0 To drs.Length - 1
                    ' Memberships are deleted before the type row, so no membership is left
                    ' pointing at a removed group type. Each row's colID is read before that row
                    ' is deleted.
                    Call DelGroupTablebyType(drs(I).Item("colID"))
                    index = mView.Find(drs(I).Item("colID"))
                    mView.Delete(index)
                Next
            End If
        End If
    End Sub

    '删除所有关连记录
    Public Sub DelGroupTable(ByVal intMangeID As Integer)
        ' Deletes every membership of one contact with the same repeat-Find loop as
        ' DelGroupTablebyType, leaving the view sorted by colIDMange.
        Dim mView As DataView = m_TableGroup.DefaultView
        Dim index As Integer = 0

        mView.Sort = "colIDMange"
        While index <> -1
            index = mView.Find(intMangeID)
            If index <> -1 Then
                mView.Delete(index)
            End If
        End While
    End Sub



    ''' <summary>
    ''' An ID of 0 is refused with a message. Afterwards DrataLioFormInfo is reloaded so its phone
    ''' fields match.
    ''' </summary>
    Public Sub DelPhoneTable()
        Dim mView As DataView
        Dim IntIDPhone As Integer
        mView = m_TablePhone.DefaultView

        ' Read before the sort: re-sorting moves the bound phone grid, which reloads DrataLioPhone.
        IntIDPhone = DrataLioPhone.mID
        mView.Sort = "colID"
        If IntIDPhone = 0 Then
            MessageBox.Show("不能正确删除信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The shared phone view stays sorted by colID. An ID that is not found skips the delete
        ' but still reloads the contact below.
        Dim index As Integer = mView.Find(IntIDPhone)
        If index <> -1 Then
            mView.Delete(index)
            DrataLioPhone.Init()
        End If
        GetMangeInfo(DrataLioFormInfo.mID)
    End Sub

    '删除所有关连记录
    Public Sub DelPhoneTable(ByVal intMangeID As Integer)
        ' Deletes every phone of one contact, then makes DrataLioPhone the first remaining phone
        ' in colIDMange order, or -1 when none remain; GetPhoneInfo(-1) finds nothing and resets
        ' the record.
        Dim mView As DataView
        mView = m_TablePhone.DefaultView

        Dim index As Integer = 0
        Dim mRowView As DataRowView

        mView.Sort = "colIDMange"
        While index <> -1
            index = mView.Find(intMangeID)
            If index <> -1 Then
                mView.Delete(index)
            End If
        End While
        If mView.Count > 0 Then
            mRowView = mView.Item(0)
            DrataLioPhone.mID = mRowView.Item("colID")
        Else
            DrataLioPhone.mID = -1
        End If

        Call GetPhoneInfo(DrataLioPhone.mID)
        ' DrataLioFormInfo is reloaded for its own current ID, which during DelMangeInfoTable is
        ' the contact just deleted, so the record ends up in its Init state there.
        GetMangeInfo(DrataLioFormInfo.mID)
    End Sub
    ''' <summary>
    ''' Deletes the reminder in DrataLioAwake.mID and resets that record; an unknown ID shows a
    ''' message and changes nothing.
    ''' </summary>
    Public Sub DelAwakeByID()
        Dim mView As DataView
        Dim IntIDAwake As Integer
        mView = m_TableAwake.DefaultView
        mView.Sort = "colID"
        Dim index As Integer = 0
        IntIDAwake = DrataLioAwake.mID
        index = mView.Find(IntIDAwake)
        If index <> -1 Then
            mView.Delete(index)
            DrataLioAwake.Init()
        Else
            MessageBox.Show("不能正确删除信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    ''' <summary>
    ''' Deletes the message in DrataLioMes.mID and resets that record. An ID of 0 shows a message;
    ''' any other unknown ID does nothing.
    ''' </summary>
    Public Sub DelMsgTable()
        Dim mView As DataView
        Dim IntIDMsg As Integer
        Dim index As Integer
        mView = m_TableMsg.DefaultView
        mView.Sort = "colID"
        IntIDMsg = DrataLioMes.mID
        If IntIDMsg = 0 Then
            MessageBox.Show("不能正确删除信息!", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        index = mView.Find(IntIDMsg)
        If index <> -1 Then
            mView.Delete(index)
            DrataLioMes.Init()
        End If
    End Sub

    '删除所有关连记录
    Public Sub DelPicTableByMangeID(ByVal intMangeID As Integer)
        ' Deletes every picture of one contact, one Find at a time, leaving the picture view
        ' sorted by colIDMange.
        Dim mView As DataView
        mView = m_TablePic.DefaultView

        Dim index As Integer = 0
        mView.Sort = "colIDMange"
        While index <> -1
            index = mView.Find(intMangeID)
            If index <> -1 Then
                mView.Delete(index)
            End If
        End While
    End Sub

    '删除所有关连记录
    Public Sub DelAffairByMangeID(ByVal intMangeID As Integer)
        ' Same loop for work items, leaving the work-item view sorted by colIDMange.
        Dim mView As DataView
        mView = m_TableAffair.DefaultView

        Dim index As Integer = 0
        mView.Sort = "colIDMange"
        While index <> -1
            index = mView.Find(intMangeID)
            If index <> -1 Then
                mView.Delete(index)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Deletes the picture in DrataLioPic.mID and resets that record. An unknown ID does nothing,
    ''' with no message.
    ''' </summary>
    Public Sub DelPicTableByID()
        Dim mView As DataView
        Dim index As Integer = 0

        mView = m_TablePic.DefaultView
        mView.Sort = "colID"
        index = mView.Find(DrataLioPic.mID)
        If index <> -1 Then
            mView.Delete(index)
            DrataLioPic.Init()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the work item in DrataLioAffair.mID and resets that record. An unknown ID does
    ''' nothing, with no message.
    ''' </summary>
    Public Sub DelAffairTableByID()
        Dim mView As DataView
        Dim index As Integer = 0

        mView = m_TableAffair.DefaultView
        mView.Sort = "colID"
        index = mView.Find(DrataLioAffair.mID)
        If index <> -1 Then
            mView.Delete(index)
            DrataLioAffair.Init()
        End If
    End Sub


#End Region

#Region "唤醒"

    ''' <summary>
    ''' 唤醒
    ''' </summary>
    Public Function AwakeInline() As String
        ' Returns the text of every reminder that is due now, each as the current time, a line
        ' break, the item text and a line break, or the empty string when none is due. A row is
        ' due in the first quarter minute after colTime, and again in the quarter minute starting
        ' mAwakeTime minutes after it.
        Dim dr As DataRow, mTime As DateTime, mTimeSpan As TimeSpan
        Dim mInterval As Double, mStr As String = "", mNow As DateTime
        ' A bare Boolean column name used as a filter selects the rows where that column is True.
        Dim drs As DataRow() = m_TableAwake.Select("colAwakeInLine")
        For Each dr In drs
            Try
                mTime = dr.Item("colTime")
                mNow = Now()
                mTimeSpan = mNow.Subtract(mTime)
                mInterval = mTimeSpan.TotalMinutes
                ' With colTime 10:00:00 and mAwakeTime 5, a check at 10:00:10 gives 0.17 minutes
                ' and matches; 10:05:05 gives 5.08 and matches; 10:00:20 gives 0.33 and does not.
                ' A future time gives a negative interval and never matches. A DBNull time fails
                ' the cast and the row is skipped by the empty Catch.
                If (0 <= mInterval And mInterval < 0.25) Or (DrataLioSystemPara.mAwakeTime <= mInterval And mInterval < DrataLioSystemPara.mAwakeTime + 0.25) Then
                    mStr = mStr & Now.ToString()
                    mStr = mStr & vbCrLf
                    mStr = mStr & dr("colItem")
                    mStr = mStr & vbCrLf
                End If
            Catch ex As Exception

            End Try
        Next
        AwakeInline = mStr
    End Function

#End Region

#Region "数据索取"
    ''' <summary>
    ''' Writes eleven BinaryFormatter blocks into one file: contacts, messages, phones, the pass
    ''' string, phone types, groups, group types, pictures, picture types, reminders and work items.
    ''' Each table block is an ArrayList of ItemArray rows. The readers rely on this exact order.
    ''' </summary>
    Public Function SerializeData(ByVal mFileName As String, ByVal mPassChars As String) As Boolean


        ' File.Create runs before the Try, so an error while creating the file reaches the caller
        ' as an exception rather than as a False result. An existing file is overwritten.
        Dim mStream As Stream = File.Create(mFileName)
        Dim mSerializer As BinaryFormatter = New BinaryFormatter()
        Dim mData As ArrayList, I As Integer
        SerializeData = True
        Try
            mData = New ArrayList
            For I = 0 To m_TableMangeInfo.Rows.Count - 1
                mData.Add(m_TableMangeInfo.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)
            mData = New ArrayList

            For I = 0 To m_TableMsg.Rows.Count - 1
                mData.Add(m_TableMsg.Rows(I).ItemArray)
            Next

            mSerializer.Serialize(mStream, mData)
            mData = New ArrayList

            For I = 0 To m_TablePhone.Rows.Count - 1
                mData.Add(m_TablePhone.Rows(I).ItemArray)
            Next

            mSerializer.Serialize(mStream, mData)

            ' The pass string sits fourth, after three table blocks, which is why both readers
            ' deserialize three blocks before they can compare it.
            mSerializer.Serialize(mStream, mPassChars)


            mData = New ArrayList

            For I = 0 To m_TablePhoneType.Rows.Count - 1
                mData.Add(m_TablePhoneType.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)

            mData = New ArrayList

            For I = 0 To m_TableGroup.Rows.Count - 1

                mData.Add(m_TableGroup.Rows(I).ItemArray)


            Next

            mSerializer.Serialize(mStream, mData)

            mData = New ArrayList

            For I = 0 To m_TableGroupType.Rows.Count - 1
                mData.Add(m_TableGroupType.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)
            mData = New ArrayList

            For I = 0 To m_TablePic.Rows.Count - 1
                mData.Add(m_TablePic.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)
            mData = New ArrayList

            For I = 0 To m_TablePicType.Rows.Count - 1
                mData.Add(m_TablePicType.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)

            mData = New ArrayList
            For I = 0 To m_TableAwake.Rows.Count - 1
                mData.Add(m_TableAwake.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)
            mData = New ArrayList
            For I = 0 To m_TableAffair.Rows.Count - 1
                mData.Add(m_TableAffair.Rows(I).ItemArray)
            Next
            mSerializer.Serialize(mStream, mData)

        Catch ex As Exception
            ' The file is still closed in Finally, and the blocks written before the error stay in
            ' it.
            SerializeData = False
        Finally
            mStream.Close()
        End Try

    End Function
    ''' <summary>
    ''' BeginLoadData suspends notifications, index upkeep and constraints on these tables until
    ''' EndDataInit. Each table keeps the DataSet's EnforceConstraints as it found it, so only
    ''' the first, m_TableMsg, keeps True, and EndDataInit ends it last to turn them back on.
    ''' </summary>
    Private Sub BeginDataInit()
        ' m_TableAwake and m_TableAffair are not put into load mode, so rows added to them during
        ' a restore are checked and indexed one at a time.
        m_TableMsg.BeginLoadData()
        m_TableMangeInfo.BeginLoadData()
        m_TablePhone.BeginLoadData()
        m_TablePhoneType.BeginLoadData()
        m_TableGroup.BeginLoadData()

        m_TableGroupType.BeginLoadData()
        m_TablePic.BeginLoadData()
        m_TablePicType.BeginLoadData()
    End Sub
    Private Sub EndDataInit()

        m_TableMangeInfo.EndLoadData()
        m_TablePhone.EndLoadData()
        m_TablePhoneType.EndLoadData()
        m_TableGroup.EndLoadData()

        m_TableGroupType.EndLoadData()
        m_TablePic.EndLoadData()
        m_TablePicType.EndLoadData()
        m_TableMsg.EndLoadData()
    End Sub

    ''' <summary>
    ''' Replaces every table with the contents of a backup file. The file is read twice: once only
    ''' to reach the pass string, and again to load. If a block fails to read, that block and all
    ''' the ones after it are left empty and the result is False.
    ''' </summary>
    Public Function ReadSerializeData(ByVal mFileName As String, ByVal mPassChars As String) As Boolean
        Dim mStream As Stream = File.OpenRead(mFileName), mFilePassChars As String
        Dim mSerializer As BinaryFormatter = New BinaryFormatter()
        Dim I As Integer
        Dim mData As ArrayList
        ' Deserialization is restricted to the types ManageDataBinder allows. Anything else throws
        ' and is reported as a bad file format.
        mSerializer.Binder = New ManageDataBinder()
        ReadSerializeData = True
        Try
            ' The three table blocks are read only to move past them to the pass string; their
            ' contents are not used.
            mData = mSerializer.Deserialize(mStream)
            mData = mSerializer.Deserialize(mStream)
            mData = mSerializer.Deserialize(mStream)
            mFilePassChars = mSerializer.Deserialize(mStream)
        Catch ex As Exception
            MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            mStream.Close()
        End Try
        '判断标记字符
        If mPassChars <> mFilePassChars Then
            ' The strings are compared exactly. A mismatch returns before any table has been
            ' cleared, so the current data stays.
            MessageBox.Show("密码不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' The file is opened again so that reading starts from the first block.
        mStream = File.OpenRead(mFileName)
        Try
            ' Every table is emptied and all relations are removed before loading, so a restore
            ' that stops partway through leaves fewer rows than before.
            ClearDataSet()
            BeginDataInit()

            Try
                mData = mSerializer.Deserialize(mStream)
            Catch ex As Exception
                MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ReadSerializeData = False
                ' Nothing is added from a block that failed.
                mData = New ArrayList
            End Try
            For I = 0 To mData.Count - 1
                ' Rows keep the colIDs stored in the file, so the links between tables survive.
                ' Each stored array has to match the current column count and types, or Rows.Add
                ' throws into the outer Catch.
                m_TableMangeInfo.Rows.Add(CType(mData(I), Object()))
            Next
            ' The flag chains the blocks together: after one failure every later block is skipped
            ' and its table stays empty.
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TableMsg.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TablePhone.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            ' The pass string is read here without a flag check so that the stream moves on to the
            ' phone-type block. If it cannot be read, the outer Catch reports the import as
            ' failed.
            mFilePassChars = mSerializer.Deserialize(mStream)

            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TablePhoneType.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TableGroup.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TableGroupType.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TablePic.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TablePicType.Rows.Add(CType(mData(I), Object()))
                Next
            End If


            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TableAwake.Rows.Add(CType(mData(I), Object()))
                Next
            End If
            If ReadSerializeData = True Then
                Try
                    mData = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeData = False
                    mData = New ArrayList
                End Try
                For I = 0 To mData.Count - 1
                    m_TableAffair.Rows.Add(CType(mData(I), Object()))
                Next
            End If

            ' Load mode ends only on this path; the outer Catch returns without calling it.
            EndDataInit()

        Catch ex As Exception
            ' Reached when a row cannot be added or a read outside the guarded blocks fails. The
            ' tables keep whatever had been added up to that point.
            MessageBox.Show("不能正确导入!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            mStream.Close()
        End Try
    End Function

    ''' <summary>
    ''' The largest contact ID, or 0 when there is no contact.
    ''' </summary>
    Private Function FindMangeMaxID() As Integer
        Dim mView As DataView = m_TableMangeInfo.DefaultView
        Dim index As Integer
        mView.Sort = "colID"
        ' The last item of the colID-sorted view has the largest ID. The sort stays colID.
        If mView.Count > 0 Then index = mView.Item(mView.Count - 1).Item(0) ''colID

        FindMangeMaxID = index
    End Function
    '追加 可能不会使用
    Public Function ReadSerializeDataAdd(ByVal mFileName As String, ByVal mPassChars As String) As Boolean
        ' Merges a backup into the current data instead of replacing it. Contacts are matched by
        ' name, phones by number, and messages, reminders, pictures and work items are always
        ' appended. Phone types, groups, group types and picture types are read only to move past
        ' them.
        Dim mStream As Stream = File.OpenRead(mFileName), mFilePassChars As String
        Dim mSerializer As BinaryFormatter = New BinaryFormatter()
        Dim I, MAXID, ID As Integer
        Dim mHash As New Hashtable
        Dim mArray As ArrayList
        Dim mView As DataView = m_TablePhone.DefaultView
        mSerializer.Binder = New ManageDataBinder()
        ReadSerializeDataAdd = True
        ' Imported contacts are numbered from one past the current largest colID. With contacts 1
        ' to 7 present, the first new contact gets ID 8 and the next one 9.
        MAXID = FindMangeMaxID() + 1
        ' The phone view is sorted by number so that Find below can skip a number already stored
        ' for any contact.
        mView.Sort = "colPhoneCode"
        Try
            mArray = mSerializer.Deserialize(mStream)
            mArray = mSerializer.Deserialize(mStream)
            mArray = mSerializer.Deserialize(mStream)
            mFilePassChars = mSerializer.Deserialize(mStream)
        Catch ex As Exception
            MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            mStream.Close()
        End Try
        '判断标记字符
        If mPassChars <> mFilePassChars Then
            MessageBox.Show("密码不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        mStream = File.OpenRead(mFileName)
        Try

            BeginDataInit()
            '实体信息
            Try
                mArray = mSerializer.Deserialize(mStream)
            Catch ex As Exception
                MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ReadSerializeDataAdd = False
            End Try
            Dim mRow() As Object
            For I = 0 To mArray.Count - 1
                mRow = mArray(I)
                ' Position 1 of a contact row is its name; a stored contact with the same name
                ' takes the place of the imported one.
                ID = Me.FindMangeID(mRow(1))

                If ID = -1 Then
                    ' The Hashtable maps each contact ID in the file to its ID here. If file
                    ' contact 3 is new and MAXID is 8, it maps 3 to 8; if file contact 5 has the
                    ' same name as local contact 2, it maps 5 to 2.
                    mHash.Add(CInt(mRow(0)), MAXID)
                    mRow(0) = MAXID
                    m_TableMangeInfo.Rows.Add(mRow)
                    ' Only new contacts are put in 人员分组\全体人员. The groups stored in the file are
                    ' not merged, so imported contacts get no other memberships.
                    Me.AddGroup(MAXID, Me.FindGroupIDType("人员分组\全体人员"))
                    MAXID = MAXID + 1
                Else
                    '找到存在的人员信息 映射到电话与相片表
                    mHash.Add(CInt(mRow(0)), ID)
                End If
            Next

            '短信
            If ReadSerializeDataAdd = True Then
                Try
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
                For I = 0 To mArray.Count - 1
                    ' With no colID the table numbers the merged row itself.
                    mRow = mArray(I)
                    mRow(0) = Nothing
                    m_TableMsg.Rows.Add(mRow)
                Next
            End If

            '电话
            If ReadSerializeDataAdd = True Then
                Try
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
                For I = 0 To mArray.Count - 1
                    mRow = mArray(I)
                    ' Position 2 is the phone code. Any number already present, under any contact,
                    ' is skipped.
                    ID = mView.Find(mRow(2))
                    If ID = -1 Then
                        '判断原实体ID是否与当前ID对应
                        If mHash.Item(mRow(4)) Is Nothing = False Then mRow(4) = mHash.Item(mRow(4))
                        mRow(0) = Nothing
                        m_TablePhone.Rows.Add(mRow)
                    End If
                Next
            End If


            ' The pass string is read again here only to move the stream to the next block.
            mFilePassChars = mSerializer.Deserialize(mStream)
            '电话类型
            If ReadSerializeDataAdd = True Then
                Try
                    ' Phone types are read and dropped; the local types stay, so imported phones
                    ' keep their stored type IDs.
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
            End If
            '处理分组

            If ReadSerializeDataAdd = True Then
                Try
                    ' Group memberships are read and dropped.
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
            End If


            If ReadSerializeDataAdd = True Then
                Try
                    ' Group types are read and dropped.
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
            End If
            ''''''相片
            If ReadSerializeDataAdd = True Then
                Try
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
                For I = 0 To mArray.Count - 1
                    mRow = mArray(I)
                    ' mRow(5) is the picture's colIDMange.
                    If mHash.Item(mRow(5)) Is Nothing = False Then mRow(5) = mHash.Item(mRow(5))
                    mRow(0) = Nothing
                    ' With colID set to Nothing the picture gets a new local ID, while its type ID
                    ' is kept as stored.
                    m_TablePic.Rows.Add(mRow)
                Next
            End If
            '相片类型
            If ReadSerializeDataAdd = True Then
                Try
                    ' Picture types are read and dropped.
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
            End If

            '唤醒

            If ReadSerializeDataAdd = True Then
                Try
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
                For I = 0 To mArray.Count - 1
                    mRow = mArray(I)
                    mRow(0) = Nothing
                    ' Reminders are appended with new IDs and no check for duplicates.
                    m_TableAwake.Rows.Add(mRow)
                Next
            End If
            '工作事务
            If ReadSerializeDataAdd = True Then
                Try
                    mArray = mSerializer.Deserialize(mStream)
                Catch ex As Exception
                    MessageBox.Show("文件格式不正确!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReadSerializeDataAdd = False
                End Try
                For I = 0 To mArray.Count - 1
                    mRow = mArray(I)
                    ' Position 5 is the work item's contact ID and is remapped the same way as for
                    ' pictures. The name in colName is kept as the file stored it.
                    If mHash.Item(mRow(5)) Is Nothing = False Then mRow(5) = mHash.Item(mRow(5))
                    mRow(0) = Nothing
                    m_TableAffair.Rows.Add(mRow)
                Next
            End If

            ' As in ReadSerializeData, load mode ends only when every step succeeded.
            EndDataInit()

        Catch ex As Exception
            MessageBox.Show("不能正确导入!", "系统维护", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            mStream.Close()
        End Try
    End Function

#End Region

End Class
#End Region
