Imports BaseLinqLib
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' Maps one row of the dbo.Sellers table for LINQ to SQL and adds helpers to create, copy, find,
''' search and lock seller records. Each column setter compares the new value with its backing
''' field. Only on a change does it raise PropertyChanging, store the value and raise
''' PropertyChanged, which is how the owning DataContext learns of edits. The three EntitySet
''' collections and the PaymentTerm EntityRef keep both sides of their associations in step through
''' the attach/detach callbacks and the PaymentTerm setter. Editing follows a sequence: StartEditing
''' marks the row in the database through a separate context, the caller changes and saves the
''' object, and EndEditing (also reached through DoAfterSavingEvents) clears the marks on this
''' instance.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Sellers")> Public Class Seller
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance is passed with every PropertyChanging event, so changing notifications
    ''' carry no property name and allocate nothing per change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

#Region "Private Variables"
    ''' <summary>
    ''' Primary key value, and the ThisKey that the ContractInvoices, SalesOrders and Invoices
    ''' associations join on.
    ''' </summary>
    Private _SellerNumber As Integer

    Private _SellerVatRegistrationNumber As String

    Private _SellerName1 As String

    Private _SellerName2 As String

    Private _SellerAddress1 As String

    Private _SellerAddress2 As String

    Private _SellerContact As String

    Private _SellerEmail As String

    Private _SellerPhone As String

    ''' <summary>
    ''' Nullable because the mapped Date column allows NULL, unlike SellerNumber or
    ''' PaymentTermNumber.
    ''' </summary>
    Private _SellerSince As System.Nullable(Of Date)

    ''' <summary>
    ''' Foreign key to PaymentTerm, kept equal to _PaymentTerm's key by the PaymentTerm setter.
    ''' </summary>
    Private _PaymentTermNumber As Integer

    ''' <summary>
    ''' Column is IsDbGenerated, so LINQ to SQL leaves it out of the INSERT and reads back the
    ''' database's value after inserting.
    ''' </summary>
    Private _CreatedDateTime As Date

    Private _CreatedUser As String

    ''' <summary>
    ''' Together with _EditUser this is the edit lock: Nothing means no one holds the record, and
    ''' StartEditing reads exactly this to decide.
    ''' </summary>
    Private _EditDateTime As System.Nullable(Of Date)

    Private _EditUser As String

    ''' <summary>
    ''' Created in the constructor with attach/detach callbacks, so it is never Nothing after
    ''' construction.
    ''' </summary>
    Private _ContractInvoices As EntitySet(Of ContractInvoice)

    Private _SalesOrders As EntitySet(Of SalesOrder)

    Private _Invoices As EntitySet(Of Invoice)

    ''' <summary>
    ''' Starts as a default EntityRef with no loaded or assigned value, which is what the
    ''' PaymentTermNumber setter tests before allowing a direct key change.
    ''' </summary>
    Private _PaymentTerm As EntityRef(Of PaymentTerm)
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' UpdateCheck.Never here and on every other column means updates are not checked against the
    ''' values originally read.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerNumber", DbType:="Int NOT NULL", IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerNumber() As Integer
        Get
            Return Me._SellerNumber
        End Get
        Set(ByVal value As Integer)
            ' Equal values are ignored, so assigning 5 when the key is already 5 raises no events
            ' and marks nothing changed.
            If (Me._SellerNumber <> value) Then
                Me.SendPropertyChanging()
                Me._SellerNumber = value
                Me.SendPropertyChanged("SellerNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerVatRegistrationNumber", DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerVatRegistrationNumber() As String
        Get
            Return Me._SellerVatRegistrationNumber
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals handles Nothing on either side; Nothing versus "" still
            ' counts as a change.
            If (String.Equals(Me._SellerVatRegistrationNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerVatRegistrationNumber = value
                Me.SendPropertyChanged("SellerVatRegistrationNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerName1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerName1() As String
        Get
            Return Me._SellerName1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerName1, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerName1 = value
                Me.SendPropertyChanged("SellerName1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerName2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerName2() As String
        Get
            Return Me._SellerName2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerName2, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerName2 = value
                Me.SendPropertyChanged("SellerName2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerAddress1", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerAddress1() As String
        Get
            Return Me._SellerAddress1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerAddress1, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerAddress1 = value
                Me.SendPropertyChanged("SellerAddress1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerAddress2", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerAddress2() As String
        Get
            Return Me._SellerAddress2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerAddress2, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerAddress2 = value
                Me.SendPropertyChanged("SellerAddress2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerContact", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerContact() As String
        Get
            Return Me._SellerContact
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerContact, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerContact = value
                Me.SendPropertyChanged("SellerContact")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerEmail", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerEmail() As String
        Get
            Return Me._SellerEmail
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerEmail, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerEmail = value
                Me.SendPropertyChanged("SellerEmail")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerPhone", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerPhone() As String
        Get
            Return Me._SellerPhone
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SellerPhone, value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerPhone = value
                Me.SendPropertyChanged("SellerPhone")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SellerSince", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property SellerSince() As System.Nullable(Of Date)
        Get
            Return Me._SellerSince
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' Nullable Equals treats two Nothing values as equal, while Nothing versus a date
            ' counts as a change.
            If (Me._SellerSince.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._SellerSince = value
                Me.SendPropertyChanged("SellerSince")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentTermNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property PaymentTermNumber() As Integer
        Get
            Return Me._PaymentTermNumber
        End Get
        Set(ByVal value As Integer)
            If (Me._PaymentTermNumber <> value) Then
                ' Once the PaymentTerm reference is loaded or assigned, the key can no longer be
                ' set directly and this throws; change the PaymentTerm property instead, which
                ' updates the key itself.
                If Me._PaymentTerm.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._PaymentTermNumber = value
                Me.SendPropertyChanged("PaymentTermNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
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
    ''' CanBeNull False, yet the value is database generated, so a new unsaved Seller holds Nothing
    ''' here until inserted.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime() As System.Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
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

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Seller_ContractInvoice", Storage:="_ContractInvoices", ThisKey:="SellerNumber", OtherKey:="SellerNumber")>
    Public Property ContractInvoices() As EntitySet(Of ContractInvoice)
        Get
            Return Me._ContractInvoices
        End Get
        Set(ByVal value As EntitySet(Of ContractInvoice))
            ' Assign replaces the contents of the existing EntitySet rather than the instance, so
            ' its attach/detach callbacks keep running for every entity added or removed.
            Me._ContractInvoices.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Seller_SalesOrder", Storage:="_SalesOrders", ThisKey:="SellerNumber", OtherKey:="SellerNumber")>
    Public Property SalesOrders() As EntitySet(Of SalesOrder)
        Get
            Return Me._SalesOrders
        End Get
        Set(ByVal value As EntitySet(Of SalesOrder))
            Me._SalesOrders.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Seller_Invoice", Storage:="_Invoices", ThisKey:="SellerNumber", OtherKey:="SellerNumber")>
    Public Property Invoices() As EntitySet(Of Invoice)
        Get
            Return Me._Invoices
        End Get
        Set(ByVal value As EntitySet(Of Invoice))
            Me._Invoices.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PaymentTerm_Seller", Storage:="_PaymentTerm", ThisKey:="PaymentTermNumber", OtherKey:="PaymentTermNumber", IsForeignKey:=True, DeleteRule:="SET DEFAULT")>
    Public Property PaymentTerm() As PaymentTerm
        Get
            Return Me._PaymentTerm.Entity
        End Get
        Set(ByVal value As PaymentTerm)
            Dim previousValue As PaymentTerm = Me._PaymentTerm.Entity
            ' Also runs when the value is equal but nothing was loaded or assigned yet, so the
            ' first assignment always records an assigned value.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._PaymentTerm.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    ' The reference is cleared before removing this seller from the old term's
                    ' Sellers, so if that removal leads back into this setter with Nothing, the
                    ' equality test finds nothing to change and stops.
                    Me._PaymentTerm.Entity = Nothing
                    previousValue.Sellers.Remove(Me)
                End If
                Me._PaymentTerm.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Sellers.Add(Me)
                    ' Copies the key so the PaymentTermNumber column matches the referenced term
                    ' when saved.
                    Me._PaymentTermNumber = value.PaymentTermNumber
                Else
                    ' Clearing the reference sets the key to 0; the column is NOT NULL, so a saved
                    ' row then points at term number 0.
                    Me._PaymentTermNumber = 0
                End If
                Me.SendPropertyChanged("PaymentTerm")
            End If
        End Set
    End Property

#End Region

#Region "Events"
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Wires each child collection to this seller's attach/detach handlers, so adding an invoice to
    ''' Invoices sets that invoice's Seller to this instance.
    ''' </summary>
    Public Sub New()
        Me._ContractInvoices = New EntitySet(Of ContractInvoice)(AddressOf Me.attach_ContractInvoices, AddressOf Me.detach_ContractInvoices)
        Me._SalesOrders = New EntitySet(Of SalesOrder)(AddressOf Me.attach_SalesOrders, AddressOf Me.detach_SalesOrders)
        Me._Invoices = New EntitySet(Of Invoice)(AddressOf Me.attach_Invoices, AddressOf Me.detach_Invoices)
        ' Assigning Nothing to the EntityRef structure yields its default, unloaded state.
        Me._PaymentTerm = Nothing
    End Sub
#End Region

#Region "PropertyChanged"
    ''' <summary>
    ''' Raises the event only when handlers are attached; Overridable so derived classes can change
    ''' how notification happens.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike PropertyChanging, this builds new args carrying the property's name for each change.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Raising PropertyChanging first marks this seller as touched before the child's Seller
    ''' reference is pointed at it.
    ''' </summary>
    Private Sub attach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.Seller = Me
    End Sub

    ''' <summary>
    ''' Detaching sets the child's Seller to Nothing, which leaves that child's own foreign key to
    ''' its setter.
    ''' </summary>
    Private Sub detach_ContractInvoices(ByVal entity As ContractInvoice)
        Me.SendPropertyChanging()
        entity.Seller = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern as the ContractInvoices handlers, for sales orders.
    ''' </summary>
    Private Sub attach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging()
        entity.Seller = Me
    End Sub

    Private Sub detach_SalesOrders(ByVal entity As SalesOrder)
        Me.SendPropertyChanging()
        entity.Seller = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern again, for invoices.
    ''' </summary>
    Private Sub attach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging()
        entity.Seller = Me
    End Sub

    Private Sub detach_Invoices(ByVal entity As Invoice)
        Me.SendPropertyChanging()
        entity.Seller = Nothing
    End Sub
