''' <summary>
''' A dialog that lets the user choose how a contract invoice is copied: as new, as a credit note,
''' or as a number of contract invoices over an invoicing period. The constructor seeds
''' InvoicingPeriod from the contract's ContractInvoicingPeriodMonths, and Load shows that value in
''' the period box. Each radio button's handler mirrors its checked state into a Boolean property.
''' OK reads the amount and period text only when the contract-invoices option is set, then closes
''' with DialogResult.OK so the caller can read the properties.
''' </summary>
Public Class fCopyNewContractInvoice
    Inherits Base.fBaseForm

#Region " Property "
    Private m_bCopyAsNew As Boolean
    Public Property CopyAsNew() As Boolean
        Get
            Return m_bCopyAsNew
        End Get
        Set(Value As Boolean)
            m_bCopyAsNew = Value
        End Set
    End Property

    Private m_bCopyAsCreditNote As Boolean
    Public Property CopyAsCreditNote() As Boolean
        Get
            Return m_bCopyAsCreditNote
        End Get
        Set(Value As Boolean)
            m_bCopyAsCreditNote = Value
        End Set
    End Property

    Private m_bCopyContractInvoices As Boolean
    Public Property CopyContractInvoices() As Boolean
        Get
            Return m_bCopyContractInvoices
        End Get
        Set(Value As Boolean)
            m_bCopyContractInvoices = Value
        End Set
    End Property

    Private m_iCopyAmount As Integer?
    Public Property CopyAmount() As Integer?
        Get
            Return m_iCopyAmount
        End Get
        Set(Value As Integer?)
            m_iCopyAmount = Value
        End Set
    End Property

    Private m_dInvoicingPeriod As Decimal?
    Public Property InvoicingPeriod() As Decimal?
        Get
            Return m_dInvoicingPeriod
        End Get
        Set(Value As Decimal?)
            m_dInvoicingPeriod = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' oContract may be Nothing; then InvoicingPeriod stays empty and the period box starts blank.
    ''' </summary>
    Public Sub New(ByRef oContract As DatabaseLib.Contract)
        InitializeComponent()

        If oContract IsNot Nothing Then
            If oContract.ContractInvoicingPeriodMonths.HasValue Then
                InvoicingPeriod = oContract.ContractInvoicingPeriodMonths.Value
            End If
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If CopyContractInvoices Then
            ' Both conversions are passed 0 as their default. If the option is not checked,
            ' CopyAmount stays Nothing and InvoicingPeriod keeps the contract's value.
            CopyAmount = CommonLib.Conversions.ConvInt(txtCopyAmount.Text, 0)
            InvoicingPeriod = CommonLib.Conversions.ConvDec(txtInvoicingPeriodMonths.Text, 0D)
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub fCopyNewInvoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnOK.Focus()
        If InvoicingPeriod.HasValue Then txtInvoicingPeriodMonths.Text = CommonLib.Conversions.ConvStr(InvoicingPeriod.Value, "")
    End Sub

    Private Sub radCopyAsNew_CheckedChanged(sender As Object, e As EventArgs) Handles radCopyAsNew.CheckedChanged
        CopyAsNew = radCopyAsNew.Checked
    End Sub

    Private Sub radCopyAsCreditNote_CheckedChanged(sender As Object, e As EventArgs) Handles radCopyAsCreditNote.CheckedChanged
        CopyAsCreditNote = radCopyAsCreditNote.Checked
    End Sub

    Private Sub radCopyContractInvoices_CheckedChanged(sender As Object, e As EventArgs) Handles radCopyContractInvoices.CheckedChanged
        CopyContractInvoices = radCopyContractInvoices.Checked
    End Sub

    ''' <summary>
    ''' Focusing either text box selects the contract-invoices option, so OK reads the entered
    ''' values.
    ''' </summary>
    Private Sub txtCopyAmount_GotFocus(sender As Object, e As EventArgs) Handles txtCopyAmount.GotFocus, txtInvoicingPeriodMonths.GotFocus
        radCopyContractInvoices.Checked = True
    End Sub
End Class
