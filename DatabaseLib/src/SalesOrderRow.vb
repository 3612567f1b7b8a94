' Maps one row of the dbo.SalesOrderRows table through LINQ to SQL attribute mapping and keeps its
' totals current as fields change. Each column setter raises changing and changed events only when
' the value really differs. Quantity, price, tax and discount setters then call Recalculate, which
' hands the row to cObjectCalculator and then asks the parent SalesOrder to recalculate. The
' SalesOrder reference and the SalesOrderDeliveries set keep both sides of each relation in step
' through the attach and detach callbacks. Read-only helpers add delivered and outstanding
' quantities and stock figures fetched through a separate data context, and SetProduct fills a row
' from a Product, converting the price between tax-inclusive and tax-exclusive forms.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports BaseLinqLib

<Table(Name:="dbo.SalesOrderRows")>
Public Class SalesOrderRow
    Inherits cBaseLinq
    'Implements classes ' needed for lazy update purpose
    Implements INotifyPropertyChanging
    Implements INotifyPropertyChanged

    'Private variables 
    Private _SalesOrderRowNumber As Integer
    ''' <summary>
    ''' Foreign key to the parent order. While _SalesOrder holds a loaded or assigned entity, this
    ''' is changed only through the SalesOrder property, which copies the order's number here.
    ''' </summary>
    Private _SalesOrderNumber As Integer
    Private _ProductCode As String
    Private _ProductName As String
    Private _SalesOrderRowInfo As String
    Private _SalesOrderRowAmount As Decimal
    Private _SalesOrderDeliveredRowAmount As Decimal
    Private _SalesOrderRowUnit As String
    Private _SalesOrderRowPrice As Decimal
    Private _SalesOrderRowTaxPercentage As Decimal
    Private _SalesOrderRowTaxSum As Decimal
    Private _SalesOrderRowSumWithoutTax As Decimal
    Private _SalesOrderRowSumWithTax As Decimal
    Private _SalesOrderRowAccount As String
    Private _SalesOrderRowCostCenter As String
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _EditDateTime As Date?
    Private _EditUser As String
    Private _SalesOrderRowDiscountPercentage As Decimal?
    Private _SalesOrderRowDiscountAmount As Decimal?
    Private _SalesOrderRowNotes As String
    ''' <summary>
    ''' Child deliveries. They are created in the constructor with callbacks so that adding or
    ''' removing a delivery also sets or clears that delivery's back reference.
    ''' </summary>
    Private _SalesOrderDeliveries As EntitySet(Of SalesOrderDelivery)
    ''' <summary>
    ''' Parent order reference. HasLoadedOrAssignedValue on it decides whether SalesOrderNumber can
    ''' still be set directly.
    ''' </summary>
    Private _SalesOrder As EntityRef(Of SalesOrder)