#End Region

#Region "Public Properties and Functions"
    Public ReadOnly Property SellerNumberAndName As String
        Get
            ' Concatenation with & treats Nothing as empty, so number 12 with names "Alpha" and
            ' Nothing gives "12. Alpha " with a trailing space.
            Return SellerNumber & ". " & SellerName1 & " " & SellerName2
        End Get
    End Property

    ''' <summary>
    ''' The context must really be a DatabaseDataContext, or CType throws InvalidCastException. The
    ''' query is deferred and runs only when enumerated.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of Seller)
        Return (From s As Seller In CType(oDataContext, DatabaseDataContext).Sellers Select s)
    End Function

    ''' <summary>
    ''' Returns a deferred query of every key, sorted ascending, executed against the given context
    ''' each time it is enumerated.
    ''' </summary>
    Public Shared Function GetAllSellerNumbers(ByRef oDataContext As DataContext) As IEnumerable(Of Integer)

        'Get all the numbers
        Dim oSellerNumbers = (From s As Seller In CType(oDataContext, DatabaseDataContext).Sellers
                              Select s.SellerNumber).OrderBy(Function(SellerNumber) SellerNumber)

        Return oSellerNumbers
    End Function

    Public Shared Function GetRecordBySellerNumber(ByRef oDataContext As DatabaseDataContext, ByVal iSellerNumber As Integer) As Seller

        ' SellerNumber is the primary key, so at most one row matches, and FirstOrDefault yields
        ' Nothing when none does.
        Dim oSellers = From s As Seller In oDataContext.Sellers
                       Where s.SellerNumber = iSellerNumber

        If Not oSellers Is Nothing Then
            Return oSellers.FirstOrDefault
        Else
            Return Nothing
        End If

    End Function

    Public Shared Function CreateNewSeller(ByRef oDataContext As DataContext) As Seller

        ' Casting the key to Integer? makes Max return Nothing on an empty table instead of
        ' throwing, and ConvInt is given 0 for that case.
        Dim oNewSeller As New Seller

        'SellerNumber
        oNewSeller.SellerNumber = CommonLib.Conversions.ConvInt((From i In CType(oDataContext, DatabaseDataContext).Sellers Select CType(i.SellerNumber, Integer?)).Max, 0)
        ' The new number is the highest existing one plus one, so keys 1, 2 and 7 give 8, and an
        ' empty table gives 1; gaps are not reused.
        oNewSeller.SellerNumber = oNewSeller.SellerNumber + 1

        'Save
        Insert(oDataContext, oNewSeller)

        'Return the new number
        Return oNewSeller

    End Function

    ''' <summary>
    ''' Builds a new seller with the next free number and copies the plain descriptive columns and
    ''' payment term. It copies no audit or edit-lock columns and no child collections.
    ''' </summary>
    Public Function Duplicate(ByRef oDataContext As DataContext) As Seller

        ' The payment term key is copied directly, which works only while the new seller's
        ' PaymentTerm reference is still unassigned; otherwise that setter throws.
        Dim oNewSeller As Seller = CreateNewSeller(oDataContext)

        'Fields

        oNewSeller.PaymentTermNumber = PaymentTermNumber
        oNewSeller.SellerAddress1 = SellerAddress1
        oNewSeller.SellerAddress2 = SellerAddress2
        oNewSeller.SellerContact = SellerContact
        oNewSeller.SellerEmail = SellerEmail
        oNewSeller.SellerName1 = SellerName1
        oNewSeller.SellerName2 = SellerName2
        oNewSeller.SellerPhone = SellerPhone
        oNewSeller.SellerSince = SellerSince
        oNewSeller.SellerVatRegistrationNumber = SellerVatRegistrationNumber

        'Return the duplicate
        Return oNewSeller

    End Function

    ''' <summary>
    ''' Tries to take the edit lock on this seller's row and returns True only when the lock is now
    ''' held by the current user. Passing bOverride takes it even if another user holds it.
    ''' </summary>
    Public Overrides Function StartEditing(Optional ByVal bOverride As Boolean = False) As Boolean

        'Get the current record through a new data context
        Dim oDataContextBefore As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        ' A separate context reads the row as it is now in the database rather than this object's
        ' possibly stale cached values.
        Dim oSellerBefore As Seller = (From o In oDataContextBefore.Sellers Where o.SellerNumber = Me.SellerNumber).FirstOrDefault

        If Not oSellerBefore Is Nothing Then
            ' Proceeds when the row is unmarked, or unconditionally with bOverride; a missing row
            ' or an existing mark without override returns False.
            If oSellerBefore.EditDateTime Is Nothing OrElse bOverride Then
                ' Without bOverride, the added "AND EditDateTime IS NULL" makes the claim
                ' conditional in the database. If another user marked the row between the read and
                ' this update, zero rows change and False is returned.
                Dim iRowsLocked As Integer = oDataContextBefore.ExecuteCommand("UPDATE Sellers SET EditDateTime = {0}, EditUser = {1} WHERE SellerNumber = {2}" & If(bOverride, "", " AND EditDateTime IS NULL"), Now, My.User.Name, Me.SellerNumber)
                If iRowsLocked <> 1 Then
                    'Already edited by another user
                    Return False
                End If

                ' Mirrors the mark onto this instance. Now is read again, so it can differ
                ' slightly from the value written to the database.
                Me.EditDateTime = Now
                Me.EditUser = My.User.Name
                Return True
            Else
                'Already edited by another user
                Return False
            End If
        Else
            'No record
            Return False
        End If

    End Function

    ''' <summary>
    ''' Clears the lock only on this instance; the database row changes when this object's context
    ''' next submits.
    ''' </summary>
    Public Sub EndEditing()
        Me.EditDateTime = Nothing
        Me.EditUser = Nothing
    End Sub

    ''' <summary>
    ''' Releases the edit lock on this instance after a save by calling EndEditing.
    ''' </summary>
    Public Sub DoAfterSavingEvents(ByRef oDataContext As DataContext)
        Me.EndEditing()
    End Sub

    ''' <summary>
    ''' Reads the row through a new context, so the returned Seller is a separate object tracked by
    ''' that context. It is Nothing if the row no longer exists.
    ''' </summary>
    Public Function GetFreshObject() As Seller
        Dim oDataContext As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Dim oSeller As Seller
        oSeller = (From o In oDataContext.Sellers Where o.SellerNumber = Me.SellerNumber).FirstOrDefault

        If Not oSeller Is Nothing Then
            Return oSeller
        Else
            Return Nothing
        End If
    End Function
