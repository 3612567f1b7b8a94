' Maps one row of dbo.ImportFormatFields for LINQ to SQL, pairing a field name with a data source
' header name, plus an enabled flag and the owning ImportFormat. Setters raise change
' notifications only when the stored value really changes, which is what the data context relies
' on to track edits. Renaming a field also switches its enabled flag on through
' OnImportFormatFieldNameChanged. The ImportFormat reference setter keeps ImportFormatID and the
' format's ImportFormatFields collection consistent, and GetAllRecords starts queries over the
' table.
Imports BaseLinqLib
Imports FinvoiceApplication
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports LemonLib
<Table(Name:="dbo.ImportFormatFields")>
Public Class ImportFormatField
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Column"
    Private _ImportFormatFieldID As Integer

    Private _ImportFormatID As Integer

    Private _ImportFormatFieldName As String

    Private _ImportFormatFieldDataSourceHeaderName As String

    Private _ImportFormatFieldIsEnabled As Boolean

#End Region

    ''' <summary>
    ''' The identity value is generated by the database and copied back after insert through
    ''' AutoSync. New rows should not set it.
    ''' </summary>
    <Column(Storage:="_ImportFormatFieldID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatFieldID() As Integer
        Get
            Return Me._ImportFormatFieldID
        End Get
        Set(ByVal value As Integer)
            If (Me._ImportFormatFieldID <> value) Then
                Me.SendPropertyChanging()
                Me._ImportFormatFieldID = value
                Me.SendPropertyChanged("ImportFormatFieldID")
            End If
        End Set
    End Property

    <Column(Storage:="_ImportFormatID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatID() As Integer
        Get
            Return Me._ImportFormatID
        End Get
        Set(ByVal value As Integer)
            If (Me._ImportFormatID <> value) Then
                ' After the reference is loaded or assigned, change the owner through
                ' ImportFormat; a direct key write here throws rather than let key and reference
                ' diverge.
                If (Me._ImportFormat.HasLoadedOrAssignedValue) Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ImportFormatID = value
                Me.SendPropertyChanged("ImportFormatID")
            End If
        End Set
    End Property

    <Column(Storage:="_ImportFormatFieldName", DbType:="VarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatFieldName() As String
        Get
            Return Me._ImportFormatFieldName
        End Get
        Set(ByVal value As String)
            ' String.Equals counts Nothing equal to Nothing, so repeating the current name, even
            ' Nothing, raises nothing and does not re-enable the field.
            If (String.Equals(Me._ImportFormatFieldName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ImportFormatFieldName = value
                Me.SendPropertyChanged("ImportFormatFieldName")
                ' This runs after the name's PropertyChanged, so listeners see the rename first
                ' and then the enabled flag's own changing and changed pair, skipped if it is
                ' already True. LINQ to SQL loads rows through the Storage fields, so reads do not
                ' trigger it.
                Me.OnImportFormatFieldNameChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' This is the only string column mapped with CanBeNull False, matching its NOT NULL database
    ''' type, while the field name column accepts Nothing.
    ''' </summary>
    <Column(Storage:="_ImportFormatFieldDataSourceHeaderName", DbType:="NVarChar(100) NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatFieldDataSourceHeaderName() As String
        Get
            Return Me._ImportFormatFieldDataSourceHeaderName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ImportFormatFieldDataSourceHeaderName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ImportFormatFieldDataSourceHeaderName = value
                Me.SendPropertyChanged("ImportFormatFieldDataSourceHeaderName")
            End If
        End Set
    End Property

    <Column(Storage:="_ImportFormatFieldIsEnabled", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatFieldIsEnabled() As Boolean
        Get
            Return Me._ImportFormatFieldIsEnabled
        End Get
        Set(ByVal value As Boolean)
            If (Me._ImportFormatFieldIsEnabled <> value) Then
                Me.SendPropertyChanging()
                Me._ImportFormatFieldIsEnabled = value
                Me.SendPropertyChanged("ImportFormatFieldIsEnabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The owning format is loaded on demand. HasLoadedOrAssignedValue here is what locks
    ''' ImportFormatID against direct writes.
    ''' </summary>
    Private _ImportFormat As EntityRef(Of ImportFormat) = New EntityRef(Of ImportFormat)

    ''' <summary>
    ''' With DeleteOnNull, clearing this reference and submitting deletes the field row, and the
    ''' CASCADE rule removes fields when their format is deleted.
    ''' </summary>
    <System.Data.Linq.Mapping.AssociationAttribute(Name:="ImportFormat_ImportFormatField", Storage:="_ImportFormat", ThisKey:="ImportFormatID", OtherKey:="ImportFormatID", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property ImportFormat() As ImportFormat
        Get
            Return Me._ImportFormat.Entity
        End Get
        Set(ByVal value As ImportFormat)
            Dim previous As ImportFormat = Me._ImportFormat.Entity
            ' Equal values still pass when the reference was never loaded or assigned, so the
            ' first assignment, even of Nothing, is always recorded.
            If ((Object.Equals(previous, value) = False) _
                        OrElse (Me._ImportFormat.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The entity is cleared before Remove so a callback from the collection back into
                ' this setter finds previous equal to value and does nothing.
                If (Not (previous) Is Nothing) Then
                    Me._ImportFormat.Entity = Nothing
                    previous.ImportFormatFields.Remove(Me)
                End If
                Me._ImportFormat.Entity = value
                If (Not (value) Is Nothing) Then
                    value.ImportFormatFields.Add(Me)
                    ' Example: moving a field to a format with ImportFormatID 12 removes it from
                    ' the old format's ImportFormatFields, adds it to the new one and stores 12;
                    ' Nothing stores 0.
                    Me._ImportFormatID = value.ImportFormatID
                Else
                    Me._ImportFormatID = Nothing
                End If
                Me.SendPropertyChanged("ImportFormat")
            End If
        End Set
    End Property

#Region "Property Changed"
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This instance is created once and reused for every row's changing notification.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        ' A fresh PropertyChangedEventArgs carries each property's name; nothing is allocated when
        ' no handler is attached.
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' The query is deferred, so nothing reaches the database until the result is enumerated.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Global.DatabaseLib.ImportFormatField)
        Return (From d In oDataContext.ImportFormatFields)
    End Function


    ''' <summary>
    ''' Example: renaming a disabled field makes it enabled again, raising the flag's own
    ''' notifications; an enabled field stays as it is and raises nothing more.
    ''' </summary>
    Private Sub OnImportFormatFieldNameChanged()
        Me.ImportFormatFieldIsEnabled = True
    End Sub

#End Region


End Class
