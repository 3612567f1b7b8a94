' Stand-in for the outside WinForms calendar control library CalendarLib: the Calendar control of
' fCustomerCalendar, with the members and events it uses. Own code written from the program's
' callers: a control that shows the days of its view range as columns and the times of day as
' rows of TimeScale minutes, draws the items there (CalendarRenderer), lets the mouse select a
' block of time or items, move an item (drag) or change its end (drag its lower edge), and raises
' the events the form handles.
' A time selection is a block: the same times on each day from its first day to its last.
' _selectedElements holds the start (Date) of each selected time unit; SelectionStart and
' SelectionEnd give the block's first start and last end, for code that creates items on it and
' hands them to CreateItem.

Public Class Calendar
    Inherits Control

    Public Event LoadItems(ByVal sender As Object, ByVal e As CalendarLoadEventArgs)
    Public Event ItemCreated(ByVal sender As Object, ByVal e As CalendarItemCancelEventArgs)
    Public Event ItemDatesChanged(ByVal sender As Object, ByVal e As CalendarItemEventArgs)
    Public Event ItemMouseUp(ByVal sender As Object, ByVal e As CalendarItemEventArgs)
    Public Event ItemMouseHover(ByVal sender As Object, ByVal e As CalendarItemEventArgs)
    Public Event ItemClick(ByVal sender As Object, ByVal e As CalendarItemEventArgs)
    Public Event ItemDoubleClick(ByVal sender As Object, ByVal e As CalendarItemEventArgs)
    Public Event ItemDeleted(ByVal sender As Object, ByVal e As CalendarItemEventArgs)
    Public Event DayHeaderClick(ByVal sender As Object, ByVal e As CalendarDayEventArgs)

    ''' <summary>The start (Date) of each selected time unit.</summary>
    Public _selectedElements As New List(Of Object)

    Private ReadOnly m_oItems As New CalendarItemCollection
    Private ReadOnly m_oRenderer As CalendarRenderer
    Private ReadOnly m_lstDays As New List(Of CalendarDay)
    Private m_dtViewStart, m_dtViewEnd As Date
    Private m_eTimeScale As CalendarTimeScale = CalendarTimeScale.Minutes30
    Private m_iTimeUnitsOffset As Integer
    Private m_dictHighlights As New Dictionary(Of DayOfWeek, List(Of CalendarHighlightRange))

    ' Time selection: the unit where the mouse went down and the unit it is over now.
    Private m_dtSelectionAnchor As Date?
    Private m_dtSelectionCurrent As Date?
    Private m_bSelecting As Boolean

    ' Item drag: the item, the time unit it was taken at, its dates then, and whether its end is dragged.
    Private m_oDragItem As CalendarItem
    Private m_dtDragOrigin As Date
    Private m_dtDragStart, m_dtDragEnd As Date
    Private m_bDragEnd, m_bDragMoved As Boolean
    Private m_oHoverItem As CalendarItem

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                 ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        m_oRenderer = New CalendarRenderer(Me)
        AddHandler m_oItems.ListChanged, Sub() m_oRenderer.PerformItemsLayout()
        SetViewRange(Date.Today, Date.Today.AddDays(6))
    End Sub

#Region "Properties"

    Public ReadOnly Property Items As CalendarItemCollection
        Get
            Return m_oItems
        End Get
    End Property

    Public ReadOnly Property Renderer As CalendarRenderer
        Get
            Return m_oRenderer
        End Get
    End Property

    Public Property TimeScale As CalendarTimeScale
        Get
            Return m_eTimeScale
        End Get
        Set(ByVal value As CalendarTimeScale)
            ' The selected units have the old length, so the selection goes with the old scale;
            ' the view keeps its first time of day.
            ClearTimeSelection()
            Dim iOffsetMinutes As Integer = m_iTimeUnitsOffset * m_eTimeScale
            m_eTimeScale = value
            UpdateLayout()
            TimeUnitsOffset = iOffsetMinutes \ m_eTimeScale
        End Set
    End Property

    ''' <summary>Scroll position in time units: minus the number of units scrolled past the top (midnight).</summary>
    Public Property TimeUnitsOffset As Integer
        Get
            Return m_iTimeUnitsOffset
        End Get
        Set(ByVal value As Integer)
            m_iTimeUnitsOffset = Math.Min(0, Math.Max(value, -Math.Max(0, UnitsPerDay - m_oRenderer.VisibleUnits)))
            m_oRenderer.PerformItemsLayout()
        End Set
    End Property

    ''' <summary>The ranges to highlight; they take effect with SetHighlightRanges.</summary>
    Public Property HighlightRanges As CalendarHighlightRange() = New CalendarHighlightRange() {}

    ''' <summary>Formats of the dates and times written on the items.</summary>
    Public Property ItemsDateFormat As String = "d.M."
    Public Property ItemsTimeFormat As String = "HH:mm"

    Friend ReadOnly Property ViewStart As Date
        Get
            Return m_dtViewStart
        End Get
    End Property

    Friend ReadOnly Property ViewEnd As Date
        Get
            Return m_dtViewEnd
        End Get
    End Property

    Friend ReadOnly Property Days As List(Of CalendarDay)
        Get
            Return m_lstDays
        End Get
    End Property

    ''' <summary>Start of the time selection's first unit (Date.MinValue when nothing is selected).</summary>
    Public ReadOnly Property SelectionStart As Date
        Get
            Return If(_selectedElements.Count = 0, Date.MinValue, _selectedElements.Cast(Of Date).Min)
        End Get
    End Property

    ''' <summary>End of the time selection's last unit (Date.MinValue when nothing is selected).</summary>
    Public ReadOnly Property SelectionEnd As Date
        Get
            Return If(_selectedElements.Count = 0, Date.MinValue, _selectedElements.Cast(Of Date).Max.AddMinutes(m_eTimeScale))
        End Get
    End Property

    Friend ReadOnly Property UnitsPerDay As Integer
        Get
            Return 24 * 60 \ m_eTimeScale
        End Get
    End Property

