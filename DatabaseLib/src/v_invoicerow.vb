' Maps each row of dbo.v_invoicerows to an object for LINQ to SQL, and raises change events so a
' DataContext can track edits. Each property reads and writes a private storage field. On a real
' change it raises PropertyChanging before the write and PropertyChanged after it. The v_invoice
' association ties each row to its parent invoice through InvoiceNumber, and keeps the parent's
' v_invoicerows collection and the key field in step. A shared query helper returns one invoice's
' rows from a DatabaseDataContext.
Imports BaseLinqLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.v_invoicerows")>
Public Class v_invoicerow
  Inherits cBaseLinq
  Implements INotifyPropertyChanging, INotifyPropertyChanged

  ''' <summary>
  ''' One shared args object with an empty property name is reused for every PropertyChanging event,
  ''' so no allocation is made per change, but listeners cannot tell from it which property is about
  ''' to change.
  ''' </summary>
  Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

  Private _InvoiceRowNumber As Integer

  Private _InvoiceNumber As Integer

  Private _ProductCode As String

  Private _ProductName As String

  Private _InvoiceRowInfo As String

  Private _InvoiceRowAmount As Decimal

  Private _InvoiceRowUnit As String

  Private _InvoiceRowPrice As Decimal

  Private _InvoiceRowTaxPercentage As Decimal

  Private _InvoiceRowTaxSum As Decimal

  Private _InvoiceRowSumWithoutTax As Decimal

  Private _InvoiceRowSumWithTax As Decimal

  ''' <summary>
  ''' Holds the parent invoice once it has been loaded or assigned. Its HasLoadedOrAssignedValue
  ''' flag decides whether InvoiceNumber may still be set directly.
  ''' </summary>
  Private _v_invoice As EntityRef(Of v_invoice)

  Public Sub New()
    MyBase.New()
    ' Resets the reference to its default empty state, so no parent counts as loaded or assigned
    ' until the association setter or the DataContext fills it.
    Me._v_invoice = CType(Nothing, EntityRef(Of v_invoice))
  End Sub

  ''' <summary>
  ''' The database generates this key as an identity. AutoSync.OnInsert makes LINQ to SQL read the
  ''' generated value back after insert, replacing whatever was set before.
  ''' </summary>
  <Column(Storage:="_InvoiceRowNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowNumber() As Integer
    Get
      Return Me._InvoiceRowNumber
    End Get
    Set(ByVal value As Integer)
      ' Setting the current value again does nothing, so no events fire and the entity is not
      ' marked as changed.
      If ((Me._InvoiceRowNumber = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowNumber = value
        Me.SendPropertyChanged("InvoiceRowNumber")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceNumber() As Integer
    Get
      Return Me._InvoiceNumber
    End Get
    Set(ByVal value As Integer)
      If ((Me._InvoiceNumber = value) = False) Then
        ' After the parent invoice is loaded or assigned, the key may only change through the
        ' v_invoice property, so the key and the reference cannot disagree.
        If Me._v_invoice.HasLoadedOrAssignedValue Then
          Throw New ForeignKeyReferenceAlreadyHasValueException()
        End If
        Me.SendPropertyChanging()
        Me._InvoiceNumber = value
        Me.SendPropertyChanged("InvoiceNumber")
      End If
    End Set
  End Property

  <Column(Storage:="_ProductCode", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property ProductCode() As String
    Get
      Return Me._ProductCode
    End Get
    Set(ByVal value As String)
      ' The shared String.Equals treats two Nothing values as equal and compares ordinally, so a
      ' change of letter case alone counts as a change.
      If (String.Equals(Me._ProductCode, value) = False) Then
        Me.SendPropertyChanging()
        Me._ProductCode = value
        Me.SendPropertyChanged("ProductCode")
      End If
    End Set
  End Property

  <Column(Storage:="_ProductName", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
  Public Property ProductName() As String
    Get
      Return Me._ProductName
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._ProductName, value) = False) Then
        Me.SendPropertyChanging()
        Me._ProductName = value
        Me.SendPropertyChanged("ProductName")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowInfo", DbType:="NVarChar(500)", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowInfo() As String
    Get
      Return Me._InvoiceRowInfo
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._InvoiceRowInfo, value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowInfo = value
        Me.SendPropertyChanged("InvoiceRowInfo")
      End If
    End Set
  End Property

  ''' <summary>
  ''' UpdateCheck.Never is set on every column here, so no column takes part in optimistic
  ''' concurrency comparison when updates are submitted.
  ''' </summary>
  <Column(Storage:="_InvoiceRowAmount", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowAmount() As Decimal
    Get
      Return Me._InvoiceRowAmount
    End Get
    Set(ByVal value As Decimal)
      If ((Me._InvoiceRowAmount = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowAmount = value
        Me.SendPropertyChanged("InvoiceRowAmount")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowUnit", DbType:="VarChar(5)", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowUnit() As String
    Get
      Return Me._InvoiceRowUnit
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._InvoiceRowUnit, value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowUnit = value
        Me.SendPropertyChanged("InvoiceRowUnit")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowPrice", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowPrice() As Decimal
    Get
      Return Me._InvoiceRowPrice
    End Get
    Set(ByVal value As Decimal)
      If ((Me._InvoiceRowPrice = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowPrice = value
        Me.SendPropertyChanged("InvoiceRowPrice")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowTaxPercentage", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowTaxPercentage() As Decimal
    Get
      Return Me._InvoiceRowTaxPercentage
    End Get
    Set(ByVal value As Decimal)
      If ((Me._InvoiceRowTaxPercentage = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowTaxPercentage = value
        Me.SendPropertyChanged("InvoiceRowTaxPercentage")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowTaxSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowTaxSum() As Decimal
    Get
      Return Me._InvoiceRowTaxSum
    End Get
    Set(ByVal value As Decimal)
      If ((Me._InvoiceRowTaxSum = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowTaxSum = value
        Me.SendPropertyChanged("InvoiceRowTaxSum")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowSumWithoutTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowSumWithoutTax() As Decimal
    Get
      Return Me._InvoiceRowSumWithoutTax
    End Get
    Set(ByVal value As Decimal)
      If ((Me._InvoiceRowSumWithoutTax = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowSumWithoutTax = value
        Me.SendPropertyChanged("InvoiceRowSumWithoutTax")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowSumWithTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowSumWithTax() As Decimal
    Get
      Return Me._InvoiceRowSumWithTax
    End Get
    Set(ByVal value As Decimal)
      If ((Me._InvoiceRowSumWithTax = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowSumWithTax = value
        Me.SendPropertyChanged("InvoiceRowSumWithTax")
      End If
    End Set
  End Property

  <Association(Name:="v_invoice_v_invoicerow", Storage:="_v_invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True)>
  Public Property v_invoice() As v_invoice
    Get
      Return Me._v_invoice.Entity
    End Get
    Set(ByVal value As v_invoice)
      Dim previousValue As v_invoice = Me._v_invoice.Entity
      ' The setter also runs when the reference was never loaded or assigned. Assigning Nothing to
      ' a fresh row therefore still marks the reference as assigned, which afterwards blocks
      ' direct InvoiceNumber changes.
      If ((Object.Equals(previousValue, value) = False) OrElse (Me._v_invoice.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        ' Detaches from the old parent first, so the row is never listed under two invoices at
        ' once.
        If ((previousValue Is Nothing) = False) Then
          Me._v_invoice.Entity = Nothing
          previousValue.v_invoicerows.Remove(Me)
        End If
        Me._v_invoice.Entity = value
        If ((value Is Nothing) = False) Then
          value.v_invoicerows.Add(Me)
          ' Writes the storage field directly rather than through the InvoiceNumber setter. That
          ' setter would throw now that the reference has a value, and no InvoiceNumber change
          ' event is raised here.
          Me._InvoiceNumber = value.InvoiceNumber
        Else
          ' Nothing converts to 0 for Integer. For example, clearing the parent of a row of
          ' invoice 1001 leaves its InvoiceNumber at 0.
          Me._InvoiceNumber = CType(Nothing, Integer)
        End If
        Me.SendPropertyChanged("v_invoice")
      End If
    End Set
  End Property

  Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  Protected Overridable Sub SendPropertyChanging()
    ' Checks the hidden delegate behind the event, so nothing is raised when no handler is
    ' attached.
    If ((Me.PropertyChangingEvent Is Nothing) = False) Then
      RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End If
  End Sub

  Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
    If ((Me.PropertyChangedEvent Is Nothing) = False) Then
      ' Unlike the changing event, each changed event gets new args carrying the property's name.
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End If
  End Sub

  ''' <summary>
  ''' Casts the context to DatabaseDataContext, which throws InvalidCastException for any other
  ''' context type. The query is deferred and runs only when enumerated. For example, iInvoiceNumber
  ''' 1001 yields every row whose InvoiceNumber is 1001, or an empty sequence if there are none.
  ''' </summary>
  Public Shared Function GetAllRecordsByInvoiceNumber(ByRef oDataContext As DataContext, ByVal iInvoiceNumber As Integer) As IEnumerable(Of v_invoicerow)
    Return From ov_InvoiceRow In CType(oDataContext, DatabaseDataContext).v_invoicerows Where ov_InvoiceRow.InvoiceNumber = iInvoiceNumber Select ov_InvoiceRow
  End Function

End Class
