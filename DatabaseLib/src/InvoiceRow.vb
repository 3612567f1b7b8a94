' Maps one row of the dbo.InvoiceRows table as a LINQ to SQL entity that belongs to an invoice and
' may also point to a sales order. Each property setter does nothing when the value is unchanged;
' otherwise it raises the changing and changed notifications around the store. Changing the
' amount, price, tax percentage or discount percentage runs Recalculate, which computes the row
' and then recalculates the parent invoice. Changing the account can overwrite the tax percentage
' from a cached account list, and that change recalculates in turn. Shared helpers query rows,
' fill a row from a product, or build a new, unattached row from a sales order row.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib
Imports CommonLib
Imports ConversionLib
Imports LemonLib

''' <summary>
''' Every mapped column here is marked UpdateCheck.Never, so LINQ to SQL compares none of these
''' column values when it checks an update for conflicts.
''' </summary>
<Table(Name:="dbo.InvoiceRows")>
Public Class InvoiceRow
    Inherits cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event,
    ''' so no new object is made per change, but listeners cannot tell from the arguments which
    ''' property is changing.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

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

    Private _EditDateTime As System.Nullable(Of Date)

    Private _EditUser As String

    Private _SalesOrderNumber As System.Nullable(Of Integer)

    Private _InvoiceRowDiscountPercentage As System.Nullable(Of Decimal)

    Private _InvoiceRowDiscountAmount As System.Nullable(Of Decimal)

    ''' <summary>
    ''' EntityRef fields hold the related entity once it has been loaded or assigned; the
    ''' foreign-key setters use HasLoadedOrAssignedValue to refuse raw key edits after that point.
    ''' </summary>
    Private _SalesOrder As EntityRef(Of SalesOrder)

    Private _Invoice As EntityRef(Of Invoice)

    Public Sub New()
        MyBase.New()
        ' EntityRef is a structure, so these lines reset both references to their default, empty
        ' state before OnCreated runs.
        Me._SalesOrder = CType(Nothing, EntityRef(Of SalesOrder))
        Me._Invoice = CType(Nothing, EntityRef(Of Invoice))
        ' OnCreated fills in the creation stamp and default tax rate, and this can already run a
        ' recalculation. At that point Invoice is Nothing, so only the row itself is computed.
        OnCreated()
    End Sub
    
    ''' <summary>
    ''' The database assigns this identity key, and AutoSync.OnInsert copies it back after insert.
    ''' Until the row is saved it keeps its default of 0.
    ''' </summary>
    <Column(Storage:="_InvoiceRowNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRowNumber() As Integer
        Get
            Return Me._InvoiceRowNumber
        End Get
        Set(ByVal value As Integer)
            ' The equality guard makes assigning the same value a no-op, so no events fire and
            ' nothing is marked changed.
            If ((Me._InvoiceRowNumber = value) _
                        = False) Then
                Me.SendPropertyChanging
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
            If ((Me._InvoiceNumber = value) _
                        = False) Then
                ' Once the Invoice reference has been loaded or assigned, the key cannot be edited
                ' directly and an exception is thrown. Change the Invoice property instead, which
                ' rewrites this key itself.
                If Me._Invoice.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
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
            ' The shared String.Equals accepts Nothing on either side, but it treats Nothing and
            ' an empty string as different, so switching between them still raises change events.
            If (String.Equals(Me._ProductCode, value) = False) Then
                Me.SendPropertyChanging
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
                Me.SendPropertyChanging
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
                Me.SendPropertyChanging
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
            If ((Me._InvoiceRowAmount = value) _
                        = False) Then
                Me.SendPropertyChanging
                Me._InvoiceRowAmount = value
                Me.SendPropertyChanged("InvoiceRowAmount")
                ' The hook runs after the changed event, so handlers of PropertyChanged see the
                ' new amount before the derived sums are recalculated.
                Me.OnInvoiceRowAmountChanged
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
                Me.SendPropertyChanging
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
            If ((Me._InvoiceRowPrice = value) _
                        = False) Then
                Me.SendPropertyChanging
                Me._InvoiceRowPrice = value
                Me.SendPropertyChanged("InvoiceRowPrice")
                ' A price change recalculates the row and its invoice in the same way as an amount
                ' change.
                Me.OnInvoiceRowPriceChanged
            End If
        End Set
    End Property
    
    <Column(Storage:="_InvoiceRowTaxPercentage", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRowTaxPercentage() As Decimal
        Get
            Return Me._InvoiceRowTaxPercentage
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceRowTaxPercentage = value) _
                        = False) Then
                Me.SendPropertyChanging
                Me._InvoiceRowTaxPercentage = value
                Me.SendPropertyChanged("InvoiceRowTaxPercentage")
                ' This is also reached indirectly when OnInvoiceRowAccountChanged or SetProduct
                ' assigns a tax rate, so each of those assignments triggers a full recalculation.
                Me.OnInvoiceRowTaxPercentageChanged
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The tax sum and the two row sums do not call Recalculate when set, so writing them cannot
    ''' loop back into the calculation.
    ''' </summary>
    <Column(Storage:="_InvoiceRowTaxSum", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRowTaxSum() As Decimal
        Get
            Return Me._InvoiceRowTaxSum
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceRowTaxSum = value) _
                        = False) Then
                Me.SendPropertyChanging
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
            If ((Me._InvoiceRowSumWithoutTax = value) _
                        = False) Then
                Me.SendPropertyChanging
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
            If ((Me._InvoiceRowSumWithTax = value) _
                        = False) Then
                Me.SendPropertyChanging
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
                Me.SendPropertyChanging
                Me._InvoiceRowAccount = value
                Me.SendPropertyChanged("InvoiceRowAccount")
                ' After a new account is stored, its cached tax setting may replace the row's tax
                ' percentage.
                Me.OnInvoiceRowAccountChanged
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
                Me.SendPropertyChanging
                Me._InvoiceRowCostCenter = value
                Me.SendPropertyChanged("InvoiceRowCostCenter")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The column is marked as generated by the database, so its stored value comes from the
    ''' database on insert. Meanwhile the value set in OnCreated gives the in-memory object a time.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If ((Me._CreatedDateTime = value) _
                        = False) Then
                Me.SendPropertyChanging
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property
    
    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=false, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging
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
            ' Nullable Equals treats two Nothing values as equal and compares the dates only when
            ' both have a value.
            If (Me._EditDateTime.Equals(value) = false) Then
                Me.SendPropertyChanging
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
                Me.SendPropertyChanging
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property
    
    <Column(Storage:="_SalesOrderNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property SalesOrderNumber() As Integer?
        Get
            Return Me._SalesOrderNumber
        End Get
        Set(ByVal value As Integer?)
            If (Me._SalesOrderNumber.Equals(value) = false) Then
                ' This is the same guard as InvoiceNumber: once the SalesOrder reference is
                ' present, change it through the SalesOrder property.
                If Me._SalesOrder.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._SalesOrderNumber = value
                Me.SendPropertyChanged("SalesOrderNumber")
            End If
        End Set
    End Property
    
    <Column(Storage:="_InvoiceRowDiscountPercentage", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRowDiscountPercentage() As Decimal?
        Get
            Return Me._InvoiceRowDiscountPercentage
        End Get
        Set(ByVal value As Decimal?)
            If (Me._InvoiceRowDiscountPercentage.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceRowDiscountPercentage = value
                Me.SendPropertyChanged("InvoiceRowDiscountPercentage")
                ' A discount percentage change recalculates the row. The discount amount below
                ' does not.
                Me.OnInvoiceRowDiscountPercentageChanged
            End If
        End Set
    End Property
    
    <Column(Storage:="_InvoiceRowDiscountAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property InvoiceRowDiscountAmount() As Decimal?
        Get
            Return Me._InvoiceRowDiscountAmount
        End Get
        Set(ByVal value As Decimal?)
            If (Me._InvoiceRowDiscountAmount.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._InvoiceRowDiscountAmount = value
                Me.SendPropertyChanged("InvoiceRowDiscountAmount")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The association keeps the nullable SalesOrderNumber key in step with the referenced order;
    ''' DeleteRule records that the database sets the key to null when the order is deleted.
    ''' </summary>
    <Association(Name:="SalesOrder_InvoiceRow", Storage:="_SalesOrder", ThisKey:="SalesOrderNumber", OtherKey:="SalesOrderNumber", IsForeignKey:=true, DeleteRule:="SET NULL")>
    Public Property SalesOrder() As SalesOrder
        Get
            Return Me._SalesOrder.Entity
        End Get
        Set(ByVal value As SalesOrder)
            Dim previousValue As SalesOrder = Me._SalesOrder.Entity
            ' The second condition lets the first assignment through even when it equals the
            ' current entity, because the reference has not yet been loaded or assigned.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._SalesOrder.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' The row is detached from the previous order's InvoiceRows before the new
                    ' order is attached, so it is never listed under both orders.
                    Me._SalesOrder.Entity = Nothing
                    previousValue.InvoiceRows.Remove(Me)
                End If
                Me._SalesOrder.Entity = value
                If (value Is Nothing) Then
                    ' Clearing the reference also clears the key, so the row ends up with no sales
                    ' order rather than with a stale number.
                    Me._SalesOrderNumber = CType(Nothing,Integer?)
                Else
                    value.InvoiceRows.Add(Me)
                    ' The key is copied from the new order so that the key and the reference agree
                    ' when changes are submitted.
                    Me._SalesOrderNumber = value.SalesOrderNumber
                End If
                Me.SendPropertyChanged("SalesOrder")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' DeleteOnNull means that setting Invoice to Nothing on a tracked row marks that row for
    ''' deletion at SubmitChanges, rather than leaving an orphan. Deleting the invoice cascades to
    ''' its rows in the database.
    ''' </summary>
    <Association(Name:="Invoice_InvoiceRow", Storage:="_Invoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>
    Public Property Invoice() As Invoice
        Get
            Return Me._Invoice.Entity
        End Get
        Set(ByVal value As Invoice)
            Dim previousValue As Invoice = Me._Invoice.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Invoice.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    Me._Invoice.Entity = Nothing
                    previousValue.InvoiceRows.Remove(Me)
                End If
                Me._Invoice.Entity = value
                If (value Is Nothing) Then
                    ' InvoiceNumber is not nullable, so clearing the reference sets the key to 0.
                    Me._InvoiceNumber = CType(Nothing,Integer)
                Else
                    value.InvoiceRows.Add(Me)
                    ' The key is taken from the new invoice. For an invoice that has not been
                    ' inserted, this is that invoice's current, unsaved number.
                    Me._InvoiceNumber = value.InvoiceNumber
                End If
                Me.SendPropertyChanged("Invoice")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging() 
        ' PropertyChangingEvent is the hidden backing field VB creates for the event. When no
        ' handler is attached, nothing is raised.
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
        
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String]) 
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            ' A new argument object carries the property name, unlike the changing event, which
            ' always sends the shared empty-name arguments.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
        
    End Sub

    ''' <summary>
    ''' The query runs at once through FirstOrDefault and returns Nothing when no row has that key.
    ''' The context is passed ByRef but never reassigned.
    ''' </summary>
    Public Shared Function GetRecordByInvoiceRowNumber(ByRef oDataContext As DatabaseDataContext, iInvoiceRowNumber As Integer) As InvoiceRow
        Return (From i In oDataContext.InvoiceRows
                Select i
                Where i.InvoiceRowNumber = iInvoiceRowNumber).FirstOrDefault
    End Function

    Public Shared Function GetAllRecordsByInvoiceNumber(ByRef oDataContext As DataContext, iInvoiceNumber As Integer) As IEnumerable(Of InvoiceRow)
        ' The parameter is a plain DataContext, so DirectCast throws InvalidCastException for any
        ' other context type. The result is a deferred query that runs each time it is enumerated,
        ' so the context must still be open then.
        Return From oInvoiceRow In DirectCast(oDataContext, DatabaseDataContext).InvoiceRows
               Where oInvoiceRow.InvoiceNumber = iInvoiceNumber
               Select oInvoiceRow
    End Function

    ''' <summary>
    ''' Called only from the constructor. It stamps the current local time and "-" as the creator,
    ''' and takes the default tax from settings.
    ''' </summary>
    Private Sub OnCreated()
        Me.CreatedDateTime = Now()
        Me.CreatedUser = "-"
        ' When the configured rate differs from 0, this assignment goes through the setter and
        ' triggers Recalculate.
        InvoiceRowTaxPercentage = CDec(SettingManager.DefaultTaxRate)
    End Sub

    ''' <summary>
    ''' The base class recalculates first, then cObjectCalculator computes this row, and finally the
    ''' parent invoice is recalculated.
    ''' </summary>
    Public Overrides Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)
        MyBase.Recalculate(bCalledFromRelatedObject)
        Dim oSelf As cBaseLinq = Me
        cObjectCalculator.CalculateRow(oSelf)
        ' When this call itself came from a related object (True), the invoice is not called
        ' again. This stops an invoice-to-row-to-invoice loop whenever the invoice recalculates
        ' its rows with the flag set.
        If Me.Invoice IsNot Nothing AndAlso bCalledFromRelatedObject = False Then
            ' Passing True tells the invoice that the request came from one of its rows.
            Me.Invoice.Recalculate(True)
        End If
    End Sub

