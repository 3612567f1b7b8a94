' Dialog that builds a Dynamic LINQ where-string from three text boxes and asks
' SalesOrder.SearchForSalesOrders for matching sales order keys. Matching keys go back through the
' key list shared with the opening form, and the dialog ends with DialogResult OK. With no match,
' a message is shown and the dialog stays open.
Imports Base.fBaseSearch
Imports System.Linq.Dynamic
Imports DatabaseLib
Public Class fSearchSalesOrder
    Inherits Base.fBaseSearch
    Sub New(oDataContext As DatabaseLib.DatabaseDataContext, ByRef oKeyList As BaseLinqLib.cKeyList(Of Object))
        InitializeComponent()
        Me.DataContext = oDataContext
        ' Search replaces this shared list's PrimaryKeys, which is how the caller receives the
        ' results.
        Me.ParentFormKeyList = oKeyList
    End Sub

    Public Overrides Sub Search()
        Dim oKeys As BaseLinqLib.cKeyList(Of Integer)
        Dim sWhere = ""
        ' Stays empty until a first condition is added, so a later condition gets a leading AND
        ' and the first never does.
        Dim sWherePadding = ""

        If txtInvoiceNumber.Text <> "" Then
            sWhere = sWherePadding & ProcessWhereClause("SalesOrderNumber", txtInvoiceNumber.Text, False)
            sWherePadding = " AND "
        End If

        If txtCustomerNumber.Text <> "" Then
            ' The number matches if it is in any of the invoice, delivery or order fields. The
            ' parentheses keep these ORs apart from neighbouring ANDs.
            sWhere &= sWherePadding & "("
            sWhere &= ProcessWhereClause("InvoiceCustomerNumber", txtCustomerNumber.Text, False) & " OR "
            sWhere &= ProcessWhereClause("DeliveryCustomerNumber", txtCustomerNumber.Text, False) & " OR "
            sWhere &= ProcessWhereClause("OrderCustomerNumber", txtCustomerNumber.Text, False)
            sWhere &= ")"
            sWherePadding = " AND "
        End If

        If txtCustomerName.Text <> "" Then
            sWhere &= sWherePadding & "("
            sWhere &= ProcessWhereClause("InvoiceCustomerName1", txtCustomerName.Text, True) & " OR "
            sWhere &= ProcessWhereClause("DeliveryCustomerName1", txtCustomerName.Text, True) & " OR "
            sWhere &= ProcessWhereClause("OrderCustomerName1", txtCustomerName.Text, True) & " OR "
            sWhere &= ProcessWhereClause("InvoiceCustomerName2", txtCustomerName.Text, True) & " OR "
            sWhere &= ProcessWhereClause("DeliveryCustomerName2", txtCustomerName.Text, True) & " OR "
            sWhere &= ProcessWhereClause("OrderCustomerName2", txtCustomerName.Text, True)
            sWhere &= ")"

        End If

        ' With every box empty, sWhere is passed as an empty string. Keys are requested ordered by
        ' SalesOrderNumber.
        oKeys = DatabaseLib.SalesOrder.SearchForSalesOrders(Me.DataContext, sWhere, "SalesOrderNumber")
        If oKeys IsNot Nothing AndAlso oKeys.PrimaryKeys.Count > 0 Then
            'Set primary keys to parent load form.
            Me.ParentFormKeyList.PrimaryKeys = (From o In oKeys.PrimaryKeys Select o).ToList
            Me.ParentFormKeyList.LastIndex()
            'Close the form.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Tietueita ei löytynyt")
        End If

    End Sub

    Private Sub fSearchSalesOrder_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter and Escape reuse the button handlers, so keys and clicks behave the same.
                btnOK_Click(Nothing, Nothing)
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Search()
    End Sub


End Class
