Imports Base
Imports Base.fGlobals
Imports DatabaseLib

Public Class fSearchInvoice
    Inherits Base.fBaseSearch

    ''' <summary>
    ''' Keeps the caller's key list so that Search can replace its keys and the calling form sees
    ''' the result.
    ''' </summary>
    Public Sub New(ByVal oDataContext As DatabaseDataContext, ByRef oKeyList As BaseLinqLib.cKeyList(Of Object))
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = oDataContext
        Me.ParentFormKeyList = oKeyList
    End Sub

    Public Overrides Sub Search()
        Dim WhereClause As String = ""

        Dim m As BaseLinqLib.cKeyList(Of Integer)
        ' Concat stays empty until a condition has been added, so no condition gets a leading AND.
        Dim Concat As String = ""

        If Me.txtInvoiceNumber.Text <> "" Then
            WhereClause &= Concat & fBaseSearch.ProcessWhereClause("InvoiceNumber", Me.txtInvoiceNumber.Text, False)
            Concat = " AND "
        End If

        ' The number may match the invoice, delivery or order customer; the parentheses keep the
        ' ORs inside the AND, as in "<invoice> AND (<a> OR <b> OR <c>)".
        If Me.txtCustomerNumber.Text <> "" Then
            WhereClause &= Concat & "("
            WhereClause &= fBaseSearch.ProcessWhereClause("InvoiceCustomerNumber", Me.txtCustomerNumber.Text, False)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("DeliveryCustomerNumber", Me.txtCustomerNumber.Text, False)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("OrderCustomerNumber", Me.txtCustomerNumber.Text, False) & ")"
            Concat = " AND "
        End If

        ' The name text is tested against both name columns of all three customer roles and passes
        ' True, where the number fields pass False.
        If Me.txtCustomerName.Text <> "" Then
            WhereClause &= Concat & "("
            WhereClause &= fBaseSearch.ProcessWhereClause("InvoiceCustomerName1", Me.txtCustomerName.Text, True)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("DeliveryCustomerName1", Me.txtCustomerName.Text, True)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("OrderCustomerName1", Me.txtCustomerName.Text, True)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("InvoiceCustomerName2", Me.txtCustomerName.Text, True)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("DeliveryCustomerName2", Me.txtCustomerName.Text, True)
            WhereClause &= " OR " & fBaseSearch.ProcessWhereClause("OrderCustomerName2", Me.txtCustomerName.Text, True) & ")"
        End If

        m = Invoice.SearchForInvoices(Me.DataContext, WhereClause, "InvoiceNumber")
        ' When nothing is found the dialog result is left unset, so the form stays open.
        If m Is Nothing OrElse m.PrimaryKeys.Count <= 0 Then
            MsgBox("Tietueita ei löytynyt")
        Else
            ' The found keys replace the parent's keys as a new list; setting DialogResult to OK
            ' then closes the modal dialog.
            Me.ParentFormKeyList.PrimaryKeys = m.PrimaryKeys.Select(Function(o) o).ToList
            Me.ParentFormKeyList.LastIndex()

            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
