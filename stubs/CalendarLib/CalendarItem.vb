' Stand-in for the outside WinForms calendar control library CalendarLib: the item, day, range,
' enum and event argument types that fCustomerCalendar uses with the Calendar control. Own code
' written from the program's callers.

Public Enum CalendarTimeScale
    Minutes5 = 5
    Minutes6 = 6
    Minutes10 = 10
    Minutes15 = 15
    Minutes30 = 30
    Hours1 = 60
End Enum

Public Enum CalendarItemImageAlign
    Top
    Right
    Bottom
    Left
End Enum

''' <summary>A time of day range of one weekday that the calendar shows highlighted (working hours).</summary>
Public Class CalendarHighlightRange
    Public Property DayOfWeek As DayOfWeek
    Public Property StartTime As TimeSpan
    Public Property EndTime As TimeSpan
End Class

''' <summary>One day column of the calendar's view.</summary>
Public Class CalendarDay
    Public Sub New(ByVal oCalendar As Calendar, ByVal dtDate As Date)
        Calendar = oCalendar
        [Date] = dtDate.Date
    End Sub

    Public ReadOnly Property Calendar As Calendar
    Public ReadOnly Property [Date] As Date
    ''' <summary>The day's header and its column below it, set by the renderer's layout.</summary>
    Public Property HeaderBounds As Rectangle
    Public Property Bounds As Rectangle
End Class

''' <summary>
''' An entry of the calendar, from StartDate to EndDate. The dates and the text are Overridable so
''' that a derived item can keep them in step with the record it shows.
''' </summary>
Public Class CalendarItem
    Public Sub New(ByVal oCalendar As Calendar)
        Calendar = oCalendar
    End Sub

    Public Sub New(ByVal oCalendar As Calendar, ByVal dtStart As Date, ByVal dtEnd As Date, ByVal strText As String)
        Me.New(oCalendar)
        StartDate = dtStart
        EndDate = dtEnd
        Text = strText
    End Sub

    Public ReadOnly Property Calendar As Calendar
    Public Overridable Property StartDate As Date
    Public Overridable Property EndDate As Date
    Public Overridable Property Text As String = ""
    Public Property BackgroundColor As Color = Color.FromArgb(220, 230, 245)
    Public Property BorderColor As Color = Color.SteelBlue
    Public Property ForeColor As Color = Color.Black
    ''' <summary>Hatch drawn over the background in PatternColor; none while PatternColor is Empty.</summary>
    Public Property Pattern As HatchStyle = HatchStyle.ForwardDiagonal
    Public Property PatternColor As Color = Color.Empty
    Public Property Image As Image
    Public Property ImageAlign As CalendarItemImageAlign = CalendarItemImageAlign.Left
    Public Property Selected As Boolean

    ''' <summary>The rectangles the item takes in the view, one per day it crosses; set by the layout.</summary>
    Friend ReadOnly Rectangles As New List(Of Rectangle)

    ''' <summary>Colours the item from one colour: that colour as border, a light tint of it as background.</summary>
    Public Sub ApplyColor(ByVal c As Color)
        BorderColor = c
        BackgroundColor = Color.FromArgb(c.R + (255 - c.R) * 3 \ 4, c.G + (255 - c.G) * 3 \ 4, c.B + (255 - c.B) * 3 \ 4)
        ForeColor = Color.Black
    End Sub
End Class

''' <summary>
''' The calendar's items. A binding list, so a grid bound to it follows adds and removes; the grid
''' sees the properties of the items' own class when they all share one (ITypedList), and is told
''' when an added item changes that class. Emptying the list keeps the class.
''' </summary>
Public Class CalendarItemCollection
    Inherits BindingList(Of CalendarItem)
    Implements ITypedList

    Private m_oItemType As Type = GetType(CalendarItem)

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As CalendarItem)
        MyBase.InsertItem(index, item)
        Dim oType As Type = If(Me.All(Function(i) i.GetType Is item.GetType), item.GetType, GetType(CalendarItem))
        If oType IsNot m_oItemType Then
            m_oItemType = oType
            OnListChanged(New ListChangedEventArgs(ListChangedType.PropertyDescriptorChanged, CType(Nothing, PropertyDescriptor)))
        End If
    End Sub

    Public Function GetItemProperties(ByVal listAccessors() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
        Return TypeDescriptor.GetProperties(m_oItemType)
    End Function

    Public Function GetListName(ByVal listAccessors() As PropertyDescriptor) As String Implements ITypedList.GetListName
        Return ""
    End Function
End Class

Public Class CalendarItemEventArgs
    Inherits EventArgs

    Public Sub New(ByVal oItem As CalendarItem)
        Item = oItem
    End Sub

    Public ReadOnly Property Item As CalendarItem
End Class

Public Class CalendarItemCancelEventArgs
    Inherits CancelEventArgs

    Public Sub New(ByVal oItem As CalendarItem)
        Item = oItem
    End Sub

    Public ReadOnly Property Item As CalendarItem
End Class

Public Class CalendarDayEventArgs
    Inherits EventArgs

    Public Sub New(ByVal oDay As CalendarDay)
        CalendarDay = oDay
    End Sub

    Public ReadOnly Property CalendarDay As CalendarDay
End Class

''' <summary>Raised when the view range changes, so the host can load the items of the new range.</summary>
Public Class CalendarLoadEventArgs
    Inherits EventArgs

    Public Sub New(ByVal oCalendar As Calendar, ByVal dtStart As Date, ByVal dtEnd As Date)
        Calendar = oCalendar
        DateStart = dtStart
        DateEnd = dtEnd
    End Sub

    Public ReadOnly Property Calendar As Calendar
    Public ReadOnly Property DateStart As Date
    Public ReadOnly Property DateEnd As Date
End Class
