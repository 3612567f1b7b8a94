' Stand-in for the outside WinForms calendar control library CalendarLib: the MonthView control of
' fCustomerCalendar, with the members and events it uses. Own code written from the program's
' callers: as many months as fit side by side from ViewStart (weeks from Monday), arrows in the
' titles to page a month back or on, bolded days in bold, and a range of days selected with the
' mouse (press, drag, release), which raises SelectionChanged. Selected days are framed in
' DaySelectedColor, today in TodayBorderColor. The callers also write the selection's fields
' _selectionStart and _selectionEnd directly, then Invalidate.

Public Class MonthView
    Inherits Control

    Public Event SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>First and last selected day; SelectionStart and SelectionEnd read these.</summary>
    Public _selectionStart As Date = Date.Today
    Public _selectionEnd As Date = Date.Today

    Private m_dtViewStart As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
    Private m_lstBoldedDays As New List(Of Date)
    Private m_dtAnchor As Date?
    Private m_iHotArrow As Integer   ' -1 back, 1 on, 0 none

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

#Region "Properties"

    Public Property ArrowsColor As Color = SystemColors.Window
    Public Property ArrowsSelectedColor As Color = Color.Gold
    Public Property DayBackgroundColor As Color = Color.White
    Public Property DayGrayedText As Color = SystemColors.GrayText
    Public Property DaySelectedBackgroundColor As Color = SystemColors.Highlight
    Public Property DaySelectedColor As Color = SystemColors.WindowText
    Public Property DaySelectedTextColor As Color = SystemColors.HighlightText
    Public Property MonthTitleColor As Color = SystemColors.ActiveCaption
    Public Property MonthTitleColorInactive As Color = SystemColors.InactiveCaption
    Public Property MonthTitleTextColor As Color = SystemColors.ActiveCaptionText
    Public Property MonthTitleTextColorInactive As Color = SystemColors.InactiveCaptionText
    Public Property TodayBorderColor As Color = Color.Maroon
    ''' <summary>Space inside each day's cell around its number.</summary>
    Public Property ItemPadding As Padding = New Padding(2)

    ''' <summary>Days drawn in bold. The list is kept as given (Nothing counts as empty) and read when painting.</summary>
    Public Property BoldedDays As List(Of Date)
        Get
            Return m_lstBoldedDays
        End Get
        Set(ByVal value As List(Of Date))
            m_lstBoldedDays = If(value, New List(Of Date))
            Invalidate()
        End Set
    End Property

    Public Property SelectionStart As Date
        Get
            Return _selectionStart
        End Get
        Set(ByVal value As Date)
            _selectionStart = value
            Invalidate()
        End Set
    End Property

    Public Property SelectionEnd As Date
        Get
            Return _selectionEnd
        End Get
        Set(ByVal value As Date)
            _selectionEnd = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The first month shown: the month of the date given.</summary>
    Public Property ViewStart As Date
        Get
            Return m_dtViewStart
        End Get
        Set(ByVal value As Date)
            m_dtViewStart = New Date(value.Year, value.Month, 1)
            Invalidate()
        End Set
    End Property

#End Region

