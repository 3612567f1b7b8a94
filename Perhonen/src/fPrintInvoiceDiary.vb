' Prints invoice-diary reports for a date range from two pickers, optionally narrowed by a
' customer-name search. Each output override rebuilds the Crystal Reports selection formula and
' filter description for the currently selected report, then calls the base handler, so the filter
' always matches the current choices. The formula is built per report because each report reads a
' differently named view. The previous and next buttons shift the date range by one month.
#Region "Imports"
Imports CommonLib
#End Region

Partial Public Class fPrintInvoiceDiary
    Inherits BaseCrystal.fBasePrintForm

#Region "Constructors"

    Protected Friend Sub New(ByRef oDataContext As Linq.DataContext)

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijan käyttöön.
        InitializeComponent()

        ' Lisää Initialisoinnin jälkeen mahdolliset lisäykset tähän.
        DataContext = oDataContext

    End Sub
#End Region

#Region "FChild form"

    ''' <summary>
    ''' Reports are offered in this order. A report that fails to load is told of, and it is
    ''' missing from the list, along with those after it.
    ''' </summary>
    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            AddReport("Laskupäiväkirja", New Report.invoicediary)
            AddReport("Laskupäiväkirja tileittäin ja verokannottain", New Report.invoicediarytaxes)
            AddReport("Laskupäiväkirja kustannuspaikottain", New Report.invoicediarycostcenter)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

#End Region

#Region "Set or reset filters"

    Private Sub SetRecordSelectionFormula()
        Dim strRecordSelectionFormula As String = ""
        ' The uppercased text of the selected report is compared with the exact strings below.
        ' Text that matches none of them leaves the formula empty.
        Dim strReportName As String = CType(Me.SelectedReport, System.ComponentModel.Component).ToString.ToUpper

        If strReportName = "REPORT.INVOICEDIARY" Then
            ' DATE() drops the time part, so both ends are inclusive whole days, and an invoice
            ' late on the end date still matches.
            strRecordSelectionFormula = "DATE({v_invoicediary_report.InvoiceDate}) >= " & ConvDate(dtInvoiceDateStart.Value, CommonLib.Conversions.enmDateConversionTypes.CrystalDate) & " AND " _
                & "DATE({v_invoicediary_report.InvoiceDate}) <= " & ConvDate(dtInvoiceDateEnd.Value, CommonLib.Conversions.enmDateConversionTypes.CrystalDate)
            If txtCustomerName.Text <> "" Then
                ' Single quotes are doubled so the name fits inside the quoted literal, and the
                ' asterisks on both sides make this a contains match. For example, a search for Oy
                ' becomes LIKE '*Oy*'. An empty name box adds no clause.
                strRecordSelectionFormula &= " AND {v_invoicediary_report.InvoiceCustomerName1} LIKE '*" & txtCustomerName.Text.Replace("'", "''") & "*'"
            End If

            
        ElseIf strReportName = "REPORT.INVOICEDIARYTAXES" Then
            strRecordSelectionFormula = "DATE({v_invoicediarytaxes_report.InvoiceDate}) >= " & ConvDate(dtInvoiceDateStart.Value, CommonLib.Conversions.enmDateConversionTypes.CrystalDate) & " AND " _
            & "DATE({v_invoicediarytaxes_report.InvoiceDate}) <= " & ConvDate(dtInvoiceDateEnd.Value, CommonLib.Conversions.enmDateConversionTypes.CrystalDate)
            If txtCustomerName.Text <> "" Then
                strRecordSelectionFormula &= " AND {v_invoicediarytaxes_report.InvoiceCustomerName1} LIKE '*" & txtCustomerName.Text.Replace("'", "''") & "*'"
            End If
        ElseIf strReportName = "REPORT.INVOICEDIARYCOSTCENTER" Then
            ' This report's view name ends in report1, unlike the other two, so its field
            ' references must keep that suffix.
            strRecordSelectionFormula = "DATE({v_invoicediarycostcenter_report1.InvoiceDate}) >= " & ConvDate(dtInvoiceDateStart.Value, CommonLib.Conversions.enmDateConversionTypes.CrystalDate) & " AND " _
                & "DATE({v_invoicediarycostcenter_report1.InvoiceDate}) <= " & ConvDate(dtInvoiceDateEnd.Value, CommonLib.Conversions.enmDateConversionTypes.CrystalDate)
            If txtCustomerName.Text <> "" Then
                strRecordSelectionFormula &= " AND {v_invoicediarycostcenter_report1.InvoiceCustomerName1} LIKE '*" & txtCustomerName.Text.Replace("'", "''") & "*'"
            End If

        End If

        m_strRecordSelectionFormula = strRecordSelectionFormula

        ' The description holds the pickers' displayed text wrapped in literal double-quote
        ' characters. It is set for every report, including when the formula is empty.
        m_strReportFilterDescription = """" & dtInvoiceDateStart.Text & " - " & dtInvoiceDateEnd.Text & """"

    End Sub

#End Region

#Region "Print"

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The formula is rebuilt immediately before each output, so changes to the pickers, the
        ' name box or the selected report since the last output take effect.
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

        ' Each picker is recomputed from its own current value, so the start and end dates move
        ' separately rather than as one range.
        dtInvoiceDateStart.Value = FirstDayInPreviousMonth(dtInvoiceDateStart.Value)
        dtInvoiceDateEnd.Value = LastDayInPreviousMonth(dtInvoiceDateEnd.Value)

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' This mirrors the previous-month button, again working from each picker's own value.
        dtInvoiceDateStart.Value = FirstDayInNextMonth(dtInvoiceDateStart.Value)
        dtInvoiceDateEnd.Value = LastDayInNextMonth(dtInvoiceDateEnd.Value)

    End Sub

#End Region

End Class
