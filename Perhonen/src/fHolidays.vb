' Maintains a table of holidays within a chosen date range by loading them through a data context
' into a sortable binding list that feeds a grid. Adds and deletes change the list, and deletes of
' stored rows are also queued on the context. Save inserts the unsaved items and submits
' everything queued. Copying to the next year and evaluating holiday time entries work directly
' against the same context. A new search replaces both the context and the list.
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Public Class fHolidays
    Inherits Base.fBaseForm

    ''' <summary>
    ''' Shared by every handler, and replaced on each search. Deletes queued here and inserts made
    ''' at Save go through whichever context is current.
    ''' </summary>
    Private m_oDataContext As DatabaseDataContext
    ''' <summary>
    ''' Bound to the grid. An item whose HolidayID is 0 is treated as not yet stored.
    ''' </summary>
    Private m_lstHolidays As New SortableBindingList(Of Holiday)

    Public Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property Holidays() As SortableBindingList(Of Holiday)
        Get
            Return m_lstHolidays
        End Get
        Set(ByVal value As SortableBindingList(Of Holiday))
            m_lstHolidays = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        DataContext = DatabaseDataContext.GetDatacontext("")
    End Sub

    Public Sub New(ByVal oDataContext As DatabaseDataContext)
        InitializeComponent()
        ' The form keeps the context returned from the caller's context rather than the caller's
        ' context itself.
        DataContext = oDataContext.RecreateDatacontext(False)
    End Sub

    Private Sub fHolidays_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default range is the current calendar year, from 1 January to 31 December, and the
        ' first search below uses it.
        dtpTimerangeStart.Value = New Date(Now.Year, 1, 1)
        dtpTimerangeEnd.Value = New Date(Now.Year, 12, 31)
        dtpHolidayDate.Value = Now.Date
        DatagridViewController.SetHolidaysDatagridView(Me.grdHolidays)
        DatagridViewController.AddDeleteButtonColumn(Me.grdHolidays, False, False)
        ' Going through the click handler gives the initial load the same error message box as a
        ' manual search.
        btnSearch_Click(sender, e)
    End Sub


    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            SearchTasks()
        Catch ex As Exception
            MsgBox("Virhe tietojen hakemisessa: " & ex.Message)
        End Try
    End Sub

    Public Sub SearchTasks()
        ' The holidays are fetched through this new context, so later deletes and saves act on the
        ' context the grid's items came from.
        Me.DataContext = Me.DataContext.RecreateDatacontext(False)
        Me.grdHolidays.DataSource = Nothing

        ' Only the date parts are used, so the time of day held by the pickers does not narrow the
        ' range.
        Holidays = New SortableBindingList(Of Holiday)(Holiday.GetHolidaysByTimeRange(dtpTimerangeStart.Value.Date, dtpTimerangeEnd.Value.Date, Me.DataContext).ToList)
        grdHolidays.DataSource = Holidays
    End Sub

    Private Sub grdHolidays_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdHolidays.CellClick
        Dim grid As DataGridView = CType(sender, DataGridView)
        ' Header clicks give an index of -1, and the new-row placeholder has no bound item, so
        ' only real data rows in the delete-button column react.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not grid.Rows(e.RowIndex).IsNewRow AndAlso grid.Columns(e.ColumnIndex).GetType().Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim buttonCell As DataGridViewDeleteButtonCell = CType(grid.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)
            If buttonCell.Enabled Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If e.RowIndex = 0 Then
                        btnSearch.Focus()
                    End If
                    DeleteRow(e.RowIndex)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A stored holiday is only queued for deletion and leaves the database at the next
    ''' SubmitChanges. An unsaved one is simply dropped from the list. Unbinding and rebinding
    ''' around Remove refreshes the grid.
    ''' </summary>
    Private Sub DeleteRow(ByVal iRowIndex As Integer)
        Dim oHoliday As Holiday = Me.grdHolidays.Rows(iRowIndex).DataBoundItem

        If Not oHoliday Is Nothing Then
            If oHoliday.HolidayID <> 0 Then
                Me.DataContext.Holidays.DeleteOnSubmit(oHoliday)
            End If
            Me.grdHolidays.DataSource = Nothing
            Holidays.Remove(oHoliday)
            Me.grdHolidays.DataSource = Holidays
        End If
    End Sub

    Private Sub grdHolidays_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdHolidays.UserDeletingRow
        If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The grid's own removal is cancelled either way. On Yes, DeleteRow removes the item
            ' from the bound list instead.
            DeleteRow(e.Row.Index)
            e.Cancel = True
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub grdHolidays_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grdHolidays.RowsRemoved

    End Sub

    ''' <summary>
    ''' The new holiday has HolidayID 0, so it is inserted only when Save runs.
    ''' </summary>
    Private Sub btnAddHoliday_Click(sender As System.Object, e As System.EventArgs) Handles btnAddHoliday.Click
        Dim dtValidHolidayDate As Date

        dtValidHolidayDate = dtpHolidayDate.Value.Date

        Dim oNewHoliday As New Holiday
        oNewHoliday.HolidayDate = dtValidHolidayDate
        Holidays.Add(oNewHoliday)
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim oHoliday As Holiday

        Try
            ' SubmitChanges also applies the deletions already queued by DeleteRow.
            For Each oHoliday In Holidays
                If oHoliday.HolidayID = 0 Then Me.DataContext.Holidays.InsertOnSubmit(oHoliday)
            Next
            DataContext.SubmitChanges()
            MsgBox("Tallennettu onnistuneesti")
        Catch ex As Exception
            Main.ShowError(ex, "Virhe arkipyhien tallentamisessa")
        End Try
    End Sub

    Private Sub bntCopyForNextYear_Click(sender As System.Object, e As System.EventArgs) Handles bntCopyForNextYear.Click
        Dim oHoliday As Holiday
        Dim oHolidayDuplicate As Holiday

        Try
            For Each oHoliday In Holidays
                ' Every listed holiday is copied, saved or not, and the copies are submitted
                ' immediately, along with any queued deletions.
                oHolidayDuplicate = Holiday.Duplicate(oHoliday, Me.DataContext)

                ' AddYears keeps the day and month where it can, and a 29 February date becomes 28
                ' February.
                oHolidayDuplicate.HolidayDate = oHolidayDuplicate.HolidayDate.AddYears(1)

                DataContext.Holidays.InsertOnSubmit(oHolidayDuplicate)
            Next
            DataContext.SubmitChanges()
            MsgBox("Arkipyhät kopioitu onnistuneesti seuraavalle vuodelle")
        Catch ex As Exception
            Main.ShowError(ex, "Virhe arkipyhien kopioinnissa seuraavalle vuodelle")
        End Try
    End Sub

    Private Sub btnEvaluateHolidayWorktimes_Click(sender As System.Object, e As System.EventArgs) Handles btnEvaluateHolidayWorktimes.Click
        Try
            ' This works on the picker range, not on the holidays currently listed.
            Me.DataContext.EvaluateHolidayTimeEntries(dtpTimerangeStart.Value.Date, dtpTimerangeEnd.Value.Date)
            MsgBox("Täydennys tehty onnistuneesti")
        Catch ex As Exception
            Main.ShowError(ex, "Ongelma arkipyhätuntien täydentämisessä")
        End Try
    End Sub
End Class
