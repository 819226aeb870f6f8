' Three customized WinForms classes: a tree node that stores group and contact numbers, a button
' that paints its own face, and a DataGrid text column that shows a numeric phone-relation code as
' a text label. In XPButton, each mouse override updates m_MouseState and calls Invalidate, and
' the next OnPaint chooses the gradient and edge colors from that state. In DataGridPhoneColumn,
' both shorter Paint overloads pass their arguments down to the seven-argument overload, which
' does all of the drawing.
Imports System.Drawing.Drawing2D

#Region "自定义控件_改造TreeView"
''' <summary>
''' Tree node that holds three integers next to its Text. This class only stores them and never
''' reads them.
''' </summary>
Friend Class myTreeNode
    Inherits TreeNode


    Public mID As Integer       '分组ID
    Public mMangeID As Integer  '联络人管理ID
    Public mType As Integer     '节点类型 0 组节点，1人员节点 

    ''' <summary>
    ''' The values are stored as given, and nothing limits nType to 0 or 1. The base node is built
    ''' with the parameterless constructor, so Text is set here.
    ''' </summary>
    Public Sub New(ByVal nTxt As String, ByVal nID As Integer, ByVal nMangeID As Integer, ByVal nType As Integer)
        mID = nID
        mMangeID = nMangeID
        Me.Text = nTxt
        mType = nType
    End Sub
End Class

#End Region

