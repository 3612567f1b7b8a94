' The form loads the custom note texts for one target into a sortable grid through its own data
' context. The user can edit, add and delete texts, and the form returns the chosen texts joined
' into one string. Load sets up the grid, binds the records through BindTexts and puts focus on
' the first cell. A double-click, Enter or the choose button all go through SelectText. Deletes
' from either delete path and inserts of new rows are only queued on the data context until
' btnSave_Click calls SubmitChanges.
Imports Base
Imports CollectionExceptionLib
Imports CollectionWindowsLib
Imports ControlLib
Imports CommonLib

Imports DatabaseLib
Imports System.Data.Linq.SqlClient

Imports BaseLinqLib.cBaseLinq
Public Class fCustomNotes
    Inherits Base.fBaseForm

#Region "Variable declarations and Getters/Setters"

    ''' <summary>
    ''' Decides which records BindTexts loads and which show flag RowValidated sets on new rows.
    ''' </summary>
    Private m_eCustomNoteTarget As CustomNote.eCustomNoteTarget = 0
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Private m_lstCustomNotes As New SortableBindingList(Of CustomNote)
    ''' <summary>
    ''' Holds the result that the caller reads after an OK result; it stays empty until SelectText
    ''' finds non-empty text.
    ''' </summary>
    Private m_strSelectedText As String = ""

    Property CustomNoteTarget As CustomNote.eCustomNoteTarget
        Get
            Return m_eCustomNoteTarget
        End Get
        Set(ByVal value As CustomNote.eCustomNoteTarget)
            m_eCustomNoteTarget = value
        End Set
    End Property

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Property CustomNotes As SortableBindingList(Of CustomNote)
        Get
            Return m_lstCustomNotes
        End Get
        Set(ByVal value As SortableBindingList(Of CustomNote))
            m_lstCustomNotes = value
        End Set
    End Property

    Property SelectedText As String
        Get
            Return m_strSelectedText
        End Get
        Set(ByVal value As String)
            m_strSelectedText = value
        End Set
    End Property

    Public Sub New(ByRef oCustomNoteTarget As CustomNote.eCustomNoteTarget, ByRef oDataContext As DatabaseDataContext)
        CustomNoteTarget = oCustomNoteTarget
        ' The form works on the context returned by RecreateDatacontext, not on the caller's, and
        ' every insert, delete and submit below goes through it.
        DataContext = oDataContext.RecreateDatacontext(False)

        InitializeComponent()
    End Sub


#End Region

    Private Sub fChoose_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub fChoose_Load(sender As Object, e As EventArgs) Handles Me.Load
        DatagridViewController.SetCustomNotesDatagridView(dgvCustomNotes)
        DatagridViewController.AddDeleteButtonColumn(dgvCustomNotes, False, False)
        Me.BindTexts()
        Me.FocusToGrid()
    End Sub

    Sub BindTexts()
        ' Keeps the current cursor so it can be restored after the query.
        Dim oCursor As Cursor = Cursor

        Cursor = Cursors.WaitCursor

        ' Each call replaces the list with a fresh query result and rebinds the grid, so rows the
        ' user adds go into CustomNotes, which btnSave_Click scans.
        CustomNotes = New SortableBindingList(Of CustomNote)(CustomNote.GetRecordsByTarget(CustomNoteTarget, DataContext).ToList)
        dgvCustomNotes.DataSource = CustomNotes

        Cursor = oCursor
    End Sub

    Private Sub FocusToGrid()
        Try
            If dgvCustomNotes.Rows.Count >= 0 Then
                dgvCustomNotes.Focus()
                ' With no rows, Rows(0) throws; the catch only resets the cursor, so focus is left
                ' as it was.
                dgvCustomNotes.CurrentCell = dgvCustomNotes.Rows(0).Cells(0)
                dgvCustomNotes.CurrentCell.Selected = True
                dgvCustomNotes.Select()
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub dgvCustomNotes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCustomNotes.CellDoubleClick
        SelectText()
    End Sub

    Private Sub dgvCustomNotes_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvCustomNotes.KeyDown
        If e.KeyCode = Keys.Enter Then
            If dgvCustomNotes.SelectedRows.Count > 0 Then
                Dim rowIndex As Integer = dgvCustomNotes.CurrentRow.Index
                ' Moving the current cell to the row's first cell makes that cell the selection
                ' that SelectText reads.
                dgvCustomNotes.CurrentCell = dgvCustomNotes.Rows(rowIndex).Cells(0)
            End If
            SelectText()
            ' Marking the key handled stops the grid's own Enter handling from moving to the next
            ' row.
            e.Handled = True

        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Sub SelectText()
        ' A row with several selected cells is added once, and rows without a bound note or with
        ' empty text are skipped.
        Dim lstSelected As New List(Of CustomNote)
        If dgvCustomNotes.SelectedCells.Count > 0 Then
            For Each oCell As DataGridViewCell In dgvCustomNotes.SelectedCells
                Dim oCustomNote As CustomNote = DirectCast(oCell.OwningRow.DataBoundItem, CustomNote)
                If Not lstSelected.Contains(oCustomNote) AndAlso oCustomNote IsNot Nothing AndAlso
                oCustomNote.CustomNoteText <> "" Then
                    lstSelected.Add(oCustomNote)
                End If
            Next
        End If

        ' The texts are reversed and then duplicates are dropped, keeping the first of each:
        ' collected texts x, y, z, y become y, z, x.
        Dim lstSelectedText As List(Of String) = (From oCustomNote In lstSelected _
               Select oCustomNote.CustomNoteText).Reverse().Distinct().ToList

        Dim strSelectedText As String = String.Join(vbCrLf, lstSelectedText)
        Me.SelectedText = strSelectedText

        ' Setting DialogResult on a modally shown form closes it, so an empty selection leaves the
        ' dialog open.
        If Me.SelectedText <> "" Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnChoose_Click(sender As Object, e As EventArgs) Handles btnChoose.Click
        SelectText()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            For Each oCustomNote As CustomNote In CustomNotes
                ' Only unsaved rows (ID 0, state Unknown) with non-empty text are queued for
                ' insert, so blank new rows are never stored.
                If oCustomNote.CustomNoteID = 0 And oCustomNote.Entitystate = eEntityState.Unknown _
            And oCustomNote.CustomNoteText <> "" Then

                    DataContext.CustomNotes.InsertOnSubmit(oCustomNote)
                End If
            Next

            ' One submit applies the inserts, the deletes queued by both delete handlers and the
            ' edits to loaded records; on failure the error is shown and the form stays open.
            Me.DataContext.SubmitChanges()

            MsgBox("Tallennettu onnistuneesti")
        Catch ex As Exception
            ExceptionHandler.ShowError(ex, "Virhe ehdotustekstien tallentamisessa")
        End Try
    End Sub

    ''' <summary>
    ''' Handles row deletion from the keyboard. Answering No cancels it and keeps the row, and a row
    ''' never saved (ID 0) just leaves the list.
    ''' </summary>
    Private Sub dgvCustomNotes_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvCustomNotes.UserDeletingRow
        If e.Row.DataBoundItem IsNot Nothing Then
            Dim oCustomNote As CustomNote = DirectCast(e.Row.DataBoundItem, CustomNote)

            If oCustomNote IsNot Nothing Then
                If MsgBox("Poistetaanko tekstiehdotus?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If oCustomNote.CustomNoteID <> 0 Then
                        Me.DataContext.CustomNotes.DeleteOnSubmit(oCustomNote)
                    End If
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub dgvCustomNotes_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCustomNotes.CellClick
        ' Reacts only to clicks on delete-button cells of real data rows; header clicks give index
        ' -1. The column type must match exactly.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not dgvCustomNotes.Rows(e.RowIndex).IsNewRow AndAlso
            dgvCustomNotes.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then

            Dim oCell = DirectCast(dgvCustomNotes.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)

            If oCell.Enabled Then

                Dim oCustomNote As CustomNote = Nothing
                If dgvCustomNotes.Rows(e.RowIndex).DataBoundItem IsNot Nothing Then
                    oCustomNote = DirectCast(dgvCustomNotes.Rows(e.RowIndex).DataBoundItem, CustomNote)
                End If

                If oCustomNote IsNot Nothing Then

                    If MsgBox("Poistetaanko tekstiehdotus?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        ' Ends any pending edit and clears the current cell before the row is
                        ' taken out of the grid and its bound list.
                        dgvCustomNotes.EndEdit()
                        dgvCustomNotes.CurrentCell = Nothing

                        If oCustomNote.CustomNoteID <> 0 Then
                            Me.DataContext.CustomNotes.DeleteOnSubmit(oCustomNote)
                        End If
                        Me.dgvCustomNotes.Rows.RemoveAt(e.RowIndex)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub dgvCustomNotes_RowValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCustomNotes.RowValidated
        Try
            Dim oCustomNote As CustomNote = DirectCast(dgvCustomNotes.Rows(e.RowIndex).DataBoundItem, CustomNote)

            ' New unsaved notes get the show flag that matches the target: invoice sets
            ' CustomNoteShowInInvoice and sales order sets CustomNoteShowInSalesOrder. Other
            ' targets set nothing, and any exception here is ignored.
            If oCustomNote IsNot Nothing AndAlso (oCustomNote.CustomNoteID = 0 And oCustomNote.Entitystate = eEntityState.Unknown) Then
                Select Case Me.CustomNoteTarget
                    Case DatabaseLib.CustomNote.eCustomNoteTarget.SalesInvoice
                        oCustomNote.CustomNoteShowInInvoice = True
                    Case DatabaseLib.CustomNote.eCustomNoteTarget.SalesOrder
                        oCustomNote.CustomNoteShowInSalesOrder = True
                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
