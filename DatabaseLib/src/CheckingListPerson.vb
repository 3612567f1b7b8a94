' Maps one row of dbo.CheckingListPersons, which links a checking list to a person by a composite
' key of CheckingListID and PersonNumber and carries two role flags. Both key columns are also
' foreign keys, each backed by an EntityRef to its parent. The association setters keep the
' reference, the parent's collection and the raw key field in step, while the key setters refuse
' changes once the matching reference is loaded or assigned. The same
' PropertyChanging-then-PropertyChanged sequence as the other entities lets the change tracker
' record every edit.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CheckingListPersons")>
Public Class CheckingListPerson
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As  _
        PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _CheckingListID As Integer

    Private _PersonNumber As Integer

    Private _CheckingListPersonRoleChecker As Boolean

    Private _CheckingListPersonRoleAcceptor As Boolean

    Private _CheckingList As _
        EntityRef(Of CheckingList)

    Private _Person As _
        EntityRef(Of Person)

    Public Sub New()
        MyBase.New
        ' A default EntityRef counts as neither loaded nor assigned, which both the key setters
        ' and the association setters below test through HasLoadedOrAssignedValue.
        Me._CheckingList = CType(Nothing, EntityRef(Of CheckingList))
        Me._Person = CType(Nothing, EntityRef(Of Person))
    End Sub


    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CheckingListID", DbType:="Int NOT NULL", IsPrimaryKey:=true,UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CheckingListID() As Integer
        Get
            Return Me._CheckingListID
        End Get
        Set
            If (Me._CheckingListID <> value) Then
                ' Once the CheckingList reference holds an entity, the raw key may not be changed
                ' directly, because it would then disagree with that entity; change the
                ' CheckingList property instead, which writes the field itself.
                If Me._CheckingList.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If

                Me.SendPropertyChanging
                Me._CheckingListID = value
                Me.SendPropertyChanged("CheckingListID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PersonNumber", DbType:="Int NOT NULL", IsPrimaryKey:=true,UpdateCheck:=UpdateCheck.Never)>  _
    Public Property PersonNumber() As Integer
        Get
            Return Me._PersonNumber
        End Get
        Set
            If (Me._PersonNumber <> value) Then
                If Me._Person.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException
                End If

                Me.SendPropertyChanging
                Me._PersonNumber = value
                Me.SendPropertyChanged("PersonNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CheckingListPersonRoleChecker", DbType:="Bit NOT NULL",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CheckingListPersonRoleChecker() As Boolean
        Get
            Return Me._CheckingListPersonRoleChecker
        End Get
        Set
            If (Me._CheckingListPersonRoleChecker <> value) Then
                Me.SendPropertyChanging
                Me._CheckingListPersonRoleChecker = value
                Me.SendPropertyChanged("CheckingListPersonRoleChecker")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CheckingListPersonRoleAcceptor", DbType:="Bit NOT NULL",UpdateCheck:=UpdateCheck.Never)>  _
    Public Property CheckingListPersonRoleAcceptor() As Boolean
        Get
            Return Me._CheckingListPersonRoleAcceptor
        End Get
        Set
            If (Me._CheckingListPersonRoleAcceptor <> value) Then
                Me.SendPropertyChanging
                Me._CheckingListPersonRoleAcceptor = value
                Me.SendPropertyChanged("CheckingListPersonRoleAcceptor")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="CheckingList_CheckingListPerson", Storage:="_CheckingList", ThisKey:="CheckingListID", OtherKey:="CheckingListID", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
    Public Property CheckingList() As CheckingList
        Get
            Return Me._CheckingList.Entity
        End Get
        Set
            Dim entity As CheckingList = Me._CheckingList.Entity
            ' Runs when the target differs or when the reference was never loaded or assigned, so
            ' even assigning Nothing to a fresh row marks the reference as assigned.
            If ((Object.Equals(entity, value) = false)  _
                        OrElse (Me._CheckingList.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' The old parent is cleared from the reference before Remove, so when Remove fires
                ' that list's detach callback and it sets this property to Nothing, the re-entrant
                ' call sees no change and does nothing.
                If (Not (entity) Is Nothing) Then
                    Me._CheckingList.Entity = Nothing
                    entity.CheckingListPersons.Remove(Me)
                End If

                ' Example: assigning a list whose ID is 7 stores it here, then Add fires
                ' attach_CheckingListPersons, whose nested set finds the same entity already
                ' assigned and exits; the key field then becomes 7.
                Me._CheckingList.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CheckingListPersons.Add(Me)
                    ' The field is written directly, bypassing the CheckingListID setter, which
                    ' would throw now that the reference holds a value.
                    Me._CheckingListID = value.CheckingListID
                Else
                    ' Setting the parent to Nothing resets the key to 0; because this association
                    ' has DeleteOnNull, LINQ to SQL deletes this row on SubmitChanges.
                    Me._CheckingListID = 0
                End If

                Me.SendPropertyChanged("CheckingList")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Person_CheckingListPerson", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
    Public Property Person() As Person
        Get
            Return Me._Person.Entity
        End Get
        Set
            ' Same sequence as for CheckingList: the old person's collection drops this row, the
            ' new one gains it, and PersonNumber follows the new person or falls back to 0.
            Dim entity As Person = Me._Person.Entity
            If ((Object.Equals(entity, value) = false)  _
                        OrElse (Me._Person.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (entity) Is Nothing) Then
                    Me._Person.Entity = Nothing
                    entity.CheckingListPersons.Remove(Me)
                End If

                Me._Person.Entity = value
                If (Not (value) Is Nothing) Then
                    value.CheckingListPersons.Add(Me)
                    Me._PersonNumber = value.PersonNumber
                Else
                    Me._PersonNumber = 0
                End If

                Me.SendPropertyChanged("Person")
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

End Class
