' Maps one line of a contract invoice to the ContractInvoiceRows table through LINQ to SQL,
' holding product, amount, price, tax, discount, computed sums, account, cost center and audit
' fields. Every column setter acts only on a real change, raises the changing and changed events,
' and for amount, price, tax percentage and discount percentage runs Recalculate. Recalculate has
' cObjectCalculator fill the row's sums and then recalculates the parent ContractInvoice. Setting
' the account can pull a tax rate from the sales-account cache, which recalculates again.
' SetProduct fills a row from a Product, moving its price between tax-inclusive and net form, and
' ConvertToInvoiceRow copies the row into a new InvoiceRow queued for insertion.
Imports BaseLinqLib
Imports FinvoiceLib.cFinvoiceObjects
Imports BaseLinqLib.cObject
Imports CommonLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<TableAttribute(Name:="dbo.ContractInvoiceRows")>
Public Class ContractInvoiceRow
  Inherits cBaseLinq
  Implements INotifyPropertyChanging, INotifyPropertyChanged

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
  Private _InvoiceRowAccount As String
  Private _InvoiceRowCostCenter As String
  Private _CreatedDateTime As Date
  Private _CreatedUser As String
  Private _EditDateTime As Date?
  Private _EditUser As String
  Private _InvoiceRowDiscountPercentage As Decimal?
  Private _InvoiceRowDiscountAmount As Decimal?
  Private _ContractInvoice As EntityRef(Of ContractInvoice)

  ''' <summary>
  ''' Shared and reused by every PropertyChanging event; its property name is empty, so listeners
  ''' are not told which property is about to change.
  ''' </summary>
  Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

  Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region " External object methods"

  ''' <summary>
  ''' Returns the row with this primary key, or Nothing when none matches; FirstOrDefault runs the
  ''' query at once.
  ''' </summary>
  Public Shared Function GetRecordByInvoiceRowNumber(ByRef oDataContext As DatabaseDataContext, ByVal iInvoiceRowNumber As Integer) As ContractInvoiceRow
    Return (From i In oDataContext.ContractInvoiceRows Where i.InvoiceRowNumber = iInvoiceRowNumber).FirstOrDefault()
  End Function

  ''' <summary>
  ''' Returns a deferred query that runs only when enumerated, so the context must still be usable
  ''' then; passing a DataContext that is not a DatabaseDataContext makes the cast throw.
  ''' </summary>
  Public Shared Function GetAllRecordsByInvoiceNumber(ByRef oDataContext As DataContext, ByVal iInvoiceNumber As Integer) As IEnumerable(Of ContractInvoiceRow)
    Return From oInvoiceRow In CType(oDataContext, DatabaseDataContext).ContractInvoiceRows Where oInvoiceRow.InvoiceNumber = iInvoiceNumber Select oInvoiceRow
  End Function

#End Region

