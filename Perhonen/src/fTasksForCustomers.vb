' Lets the user copy one existing task to many customers. The source task's subject, description,
' notes and date are shown read-only, while a grid bound to a shared customer list collects the
' targets. Customers are added through customer and member chooser dialogs that receive that same
' list instance, and are removed by the Delete key, a delete-button column or a clear-all button.
' Creating the tasks duplicates the source task for every listed customer, submits them in one
' batch and empties the list on success.
Imports CollectionWindowsLib
Imports CommonLib
Imports ControlLib
Imports DatabaseLib
Imports TranslationLib
Public Class fTasksForCustomers

    Inherits Base.fBaseForm

    Private m_oDataContext As DatabaseDataContext
    Public Property DataContext As DatabaseDataContext
        Get
            If m_oDataContext Is Nothing Then
                Return Nothing
            End If
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Private m_lstCustomers As New SortableBindingList(Of Customer)
    ''' <summary>
    ''' Setting the source to Nothing before rebinding forces the grid to rebuild its rows from the
    ''' new list; the same unbind/rebind pair is used after every list change in this form.
    ''' </summary>
    Public Property Customers As SortableBindingList(Of Customer)
        Get
            Return m_lstCustomers
        End Get
        Set(value As SortableBindingList(Of Customer))
            m_lstCustomers = value
            grdCustomers.DataSource = Nothing
            grdCustomers.DataSource = m_lstCustomers
        End Set
    End Property

    Private m_oTask As DatabaseLib.Task = Nothing
    Public Property SourceTask As DatabaseLib.Task
        Get
            Return m_oTask
        End Get
        Set(value As DatabaseLib.Task)
            m_oTask = value
        End Set
    End Property

    ''' <summary>
    ''' Both values are only stored here; Load reads SourceTask, so a Nothing task makes the form
    ''' close as soon as it loads.
    ''' </summary>
    Public Sub New(ByRef oSourceTask As DatabaseLib.Task, ByRef oDataContext As DatabaseDataContext)

        ' Tämä kutsu on Windows-lomakesuunnittelijan vaatima.
        InitializeComponent()

        DataContext = oDataContext
        SourceTask = oSourceTask
    End Sub

    Private Sub tsbAddCustomer_Click(sender As Object, e As EventArgs)
        Dim oChooseCustomerForm As New fChooseCustomer(Customers, DataContext, Me)

        oChooseCustomerForm.Choose("INVOICECUSTOMER", "")
    End Sub

    Private Sub fTasksForCustomers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Columns are configured and the delete-button column is added before binding, so the grid
        ' shows only the designer-defined columns plus that button.
        grdCustomers.AutoGenerateColumns = False
        DatagridViewController.AddDeleteButtonColumn(grdCustomers, True, False)
        grdCustomers.DataSource = Customers

        If SourceTask Is Nothing Then
            Me.Close()
            Exit Sub
        End If

        txtTaskSubject.Text = SourceTask.TaskSubject
        txtTaskDescription.Text = SourceTask.TaskDescription
        txtTaskNotes.Text = SourceTask.TaskNotes
        lblPvm.Text = SourceTask.TaskDate.ToString("dd.MM.yyyy")
    End Sub

    ''' <summary>
    ''' The list is cleared in place rather than replaced, so the choosers that were handed this
    ''' same list keep pointing at the current contents.
    ''' </summary>
    Public Sub ResetCustomers()
        Customers.Clear()
        grdCustomers.DataSource = Nothing
        grdCustomers.DataSource = Customers
    End Sub

    Private Sub grdCustomers_KeyDown(sender As Object, e As KeyEventArgs) Handles grdCustomers.KeyDown
        If e.KeyCode = Keys.Delete Then
            RemoveCustomer()
        End If
    End Sub

    Private Sub RemoveCustomer()
        ' Acts only on the current row, and only when it is bound to a Customer that is still in
        ' the list; the user must confirm before anything is removed.
        If Not grdCustomers.CurrentRow Is Nothing AndAlso Not grdCustomers.CurrentRow.DataBoundItem Is Nothing AndAlso TypeOf grdCustomers.CurrentRow.DataBoundItem Is Customer Then
            Dim oCustomer As Customer = grdCustomers.CurrentRow.DataBoundItem

            If Customers.Contains(oCustomer) Then
                If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    grdCustomers.DataSource = Nothing
                    Customers.Remove(oCustomer)
                    grdCustomers.DataSource = Customers
                End If
            End If


        End If
    End Sub

    Private Sub tsbutClearCustomers_Click(sender As Object, e As EventArgs) Handles tsbutClearCustomers.Click
        If MsgBox("Poistetaanko kaikki valinnat?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ResetCustomers()
        End If
    End Sub

    Private Sub grdCustomers_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdCustomers.CellClick
        ' Index -1 means a header cell. The new-row placeholder has no customer behind it, so it
        ' is skipped as well.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            If Not grdCustomers.Rows(e.RowIndex).IsNewRow Then
                ' This is an exact type comparison, so a column of a derived type would not count
                ' as a delete column.
                If grdCustomers.Columns(e.ColumnIndex).GetType.Equals(GetType(DataGridViewDeleteButtonColumn)) Then
                    Dim oSender As DataGridViewDeleteButtonCell = grdCustomers.Rows(e.RowIndex).Cells(e.ColumnIndex)

                    If oSender.Enabled Then
                        If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim oCustomer As Customer = grdCustomers.Rows(e.RowIndex).DataBoundItem
                            If Customers.Contains(oCustomer) Then
                                grdCustomers.DataSource = Nothing
                                Customers.Remove(oCustomer)
                                grdCustomers.DataSource = Customers
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnCreateTasks_Click(sender As Object, e As EventArgs) Handles btnCreateTasks.Click
        FixToolstripFocus()

        Try
            Dim bSourceCustomerRemovedFromList As Boolean = False
            ' The source task's own customer is dropped from the targets so the task is not
            ' duplicated onto itself. Any error here is ignored, and the customer stays out of the
            ' list afterwards.
            Try
                If Customers.Contains(SourceTask.Customer) Then
                    Customers.Remove(SourceTask.Customer)
                    bSourceCustomerRemovedFromList = True
                End If
            Catch ex As Exception

            End Try

            Dim lstTasks As List(Of DatabaseLib.Task) = DatabaseLib.Task.DuplicateForCustomers(SourceTask, Customers.ToList, DataContext)

            If lstTasks.Count > 0 Then
                DataContext.Tasks.InsertAllOnSubmit(lstTasks)
                ' If the submit fails, the pending inserts are withdrawn from the context so a
                ' later SubmitChanges will not retry them. The rethrow then reaches the outer
                ' handler, which shows the error text.
                Try
                    DataContext.SubmitChanges()
                Catch
                    DataContext.Tasks.DeleteAllOnSubmit(lstTasks)
                    Throw
                End Try
                MsgBox("Tallennettu " & lstTasks.Count & " tehtävää onnistuneesti")
                ResetCustomers()
            Else
                Dim sAdditionalInfo As String = ""

                ' The extra note is added only when the source customer was taken out and other
                ' customers are still listed, yet no tasks came back.
                If bSourceCustomerRemovedFromList And Customers.Count > 0 Then
                    sAdditionalInfo = "(Alunperäisen tehtävän asiakas jätetty huomiotta)"
                End If

                MsgBox("Valitse asiakkaat, joille tehtävä kopioidaan" & sAdditionalInfo)
            End If
        Catch ex As Exception
            MsgBox("Virhe tehtävien luonnissa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnInsertCustomer_Click(sender As Object, e As EventArgs) Handles btnInsertCustomer.Click
        ' Finishing the edit and clearing the current cell commits grid input before the chooser
        ' adds to the shared list.
        grdCustomers.EndEdit()
        grdCustomers.CurrentCell = Nothing
        Dim oChooseCustomerForm As New fChooseCustomer(Customers, DataContext, Me)

        oChooseCustomerForm.Choose("INVOICECUSTOMER", "")
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles txbutInsertMember.Click
        grdCustomers.EndEdit()
        grdCustomers.CurrentCell = Nothing
        Dim oChooseMembersForm As New fChooseMembers(DataContext)

        ' The member chooser works on this form's list through this property; the dialog is modal
        ' and is disposed once it closes.
        oChooseMembersForm.ParentFormCustomers = Customers

        oChooseMembersForm.ShowDialog()
        oChooseMembersForm.Dispose()
    End Sub
End Class
