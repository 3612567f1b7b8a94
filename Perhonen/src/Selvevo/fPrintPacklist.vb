' Shows a pick list report for the number or numbers the caller passes in, which prefill the text
' box and can still be edited. Each output override copies the box text into the selection field,
' an integer number and a string of numbers, then hands off to the inherited handler. Email and
' file outputs also set the default file name. PreparePrintToFile sets only the selection field,
' for callers that produce output without pressing a button.
Imports Perhonen
Imports CommonLib.Conversions
Imports BaseCrystal
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports CommonLib

Namespace Global.Selvevo
Public Class fPrintPacklist

    Protected Friend Sub New(ByVal txtInvoiceNumber As String,
                             ByRef oDataContext As System.Data.Linq.DataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtNumbers.Text = txtInvoiceNumber
        DataContext = oDataContext

    End Sub

    Private Sub fPrintInvoice_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        'Raportin määrittely
        AddReport("Keräyslähete", New report.packlist)
    End Sub

    Protected Overrides Sub btnToScreen_Click(sender As Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text

        ' The same text is stored three ways; ConvInt gets 0 as its fallback value, while the
        ' string field keeps the text as typed.
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(sender As Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text

        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

        ' Only the email and file outputs set this default name; screen and printer leave whatever
        ' value it already had.
        DefaultFileName = "Keräyslähete"

        MyBase.btnToEmail_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToFile_Click(sender As Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text

        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

        DefaultFileName = "Keräyslähete"

        MyBase.btnToFile_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToPrinter_Click(sender As Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text

        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")

        MyBase.btnToPrinter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Unlike the button overrides, this leaves the number fields and the default file name
    ''' unchanged.
    ''' </summary>
    Public Sub PreparePrintToFile()
        m_strRecordSelectionFormula = txtNumbers.Text
    End Sub
End Class
End Namespace
