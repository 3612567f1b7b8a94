Imports BaseLinqLib
Imports System.Data.Linq
Imports CommonLib.Conversions
Imports CommonLib.Common

''' <summary>
''' Maps the dbo.Customers table to a LINQ to SQL entity that holds both customers and members, told
''' apart by CustomerTypeNumber, and adds query, creation, edit-lock, conversion, search and import
''' helpers around it. The shared query functions build deferred IQueryable results on the caller's
''' DataContext. New rows from the create functions, and from a renumbering import, are numbered
''' upward from one above the highest CustomerNumber of either type. Editing is coordinated through
''' EditDateTime and EditUser: StartEditing claims the row through a separate context and submits at
''' once, while EndEditing and DoSavingOperations only clear those fields in memory. Each column
''' setter raises PropertyChanging before and PropertyChanged after a real change, and the
''' association setters and attach/detach callbacks keep both sides of each relation in step.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Customers")>
Public Class Customer
    Inherits cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name serves every PropertyChanging event, so
    ''' handlers learn that this object is about to change but not which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Backing field of the primary key; it is also the key that every child EntitySet below joins
    ''' on.
    ''' </summary>
    Private _CustomerNumber As Integer
    Private _CustomerVatRegistrationNumber As String
    Private _CustomerName1 As String
    Private _CustomerName2 As String
    Private _CustomerAddress1 As String
    Private _CustomerAddress2 As String
    Private _CustomerContact As String
    Private _CustomerEmail As String
    Private _CustomerPhone As String
    Private _CustomerSince As System.Nullable(Of Date)
    Private _PaymentTermNumber As Integer
    Private _CreatedDateTime As Date
    Private _CreatedUser As String
    Private _EditDateTime As System.Nullable(Of Date)
    Private _EditUser As String
    Private _CustomerEInvoiceBankAccountBankName As String
    Private _CustomerEInvoiceBankAccountBic As String
    Private _CustomerEInvoiceBankAccountIBAN As String
    Private _CustomerEInvoiceVatRegistrationNumber As String
    Private _CustomerEInvoiceName As String
    Private _CustomerEInvoiceStreetAddress As String
    Private _CustomerEInvoiceCity As String
    Private _CustomerEInvoicePostalCode As String
    Private _CustomerEInvoiceOVT As String
    Private _CustomerEInvoiceOperator As String
    Private _CustomerTypeNumber As Integer
    Private _MemberTypeNumber As Integer
    Private _InvoiceCustomerName1 As String
    Private _InvoiceCustomerName2 As String
    Private _InvoiceCustomerAddress1 As String
    Private _InvoiceCustomerAddress2 As String
    Private _InvoiceCustomerContact As String
    Private _CustomerInfo As String
    Private _MemberAgeGroupNumber As Integer
    Private _CustomerGroupID As System.Nullable(Of Integer)
    Private _CustomerInformationChecked As System.Nullable(Of Date)
    Private _CustomerWWWAddress As String
    ''' <summary>
    ''' These child collections are created in the constructor with attach/detach callbacks. Adding
    ''' or removing an item therefore also sets or clears the item's back-reference to this
    ''' customer.
    ''' </summary>
    Private _CustomerPictures As EntitySet(Of CUSTOMERPICTURE)
    Private _CustomerLinks As EntitySet(Of CUSTOMERLINK)
    Private _Contracts As EntitySet(Of Contract)
    Private _CustomerProperties As EntitySet(Of CUSTOMERPROPERTY)
    Private _Tasks As EntitySet(Of Task)
    Private _Tasks1 As EntitySet(Of Task)
    ''' <summary>
    ''' These references start as the default EntityRef, so HasLoadedOrAssignedValue is False until
    ''' the entity is loaded from the database or assigned. The foreign-key number setters depend on
    ''' that flag.
    ''' </summary>
    Private _CustomerGroup As EntityRef(Of CUSTOMERGROUP)
    Private _MemberAgeGroup As EntityRef(Of MemberAgeGroup)
    Private _MemberType As EntityRef(Of MemberType)
    Private _PaymentTerm As EntityRef(Of PaymentTerm)

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Aliases share the numeric value of their main name, so code that compares role values
    ''' treats, for example, Customer and InvoiceCustomer as the same role.
    ''' </summary>
    Public Enum eCustomerRole
        InvoiceCustomer = 1
        DeliveryCustomer = 2
        OrderCustomer = 3
        ' The other names the forms use for these roles.
        Customer = InvoiceCustomer : ContractInvoiceCustomer = InvoiceCustomer : Delivery = DeliveryCustomer : SalesOrder = OrderCustomer
    End Enum
    ''' <summary>
    ''' These are the values stored in CustomerTypeNumber, and every type filter in this class
    ''' compares against them: 0 marks an ordinary customer and 1 a member.
    ''' </summary>
    Public Enum eCustomerType
        Customer = 0
        Member = 1
        ''' <summary>
        ''' Both aliases equal Customer (0), so either can be passed wherever eCustomerType.Customer
        ''' is expected.
        ''' </summary>
        eAsiakas = Customer : CustomerNormal = Customer
    End Enum

    ''' <summary>
    ''' Returns whatever FindNumberFromString extracts from CustomerAddress2, the second address
    ''' line. City depends on this value to split that line.
    ''' </summary>
    Public ReadOnly Property PostCode() As String
        Get
            Return FindNumberFromString(CustomerAddress2)
        End Get
    End Property

    ''' <summary>
    ''' Derives the city by removing the PostCode text from CustomerAddress2 and trimming. For
    ''' example, if PostCode yields "00100" and the line is "00100 Sometown", the result is
    ''' "Sometown". If no post code is found, the whole line is returned unchanged.
    ''' </summary>
    Public ReadOnly Property City() As String
        Get
            If PostCode = "" Then
                Return CustomerAddress2
            Else
                ' Replace removes every occurrence of the post-code text, not only the leading
                ' one, before Trim removes the leftover spaces.
                Return CustomerAddress2.Replace(PostCode, "").Trim()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reading PaymentTerm can resolve the related row. Any exception raised while getting the term
    ''' or its description is swallowed, and the property falls back to an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentTermDescription() As String
        Get
            Try
                If PaymentTerm Is Nothing Then Return ""

                Return PaymentTerm.PaymentTermDescription
            Catch ex As Exception
            End Try
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' A CustomerNumber of 0 is treated as "no customer" and gives an empty string. Otherwise name
    ''' 1 and the number are joined, e.g. "ABC" and 42 give "ABC (42)".
    ''' </summary>
    Public ReadOnly Property CustomerNameAndNumber() As String
        Get
            If Me.CustomerNumber <> 0 Then
                Return Me.CustomerName1 & " (" & Me.CustomerNumber & ")"
            Else
                Return ""
            End If
        End Get
    End Property

#Region "GetRecords"

    ''' <summary>
    ''' The DirectCast requires the context to be a DatabaseDataContext and throws
    ''' InvalidCastException otherwise. The query is deferred: no SQL runs until the caller
    ''' enumerates the result. It includes both customers and members.
    ''' </summary>
    Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In DirectCast(oDataContext, DatabaseDataContext).Customers Select c

        Return o

    End Function

    ''' <summary>
    ''' Restricts the table to rows whose CustomerTypeNumber is eCustomerType.Customer (0). Both the
    ''' number list and the by-number lookup for customers build on this query.
    ''' </summary>
    Shared Function GetAllCustomers(ByRef oDataContext As DataContext) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In DirectCast(oDataContext, DatabaseDataContext).Customers Select c Where c.CustomerTypeNumber = eCustomerType.Customer

        Return o

    End Function

    ''' <summary>
    ''' Same as GetAllCustomers but keeps only CustomerTypeNumber = 1 (members). The member number,
    ''' age-group and by-number queries compose on top of it.
    ''' </summary>
    Shared Function GetAllMembers(ByRef oDataContext As DataContext) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In DirectCast(oDataContext, DatabaseDataContext).Customers Select c Where c.CustomerTypeNumber = eCustomerType.Member

        Return o

    End Function

    ''' <summary>
    ''' Projects the customer-only query down to its numbers. The result stays deferred, so it can
    ''' be composed into a larger query that is sent as one SQL statement.
    ''' </summary>
    Shared Function GetAllCustomerNumbers(ByRef oDataContext As DataContext) As IQueryable(Of Integer)

        Dim o As IQueryable(Of Integer) = From c In GetAllCustomers(oDataContext) Select c.CustomerNumber

        Return o

    End Function

    ''' <summary>
    ''' Projects the member-only query to member numbers, deferred like the customer variant.
    ''' </summary>
    Shared Function GetAllMemberNumbers(ByRef oDataContext As DataContext) As IQueryable(Of Integer)

        Dim o As IQueryable(Of Integer) = From c In GetAllMembers(oDataContext) Select c.CustomerNumber

        Return o

    End Function


    ''' <summary>
    ''' Searches both customers and members. It runs the query immediately and returns Nothing when
    ''' no row has that number.
    ''' </summary>
    Shared Function GetRecordByCustomerNumber(ByRef oDataContext As DatabaseDataContext, iCustomerNumber As Integer) As Customer

        Dim o As Customer = (From c In oDataContext.Customers Select c Where c.CustomerNumber = iCustomerNumber).FirstOrDefault

        Return o

    End Function

    ''' <summary>
    ''' Builds a single deferred query that LINQ to SQL translates to SQL. The two flags choose
    ''' which types are included; if both are False, no row matches. An empty search term matches
    ''' every row of the included types. Otherwise a row matches when name 1, name 2, address 1 or
    ''' address 2 contains the term case-insensitively, or when the customer number equals the whole
    ''' term. For example, "12" finds number 12 and any name containing "12", but not number 123.
    ''' </summary>
    Shared Function GetCustomersQueryBySearchTerm(ByRef oDataContext As DataContext, strSearchTerm As String, bIncludeCustomers As Boolean, bIncludeMembers As Boolean) As IEnumerable(Of Customer)

        Dim oCustomer As IQueryable(Of Customer) = GetAllRecords(oDataContext)

        ' Each text column is tested for Nothing before ToLower, so rows with empty columns are
        ' skipped for that column rather than failing. Both sides are lowercased, so matching
        ' ignores case whatever the database collation.
        Dim uOut = From c In oCustomer Where ((bIncludeCustomers = True AndAlso c.CustomerTypeNumber = eCustomerType.Customer) Or (bIncludeMembers = True AndAlso c.CustomerTypeNumber = eCustomerType.Member)) And (strSearchTerm = "" OrElse ((Not c.CustomerName1 Is Nothing AndAlso c.CustomerName1.ToLower().Contains(strSearchTerm.ToLower())) Or (Not c.CustomerName2 Is Nothing AndAlso c.CustomerName2.ToLower().Contains(strSearchTerm.ToLower())) Or (Not c.CustomerAddress1 Is Nothing AndAlso c.CustomerAddress1.ToLower().Contains(strSearchTerm.ToLower())) Or (Not c.CustomerAddress2 Is Nothing AndAlso c.CustomerAddress2.ToLower().Contains(strSearchTerm.ToLower())) Or c.CustomerNumber.ToString() = strSearchTerm.ToLower())) Select c

        Return uOut

    End Function

    ''' <summary>
    ''' A parameter left as Nothing removes that filter, so passing Nothing for both returns every
    ''' member. Giving both narrows the result to members matching both numbers.
    ''' </summary>
    Shared Function GetAllMembersByMemberAgeGroupAndMemberType(ByRef oDataContext As DataContext, iMemberAgeGroupNumber As Integer?, iMemberTypeNumber As Integer?) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In GetAllMembers(oDataContext) Select c Where (Not iMemberAgeGroupNumber.HasValue OrElse c.MemberAgeGroupNumber = iMemberAgeGroupNumber) And (Not iMemberTypeNumber.HasValue OrElse c.MemberTypeNumber = iMemberTypeNumber)

        Return o

    End Function

    ''' <summary>
    ''' The Contains call becomes a SQL IN list with one parameter per number. SQL Server caps a
    ''' command at 2100 parameters, which is why the import processes numbers in batches of 1000. An
    ''' empty list returns no rows. Both customers and members are searched.
    ''' </summary>
    Shared Function GetRecordsByCustomerNumbers(ByRef oDataContext As DataContext, lstCustomerNumbers As List(Of Integer)) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In GetAllRecords(oDataContext) Select c Where lstCustomerNumbers.Contains(c.CustomerNumber)

        Return o

    End Function

    ''' <summary>
    ''' Same IN-list lookup as GetRecordsByCustomerNumbers, limited to customers (type 0).
    ''' </summary>
    Shared Function GetCustomersByCustomerNumbers(ByRef oDataContext As DataContext, lstCustomerNumbers As List(Of Integer)) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In GetAllCustomers(oDataContext) Select c Where lstCustomerNumbers.Contains(c.CustomerNumber)

        Return o

    End Function

    ''' <summary>
    ''' Same IN-list lookup, limited to members (type 1).
    ''' </summary>
    Shared Function GetMembersByCustomerNumbers(ByRef oDataContext As DataContext, lstCustomerNumbers As List(Of Integer)) As IQueryable(Of Customer)

        Dim o As IQueryable(Of Customer) = From c In GetAllMembers(oDataContext) Select c Where lstCustomerNumbers.Contains(c.CustomerNumber)

        Return o

    End Function


#End Region

#Region "Save/New/Duplicate/Delete"

    ''' <summary>
    ''' Casting to Integer? makes Max return Nothing on an empty table instead of throwing. The
    ''' maximum covers customers and members together, so numbers built from it stay unique across
    ''' both types.
    ''' </summary>
    Shared Function GetMaximumCustomerNumber(ByRef oDataContext As DataContext) As Integer?

        Dim iMax As Integer? = (From customers In DirectCast(oDataContext, DatabaseDataContext).Customers Select CType(customers.CustomerNumber, Integer?)).Max()

        Return iMax

    End Function

    ''' <summary>
    ''' New number is the table maximum plus one, e.g. a highest number of 57 gives 58, and an empty
    ''' table gives 1. The object is handed to the base class Insert with this context. No
    ''' SubmitChanges is called here.
    ''' </summary>
    Shared Function CreateNewCustomer(ByRef oDataContext As DataContext) As Customer

        Dim c As New Customer()
        ' Set to the current moment; the column is mapped as DbType Date, so only the date part is
        ' stored.
        c.CustomerInformationChecked = Now

        ' The fallback 0 passed to ConvInt covers the Nothing that GetMaximumCustomerNumber
        ' returns for an empty table, so the increment that follows yields 1.
        c.CustomerNumber = ConvInt(GetMaximumCustomerNumber(oDataContext), 0)
        c.CustomerNumber += 1
        c.CustomerTypeNumber = eCustomerType.Customer
        c.CustomerSince = Today

        Customer.Insert(oDataContext, c)

        Return c

    End Function

    ''' <summary>
    ''' Works like CreateNewCustomer, but it marks the row as a member. It reads the same table
    ''' maximum inline, so members and customers draw from one shared number sequence.
    ''' </summary>
    Shared Function CreateNewMember(ByRef oDataContext As DataContext) As Customer

        Dim c As New Customer()
        c.CustomerInformationChecked = Now
        c.CustomerNumber = ConvInt((From customers In DirectCast(oDataContext, DatabaseDataContext).Customers Select CType(customers.CustomerNumber, Integer?)).Max(), 0)
        c.CustomerNumber += 1
        c.CustomerTypeNumber = eCustomerType.Member
        c.CustomerSince = Today

        Customer.Insert(oDataContext, c)

        Return c

    End Function

    ''' <summary>
    ''' Gets a brand-new customer with its own number, marked as created today, and inserted through
    ''' CreateNewCustomer. It then copies this record's contact, invoice, type and membership fields
    ''' onto it. Not copied: the e-invoice fields, CustomerGroupID, CustomerWWWAddress, the
    ''' edit-lock fields and all child collections. No SubmitChanges is called here.
    ''' </summary>
    Public Function Duplicate(ByRef oDataContext As DataContext) As Customer

        Dim c As Customer = Customer.CreateNewCustomer(oDataContext)

        c.PaymentTermNumber = PaymentTermNumber
        c.CustomerAddress1 = CustomerAddress1
        c.CustomerAddress2 = CustomerAddress2
        c.CustomerContact = CustomerContact
        c.CustomerEmail = CustomerEmail
        c.CustomerName1 = CustomerName1
        c.CustomerName2 = CustomerName2
        c.CustomerPhone = CustomerPhone
        ' Overwrites the Today value set by CreateNewCustomer, so the copy keeps the original's
        ' start date.
        c.CustomerSince = CustomerSince
        c.CustomerVatRegistrationNumber = CustomerVatRegistrationNumber
        ' Replaces the Customer type forced by CreateNewCustomer, so duplicating a member yields a
        ' member.
        c.CustomerTypeNumber = CustomerTypeNumber
        c.MemberTypeNumber = MemberTypeNumber

        c.InvoiceCustomerAddress1 = InvoiceCustomerAddress1
        c.InvoiceCustomerAddress2 = InvoiceCustomerAddress2
        c.InvoiceCustomerName1 = InvoiceCustomerName1
        c.InvoiceCustomerName2 = InvoiceCustomerName2
        c.InvoiceCustomerContact = InvoiceCustomerContact

        c.CustomerInfo = CustomerInfo
        c.MemberAgeGroupNumber = MemberAgeGroupNumber

        Return c

    End Function

#End Region

#Region "Concurrency"

    ''' <summary>
    ''' Claims the edit lock on this customer's row. It reads the row through a separate context so
    ''' that the lock state comes from the database rather than from objects the caller's context
    ''' already holds. It returns False when the row no longer exists, or when another edit is
    ''' marked and bOverride is False.
    ''' </summary>
    Public Overrides Function StartEditing(Optional ByVal bOverride As Boolean = False) As Boolean

        Dim oDb As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oCurrentObject As Customer = (From o In oDb.Customers Where o.CustomerNumber = Me.CustomerNumber Select o).FirstOrDefault()

        If Not oCurrentObject Is Nothing Then

            ' An empty EditDateTime means nobody holds the lock. bOverride takes the lock over
            ' even when it is held.
            If oCurrentObject.EditDateTime Is Nothing OrElse bOverride Then
                oCurrentObject.EditDateTime = Now
                oCurrentObject.EditUser = My.User.Name
                ' Submitted at once through the separate context, so other users see the lock
                ' before this user saves anything.
                oDb.SubmitChanges()
                ' Mirrors the lock onto this in-memory object so that it agrees with the database.
                ' Now is read again here, so the time can differ slightly from the stored one.
                Me.EditDateTime = Now
                Me.EditUser = My.User.Name
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Clears the lock fields only in memory. They reach the database when the context tracking
    ''' this object next submits it.
    ''' </summary>
    Public Sub EndEditing()

        Me.EditDateTime = Nothing
        Me.EditUser = Nothing

    End Sub

    ''' <summary>
    ''' Releases the edit lock on this object, so a submit made after this call stores the lock
    ''' fields as empty.
    ''' </summary>
    Public Overloads Sub DoSavingOperations(ByRef oDataContext As DataContext)

        Me.EndEditing()

    End Sub

    ''' <summary>
    ''' Reloads this customer by number through a separate context, giving the current database
    ''' state without this object's unsaved changes. Returns Nothing if the row no longer exists.
    ''' </summary>
    Public Function GetFreshObject() As Customer

        Dim oDb As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oCustomer As Customer = (From o In oDb.Customers Where o.CustomerNumber = Me.CustomerNumber Select o).FirstOrDefault()

        If Not oCustomer Is Nothing Then
            Return oCustomer
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region "Conversions"

    ''' <summary>
    ''' Builds the export object from this record. City and PostCode are both derived from
    ''' CustomerAddress2. The customer number is used as both BillingAddressID and RemoteUserID.
    ''' Country, price list and tax are sent as empty strings, group as 0, and the record is always
    ''' marked active.
    ''' </summary>
    Public Function ConvertToQuatevelCustomer() As ConversionLib.QuatevelCustomer

        Dim c As ConversionLib.QuatevelCustomer = New ConversionLib.QuatevelCustomer()
        c.Active = True
        c.BillCity = City
        c.BillCountry = ""
        c.BillingAddressID = CustomerNumber
        c.BillPostCode = PostCode
        c.BillStreet = CustomerAddress1
        c.Company = CustomerName1
        c.Company2 = CustomerName2
        c.Group = 0
        c.Phone = CustomerPhone
        c.Pricelist = ""
        c.RemoteUserID = CustomerNumber
        c.Tax = ""
        c.Texts = New List(Of String)()
        Return c

    End Function

    ''' <summary>
    ''' Produces one converted entry per input customer, in the same order. The input list must not
    ''' be Nothing.
    ''' </summary>
    Public Shared Function ConvertListToQuatevelCustomers(ByVal lstCustomers As List(Of Customer)) As List(Of ConversionLib.QuatevelCustomer)

        Dim lstQuatevelCustomers As List(Of ConversionLib.QuatevelCustomer) = New List(Of ConversionLib.QuatevelCustomer)()

        For Each c As Customer In lstCustomers

            lstQuatevelCustomers.Add(c.ConvertToQuatevelCustomer())

        Next

        Return lstQuatevelCustomers

    End Function

#End Region

#Region "Check"

    ''' <summary>
    ''' The VB = operator treats Nothing as equal to "", so both a missing and an empty
    ''' InvoiceCustomerName1 count as having no invoice information. None of the other invoice
    ''' fields are checked.
    ''' </summary>
    Function HasInvoiceInformations() As Boolean

        If Not "" = Me.InvoiceCustomerName1 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "Search"

    ''' <summary>
    ''' Builds raw SQL text from the arguments and runs it on the given context. strWhere and
    ''' strOrderByField are inserted verbatim, so they must already be valid SQL fragments: strWhere
    ''' must not be Nothing (Trim is called on it), and strOrderByField must not be empty. For
    ''' example, an empty filter, type Member and "CustomerName1" give "SELECT CustomerNumber FROM
    ''' Customers WHERE  CustomerTypeNumber = 1 ORDER BY CustomerName1".
    ''' </summary>
    Public Shared Function SearchForCustomers(oDataContext As DatabaseDataContext, eCustomerType As eCustomerType, strWhere As String, strOrderByField As String) As cKeyList(Of Integer)

        Try

            Dim strSQL As String = ""
            ' The enum is concatenated as its numeric value, so the type condition reads
            ' "CustomerTypeNumber = 0" or "= 1".
            Dim strWhereCustomerType As String = " CustomerTypeNumber = " & eCustomerType

            If strWhere.Trim = "" Then
                strSQL = "SELECT CustomerNumber FROM Customers WHERE " & strWhereCustomerType & " ORDER BY " & strOrderByField
            Else
                ' The caller's condition comes first, joined with AND to the type condition.
                ' Because a caller's OR is not parenthesised here, it binds more loosely than the
                ' appended AND.
                strSQL = "SELECT CustomerNumber FROM Customers WHERE " & strWhere & " AND " & strWhereCustomerType & " ORDER BY " & strOrderByField
            End If


            ' ExecuteQuery maps the single selected column to Integer and keeps the database order
            ' from ORDER BY. The keys are then wrapped in cKeyList.
            Dim lKeys As List(Of Integer) = oDataContext.ExecuteQuery(Of Integer)(strSQL).ToList

            Dim oList As New cKeyList(Of Integer)(lKeys)
            Return oList

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "Import"

    ''' <summary>
    ''' Inserts or updates the imported records on the given context and returns the records it
    ''' touched. Without renumbering, the first imported record for a number is inserted when the
    ''' number is new. If the number exists, that record updates six fields of the stored one when
    ''' bUpdateExisting is set, and is otherwise ignored. With renumbering, every imported record is
    ''' inserted under a fresh number and bUpdateExisting is ignored. Inserts are only queued with
    ''' InsertOnSubmit; the caller must submit.
    ''' </summary>
    Public Shared Function ImportCustomerInformations(lstImportedCustomers As List(Of Customer), eCustomerType As eCustomerType, bOverwriteWithEmptyValues As Boolean, bRenumberCustomers As Boolean, bUpdateExisting As Boolean, ByRef oDataContext As DatabaseDataContext) As List(Of Customer)

        ' Distinct numbers in ascending order drive the batches and set the order in which new
        ' numbers are handed out.
        Dim lstCustomerNumbersToSkip As List(Of Integer) = (From c In lstImportedCustomers Order By c.CustomerNumber Select c.CustomerNumber).Distinct.ToList()
        Dim uCustomersReturned As New List(Of Customer)()
        Dim iNewCustomerNumber As Integer = 1

        Dim iCounter As Integer = 0
        ' The lookup keeps the imported records sharing a number together, in their original list
        ' order.
        Dim lookupImported As ILookup(Of Integer, Customer) = lstImportedCustomers.ToLookup(Function(x) x.CustomerNumber)

        If bRenumberCustomers Then
            ' Renumbering starts one above the highest number already stored. For example,
            ' imported numbers 5, 3, 5 with a stored maximum of 100 become 3→101, the first 5→102
            ' and the second 5→103.
            iNewCustomerNumber = ConvInt(Customer.GetMaximumCustomerNumber(oDataContext), 0) + 1
        End If

        'lets avoid sql parameter insert limit
        Do While iCounter < lstCustomerNumbersToSkip.Count

            ' Takes the next slice of up to 1000 numbers, keeping each IN-list query below SQL
            ' Server's parameter limit.
            Dim lstCustomerNumbers As List(Of Integer) = lstCustomerNumbersToSkip.Skip(iCounter).Take(1000).ToList()
            Dim lstCustomerInDB As New List(Of Customer)()

            ' Only loaded when keeping the numbers. When renumbering, the list stays empty, so
            ' every imported record is treated as new.
            If bRenumberCustomers = False Then
                ' This lookup covers both types, so an imported customer can match and update an
                ' existing member with the same number. The existing record keeps its own type.
                lstCustomerInDB = Customer.GetRecordsByCustomerNumbers(oDataContext, lstCustomerNumbers).ToList()
            End If

            For Each i As Integer In lstCustomerNumbers

                ' Copies the loop variable into a local that the query and lookup below use.
                Dim iDummy As Integer = i
                Dim c As Customer = (From customer As Customer In lstCustomerInDB Where customer.CustomerNumber = iDummy Select customer).FirstOrDefault()
                ' Without renumbering only the first imported record per number is used and later
                ' duplicates are dropped. With renumbering all of them are kept.
                Dim lstU As List(Of Customer) = lookupImported(iDummy).Take(If(bRenumberCustomers, Integer.MaxValue, 1)).ToList()
                For Each u As Customer In lstU

                ' No stored record with this number, or renumbering is on, so this imported record
                ' becomes a new row.
                If c Is Nothing Then

                    If bRenumberCustomers = True Then
                        u.CustomerNumber = iNewCustomerNumber
                        iNewCustomerNumber += 1
                    End If

                    ' The requested type applies only to inserted records. Updated existing
                    ' records keep their stored type.
                    u.CustomerTypeNumber = eCustomerType
                    oDataContext.Customers.InsertOnSubmit(u)
                    uCustomersReturned.Add(u)
                ElseIf bUpdateExisting = True Then

                    ' Only these six fields are merged into the stored record. The
                    ' bOverwriteWithEmptyValues flag is passed through to OverwriteIfExists for
                    ' each field.
                    OverwriteIfExists(c.CustomerName1, u.CustomerName1, bOverwriteWithEmptyValues)
                    OverwriteIfExists(c.CustomerName2, u.CustomerName2, bOverwriteWithEmptyValues)
                    OverwriteIfExists(c.CustomerAddress1, u.CustomerAddress1, bOverwriteWithEmptyValues)
                    OverwriteIfExists(c.CustomerAddress2, u.CustomerAddress2, bOverwriteWithEmptyValues)
                    OverwriteIfExists(c.CustomerPhone, u.CustomerPhone, bOverwriteWithEmptyValues)
                    OverwriteIfExists(c.CustomerVatRegistrationNumber, u.CustomerVatRegistrationNumber, bOverwriteWithEmptyValues)

                    ' The stored record, not the imported one, is returned, because the stored
                    ' record is the object this context tracks and will update.
                    uCustomersReturned.Add(c)

                End If
                Next


            Next

            ' Advances by the real slice size, so the last, shorter slice still ends the loop.
            iCounter += lstCustomerNumbers.Count

        Loop

        Return uCustomersReturned

    End Function

#End Region

#Region "Mapping"

    ''' <summary>
    ''' Wires each child EntitySet to its attach/detach callbacks so that membership changes update
    ''' the child's back-reference. Each parent EntityRef is reset to the unloaded default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._CustomerPictures = New EntitySet(Of CUSTOMERPICTURE)(AddressOf Me.attach_CustomerPictures, AddressOf Me.detach_CustomerPictures)
        Me._CustomerLinks = New EntitySet(Of CUSTOMERLINK)(AddressOf Me.attach_CustomerLinks, AddressOf Me.detach_CustomerLinks)
        Me._Contracts = New EntitySet(Of Contract)(AddressOf Me.attach_Contracts, AddressOf Me.detach_Contracts)
        Me._CustomerProperties = New EntitySet(Of CUSTOMERPROPERTY)(AddressOf Me.attach_CustomerProperties, AddressOf Me.detach_CustomerProperties)
        Me._Tasks = New EntitySet(Of Task)(AddressOf Me.attach_Tasks, AddressOf Me.detach_Tasks)
        Me._Tasks1 = New EntitySet(Of Task)(AddressOf Me.attach_Tasks1, AddressOf Me.detach_Tasks1)
        Me._CustomerGroup = CType(Nothing, EntityRef(Of CUSTOMERGROUP))
        Me._MemberAgeGroup = CType(Nothing, EntityRef(Of MemberAgeGroup))
        Me._MemberType = CType(Nothing, EntityRef(Of MemberType))
        Me._PaymentTerm = CType(Nothing, EntityRef(Of PaymentTerm))
    End Sub

    ''' <summary>
    ''' The primary key. UpdateCheck.Never on this and every column here means SubmitChanges does
    ''' not compare original values when updating. The EditDateTime lock is the only conflict check
    ''' this class makes.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerNumber() As Integer
        Get
            Return Me._CustomerNumber
        End Get
        Set(ByVal value As Integer)
            ' Setters raise events only on a real change. This keeps the context's change tracking
            ' and any bound UI from seeing writes that leave the value unchanged.
            If Not (Me._CustomerNumber = value) Then
                ' PropertyChanging must fire before the field is written so that a listening
                ' change tracker can take its snapshot while the old value is still present.
                Me.SendPropertyChanging()
                Me._CustomerNumber = value
                Me.SendPropertyChanged("CustomerNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerVatRegistrationNumber() As String
        Get
            Return Me._CustomerVatRegistrationNumber
        End Get
        Set(ByVal value As String)
            ' String.Equals treats Nothing and "" as different, so switching between them counts
            ' as a change.
            If Not String.Equals(Me._CustomerVatRegistrationNumber, value) Then
                Me.SendPropertyChanging()
                Me._CustomerVatRegistrationNumber = value
                Me.SendPropertyChanged("CustomerVatRegistrationNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerName1", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerName1() As String
        Get
            Return Me._CustomerName1
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerName1, value) Then
                Me.SendPropertyChanging()
                Me._CustomerName1 = value
                Me.SendPropertyChanged("CustomerName1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerName2", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerName2() As String
        Get
            Return Me._CustomerName2
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerName2, value) Then
                Me.SendPropertyChanging()
                Me._CustomerName2 = value
                Me.SendPropertyChanged("CustomerName2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerAddress1() As String
        Get
            Return Me._CustomerAddress1
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerAddress1, value) Then
                Me.SendPropertyChanging()
                Me._CustomerAddress1 = value
                Me.SendPropertyChanged("CustomerAddress1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerAddress2() As String
        Get
            Return Me._CustomerAddress2
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerAddress2, value) Then
                Me.SendPropertyChanging()
                Me._CustomerAddress2 = value
                Me.SendPropertyChanged("CustomerAddress2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerContact", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerContact() As String
        Get
            Return Me._CustomerContact
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerContact, value) Then
                Me.SendPropertyChanging()
                Me._CustomerContact = value
                Me.SendPropertyChanged("CustomerContact")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEmail", DbType:="VarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEmail() As String
        Get
            Return Me._CustomerEmail
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEmail, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEmail = value
                Me.SendPropertyChanged("CustomerEmail")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerPhone", DbType:="VarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerPhone() As String
        Get
            Return Me._CustomerPhone
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerPhone, value) Then
                Me.SendPropertyChanging()
                Me._CustomerPhone = value
                Me.SendPropertyChanged("CustomerPhone")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerSince", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerSince() As System.Nullable(Of Date)
        Get
            Return Me._CustomerSince
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' Nullable Equals treats Nothing as equal only to Nothing, so setting a date where
            ' there was none counts as a change.
            If Not Me._CustomerSince.Equals(value) Then
                Me.SendPropertyChanging()
                Me._CustomerSince = value
                Me.SendPropertyChanged("CustomerSince")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property PaymentTermNumber() As Integer
        Get
            Return Me._PaymentTermNumber
        End Get
        Set(ByVal value As Integer)
            If Not (Me._PaymentTermNumber = value) Then
                ' Once the PaymentTerm entity is loaded or assigned, the number can no longer be
                ' set directly and this throws. Change the term through the PaymentTerm property
                ' instead, which also updates this number.
                If Me._PaymentTerm.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PaymentTermNumber = value
                Me.SendPropertyChanged("PaymentTermNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated means the database supplies this value on insert and LINQ to SQL reads it back
    ''' afterwards. Values set locally are not sent when inserting.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If Not (Me._CreatedDateTime = value) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also database-generated, so a new Customer need not set it before insert even though the
    ''' column is NOT NULL.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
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
    ''' Together with EditUser, this forms the edit lock. A non-empty value means someone has
    ''' claimed the row through StartEditing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property EditDateTime() As System.Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If Not Me._EditDateTime.Equals(value) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountBankName", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountBankName() As String
        Get
            Return Me._CustomerEInvoiceBankAccountBankName
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceBankAccountBankName, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceBankAccountBankName = value
                Me.SendPropertyChanged("CustomerEInvoiceBankAccountBankName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountBic", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountBic() As String
        Get
            Return Me._CustomerEInvoiceBankAccountBic
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceBankAccountBic, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceBankAccountBic = value
                Me.SendPropertyChanged("CustomerEInvoiceBankAccountBic")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceBankAccountIBAN", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceBankAccountIBAN() As String
        Get
            Return Me._CustomerEInvoiceBankAccountIBAN
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceBankAccountIBAN, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceBankAccountIBAN = value
                Me.SendPropertyChanged("CustomerEInvoiceBankAccountIBAN")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceVatRegistrationNumber() As String
        Get
            Return Me._CustomerEInvoiceVatRegistrationNumber
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceVatRegistrationNumber, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceVatRegistrationNumber = value
                Me.SendPropertyChanged("CustomerEInvoiceVatRegistrationNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceName", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceName() As String
        Get
            Return Me._CustomerEInvoiceName
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceName, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceName = value
                Me.SendPropertyChanged("CustomerEInvoiceName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceStreetAddress", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceStreetAddress() As String
        Get
            Return Me._CustomerEInvoiceStreetAddress
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceStreetAddress, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceStreetAddress = value
                Me.SendPropertyChanged("CustomerEInvoiceStreetAddress")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceCity", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceCity() As String
        Get
            Return Me._CustomerEInvoiceCity
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceCity, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceCity = value
                Me.SendPropertyChanged("CustomerEInvoiceCity")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoicePostalCode", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoicePostalCode() As String
        Get
            Return Me._CustomerEInvoicePostalCode
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoicePostalCode, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoicePostalCode = value
                Me.SendPropertyChanged("CustomerEInvoicePostalCode")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceOVT", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceOVT() As String
        Get
            Return Me._CustomerEInvoiceOVT
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceOVT, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceOVT = value
                Me.SendPropertyChanged("CustomerEInvoiceOVT")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerEInvoiceOperator", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerEInvoiceOperator() As String
        Get
            Return Me._CustomerEInvoiceOperator
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerEInvoiceOperator, value) Then
                Me.SendPropertyChanging()
                Me._CustomerEInvoiceOperator = value
                Me.SendPropertyChanged("CustomerEInvoiceOperator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds an eCustomerType value (0 customer, 1 member). Every type filter in this class reads
    ''' it.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerTypeNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerTypeNumber() As Integer
        Get
            Return Me._CustomerTypeNumber
        End Get
        Set(ByVal value As Integer)
            If Not (Me._CustomerTypeNumber = value) Then
                Me.SendPropertyChanging()
                Me._CustomerTypeNumber = value
                Me.SendPropertyChanged("CustomerTypeNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MemberTypeNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property MemberTypeNumber() As Integer
        Get
            Return Me._MemberTypeNumber
        End Get
        Set(ByVal value As Integer)
            If Not (Me._MemberTypeNumber = value) Then
                ' Throws once the MemberType entity is loaded or assigned. Assign the MemberType
                ' property instead; that keeps this number in step.
                If Me._MemberType.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._MemberTypeNumber = value
                Me.SendPropertyChanged("MemberTypeNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerName1", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property InvoiceCustomerName1() As String
        Get
            Return Me._InvoiceCustomerName1
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._InvoiceCustomerName1, value) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerName1 = value
                Me.SendPropertyChanged("InvoiceCustomerName1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerName2", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property InvoiceCustomerName2() As String
        Get
            Return Me._InvoiceCustomerName2
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._InvoiceCustomerName2, value) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerName2 = value
                Me.SendPropertyChanged("InvoiceCustomerName2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerAddress1", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property InvoiceCustomerAddress1() As String
        Get
            Return Me._InvoiceCustomerAddress1
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._InvoiceCustomerAddress1, value) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerAddress1 = value
                Me.SendPropertyChanged("InvoiceCustomerAddress1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerAddress2", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property InvoiceCustomerAddress2() As String
        Get
            Return Me._InvoiceCustomerAddress2
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._InvoiceCustomerAddress2, value) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerAddress2 = value
                Me.SendPropertyChanged("InvoiceCustomerAddress2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceCustomerContact", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property InvoiceCustomerContact() As String
        Get
            Return Me._InvoiceCustomerContact
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._InvoiceCustomerContact, value) Then
                Me.SendPropertyChanging()
                Me._InvoiceCustomerContact = value
                Me.SendPropertyChanged("InvoiceCustomerContact")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerInfo", DbType:="NVarChar(2000)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerInfo() As String
        Get
            Return Me._CustomerInfo
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerInfo, value) Then
                Me.SendPropertyChanging()
                Me._CustomerInfo = value
                Me.SendPropertyChanged("CustomerInfo")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MemberAgeGroupNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property MemberAgeGroupNumber() As Integer
        Get
            Return Me._MemberAgeGroupNumber
        End Get
        Set(ByVal value As Integer)
            If Not (Me._MemberAgeGroupNumber = value) Then
                ' Throws once the MemberAgeGroup entity is loaded or assigned. Assign through
                ' MemberAgeGroup instead.
                If Me._MemberAgeGroup.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._MemberAgeGroupNumber = value
                Me.SendPropertyChanged("MemberAgeGroupNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The only nullable foreign key here, so a customer may belong to no group at all.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerGroupID", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerGroupID() As System.Nullable(Of Integer)
        Get
            Return Me._CustomerGroupID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If Not Me._CustomerGroupID.Equals(value) Then
                ' Throws once the CustomerGroup entity is loaded or assigned. Assign through
                ' CustomerGroup instead, which also copies its ID here.
                If Me._CustomerGroup.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CustomerGroupID = value
                Me.SendPropertyChanged("CustomerGroupID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerInformationChecked", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerInformationChecked() As System.Nullable(Of Date)
        Get
            Return Me._CustomerInformationChecked
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If Not Me._CustomerInformationChecked.Equals(value) Then
                Me.SendPropertyChanging()
                Me._CustomerInformationChecked = value
                Me.SendPropertyChanged("CustomerInformationChecked")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerWWWAddress", DbType:="NVarChar(500)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CustomerWWWAddress() As String
        Get
            Return Me._CustomerWWWAddress
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me._CustomerWWWAddress, value) Then
                Me.SendPropertyChanging()
                Me._CustomerWWWAddress = value
                Me.SendPropertyChanged("CustomerWWWAddress")
            End If
        End Set
    End Property

    ''' <summary>
    ''' One-to-many link to pictures that carry this customer's number. Assign replaces the tracked
    ''' contents rather than the collection object, so the attach/detach callbacks stay wired.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_CustomerPicture", Storage:="_CustomerPictures", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber")>
    Public Property CustomerPictures() As EntitySet(Of CUSTOMERPICTURE)
        Get
            Return Me._CustomerPictures
        End Get
        Set(ByVal value As EntitySet(Of CUSTOMERPICTURE))
            Me._CustomerPictures.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Links rows joined on CustomerNumber. Assigning replaces the contents, and the callbacks set
    ''' each link's Customer.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_CustomerLink", Storage:="_CustomerLinks", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber")>
    Public Property CustomerLinks() As EntitySet(Of CUSTOMERLINK)
        Get
            Return Me._CustomerLinks
        End Get
        Set(ByVal value As EntitySet(Of CUSTOMERLINK))
            Me._CustomerLinks.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Contracts joined on CustomerNumber. Adding a contract here sets the contract's Customer to
    ''' this record.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_Contract", Storage:="_Contracts", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber")>
    Public Property Contracts() As EntitySet(Of Contract)
        Get
            Return Me._Contracts
        End Get
        Set(ByVal value As EntitySet(Of Contract))
            Me._Contracts.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Property rows joined on CustomerNumber, kept in step through the attach/detach callbacks.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_CustomerProperty", Storage:="_CustomerProperties", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber")>
    Public Property CustomerProperties() As EntitySet(Of CUSTOMERPROPERTY)
        Get
            Return Me._CustomerProperties
        End Get
        Set(ByVal value As EntitySet(Of CUSTOMERPROPERTY))
            Me._CustomerProperties.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Tasks whose CustomerNumber is this customer's number. The second task relation below uses a
    ''' different key.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_Task", Storage:="_Tasks", ThisKey:="CustomerNumber", OtherKey:="CustomerNumber")>
    Public Property Tasks() As EntitySet(Of Task)
        Get
            Return Me._Tasks
        End Get
        Set(ByVal value As EntitySet(Of Task))
            Me._Tasks.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Tasks that name this customer in OrderCustomerNumber. The callbacks set the task's Customer1
    ''' rather than its Customer.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Customer_Task1", Storage:="_Tasks1", ThisKey:="CustomerNumber", OtherKey:="OrderCustomerNumber")>
    Public Property Tasks1() As EntitySet(Of Task)
        Get
            Return Me._Tasks1
        End Get
        Set(ByVal value As EntitySet(Of Task))
            Me._Tasks1.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Parent group. The DeleteRule SET NULL matches the nullable CustomerGroupID, which is cleared
    ''' when the group is assigned Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CustomerGroup_Customer", Storage:="_CustomerGroup", ThisKey:="CustomerGroupID", OtherKey:="CustomerGroupID", IsForeignKey:=True, DeleteRule:="SET NULL")>
    Public Property CustomerGroup() As CUSTOMERGROUP
        Get
            Return Me._CustomerGroup.Entity
        End Get
        Set(ByVal value As CUSTOMERGROUP)
            Dim previousValue As CUSTOMERGROUP = Me._CustomerGroup.Entity
            ' Also runs when the value is unchanged but the reference was never loaded or
            ' assigned. Assigning Nothing to an unloaded reference therefore still clears the ID
            ' and marks it as assigned.
            If Not Object.Equals(previousValue, value) OrElse Not Me._CustomerGroup.HasLoadedOrAssignedValue Then
                Me.SendPropertyChanging()
                If Not previousValue Is Nothing Then
                    ' Cleared before removing this customer from the old group's list. If that
                    ' removal sets this property back to Nothing, the setter then sees no change
                    ' and does not recurse.
                    Me._CustomerGroup.Entity = Nothing
                    previousValue.Customers.Remove(Me)
                End If
                Me._CustomerGroup.Entity = value
                If Not value Is Nothing Then
                    value.Customers.Add(Me)
                    ' Copies the group's key so that the stored foreign key matches the assigned
                    ' entity without a separate write to CustomerGroupID.
                    Me._CustomerGroupID = value.CustomerGroupID
                Else
                    Me._CustomerGroupID = Nothing
                End If
                Me.SendPropertyChanged("CustomerGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent age group. Unlike CustomerGroup, this key is NOT NULL, so removing the group writes 0
    ''' rather than Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="MemberAgeGroup_Customer", Storage:="_MemberAgeGroup", ThisKey:="MemberAgeGroupNumber", OtherKey:="MemberAgeGroupNumber", IsForeignKey:=True, DeleteRule:="SET DEFAULT")>
    Public Property MemberAgeGroup() As MemberAgeGroup
        Get
            Return Me._MemberAgeGroup.Entity
        End Get
        Set(ByVal value As MemberAgeGroup)
            Dim previousValue As MemberAgeGroup = Me._MemberAgeGroup.Entity
            ' As with CustomerGroup, this also runs on an unloaded reference so that a first
            ' assignment is always recorded.
            If Not Object.Equals(previousValue, value) OrElse Not Me._MemberAgeGroup.HasLoadedOrAssignedValue Then
                Me.SendPropertyChanging()
                If Not previousValue Is Nothing Then
                    Me._MemberAgeGroup.Entity = Nothing
                    previousValue.Customers.Remove(Me)
                End If
                Me._MemberAgeGroup.Entity = value
                If Not value Is Nothing Then
                    value.Customers.Add(Me)
                    ' Keeps MemberAgeGroupNumber in step with the assigned entity. Writing the
                    ' field directly bypasses the number setter, which would throw now that the
                    ' reference holds a value.
                    Me._MemberAgeGroupNumber = value.MemberAgeGroupNumber
                Else
                    Me._MemberAgeGroupNumber = 0
                End If
                Me.SendPropertyChanged("MemberAgeGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent member type. It follows the same synchronisation as MemberAgeGroup, with 0 as the
    ''' number when the type is removed.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="MemberType_Customer", Storage:="_MemberType", ThisKey:="MemberTypeNumber", OtherKey:="MemberTypeNumber", IsForeignKey:=True, DeleteRule:="SET DEFAULT")>
    Public Property MemberType() As MemberType
        Get
            Return Me._MemberType.Entity
        End Get
        Set(ByVal value As MemberType)
            Dim previousValue As MemberType = Me._MemberType.Entity
            If Not Object.Equals(previousValue, value) OrElse Not Me._MemberType.HasLoadedOrAssignedValue Then
                Me.SendPropertyChanging()
                If Not previousValue Is Nothing Then
                    Me._MemberType.Entity = Nothing
                    previousValue.Customers.Remove(Me)
                End If
                Me._MemberType.Entity = value
                If Not value Is Nothing Then
                    value.Customers.Add(Me)
                    ' Copies the type's number into the backing field directly, skipping the
                    ' throwing MemberTypeNumber setter.
                    Me._MemberTypeNumber = value.MemberTypeNumber
                Else
                    Me._MemberTypeNumber = 0
                End If
                Me.SendPropertyChanged("MemberType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent payment term. PaymentTermDescription reads it, and the term is removed by writing 0
    ''' to the NOT NULL key.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_Customer", Storage:="_PaymentTerm", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber", IsForeignKey:=True, DeleteRule:="SET DEFAULT")>
    Public Property PaymentTerm() As PaymentTerm
        Get
            Return Me._PaymentTerm.Entity
        End Get
        Set(ByVal value As PaymentTerm)
            Dim previousValue As PaymentTerm = Me._PaymentTerm.Entity
            If Not Object.Equals(previousValue, value) OrElse Not Me._PaymentTerm.HasLoadedOrAssignedValue Then
                Me.SendPropertyChanging()
                If Not previousValue Is Nothing Then
                    Me._PaymentTerm.Entity = Nothing
                    previousValue.Customers.Remove(Me)
                End If
                Me._PaymentTerm.Entity = value
                If Not value Is Nothing Then
                    value.Customers.Add(Me)
                    ' Sets the backing field directly, because the PaymentTermNumber setter throws
                    ' once this reference holds a value.
                    Me._PaymentTermNumber = value.PaymentTermNumber
                Else
                    Me._PaymentTermNumber = 0
                End If
                Me.SendPropertyChanged("PaymentTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sends the shared empty-name event args, so listeners cannot tell which property is changing.
    ''' The check skips raising the event when there are no subscribers.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If Not Me.PropertyChangingEvent Is Nothing Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' A new args object carries the property's name, so listeners can react to the specific
    ''' property that changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If Not Me.PropertyChangedEvent Is Nothing Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Called by the CustomerPictures EntitySet when a picture is added. It points the picture back
    ''' at this customer so that both sides agree.
    ''' </summary>
    Private Sub attach_CustomerPictures(ByVal entity As CUSTOMERPICTURE)
        Me.SendPropertyChanging()
        entity.Customer = Me
    End Sub

    ''' <summary>
    ''' Called when a picture leaves the collection. It clears the picture's reference to this
    ''' customer.
    ''' </summary>
    Private Sub detach_CustomerPictures(ByVal entity As CUSTOMERPICTURE)
        Me.SendPropertyChanging()
        entity.Customer = Nothing
    End Sub

    ''' <summary>
    ''' Attach callback for CustomerLinks. It sets the link's Customer so the foreign key follows
    ''' the collection.
    ''' </summary>
    Private Sub attach_CustomerLinks(ByVal entity As CUSTOMERLINK)
        Me.SendPropertyChanging()
        entity.Customer = Me
    End Sub

    ''' <summary>
    ''' Detach callback for CustomerLinks. It clears the link's Customer.
    ''' </summary>
    Private Sub detach_CustomerLinks(ByVal entity As CUSTOMERLINK)
        Me.SendPropertyChanging()
        entity.Customer = Nothing
    End Sub

    ''' <summary>
    ''' Attach callback for Contracts. It makes this record the contract's Customer.
    ''' </summary>
    Private Sub attach_Contracts(ByVal entity As Contract)
        Me.SendPropertyChanging()
        entity.Customer = Me
    End Sub

    ''' <summary>
    ''' Detach callback for Contracts. It clears the contract's Customer.
    ''' </summary>
    Private Sub detach_Contracts(ByVal entity As Contract)
        Me.SendPropertyChanging()
        entity.Customer = Nothing
    End Sub

    ''' <summary>
    ''' Attach callback for CustomerProperties. It sets the property row's Customer to this record.
    ''' </summary>
    Private Sub attach_CustomerProperties(ByVal entity As CUSTOMERPROPERTY)
        Me.SendPropertyChanging()
        entity.Customer = Me
    End Sub

    ''' <summary>
    ''' Detach callback for CustomerProperties. It clears the row's Customer.
    ''' </summary>
    Private Sub detach_CustomerProperties(ByVal entity As CUSTOMERPROPERTY)
        Me.SendPropertyChanging()
        entity.Customer = Nothing
    End Sub

    ''' <summary>
    ''' Attach callback for Tasks. It sets the task's Customer, the side keyed on CustomerNumber.
    ''' </summary>
    Private Sub attach_Tasks(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Customer = Me
    End Sub

    ''' <summary>
    ''' Detach callback for Tasks. It clears the task's Customer.
    ''' </summary>
    Private Sub detach_Tasks(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Customer = Nothing
    End Sub

    ''' <summary>
    ''' Attach callback for Tasks1. It sets Customer1, the task's side of the OrderCustomerNumber
    ''' relation.
    ''' </summary>
    Private Sub attach_Tasks1(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Customer1 = Me
    End Sub

    ''' <summary>
    ''' Detach callback for Tasks1. It clears Customer1 and leaves the task's Customer untouched.
    ''' </summary>
    Private Sub detach_Tasks1(ByVal entity As Task)
        Me.SendPropertyChanging()
        entity.Customer1 = Nothing
    End Sub

#End Region

End Class
