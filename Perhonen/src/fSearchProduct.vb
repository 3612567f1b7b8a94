Imports Base
Imports Base.fGlobals
Imports DatabaseLib

Public Class fSearchProduct
    Inherits Base.fBaseSearch
    ''' <summary>
    ''' As with invoices, the caller's key list is what receives the keys of the products found.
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

        Dim m As BaseLinqLib.cKeyList(Of String)
        Dim Concat As String = ""

        ' Unlike the invoice number, the product code passes True to ProcessWhereClause, as the
        ' name and info fields also do.
        If Me.txtProductCode.Text <> "" Then
            WhereClause &= Concat & fBaseSearch.ProcessWhereClause("ProductCode", Me.txtProductCode.Text, True)
            Concat = " AND "
        End If

        ' Each further condition is joined with " AND ", so every filled field must match, as in
        ' "<code> AND (<name>)".
        If Me.txtProductName.Text <> "" Then
            WhereClause &= Concat & "("
            WhereClause &= fBaseSearch.ProcessWhereClause("ProductName", Me.txtProductName.Text, True)
            WhereClause &= ")"
            Concat = " AND "
        End If

        If Me.txtProductInfo.Text <> "" Then
            WhereClause &= Concat & "("
            WhereClause &= fBaseSearch.ProcessWhereClause("ProductInfo", Me.txtProductInfo.Text, True)
            WhereClause &= ")"
            Concat = " AND "
        End If

        ' When no product matches, a message is shown and the dialog result stays unset, so the
        ' dialog remains open.
        m = Product.SearchForProducts(Me.DataContext, WhereClause, "ProductCode")
        If m Is Nothing OrElse m.PrimaryKeys.Count <= 0 Then
            MsgBox("Tietueita ei löytynyt")
        Else
            ' Replaces the parent's keys with a new list of the found keys, and then OK closes the
            ' modal dialog.
            Me.ParentFormKeyList.PrimaryKeys = m.PrimaryKeys.Select(Function(o) o).ToList
            Me.ParentFormKeyList.LastIndex()

            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub fSearchInvoice_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter runs the same search as the OK button and Escape closes like Cancel; Nothing is
        ' passed because neither handler uses its arguments.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                btnOK_Click(Nothing, Nothing)
            Case System.Windows.Forms.Keys.Escape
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
