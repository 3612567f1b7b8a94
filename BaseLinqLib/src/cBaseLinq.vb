Imports System.Reflection
Imports std = System.Reflection
Imports Linq = System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Runtime.CompilerServices

''' <summary>
''' Base class for TPH classes. contains base methodes for inserting and updating
''' </summary>
Public Class cBaseLinq

    Public Enum eEntityState
        CreatedNew
        Loaded
        ' The other names the callers use for these two states.
        Created = CreatedNew
        [New] = CreatedNew
        Added = CreatedNew
        EntityStateNew = CreatedNew
        eStateNew = CreatedNew
        Novel = CreatedNew
        Unknown = CreatedNew
        Old = Loaded
    End Enum

    Private m_eEntityState As eEntityState

    Public Property Entitystate As eEntityState
        Get
            Return Me.m_eEntityState
        End Get
        Set(value As eEntityState)
            Me.m_eEntityState = value
        End Set
    End Property

    ''' <summary>
    ''' Instruct database context to add entity during next save changes.
    ''' </summary>
    Public Shared Sub Insert(ByRef oDataContext As Linq.DataContext, oObject As Object)

        ' The table is chosen from the object's runtime type, so that type must be mapped in this
        ' context. The row is only queued and is written at the next SubmitChanges.
        oDataContext.GetTable(oObject.GetType).InsertOnSubmit(oObject)

    End Sub

    ''' <summary>
    ''' Deletes an object from the datacontext
    ''' </summary>
    ''' <param name="oDataContext">Datacontext in which the entity lives</param>
    ''' <param name="oObject">Entity to base the delete statement on</param>
    Public Shared Sub Delete(ByRef oDataContext As Linq.DataContext, oObject As Object)

        oDataContext.GetTable(oObject.GetType).DeleteOnSubmit(oObject)

    End Sub

    ''' <summary>
    ''' Returns the virtual property corresponding to the primary key column of the table
    ''' </summary>
    ''' <typeparam name="T">source object type to search a primary key in. typically the table class</typeparam>
    Public Shared Function GetPrimaryKeyField(Of T)() As PropertyInfo

        Dim attributes As IEnumerable(Of ColumnAttribute)
        Dim ca As ColumnAttribute
        Dim lst As List(Of Reflection.PropertyInfo) = GetType(T).GetProperties.ToList
        Dim rv As Reflection.PropertyInfo = Nothing

        For Each oProp In lst

            ' Attributes are matched by exact type, so a subclass of ColumnAttribute is not
            ' recognised.
            attributes = oProp.GetCustomAttributes(False).Where(Function(x) x.GetType.Equals(GetType(ColumnAttribute))).Select(Function(x) TryCast(x, ColumnAttribute))
            ' A property qualifies only if it is a primary key and its DbType text contains "NOT
            ' NULL" (case-sensitive), e.g. "Int NOT NULL IDENTITY". A key column with no DbType is
            ' skipped.
            ca = attributes.FirstOrDefault(Function(x) x.IsPrimaryKey AndAlso x.DbType IsNot Nothing AndAlso x.DbType.Contains("NOT NULL"))

            If ca IsNot Nothing Then

                rv = oProp

                ' The first match in GetProperties order wins, so a composite key yields only one
                ' of its properties.
                Exit For

            End If

        Next

        ' Nothing when no property qualifies.
        Return rv

    End Function

    ''' <summary>
    ''' Run recalculation methodes on the basis of the current property values.
    ''' </summary>
    Public Overridable Sub Recalculate(Optional bCalledFromRelatedObject As Boolean = False)

    End Sub

    ''' <summary>
    ''' Invoked as first event when user starts editing a property of the class
    ''' </summary>
    Public Overridable Function StartEditing(Optional bOverride As Boolean = False) As Boolean

        ' By default editing is always allowed. Overrides may refuse it.
        Return True

    End Function

    ''' <summary>
    ''' Copies the basic columns from this entitiy to another entity. Skips primary key values when bIgnorePrimaryKey is set
    ''' </summary>
    ''' <param name="oDataContext">Datacontext to emulate to</param>
    ''' <param name="oTargetObject">entity to copy the properties to</param>
    Public Sub CopyProperties(oDataContext As Linq.DataContext, oTargetObject As Object, Optional bIgnorePrimaryKey As Boolean = False)


        ' Members come from the mapping of this object's type, not the target's. Associations are
        ' left out, so only column values are copied.
        Dim lst As IEnumerable(Of MetaDataMember) = oDataContext.Mapping.GetTable(Me.GetType).RowType.DataMembers.Where(Function(mem As MetaDataMember) mem.IsAssociation = False)

        For Each oMember In lst.Where(Function(x) bIgnorePrimaryKey = False Or x.IsPrimaryKey = False)

            ' Values are read and written through the storage members, which bypasses the target's
            ' property setters.
            Dim oTargetVal As Object = oMember.StorageAccessor.GetBoxedValue(oTargetObject)

            Dim OldValue = oMember.StorageAccessor.GetBoxedValue(Me)

            ' Equal values are skipped. A Nothing source with a non-Nothing target falls through
            ' and is copied.
            If OldValue Is Nothing AndAlso oTargetVal Is Nothing Then

                Continue For

            ElseIf OldValue IsNot Nothing AndAlso OldValue.Equals(oTargetVal) Then
                Continue For

            End If

            ' A member with no writable property of the same name on the target is skipped without
            ' error.
            Dim oPropTarget As Reflection.PropertyInfo = oTargetObject.GetType.GetProperty(oMember.Name)

            If oPropTarget IsNot Nothing Then

                If oPropTarget.CanWrite Then

                    oMember.StorageAccessor.SetBoxedValue(oTargetObject, oPropTarget.GetValue(Me, Nothing))

                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' Tries to find the object in the changeset of the datacontext.
    ''' </summary>
    ''' <param name="oDataContext">Datacontext to search in for the object</param>
    Public Shared Function ChangeSetContainsInsert(Of T)(oDataContext As Linq.DataContext) As Boolean

        Dim oChangeSet As Linq.ChangeSet = oDataContext.GetChangeSet
        ' TypeOf also matches subclasses of T. Only pending inserts are checked, not updates or
        ' deletes.
        Dim lst As List(Of Object) = oChangeSet.Inserts.Select(Function(c) c).Where(Function(c) TypeOf c Is T).ToList

        If lst.Count > 0 Then

            Return True

        End If

        Return False

    End Function

    Public Shared Function GenericConstructor(Of T As New)(parameter1 As Integer) As T

        Dim oReturnvalue As T = Activator.CreateInstance(Of T)()


        Return oReturnvalue
    End Function


End Class