#End Region

#Region "View and layout"

    ''' <summary>Shows the days from the first date to the last (at most 42), and asks the host for their items.</summary>
    Public Sub SetViewRange(ByVal dateStart As Date, ByVal dateEnd As Date)
        Dim dtStart As Date = If(dateStart < dateEnd, dateStart, dateEnd).Date
        Dim dtEnd As Date = If(dateStart < dateEnd, dateEnd, dateStart).Date
        If (dtEnd - dtStart).TotalDays > 41 Then dtEnd = dtStart.AddDays(41)
        m_dtViewStart = dtStart
        m_dtViewEnd = dtEnd
        m_lstDays.Clear()
        For i As Integer = 0 To CInt((dtEnd - dtStart).TotalDays)
            m_lstDays.Add(New CalendarDay(Me, dtStart.AddDays(i)))
        Next
        UpdateLayout()
        RaiseEvent LoadItems(Me, New CalendarLoadEventArgs(Me, dtStart, dtEnd))
    End Sub

    ''' <summary>Applies HighlightRanges to the days shown.</summary>
    Public Sub SetHighlightRanges()
        m_dictHighlights = If(HighlightRanges, New CalendarHighlightRange() {}).GroupBy(Function(r) r.DayOfWeek).ToDictionary(Function(g) g.Key, Function(g) g.ToList)
        Invalidate()
    End Sub

    Friend Function IsHighlighted(ByVal dtUnitStart As Date) As Boolean
        Dim lst As List(Of CalendarHighlightRange) = Nothing
        Return m_dictHighlights.TryGetValue(dtUnitStart.DayOfWeek, lst) AndAlso
            lst.Any(Function(r) dtUnitStart.TimeOfDay >= r.StartTime AndAlso dtUnitStart.TimeOfDay < r.EndTime)
    End Function

    Public Sub UpdateLayout()
        m_oRenderer.PerformLayout()
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        TimeUnitsOffset = m_iTimeUnitsOffset
        UpdateLayout()
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        UpdateLayout()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        m_oRenderer.Paint(e.Graphics, e.ClipRectangle)
    End Sub

    Public Overloads Sub Invalidate(ByVal item As CalendarItem)
        For Each r As Rectangle In item.Rectangles
            r.Inflate(3, 3)
            Invalidate(r)
        Next
    End Sub

#End Region

