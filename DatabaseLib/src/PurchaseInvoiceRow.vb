' Maps one line of a purchase invoice in dbo.PurchaseInvoiceRows, with account, debit and credit
' amounts, description, cost center and project, tied to its invoice through
' PurchaseInvoiceNumber. Setters follow the same change-notification pattern as the other
' entities, and the PurchaseInvoice association keeps the reference, the invoice's row collection
' and the key field aligned. Two shared queries fetch one row by its ID or all rows of an invoice
' from a data context. Recalculate runs the inherited calculation, then the per-row calculation,
' then asks the parent invoice to recalculate unless the call itself came from a related object.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.PurchaseInvoiceRows")>
Public Class PurchaseInvoiceRow
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As  _
        PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _PurchaseInvoiceRowID As Integer

    Private _PurchaseInvoiceNumber As Integer

    Private _PurchaseInvoiceRowAccount As String

    ''' <summary>
    ''' Debit and credit are nullable, matching Money columns without NOT NULL, so a row can hold
    ''' neither, either or both amounts.
    ''' </summary>
    Private _PurchaseInvoiceRowDebit As _
        Nullable(Of Decimal)

    Private _PurchaseInvoiceRowCredit As _
        Nullable(Of Decimal)

    Private _PurchaseInvoiceRowDescription As String

    Private _PurchaseInvoiceRowCostCenter As String

    Private _PurchaseInvoiceRowProjectNumber As String

    Private _PurchaseInvoice As _
        EntityRef(Of PurchaseInvoice)

    Public Sub New()
        MyBase.New
        Me._PurchaseInvoice = CType(Nothing, EntityRef(Of PurchaseInvoice))
    End Sub


    ''' <summary>
    ''' Database-generated identity, copied back after insert; GetRecordByPurchaseInvoiceRowNumber
    ''' searches on this column.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true,UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowID() As Integer
        Get
            Return Me._PurchaseInvoiceRowID
        End Get
        Set
            If (Me._PurchaseInvoiceRowID <> value) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowID = value
                Me.SendPropertyChanged("PurchaseInvoiceRowID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceNumber", DbType:="Int NOT NULL",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceNumber() As Integer
        Get
            Return Me._PurchaseInvoiceNumber
        End Get
        Set
            If (Me._PurchaseInvoiceNumber <> value) Then
                ' The invoice number cannot be changed directly once the PurchaseInvoice reference
                ' is loaded or assigned, since the two would disagree; assign PurchaseInvoice
                ' instead.
                If Me._PurchaseInvoice.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If

                Me.SendPropertyChanging
                Me._PurchaseInvoiceNumber = value
                Me.SendPropertyChanged("PurchaseInvoiceNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never, used on every column here, keeps these values out of the WHERE clause
    ''' LINQ to SQL builds for updates, so a concurrent change by someone else is overwritten rather
    ''' than reported as a conflict.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowAccount", DbType:="VarChar(25)",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowAccount() As String
        Get
            Return Me._PurchaseInvoiceRowAccount
        End Get
        Set
            If (String.Equals(Me._PurchaseInvoiceRowAccount, value) = false) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowAccount = value
                Me.SendPropertyChanged("PurchaseInvoiceRowAccount")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowDebit", DbType:="Money",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowDebit() As _
        Nullable(Of Decimal)
        Get
            Return Me._PurchaseInvoiceRowDebit
        End Get
        Set
            ' Nullable Equals treats two empty values as equal and an empty value as different
            ' from any amount, so changing 0 to Nothing still raises both notifications.
            If (Me._PurchaseInvoiceRowDebit.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowDebit = value
                Me.SendPropertyChanged("PurchaseInvoiceRowDebit")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowCredit", DbType:="Money",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowCredit() As _
        Nullable(Of Decimal)
        Get
            Return Me._PurchaseInvoiceRowCredit
        End Get
        Set
            If (Me._PurchaseInvoiceRowCredit.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowCredit = value
                Me.SendPropertyChanged("PurchaseInvoiceRowCredit")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowDescription", DbType:="NVarChar(250)",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowDescription() As String
        Get
            Return Me._PurchaseInvoiceRowDescription
        End Get
        Set
            If (String.Equals(Me._PurchaseInvoiceRowDescription, value) = false) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowDescription = value
                Me.SendPropertyChanged("PurchaseInvoiceRowDescription")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowCostCenter", DbType:="VarChar(25)",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowCostCenter() As String
        Get
            Return Me._PurchaseInvoiceRowCostCenter
        End Get
        Set
            If (String.Equals(Me._PurchaseInvoiceRowCostCenter, value) = false) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowCostCenter = value
                Me.SendPropertyChanged("PurchaseInvoiceRowCostCenter")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchaseInvoiceRowProjectNumber", DbType:="NVarChar(50)",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PurchaseInvoiceRowProjectNumber() As String
        Get
            Return Me._PurchaseInvoiceRowProjectNumber
        End Get
        Set
            If (String.Equals(Me._PurchaseInvoiceRowProjectNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._PurchaseInvoiceRowProjectNumber = value
                Me.SendPropertyChanged("PurchaseInvoiceRowProjectNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="PurchaseInvoice_PurchaseInvoiceRow", Storage:="_PurchaseInvoice", ThisKey:="PurchaseInvoiceNumber", OtherKey:="PurchaseInvoiceNumber", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
    Public Property PurchaseInvoice() As PurchaseInvoice
        Get
            Return Me._PurchaseInvoice.Entity
        End Get
        Set
            Dim entity As PurchaseInvoice = Me._PurchaseInvoice.Entity
            ' Same re-entrancy guard as the other association setters: proceed only on a real
            ' change or when the reference has never been loaded or assigned.
            If ((Object.Equals(entity, value) = false)  _
                        OrElse (Me._PurchaseInvoice.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (entity) Is Nothing) Then
                    ' The reference is emptied before the old invoice's collection drops this row,
                    ' so the old link is gone on this side first.
                    Me._PurchaseInvoice.Entity = Nothing
                    entity.PurchaseInvoiceRows.Remove(Me)
                End If

                Me._PurchaseInvoice.Entity = value
                If (Not (value) Is Nothing) Then
                    value.PurchaseInvoiceRows.Add(Me)
                    ' The key field is written directly because the PurchaseInvoiceNumber setter
                    ' would throw with the reference now assigned. For example, an invoice
                    ' numbered 1001 sets this field to 1001; clearing the invoice sets it to 0
                    ' and, through DeleteOnNull, marks the row for deletion on submit.
                    Me._PurchaseInvoiceNumber = value.PurchaseInvoiceNumber
                Else
                    Me._PurchaseInvoiceNumber = 0
                End If

                Me.SendPropertyChanged("PurchaseInvoice")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

    ''' <summary>
    ''' Returns the row whose PurchaseInvoiceRowID equals the given number, or Nothing when none
    ''' matches; FirstOrDefault runs the query at once against the given context.
    ''' </summary>
    Public Shared Function GetRecordByPurchaseInvoiceRowNumber(ByRef oDataContext As DatabaseDataContext, iPurchaseInvoiceRowNumber As Integer) As PurchaseInvoiceRow

        Dim oReturn = (From i In oDataContext.PurchaseInvoiceRows
                       Where (i.PurchaseInvoiceRowID = iPurchaseInvoiceRowNumber)
                       Select i).FirstOrDefault
        Return oReturn

    End Function

    ''' <summary>
    ''' Returns a deferred query: nothing is read until the caller enumerates it, each enumeration
    ''' queries again, and the context must still be usable then. The context must be a
    ''' DatabaseDataContext or the CType cast throws InvalidCastException.
    ''' </summary>
    Public Shared Function GetAllRecordsByPurchaseInvoiceNumber(ByRef oDataContext As DataContext, iPurchaseInvoiceNumber As Integer) As IEnumerable(Of PurchaseInvoiceRow)

        Dim oReturn = From oPurchaseInvoiceRow In CType(oDataContext, DatabaseDataContext).PurchaseInvoiceRows
                      Where oPurchaseInvoiceRow.PurchaseInvoiceNumber = iPurchaseInvoiceNumber
                      Select oPurchaseInvoiceRow
        Return oReturn

    End Function

    ''' <summary>
    ''' Passing True marks a call as coming from a related object; with True the row skips notifying
    ''' its invoice, so a parent that recalculates its rows with True is not called back.
    ''' </summary>
    Public Overrides Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)

        'First: Recalculte the row
        MyBase.Recalculate(bCalledFromRelatedObject)

        'Then: Also update the parent...
        cObjectCalculator.CalculateRow(Me)
        If Not Me.PurchaseInvoice Is Nothing Then

            If Not bCalledFromRelatedObject Then
                Me.PurchaseInvoice.Recalculate(True)
            End If

        End If

    End Sub

    Private Sub OnValidate(action As ChangeAction)

    End Sub

End Class
