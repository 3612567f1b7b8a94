' Looks up, totals, creates and prices invoice penalty records of two kinds, delay and collection.
' The lookups read from a data context or from an invoice's loaded penalties.
' CalculateDelayPenaltyAmount returns an unrounded amount, and CreateNew rounds it to two decimals
' when the record is built.
Imports CommonLib.Conversions

Partial Public Class InvoicePenalty

    Public Enum eInvoicePenaltyType
        DelayPenalty = 1
        CollectionPenalty = 2
        ''' <summary>
        ''' PENALTY and PENALTYROW are aliases with the same values as DelayPenalty and
        ''' CollectionPenalty, so they select the same records.
        ''' </summary>
        PENALTY = DelayPenalty : PENALTYROW = CollectionPenalty
    End Enum

    ''' <summary>
    ''' Returns the first matching record, or Nothing when the invoice has no penalty of that type.
    ''' </summary>
    Public Shared Function GetInvoicePenaltyRecord(ByRef oDataContext As DatabaseDataContext, ByVal iInvoiceNumber As Integer, ByVal eInvoicePenaltyType As eInvoicePenaltyType) As InvoicePenalty
        Return (From i In oDataContext.InvoicePenalties
                Where i.InvoiceNumber = iInvoiceNumber _
                AndAlso i.InvoicePenaltyTypeNumber = eInvoicePenaltyType).FirstOrDefault
    End Function

    Public Shared Function GetRemainingPenaltyTotalsForInvoice(ByVal oInvoice As Invoice, ByVal ePenaltyType As eInvoicePenaltyType) As Decimal

        ' Each penalty contributes its amount minus what has been paid, with an unpaid (Nothing)
        ' paid amount counted as zero.
        Return ConvDec((From p In oInvoice.InvoicePenalties _
                Where p.InvoicePenaltyTypeNumber = ePenaltyType _
                  Select p.InvoicePenaltyAmount - If(p.InvoicePenaltyPaidAmount Is Nothing, 0, p.InvoicePenaltyPaidAmount)).Sum, 0)
    End Function

    ''' <summary>
    ''' Skapar en InvoicePenalty och avrundar summan till två decimaler.
    ''' </summary>
    Public Shared Function CreateNew(ByVal iInvoiceNumber As Integer,
                                     ByVal eInvoicePenaltyType As eInvoicePenaltyType,
                                     ByVal dtInvoicePenaltyDate As System.DateTime,
                                     ByVal dInvoicePenaltyAmount As Decimal,
                                     ByVal strInvoicePenaltyAccount As String,
                                     ByVal strInvoicePenaltyDescription As String) As InvoicePenalty
        CreateNew = New InvoicePenalty()
        CreateNew.InvoiceNumber = iInvoiceNumber
        CreateNew.InvoicePenaltyDate = dtInvoicePenaltyDate
        ' Math.Round defaults to banker's rounding, so 2.345 becomes 2.34.
        CreateNew.InvoicePenaltyAmount = Math.Round(dInvoicePenaltyAmount, 2)
        CreateNew.InvoicePenaltyAccount = strInvoicePenaltyAccount

        CreateNew.InvoicePenaltyDescription = strInvoicePenaltyDescription
        CreateNew.InvoicePenaltyTypeNumber = eInvoicePenaltyType
    End Function

    Public Shared Function CalculateDelayPenaltyAmount(ByVal dInvoiceSumWithTaxes As Decimal,
                                                       ByVal dtInvoiceDueDate As System.DateTime,
                                                       ByVal dtDelayPenaltyDateEnd As System.DateTime,
                                                       ByVal iBankDelayDays As Integer,
                                                       ByVal dDelayPenaltyInterest As Decimal) As Decimal
        Dim dDelayPenaltyDateFirstCalculated = dtInvoiceDueDate.AddDays(iBankDelayDays)
        ' The grace days shift the start of interest, and no penalty accrues if that start is on
        ' or after the end date.
        If dDelayPenaltyDateFirstCalculated >= dtDelayPenaltyDateEnd Then
            Return 0
        End If

        Dim iDelayDagar = ConvInt(DateDiff(Microsoft.VisualBasic.DateInterval.Day, dDelayPenaltyDateFirstCalculated, dtDelayPenaltyDateEnd), 0)
        ' Simple daily interest on a 365-day year, for example 10000 at 8 for 30 days gives
        ' 10000*0.08*30/365 ≈ 65.7534.
        Dim dCalculatedSurcharge = ((dInvoiceSumWithTaxes * (dDelayPenaltyInterest / 100)) * iDelayDagar) / 365

        Return dCalculatedSurcharge
    End Function

End Class
