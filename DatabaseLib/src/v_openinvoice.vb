' Maps each row of the dbo.v_openinvoices view onto a LINQ to SQL entity that exposes the
' invoice's dates, customer name, tax and payment amounts, penalty and references as properties.
' Every setter follows one pattern: it compares against the stored field, raises PropertyChanging,
' assigns, and then raises PropertyChanged with the property name. This lets a DataContext track
' changes and lets bound UI refresh. A shared lookup loads one row by invoice number. Two
' read-only properties compute the amount still open from the mapped columns.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports CommonLib

<Table(Name:="dbo.v_openinvoices")> _
Public Class v_openinvoice
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance is reused for every changing notification, so no allocation happens per
    ''' set; its empty property name means PropertyChanging listeners are not told which property is
    ''' about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _InvoiceNumber As Integer

    Private _InvoiceDate As Date

    Private _InvoiceDueDate As Date

    Private _InvoiceCustomerName1 As String

    Private _InvoiceSumWithoutTaxes As Decimal

    Private _InvoiceSumWithTaxes As Decimal

    Private _InvoiceSumTax As Decimal

    Private _InvoicePaymentSum As Decimal

    Private _InvoicePenaltySum As System.Nullable(Of Decimal)

    Private _InvoiceReference As String

    Private _InvoiceReferenceV5 As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Being the primary key lets the DataContext give each invoice number a single tracked object;
    ''' UpdateCheck.Never on this and every other column keeps them out of optimistic-concurrency
    ''' comparisons on submit.
    ''' </summary>
    <Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceNumber() As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set(value As Integer)
            ' Assigning the value already held raises no events and changes nothing; otherwise the
            ' changing event fires before the field moves and the changed event after, so a change
            ' tracker sees the old state first.
            If ((Me._InvoiceNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceDate() As Date
        Get
            Return Me._InvoiceDate
        End Get
        Set(value As Date)
            If ((Me._InvoiceDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceDate = value
                Me.SendPropertyChanged("InvoiceDate")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceDueDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceDueDate() As Date
        Get
            Return Me._InvoiceDueDate
        End Get
        Set(value As Date)
            If ((Me._InvoiceDueDate = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceDueDate = value
                Me.SendPropertyChanged("InvoiceDueDate")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceCustomerName1() As String
        Get
            Return Me._InvoiceCustomerName1
        End Get
        Set(value As String)
            ' The shared String.Equals handles Nothing on either side without throwing; Nothing
            ' and an empty string count as different, so switching between them still raises both
            ' events.
            If (String.Equals(Me._InvoiceCustomerName1, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerName1 = value
                Me.SendPropertyChanged("InvoiceCustomerName1")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceSumWithoutTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceSumWithoutTaxes() As Decimal
        Get
            Return Me._InvoiceSumWithoutTaxes
        End Get
        Set(value As Decimal)
            If ((Me._InvoiceSumWithoutTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumWithoutTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithoutTaxes")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceSumWithTaxes", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceSumWithTaxes() As Decimal
        Get
            Return Me._InvoiceSumWithTaxes
        End Get
        Set(value As Decimal)
            If ((Me._InvoiceSumWithTaxes = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumWithTaxes = value
                Me.SendPropertyChanged("InvoiceSumWithTaxes")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceSumTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceSumTax() As Decimal
        Get
            Return Me._InvoiceSumTax
        End Get
        Set(value As Decimal)
            If ((Me._InvoiceSumTax = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceSumTax = value
                Me.SendPropertyChanged("InvoiceSumTax")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoicePaymentSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoicePaymentSum() As Decimal
        Get
            Return Me._InvoicePaymentSum
        End Get
        Set(value As Decimal)
            If ((Me._InvoicePaymentSum = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePaymentSum = value
                Me.SendPropertyChanged("InvoicePaymentSum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The only numeric column mapped without NOT NULL, so a row with no penalty loads as a
    ''' Nullable with no value rather than zero.
    ''' </summary>
    <Column(Storage:="_InvoicePenaltySum", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoicePenaltySum() As System.Nullable(Of Decimal)
        Get
            Return Me._InvoicePenaltySum
        End Get
        Set(value As System.Nullable(Of Decimal))
            ' Nullable.Equals treats two empty values as equal, but an empty value and 0 as
            ' different, so clearing a zero penalty still notifies.
            If (Me._InvoicePenaltySum.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoicePenaltySum = value
                Me.SendPropertyChanged("InvoicePenaltySum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanBeNull False states that the view never returns Nothing here, unlike InvoiceReferenceV5
    ''' below.
    ''' </summary>
    <Column(Storage:="_InvoiceReference", DbType:="VarChar(40) NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceReference() As String
        Get
            Return Me._InvoiceReference
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceReference, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceReference = value
                Me.SendPropertyChanged("InvoiceReference")
            End If
        End Set
    End Property

    <Column(Storage:="_InvoiceReferenceV5", DbType:="VarChar(40)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property InvoiceReferenceV5() As String
        Get
            Return Me._InvoiceReferenceV5
        End Get
        Set(value As String)
            If (String.Equals(Me._InvoiceReferenceV5, value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceReferenceV5 = value
                Me.SendPropertyChanged("InvoiceReferenceV5")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' PropertyChangingEvent is the backing delegate field Visual Basic generates for the event,
    ''' and it is Nothing while no handler is attached; Overridable lets a derived class intercept
    ''' every notification.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the changing notification, each call allocates new arguments so handlers receive the
    ''' exact property name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' The query runs against the DataContext's v_openinvoices table, and FirstOrDefault returns
    ''' Nothing when no open invoice has that number, so callers must test the result before using
    ''' it.
    ''' </summary>
    Public Shared Function GetRecordByInvoiceNumber(ByRef oDataContext As DatabaseDataContext,
                                                    iInvoiceNumber As Integer) As v_openinvoice
        Dim mode As v_openinvoice = (From v As v_openinvoice In oDataContext.v_openinvoices Where v.InvoiceNumber = iInvoiceNumber).FirstOrDefault()

        Return mode

    End Function
    ''' <summary>
    ''' Amount still owed including penalty: for example, 119.00 with taxes minus 50.00 paid plus a
    ''' 5.545 penalty gives 74.545, which Decimal.Round with its default to-even midpoint rounding
    ''' turns into 74.54. The penalty passes through CommonLib.Conversions.ConvDec with Decimal.Zero
    ''' as its second argument.
    ''' </summary>
    Public ReadOnly Property InvoiceSumOpen() As Decimal
        Get
            Return Decimal.Round(Me.InvoiceSumWithTaxes - Me.InvoicePaymentSum + CommonLib.Conversions.ConvDec(Me.InvoicePenaltySum, Decimal.Zero), 2)
        End Get
    End Property
    ''' <summary>
    ''' Same balance with the penalty left out entirely, so 119.00 minus 50.00 gives 69.00 whatever
    ''' InvoicePenaltySum holds.
    ''' </summary>
    Public ReadOnly Property InvoiceSumOpenWithOutInvoicePenalties() As Decimal
        Get
            Return Decimal.Round(Me.InvoiceSumWithTaxes - Me.InvoicePaymentSum, 2)
        End Get
    End Property


End Class