#Region "自定义控件_改造Button"
''' <summary>
''' Button whose whole face is drawn by OnPaint, which never calls the base painter. Its look
''' depends only on m_MouseState, Text, Font and size, not on focus, Enabled or BackColor.
''' </summary>
Friend Class XPButton
    Inherits Button

    ''' <summary>
    ''' Idle (pointer outside), hover and pressed states, in that order.
    ''' </summary>
    Private Enum EnumMouseState As Integer
        不在button上 = 0
        在button上 = 1
        buttondown = 2
    End Enum

    Private m_MouseState As EnumMouseState

    Public Sub New()
        MyBase.New()
        m_MouseState = EnumMouseState.不在button上
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        m_MouseState = EnumMouseState.不在button上
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        m_MouseState = EnumMouseState.在button上
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        m_MouseState = EnumMouseState.buttondown
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Releasing the button returns to the hover look, not the idle look. The idle look comes back
    ''' only through OnMouseLeave.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        m_MouseState = EnumMouseState.在button上
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Covers the full control area from (0,0), taking its size from Bounds.
        Dim rect As RectangleF = New RectangleF(0, 0, Me.Bounds.Width, Me.Bounds.Height)
        Dim lBrush As LinearGradientBrush
        Dim LPen As Pen
        Dim lStrFormat As StringFormat
        Dim aryEdge(), aryBorder() As Point


        Select Case m_MouseState
            Case EnumMouseState.不在button上
                lBrush = New LinearGradientBrush(rect, Color.FromArgb(246, 246, 246), Color.FromArgb(193, 193, 193), LinearGradientMode.Vertical)
                ' The triangular blend puts the second, darker color at 20% of the height and
                ' fades back to the first color toward both edges, so the darkest band sits near
                ' the top. The pressed state uses 0.8, which moves the band near the bottom.
                lBrush.SetBlendTriangularShape(0.2)
                e.Graphics.FillRectangle(lBrush, rect)
                '画边框
                ReDim aryEdge(2)
                ' aryBorder has five points, the last equal to the first, so DrawLines closes the
                ' outer rectangle on columns 0 and Width-1 and rows 0 and Height-1. aryEdge has
                ' three points, which make an L-shaped corner.
                ReDim aryBorder(4)
                '外边
                aryBorder(0) = New Point(0, 0)
                aryBorder(1) = New Point(CInt(rect.Width) - 1, 0)
                aryBorder(2) = New Point(CInt(rect.Width) - 1, rect.Height - 1)
                aryBorder(3) = New Point(0, rect.Height - 1)
                aryBorder(4) = New Point(0, 0)
                LPen = New Pen(Color.FromArgb(140, 140, 140), 1)
                e.Graphics.DrawLines(LPen, aryBorder)
                '内边
                LPen.Dispose()
                LPen = New Pen(Color.FromArgb(200, 200, 200), 1)
                ' Double values passed to Point are rounded to the nearest even integer when they
                ' end in .5. For a height of 23, Height-1.5 is 21.5, which becomes 22. For a
                ' height of 24 it is 22.5, which also becomes 22.
                aryEdge(0) = New Point(1, rect.Height - 1.5)
                aryEdge(1) = New Point(1, 1)
                aryEdge(2) = New Point(rect.Width - 1.5, 1)
                e.Graphics.DrawLines(LPen, aryEdge)
                '暗边
                aryEdge(0) = New Point(Me.Bounds.Width - 1.5, 1)
                aryEdge(1) = New Point(Me.Bounds.Width - 1.5, Me.Bounds.Height - 1.5)
                aryEdge(2) = New Point(1, Me.Bounds.Height - 1.5)
                LPen.Dispose()
                LPen = New Pen(Color.FromArgb(120, 120, 120), 1)
                e.Graphics.DrawLines(LPen, aryEdge)
                LPen.Dispose()
                lBrush.Dispose()
            Case EnumMouseState.在button上
                ' Hover uses the same geometry and edge colors as idle, and only the blue gradient
                ' differs.
                lBrush = New LinearGradientBrush(rect, Color.FromArgb(215, 225, 250), Color.FromArgb(130, 145, 193), LinearGradientMode.Vertical)
                lBrush.SetBlendTriangularShape(0.2)
                e.Graphics.FillRectangle(lBrush, rect)
                '画边框
                ReDim aryEdge(2)
                ReDim aryBorder(4)
                '外边
                aryBorder(0) = New Point(0, 0)
                aryBorder(1) = New Point(rect.Width - 1, 0)
                aryBorder(2) = New Point(rect.Width - 1, rect.Height - 1)
                aryBorder(3) = New Point(0, rect.Height - 1)
                aryBorder(4) = New Point(0, 0)
                LPen = New Pen(Color.FromArgb(140, 140, 140), 1)
                e.Graphics.DrawLines(LPen, aryBorder)
                '内边
                LPen.Dispose()
                LPen = New Pen(Color.FromArgb(200, 200, 200), 1)
                aryEdge(0) = New Point(1, rect.Height - 1.5)
                aryEdge(1) = New Point(1, 1)
                aryEdge(2) = New Point(rect.Width - 1.5, 1)
                e.Graphics.DrawLines(LPen, aryEdge)
                '暗边
                aryEdge(0) = New Point(Me.Bounds.Width - 1.5, 1)
                aryEdge(1) = New Point(Me.Bounds.Width - 1.5, Me.Bounds.Height - 1.5)
                aryEdge(2) = New Point(1, Me.Bounds.Height - 1.5)
                LPen.Dispose()
                LPen = New Pen(Color.FromArgb(120, 120, 120), 1)
                e.Graphics.DrawLines(LPen, aryEdge)
                LPen.Dispose()
                lBrush.Dispose()
            Case EnumMouseState.buttondown
                lBrush = New LinearGradientBrush(rect, Color.FromArgb(232, 235, 255), Color.FromArgb(115, 156, 235), LinearGradientMode.Vertical)
                ' The pressed state moves the darker band to 80% of the height.
                lBrush.SetBlendTriangularShape(0.8)
                e.Graphics.FillRectangle(lBrush, rect)
                '画边框
                ReDim aryEdge(2)
                ReDim aryBorder(4)
                '外边
                aryBorder(0) = New Point(0, 0)
                aryBorder(1) = New Point(rect.Width - 1, 0)
                aryBorder(2) = New Point(rect.Width - 1, rect.Height - 1)
                aryBorder(3) = New Point(0, rect.Height - 1)
                aryBorder(4) = New Point(0, 0)
                LPen = New Pen(Color.FromArgb(140, 140, 140), 1)
                e.Graphics.DrawLines(LPen, aryBorder)
                '内边
                LPen.Dispose()
                ' Here the inner edge colors are swapped: dark 120 goes on the top-left and light
                ' 200 on the bottom-right. This turns the raised bevel of the other states into a
                ' sunken one.
                LPen = New Pen(Color.FromArgb(120, 120, 120), 1)
                aryEdge(0) = New Point(1, rect.Height - 1.5)
                aryEdge(1) = New Point(1, 1)
                aryEdge(2) = New Point(rect.Width - 1.5, 1)
                e.Graphics.DrawLines(LPen, aryEdge)
                '暗边
                aryEdge(0) = New Point(Me.Bounds.Width - 1.5, 1)
                aryEdge(1) = New Point(Me.Bounds.Width - 1.5, Me.Bounds.Height - 1.5)
                aryEdge(2) = New Point(1, Me.Bounds.Height - 1.5)
                LPen.Dispose()
                LPen = New Pen(Color.FromArgb(200, 200, 200), 1)
                e.Graphics.DrawLines(LPen, aryEdge)
                LPen.Dispose()
                lBrush.Dispose()
        End Select

        lStrFormat = New StringFormat
        lStrFormat.Alignment = StringAlignment.Center
        lStrFormat.LineAlignment = StringAlignment.Center
        ' The text is centered on both axes in black over the whole rectangle in every state, so
        ' it ignores ForeColor.
        e.Graphics.DrawString(Me.Text, Me.Font, Brushes.Black, rect, lStrFormat)
        lStrFormat.Dispose()
    End Sub