#Region "Selection"

    Public Function GetSelectedItems() As IEnumerable(Of CalendarItem)
        Return m_oItems.Where(Function(i) i.Selected).ToList
    End Function

    ''' <summary>Unselects every item and the time selection.</summary>
    Public Sub ClearSelectedComponents()
        For Each oItem As CalendarItem In m_oItems
            oItem.Selected = False
        Next
        ClearTimeSelection()
        Invalidate()
    End Sub

    Private Sub ClearTimeSelection()
        m_dtSelectionAnchor = Nothing
        m_dtSelectionCurrent = Nothing
        _selectedElements.Clear()
    End Sub

    ''' <summary>Rebuilds _selectedElements from the time selection, keeping the units inside the view range.</summary>
    Public Sub UpdateSelectionElements()
        _selectedElements.Clear()
        If m_dtSelectionAnchor.HasValue AndAlso m_dtSelectionCurrent.HasValue Then
            Dim dtA As Date = m_dtSelectionAnchor.Value, dtB As Date = m_dtSelectionCurrent.Value
            Dim tsFrom As TimeSpan = If(dtA.TimeOfDay < dtB.TimeOfDay, dtA.TimeOfDay, dtB.TimeOfDay)
            Dim tsTo As TimeSpan = If(dtA.TimeOfDay < dtB.TimeOfDay, dtB.TimeOfDay, dtA.TimeOfDay)
            Dim dtDay As Date = If(dtA < dtB, dtA, dtB).Date
            Dim dtLastDay As Date = If(dtA < dtB, dtB, dtA).Date
            While dtDay <= dtLastDay
                If dtDay >= ViewStart AndAlso dtDay <= ViewEnd Then
                    Dim ts As TimeSpan = tsFrom
                    While ts <= tsTo
                        _selectedElements.Add(dtDay + ts)
                        ts = ts.Add(TimeSpan.FromMinutes(m_eTimeScale))
                    End While
                End If
                dtDay = dtDay.AddDays(1)
            End While
        End If
        Invalidate()
    End Sub

    Friend Function IsUnitSelected(ByVal dtUnitStart As Date) As Boolean
        Return _selectedElements.Contains(dtUnitStart)
    End Function

    ''' <summary>The item drawn at a point of the control, the topmost one where items overlap.</summary>
    Public Function ItemAt(ByVal p As Point) As CalendarItem
        Return m_oItems.LastOrDefault(Function(i) i.Rectangles.Any(Function(r) r.Contains(p)))
    End Function

    ''' <summary>
    ''' Takes an item created on the selection: raises ItemCreated and, unless a handler cancels it,
    ''' keeps it in Items, selected. The time selection stays as it is. Returns whether it was kept.
    ''' </summary>
    Public Function CreateItem(ByVal item As CalendarItem) As Boolean
        Dim e As New CalendarItemCancelEventArgs(item)
        m_oItems.Add(item)
        RaiseEvent ItemCreated(Me, e)
        If e.Cancel Then
            m_oItems.Remove(item)
            Return False
        End If
        item.Selected = True
        Invalidate(item)
        Return True
    End Function

    ''' <summary>Removes the selected items, raising ItemDeleted for each.</summary>
    Public Sub DeleteSelectedItems()
        For Each oItem As CalendarItem In GetSelectedItems().ToList
            m_oItems.Remove(oItem)
            RaiseEvent ItemDeleted(Me, New CalendarItemEventArgs(oItem))
        Next
        Invalidate()
    End Sub

#End Region

