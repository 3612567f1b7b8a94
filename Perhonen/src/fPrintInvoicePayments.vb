' Prints a payments report restricted to a date range and, optionally, a customer name. Loading
' the form registers the one report with the base print form. Each output button first rebuilds
' the record selection formula and filter description from the current date pickers and name box,
' then defers to the base handler. The Previous and Next buttons shift both dates by a calendar
' month.
Imports CommonLib, BaseLinqLib

Public Class fPrintInvoicePayments

#Region "Declarations"

    Protected Friend Sub New(ByRef oDataContext As System.Data.Linq.DataContext)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = oDataContext

    End Sub

#End Region

#Region "Form Events"

    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Add the available reports to the list

            Me.AddReport("Laskujen suorituspäiväkirja", New Report.invoicepayments)

        Catch ex As Exception
            ' A failure while registering the report is shown to the user instead of stopping the
            ' form from loading.
            System.Windows.Forms.MessageBox.Show(ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub SetRecordSelectionFormula()

        ' Both bounds are inclusive, and only the date part of the payment timestamp is compared,
        ' so payments made at any time on the end date still match.
        Me.m_strRecordSelectionFormula = "DATE({v_invoicepayments.InvoicePaymentDate}) >= " & Conversions.ConvDate(Me.dtStartDate.Value, Conversions.enmDateConversionTypes.dctCrystalReports) & " AND DATE({v_invoicepayments.InvoicePaymentDate}) <= " & Conversions.ConvDate(Me.dtEndDate.Value, Conversions.enmDateConversionTypes.dctCrystalReports)
        ' The name is matched as a substring through the asterisk wildcards, and doubling single
        ' quotes keeps a name such as O'Brien from ending the string literal early.
        If Me.txtCustomerName.Text <> "" Then Me.m_strRecordSelectionFormula &= " AND {v_invoicepayments.InvoiceCustomerName} LIKE '*" & Me.txtCustomerName.Text.Replace("'", "''") & "*'"

        ' Uses the pickers' displayed text, wrapped in double quotes.
        Me.m_strReportFilterDescription = """" & Me.dtStartDate.Text & " - " & Me.dtEndDate.Text & """"

    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Rebuilding here picks up whatever the user last entered before the base handler produces
        ' the output.
        SetRecordSelectionFormula()
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRecordSelectionFormula()
        MyBase.btnToEmail_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRecordSelectionFormula()
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRecordSelectionFormula()
        MyBase.btnToFile_Click(sender, e)
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        ' Each picker moves from its own value, so a start of 1 March and end of 31 March become 1
        ' February and 28 or 29 February.
        Me.dtStartDate.Value = Conversions.FirstDayInPreviousMonth(Me.dtStartDate.Value)
        Me.dtEndDate.Value = Conversions.LastDayInPreviousMonth(Me.dtEndDate.Value)

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Me.dtStartDate.Value = Conversions.FirstDayInNextMonth(Me.dtStartDate.Value)
        Me.dtEndDate.Value = Conversions.LastDayInNextMonth(Me.dtEndDate.Value)

    End Sub

#End Region

End Class
