Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.mapping
Imports BaseLinqLib

''' <summary>
''' Maps one row of the dbo.Products table to an object for LINQ to SQL and gathers the queries and
''' workflows that act on products. Each column setter compares the new value with the stored one.
''' Only on a real change does it raise PropertyChanging before the field is written and
''' PropertyChanged after it, which is how the DataContext tracks edits. The shared query helpers
''' build on GetAllProducts, while CreateNewProduct, Duplicate and ImportProductInformations queue
''' new rows with InsertOnSubmit, so nothing reaches the database until the caller submits the
''' context. StartEditing and EndEditing set and clear an edit reservation held in EditDateTime and
''' EditUser.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Products")> _
Public Class Product
	Inherits cBaseLinq
	Implements INotifyPropertyChanging, INotifyPropertyChanged


       ''' <summary>
       ''' One shared event-args instance with an empty property name is reused for every
       ''' PropertyChanging notification, so listeners learn that something on the object is about
       ''' to change but not which property.
       ''' </summary>
       Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

	Private _ProductCode As String

	Private _ProductName As String

	Private _ProductPrice As Decimal?

	Private _ProductTaxPercentage As Decimal

	Private _ProductStockAmount As Decimal?

	Private _CreatedDateTime As Date

	Private _CreatedUser As String

	Private _EditDateTime As Date?

	Private _EditUser As String

	Private _ProductUnit As String

	Private _PricesIncludeTax As Boolean

	Private _ProductAccount As String

	Private _ProductIncomingAmount As Decimal?

	Private _ProductOutgoingAmount As Decimal?

	Private _ProductCostCenter As String

	Private _ProductInfo As String

	Private _ProductNetPrice As Decimal?

	Private _ProductProfitPercentage As Decimal?

	Private _ProductEAN As String

	''' <summary>
	''' Holds the child rows joined through ProductCode; the field is assigned only in the
	''' constructor, and the property setter refills it through Assign instead of replacing it.
	''' </summary>
	Private _ProductProductGroups As EntitySet(Of ProductProductGroup)

       ''' <summary>
       ''' Compiled once, when the class is first used, and shared by all instances; it is called
       ''' with a DatabaseDataContext and a code and yields at most one product, or an empty
       ''' sequence when the code is absent.
       ''' </summary>
       Public Shared compiled_GetRecordByPRoductCode As Func(Of DatabaseDataContext, String, IEnumerable(Of Product)) = CompiledQuery.Compile(Of DatabaseDataContext, String, IEnumerable(Of Product))(Function(db, strProductCode) From c In db.Products Where c.ProductCode = strProductCode Take 1 Select c)

	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Public Sub New()
		MyBase.New()
		' The attach and detach callbacks keep each ProductProductGroup's Product reference in
		' step as rows are added to or removed from the set.
		Me._ProductProductGroups = New EntitySet(Of ProductProductGroup)(AddressOf Me.attach_ProductProductGroups, AddressOf Me.detach_ProductProductGroups)
	End Sub

	''' <summary>
	''' ProductCode is the primary key, and like every column here it uses UpdateCheck.Never, so
	''' updates are matched on the key alone without comparing other original values for
	''' concurrency.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductCode", DbType:="NVarChar(50) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductCode() As String
           Get
               Return Me._ProductCode
           End Get
           Set(ByVal value As String)
               ' String.Equals treats two Nothing values as equal, so assigning the same value,
               ' including Nothing again, raises no events and leaves the entity unchanged in the
               ' change tracker.
               If Not String.Equals(Me._ProductCode, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductCode = value
                   Me.SendPropertyChanged("ProductCode")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductName() As String
           Get
               Return Me._ProductName
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ProductName, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductName = value
                   Me.SendPropertyChanged("ProductName")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductPrice", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductPrice() As Decimal?
           Get
               Return Me._ProductPrice
           End Get
           Set(ByVal value As Decimal?)
               ' Nullable Equals returns True for two empty values and for two equal decimals, so
               ' only a real change, such as 10 to 12 or 10 to Nothing, raises the events.
               If (Not Me._ProductPrice.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._ProductPrice = value
                   Me.SendPropertyChanged("ProductPrice")
               End If
           End Set
	End Property

	''' <summary>
	''' This value is non-nullable because the column is NOT NULL; a new Product starts at 0 until
	''' CreateNewProduct or an import assigns a tax rate.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductTaxPercentage", DbType:="Money NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductTaxPercentage() As Decimal
           Get
               Return Me._ProductTaxPercentage
           End Get
           Set(ByVal value As Decimal)
               If (Me._ProductTaxPercentage <> value) Then
                   Me.SendPropertyChanging()
                   Me._ProductTaxPercentage = value
                   Me.SendPropertyChanged("ProductTaxPercentage")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductStockAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductStockAmount() As Decimal?
           Get
               Return Me._ProductStockAmount
           End Get
           Set(ByVal value As Decimal?)
               If (Not Me._ProductStockAmount.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._ProductStockAmount = value
                   Me.SendPropertyChanged("ProductStockAmount")
               End If
           End Set
	End Property

	''' <summary>
	''' IsDbGenerated means the database supplies this value on insert and LINQ to SQL reads it back
	''' after SubmitChanges, so a value set in code before the insert is not sent.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property CreatedDateTime() As Date
           Get
               Return Me._CreatedDateTime
           End Get
           Set(ByVal value As Date)
               If (Me._CreatedDateTime <> value) Then
                   Me.SendPropertyChanging()
                   Me._CreatedDateTime = value
                   Me.SendPropertyChanged("CreatedDateTime")
               End If
           End Set
	End Property

	''' <summary>
	''' This column is also database-generated on insert, so the creating user is filled in by the
	''' database and read back after submit.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
	Public Property CreatedUser() As String
           Get
               Return Me._CreatedUser
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._CreatedUser, value) Then
                   Me.SendPropertyChanging()
                   Me._CreatedUser = value
                   Me.SendPropertyChanged("CreatedUser")
               End If
           End Set
	End Property

	''' <summary>
	''' Together with EditUser this holds the edit reservation: Nothing means the product is free,
	''' and a value means StartEditing has marked it as taken.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
	Public Property EditDateTime() As Date?
           Get
               Return Me._EditDateTime
           End Get
           Set(ByVal value As Date?)
               If (Not Me._EditDateTime.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._EditDateTime = value
                   Me.SendPropertyChanged("EditDateTime")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property EditUser() As String
           Get
               Return Me._EditUser
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._EditUser, value) Then
                   Me.SendPropertyChanging()
                   Me._EditUser = value
                   Me.SendPropertyChanged("EditUser")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductUnit", DbType:="VarChar(5)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductUnit() As String
           Get
               Return Me._ProductUnit
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ProductUnit, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductUnit = value
                   Me.SendPropertyChanged("ProductUnit")
               End If
           End Set
	End Property

	''' <summary>
	''' The column is Bit NOT NULL, so the flag is False on a new object until CreateNewProduct sets
	''' it from the settings.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PricesIncludeTax", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
	Public Property PricesIncludeTax() As Boolean
           Get
               Return Me._PricesIncludeTax
           End Get
           Set(ByVal value As Boolean)
               If (Me._PricesIncludeTax <> value) Then
                   Me.SendPropertyChanging()
                   Me._PricesIncludeTax = value
                   Me.SendPropertyChanged("PricesIncludeTax")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductAccount", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductAccount() As String
           Get
               Return Me._ProductAccount
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ProductAccount, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductAccount = value
                   Me.SendPropertyChanged("ProductAccount")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductIncomingAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductIncomingAmount() As Decimal?
           Get
               Return Me._ProductIncomingAmount
           End Get
           Set(ByVal value As Decimal?)
               If (Not Me._ProductIncomingAmount.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._ProductIncomingAmount = value
                   Me.SendPropertyChanged("ProductIncomingAmount")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductOutgoingAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductOutgoingAmount() As Decimal?
           Get
               Return Me._ProductOutgoingAmount
           End Get
           Set(ByVal value As Decimal?)
               If (Not Me._ProductOutgoingAmount.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._ProductOutgoingAmount = value
                   Me.SendPropertyChanged("ProductOutgoingAmount")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductCostCenter", DbType:="VarChar(25)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductCostCenter() As String
           Get
               Return Me._ProductCostCenter
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ProductCostCenter, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductCostCenter = value
                   Me.SendPropertyChanged("ProductCostCenter")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductInfo", DbType:="NVarChar(2000)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductInfo() As String
           Get
               Return Me._ProductInfo
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ProductInfo, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductInfo = value
                   Me.SendPropertyChanged("ProductInfo")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductNetPrice", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductNetPrice() As Decimal?
           Get
               Return Me._ProductNetPrice
           End Get
           Set(ByVal value As Decimal?)
               If (Not Me._ProductNetPrice.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._ProductNetPrice = value
                   Me.SendPropertyChanged("ProductNetPrice")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductProfitPercentage", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductProfitPercentage() As Decimal?
           Get
               Return Me._ProductProfitPercentage
           End Get
           Set(ByVal value As Decimal?)
               If (Not Me._ProductProfitPercentage.Equals(value) = True) Then
                   Me.SendPropertyChanging()
                   Me._ProductProfitPercentage = value
                   Me.SendPropertyChanged("ProductProfitPercentage")
               End If
           End Set
	End Property

	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductEAN", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
	Public Property ProductEAN() As String
           Get
               Return Me._ProductEAN
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ProductEAN, value) Then
                   Me.SendPropertyChanging()
                   Me._ProductEAN = value
                   Me.SendPropertyChanged("ProductEAN")
               End If
           End Set
	End Property

	''' <summary>
	''' Defines a one-to-many link from this product to the ProductProductGroup rows whose
	''' ProductCode equals this ProductCode.
	''' </summary>
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Storage:="_ProductProductGroups", Name:="Product_ProductProductGroup", ThisKey:="ProductCode", OtherKey:="ProductCode")> _
	Public Property ProductProductGroups() As EntitySet(Of ProductProductGroup)
           Get
               Return Me._ProductProductGroups
           End Get
           Set(ByVal value As EntitySet(Of ProductProductGroup))
               ' Assign replaces the contents of the existing set rather than the field itself, so
               ' the attach and detach callbacks run for the rows moved in and out.
               Me._ProductProductGroups.Assign(value)
           End Set
	End Property


	''' <summary>
	''' Called before a field changes; the DataContext listens to this event to snapshot original
	''' values, so it must run before the assignment, not after it.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If (Not Me.PropertyChangingEvent Is Nothing) Then
               RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub

	''' <summary>
	''' Raised after the field is written and carries the property name, so bindings can refresh
	''' just that property.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If (Not Me.PropertyChangedEvent Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub

       ''' <summary>
       ''' Raising PropertyChanging first lets the change tracker record this product before the
       ''' child's back reference is pointed at it.
       ''' </summary>
       Private Sub attach_ProductProductGroups(ByVal entity As ProductProductGroup)
           Me.SendPropertyChanging()
           entity.Product = Me
       End Sub

	''' <summary>
	''' Clearing the back reference detaches the child from this product when it leaves the set.
	''' </summary>
	Private Sub detach_ProductProductGroups(ByVal entity As DatabaseLib.ProductProductGroup)
		Me.SendPropertyChanging()
           entity.Product = Nothing
	End Sub

	''' <summary>
	''' Returns the converted account text when it is not empty, and an empty string otherwise, so
	''' callers get "" rather than Nothing for a missing account.
	''' </summary>
	Public ReadOnly Property ProductAccountOrDefault As String
		Get
			If CommonLib.Conversions.ConvStr(ProductAccount, "") <> "" Then Return CommonLib.Conversions.ConvStr(ProductAccount, "")
			Return ""
		End Get
	End Property


	''' <summary>
	''' This is the base query for the other helpers. The context must be a DatabaseDataContext, or
	''' DirectCast throws InvalidCastException, and the query is deferred until it is enumerated.
	''' </summary>
	Public Shared Function GetAllProducts(ByRef oDataContext As DataContext) As IQueryable(Of Product)
           Return From c In DirectCast(oDataContext, DatabaseDataContext).Products
       End Function

       ''' <summary>
       ''' Projects only the key column, so enumerating the result fetches codes without loading
       ''' whole products.
       ''' </summary>
       Public Shared Function GetAllProductCodes(ByRef oDataContext As DataContext) As IEnumerable(Of String)
           Dim query = From p In DirectCast(oDataContext, DatabaseDataContext).Products
                           Select p.ProductCode

           Return query
       End Function

       ''' <summary>
       ''' Returns Nothing when no product has the given code.
       ''' </summary>
       Public Shared Function GetRecordByProductCode(ByRef oDataContext As DatabaseDataContext, strProductCode As String) As Product
           Dim oItem = From p In oDataContext.Products Where p.ProductCode = strProductCode Select p
           Return oItem.FirstOrDefault()
       End Function

       ''' <summary>
       ''' Count is translated to SQL, so only the number of matches comes back, not the rows.
       ''' </summary>
       Public Shared Function ProductCodeExists(ByRef oDataContext As DatabaseDataContext, strProductCode As String) As Boolean
           Dim oItem = From p In oDataContext.Products Where p.ProductCode = strProductCode Select p
           Return oItem.Count() > 0
       End Function
	''' <summary>
	'''     Hakee koodilistan sisältämät tuotteet
	''' </summary>
	Public Shared Function GetRecordsByProductCodes(ByRef oDataContext As DataContext, lstProductCodes As List(Of String)) As IQueryable(Of Product)
           ' The stored code is lowercased before comparison, so the list must already hold
           ' lowercase codes; for example "abc1" in the list matches a stored "ABC1", while "ABC1"
           ' in the list matches nothing.
           Dim query = From p In GetAllProducts(oDataContext) Where lstProductCodes.Contains(p.ProductCode.ToLower())
           Return query
       End Function

       ''' <summary>
       ''' Performs a case-insensitive substring search over code, name and EAN, and a product whose
       ''' name or EAN is Nothing can still match on its other fields; for example "ab" matches the
       ''' code "XAB-1" or the name "Table".
       ''' </summary>
       Public Shared Function GetProductsQueryBySearchTerm(ByRef oDataContext As DataContext, strSearchTerm As String) As IEnumerable(Of Product)
           Dim query = From c In GetAllProducts(oDataContext) _
                               Where c.ProductCode.ToUpper().Contains(strSearchTerm.ToUpper()) Or (Not c.ProductName Is Nothing AndAlso c.ProductName.ToUpper().Contains(strSearchTerm.ToUpper())) Or (Not c.ProductEAN Is Nothing AndAlso c.ProductEAN.ToUpper().Contains(strSearchTerm.ToUpper()))
                               Select c
           Return query
       End Function

       ''' <summary>
       ''' Uses the same case-insensitive substring match as the search above, restricted to the
       ''' product code.
       ''' </summary>
       Public Shared Function GetProductsByProductCodePart(ByRef oDataContext As DataContext, strSearchTerm As String) As IEnumerable(Of Product)
           Dim query = From c In GetAllProducts(oDataContext) _
                               Where c.ProductCode.ToUpper().Contains(strSearchTerm.ToUpper()) _
                               Select c
           Return query
       End Function

       ''' <summary>
       ''' Builds a product, gives it a code, applies the default tax settings and queues it for
       ''' insert; the caller still has to submit the context.
       ''' </summary>
       Public Shared Function CreateNewProduct(ByRef oDataContext As DatabaseDataContext, Optional ByVal strProductCode As String = "") As Product
           Dim oNewProduct = New Product


           ' A code passed in is used as is; only an empty code triggers number generation.
           If strProductCode = "" Then
               ' RunningProductCode on the context remembers the last generated number, so
               ' products created one after another on one context get consecutive codes without
               ' another database query.
               If Not oDataContext.RunningProductCode = "" Then
                   'Using running number...
                   strProductCode = CommonLib.Conversions.ConvStr(Int64.Parse(oDataContext.RunningProductCode) + 1, "")
                   oDataContext.RunningProductCode = strProductCode
               Else
                   ' The query keeps only codes that SQL Server's ISNUMERIC accepts and that
                   ' contain no comma, dot, minus or plus sign, then orders them by BIGINT value
                   ' so that "100" sorts above "99".
                   Try
                       'First try to select the greatest running number that is purely numeric
                       Dim strCodes As List(Of String) = oDataContext.ExecuteQuery(Of String)("SELECT TOP 1 ProductCode FROM Products WHERE ISNUMERIC(ProductCode) = 1 AND ProductCode not like '%,%' and ProductCode not like '%.%' and ProductCode not like '%-%' and ProductCode not like '%+%' ORDER BY CONVERT(BIGINT,ProductCode) DESC").ToList()

                       ' With the codes "7", "99" and "100" present, the top row is "100" and the
                       ' new code is "101".
                       If strCodes.Count > 0 Then
                           strProductCode = CommonLib.Conversions.ConvStr(Int64.Parse(strCodes.First()) + 1, "")
                       Else
                           'Couldn't find any numbers
                           'Start the running number at 1
                           strProductCode = "1"
                       End If
                   Catch ex As Exception
                       'Could use a random number
                       If strProductCode = "" Then
                           ' Reached when the query or the parsing fails; a random code is drawn
                           ' and redrawn until ProductCodeExists finds no row with it.
                           Randomize()
                           Do
                               ' Rnd returns a value in [0, 1), so 999999 * Rnd() + 1 truncated by
                               ' Int always lies between 1 and 999999.
                               strProductCode = CommonLib.Conversions.ConvStr(Int(999999 * Rnd() + 1), "")
                           Loop While ProductCodeExists(oDataContext, strProductCode)
                       End If
                   End Try

                   ' However the code was found, it is remembered on the context, so the next call
                   ' on this context takes the running-number branch above.
                   oDataContext.RunningProductCode = strProductCode
               End If

           End If

           oNewProduct.ProductCode = strProductCode

           ' The tax rate comes from the shared settings, not from any other product.
           oNewProduct.ProductTaxPercentage = CommonLib.SettingManager.DefaultTaxRate 'Poistettiin Decimal.Parse

           ' False is passed to ConvBool as the fallback value for the PricesIncludeTax setting.
           oNewProduct.PricesIncludeTax = CommonLib.Conversions.ConvBool(CommonLib.SettingManager.PricesIncludeTax, False)

           ' InsertOnSubmit only queues the row; nothing is written until the caller submits this
           ' context.
           oDataContext.Products.InsertOnSubmit(oNewProduct)

           Return oNewProduct

       End Function

       ''' <summary>
       ''' Copies name, price, stock, tax, unit and info onto a new product with a freshly generated
       ''' code; EAN, account and PricesIncludeTax keep the values the new object got from
       ''' CreateNewProduct.
       ''' </summary>
       Public Function Duplicate(ByRef oDataContext As DataContext) As Product
           With Me
               ' The new product is already queued for insert on the given context, so the copy is
               ' saved with that context's next submit.
               Dim oNew = CreateNewProduct(CType(oDataContext, DatabaseDataContext))
               oNew.ProductName = .ProductName
               oNew.ProductPrice = .ProductPrice
               oNew.ProductStockAmount = .ProductStockAmount
               ' The source product's tax percentage replaces the default rate that
               ' CreateNewProduct set.
               oNew.ProductTaxPercentage = .ProductTaxPercentage
               oNew.ProductUnit = .ProductUnit
               oNew.ProductInfo = .ProductInfo

               Return oNew
           End With
       End Function

       ''' <summary>
       ''' Tries to reserve this product for editing. It returns True after marking the reservation,
       ''' and False when the row no longer exists or a reservation is present and bOverride is
       ''' False.
       ''' </summary>
       Public Overrides Function StartEditing(Optional bOverride As Boolean = False) As Boolean
           ' A separate context reads the current database row, so a reservation made elsewhere
           ' since this object was loaded is seen.
           Dim oDB = DatabaseDataContext.GetDatacontext("")
           Dim oFreshObject = (From o In oDB.Products Where o.ProductCode = Me.ProductCode).FirstOrDefault()

           'Onko olemassa?
           If oFreshObject IsNot Nothing Then
               'Onko varattu?
               If oFreshObject.EditDateTime Is Nothing OrElse bOverride Then
                   'Ei ole varattu tai varaus ohitetaan, eli siis merkitään nyt
                   oFreshObject.EditDateTime = Now()
                   ' The reservation records the current time and the user name reported by
                   ' My.User.
                   oFreshObject.EditUser = My.User.Name

                   'tallennetaan heti, jotta sanomat tulisi oikeassa järjestyksessä saman kontekstin sisältä
                   oDB.SubmitChanges()

                   ' The same values are set on this instance so it reflects the reservation
                   ' without being reloaded.
                   Me.EditDateTime = Now()
                   Me.EditUser = My.User.Name

                   Return True
               Else
                   'On varattu.....
                   Return False
               End If
           Else
               'Ei ole olemassa
               Return False
           End If
       End Function

       ''' <summary>
       ''' Clears the reservation on this instance only; the change reaches the database when the
       ''' context tracking this object is submitted.
       ''' </summary>
       Public Sub EndEditing()
           EditDateTime = Nothing
           EditUser = Nothing
       End Sub

       ''' <summary>
       ''' Saving ends the reservation by clearing EditDateTime and EditUser through EndEditing.
       ''' </summary>
       Public Sub DoSavingOperations(ByRef oDataContext As DataContext)
           EndEditing()
       End Sub

       ''' <summary>
       ''' Reloads the product from a new context and returns Nothing when the row no longer exists;
       ''' the returned object belongs to that new context, not to the one tracking this instance.
       ''' </summary>
       Public Function GetFreshObject() As Product
           Dim oDB = DatabaseDataContext.GetDatacontext("")
           Dim oProduct = (From o In oDB.Products Where o.ProductCode = Me.ProductCode).FirstOrDefault()

           If oProduct IsNot Nothing Then
               Return oProduct
           Else
               Return Nothing
           End If
       End Function

       ''' <summary>
       ''' Only the code, name and unit come from this product, and the unit fills both Unit and
       ''' Yksikko; the other fields get fixed defaults such as Active True, quantity 1, empty
       ''' strings and empty lists.
       ''' </summary>
       Public Function ConvertToQuatevelProduct() As ConversionLib.QuatevelProduct
           Dim oNew = New ConversionLib.QuatevelProduct()
           oNew.Active = True
           oNew.Code = ProductCode
           oNew.DefaultQty = 1
           oNew.EAN = ""
           oNew.Info = ""
           oNew.Name = ProductName
           oNew.PGroupList = New List(Of Integer)()
           oNew.Saldos = New List(Of ConversionLib.QuatevelProduct.Saldo)()
           oNew.SearchCode = ""
           oNew.SupplierCodes = New List(Of String)()
           oNew.Tax = ""
           oNew.Texts = New List(Of String)()
           oNew.Unit = ProductUnit
           oNew.Yksikko = ProductUnit
           Return oNew
       End Function

       ''' <summary>
       ''' Converts the products in list order, so the result has one entry per input product at the
       ''' same index.
       ''' </summary>
       Public Shared Function ConvertListToQuatevelProducts(lstProducts As List(Of Product)) As List(Of ConversionLib.QuatevelProduct)
           Dim lstNew = New List(Of ConversionLib.QuatevelProduct)

           For Each oProduct In lstProducts
               lstNew.Add(oProduct.ConvertToQuatevelProduct())
           Next

           Return lstNew
       End Function


       ''' <summary>
       ''' Runs raw SQL built from the caller's WHERE and ORDER BY fragments, so both must be valid
       ''' SQL Server syntax over the Products columns; only product codes come back, wrapped in a
       ''' cKeyList.
       ''' </summary>
       Public Shared Function SearchForProducts(oDataContext As DatabaseDataContext, strWhere As String, strOrderByField As String) As BaseLinqLib.cKeyList(Of String)
           Try
               Dim query As String = ""

               ' A blank or whitespace-only condition leaves out the WHERE clause, but
               ' strOrderByField is always appended, so an empty one makes the statement fail and
               ' the method return Nothing.
               If strWhere.Trim() = "" Then
                   query = "SELECT ProductCode FROM Products ORDER BY " & strOrderByField
               Else
                   query = "SELECT ProductCode FROM Products WHERE " & strWhere & " ORDER BY " & strOrderByField
               End If

               Dim lstCodes As List(Of String) = oDataContext.ExecuteQuery(Of String)(query).ToList()

               Dim oNewList = New cKeyList(Of String)(lstCodes)
               Return oNewList
           Catch ex As Exception
               ' Any failure, including a Nothing strWhere or SQL that the server rejects, yields
               ' Nothing rather than an empty list, so callers must test for Nothing.
               Return Nothing
           End Try
       End Function

       ''' <summary>
       ''' Compares the stored codes directly, so case handling follows the database collation,
       ''' unlike GetRecordsByProductCodes, which lowercases the stored code first.
       ''' </summary>
       Public Shared Function GetProductsByProductNumbers(ByRef oDataContext As DataContext, lstProductCodes As List(Of String)) As IQueryable(Of Product)
           Dim query = From c In GetAllProducts(oDataContext) _
               Where lstProductCodes.Contains(c.ProductCode)
           Return query
       End Function

       ''' <summary>
       ''' Merges imported products by product code (case-insensitive). A code not in the database is
       ''' inserted with the default tax percentage; an existing one is updated only with bUpdateExisting,
       ''' empty imported values overwriting only with bOverwriteWithEmptyValues. Returns the inserted and
       ''' updated products; nothing is saved until SubmitChanges.
       ''' </summary>
       Public Shared Function ImportProductInformations(lstImportedProducts As List(Of Product), bOverwriteWithEmptyValues As Boolean, bUpdateExisting As Boolean, decDefaultTax As Decimal, ByRef oDataContext As DatabaseDataContext) As List(Of Product)
           ' Codes are lowercased and deduplicated, so "A1" and "a1" in the import count as one
           ' product.
           Dim lstProductCodes As List(Of String) = (From p In lstImportedProducts Select p.ProductCode.ToLower()).Distinct.ToList()
           Dim lstProductsReturned As New List(Of Product)
           ' Counts the codes already processed and advances by the size of each batch.
           Dim iCounter As Integer = 0

           'Vältetään SQL-parametrien enimmäismäärä
           Do While iCounter < lstProductCodes.Count
               ' Batches hold at most 1000 codes, so 2500 imported codes are looked up as batches
               ' of 1000, 1000 and 500.
               Dim lstCodes As List(Of String) = lstProductCodes.Skip(iCounter).Take(1000).ToList()
               ' One query per batch loads the existing products for those codes, and the matching
               ' below is done in memory.
               Dim lstProductsInDB As List(Of Product) = GetRecordsByProductCodes(oDataContext, lstCodes).ToList()

               For Each strCode As String In lstCodes
                   Dim strDummy As String = strCode
                   ' A result of Nothing here means the code is new to the database.
                   Dim p As Product = lstProductsInDB.FirstOrDefault(Function(x) x.ProductCode.ToLower() = strDummy)
                   ' When several imported rows share a code, only the first one in the import
                   ' list is used and the rest are ignored.
                   Dim u As Product = lstImportedProducts.First(Function(x) x.ProductCode.ToLower() = strDummy)

                   ' A new product is inserted as the imported object itself, so all its imported
                   ' fields are saved, with only the tax percentage replaced by the default.
                   If p Is Nothing Then
                       u.ProductTaxPercentage = decDefaultTax
                       oDataContext.Products.InsertOnSubmit(u)
                       lstProductsReturned.Add(u)
                   ElseIf bUpdateExisting Then
                       ' Only these five fields go through OverwriteIfExists with
                       ' bOverwriteWithEmptyValues; stock amounts, cost center, EAN and the
                       ' remaining columns are left untouched by an update.
                       CommonLib.Common.OverwriteIfExists(p.ProductName, u.ProductName, bOverwriteWithEmptyValues)
                       CommonLib.Common.OverwriteIfExists(p.ProductInfo, u.ProductInfo, bOverwriteWithEmptyValues)
                       CommonLib.Common.OverwriteIfExists(p.ProductPrice, u.ProductPrice, bOverwriteWithEmptyValues)
                       CommonLib.Common.OverwriteIfExists(p.ProductAccount, u.ProductAccount, bOverwriteWithEmptyValues)
                       CommonLib.Common.OverwriteIfExists(p.ProductUnit, u.ProductUnit, bOverwriteWithEmptyValues)
                       ' Unlike the fields above, this flag is copied unconditionally, so an
                       ' import row with False clears it on the existing product.
                       p.PricesIncludeTax = u.PricesIncludeTax
                       lstProductsReturned.Add(p)
                   End If
               Next

               ' A batch is never empty while codes remain, so the counter always advances and the
               ' loop ends.
               iCounter += lstCodes.Count
           Loop

           ' Existing products that were skipped because bUpdateExisting is False do not appear in
           ' the result.
           Return lstProductsReturned
       End Function
   End Class
