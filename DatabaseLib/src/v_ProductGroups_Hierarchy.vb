' Maps read results of the database view dbo.v_ProductGroups_Hierarchy into objects with five
' nullable columns: two group numbers, a name, a parent number and a level. Unlike the table
' entities, the class has no change notification, and the setters just compare and store. No
' column is marked as a primary key, and LINQ to SQL cannot update or delete objects that have
' none.
Imports FinvoiceLib


<Global.System.Data.Linq.Mapping.Table(Name:="dbo.v_ProductGroups_Hierarchy")> _
Public Class v_ProductGroups_Hierarchy
    Private _BaseProductGroupNumber As System.Nullable(Of Integer)

    Private _ProductGroupNumber As System.Nullable(Of Integer)

    Private _ProductGroupName As String

    Private _ParentProductGroupNumber As System.Nullable(Of Integer)

    Private _ProductGroupLevel As System.Nullable(Of Integer)

    ''' <summary>
    ''' The constructor only chains to Object; LINQ to SQL fills the fields through the Storage
    ''' names below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Storage attribute lets LINQ to SQL write the private field directly when it materializes
    ''' rows, bypassing this setter.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BaseProductGroupNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property BaseProductGroupNumber() As System.Nullable(Of Integer)
        Get
            Return Me._BaseProductGroupNumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Nullable.Equals compares both HasValue and the value, so Nothing over Nothing is
            ' skipped while 3 over Nothing is stored.
            If (Me._BaseProductGroupNumber.Equals(value) = False) Then
                Me._BaseProductGroupNumber = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductGroupNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property ProductGroupNumber() As System.Nullable(Of Integer)
        Get
            Return Me._ProductGroupNumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._ProductGroupNumber.Equals(value) = False) Then
                Me._ProductGroupNumber = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductGroupName", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property ProductGroupName() As String
        Get
            Return Me._ProductGroupName
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals compares ordinally and treats two Nothing values as equal,
            ' but Nothing and an empty string as different.
            If (String.Equals(Me._ProductGroupName, value) = False) Then
                Me._ProductGroupName = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ParentProductGroupNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property ParentProductGroupNumber() As System.Nullable(Of Integer)
        Get
            Return Me._ParentProductGroupNumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._ParentProductGroupNumber.Equals(value) = False) Then
                Me._ParentProductGroupNumber = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProductGroupLevel", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property ProductGroupLevel() As System.Nullable(Of Integer)
        Get
            Return Me._ProductGroupLevel
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._ProductGroupLevel.Equals(value) = False) Then
                Me._ProductGroupLevel = value
            End If
        End Set
    End Property

End Class