#Region "Notify Property Actions for data binding"
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' One shared instance is reused for every PropertyChanging event. Its property name is empty,
    ''' so listeners learn only that some property of this row is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As New PropertyChangingEventArgs(String.Empty)
#End Region

#Region " Event Actions "
    'Constructor
    Public Sub New()
        ' The relation holders are built before OnCreated runs. OnCreated sets the tax percentage,
        ' which triggers Recalculate, which reads SalesOrder through _SalesOrder, so that field
        ' has to exist first.
        Me._SalesOrderDeliveries = New EntitySet(Of SalesOrderDelivery)(AddressOf Me.attach_SalesOrderDeliveries, AddressOf Me.detach_SalesOrderDeliveries)
        Me._SalesOrder = New EntityRef(Of SalesOrder)()
        OnCreated()
    End Sub

#End Region

#Region " Notify property changed actions "
    '''''''''''''''' Defines all Notify Property Actions for Data binding
    <Column(Storage:="_SalesOrderRowNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, _
    IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderRowNumber() As Integer
        Get
            Return Me._SalesOrderRowNumber
        End Get
        Set(ByVal value As Integer)
            ' Every column setter follows this pattern: compare, raise PropertyChanging, store,
            ' raise PropertyChanged. Assigning an equal value raises no events and triggers no
            ' recalculation.
            If ((Me._SalesOrderRowNumber = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowNumber = value
                Me.SendPropertyChanged("SalesOrderRowNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' All mapped columns use UpdateCheck.Never, so updates are sent without comparing the row's
    ''' original column values for concurrency.
    ''' </summary>
    <Column(Storage:="_SalesOrderNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderNumber() As Integer
        Get
            Return Me._SalesOrderNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._SalesOrderNumber = value) _
                        = False) Then
                ' LINQ to SQL forbids changing the key while the order entity is loaded or
                ' assigned. In that case the SalesOrder property is set instead, and it updates
                ' this number itself.
                If Me._SalesOrder.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._SalesOrderNumber = value
                Me.SendPropertyChanged("SalesOrderNumber")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductCode", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ProductCode() As String
        Get
            Return Me._ProductCode
        End Get
        Set(ByVal value As String)
            ' String.Equals here is ordinal and case sensitive, so changing "abc" to "ABC" counts
            ' as a change. Two Nothing values compare as equal.
            If (String.Equals(Me._ProductCode, value) = False) Then
                Me.SendPropertyChanging()
                Me._ProductCode = value
                Me.SendPropertyChanged("ProductCode")
            End If
        End Set
    End Property

    <Column(Storage:="_ProductName", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)> _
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

    <Column(Storage:="_SalesOrderRowInfo", DbType:="NVarChar(500)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowInfo() As String
        Get
            Return Me._SalesOrderRowInfo
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SalesOrderRowInfo, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowInfo = value
                Me.SendPropertyChanged("SalesOrderRowInfo")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowAmount", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowAmount() As Decimal
        Get
            Return Me._SalesOrderRowAmount
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderRowAmount = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowAmount = value
                Me.SendPropertyChanged("SalesOrderRowAmount")
                ' Recalculation runs after the changed event, so the calculator already sees the
                ' new quantity.
                Me.OnSalesOrderRowAmountChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored delivered quantity column. It is separate from the computed DeliveredAmount property,
    ''' which sums the loaded deliveries instead.
    ''' </summary>
    <Column(Storage:="_SalesOrderDeliveredRowAmount", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderDeliveredRowAmount() As Decimal
        Get
            Return Me._SalesOrderDeliveredRowAmount
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderDeliveredRowAmount = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderDeliveredRowAmount = value
                Me.SendPropertyChanged("SalesOrderDeliveredRowAmount")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowUnit", DbType:="VarChar(5)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowUnit() As String
        Get
            Return Me._SalesOrderRowUnit
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SalesOrderRowUnit, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowUnit = value
                Me.SendPropertyChanged("SalesOrderRowUnit")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowPrice", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowPrice() As Decimal
        Get
            Return Me._SalesOrderRowPrice
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderRowPrice = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowPrice = value
                Me.SendPropertyChanged("SalesOrderRowPrice")
                Me.OnSalesOrderRowPriceChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowTaxPercentage", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowTaxPercentage() As Decimal
        Get
            Return Me._SalesOrderRowTaxPercentage
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderRowTaxPercentage = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowTaxPercentage = value
                Me.SendPropertyChanged("SalesOrderRowTaxPercentage")
                Me.OnSalesOrderRowTaxPercentageChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowTaxSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowTaxSum() As Decimal
        Get
            Return Me._SalesOrderRowTaxSum
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderRowTaxSum = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowTaxSum = value
                Me.SendPropertyChanged("SalesOrderRowTaxSum")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowSumWithoutTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowSumWithoutTax() As Decimal
        Get
            Return Me._SalesOrderRowSumWithoutTax
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderRowSumWithoutTax = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowSumWithoutTax = value
                Me.SendPropertyChanged("SalesOrderRowSumWithoutTax")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowSumWithTax", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowSumWithTax() As Decimal
        Get
            Return Me._SalesOrderRowSumWithTax
        End Get
        Set(ByVal value As Decimal)
            If ((Me._SalesOrderRowSumWithTax = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowSumWithTax = value
                Me.SendPropertyChanged("SalesOrderRowSumWithTax")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowAccount", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowAccount() As String
        Get
            Return Me._SalesOrderRowAccount
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SalesOrderRowAccount, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowAccount = value
                Me.SendPropertyChanged("SalesOrderRowAccount")
                ' Unlike the other hooks, this one does not recalculate directly. It may change
                ' the tax percentage, and that setter then triggers Recalculate when the
                ' percentage actually differs.
                Me.OnSalesOrderRowAccountChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowCostCenter", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowCostCenter() As String
        Get
            Return Me._SalesOrderRowCostCenter
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SalesOrderRowCostCenter, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowCostCenter = value
                Me.SendPropertyChanged("SalesOrderRowCostCenter")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the column is database generated, LINQ to SQL leaves it out of the INSERT. The value
    ''' set in OnCreated exists only on the in-memory object.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If ((Me._CreatedDateTime = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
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

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property EditDateTime() As Date?
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As Date?)
            ' Nullable Equals treats two Nothing values as equal and Nothing against a value as
            ' different, so clearing a set date raises events.
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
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

    <Column(Storage:="_SalesOrderRowDiscountPercentage", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowDiscountPercentage() As Decimal?
        Get
            Return Me._SalesOrderRowDiscountPercentage
        End Get
        Set(ByVal value As Decimal?)
            If (Me._SalesOrderRowDiscountPercentage.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowDiscountPercentage = value
                Me.SendPropertyChanged("SalesOrderRowDiscountPercentage")
                ' Only the discount percentage triggers recalculation. Setting the discount amount
                ' just stores the value.
                Me.OnSalesOrderRowDiscountPercentageChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowDiscountAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowDiscountAmount() As Decimal?
        Get
            Return Me._SalesOrderRowDiscountAmount
        End Get
        Set(ByVal value As Decimal?)
            If (Me._SalesOrderRowDiscountAmount.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowDiscountAmount = value
                Me.SendPropertyChanged("SalesOrderRowDiscountAmount")
            End If
        End Set
    End Property

    <Column(Storage:="_SalesOrderRowNotes", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property SalesOrderRowNotes() As String
        Get
            Return Me._SalesOrderRowNotes
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SalesOrderRowNotes, value) = False) Then
                Me.SendPropertyChanging()
                Me._SalesOrderRowNotes = value
                Me.SendPropertyChanged("SalesOrderRowNotes")
            End If
        End Set
    End Property

    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = True) Then
            ' The single shared empty-name event args from the field above are passed here, never
            ' a per-property instance.
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

#End Region

#Region "Associations"
    ''''''''''''''''''''''''''''''''''''''''''''' Defines all Associations
    <Association(Name:="SalesOrderRow_SalesOrderDelivery", Storage:="_SalesOrderDeliveries", ThisKey:="SalesOrderRowNumber", OtherKey:="SalesOrderRowNumber")> _
    Public Property SalesOrderDeliveries() As EntitySet(Of SalesOrderDelivery)
        Get
            Return Me._SalesOrderDeliveries
        End Get
        Set(ByVal value As EntitySet(Of SalesOrderDelivery))
            ' Assign replaces the contents of the existing EntitySet rather than swapping the
            ' instance, so the attach and detach callbacks stay connected.
            Me._SalesOrderDeliveries.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' DeleteOnNull means that setting SalesOrder to Nothing on a tracked row marks this row for
    ''' deletion at SubmitChanges, instead of leaving an orphan.
    ''' </summary>
    <Association(Name:="SalesOrder_SalesOrderRow", Storage:="_SalesOrder", ThisKey:="SalesOrderNumber", OtherKey:="SalesOrderNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")> _
    Public Property [SalesOrder]() As SalesOrder
        Get
            Return Me._SalesOrder.Entity
        End Get
        Set(ByVal value As SalesOrder)
            Dim previousValue As SalesOrder = Me._SalesOrder.Entity
            ' The setter proceeds when the order differs, or when the reference was never loaded
            ' or assigned. The second case allows the first assignment even when the value is
            ' Nothing.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._SalesOrder.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((Not (previousValue) Is Nothing) _
                            = True) Then
                    ' The reference is cleared before removing this row from the old order's
                    ' collection. If that removal sets this row's SalesOrder back to Nothing, the
                    ' setter sees an equal value and stops instead of recursing.
                    Me._SalesOrder.Entity = Nothing
                    previousValue.SalesOrderRows.Remove(Me)
                End If
                Me._SalesOrder.Entity = value
                If ((Not (value) Is Nothing) _
                            = True) Then
                    value.SalesOrderRows.Add(Me)
                    ' The key is copied from the new order, keeping SalesOrderNumber consistent
                    ' with the reference without going through its guarded setter.
                    Me._SalesOrderNumber = value.SalesOrderNumber
                Else
                    ' Nothing assigned to an Integer stores 0, so a detached row carries order
                    ' number 0.
                    Me._SalesOrderNumber = Nothing
                End If
                Me.SendPropertyChanged("SalesOrder")
            End If
        End Set
    End Property
#End Region

#Region "Attach Detach"
    ''' <summary>
    ''' Called by the EntitySet when a delivery is added. It raises this row's changing event and
    ''' points the delivery back at this row.
    ''' </summary>
    Private Sub attach_SalesOrderDeliveries(ByVal entity As SalesOrderDelivery)
        Me.SendPropertyChanging()
        entity.SalesOrderRow = Me
    End Sub

    ''' <summary>
    ''' Called by the EntitySet when a delivery is removed. It clears the delivery's back reference
    ''' to this row.
    ''' </summary>
    Private Sub detach_SalesOrderDeliveries(ByVal entity As SalesOrderDelivery)
        Me.SendPropertyChanging()
        entity.SalesOrderRow = Nothing
    End Sub

#End Region

#Region " UserDefined Properties & Calculated Properties "

    Public ReadOnly Property DeliveredAmount As Decimal
        Get
            ' Sums SalesOrderDeliveryAmount over the deliveries in the set, which loads them if
            ' needed, and passes the result through ConvDec with 0 as the fallback. For example,
            ' deliveries of 3 and 2 give 5, and an empty set sums to 0.
            Return CommonLib.Conversions.ConvDec(SalesOrderDeliveries.Sum(Function(DeliveryAmount) DeliveryAmount.SalesOrderDeliveryAmount), 0)
        End Get
    End Property

    ''' <summary>
    ''' Cached outstanding quantity. Once computed or set, it is not recomputed when the row amount
    ''' or the deliveries change.
    ''' </summary>
    Private m_dAmountToBeDelivered As Decimal?
    Public Property AmountToBeDelivered As Decimal
        Get
            If Not m_dAmountToBeDelivered.HasValue Then
                ' Ordered minus delivered, floored at zero. For example, amount 10 with 4
                ' delivered gives 6, and amount 10 with 12 delivered gives 0 rather than -2.
                Dim dAmount As Decimal = SalesOrderRowAmount - DeliveredAmount
                If dAmount <= 0 Then
                    dAmount = 0
                End If
                m_dAmountToBeDelivered = dAmount
            End If
            Return m_dAmountToBeDelivered
        End Get
        Set(value As Decimal)
            m_dAmountToBeDelivered = value
        End Set
    End Property

    ''' <summary>
    ''' The product found by ProductCode and the context used to fetch it are shared by the three
    ''' stock properties below. Whichever property is read first performs the lookup for all three.
    ''' </summary>
    Private m_oProductStock As Product = Nothing
    Private m_oProductDataContext As DatabaseDataContext = Nothing
    Public ReadOnly Property ProductStockAmount As Decimal?
        Get
            If m_oProductDataContext Is Nothing Then
                ' A separate context from GetDatacontext is used here, so the product read for
                ' stock figures is not the instance tracked by whatever context loaded this row.
                m_oProductDataContext = DatabaseDataContext.GetDatacontext("")
            End If
            If m_oProductStock Is Nothing Then
                ' The lookup is cached only when it finds a product. If none matches, the field
                ' stays Nothing and each read queries again. A later change to ProductCode does
                ' not refresh a product that was already cached.
                m_oProductStock = Product.GetRecordByProductCode(m_oProductDataContext, ProductCode)
            End If
            If Not m_oProductStock Is Nothing Then
                Return m_oProductStock.ProductStockAmount
            Else
                ' Returns Nothing rather than 0 when no product matches the code, so callers can
                ' tell "unknown" from "zero stock".
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ProductIncomingAmount As Decimal?
        Get
            If m_oProductDataContext Is Nothing Then
                m_oProductDataContext = DatabaseDataContext.GetDatacontext("")
            End If
            If m_oProductStock Is Nothing Then
                m_oProductStock = Product.GetRecordByProductCode(m_oProductDataContext, ProductCode)
            End If
            If Not m_oProductStock Is Nothing Then
                Return m_oProductStock.ProductIncomingAmount
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ProductOutgoingAmount As Decimal?
        Get
            If m_oProductDataContext Is Nothing Then
                m_oProductDataContext = DatabaseDataContext.GetDatacontext("")
            End If
            If m_oProductStock Is Nothing Then
                m_oProductStock = Product.GetRecordByProductCode(m_oProductDataContext, ProductCode)
            End If
            If Not m_oProductStock Is Nothing Then
                Return m_oProductStock.ProductOutgoingAmount
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " GetRecord functions "
    ''' <summary>
    ''' FirstOrDefault returns Nothing when no row has this number.
    ''' </summary>
    Public Shared Function GetRecordBySalesOrderRowNumber(ByRef oDataContext As DatabaseDataContext, iSalesOrderRowNumber As Integer) As SalesOrderRow
        Return (From s In oDataContext.SalesOrderRows Where s.SalesOrderRowNumber = iSalesOrderRowNumber).FirstOrDefault
    End Function
    ''' <summary>
    ''' The query is deferred and runs only when enumerated, so the context must still be usable
    ''' then. The context is cast to DatabaseDataContext, so passing any other DataContext type
    ''' fails with an invalid cast.
    ''' </summary>
    Public Shared Function GetAllRecordsBySalesOrderNumber(ByRef oDataContext As DataContext, iSalesOrderNumber As Integer) As IEnumerable(Of SalesOrderRow)
        Return From oSalesOrderRow In CType(oDataContext, DatabaseDataContext).SalesOrderRows Where oSalesOrderRow.SalesOrderNumber = iSalesOrderNumber Select oSalesOrderRow
    End Function

#End Region

#Region "OnCreated Function"
    ''' <summary>
    ''' Runs from the constructor for every new instance, including rows materialized by queries.
    ''' Those creation values are then overwritten by the loaded columns.
    ''' </summary>
    Private Sub OnCreated()
        CreatedDateTime = Now
        CreatedUser = "-"
        ' Setting the tax percentage here already calls Recalculate on the fresh row. At that
        ' point SalesOrder is still Nothing, so no parent recalculation happens.
        Me.SalesOrderRowTaxPercentage = CommonLib.SettingManager.DefaultTaxRate
    End Sub
#End Region

#Region " CalculateData"
    ''' <summary>
    ''' The row is calculated first, then its order, which sees the updated row totals. The flag
    ''' tells the order the call comes from a related object. A row called with True skips notifying
    ''' its order, so recalculation between order and rows can stop instead of looping.
    ''' </summary>
    Public Overrides Sub Recalculate(Optional ByVal bCalledFromRelatedObject As Boolean = False)
        MyBase.Recalculate()
        cObjectCalculator.CalculateRow(Me)
        If Not Me.SalesOrder Is Nothing Then
            If Not bCalledFromRelatedObject Then
                Me.SalesOrder.Recalculate(True)
            End If
        End If
    End Sub

    Private Sub OnSalesOrderRowAmountChanged()
        Recalculate()
    End Sub

    Private Sub OnSalesOrderRowPriceChanged()
        Recalculate()
    End Sub

    Private Sub OnSalesOrderRowTaxPercentageChanged()
        Recalculate()
    End Sub

    Private Sub OnSalesOrderRowDiscountPercentageChanged()
        Recalculate()
    End Sub

    Private Sub OnSalesOrderRowAccountChanged()
        ' Looks up the new account number in the cached list of sales accounts. The row's tax
        ' percentage is replaced only when a matching account exists and defines a tax percentage;
        ' otherwise it is left unchanged.
        Dim oSettingsAccount As ACCOUNT = (From a In ACCOUNT._AccountsForSalesCache Where a.AccountNumber = Me.SalesOrderRowAccount).FirstOrDefault
        If Not oSettingsAccount Is Nothing AndAlso oSettingsAccount.AccountTaxPercentage IsNot Nothing Then
            SalesOrderRowTaxPercentage = oSettingsAccount.AccountTaxPercentage
        End If
    End Sub
#End Region

    Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
    End Sub

#Region " Setters "
    ''' <summary>
    ''' Fills the row from a product. Each assignment fires its own setter, so Recalculate may run
    ''' several times during the call. Passing Nothing for the product leaves the row untouched.
    ''' </summary>
    Public Sub SetProduct(oProduct As Product, Optional iAmount As Decimal = 1, Optional dPrice As Decimal = Nothing, Optional dDiscountPercentage As Decimal? = Nothing, Optional bInvoicePricesIncludeTax As Boolean? = Nothing)
        If Not oProduct Is Nothing Then
            Me.ProductCode = oProduct.ProductCode
            Me.ProductName = oProduct.ProductName
            ' The account is set before the tax percentage, so any rate taken from the account
            ' lookup is overwritten by the product's rate further down.
            Me.SalesOrderRowAccount = oProduct.ProductAccountOrDefault
            Me.SalesOrderRowUnit = oProduct.ProductUnit
            Me.SalesOrderRowAmount = iAmount
            Dim dUnitPrice As Decimal = Nothing
            ' In Visual Basic a Decimal compared with Nothing is compared with 0. An explicit
            ' price of 0 therefore falls back to the product's price, and a missing product price
            ' gives 0.
            If dPrice <> Nothing Then
                dUnitPrice = dPrice
            Else
                dUnitPrice = oProduct.ProductPrice.GetValueOrDefault
            End If
            Me.SalesOrderRowPrice = dUnitPrice
            ' When the caller does not say whether prices include tax, the parent order's setting
            ' is used. Without an order the global setting is used, and True is used if reading
            ' that setting throws. From here on the value is never Nothing, so .Value is safe to
            ' read below.
            If bInvoicePricesIncludeTax Is Nothing Then
                If Me.SalesOrder Is Nothing Then
                    Try
                        bInvoicePricesIncludeTax = CommonLib.SettingManager.PricesIncludeTax
                    Catch ex As Exception
                        bInvoicePricesIncludeTax = True
                    End Try
                Else
                    bInvoicePricesIncludeTax = Me.SalesOrder.PricesIncludeTax
                End If
            End If
            'Tapa numero 1
            If bInvoicePricesIncludeTax.Value And Not oProduct.PricesIncludeTax Then
                Me.SalesOrderRowPrice = dUnitPrice + cObjectCalculator.CalculateTaxSum(dUnitPrice, oProduct.ProductTaxPercentage, oProduct.PricesIncludeTax)
                'Tapa numero 2
            ElseIf Not bInvoicePricesIncludeTax.Value And oProduct.PricesIncludeTax Then
                Me.SalesOrderRowPrice = cObjectCalculator.CalculateSumWithoutTax(dUnitPrice, oProduct.ProductTaxPercentage, oProduct.PricesIncludeTax)
            End If
            ' The tax percentage is set after the price, so the recalculation triggered by the
            ' price change still uses the earlier rate, and this line then recalculates with the
            ' product's rate.
            Me.SalesOrderRowTaxPercentage = oProduct.ProductTaxPercentage
            Me.SalesOrderRowCostCenter = oProduct.ProductCostCenter
            ' Assigned unconditionally, so calling without a discount clears any discount already
            ' on the row.
            Me.SalesOrderRowDiscountPercentage = dDiscountPercentage
        End If
    End Sub

#End Region

    End Class
