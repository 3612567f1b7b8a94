' A dialog that lists the time entry type reasons from the database in a sortable grid, lets the
' user delete rows with a confirmation, and saves or discards the changes. The Load handler sets
' up the grid columns and then binds the list built from the data context. Saving submits
' everything the data context is tracking.
Option Strict On
Option Explicit On
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Imports System.Data.Linq.SqlClient
Imports System.Data.Linq


Public Class fTimeEntryTypeReasons

    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Private m_lstTimeEntryTypeReasons As SortableBindingList(Of TimeEntryTypeReason)

    Public Sub New()

        InitializeComponent()

        ' The grid is bound to entities from whichever context is set when Load runs, so replacing
        ' DataContext after that would leave the grid and SubmitChanges on different contexts.
        Me.DataContext = DatabaseDataContext.GetDatacontext("")

    End Sub

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property TimeEntryTypeReasons() As SortableBindingList(Of TimeEntryTypeReason)
        Get
            Return m_lstTimeEntryTypeReasons
        End Get
        Set(ByVal value As SortableBindingList(Of TimeEntryTypeReason))
            m_lstTimeEntryTypeReasons = value
        End Set
    End Property

    Private Sub BindGrid()
        ' The table's binding list is wrapped in SortableBindingList so the grid can sort it. The
        ' property holds this same list so that the delete handler removes items from the list the
        ' grid shows.
        Me.TimeEntryTypeReasons = New SortableBindingList(Of TimeEntryTypeReason)(Me.DataContext.TimeEntryTypeReasons.GetNewBindingList)
        Me.grdTimeEntryTypeReasons.DataSource = Me.TimeEntryTypeReasons
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    End Sub

    Private Sub fTags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Column setup and the delete button column are added before binding.
        ControlLib.DatagridViewController.SetTimeEntryTypeReasonsDatagridView(Me.grdTimeEntryTypeReasons, False)
        ControlLib.DatagridViewController.AddDeleteButtonColumn(Me.grdTimeEntryTypeReasons, True, False)
        Me.BindGrid()


    End Sub

    Private Sub grdTimeEntryTypeReasons_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTimeEntryTypeReasons.CellClick
        ' An index of -1 means a header cell was clicked, so nothing is done.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            ' The placeholder new row has no bound item to remove.
            If Not Me.grdTimeEntryTypeReasons.Rows(e.RowIndex).IsNewRow Then


                If Me.grdTimeEntryTypeReasons.Columns(e.ColumnIndex).GetType.Equals(GetType(ControlLib.DataGridViewDeleteButtonColumn)) Then
                    Dim cell As DataGridViewDeleteButtonCell = CType(Me.grdTimeEntryTypeReasons.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDeleteButtonCell)

                    ' Disabled delete cells ignore clicks, and rows are removed only after the
                    ' user confirms with OK.
                    If cell.Enabled Then
                        If MessageBox.Show("Poistetaanko tunniste?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                            Me.TimeEntryTypeReasons.Remove(CType(Me.grdTimeEntryTypeReasons.Rows(e.RowIndex).DataBoundItem, TimeEntryTypeReason))

                        End If
                    End If
                End If


            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' If the save succeeds, setting DialogResult closes the modal dialog. If it fails, the
            ' message is shown and the dialog stays open with its changes still pending.
            Me.DataContext.SubmitChanges()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Unsaved changes remain in the data context and are not submitted.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