#Region " Création"
  ''' <summary>
  ''' Called from the constructor, so these defaults exist before LINQ to SQL fills a loaded row.
  ''' CreatedDateTime and CreatedUser are marked IsDbGenerated, so the database supplies the stored
  ''' values on insert.
  ''' </summary>
  Private Sub OnCreated()
    CreatedDateTime = Now
    CreatedUser = "-"
    ' Goes through the property setter, so a non-zero default already runs Recalculate on a row
    ' that has no parent invoice yet.
    InvoiceRowTaxPercentage = CDec(SettingManager.DefaultTaxRate)
  End Sub

#End Region

#Region "Calculations"
  ''' <summary>
  ''' Order matters: base logic first, then the calculator fills this row's sums, then the parent
  ''' totals are refreshed from them. The parent is called only when this call did not itself come
  ''' from a related object, and it is passed True, so a parent that recalculates its rows with True
  ''' does not bounce back up.
  ''' </summary>
  Public Overrides Sub Recalculate(Optional ByVal bCalledFromRelatedObject As Boolean = False)
    MyBase.Recalculate(bCalledFromRelatedObject)

    cObjectCalculator.CalculateRow(Me)

    ' add row total to invoice
    If Not ContractInvoice Is Nothing Then
      If Not bCalledFromRelatedObject Then
        ContractInvoice.Recalculate(True)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reached only from the InvoiceRowAmount setter after the new value is stored and announced, so
  ''' the recalculation sees the new amount.
  ''' </summary>
  Private Sub OnInvoiceRowAmountChanged()
    Me.Recalculate()
  End Sub

  ''' <summary>
  ''' Reached from the InvoiceRowPrice setter; SetProduct may trigger it two or three times while it
  ''' adjusts the price.
  ''' </summary>
  Private Sub OnInvoiceRowPriceChanged()
    Me.Recalculate()
  End Sub

  ''' <summary>
  ''' Reached from the tax percentage setter, including when OnInvoiceRowAccountChanged copies an
  ''' account's tax rate.
  ''' </summary>
  Private Sub OnInvoiceRowTaxPercentageChanged()
    Me.Recalculate()
  End Sub

  ''' <summary>
  ''' Reached when the discount changes, including to or from Nothing.
  ''' </summary>
  Private Sub OnInvoiceRowDiscountPercentageChanged()
    Me.Recalculate()
  End Sub

  ''' <summary>
  ''' Looks the new account number up in the shared sales-account cache. Only a found account with a
  ''' tax percentage changes the row; an unknown account or one without a rate leaves the current
  ''' rate. Setting the rate goes through its setter and recalculates the row.
  ''' </summary>
  Private Sub OnInvoiceRowAccountChanged()
    Dim oAccount As ACCOUNT = (From a In ACCOUNT._AccountsForSalesCache Select a Where a.AccountNumber = InvoiceRowAccount).FirstOrDefault

    If Not oAccount Is Nothing Then
      If oAccount.AccountTaxPercentage.HasValue Then
        InvoiceRowTaxPercentage = oAccount.AccountTaxPercentage.Value
      End If
    End If
  End Sub

#End Region

#Region " Validate"
  Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)

  End Sub
#End Region

#Region "Product functions"
  ''' <summary>
  ''' Fills the row from a product; a Nothing product leaves the row untouched. Each assignment goes
  ''' through a setter, so recalculation can run several times before the method ends.
  ''' </summary>
  Public Sub SetProduct(ByVal oProduct As Product,
                               Optional ByVal iAmount As Decimal = 1,
                               Optional ByVal dPrice As Decimal = 0,
                               Optional ByVal dDiscountPercentage As Decimal? = Nothing,
                               Optional ByVal bInvoicePricesIncludeTax As Boolean? = Nothing)
    If oProduct Is Nothing Then Exit Sub

    ProductCode = oProduct.ProductCode
    ProductName = oProduct.ProductName
    ' Set before the tax percentage, so a rate copied here from the account is later overwritten
    ' by the product's own rate.
    InvoiceRowAccount = oProduct.ProductAccountOrDefault
    InvoiceRowUnit = oProduct.ProductUnit
    InvoiceRowAmount = iAmount

    Dim dRowPrice As Decimal

    ' Setting row price
    dRowPrice = 0
    ' A non-zero dPrice overrides the product price; zero means use the product price, so an
    ' explicit price of 0 cannot be forced this way. With dPrice 0 and no product price the row
    ' price is 0.
    If dPrice <> 0 Then
      dRowPrice = dPrice
    Else
      dRowPrice = oProduct.ProductPrice.GetValueOrDefault
    End If

    ' Stored now so the row keeps the base price when neither tax branch below applies.
    InvoiceRowPrice = dRowPrice ' temporary set price to optimized row price

    ' determine whether invoice prices include tax
    If bInvoicePricesIncludeTax Is Nothing Then
      If ContractInvoice Is Nothing Then
        Try
          bInvoicePricesIncludeTax = SettingManager.PricesIncludeTax
        Catch ex As Exception
          bInvoicePricesIncludeTax = True
        End Try
      Else
        bInvoicePricesIncludeTax = Me.ContractInvoice.PricesIncludeTax
      End If
    End If

    ' Determining whether to calculate price with tax or w/o tax
    Dim bChargeWithTax As Boolean? = If(oProduct.PricesIncludeTax = True, False, bInvoicePricesIncludeTax) ' do not correct price if already includes tax
    ' Four cases: product and invoice both tax-inclusive leave the price as is; a product price
    ' not marked tax-inclusive on a tax-inclusive invoice gets tax added; a tax-inclusive product
    ' price on a net invoice has tax removed; both net leave it as is. A product price already
    ' including tax is never increased.
    Dim bChargeWOTax As Boolean? = If(oProduct.PricesIncludeTax = True AndAlso bInvoicePricesIncludeTax IsNot Nothing, Not bInvoicePricesIncludeTax, Nothing)

    ' With a net price of 100 and a tax sum of 24 from the calculator, the row price becomes 124.
    If bChargeWithTax Then
      InvoiceRowPrice = dRowPrice + cObjectCalculator.CalculateTaxSum(dRowPrice, oProduct.ProductTaxPercentage, oProduct.PricesIncludeTax)
    ElseIf bChargeWOTax = True Then
      InvoiceRowPrice = cObjectCalculator.CalculateSumWithoutTax(dRowPrice, oProduct.ProductTaxPercentage, oProduct.PricesIncludeTax)
    End If

    ' Overrides any rate taken from the account, so the row's rate matches the one the price
    ' adjustment used.
    InvoiceRowTaxPercentage = oProduct.ProductTaxPercentage
    InvoiceRowCostCenter = oProduct.ProductCostCenter
    ' Nothing clears any earlier discount on the row.
    InvoiceRowDiscountPercentage = dDiscountPercentage
  End Sub
#End Region

#Region " Converting"
  ''' <summary>
  ''' Builds a new InvoiceRow linked to the given invoice and queues it for insertion; nothing is
  ''' saved until SubmitChanges runs on that context.
  ''' </summary>
  Function ConvertToInvoiceRow(ByRef oInvoice As Invoice, ByRef oDataContext As DatabaseDataContext) As InvoiceRow
    Dim oInvoiceRow As New InvoiceRow
    oInvoiceRow.Invoice = oInvoice

    CopyValuesToInvoiceRow(oInvoiceRow)

    oDataContext.InvoiceRows.InsertOnSubmit(oInvoiceRow)

    Return oInvoiceRow
  End Function

  ''' <summary>
  ''' Copies only input fields; the tax sum, the two row sums, the row and invoice numbers and the
  ''' audit fields are not copied.
  ''' </summary>
  Private Sub CopyValuesToInvoiceRow(ByRef oInvoiceRow As InvoiceRow)
    oInvoiceRow.ProductCode = ProductCode
    oInvoiceRow.ProductName = ProductName
    oInvoiceRow.InvoiceRowInfo = InvoiceRowInfo
    oInvoiceRow.InvoiceRowAmount = InvoiceRowAmount
    oInvoiceRow.InvoiceRowUnit = InvoiceRowUnit
    oInvoiceRow.InvoiceRowPrice = InvoiceRowPrice
    oInvoiceRow.InvoiceRowTaxPercentage = InvoiceRowTaxPercentage
    oInvoiceRow.InvoiceRowAccount = InvoiceRowAccount
    oInvoiceRow.InvoiceRowCostCenter = InvoiceRowCostCenter
    oInvoiceRow.InvoiceRowDiscountPercentage = InvoiceRowDiscountPercentage
    oInvoiceRow.InvoiceRowDiscountAmount = InvoiceRowDiscountAmount
  End Sub

#End Region

#Region " Mapping"
  ''' <summary>
  ''' The parent reference starts with nothing loaded or assigned, which the InvoiceNumber and
  ''' ContractInvoice setters test; OnCreated then applies the defaults.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    Me._ContractInvoice = CType(Nothing, EntityRef(Of ContractInvoice))
    OnCreated()
  End Sub

  ''' <summary>
  ''' Identity key assigned by the database; it is 0 before insert, and AutoSync reads the new value
  ''' back after insert.
  ''' </summary>
  <Column(Storage:="_InvoiceRowNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowNumber() As Integer
    Get
      Return Me._InvoiceRowNumber
    End Get
    Set(ByVal value As Integer)
      ' Every setter compares first, so assigning the current value raises no events and runs no
      ' hooks.
      If ((Me._InvoiceRowNumber = value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowNumber = value
        Me.SendPropertyChanged("InvoiceRowNumber")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Foreign key to the parent invoice.
  ''' </summary>
  <Column(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceNumber() As Integer
    Get
      Return Me._InvoiceNumber
    End Get
    Set(ByVal value As Integer)
      If ((Me._InvoiceNumber = value) = False) Then
        ' Once a parent entity has been loaded or assigned the key cannot be set directly; assign
        ' ContractInvoice instead, which updates this field itself.
        If Me._ContractInvoice.HasLoadedOrAssignedValue Then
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
        Me.OnInvoiceRowAmountChanged()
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
        Me.OnInvoiceRowPriceChanged()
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
        Me.OnInvoiceRowTaxPercentageChanged()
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

  <Column(Storage:="_InvoiceRowAccount", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowAccount() As String
    Get
      Return Me._InvoiceRowAccount
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._InvoiceRowAccount, value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowAccount = value
        Me.SendPropertyChanged("InvoiceRowAccount")
        ' The account hook can change the tax percentage, which causes a second recalculation.
        Me.OnInvoiceRowAccountChanged()
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowCostCenter", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowCostCenter() As String
    Get
      Return Me._InvoiceRowCostCenter
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._InvoiceRowCostCenter, value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowCostCenter = value
        Me.SendPropertyChanged("InvoiceRowCostCenter")
      End If
    End Set
  End Property

  ''' <summary>
  ''' IsDbGenerated, so the value set in OnCreated is not what gets stored on insert.
  ''' </summary>
  <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
  Public Property CreatedDateTime() As Date
    Get
      Return Me._CreatedDateTime
    End Get
    Set(ByVal value As Date)
      If ((Me._CreatedDateTime = value) = False) Then
        Me.SendPropertyChanging()
        Me._CreatedDateTime = value
        Me.SendPropertyChanged("CreatedDateTime")
      End If
    End Set
  End Property

  <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
  Public Property CreatedUser() As String
    Get
      Return Me._CreatedUser
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._CreatedUser, value) = False) Then
        Me.SendPropertyChanging()
        Me._CreatedUser = value
        Me.SendPropertyChanged("CreatedUser")
      End If
    End Set
  End Property

  <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
  Public Property EditDateTime() As Date?
    Get
      Return Me._EditDateTime
    End Get
    Set(ByVal value As Date?)
      ' Nullable Equals treats two Nothing values as equal and Nothing against a date as
      ' different.
      If (Me._EditDateTime.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._EditDateTime = value
        Me.SendPropertyChanged("EditDateTime")
      End If
    End Set
  End Property

  <Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
  Public Property EditUser() As String
    Get
      Return Me._EditUser
    End Get
    Set(ByVal value As String)
      If (String.Equals(Me._EditUser, value) = False) Then
        Me.SendPropertyChanging()
        Me._EditUser = value
        Me.SendPropertyChanged("EditUser")
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowDiscountPercentage", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowDiscountPercentage() As Decimal?
    Get
      Return Me._InvoiceRowDiscountPercentage
    End Get
    Set(ByVal value As Decimal?)
      If (Me._InvoiceRowDiscountPercentage.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowDiscountPercentage = value
        Me.SendPropertyChanged("InvoiceRowDiscountPercentage")
        Me.OnInvoiceRowDiscountPercentageChanged()
      End If
    End Set
  End Property

  <Column(Storage:="_InvoiceRowDiscountAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
  Public Property InvoiceRowDiscountAmount() As Decimal?
    Get
      Return Me._InvoiceRowDiscountAmount
    End Get
    Set(ByVal value As Decimal?)
      If (Me._InvoiceRowDiscountAmount.Equals(value) = False) Then
        Me.SendPropertyChanging()
        Me._InvoiceRowDiscountAmount = value
        Me.SendPropertyChanged("InvoiceRowDiscountAmount")
      End If
    End Set
  End Property

  ''' <summary>
  ''' DeleteOnNull means that setting this property to Nothing makes LINQ to SQL delete the row on
  ''' submit rather than leave it orphaned.
  ''' </summary>
  <Association(Name:="ContractInvoice_ContractInvoiceRow", Storage:="_ContractInvoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
  Public Property ContractInvoice() As ContractInvoice
    Get
      Return Me._ContractInvoice.Entity
    End Get
    Set(ByVal value As ContractInvoice)
      Dim previousValue As ContractInvoice = Me._ContractInvoice.Entity
      ' The second test lets the first assignment run even when both values are Nothing, marking
      ' the reference as assigned.
      If ((Object.Equals(previousValue, value) = False) OrElse (Me._ContractInvoice.HasLoadedOrAssignedValue = False)) Then
        Me.SendPropertyChanging()
        If ((previousValue Is Nothing) = False) Then
          ' Cleared before Remove: if the old parent's collection sets this property to Nothing
          ' while removing, the setter sees Nothing on both sides and does nothing.
          Me._ContractInvoice.Entity = Nothing
          previousValue.ContractInvoiceRows.Remove(Me)
        End If
        Me._ContractInvoice.Entity = value
        If ((value Is Nothing) = False) Then
          ' Keeps the parent's collection in step with this reference in memory.
          value.ContractInvoiceRows.Add(Me)
          ' Written to the field directly because the InvoiceNumber setter would throw once the
          ' reference holds a value.
          Me._InvoiceNumber = value.InvoiceNumber
        Else
          ' Detaching leaves the key at 0.
          Me._InvoiceNumber = CType(Nothing, Integer)
        End If
        Me.SendPropertyChanged("ContractInvoice")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Raised before each field change, always with the shared empty-named arguments.
  ''' </summary>
  Protected Overridable Sub SendPropertyChanging()
    RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
  End Sub

  ''' <summary>
  ''' Creates new arguments on each call so listeners get the name of the property that changed.
  ''' </summary>
  Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub
#End Region

End Class