#Region "Layout"

    Private ReadOnly Property CellSize As Size
        Get
            Dim oText As Size = TextRenderer.MeasureText("30", Font)
            Return New Size(oText.Width + ItemPadding.Horizontal, oText.Height + ItemPadding.Vertical)
        End Get
    End Property

    Private ReadOnly Property MonthCount As Integer
        Get
            Return Math.Max(1, ClientSize.Width \ (CellSize.Width * 7 + 6))
        End Get
    End Property

    ''' <summary>The rectangle of month iMonth (0 = ViewStart's): a title row, a weekday row and six weeks.</summary>
    Private Function MonthBounds(ByVal iMonth As Integer) As Rectangle
        Dim oCell As Size = CellSize
        Return New Rectangle(iMonth * (oCell.Width * 7 + 6) + 3, 0, oCell.Width * 7, oCell.Height * 8)
    End Function

    ''' <summary>The first day of the grid of month iMonth: the Monday on or before its first day.</summary>
    Private Function GridStart(ByVal iMonth As Integer) As Date
        Dim dtFirst As Date = m_dtViewStart.AddMonths(iMonth)
        Return dtFirst.AddDays(-((CInt(dtFirst.DayOfWeek) + 6) Mod 7))
    End Function

    Private Function DayRectangle(ByVal iMonth As Integer, ByVal iIndex As Integer) As Rectangle
        Dim oCell As Size = CellSize
        Dim m As Rectangle = MonthBounds(iMonth)
        Return New Rectangle(m.X + (iIndex Mod 7) * oCell.Width, m.Y + (2 + iIndex \ 7) * oCell.Height, oCell.Width, oCell.Height)
    End Function

    ''' <summary>The day at a point (days of a neighbouring month too), or Nothing.</summary>
    Private Function DayAt(ByVal p As Point) As Date?
        For iMonth As Integer = 0 To MonthCount - 1
            For i As Integer = 0 To 41
                If DayRectangle(iMonth, i).Contains(p) Then Return GridStart(iMonth).AddDays(i)
            Next
        Next
        Return Nothing
    End Function

    Private Function ArrowAt(ByVal p As Point) As Integer
        Dim oCell As Size = CellSize
        If New Rectangle(MonthBounds(0).Location, oCell).Contains(p) Then Return -1
        Dim m As Rectangle = MonthBounds(MonthCount - 1)
        If New Rectangle(m.Right - oCell.Width, m.Y, oCell.Width, oCell.Height).Contains(p) Then Return 1
        Return 0
    End Function

#End Region

#Region "Painting"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim oCell As Size = CellSize
        Dim bActive As Boolean = ContainsFocus
        Dim dtFrom As Date = If(_selectionStart < _selectionEnd, _selectionStart, _selectionEnd).Date
        Dim dtTo As Date = If(_selectionStart < _selectionEnd, _selectionEnd, _selectionStart).Date
        g.Clear(BackColor)

        Using oBold As New Font(Font, FontStyle.Bold)
            For iMonth As Integer = 0 To MonthCount - 1
                Dim m As Rectangle = MonthBounds(iMonth)
                Dim dtMonth As Date = m_dtViewStart.AddMonths(iMonth)

                ' Title with the arrows in the first and the last month
                Dim rTitle As New Rectangle(m.X, m.Y, m.Width, oCell.Height)
                Using b As New SolidBrush(If(bActive, MonthTitleColor, MonthTitleColorInactive))
                    g.FillRectangle(b, rTitle)
                End Using
                TextRenderer.DrawText(g, dtMonth.ToString("MMMM yyyy"), oBold, rTitle, If(bActive, MonthTitleTextColor, MonthTitleTextColorInactive),
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                If iMonth = 0 Then DrawArrow(g, New Rectangle(m.Location, oCell), -1)
                If iMonth = MonthCount - 1 Then DrawArrow(g, New Rectangle(m.Right - oCell.Width, m.Y, oCell.Width, oCell.Height), 1)

                ' Weekday names, Monday first
                For i As Integer = 0 To 6
                    TextRenderer.DrawText(g, Strings.Left(GridStart(iMonth).AddDays(i).ToString("ddd"), 2),
                                          Font, New Rectangle(m.X + i * oCell.Width, m.Y + oCell.Height, oCell.Width, oCell.Height),
                                          ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                Next

                For i As Integer = 0 To 41
                    Dim dtDay As Date = GridStart(iMonth).AddDays(i)
                    Dim r As Rectangle = DayRectangle(iMonth, i)
                    Dim bSelected As Boolean = dtDay >= dtFrom AndAlso dtDay <= dtTo
                    Using b As New SolidBrush(If(bSelected, DaySelectedBackgroundColor, DayBackgroundColor))
                        g.FillRectangle(b, r)
                    End Using
                    Dim cText As Color = If(bSelected, DaySelectedTextColor, If(dtDay.Month = dtMonth.Month, ForeColor, DayGrayedText))
                    TextRenderer.DrawText(g, dtDay.Day.ToString, If(m_lstBoldedDays.Contains(dtDay), oBold, Font),
                                          New Rectangle(r.X + ItemPadding.Left, r.Y + ItemPadding.Top, r.Width - ItemPadding.Horizontal, r.Height - ItemPadding.Vertical),
                                          cText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                    If dtDay = Date.Today OrElse bSelected Then
                        Using p As New Pen(If(dtDay = Date.Today, TodayBorderColor, DaySelectedColor))
                            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                        End Using
                    End If
                Next
            Next
        End Using
    End Sub

    Private Sub DrawArrow(ByVal g As Graphics, ByVal r As Rectangle, ByVal iDirection As Integer)
        Dim cx As Integer = r.X + r.Width \ 2, cy As Integer = r.Y + r.Height \ 2, s As Integer = Math.Max(3, r.Height \ 4)
        Dim aPoints() As Point = {New Point(cx - iDirection * s, cy - s), New Point(cx + iDirection * s, cy), New Point(cx - iDirection * s, cy + s)}
        Using b As New SolidBrush(If(m_iHotArrow = iDirection, ArrowsSelectedColor, ArrowsColor))
            g.FillPolygon(b, aPoints)
        End Using
    End Sub

#End Region

#Region "Mouse"

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        If e.Button <> MouseButtons.Left Then Return
        Dim iArrow As Integer = ArrowAt(e.Location)
        If iArrow <> 0 Then
            ViewStart = m_dtViewStart.AddMonths(iArrow)
            Return
        End If
        m_dtAnchor = DayAt(e.Location)
        If m_dtAnchor.HasValue Then SetSelection(m_dtAnchor.Value, m_dtAnchor.Value)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim iArrow As Integer = ArrowAt(e.Location)
        If iArrow <> m_iHotArrow Then
            m_iHotArrow = iArrow
            Invalidate()
        End If
        If m_dtAnchor.HasValue AndAlso e.Button = MouseButtons.Left Then
            Dim dtDay As Date? = DayAt(e.Location)
            If dtDay.HasValue Then
                SetSelection(If(dtDay.Value < m_dtAnchor.Value, dtDay.Value, m_dtAnchor.Value), If(dtDay.Value < m_dtAnchor.Value, m_dtAnchor.Value, dtDay.Value))
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        m_dtAnchor = Nothing
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        m_iHotArrow = 0
        Invalidate()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        Invalidate()
    End Sub

    Private Sub SetSelection(ByVal dtStart As Date, ByVal dtEnd As Date)
        If dtStart = _selectionStart AndAlso dtEnd = _selectionEnd Then Return
        _selectionStart = dtStart
        _selectionEnd = dtEnd
        Invalidate()
        RaiseEvent SelectionChanged(Me, EventArgs.Empty)
    End Sub

#End Region

End Class
