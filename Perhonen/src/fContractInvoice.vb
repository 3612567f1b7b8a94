' Declares the controls and state of a Windows Forms form built on Base.fBaseMainForm for a
' contract invoice: a row grid with twelve text columns, invoice state check boxes, buttons,
' labels and menu items. Dispose releases the designer's component container before handing off to
' the base form. Three private fields keep the contract identifier, an optional invoice number and
' a Contract object.
Imports DatabaseLib
Imports ControlLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class fContractInvoice
    Inherits Base.fBaseMainForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' Components are released only on explicit disposal; components stays Nothing when no
            ' designer component needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnEInvoiceInformation As System.Windows.Forms.Button
    Friend WithEvents mnuChangeInvoiceNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Friend WithEvents mnuPrintReport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The grid uses the ControlLib grid type, with the twelve columns declared below.
    ''' </summary>
    Friend WithEvents grdRows As ControlLib.DataGridViewKP
    Friend WithEvents Tuotekoodi As DataGridViewTextBoxColumn
    Friend WithEvents Nimike As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Veroton As DataGridViewTextBoxColumn
    Friend WithEvents Verollinen As DataGridViewTextBoxColumn
    Friend WithEvents Tili As DataGridViewTextBoxColumn
    Friend WithEvents KP As DataGridViewTextBoxColumn
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents chkInvoiceStateNotReady As CheckBox
    Friend WithEvents chkInvoiceStateInCollection As CheckBox
    Friend WithEvents chkInvoiceStatePaymentReminder As CheckBox
    Friend WithEvents chkInvoiceStateSent As CheckBox
    Friend WithEvents btnInvoice As Button

    Private m_iContractID As Integer
    ''' <summary>
    ''' Nullable, so "no invoice number" (Nothing) stays distinct from zero.
    ''' </summary>
    Private m_iInvoiceNumber As Integer?
    Private m_oContract As Contract

End Class
