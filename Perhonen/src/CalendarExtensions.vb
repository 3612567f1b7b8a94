Imports System.Runtime.CompilerServices
Imports CalendarLib
Imports DatabaseLib

''' <summary>
''' What the program adds to the calendar control.
''' </summary>
Public Module CalendarExtensions

    ''' <summary>
    ''' Makes new tasks of the calendar's time selection, for the given person, and hands each to
    ''' the calendar (CreateItem, which raises ItemCreated). With bOneItemPerDay each selected day
    ''' gets its own task over the selected times, else one task spans the whole selection. The
    ''' selection is cleared and the created entries are left selected. Returns the entries the
    ''' calendar kept.
    ''' </summary>
    <Extension()>
    Public Function CreateItemOnSelection(ByVal oCalendar As Calendar, ByVal strText As String, ByVal bIsCopied As Boolean,
                                          ByVal bOneItemPerDay As Boolean, ByVal iPersonNumber As Integer) As List(Of cCalendarTask)
        Dim lstRanges As New List(Of Tuple(Of Date, Date))
        Dim lstCreated As New List(Of cCalendarTask)

        If oCalendar._selectedElements.Count = 0 Then Return lstCreated

        If bOneItemPerDay Then
            For Each oDay In oCalendar._selectedElements.Cast(Of Date).GroupBy(Function(d) d.Date).OrderBy(Function(g) g.Key)
                lstRanges.Add(Tuple.Create(oDay.Min, oDay.Max.AddMinutes(oCalendar.TimeScale)))
            Next
        Else
            lstRanges.Add(Tuple.Create(oCalendar.SelectionStart, oCalendar.SelectionEnd))
        End If

        oCalendar.ClearSelectedComponents()

        For Each oRange In lstRanges
            Dim oTask As DatabaseLib.Task = DatabaseLib.Task.CreateNew(iPersonNumber)
            oTask.TaskDateStart = oRange.Item1
            oTask.TaskDateEnd = oRange.Item2
            oTask.TaskSubject = strText
            Dim oCalendarTask As New cCalendarTask(oCalendar, oTask)
            oCalendarTask.IsCopied = bIsCopied
            If oCalendar.CreateItem(oCalendarTask) Then
                lstCreated.Add(oCalendarTask)
            End If
        Next

        Return lstCreated
    End Function

End Module
