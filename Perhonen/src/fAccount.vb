' Edits the account list in a dialog. All accounts are loaded from one data context into a
' sortable list bound to the grid. The user can add an account by number, with duplicates
' rejected, or delete rows through a delete-button column. btnOK submits the context's pending
' changes and refreshes cached account suggestions, and closing the dialog always calls
' OnChildFormUpdated.
Imports ControlLib
Imports DatabaseLib
Imports CommonLib

Public Class fAccount
    ''' <summary>
    ''' Created in the constructor and shared by loading, inserts and submits, so it holds every
    ''' pending change this dialog writes.
    ''' </summary>
    Public Property DataContext As DatabaseDataContext
    Public Property Accounts As SortableBindingList(Of ACCOUNT)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = Global.DatabaseLib.DatabaseDataContext.GetDatacontext("")
    End Sub


    Private Sub fInvoicePayments_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every close, but pending changes are submitted here only when the dialog
        ' was accepted, as in btnOK_Click. A failure is shown, and the form still closes.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Try
                DataContext.SubmitChanges()
            Catch ex As Exception
                MsgBox("Virhe muutosten tallentamisessa: " & ex.Message)
            End Try
        End If
        Try
            ' Called after every close, including Cancel or a failed submit.
            OnChildFormUpdated()
        Catch ex As Exception
            MsgBox("Virhe tietojen päivittämisessä:" & ex.Message)

        End Try


    End Sub

    Private Sub fPayments_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The grid is configured and given its delete column before binding, so the column is
        ' present when rows appear.
        DatagridViewController.SetAccountsDatagridView(Me.grdAccounts)
        DatagridViewController.AddDeleteButtonColumn(Me.grdAccounts, True, False)
        BindGrid()
    End Sub

    Private Sub BindGrid()
        Me.Accounts = New SortableBindingList(Of ACCOUNT)(DataContext.Accounts.GetNewBindingList)
        Me.grdAccounts.DataSource = Me.Accounts
    End Sub


    Private Sub grdAccounts_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdAccounts.CellClick

        ' A RowIndex of -1 is the header, and the new row has no bound item to remove.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso Not grdAccounts.Rows(e.RowIndex).IsNewRow Then
            ' Compares exact types, so only a DataGridViewDeleteButtonColumn matches and
            ' subclasses do not.
            If grdAccounts.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then

                Dim oCell As DataGridViewDeleteButtonCell = grdAccounts.Rows(e.RowIndex).Cells(e.ColumnIndex)

                If oCell.Enabled Then
                    If MessageBox.Show("Poistetaanko tili?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                        ' Removes the row from the bound list and from the grid; the database is
                        ' only written on submit.
                        Me.Accounts.Remove(grdAccounts.Rows(e.RowIndex).DataBoundItem)
                    End If
                End If
            End If

        End If

    End Sub


    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' If SubmitChanges throws, DialogResult stays unset and the dialog remains open for
            ' another try.
            DataContext.SubmitChanges()
            ACCOUNT.CacheAccountSuggestions()
            ' Setting DialogResult closes the form, and FormClosing then calls SubmitChanges
            ' again.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnAddNewAccount_Click(sender As Object, e As EventArgs) Handles btnAddNewAccount.Click
        Dim sNewAccount As String = InputBox("Anna uuden tilin numero", "Uusi tili")
        ' InputBox returns an empty string on Cancel, so nothing is added.
        If sNewAccount <> "" Then
            Dim oAccountInsert As New ACCOUNT
            oAccountInsert.AccountNumber = sNewAccount
            ' Exact string match against the loaded list, so entering "1234" when "1234" exists is
            ' rejected, while " 1234" counts as new.
            If (Aggregate oExistingAccount In Me.Accounts Where oExistingAccount.AccountNumber = sNewAccount Into Count) = 0 Then
                ' Added both to the bound list, so the grid shows it, and to the context, so it is
                ' inserted on submit.
                Accounts.Add(oAccountInsert)
                DataContext.Accounts.InsertOnSubmit(oAccountInsert)

            Else
                MsgBox("Tili numerolla: " & sNewAccount & " on jo olemassa!")
            End If

        End If
    End Sub
End Class