#End Region

#Region "Searching"
    ''' <summary>
    ''' Returns the matching seller numbers in order wrapped in a cKeyList, or Nothing if the query
    ''' fails for any reason. strWhere and strOrderByField are inserted verbatim into the SQL text,
    ''' so they must be valid SQL fragments over the Sellers columns.
    ''' </summary>
    Public Shared Function SearchForSellers(ByVal oDataContext As DatabaseDataContext, ByVal strWhere As String, ByVal strOrderByField As String) As cKeyList(Of Integer)

        Try
            Dim strQuery As String = ""
            ' A blank or whitespace-only filter omits the WHERE clause; a Nothing filter throws
            ' here and ends in the Catch, which returns Nothing.
            If strWhere.Trim() = "" Then
                strQuery = "SELECT SellerNumber FROM Sellers ORDER BY " & strOrderByField
            Else
                strQuery = "SELECT SellerNumber FROM Sellers WHERE " & strWhere & " ORDER BY " & strOrderByField
            End If

            ' ExecuteQuery(Of Integer) maps the single selected column straight to integers,
            ' keeping the ORDER BY sequence.
            Dim olstFound As List(Of Integer) = oDataContext.ExecuteQuery(Of Integer)(strQuery).ToList
            Dim oSearchList As New cKeyList(Of Integer)(olstFound)

            Return oSearchList
        Catch ex As Exception
            'Not valid SQL query
            Return Nothing
        End Try

    End Function


#End Region

End Class
