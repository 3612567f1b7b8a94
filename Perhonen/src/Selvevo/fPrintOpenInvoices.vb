' Prints open-invoice reports up to a chosen end date, optionally narrowed to a set of customer
' numbers. Load registers two report layouts. Every output button (screen, email, file, printer)
' first rebuilds the selection through CreateRecordSelectionFormula and only then runs the
' inherited handler, so that handler sees the formula, filter description and EndDate field for
' the current inputs. The month buttons only move the end date, and nothing is recalculated until
' an output button is pressed.
Imports Perhonen
Imports CommonLib
Imports CommonLib.Conversions
Imports BaseCrystal
Imports CrystalDecisions.CrystalReports.Engine

Namespace Global.Selvevo
Public Class fPrintOpenInvoices

    Protected Friend Sub New(ByRef oDataContext As System.Data.Linq.DataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataContext = oDataContext

    End Sub

    Private Sub fPrintInvoice_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            'Raportin määrittely
            AddReport("Avoimet laskut", New report.openinvoices)
            AddReport("Avoimet laskut asiakkaittain", New report.openinvoicescustomer)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ' If the failure came before any report was added, the form has nothing to show, so
            ' the close is queued with BeginInvoke to run after Load returns instead of being
            ' called inside it.
            If m_colReports.Count = 0 Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub

    Private Sub CreateRecordSelectionFormula()
        Dim oContext As DatabaseLib.DatabaseDataContext
        Dim strRecordSelectionFormula As String

        oContext = DataContext
        ' Open invoices are recalculated through the data context for the end date, with its time
        ' part dropped, on every output press and before the formula that reads
        ' v_openinvoices_report is set.
        oContext.CalculateOpenInvoices(dtEndDate.Value.Date)

        ' Wrapping the invoice date in DATE() compares whole days, so invoices dated on the end
        ' date itself are included.
        strRecordSelectionFormula = "DATE({v_openinvoices_report.InvoiceDate}) <= " & ConvDate(dtEndDate.Value, enmDateConversionTypes.Crystal)

        ' An empty box adds no customer condition, so every customer is included up to the end
        ' date.
        If txtCustomerNumbers.Text <> "" Then
            strRecordSelectionFormula = strRecordSelectionFormula & " AND " & _
                  ConvertToCrystalRecordSelectionFormula("{v_openinvoices_report.InvoiceCustomerNumber}", txtCustomerNumbers.Text, enmDatatypes.stringtype)
        End If

        m_strRecordSelectionFormula = strRecordSelectionFormula
        m_strReportFilterDescription = """" & dtEndDate.Text & """"

        With SelectedReport.DataDefinition
            ' The value is wrapped in double quotes so Crystal reads it as a string constant; this
            ' step needs a selected report.
            .FormulaFields("EndDate").Text = """" & ConvDate(dtEndDate.Value) & """"
        End With

    End Sub
    Protected Overrides Sub btnToScreen_Click(sender As Object, e As System.EventArgs)
        CreateRecordSelectionFormula()
        MyBase.btnToScreen_Click(sender, e)
    End Sub
    Protected Overrides Sub btnToEmail_Click(sender As Object, e As System.EventArgs)
        CreateRecordSelectionFormula()
        MyBase.btnToEmail_Click(sender, e)
    End Sub
    Protected Overrides Sub btnToFile_Click(sender As Object, e As System.EventArgs)
        CreateRecordSelectionFormula()
        MyBase.btnToFile_Click(sender, e)
    End Sub
    Protected Overrides Sub btnToPrinter_Click(sender As Object, e As System.EventArgs)
        CreateRecordSelectionFormula()
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Both month buttons only change the date picker; the formula is rebuilt on the next output
    ''' press.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As System.Object, e As System.EventArgs) Handles btnPrevious.Click
        dtEndDate.Value = LastDayInPreviousMonth(dtEndDate.Value)
    End Sub

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        dtEndDate.Value = LastDayInNextMonth(dtEndDate.Value)
    End Sub
End Class
End Namespace
