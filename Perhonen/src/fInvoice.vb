' Declares the designer-managed half of the fInvoice form, which inherits Base.fBaseMainForm: a
' field for each label, text box, check box, button, grid column and menu entry, plus the Dispose
' override. Each control field is Friend WithEvents, so event handlers elsewhere in this partial
' class can bind to them with Handles clauses. Dispose releases the designer's component container
' before passing control to the base form's own cleanup.
Imports Base
Imports Base.CommonBase
Imports CollectionWindowsLib.CollectionWindowsCommon
Imports ConversionLib.CoreConversion
Imports TroubleException

Imports DatabaseLib
Imports CommonLib
Imports ControlLib.ControlHandler
Imports ConversionLib

Imports CommonBase.Common
Imports InformationServiceLib.InformationServiceCommon
Imports LemonLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fInvoice
    Inherits Base.fBaseMainForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the base
        ' form's resources are still released.
        Try
            ' disposing is False when the call comes from the finalizer, and managed objects must
            ' not be touched then. components stays Nothing when the designer created no
            ' non-visual components, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the controls and handles owned by fBaseMainForm are released after this
            ' form's own components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a different control to one of these fields detaches the
    ''' Handles-bound handlers from the old control and attaches them to the new one. Friend makes
    ''' the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnOrderCustomer As System.Windows.Forms.Button
    Friend WithEvents mnuPayments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkRowsIncludeTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMassInvoicing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaymentRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuElectronicInvoice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnEInvoiceInformation As System.Windows.Forms.Button
    Friend WithEvents mnuChangeInvoiceNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintReceipt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintMemberInvoice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportInvoicePayments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintReport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The rows grid uses ControlLib's DataGridViewKP type rather than the standard DataGridView,
    ''' so its behaviour comes from that library.
    ''' </summary>
    Friend WithEvents grdRows As ControlLib.DataGridViewKP
    ''' <summary>
    ''' Each grid column has its own field, so code can reach a column through its field rather than
    ''' by a name or index string.
    ''' </summary>
    Friend WithEvents Tuotekoodi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nimike As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Veroton As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Verollinen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tili As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ApixElaskutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuApixRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaskujenLähetysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintPaymentReminder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrintReceipt As System.Windows.Forms.Button
    Friend WithEvents LähetäVerkkolaskujaApixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContractInvoicing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' These four are independent check boxes rather than radio buttons, so any combination can be
    ''' ticked at once.
    ''' </summary>
    Friend WithEvents chkInvoiceStateNotReady As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvoiceStateInCollection As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvoiceStatePaymentReminder As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvoiceStateSent As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkInvoiceNote As System.Windows.Forms.LinkLabel
    Friend WithEvents LaskujenTuontitestiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMultipleElectronicInvoices As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Menu items expose Click events, which are handled the same way as the button clicks through
    ''' Handles clauses on these fields.
    ''' </summary>
    Friend WithEvents OhjelmaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintInvoicesToEmail As System.Windows.Forms.ToolStripMenuItem

End Class
