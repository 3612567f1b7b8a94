Imports CalendarLib
Imports DatabaseLib

''' <summary>
''' A calendar entry that shows one task. Its dates and text are the task's own (TaskDateStart,
''' TaskDateEnd, TaskSubject), so moving the entry in the calendar moves the task; a task the
''' calendar locks (CalendarLocked) keeps its times.
''' </summary>
Public Class cCalendarTask
    Inherits CalendarItem

    Public Sub New(ByVal oCalendar As Calendar, ByVal oTask As DatabaseLib.Task)
        MyBase.New(oCalendar)
        Task = oTask
    End Sub

    Public Property Task As DatabaseLib.Task

    ''' <summary>
    ''' Set for an entry made as a copy: it keeps the subject it was given.
    ''' </summary>
    Public Property IsCopied As Boolean = False

    Public Shared Function ConvertFromTask(ByVal oCalendar As Calendar, ByVal oTask As DatabaseLib.Task) As cCalendarTask
        Return New cCalendarTask(oCalendar, oTask)
    End Function

    Public Overrides Property StartDate As Date
        Get
            Return Task.TaskDateStart.GetValueOrDefault
        End Get
        Set(ByVal value As Date)
            If Not Task.CalendarLocked Then Task.TaskDateStart = value
        End Set
    End Property

    ''' <summary>
    ''' A task without an end time takes one time unit of the calendar.
    ''' </summary>
    Public Overrides Property EndDate As Date
        Get
            If Task.TaskDateEnd.HasValue Then Return Task.TaskDateEnd.Value
            Return StartDate.AddMinutes(Calendar.TimeScale)
        End Get
        Set(ByVal value As Date)
            If Not Task.CalendarLocked Then Task.TaskDateEnd = value
        End Set
    End Property

    ''' <summary>
    ''' The base class sets its text while it is built, before the task is known.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            If Task Is Nothing Then Return MyBase.Text
            Return Task.TaskSubject
        End Get
        Set(ByVal value As String)
            If Task Is Nothing Then
                MyBase.Text = value
            Else
                Task.TaskSubject = value
            End If
        End Set
    End Property

    Public Property TaskSubject As String
        Get
            Return Task.TaskSubject
        End Get
        Set(ByVal value As String)
            Task.TaskSubject = value
        End Set
    End Property

    Public ReadOnly Property TaskStateDescription As String
        Get
            Return Task.TaskStateDescription
        End Get
    End Property

    Public ReadOnly Property TaskDateStart As Date?
        Get
            Return Task.TaskDateStart
        End Get
    End Property

    Public ReadOnly Property TaskDeadline As Date?
        Get
            Return Task.TaskDeadline
        End Get
    End Property

End Class
