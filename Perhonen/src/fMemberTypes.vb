' Edits member types in a grid bound to MemberType records loaded from a data context that belongs
' to this form. Edits and deletions stay pending in that context until the save button submits
' them, and closing the form does not submit. Rows can be deleted either with the Delete key
' (UserDeletingRow) or with the delete-button column (CellClick). Both paths use the same guard
' and confirmation, and both queue the entity with DeleteOnSubmit.
Imports BaseLinqLib
Imports ControlLib
Imports DatabaseLib


Public Class fMemberTypes
    Inherits Base.fBaseForm

    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Sub New(ByRef oDataContext As DatabaseLib.DatabaseDataContext)
        InitializeComponent()
        ' The form keeps the context returned by RecreateDatacontext rather than the one passed
        ' in, so changes made here are submitted only through this form's own context.
        DataContext = oDataContext.RecreateDatacontext(False)

    End Sub

    Private Sub fMemberTypes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        DatagridViewController.SetMemberTypesDatagridView(grdMemberTypes)
        ' If adding the delete-button column fails, the exception is swallowed, so the grid still
        ' loads, just without that column.
        Try
            ControlLib.DatagridViewController.AddDeleteButtonColumn(grdMemberTypes)
        Catch ex As Exception

        End Try


        grdMemberTypes.DataSource = MemberType.GetAllRecords(DataContext)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Persists every pending change in this form's context, including deletions queued by
        ' either delete path.
        DataContext.SubmitChanges()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closes without submitting, so any unsaved edits are left in the discarded context.
        Close()
    End Sub

    ''' <summary>
    ''' Fires for Delete-key removal. Setting e.Cancel keeps the row in the grid; otherwise the grid
    ''' removes it and the entity is only queued for deletion until save.
    ''' </summary>
    Private Sub grdMemberTypes_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdMemberTypes.UserDeletingRow
        If e.Row.DataBoundItem IsNot Nothing Then
            Dim oLeagueType As MemberType = CType(e.Row.DataBoundItem, MemberType)
            If oLeagueType IsNot Nothing Then
                ' The row is blocked only when both conditions hold, for example MemberTypeNumber
                ' 0 on an entity still in the Added state.
                If oLeagueType.MemberTypeNumber = 0 And oLeagueType.Entitystate = cBaseLinq.eEntityState.Added Then
                    MsgBox("Tämä ikäryhmä on oletusryhmä; sitä ei voi poistaa")
                    e.Cancel = True
                Else
                    If MsgBox("Poistetaanko ikäryhmä?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        DataContext.MemberTypes.DeleteOnSubmit(oLeagueType)
                    Else
                        e.Cancel = True
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Header clicks report index -1, so they are filtered out here.
    ''' </summary>
    Private Sub grdMemberTypes_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMemberTypes.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            With grdMemberTypes
                If Not .Rows(e.RowIndex).IsNewRow Then
                    ' This is an exact type comparison, so only a DataGridViewDeleteButtonColumn
                    ' itself matches, not a subclass.
                    If .Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
                        Dim oButtonCell As DataGridViewDeleteButtonCell = .Rows(e.RowIndex).Cells(e.ColumnIndex)
                        If oButtonCell.Enabled Then
                            Dim oLeagueType As MemberType = Nothing
                            If .Rows(e.RowIndex).DataBoundItem IsNot Nothing Then
                                oLeagueType = .Rows(e.RowIndex).DataBoundItem
                            End If
                            If oLeagueType IsNot Nothing Then
                                If oLeagueType.MemberTypeNumber = 0 And oLeagueType.Entitystate = cBaseLinq.eEntityState.Added Then
                                    MsgBox("Tämä jäsentyyppi on oletustyyppi; sitä ei voi poistaa")
                                Else
                                    If MsgBox("Poistetaanko ikäryhmä?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        ' The pending edit is committed and the current cell
                                        ' cleared before the row is removed, so the removal does
                                        ' not happen on a row still being edited.
                                        .EndEdit()
                                        .CurrentCell = Nothing
                                        ' An exception from DeleteOnSubmit is ignored, and the
                                        ' grid row is still removed below.
                                        Try
                                            If .Rows(e.RowIndex).DataBoundItem IsNot Nothing Then
                                                DataContext.MemberTypes.DeleteOnSubmit(oLeagueType)
                                            End If
                                        Catch ex As Exception

                                        End Try

                                        ' The grid removal is done by hand because a cell click,
                                        ' unlike the Delete key, does not remove the row.
                                        .Rows.RemoveAt(e.RowIndex)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End With
        End If
    End Sub
End Class
