''' <summary>
''' Maintenance window for age groups. All edits go through this form's own data context and are
''' written only on Save.
''' </summary>
Public Class fMemberAgeGroups
    Inherits Base.fBaseForm

    Private m_oDataContext As DatabaseLib.DatabaseDataContext

    ' -------------------------------------------------------------------------
    ' PUBLIC PROPERTIES
    ' -------------------------------------------------------------------------
    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
        Get
            Return m_oDataContext
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    ' \Name      : New
    '
    ' \
    ' -----------------------------------------------------------------------------
    Public Sub New(ByRef oDataContext As DatabaseLib.DatabaseDataContext)
        InitializeComponent()

        ' We create here a total new dataContext object for this form and 
        ' all control on it.
        '
        DataContext = oDataContext.RecreateDatacontext(False)

    End Sub

    Private Sub fMemberAgeGroups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ControlLib.DatagridViewController.SetMemberAgeGroupsDatagridView(grdMemberAgeGroups)

        Try
            ' Any failure here is ignored, so the form still binds its data and opens without the
            ' delete button column.
            ControlLib.DatagridViewController.AddDeleteButtonColumn(grdMemberAgeGroups, False, False)
        Catch ex As Exception
            ' DONT CRY
        End Try

        ' Bind our 'MemberAgeGroups' table to datagrid using BindingList
        '
        grdMemberAgeGroups.DataSource = DataContext.MemberAgeGroups.GetNewBindingList

    End Sub

    ' -----------------------------------------------------------------------------
    ' \name       : btnSave_Click
    '
    ' \
    ' -----------------------------------------------------------------------------
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' Pending inserts, edits and queued deletions reach the database only here. Closing
        ' without saving does not send them.
        DataContext.SubmitChanges()

    End Sub

    ' -----------------------------------------------------------------------------
    ' \name       : btnClose_Click
    '
    ' \
    ' -----------------------------------------------------------------------------
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Close form
        '
        Me.Close()

    End Sub

    ' -----------------------------------------------------------------------------
    ' \Name      : grdMemberAgeGroups_UserDeletingRow
    '
    ' \
    ' -----------------------------------------------------------------------------
    Private Sub grdMemberAgeGroups_UserDeletingRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdMemberAgeGroups.UserDeletingRow

        Dim oMemberAgeGroups As DatabaseLib.MemberAgeGroup

        If Not e.Row.DataBoundItem Is Nothing Then

            oMemberAgeGroups = e.Row.DataBoundItem

            If Not oMemberAgeGroups Is Nothing Then

                ' Both sides of And are always evaluated. Group number 0 together with
                ' EntityStateNew marks the default group, which may not be deleted.
                If oMemberAgeGroups.MemberAgeGroupNumber = 0 And oMemberAgeGroups.Entitystate = BaseLinqLib.cBaseLinq.eEntityState.EntityStateNew Then
                    MsgBox("Tämä ikäluokka on oletusryhmä, sitä ei voi poistaa.")
                    ' Cancelling keeps the row in the grid, and nothing is queued for deletion.
                    e.Cancel = True

                Else
                    If MsgBox("Poistetaanko ikäluokka?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' The deletion is only queued. The row leaves the grid now, but the
                        ' database row goes only when Save is clicked.
                        DataContext.MemberAgeGroups.DeleteOnSubmit(oMemberAgeGroups)
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub grdMemberAgeGroups_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMemberAgeGroups.CellClick


        ' Header clicks give index -1 and are ignored.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then

            ' Do not try deleting the new row
            '
            If Not grdMemberAgeGroups.Rows(e.RowIndex).IsNewRow Then

                ' Click to our delete button
                '
                If grdMemberAgeGroups.Columns(e.ColumnIndex).GetType().Equals(GetType(ControlLib.DataGridViewDeleteButtonColumn)) Then

                    Dim oCell As ControlLib.DataGridViewDeleteButtonCell = _
                    CType(grdMemberAgeGroups.Rows(e.RowIndex).Cells(e.ColumnIndex), ControlLib.DataGridViewDeleteButtonCell)

                    ' If button is enabled then do our process
                    ' otherwise ignore click
                    '
                    If oCell.Enabled Then

                        ' Stays Nothing for rows without a bound item, so those clicks do nothing.
                        Dim oMemberAgeGroups As DatabaseLib.MemberAgeGroup = Nothing

                        If Not grdMemberAgeGroups.Rows(e.RowIndex).DataBoundItem Is Nothing Then
                            oMemberAgeGroups = DirectCast(grdMemberAgeGroups.Rows(e.RowIndex).DataBoundItem, DatabaseLib.MemberAgeGroup)
                        End If

                        If Not oMemberAgeGroups Is Nothing Then

                            ' This default group test must stay the same as the one in
                            ' grdMemberAgeGroups_UserDeletingRow, so that the button and the
                            ' Delete key allow the same deletions.
                            If oMemberAgeGroups.MemberAgeGroupNumber = 0 And oMemberAgeGroups.Entitystate = BaseLinqLib.cBaseLinq.eEntityState.EntityStateNew Then

                                MsgBox("Tämä ikäluokka on oletusryhmä, sitä ei voi poistaa")

                            Else

                                If MsgBox("Poistetaanko ikäluokka?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    ' First we end possible edit action on row so values are committed
                                    ' to datasource and datagrid value is not put there after our delete
                                    '
                                    grdMemberAgeGroups.EndEdit()

                                    ' Then set current Cell to nothing telling that we do not want to
                                    ' edit data in Datagrid
                                    '
                                    grdMemberAgeGroups.CurrentCell = Nothing

                                    ' mark edit object for deletion, if it is not new (not yet saved to datasource)
                                    '
                                    If oMemberAgeGroups.Entitystate <> BaseLinqLib.cBaseLinq.eEntityState.EntityStateNew Then
                                        ' Only entities whose Entitystate is not EntityStateNew are
                                        ' queued for deletion here. For EntityStateNew the row is
                                        ' only removed from the grid below.
                                        DataContext.MemberAgeGroups.DeleteOnSubmit(oMemberAgeGroups)
                                    End If

                                    ' Remove row from datagrid, edited value in datasource are 
                                    ' deleted now when commited to database 
                                    '
                                    grdMemberAgeGroups.Rows.RemoveAt(e.RowIndex)
                                End If

                            End If

                        End If

                    End If

                End If
            End If
        End If


    End Sub
End Class
