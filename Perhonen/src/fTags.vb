' A form that lists tags from a database context in a grid, lets the user delete them, and saves
' the changes. On load, the grid is configured, a delete-button column is added, and the grid is
' bound to a sortable list built from the context's Tags. Deleting a row removes its Tag from that
' list. Clicking OK calls SubmitChanges on the same context, and Cancel closes the form without
' calling it.
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Public Class fTags
  Inherits Base.fBaseForm

  Private m_oDataContext As DatabaseDataContext
  Private m_lstTags As SortableBindingList(Of Tag)

  Public Property DataContext As DatabaseDataContext
    Get
      Return m_oDataContext
    End Get
    Set(value As DatabaseDataContext)
      m_oDataContext = value
    End Set
  End Property

  Public Property Tags As SortableBindingList(Of Tag)
    Get
      Return m_lstTags
    End Get
    Set(value As SortableBindingList(Of Tag))
      m_lstTags = value
    End Set
  End Property

  Public Sub New()

    InitializeComponent()
    ' The context is created in the constructor, so it exists before Load binds the grid.
    Me.DataContext = DatabaseDataContext.GetDatacontext("")

  End Sub

  Private Sub BindGrid()

    Me.Tags = New CommonLib.SortableBindingList(Of Tag)(Me.DataContext.Tags.GetNewBindingList)
    grdTags.DataSource = Me.Tags

  End Sub

  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click


  End Sub

  Private Sub fTags_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    ' Columns are set up before BindGrid attaches the data source.
    Call DatagridViewController.SetTagsDatagridView(Me.grdTags)
    Call DatagridViewController.AddDeleteButtonColumn(Me.grdTags)
    Call Me.BindGrid()

  End Sub

  Private Sub grdTags_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdTags.CellClick

    ' An index of -1 means a header was clicked. The new-row placeholder has no bound Tag.
    ' GetType.Equals matches only the exact delete-button column type.
    If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso _
         Not Me.grdTags.Rows(e.RowIndex).IsNewRow AndAlso _
         Me.grdTags.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then

      Dim oDeleteCell As DataGridViewDeleteButtonCell = Me.grdTags.Rows(e.RowIndex).Cells(e.ColumnIndex)
      ' Clicks on disabled delete cells are ignored.
      If oDeleteCell.Enabled Then

        'Poisto
        If MessageBox.Show("Poistetaanko tunniste?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

          ' Only the bound list changes here; nothing is saved until SubmitChanges.
          Me.Tags.Remove(DirectCast(Me.grdTags.Rows(e.RowIndex).DataBoundItem, Tag))

        End If

      End If

    End If

  End Sub

  ''' <summary>
  ''' This also handles btnOK.Click. If saving fails, DialogResult stays unset and the form stays
  ''' open.
  ''' </summary>
  Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnOK.Click

    Try
      Me.DataContext.SubmitChanges()
      Me.DialogResult = DialogResult.OK
    Catch ex As Exception
      MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
    End Try


  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

    Me.DialogResult = DialogResult.Cancel

  End Sub
End Class
