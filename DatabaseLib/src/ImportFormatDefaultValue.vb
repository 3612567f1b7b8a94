' Maps one row of the dbo.ImportFormatDefaultValues table for LINQ to SQL: a field name, a value,
' an enabled flag and the owning ImportFormat. Each column setter raises PropertyChanging, writes
' its backing field and then raises PropertyChanged, but only when the value really differs, so
' the data context sees every edit. The foreign key ImportFormatID and the ImportFormat reference
' are kept in step. The reference setter rewrites the key and moves the row between the formats'
' collections, while the key setter refuses direct changes once a reference is present.
Imports BaseLinqLib
Imports FinvoiceApplication
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports LemonLib
<Table(Name:="dbo.ImportFormatDefaultValues")>
Public Class ImportFormatDefaultValue
    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Column"
    Private _ImportFormatDefaultValueID As Integer

    Private _ImportFormatID As Integer

    Private _ImportFormatDefaultValueFieldName As String

    Private _ImportFormatDefaultValueValue As String

    Private _ImportFormatDefaultValueIsEnabled As Boolean

#End Region

    ''' <summary>
    ''' The database fills this in on insert and AutoSync copies it back into the object, so new
    ''' rows leave it at its default. Like every column here, UpdateCheck Never keeps it out of
    ''' optimistic concurrency checks.
    ''' </summary>
    <Column(Storage:="_ImportFormatDefaultValueID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatDefaultValueID() As Integer
        Get
            Return Me._ImportFormatDefaultValueID
        End Get
        Set(ByVal value As Integer)
            If (Me._ImportFormatDefaultValueID <> value) Then
                Me.SendPropertyChanging()
                Me._ImportFormatDefaultValueID = value
                Me.SendPropertyChanged("ImportFormatDefaultValueID")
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
                ' Once the reference has been loaded or assigned, the key may only change through
                ' the ImportFormat property; writing it directly would leave key and entity
                ' disagreeing, so it throws instead.
                If (Me._ImportFormat.HasLoadedOrAssignedValue) Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._ImportFormatID = value
                Me.SendPropertyChanged("ImportFormatID")
            End If
        End Set
    End Property

    <Column(Storage:="_ImportFormatDefaultValueFieldName", DbType:="VarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatDefaultValueFieldName() As String
        Get
            Return Me._ImportFormatDefaultValueFieldName
        End Get
        Set(ByVal value As String)
            ' String.Equals treats two Nothing values as equal, so assigning Nothing to an unset
            ' name raises no events.
            If (String.Equals(Me._ImportFormatDefaultValueFieldName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ImportFormatDefaultValueFieldName = value
                Me.SendPropertyChanged("ImportFormatDefaultValueFieldName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the VarChar field name column, the value is stored as Unicode NVarChar.
    ''' </summary>
    <Column(Storage:="_ImportFormatDefaultValueValue", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatDefaultValueValue() As String
        Get
            Return Me._ImportFormatDefaultValueValue
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ImportFormatDefaultValueValue, value) = False) Then
                Me.SendPropertyChanging()
                Me._ImportFormatDefaultValueValue = value
                Me.SendPropertyChanged("ImportFormatDefaultValueValue")
            End If
        End Set
    End Property

    <Column(Storage:="_ImportFormatDefaultValueIsEnabled", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
    Public Property ImportFormatDefaultValueIsEnabled() As Boolean
        Get
            Return Me._ImportFormatDefaultValueIsEnabled
        End Get
        Set(ByVal value As Boolean)
            If (Me._ImportFormatDefaultValueIsEnabled <> value) Then
                Me.SendPropertyChanging()
                Me._ImportFormatDefaultValueIsEnabled = value
                Me.SendPropertyChanged("ImportFormatDefaultValueIsEnabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' EntityRef defers loading the owning format; its HasLoadedOrAssignedValue decides whether
    ''' ImportFormatID may still be written directly.
    ''' </summary>
    Private _ImportFormat As EntityRef(Of ImportFormat) = New EntityRef(Of ImportFormat)

    ''' <summary>
    ''' With DeleteOnNull, setting this reference to Nothing and submitting deletes the row instead
    ''' of orphaning it.
    ''' </summary>
    <System.Data.Linq.Mapping.AssociationAttribute(Name:="ImportFormat_ImportFormatDefaultValue", Storage:="_ImportFormat", ThisKey:="ImportFormatID", OtherKey:="ImportFormatID", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
    Public Property ImportFormat() As ImportFormat
        Get
            Return Me._ImportFormat.Entity
        End Get
        Set(ByVal value As ImportFormat)
            Dim previous As ImportFormat = Me._ImportFormat.Entity
            ' The setter also runs when the values are equal but nothing was loaded or assigned
            ' yet, so assigning Nothing still marks the reference as assigned.
            If ((Object.Equals(previous, value) = False) _
                        OrElse (Me._ImportFormat.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The reference is cleared before Remove, so if removal calls back into this
                ' setter, previous and value compare equal and it stops there.
                If (Not (previous) Is Nothing) Then
                    Me._ImportFormat.Entity = Nothing
                    previous.ImportFormatDefaultValues.Remove(Me)
                End If
                Me._ImportFormat.Entity = value
                If (Not (value) Is Nothing) Then
                    value.ImportFormatDefaultValues.Add(Me)
                    ' Example: assigning a format whose ImportFormatID is 7 adds this row to its
                    ' ImportFormatDefaultValues and stores 7 here; assigning Nothing stores 0, the
                    ' Integer meaning of Nothing.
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
    ''' A single shared instance serves every changing notification, so raising PropertyChanging
    ''' allocates nothing.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden delegate field Visual Basic generates for the event;
        ' it is Nothing while no handler is attached.
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' The query is deferred and runs against the database only when enumerated, so callers can add
    ''' filters first.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Global.DatabaseLib.ImportFormatDefaultValue)
        Return (From d In oDataContext.ImportFormatDefaultValues)
    End Function

#End Region


End Class