End Class
#End Region

#Region "自定义控件DataGrid"
''' <summary>
''' Read-only grid column. It reads each cell as a number, converts it to EnumRelation and draws the
''' matching Chinese label.
''' </summary>
Public Class DataGridPhoneColumn
    Inherits DataGridTextBoxColumn

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Abort, Commit, Edit and the size queries have empty bodies. So no editor opens, and the
    ''' functions return their type defaults: False, 0 and an empty Size.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
    End Function

    Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
    End Sub

    Protected Overrides Function GetMinimumHeight() As Integer
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
    End Function

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
        Me.Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        ' Passes fixed Red background and Blue foreground brushes, so the grid's own row colors
        ' are not used.
        Me.Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        ' A DBNull cell returns before anything is drawn, so even the background stays unpainted.
        If IsDBNull(GetColumnValueAtRow(source, rowNum)) Then
            Exit Sub
        End If

        g.FillRectangle(backBrush, bounds)
        ' The cell value is converted to String implicitly. The value is read again after the
        ' DBNull check.
        Dim PhoneTypeText As String = GetColumnValueAtRow(source, rowNum)

        Dim PhoneType As EnumRelation
        Try
            ' A non-numeric or empty string makes CInt throw. In that case the method leaves after
            ' the background is filled but before any text is drawn. For example, "3" becomes 3.
            PhoneType = CInt(PhoneTypeText)
        Catch ex As Exception
            Exit Sub
        End Try

        Dim PhoneTypeStr As String

        ' Codes not listed here get an empty label. EnumRelation.电子邮件 is one such code, so it
        ' draws nothing over the filled background.
        Select Case PhoneType
            Case EnumRelation.写卡电话
                PhoneTypeStr = "写卡电话"
            Case EnumRelation.住宅电话
                PhoneTypeStr = "住宅电话"
            Case EnumRelation.公司电话
                PhoneTypeStr = "公司电话"
            Case EnumRelation.公司电话主
                PhoneTypeStr = "公司电话主"
            Case EnumRelation.移动电话
                PhoneTypeStr = "移动电话"
            Case EnumRelation.移动电话主
                PhoneTypeStr = "移动电话主"
            Case EnumRelation.传真
                PhoneTypeStr = "传真"
            Case Else
                PhoneTypeStr = ""
        End Select
        If Trim(PhoneTypeText).Length = 0 Then Exit Sub

        ' Moves the text down 2 pixels and shortens the box by the same amount, so the bottom edge
        ' stays in place.
        Dim r As New RectangleF(bounds.X, bounds.Y, bounds.Width, bounds.Height)
        r.Offset(0, 2)
        r.Height -= 2
        ' Uses the owning grid's font, not the column's own, and does not wrap or align the text
        ' beyond the defaults.
        g.DrawString(PhoneTypeStr, DataGridTableStyle.DataGrid.Font, foreBrush, r)

    End Sub

End Class
#End Region
