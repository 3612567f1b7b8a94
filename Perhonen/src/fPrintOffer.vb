' Prints an offer through the inherited report form for the number placed in the text box. The
' constructor seeds the box and adopts the caller's DataContext, and Load registers the offer
' report. Each output button copies the box text into the selection formula and the number fields
' before the base output. Email and file output also set a default file name, and no records are
' updated afterwards.
Imports CommonLib.Conversions
Imports Report

Imports BaseCrystal
Imports CrystalDecisions
Imports System.Data.Linq
Imports DatabaseLib

Public Class fPrintOffer

    Protected Friend Sub New(ByVal txtInvoiceNumber As String, ByRef oDataContext As DataContext)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        txtNumbers.Text = txtInvoiceNumber

        DataContext = oDataContext
    End Sub

    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '----------------------------------------------------------
        ' Sisällytä alla tulostettavat raportit Add-metodilla
        '----------------------------------------------------------
        Me.AddReport("Tarjous", New Report.offer)
    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        ' This is set before the base call, which performs the email output. The screen and
        ' printer paths leave DefaultFileName as it is.
        DefaultFileName = "Tarjous"
        MyBase.btnToEmail_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        DefaultFileName = "Tarjous"
        MyBase.btnToFile_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text, 0)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        ' Printer output sets no DefaultFileName, so the value from any earlier email or file run
        ' stays in place.
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Valmistelee tulostuksen tiedostoon nopeaa tiedostoon tallennusta varten. Käytetään poikkeuksellisesti muualta kuin forms-nappien kautta
    ''' </summary>
    Public Sub PreparePrintToFile()
        ' Only the selection formula is set here. The number fields and DefaultFileName keep
        ' whatever values they already hold when a later file save uses them.
        m_strRecordSelectionFormula = txtNumbers.Text
    End Sub

End Class
