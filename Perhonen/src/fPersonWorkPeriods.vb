' Shows, edits and saves one person's work periods in a grid, with the summed years, months and
' days shown in three total boxes. A person is chosen either through the constructor or by
' pressing Enter in the search box, which opens the person chooser. SearchTasks then reloads that
' person through a fresh DataContext and copies their periods into PersonWorkPeriods, the list
' bound to the grid. Adding, deleting or editing rows changes that list and calls
' RecalculateTotal. Saving submits whatever the current DataContext tracks.
Option Explicit On
Option Infer Off
Imports ControlLib
Imports ControlLib.DatagridViewController
Imports ControlLib.DateRangeController
Imports DatabaseLib
Imports CommonLib
Imports CommonLib.Conversions

Public Class fPersonWorkPeriods

    ''' <summary>
    ''' Replaced on every successful SearchTasks, so btnSave submits against the context from the
    ''' most recent search.
    ''' </summary>
    Property DataContext As DatabaseDataContext
    ''' <summary>
    ''' Bound to the grid and read by RecalculateTotal, so rows and totals always come from the same
    ''' list.
    ''' </summary>
    Property PersonWorkPeriods As New SortableBindingList(Of PersonWorkPeriod)

    ''' <summary>
    ''' Henkilö, jonka työssäolokaudet näytetään.
    ''' </summary>
    Property SearchPerson As Person


    ''' <summary>
    ''' Konstuktori.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.DataContext = DatabaseDataContext.GetDatacontext("")
    End Sub

    ''' <summary>
    ''' KOnstruktori, jonka parametreinä tuodaan henkilö, jonka työajat halutaan näyttää.
    ''' </summary>
    Public Sub New(oPerson As Person)
        InitializeComponent()
        Me.DataContext = DatabaseDataContext.GetDatacontext("")
        Me.SearchPerson = oPerson
    End Sub


    ''' <summary>
    ''' Muokataan työntekijän työssäolokaudet näyttävä taulukko.
    ''' </summary>
    Private Sub fPersonWorkPeriods_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetPersonWorkPeriodsDatagridView(grdPersonWorkPeriods)
        ControlLib.DatagridViewController.AddDeleteButtonColumn(grdPersonWorkPeriods, False, False)

        ' When the form is opened with a person, the search box is filled first and the search
        ' then runs as if the button had been pressed.
        If SearchPerson IsNot Nothing Then
            SetSearchedPerson(SearchPerson) 'Asetetaan näyttöön tiedot
            Me.btnSearch_Click(sender, e) 'Suoritetaan haku

            RecalculateTotal()

        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' Clearing the search box drops the selected person, so SearchTasks empties the grid
            ' and asks for a person.
            If txtSearchPerson.Text = "" And SearchPerson IsNot Nothing Then
                SearchPerson = Nothing
            End If
            SearchTasks(SearchPerson)
        Catch ex As Exception
            MsgBox("Virhe tietojen hakemisessa: " & ex.Message)
        End Try
    End Sub

    Sub SearchTasks(Optional ByVal oSearchPerson As Person = Nothing)
        If oSearchPerson IsNot Nothing Then
            ' Reloads the person through a new context so the grid shows stored data rather than
            ' objects from the caller's context.
            Me.DataContext = DatabaseDataContext.GetDatacontext("")
            Me.SearchPerson = Person.GetRecordByPersonNumber(Me.DataContext, oSearchPerson.PersonNumber)
            oSearchPerson = Me.SearchPerson

            Me.grdPersonWorkPeriods.DataSource = Nothing
            Dim iPersonNumber As Integer? = Nothing
            If oSearchPerson IsNot Nothing Then
                iPersonNumber = oSearchPerson.PersonNumber
            End If

            ' The periods are copied into a new list, so adding to or removing from the grid does
            ' not change the person's own collection.
            Me.PersonWorkPeriods = New SortableBindingList(Of PersonWorkPeriod)(Me.SearchPerson.PersonWorkPeriods)
            Me.grdPersonWorkPeriods.DataSource = Me.PersonWorkPeriods
            RecalculateTotal()
        Else
            ' With no person, the grid is detached and the list is emptied, so the totals drop to
            ' zero before the prompt appears.
            Me.grdPersonWorkPeriods.DataSource = Nothing
            Me.grdPersonWorkPeriods.Refresh()
            Me.PersonWorkPeriods = New SortableBindingList(Of PersonWorkPeriod)
            RecalculateTotal()
            MsgBox("Valitse henkilö")
        End If
    End Sub

    Private Sub txtSearchPerson_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchPerson.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Dim oChoosePerson As fChoosePerson
            ' The chooser starts with a person numbered -1, and the check below treats only a
            ' non-negative number as a real choice.
            oChoosePerson = New fChoosePerson(New Person With {.PersonNumber = -1}, Me.DataContext)
            ' The dialog opens only when the typed text does not select a person by itself.
            If oChoosePerson.SelectObjectByText(ConvStr(txtSearchPerson.Text)) = False Then
                oChoosePerson.ShowDialog()
            End If
            If oChoosePerson.TargetObject IsNot Nothing AndAlso DirectCast(oChoosePerson.TargetObject, Person).PersonNumber >= 0 Then
                Dim oSearchBookable As Person = DirectCast(oChoosePerson.TargetObject, Person)
                SetSearchedPerson(oSearchBookable)
                SearchTasks(SearchPerson)
            Else
                ' If nothing valid is chosen, the selected person is cleared but the grid keeps
                ' its current rows.
                SearchPerson = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asetetaan valittu henkilö näyttöön.
    ''' </summary>
    Sub SetSearchedPerson(oSelectedPerson As Person)
        Me.lblPersonNumber.Text = "(" & oSelectedPerson.PersonNumber & ")"
        Me.txtSearchPerson.Text = oSelectedPerson.PersonName1

        SearchPerson = oSelectedPerson
    End Sub

    ''' <summary>
    ''' Handling both focus and mouse click selects the whole text either way, so a new name
    ''' replaces the old one.
    ''' </summary>
    Private Sub txtSearchPers_GotFocus(sender As Object, e As EventArgs) Handles txtSearchPerson.GotFocus, txtSearchPerson.MouseClick
        Me.txtSearchPerson.SelectAll()
    End Sub

    Private Sub grdPersonWorkPeriods_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPersonWorkPeriods.CellClick

        Dim gridView As DataGridView = DirectCast(sender, DataGridView)
        ' Reacts only to the delete button column on real data rows, so header cells (index -1)
        ' and the new-row placeholder are ignored.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not gridView.Rows(e.RowIndex).IsNewRow AndAlso gridView.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
            Dim oDeleteCell As DataGridViewDeleteButtonCell = CType(gridView.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)

            If oDeleteCell.Enabled Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' Focus leaves the grid before the first row is removed.
                    If e.RowIndex = 0 Then
                        Me.btnSearch.Focus()
                    End If

                    DeleteRow(e.RowIndex)
                End If
            End If

        End If

    End Sub

    Private Sub DeleteRow(iRowIndex As Integer)

        ' The bound item is read before the grid is detached, because the grid's rows are gone
        ' once DataSource is Nothing.
        Dim oWorkPeriod As PersonWorkPeriod = DirectCast(Me.grdPersonWorkPeriods.Rows(iRowIndex).DataBoundItem, PersonWorkPeriod)

        ' The grid is detached while the item leaves the list and is then rebound to the same
        ' list; the totals are recalculated without the item.
        Me.grdPersonWorkPeriods.DataSource = Nothing
        Me.PersonWorkPeriods.Remove(oWorkPeriod)
        Me.grdPersonWorkPeriods.DataSource = Me.PersonWorkPeriods
        RecalculateTotal()

    End Sub

    Private Sub grdPersonWorkPeriods_UserDeletingRow(sender As System.Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdPersonWorkPeriods.UserDeletingRow

        If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' DeleteRow already removed the item and rebound the grid, so the grid's own removal
            ' is cancelled in both branches.
            DeleteRow(e.Row.Index)
            e.Cancel = True
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Also fires when DataSource is cleared during searches and deletions, so the totals follow
    ''' every row removal.
    ''' </summary>
    Private Sub grdPersonWorkPeriods_RowsRemoved(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grdPersonWorkPeriods.RowsRemoved
        RecalculateTotal()
    End Sub


    ''' <summary>
    ''' Lasketaan kaikkien työssäolokausien summa.
    ''' </summary>
    Private Sub RecalculateTotal()

        Dim iTotalYears As Integer = 0
        Dim iTotalMonths As Integer = 0
        Dim iTotalDays As Integer = 0

        ' ConvInt is applied to each sum field before adding it to the running totals.
        For Each oPeriod As PersonWorkPeriod In PersonWorkPeriods
            iTotalYears += ConvInt(oPeriod.PersonWorkPeriodSumYears)
            iTotalMonths += ConvInt(oPeriod.PersonWorkPeriodSumMonths)
            iTotalDays += ConvInt(oPeriod.PersonWorkPeriodSumDays)
        Next

        ' Days carry into months at 30 each and months into years at 12. For example, 2 years, 13
        ' months and 45 days become 1 month and 15 days, then 14 months become 1 year and 2
        ' months, giving 3 years, 2 months and 15 days.
        Dim iLeftOverMonths As Integer = iTotalDays \ 30
        iTotalDays = iTotalDays - (iLeftOverMonths * 30)
        iTotalMonths += iLeftOverMonths

        Dim iLeftOverYears As Integer = iTotalMonths \ 12
        iTotalMonths = iTotalMonths - (iLeftOverYears * 12)
        iTotalYears += iLeftOverYears


        Me.txtTotalSumYears.Text = ConvStr(iTotalYears)
        Me.txtTotalSumMonths.Text = ConvStr(iTotalMonths)
        Me.txtTotalSumDays.Text = ConvStr(iTotalDays)
    End Sub

    Private Sub btnAddPersonWorkPeriod_Click(sender As Object, e As EventArgs) Handles btnAddPersonWorkPeriod.Click
        ' A period can be added only after a person has been chosen.
        If SearchPerson IsNot Nothing Then
            Dim oChooseRange As fChooseDateRange = New fChooseDateRange()

            If oChooseRange.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Both dates must be set, otherwise the dialog result adds nothing.
                If oChooseRange.StartDate.HasValue Then
                    If oChooseRange.EndDate.HasValue Then
                        Dim oNewPeriod As PersonWorkPeriod = PersonWorkPeriod.CreateNew(oChooseRange.StartDate.Value, oChooseRange.EndDate.Value)
                        ' The new period goes into the bound list, so the grid shows it without
                        ' rebinding.
                        Me.PersonWorkPeriods.Add(oNewPeriod)

                        RecalculateTotal()
                    End If
                End If
            End If
        Else
            MsgBox("Valitse henkilö")
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Writes every pending change that the current context tracks. Errors are shown in a
            ' message box and the form stays open.
            Me.DataContext.SubmitChanges()
        Catch ex As Exception
            MsgBox("Virhe työssäolokausien tallentamisessa: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Edited sum cells update the totals as soon as editing ends.
    ''' </summary>
    Private Sub grdPersonWorkPeriods_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdPersonWorkPeriods.CellEndEdit
        RecalculateTotal()
    End Sub

End Class
