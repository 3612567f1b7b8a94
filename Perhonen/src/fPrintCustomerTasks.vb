''' <summary>
''' Print form that registers one report under a task-list title. Like the customer list form, each
''' output override writes a fixed customer type selection formula and then hands off to the base
''' handler. It sets no order-by field or sort direction itself.
''' </summary>
Public Class fPrintCustomerTasks
    Inherits BaseCrystal.fBasePrintForm

    Protected Friend Sub New(ByRef oDataContext As System.Data.Linq.DataContext)
        ' This call is required by the designer.
        InitializeComponent()

        DataContext = oDataContext
    End Sub

    ''' <summary>
    ''' Unlike the other constructor, this one does not assign DataContext.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub fPrintInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers the same customerlist report class that the customer list form uses.
        AddReport("Tehtävälista", New Report.customerlist())
    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The formula is set before the base call so it is ready when that handler runs.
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

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
