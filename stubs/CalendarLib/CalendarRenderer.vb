' Stand-in for the outside WinForms calendar control library CalendarLib: the renderer of the
' Calendar control. Own code written from the program's callers. It lays out the day columns (a
' header with the day, then one row per time unit) and the items (each day's overlapping items
' side by side), and paints them: highlighted ranges white, other hours grey, the time
' selection in the highlight colour, items with their colours, pattern, image and text.

Public Class CalendarRenderer

    Private ReadOnly m_oCalendar As Calendar
    Private m_iHeaderHeight As Integer = 34
    Private m_iTimeColumnWidth As Integer = 48
    Private m_iUnitHeight As Integer = 18

    Friend Sub New(ByVal oCalendar As Calendar)
        m_oCalendar = oCalendar
    End Sub

    ''' <summary>How many time units fit below the header.</summary>
    Friend ReadOnly Property VisibleUnits As Integer
        Get
            Return Math.Max(1, (m_oCalendar.ClientSize.Height - m_iHeaderHeight) \ m_iUnitHeight)
        End Get
    End Property

    Private ReadOnly Property FirstUnit As Integer
        Get
            Return -m_oCalendar.TimeUnitsOffset
        End Get
    End Property

    Private ReadOnly Property ScaleMinutes As Integer
        Get
            Return m_oCalendar.TimeScale
        End Get
    End Property

#Region "Layout"

    ''' <summary>Lays out the day columns, then the items.</summary>
    Friend Sub PerformLayout()
        Dim oFont As Font = m_oCalendar.Font
        ' A text line for each half hour, so shorter units are thinner (8 pixels at least, to be hit by the mouse).
        m_iUnitHeight = Math.Max(8, (oFont.Height + 4) * ScaleMinutes \ 30)
        m_iHeaderHeight = oFont.Height * 2 + 6
        m_iTimeColumnWidth = TextRenderer.MeasureText("00:00", oFont).Width + 10

        Dim lstDays As List(Of CalendarDay) = m_oCalendar.Days
        Dim iWidth As Integer = Math.Max(0, m_oCalendar.ClientSize.Width - m_iTimeColumnWidth)
        For i As Integer = 0 To lstDays.Count - 1
            Dim x As Integer = m_iTimeColumnWidth + iWidth * i \ lstDays.Count
            Dim w As Integer = m_iTimeColumnWidth + iWidth * (i + 1) \ lstDays.Count - x
            lstDays(i).HeaderBounds = New Rectangle(x, 0, w, m_iHeaderHeight)
            lstDays(i).Bounds = New Rectangle(x, m_iHeaderHeight, w, Math.Max(0, m_oCalendar.ClientSize.Height - m_iHeaderHeight))
        Next
        PerformItemsLayout()
    End Sub

    ''' <summary>
    ''' Places each item in every day column it crosses, from its start to its end (at least one
    ''' time unit); items that overlap share the column's width.
    ''' </summary>
    Public Sub PerformItemsLayout()
        For Each oItem As CalendarItem In m_oCalendar.Items
            oItem.Rectangles.Clear()
        Next

        For Each oDay As CalendarDay In m_oCalendar.Days
            Dim dtDayStart As Date = oDay.Date, dtDayEnd As Date = oDay.Date.AddDays(1)
            ' Each item's part of this day, sorted by start, longer parts first.
            Dim lstParts = (From i In m_oCalendar.Items
                            Let dtEnd = If(i.EndDate > i.StartDate.AddMinutes(ScaleMinutes), i.EndDate, i.StartDate.AddMinutes(ScaleMinutes))
                            Where i.StartDate < dtDayEnd AndAlso dtEnd > dtDayStart
                            Let dtFrom = If(i.StartDate > dtDayStart, i.StartDate, dtDayStart)
                            Let dtTo = If(dtEnd < dtDayEnd, dtEnd, dtDayEnd)
                            Order By dtFrom, dtTo Descending
                            Select Item = i, From = dtFrom, [To] = dtTo).ToList

            ' Clusters of overlapping parts; within one, each part takes the first free lane.
            Dim iClusterStart As Integer = 0
            Dim dtClusterEnd As Date = Date.MinValue
            Dim lstLaneEnds As New List(Of Date)
            Dim aLanes(lstParts.Count - 1) As Integer
            For i As Integer = 0 To lstParts.Count
                If i = lstParts.Count OrElse lstParts(i).From >= dtClusterEnd Then
                    For j As Integer = iClusterStart To i - 1
                        Dim iLaneWidth As Integer = Math.Max(1, (oDay.Bounds.Width - 6) \ lstLaneEnds.Count)
                        Dim r As New Rectangle(oDay.Bounds.X + 2 + aLanes(j) * iLaneWidth, TimeToY(lstParts(j).From, dtDayStart),
                                               iLaneWidth - 1, 0)
                        r.Height = TimeToY(lstParts(j).To, dtDayStart) - r.Y
                        r.Intersect(oDay.Bounds)
                        If r.Width > 0 AndAlso r.Height > 0 Then lstParts(j).Item.Rectangles.Add(r)
                    Next
                    If i = lstParts.Count Then Exit For
                    iClusterStart = i
                    lstLaneEnds.Clear()
                End If
                Dim iLane As Integer = lstLaneEnds.FindIndex(Function(d) d <= lstParts(i).From)
                If iLane < 0 Then
                    iLane = lstLaneEnds.Count
                    lstLaneEnds.Add(lstParts(i).To)
                Else
                    lstLaneEnds(iLane) = lstParts(i).To
                End If
                aLanes(i) = iLane
                If lstParts(i).To > dtClusterEnd Then dtClusterEnd = lstParts(i).To
            Next
        Next
        m_oCalendar.Invalidate()
    End Sub

    Private Function TimeToY(ByVal dt As Date, ByVal dtDayStart As Date) As Integer
        Return m_iHeaderHeight + CInt(((dt - dtDayStart).TotalMinutes / ScaleMinutes - FirstUnit) * m_iUnitHeight)
    End Function

    ''' <summary>
    ''' The start of the time unit at a point, or Nothing outside the day columns; with bClamp a
    ''' point outside counts as the nearest unit.
    ''' </summary>
    Friend Function UnitAt(ByVal p As Point, Optional ByVal bClamp As Boolean = False) As Date?
        Dim lstDays As List(Of CalendarDay) = m_oCalendar.Days
        If lstDays.Count = 0 Then Return Nothing
        Dim oArea As New Rectangle(m_iTimeColumnWidth, m_iHeaderHeight, m_oCalendar.ClientSize.Width - m_iTimeColumnWidth, m_oCalendar.ClientSize.Height - m_iHeaderHeight)
        If Not bClamp AndAlso Not oArea.Contains(p) Then Return Nothing

        Dim iDay As Integer = lstDays.FindIndex(Function(d) p.X >= d.Bounds.Left AndAlso p.X < d.Bounds.Right)
        If iDay < 0 Then iDay = If(p.X < m_iTimeColumnWidth, 0, lstDays.Count - 1)
        Dim iUnit As Integer = FirstUnit + CInt(Math.Floor((p.Y - m_iHeaderHeight) / m_iUnitHeight))
        iUnit = Math.Max(0, Math.Min(m_oCalendar.UnitsPerDay - 1, iUnit))
        Return lstDays(iDay).Date.AddMinutes(iUnit * ScaleMinutes)
    End Function

    ''' <summary>Whether a point is on the lower edge of the item's last rectangle, where dragging moves its end.</summary>
    Friend Function IsOnLowerEdge(ByVal oItem As CalendarItem, ByVal p As Point) As Boolean
        If oItem.Rectangles.Count = 0 Then Return False
        Dim r As Rectangle = oItem.Rectangles(oItem.Rectangles.Count - 1)
        Return r.Contains(p) AndAlso p.Y >= r.Bottom - 5
    End Function

#End Region

#Region "Painting"

    Friend Sub Paint(ByVal g As Graphics, ByVal oClip As Rectangle)
        Dim oFont As Font = m_oCalendar.Font
        Dim oSize As Size = m_oCalendar.ClientSize
        g.Clear(SystemColors.Control)

        ' Day headers
        For Each oDay As CalendarDay In m_oCalendar.Days
            Dim r As Rectangle = oDay.HeaderBounds
            If oDay.Date = Date.Today Then
                Using b As New SolidBrush(Color.FromArgb(255, 240, 190))
                    g.FillRectangle(b, r)
                End Using
            End If
            TextRenderer.DrawText(g, oDay.Date.ToString("ddd") & vbCrLf & oDay.Date.ToString("d.M.yyyy"), oFont, r, SystemColors.ControlText,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width, r.Height - 1)
        Next

        ' Time column and the day columns' time units
        Dim oArea As New Rectangle(0, m_iHeaderHeight, oSize.Width, oSize.Height - m_iHeaderHeight)
        g.SetClip(oArea)
        For iUnit As Integer = FirstUnit To Math.Min(m_oCalendar.UnitsPerDay - 1, FirstUnit + VisibleUnits)
            Dim y As Integer = m_iHeaderHeight + (iUnit - FirstUnit) * m_iUnitHeight
            Dim iMinutes As Integer = iUnit * ScaleMinutes
            If iMinutes Mod 60 = 0 Then
                TextRenderer.DrawText(g, New Date(1, 1, 1).AddMinutes(iMinutes).ToString("HH:mm"), oFont,
                                      New Rectangle(0, y, m_iTimeColumnWidth - 4, oFont.Height + 2), SystemColors.ControlText, TextFormatFlags.Right)
            End If
            For Each oDay As CalendarDay In m_oCalendar.Days
                Dim dtUnit As Date = oDay.Date.AddMinutes(iMinutes)
                Dim r As New Rectangle(oDay.Bounds.X, y, oDay.Bounds.Width, m_iUnitHeight)
                Dim c As Color = If(m_oCalendar.IsUnitSelected(dtUnit), SystemColors.Highlight,
                                 If(m_oCalendar.IsHighlighted(dtUnit), Color.White, Color.FromArgb(232, 236, 243)))
                Using b As New SolidBrush(c)
                    g.FillRectangle(b, r)
                End Using
                g.DrawLine(If(iMinutes Mod 60 = 0, SystemPens.ControlDark, SystemPens.ControlLight), r.Left, r.Top, r.Right, r.Top)
                g.DrawLine(SystemPens.ControlDark, r.Left, r.Top, r.Left, r.Bottom)
            Next
        Next

        ' Items
        For Each oItem As CalendarItem In m_oCalendar.Items
            For Each r As Rectangle In oItem.Rectangles
                If r.IntersectsWith(oClip) Then PaintItem(g, oItem, r, oFont)
            Next
        Next
        g.ResetClip()
    End Sub

    Private Sub PaintItem(ByVal g As Graphics, ByVal oItem As CalendarItem, ByVal r As Rectangle, ByVal oFont As Font)
        Using b As New SolidBrush(oItem.BackgroundColor)
            g.FillRectangle(b, r)
        End Using
        If oItem.PatternColor <> Color.Empty Then
            Using b As New HatchBrush(oItem.Pattern, oItem.PatternColor, Color.Transparent)
                g.FillRectangle(b, r)
            End Using
        End If

        Dim rText As Rectangle = Rectangle.Inflate(r, -3, -2)
        If oItem.Image IsNot Nothing Then
            Dim iSide As Integer = Math.Max(0, Math.Min(32, Math.Min(rText.Width, rText.Height)))
            Dim w As Integer = If(oItem.Image.Width >= oItem.Image.Height, iSide, iSide * oItem.Image.Width \ Math.Max(1, oItem.Image.Height))
            Dim h As Integer = If(oItem.Image.Height >= oItem.Image.Width, iSide, iSide * oItem.Image.Height \ Math.Max(1, oItem.Image.Width))
            Dim rImage As Rectangle
            Select Case oItem.ImageAlign
                Case CalendarItemImageAlign.Top
                    rImage = New Rectangle(rText.X + (rText.Width - w) \ 2, rText.Y, w, h)
                    rText = New Rectangle(rText.X, rText.Y + h + 2, rText.Width, rText.Height - h - 2)
                Case CalendarItemImageAlign.Bottom
                    rImage = New Rectangle(rText.X + (rText.Width - w) \ 2, rText.Bottom - h, w, h)
                    rText = New Rectangle(rText.X, rText.Y, rText.Width, rText.Height - h - 2)
                Case CalendarItemImageAlign.Right
                    rImage = New Rectangle(rText.Right - w, rText.Y, w, h)
                    rText = New Rectangle(rText.X, rText.Y, rText.Width - w - 2, rText.Height)
                Case Else
                    rImage = New Rectangle(rText.X, rText.Y, w, h)
                    rText = New Rectangle(rText.X + w + 2, rText.Y, rText.Width - w - 2, rText.Height)
            End Select
            If w > 0 AndAlso h > 0 Then g.DrawImage(oItem.Image, rImage)
        End If

        Dim strFormat As String = m_oCalendar.ItemsTimeFormat
        If oItem.StartDate.Date <> oItem.EndDate.Date Then strFormat = m_oCalendar.ItemsDateFormat & " " & strFormat
        Dim strText As String = oItem.StartDate.ToString(strFormat) & " - " & oItem.EndDate.ToString(strFormat) & vbCrLf & oItem.Text
        If rText.Width > 0 AndAlso rText.Height > 0 Then
            TextRenderer.DrawText(g, strText, oFont, rText, oItem.ForeColor,
                                  TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
        End If

        Using p As New Pen(oItem.BorderColor, If(oItem.Selected, 3, 1))
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Using
    End Sub

#End Region

End Class
