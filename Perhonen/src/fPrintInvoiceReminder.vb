' Prints a payment reminder for one invoice and can add delay and collection penalties to that
' invoice first. On load the form fills its penalty fields from SettingManager, replaces the given
' data context with a recreated one, loads the invoice by number and computes the delay penalty.
' Each of the four output buttons copies the number box into the shared selection fields, then
' saves any checked penalties. Output is handed to the base form only if that save succeeds.
' Leaving the end date or rate field recomputes the delay penalty.
Imports BaseCrystal
Imports DatabaseLib
Imports System.Data.Linq
Imports CommonLib

Partial Public Class fPrintInvoiceReminder
    Inherits fBasePrintForm

    ''' <summary>
    ''' Set during Load; the delay calculation reads it and AddInvoicePenalty adds penalties to it.
    ''' </summary>
    Private m_oInvoice As Invoice
    Property Invoice() As Invoice
        Get
            Return m_oInvoice
        End Get
        Set(value As Invoice)
            m_oInvoice = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the number and context here; the invoice is fetched in Load, after the context
    ''' has been recreated.
    ''' </summary>
    Protected Friend Sub New(ByVal iInvoiceNumber As Integer, ByRef oDataContext As DataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_iInvoiceNumber = iInvoiceNumber
        Me.DataContext = oDataContext
    End Sub

    Private Sub fPrintInvoice_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Registers the reminder report with the base print form under this title.
        AddReport("Maksumuistutus", New Report.invoicereminder())

        txtDelayPenaltyInterest.Text = SettingManager.PenaltyInterest
        txtDelayPenaltyAccount.Text = SettingManager.PenaltyInterestAccount
        txtBankDelayDays.Text = ConvStr(SettingManager.BankDelayDays)
        txtCollectionMessage.Text = SettingManager.CollectionMessage
        txtCollectionCost.Text = ConvStr(SettingManager.CollectionCost)
        txtCollectionAccount.Text = SettingManager.CollectionAccount
        ' Defaults the interest period to end today.
        dtpDelayPenaltyDateEnd.Value = Now.Date

        'Emme devset tehdä invoice objektille mitään ennen kuin datacontext on viimeinen. Muuten syntyy vain virheitä
        Dim db As DatabaseDataContext = CType(DataContext, DatabaseDataContext).RecreateDatacontext(False)
        ' The recreated context replaces the passed one, so the invoice loaded next and the later
        ' SubmitChanges work through the same context.
        DataContext = db

        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(db, m_iInvoiceNumber)
        If (Not oInvoice Is Nothing) Then
            Me.Invoice = oInvoice
            txtNumbers.Text = ConvStr(oInvoice.InvoiceNumber)
        Else
            ' An unknown number makes Load throw instead of showing an empty form.
            Throw New System.Exception("Laskua numerolla " & m_iInvoiceNumber & " ei löytynyt")
        End If

        ' Fills the amount box at once, so it has a value even if the user edits nothing.
        CalculateDelayInterest()
    End Sub

    Protected Overrides Sub btnToScreen_Click(sender As System.Object, e As System.EventArgs)
        ' The selection formula and number come from the box text as it stands at click time; the
        ' other three output handlers repeat these steps.
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text)

        ' On a failed save a message is shown and nothing is output.
        If AddInvoicePenalties() Then
            MyBase.btnToScreen_Click(sender, e)
        End If
    End Sub

    Protected Overrides Sub btnToEmail_Click(sender As System.Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text)

        If AddInvoicePenalties() Then
            MyBase.btnToEmail_Click(sender, e)
        End If
    End Sub

    Protected Overrides Sub btnToFile_Click(sender As System.Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text)

        If AddInvoicePenalties() Then
            MyBase.btnToFile_Click(sender, e)
        End If
    End Sub

    Protected Overrides Sub btnToPrinter_Click(sender As System.Object, e As System.EventArgs)
        m_strRecordSelectionFormula = txtNumbers.Text
        m_iInvoiceNumber = ConvInt(txtNumbers.Text)
        m_strInvoiceNumbers = ConvStr(txtNumbers.Text)

        If AddInvoicePenalties() Then
            MyBase.btnToPrinter_Click(sender, e)
        End If
    End Sub

    Private Sub CalculateDelayInterest()
        If (Not Me.Invoice Is Nothing) Then
            Dim dInterestRate As Decimal
            Dim dPenalty As Decimal
            Dim strInterest As String = ConvStr(txtDelayPenaltyInterest.Text)
            Dim actual As String = ""

            ' Keeps only digits, commas and periods, so a typed "8,5 %" becomes "8,5" before
            ' ConvDec; spaces and percent signs drop out.
            For Each chr As Char In strInterest
                If IsNumeric(chr) Or chr = "," Or chr = "." Then
                    actual &= chr
                End If
            Next

            dInterestRate = ConvDec(actual)

            ' The amount depends on the invoice total with taxes, its due date, the chosen end
            ' date, the bank delay days and the cleaned rate.
            dPenalty = InvoicePenalty.CalculateDelayPenaltyAmount(Me.Invoice.InvoiceSumWithTaxes, Me.Invoice.InvoiceDueDate, dtpDelayPenaltyDateEnd.Value, ConvInt(txtBankDelayDays.Text), dInterestRate)

            ' Two decimals; AddInvoicePenalties later parses this text back as the penalty amount.
            txtDelayPenaltyAmount.Text = ConvStr(dPenalty.ToString("N2"))
        End If
    End Sub

    ''' <summary>
    ''' Adds the penalties whose boxes are checked to the invoice and saves them, so the reminder
    ''' prints with them. The boxes are cleared then, so a second output does not add them again.
    ''' </summary>
    Private Function AddInvoicePenalties() As Boolean
        Try
            If chkAddDelayPenalty.Checked Then
                ' The delay penalty is dated at the chosen end date and described by the group box
                ' caption.
                AddInvoicePenalty(InvoicePenalty.eInvoicePenaltyType.DelayPenalty, dtpDelayPenaltyDateEnd.Value.Date, ConvDec(txtDelayPenaltyAmount.Text), txtDelayPenaltyAccount.Text, GroupBox1.Text)
            End If
            If chkAddCollectionPenalty.Checked Then
                AddInvoicePenalty(InvoicePenalty.eInvoicePenaltyType.CollectionPenalty, Now.Date, ConvDec(txtCollectionCost.Text), txtCollectionAccount.Text, txtCollectionMessage.Text)
            End If
            ' One SubmitChanges saves both penalties and the new sum together; if it throws, the
            ' boxes stay checked and False is returned.
            DataContext.SubmitChanges()
            chkAddDelayPenalty.Checked = False
            chkAddCollectionPenalty.Checked = False
            Return True
        Catch ex As Exception
            MsgBox("Virhe kulujen lisäämisessä laskulle: " & ex.Message)
            Return False
        End Try
    End Function

    Private Sub AddInvoicePenalty(ByVal ePenaltyType As InvoicePenalty.eInvoicePenaltyType, ByVal dtDate As Date, ByVal dAmount As Decimal, ByVal strAccount As String, ByVal strDescription As String)
        ' A checked penalty with a zero amount adds nothing.
        If dAmount = 0 Then Exit Sub
        Dim oPenalty As InvoicePenalty = InvoicePenalty.CreateNew(Me.Invoice.InvoiceNumber, ePenaltyType, dtDate, dAmount, strAccount, strDescription)
        Me.Invoice.InvoicePenalties.Add(oPenalty)
        ' Adds to the stored sum, e.g. 5.00 already there plus a 12.50 penalty gives 17.50.
        Me.Invoice.InvoicePenaltySum = ConvDec(Me.Invoice.InvoicePenaltySum) + oPenalty.InvoicePenaltyAmount
    End Sub

    ''' <summary>
    ''' Validated fires after focus leaves the picker, so the amount updates once per edit.
    ''' </summary>
    Private Sub dtpDelayPenaltyDateEnd_Validated(sender As Object, e As System.EventArgs) Handles dtpDelayPenaltyDateEnd.Validated
        CalculateDelayInterest()
    End Sub

    Private Sub txtPenaltyInterest_Validated(sender As Object, e As System.EventArgs) Handles txtDelayPenaltyInterest.Validated
        CalculateDelayInterest()
    End Sub
End Class
