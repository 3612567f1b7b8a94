' Maps dbo.ContractInvoiceTaxes as a LINQ to SQL entity holding one tax total per tax percentage
' of a contract invoice, and rebuilds those rows from the invoice's own rows. CreateInvoiceTaxes
' recalculates the invoice, groups its row tax sums by percentage through GetInvoiceTaxes, deletes
' the invoice's stored tax rows found by the query helper, submits, then hands each new row to the
' inherited Insert. Each property setter raises PropertyChanging before and PropertyChanged after
' a real change, which lets the DataContext track edits. The ContractInvoice association keeps
' InvoiceNumber and the invoice's ContractInvoiceTaxes collection in step.
Imports BaseLinqLib
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports CommonLib.Conversions

<Table(Name:="dbo.ContractInvoiceTaxes")> _
Public Class ContractInvoiceTax
	Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Functions"

    ''' <summary>
    ''' Returns a deferred query, so the database is read only when the result is enumerated, and
    ''' the context must still be usable then.
    ''' </summary>
    Public Shared Function GetInvoiceTaxesQueryByInvoiceNumber(ByRef oDataContext As DataContext, ByVal iInvoiceNumber As Integer) As IEnumerable(Of ContractInvoiceTax)
        Return From i In oDataContext.GetTable(Of ContractInvoiceTax)()
               Where i.InvoiceNumber = iInvoiceNumber
    End Function
    ''' <summary>
    ''' Sums row tax by percentage into new, unattached entities whose InvoiceTaxNumber stays 0. For
    ''' example, rows of 24% with sum 10, 24% with sum 5, 10% with sum 2 and 0% with sum 3 give two
    ''' entities, 24 with 15 and 10 with 2. Output order follows Hashtable enumeration, not row
    ''' order.
    ''' </summary>
    Public Shared Function GetInvoiceTaxes(ByVal oInvoice As ContractInvoice) As List(Of ContractInvoiceTax)
        Dim hshTaxes As New Hashtable
        For Each row As ContractInvoiceRow In oInvoice.ContractInvoiceRows
            ' Rows with a zero percentage add nothing and get no tax entity.
            If row.InvoiceRowTaxPercentage <> 0 Then
                If hshTaxes.ContainsKey(row.InvoiceRowTaxPercentage) Then
                    ' The stored value is boxed, so it is converted back with ConvDec before the
                    ' row's sum is added.
                    hshTaxes(row.InvoiceRowTaxPercentage) = ConvDec(hshTaxes(row.InvoiceRowTaxPercentage), 0) + row.InvoiceRowTaxSum
                Else
                    hshTaxes.Add(row.InvoiceRowTaxPercentage, row.InvoiceRowTaxSum)
                End If
            End If
        Next

        Dim lstTaxes As New List(Of ContractInvoiceTax)
        For Each key As Object In hshTaxes.Keys
            Dim dblKey As Decimal = ConvDec(key, 0)
            Dim dblValue As Decimal = ConvDec(hshTaxes(key), 0)
            Dim oTax As New ContractInvoiceTax
            ' Setting InvoiceNumber directly does not throw here, because a new entity has no
            ' loaded or assigned ContractInvoice.
            oTax.InvoiceNumber = oInvoice.InvoiceNumber
            oTax.InvoiceTaxPercentage = dblKey
            oTax.InvoiceTaxSum = dblValue
            lstTaxes.Add(oTax)
        Next
        Return lstTaxes
    End Function
    Public Shared Sub DeleteInvoiceTaxesByInvoice(ByRef oDataContext As DataContext, ByVal oInvoice As ContractInvoice)
        ' ToList reads all matching rows first, so the loop does not enumerate the live query
        ' while deleting from it.
        Dim lstTaxes As List(Of ContractInvoiceTax) = GetInvoiceTaxesQueryByInvoiceNumber(oDataContext, oInvoice.InvoiceNumber).ToList
        For Each oTax As ContractInvoiceTax In lstTaxes
            Delete(oDataContext, oTax)
        Next
    End Sub
    Public Shared Sub CreateInvoiceTaxes(ByRef oDataContext As DataContext, ByVal oInvoice As ContractInvoice)
        ' Runs before grouping so GetInvoiceTaxes reads the rows as they are after recalculation.
        oInvoice.Recalculate(False)
        ' Built before the delete; it reads only the invoice rows, never the tax table, so the
        ' delete cannot affect it.
        Dim lstTaxes As List(Of ContractInvoiceTax) = GetInvoiceTaxes(oInvoice)
        DeleteInvoiceTaxesByInvoice(oDataContext, oInvoice)
        ' Sends the deletes before any new row is queued; if this throws, no new rows are
        ' inserted. This method does not call SubmitChanges after the inserts.
        oDataContext.SubmitChanges()
        For Each oTaxRow As ContractInvoiceTax In lstTaxes
            Insert(oDataContext, oTaxRow)
        Next
    End Sub
    ''' <summary>
    ''' LINQ to SQL finds a method with this name and ChangeAction parameter and calls it during
    ''' SubmitChanges, so the edit stamp is cleared for every action on this entity.
    ''' </summary>
    Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
        EditDateTime = Nothing
        EditUser = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' One shared instance serves every PropertyChanging event; the empty name does not say which
    ''' property is changing.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' Starts the association as an empty EntityRef, so HasLoadedOrAssignedValue is False until
        ' a ContractInvoice is loaded or assigned.
        Me._ContractInvoice = CType(Nothing, EntityRef(Of ContractInvoice))
    End Sub

    '''<summary>
    '''Gets or sets the _InvoiceTaxNumber field value. Its primary key.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceTaxNumber", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property InvoiceTaxNumber() As Integer
        Get
            Return Me._InvoiceTaxNumber
        End Get
        Set(ByVal value As Integer)
            ' Skips notification and assignment when the value is unchanged. The column is
            ' database generated, and AutoSync.OnInsert reads the identity back after insert.
            If ((Me._InvoiceTaxNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceTaxNumber = value
                Me.SendPropertyChanged("InvoiceTaxNumber")
            End If
        End Set
    End Property
    Private _InvoiceTaxNumber As Integer

    '''<summary>
    '''Gets or sets the _InvoiceNumber field value. Its a foreign key to table ContractInvoice's primary key.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property InvoiceNumber() As Integer
        Get
            Return Me._InvoiceNumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._InvoiceNumber = value) = False) Then
                ' Once the association is loaded or assigned, the key can only change through the
                ' ContractInvoice property; changing it here throws.
                If Me._ContractInvoice.HasLoadedOrAssignedValue = True Then
                    Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._InvoiceNumber = value
                Me.SendPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property
    Private _InvoiceNumber As Integer

    '''<summary>
    '''Gets or sets the _InvoiceTaxPercentage field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceTaxPercentage", DbType:="Money NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property InvoiceTaxPercentage() As Decimal
        Get
            Return Me._InvoiceTaxPercentage
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceTaxPercentage = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceTaxPercentage = value
                Me.SendPropertyChanged("InvoiceTaxPercentage")
            End If
        End Set
    End Property
    Private _InvoiceTaxPercentage As Decimal

    '''<summary>
    '''Gets or sets the _InvoiceTaxSum field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_InvoiceTaxSum", DbType:="Money NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property InvoiceTaxSum() As Decimal
        Get
            Return Me._InvoiceTaxSum
        End Get
        Set(ByVal value As Decimal)
            If ((Me._InvoiceTaxSum = value) = False) Then
                Me.SendPropertyChanging()
                Me._InvoiceTaxSum = value
                Me.SendPropertyChanged("InvoiceTaxSum")
            End If
        End Set
    End Property
    Private _InvoiceTaxSum As Decimal

    '''<summary>
    '''Gets or sets the _CreatedDateTime field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property CreatedDateTime() As Date
        Get
            ' Marked IsDbGenerated, so the database supplies this value on insert rather than the
            ' one set here.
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
    Private _CreatedDateTime As Date

    '''<summary>
    '''Gets or sets the _CreatedUser field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property CreatedUser() As String
        Get
            ' Also database generated, so a value set before insert is not written.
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
    Private _CreatedUser As String

    '''<summary>
    '''Gets or sets the _EditDateTime field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property EditDateTime() As System.Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' Nullable Equals compares two empty values as equal, so setting Nothing twice raises
            ' no events.
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property
    Private _EditDateTime As System.Nullable(Of Date)

    '''<summary>
    '''Gets or sets the _EditUser field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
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
    Private _EditUser As String

    '''<summary>
    '''Gets or sets the _ContractInvoice field value.
    '''</summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="ContractInvoice_ContractInvoiceTax", Storage:="_ContractInvoice", ThisKey:="InvoiceNumber", OtherKey:="InvoiceNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")> _
    Public Property ContractInvoice() As ContractInvoice
        Get
            Return Me._ContractInvoice.Entity
        End Get
        Set(ByVal value As ContractInvoice)
            Dim previousValue As ContractInvoice = Me._ContractInvoice.Entity
            ' Also proceeds when the values are equal but nothing has been loaded or assigned yet,
            ' so the first assignment is always recorded.
            If Object.Equals(previousValue, value) = False OrElse Me._ContractInvoice.HasLoadedOrAssignedValue = False Then
                Me.SendPropertyChanging()
                If previousValue IsNot Nothing Then
                    Me._ContractInvoice.Entity = Nothing
                    ' Detaches from the old invoice's collection before attaching to the new one,
                    ' keeping both sides of the relation consistent.
                    previousValue.ContractInvoiceTaxes.Remove(Me)
                End If
                Me._ContractInvoice.Entity = value
                If value IsNot Nothing Then
                    value.ContractInvoiceTaxes.Add(Me)
                    ' Copies the key straight to the field, bypassing the InvoiceNumber setter and
                    ' its exception.
                    Me._InvoiceNumber = value.InvoiceNumber
                Else
                    ' Nothing becomes 0 for an Integer. With DeleteOnNull set, clearing the
                    ' invoice marks this row for deletion on submit.
                    Me._InvoiceNumber = Nothing
                End If
                Me.SendPropertyChanged("ContractInvoice")
            End If
        End Set
    End Property
    Private _ContractInvoice As EntityRef(Of ContractInvoice)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Overridable Sub SendPropertyChanging()
        ' Raises only when a handler is attached, such as a tracking DataContext.
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        ' A new event argument carries the changed property's name, unlike the shared empty one
        ' used for PropertyChanging.
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