#Region "Mouse and keyboard"

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        Dim oItem As CalendarItem = ItemAt(e.Location)
        Dim dtUnit As Date? = m_oRenderer.UnitAt(e.Location)

        If oItem IsNot Nothing Then
            If (ModifierKeys And Keys.Control) = Keys.Control AndAlso e.Button = MouseButtons.Left Then
                oItem.Selected = Not oItem.Selected
            ElseIf Not oItem.Selected Then
                For Each o As CalendarItem In m_oItems
                    o.Selected = False
                Next
                oItem.Selected = True
            End If
            ClearTimeSelection()
            If e.Button = MouseButtons.Left AndAlso dtUnit.HasValue Then
                m_oDragItem = oItem
                m_dtDragOrigin = dtUnit.Value
                m_dtDragStart = oItem.StartDate
                m_dtDragEnd = oItem.EndDate
                m_bDragEnd = m_oRenderer.IsOnLowerEdge(oItem, e.Location)
                m_bDragMoved = False
            End If
            Invalidate()
        ElseIf dtUnit.HasValue Then
            ' A right click inside the time selection keeps it, for the context menu.
            If e.Button = MouseButtons.Left OrElse Not IsUnitSelected(dtUnit.Value) Then
                For Each o As CalendarItem In m_oItems
                    o.Selected = False
                Next
                m_dtSelectionAnchor = dtUnit
                m_dtSelectionCurrent = dtUnit
                m_bSelecting = (e.Button = MouseButtons.Left)
                UpdateSelectionElements()
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim dtUnit As Date? = m_oRenderer.UnitAt(e.Location, True)

        If m_bSelecting AndAlso dtUnit.HasValue AndAlso dtUnit <> m_dtSelectionCurrent Then
            m_dtSelectionCurrent = dtUnit
            UpdateSelectionElements()
        ElseIf m_oDragItem IsNot Nothing AndAlso dtUnit.HasValue Then
            Dim tsDelta As TimeSpan = dtUnit.Value - m_dtDragOrigin
            Dim dtStart As Date = m_dtDragStart, dtEnd As Date = m_dtDragEnd
            If m_bDragEnd Then
                dtEnd = m_dtDragEnd + tsDelta
                If dtEnd < dtStart.AddMinutes(m_eTimeScale) Then dtEnd = dtStart.AddMinutes(m_eTimeScale)
            Else
                dtStart += tsDelta
                dtEnd += tsDelta
            End If
            If dtStart <> m_oDragItem.StartDate OrElse dtEnd <> m_oDragItem.EndDate Then
                Invalidate(m_oDragItem)
                m_oDragItem.StartDate = dtStart
                m_oDragItem.EndDate = dtEnd
                m_bDragMoved = True
                m_oRenderer.PerformItemsLayout()
            End If
        End If

        Dim oItem As CalendarItem = ItemAt(e.Location)
        If oItem IsNot m_oHoverItem Then
            m_oHoverItem = oItem
            ResetMouseEventArgs()
        End If
        Cursor = If(m_bDragEnd AndAlso m_oDragItem IsNot Nothing OrElse oItem IsNot Nothing AndAlso m_oRenderer.IsOnLowerEdge(oItem, e.Location),
                    Cursors.SizeNS, Cursors.Default)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim oDragItem As CalendarItem = m_oDragItem
        Dim bMoved As Boolean = m_bDragMoved
        m_bSelecting = False
        m_oDragItem = Nothing
        m_bDragEnd = False
        m_bDragMoved = False

        If oDragItem IsNot Nothing AndAlso bMoved Then
            RaiseEvent ItemDatesChanged(Me, New CalendarItemEventArgs(oDragItem))
        End If
        Dim oItem As CalendarItem = ItemAt(e.Location)
        If oItem IsNot Nothing Then
            RaiseEvent ItemMouseUp(Me, New CalendarItemEventArgs(oItem))
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Dim oDay As CalendarDay = m_lstDays.FirstOrDefault(Function(d) d.HeaderBounds.Contains(e.Location))
        If oDay IsNot Nothing Then
            RaiseEvent DayHeaderClick(Me, New CalendarDayEventArgs(oDay))
            Return
        End If
        Dim oItem As CalendarItem = ItemAt(e.Location)
        If oItem IsNot Nothing Then
            RaiseEvent ItemClick(Me, New CalendarItemEventArgs(oItem))
        End If
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Dim oItem As CalendarItem = ItemAt(e.Location)
        If oItem IsNot Nothing Then
            RaiseEvent ItemDoubleClick(Me, New CalendarItemEventArgs(oItem))
        End If
    End Sub

    Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
        MyBase.OnMouseHover(e)
        Dim oItem As CalendarItem = ItemAt(PointToClient(MousePosition))
        If oItem IsNot Nothing Then
            RaiseEvent ItemMouseHover(Me, New CalendarItemEventArgs(oItem))
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        TimeUnitsOffset += Math.Sign(e.Delta) * Math.Max(1, 60 \ m_eTimeScale)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Delete Then DeleteSelectedItems()
    End Sub

#End Region

End Class
