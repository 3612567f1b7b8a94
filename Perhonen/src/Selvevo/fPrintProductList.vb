Imports Perhonen
Imports BaseCrystal

Namespace Global.Selvevo
''' <summary>
''' Prints the product list ordered by product code or name, in the chosen direction.
''' </summary>
Public Class fPrintProductList
  Inherits BaseCrystal.fBasePrintForm

  Protected Friend Sub New(ByRef oDataContext As System.Data.Linq.DataContext)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization code after InitializeComponent() call.
    DataContext = oDataContext

  End Sub

  Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    '
    ' Add all used reports to this form. If number of reports is more than one,
    ' then parent form shows selection from which user can select to show the report.
    '
    AddReport("Tuotelista", (New Report.productlist))
    comOrderBy.Items.Add("Tuotekoodi")
    comOrderBy.Items.Add("Nimike")
    ' Setting the index raises SelectedIndexChanged, so m_strOrderByField is set to ProductCode
    ' before any print button is used.
    comOrderBy.SelectedIndex = 0

  End Sub
  ''' <summary>
  ''' The print overrides only call the base form. Sorting comes from the fields set by the combo
  ''' box and the sort button.
  ''' </summary>
  Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    MyBase.btnToScreen_Click(sender, e)

  End Sub

  Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    MyBase.btnToEmail_Click(sender, e)

  End Sub

  Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    MyBase.btnToFile_Click(sender, e)

  End Sub

  Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    MyBase.btnToPrinter_Click(sender, e)

  End Sub

  Private Sub btnSortOrder_Click(sender As Object, e As EventArgs) Handles btnSortOrder.Click
    ' Each click flips m_oSortDirection between ascending and descending.
    If Me.m_oSortDirection = CrystalDecisions.Shared.SortDirection.DescendingOrder Then
      btnSortOrder.Image = My.Resources.sort_desc
      Me.m_oSortDirection = CrystalDecisions.Shared.SortDirection.AscendingOrder
    Else
      btnSortOrder.Image = My.Resources.sort_asc
      Me.m_oSortDirection = CrystalDecisions.Shared.SortDirection.DescendingOrder
    End If
  End Sub

  Private Sub comOrderBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comOrderBy.SelectedIndexChanged
    ' The cases follow the order in which Load adds the items. Reordering the items needs matching
    ' cases.
    Select Case comOrderBy.SelectedIndex
      Case 0  'Tuotetunnus
        Me.m_strOrderByField = "ProductCode"
      Case 1  'Nimike
        Me.m_strOrderByField = "ProductName"
    End Select
  End Sub
End Class
End Namespace
