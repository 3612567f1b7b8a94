' Opens the forms that show one customer's details, links, calendar entries, tasks and pictures,
' with every entry point a Shared method that first checks the customer for Nothing and otherwise
' shows a message. The customer form and the task lists go through other code, while the link,
' calendar and picture forms receive the customer directly. The link and picture forms also
' receive the caller's data context. Only the first three methods catch exceptions and show their
' message; the other two let them reach the caller.
Imports Perhonen.Enumerations
Imports PerhonenLib.Perhonen
Imports DatabaseLib
Imports ControlLib
Imports CommonLib
Imports System.Linq.Expressions
Imports BaseLinqLib

Public Class CustomerController


    Public Shared Sub ShowCustomerForm(oCustomer As Customer)
        Try
            If oCustomer IsNot Nothing Then
                Dim oCustomerAddForm = New fCustomer

                oCustomerAddForm.Show()
                ' Runs after Show, which raises the form's Load, so the key list is positioned on
                ' the customer number only once the form has loaded.
                oCustomerAddForm.Keylist.ScrollToValue(oCustomer.CustomerNumber)
            Else
                MsgBox("Hae ensin asiakas. Asiakkaan tietoja ei voi näyttää.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub


    Public Shared Sub ShowCustomerLinkForm(oCustomer As Customer, oDatacontext As DatabaseDataContext)
        Try
            If oCustomer IsNot Nothing Then
                ' The caller's data context is handed on, so the link form works on the same
                ' context as the caller.
                Dim oLinkForm As New fCustomerLink(oCustomer, oDatacontext)
                oLinkForm.Show()

            Else
                MsgBox("Hae ensin asiakas. Linkkejä ei voi näyttää.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    Public Shared Sub ShowCustomerCalendarForm(oCustomer As Customer)
        Try
            If oCustomer IsNot Nothing Then
                Dim oCalendarForm As New fCustomerCalendar(oCustomer)
                oCalendarForm.Show()


            Else
                MsgBox("Hae ensin asiakas. Asiakkaan kalenterimerkintöjä ei voi näyttää.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try


    End Sub

    Public Shared Sub ShowCustomerTasksForm(oCustomer As Customer)
        ' No Try here, so an exception from TaskController reaches the caller.
        If Not oCustomer Is Nothing Then
            TaskController.ShowTaskListsForm(oCustomer)
        Else
            MsgBox("Hae ensin asiakas. Asiakkaan tehtäviä ei voi näyttää.")
        End If
    End Sub

    Public Shared Sub ShowCustomerPicturesForm(oCustomer As Customer, oDatabaseDataContext As DatabaseDataContext)
        If oCustomer IsNot Nothing Then
            Dim oForm As New fCustomerPicture(oCustomer, oDatabaseDataContext)
            ' ShowDialog blocks until the form closes, and a form shown modally is not disposed on
            ' close, hence the explicit Dispose.
            oForm.ShowDialog()
            oForm.Dispose()
        Else
            MsgBox("Hae ensin asiakas. Asiakkaan tehtäviä ei voi näyttää.")
        End If
    End Sub

End Class
