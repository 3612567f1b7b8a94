Imports DatabaseLib

''' <summary>
''' Shared helpers that open the task forms. A Nothing task or customer gets a message instead of
''' a form.
''' </summary>
Public Class TaskController

    Public Shared Sub ShowTaskForm(ByVal oTask As DatabaseLib.Task)
        If oTask IsNot Nothing Then
            Dim oTaskForm As New fCustomerTask(oTask)
            oTaskForm.Show()
        Else
            MsgBox("Valitse ensin tehtävä.")
        End If
    End Sub

    ''' <summary>
    ''' Saves a copy of the task (Task.Duplicate: same persons and properties, new state) through the
    ''' caller's context, which also saves that context's other pending changes, and opens it.
    ''' </summary>
    Public Shared Function CopyTaskToNewTask(ByVal oTask As DatabaseLib.Task, ByVal oDataContext As DatabaseDataContext) As DatabaseLib.Task
        If oTask Is Nothing Then
            MsgBox("Valitse ensin tehtävä.")
            Return Nothing
        End If
        Dim oNewTask As DatabaseLib.Task = DatabaseLib.Task.Duplicate(oTask, oDataContext)
        oDataContext.Tasks.InsertOnSubmit(oNewTask)
        oDataContext.SubmitChanges()
        ShowTaskForm(oNewTask)
        Return oNewTask
    End Function

    ''' <summary>
    ''' Opens fTasksForCustomers, where the customers are chosen and the copies are made.
    ''' </summary>
    Public Shared Sub CopyTaskToCustomers(ByVal oTask As DatabaseLib.Task, ByVal oDataContext As DatabaseDataContext)
        If oTask IsNot Nothing Then
            Dim oForm As New fTasksForCustomers(oTask, oDataContext)
            oForm.Show()
        Else
            MsgBox("Valitse ensin tehtävä.")
        End If
    End Sub

    ''' <summary>
    ''' Opens the task list searched for the customer's tasks, whoever works on them.
    ''' </summary>
    Public Shared Sub ShowTaskListsForm(ByVal oCustomer As Customer)
        If oCustomer IsNot Nothing Then
            Dim oTaskList As New fTaskList(oCustomer)
            oTaskList.Show()
            ' The list starts filtered by the user's own tasks; "(ei suodatusta)" is the first person.
            oTaskList.cmbPersons.SelectedIndex = 0
            oTaskList.SetSearchedCustomer(oCustomer)
            oTaskList.SearchTasks(oCustomer)
        Else
            MsgBox("Hae ensin asiakas. Asiakkaan tehtäviä ei voi näyttää.")
        End If
    End Sub

    Public Shared Sub AddNewTaskToCustomer(ByVal oCustomer As Customer)
        If oCustomer IsNot Nothing Then
            Dim oTaskForm As New fCustomerTask(oCustomer.CustomerNumber)
            oTaskForm.Show()
        Else
            MsgBox("Hae ensin asiakas. Tehtävää ei voi lisätä.")
        End If
    End Sub

End Class