#Region "Property Changed methods"

    Private Sub OnInvoiceRowAmountChanged()
        Recalculate()
    End Sub

    Private Sub OnInvoiceRowPriceChanged()
        Recalculate()
    End Sub

    Private Sub OnInvoiceRowTaxPercentageChanged()
        Recalculate()
    End Sub

    Private Sub OnInvoiceRowDiscountPercentageChanged()
        Recalculate()
    End Sub

    Private Sub OnInvoiceRowAccountChanged()
        ' The lookup matches the account number against the cached sales accounts. With no match,
        ' or a match without a tax setting, the current tax percentage is kept.
        Dim oAccountSetting As ACCOUNT = (From oIn In ACCOUNT._AccountsForSalesCache
                                          Where oIn.AccountNumber = InvoiceRowAccount).FirstOrDefault
        If oAccountSetting IsNot Nothing Then
            If oAccountSetting.AccountTaxPercentage IsNot Nothing Then
                ' Going through the property setter means a different rate raises events and
                ' recalculates the row.
                Me.InvoiceRowTaxPercentage = oAccountSetting.AccountTaxPercentage.Value
            End If
        End If

    End Sub

    Private Sub OnValidate(action As ChangeAction)
    End Sub

#End Region

    ''' <summary>
    ''' Fills the row from a product. A Nothing product leaves the row untouched. Each amount,
    ''' price, tax or discount assignment inside recalculates, so the row is computed several times
    ''' and the final state reflects the last assignment.
    ''' </summary>
    Public Sub SetProduct(oProduct As Product,
                          Optional iAmount As Decimal = 1,
                          Optional dPrice As Decimal = 0,
                          Optional dDiscountPercentage As Decimal? = Nothing,
                          Optional bInvoicePricesIncludeTax As Boolean? = Nothing)
        If oProduct Is Nothing Then
            Exit Sub
        End If

        Me.ProductCode = oProduct.ProductCode
        Me.ProductName = oProduct.ProductName
        ' The account is set before the tax percentage, so any rate taken from the account is
        ' overwritten later by the product's own rate.
        Me.InvoiceRowAccount = oProduct.ProductAccountOrDefault
        Me.InvoiceRowUnit = oProduct.ProductUnit
        Me.InvoiceRowAmount = iAmount
        Dim dValue As Decimal = 0
        ' A price of 0 means "use the product price", so an explicit zero price cannot be
        ' requested here. A product without a price gives 0 through GetValueOrDefault.
        If dPrice <> 0 Then
            dValue = dPrice
        Else
            dValue = oProduct.ProductPrice.GetValueOrDefault()
        End If

        Me.InvoiceRowPrice = dValue

        ' Whether prices include tax is resolved in this order: the argument, then the attached
        ' invoice, then the global setting. If reading the setting throws, the value falls back to
        ' True.
        If bInvoicePricesIncludeTax Is Nothing Then
            If Me.Invoice Is Nothing Then
                Try
                    bInvoicePricesIncludeTax = SettingManager.PricesIncludeTax
                Catch oEx As Exception
                    bInvoicePricesIncludeTax = True
                End Try
            Else
                bInvoicePricesIncludeTax = Me.Invoice.PricesIncludeTax
            End If
        End If

        ' The price is converted only when the invoice and product disagree about tax. For
        ' example, a product priced 100 without tax on a tax-inclusive invoice gets 100 plus
        ' CalculateTaxSum(100, product rate, False). When both agree, the price stays as dValue.
        If bInvoicePricesIncludeTax AndAlso Not oProduct.PricesIncludeTax Then
            Me.InvoiceRowPrice = dValue + cObjectCalculator.CalculateTaxSum(dValue, oProduct.ProductTaxPercentage, oProduct.PricesIncludeTax)

        ElseIf Not bInvoicePricesIncludeTax AndAlso oProduct.PricesIncludeTax Then
            ' In the opposite case, the tax-inclusive product price is reduced to its net value
            ' for an invoice whose prices exclude tax.
            Me.InvoiceRowPrice = cObjectCalculator.CalculateSumWithoutTax(dValue, oProduct.ProductTaxPercentage, oProduct.PricesIncludeTax)

        End If

        ' The product's rate is applied last among the tax inputs, so it wins over any rate set
        ' through the account hook.
        Me.InvoiceRowTaxPercentage = oProduct.ProductTaxPercentage
        Me.InvoiceRowCostCenter = oProduct.ProductCostCenter
        ' A Nothing discount clears any earlier discount percentage on the row.
        Me.InvoiceRowDiscountPercentage = dDiscountPercentage

    End Sub


    ''' <summary>
    ''' Builds a new row that is not attached to any invoice or sales order and has no
    ''' SalesOrderNumber; the caller must attach it. Each copied amount, price and tax assignment
    ''' runs a row-only recalculation, because Invoice is still Nothing.
    ''' </summary>
    Public Shared Function CopyFromSalesOrderRow(oSalesOrderRow As SalesOrderRow) As InvoiceRow
        Dim oInvoiceRow As New InvoiceRow
        oInvoiceRow.ProductCode = oSalesOrderRow.ProductCode
        oInvoiceRow.ProductName = oSalesOrderRow.ProductName
        oInvoiceRow.InvoiceRowInfo = oSalesOrderRow.SalesOrderRowInfo
        oInvoiceRow.InvoiceRowAmount = oSalesOrderRow.SalesOrderRowAmount

        oInvoiceRow.InvoiceRowUnit = oSalesOrderRow.SalesOrderRowUnit
        oInvoiceRow.InvoiceRowPrice = oSalesOrderRow.SalesOrderRowPrice

        ' The account is copied before the tax percentage, so the sales order row's rate replaces
        ' any rate taken from the account cache.
        oInvoiceRow.InvoiceRowAccount = oSalesOrderRow.SalesOrderRowAccount
        oInvoiceRow.InvoiceRowCostCenter = oSalesOrderRow.SalesOrderRowCostCenter

        oInvoiceRow.InvoiceRowTaxPercentage = oSalesOrderRow.SalesOrderRowTaxPercentage

        oInvoiceRow.InvoiceRowCostCenter = oSalesOrderRow.SalesOrderRowCostCenter

        oInvoiceRow.InvoiceRowDiscountPercentage = oSalesOrderRow.SalesOrderRowDiscountPercentage
        ' The discount amount is copied after the percentage's recalculation has already run, so
        ' the copied value is what remains stored.
        oInvoiceRow.InvoiceRowDiscountAmount = oSalesOrderRow.SalesOrderRowDiscountAmount

        Return oInvoiceRow

    End Function

End Class
