' Prints member address labels through the inherited report form. The constructor fills the number
' box and adopts the caller's DataContext, and Load registers the label report. Each output button
' passes the box text on as both the selection formula and the number string, then runs the base
' output. Unlike the invoice form, nothing is recorded after output.
Imports CommonLib.Conversions
Imports Report

Imports BaseCrystal
Imports CrystalDecisions
Imports System.Data.Linq
Imports DatabaseLib

Public Class fPrintMemberLabels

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
        Me.AddReport("Osoitetarra", New Report.memberlabel3x8)

    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        ' Unlike the invoice and offer forms, m_iInvoiceNumber is not set here, so it keeps its
        ' current value.
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToEmail_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToFile_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text, "")
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

End Class
