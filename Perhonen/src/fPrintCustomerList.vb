''' <summary>
''' Form for a customer list report that fills its sort choices on load, and picks the order-by
''' field and sort direction from the combo box and the toggle button. Each of the four output
''' overrides writes a fixed customer type selection formula and then calls the matching base
''' handler. The sort fields are set before any output click, so the base handler sees all three
''' values.
''' </summary>
Public Class fPrintCustomerList
    Inherits BaseCrystal.fBasePrintForm

    Protected Friend Sub New(ByRef oDataContext As System.Data.Linq.DataContext)
        ' This call is required by the designer.
        InitializeComponent()

        DataContext = oDataContext
    End Sub

    Private Sub fPrintInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddReport("Asiakaslista", New Report.customerlist())

        comOrderBy.Items.Add("Asiakasnumero")
        comOrderBy.Items.Add("Nimi")

        ' Setting index 0 raises SelectedIndexChanged, so the order-by field starts as the
        ' customer number before any user choice.
        comOrderBy.SelectedIndex = 0
    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Limits the report to customer type number 0, written before the base call so it is in
        ' place when the base handler runs.
        m_strRecordSelectionFormula = "{v_customerlist.CustomerTypeNumber}=0"
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_customerlist.CustomerTypeNumber}=0"
        MyBase.btnToEmail_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_customerlist.CustomerTypeNumber}=0"
        MyBase.btnToFile_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_customerlist.CustomerTypeNumber}=0"
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

    Private Sub comOrderBy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOrderBy.SelectedIndexChanged
        ' Index order follows the items added on load; any other index, such as -1 with nothing
        ' selected, keeps the previous field.
        Select Case comOrderBy.SelectedIndex
            Case 0
                m_strOrderByField = "CustomerNumber"
            Case 1
                m_strOrderByField = "CustomerName1"
        End Select
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortOrder.Click
        ' Any direction other than ascending switches back to ascending, and the image always
        ' shows the new direction.
        If m_oSortDirection = CrystalDecisions.[Shared].SortDirection.AscendingOrder Then
            btnSortOrder.Image = My.Resources.sort_desc
            m_oSortDirection = CrystalDecisions.[Shared].SortDirection.DescendingOrder
        Else
            btnSortOrder.Image = My.Resources.sort_asc
            m_oSortDirection = CrystalDecisions.[Shared].SortDirection.AscendingOrder
        End If
    End Sub
End Class
