' Maps free-text notes to objects, each with flags choosing the documents it appears on, and
' offers queries that pick notes for a document kind. GetRecordsByTarget builds on GetAllRecords
' and adds a filter on one flag chosen from the eCustomNoteTarget value, so the result stays a
' deferred query that runs only when enumerated. The setters feed the LINQ to SQL change tracker
' through the two Send methods.
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports BaseLinqLib

' ReSharper disable once CheckNamespace
''' <summary>
''' Mapped to dbo.CustomNotes. Every setter raises PropertyChanging before the field is written
''' and PropertyChanged after it. It raises them only when the value really differs, so LINQ to
''' SQL change tracking sees each edit once.
''' </summary>
<Table(Name:="dbo.CustomNotes")> _
Public Class CustomNote
    Inherits cBaseLinq
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Each value selects a filter in GetRecordsByTarget; SalesInvoice shares the value 1 with
    ''' Invoice, so both pick the same invoice filter.
    ''' </summary>
    Public Enum eCustomNoteTarget
        Invoice = 1
        SalesOrder = 2
        SalesInvoice = Invoice
    End Enum

    Private _CustomNoteID As Integer
    Private _CustomNoteText As String
    Private _CustomNoteShowInInvoice As Boolean
    Private _CustomNoteShowInSalesOrder As Boolean
    Private _CustomNoteShowInPurchaseOrder As Boolean
    Private _CustomNoteShowInTask As Boolean
    Private _CustomNoteShowInOffer As Boolean

#Region "Get one or more records"

    ''' <summary>
    ''' Returns the whole table as a deferred query; callers can add filters before it runs, and the
    ''' context must stay open until enumeration.
    ''' </summary>
    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of CustomNote)
        Dim oResult = From c In oDataContext.CustomNotes
        Return oResult
    End Function

    ''' <summary>
    ''' Only the invoice and sales order flags have a target; the purchase order, task and offer
    ''' flags are never filtered here.
    ''' </summary>
    Public Shared Function GetRecordsByTarget(ByVal CustomNoteTarget As CustomNote.eCustomNoteTarget, ByRef oDataContext As DatabaseDataContext) As IQueryable(Of CustomNote)
        Select Case CustomNoteTarget
            Case eCustomNoteTarget.Invoice
                ' Passing SalesInvoice, whose value is 1, also lands here and returns the notes
                ' with the invoice flag set.
                Dim oResult = From c In GetAllRecords(oDataContext) Where c.CustomNoteShowInInvoice = True
                Return oResult
            Case eCustomNoteTarget.SalesOrder
                Dim oResult = From c In GetAllRecords(oDataContext) Where c.CustomNoteShowInSalesOrder = True
                Return oResult
            ' Any other value, such as 0 or 3, falls through to all notes without a filter.
            Case Else
                Dim oResult = From c In GetAllRecords(oDataContext)
                Return oResult
        End Select
    End Function


#End Region


#Region "Class implementation"

    ''' <summary>
    ''' One shared instance serves every PropertyChanging raise of every note, so no object is
    ''' allocated per edit.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The database generates this identity key; AutoSync.OnInsert copies the new value back into
    ''' the object after SubmitChanges inserts the row.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteID() As Integer
        Get
            Return Me._CustomNoteID
        End Get
        Set(value As Integer)
            If ((Me._CustomNoteID = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteID = value
                Me.SendPropertyChanged("CustomNoteID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NVarChar(MAX) allows text of any length, and UpdateCheck.Never keeps the text out of the
    ''' concurrency check on update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteText", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteText() As String
        Get
            Return Me._CustomNoteText
        End Get
        Set(value As String)
            ' String.Equals compares ordinally and case-sensitively, so changing "Note" to "note"
            ' counts as an edit and goes through the change sequence.
            If (String.Equals(Me._CustomNoteText, value) = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteText = value
                Me.SendPropertyChanged("CustomNoteText")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A new note's flags start as False, so it appears on no document until a flag is set.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteShowInInvoice", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteShowInInvoice() As Boolean
        Get
            Return Me._CustomNoteShowInInvoice
        End Get
        Set(value As Boolean)
            If ((Me._CustomNoteShowInInvoice = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteShowInInvoice = value
                Me.SendPropertyChanged("CustomNoteShowInInvoice")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteShowInSalesOrder", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteShowInSalesOrder() As Boolean
        Get
            Return Me._CustomNoteShowInSalesOrder
        End Get
        Set(value As Boolean)
            If ((Me._CustomNoteShowInSalesOrder = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteShowInSalesOrder = value
                Me.SendPropertyChanged("CustomNoteShowInSalesOrder")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteShowInPurchaseOrder", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteShowInPurchaseOrder() As Boolean
        Get
            Return Me._CustomNoteShowInPurchaseOrder
        End Get
        Set(value As Boolean)
            If ((Me._CustomNoteShowInPurchaseOrder = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteShowInPurchaseOrder = value
                Me.SendPropertyChanged("CustomNoteShowInPurchaseOrder")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteShowInTask", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteShowInTask() As Boolean
        Get
            Return Me._CustomNoteShowInTask
        End Get
        Set(value As Boolean)
            If ((Me._CustomNoteShowInTask = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteShowInTask = value
                Me.SendPropertyChanged("CustomNoteShowInTask")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomNoteShowInOffer", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property CustomNoteShowInOffer() As Boolean
        Get
            Return Me._CustomNoteShowInOffer
        End Get
        Set(value As Boolean)
            If ((Me._CustomNoteShowInOffer = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CustomNoteShowInOffer = value
                Me.SendPropertyChanged("CustomNoteShowInOffer")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised before each write; the DataContext change tracker listens for it to keep the original
    ''' values.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Raised after each write with the property's name, so bound views can refresh just that
    ''' value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

#End Region

End Class
