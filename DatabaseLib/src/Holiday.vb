' Maps each row of the dbo.Holidays table to an editable LINQ to SQL entity that announces its
' changes. Each property setter raises PropertyChanging before it stores a new value and
' PropertyChanged after. The shared query helpers return deferred IQueryable results bound to the
' given DatabaseDataContext, so nothing runs until the caller enumerates them. Duplicate builds an
' unattached copy whose key is cleared, so that inserting it gives a new row.
Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

<Table(Name:="dbo.Holidays")>
Public Class Holiday
  Inherits cBaseLinq
  Implements INotifyPropertyChanging, INotifyPropertyChanged

  ''' <summary>
  ''' One shared args object with an empty property name is reused for every PropertyChanging event,
  ''' so no new object is made per change.
  ''' </summary>
  Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

  Private _HolidayID As Integer
  Private _HolidayDate As Date
  Private _HolidayDescription As String
 
  Public Sub New()
  End Sub

  ''' <summary>
  ''' The key is an identity column generated by the database, and AutoSync.OnInsert writes the new
  ''' value back into _HolidayID after an insert is submitted.
  ''' </summary>
  <Column(Storage:="_HolidayID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
  Public Property HolidayID() As Integer
    Get
      Return Me._HolidayID
    End Get
    Set(ByVal value As Integer)
      ' Events fire only when the value really differs, so assigning the current value neither
      ' notifies listeners nor marks the entity as changed.
      If (Me._HolidayID <> value) Then
        Me.SendPropertyChanging()
        Me._HolidayID = value
        Me.SendPropertyChanged("HolidayID")
      End If
    End Set
  End Property

  <Column(Storage:="_HolidayDate", DbType:="Date NOT NULL", UpdateCheck:=UpdateCheck.Never)>
  Public Property HolidayDate() As Date
    Get
      Return Me._HolidayDate
    End Get
    Set(ByVal value As Date)
      If (Me._HolidayDate <> value) Then
        Me.SendPropertyChanging()
        Me._HolidayDate = value
        Me.SendPropertyChanged("HolidayDate")
      End If
    End Set
  End Property

  <Column(Storage:="_HolidayDescription", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
  Public Property HolidayDescription() As String
    Get
      Return Me._HolidayDescription
    End Get
    Set(ByVal value As String)
      ' The shared String.Equals accepts Nothing on either side, so a change between Nothing and a
      ' text counts as a change, while Nothing to Nothing does not.
      If (Not String.Equals(Me._HolidayDescription, value)) Then
        Me.SendPropertyChanging()
        Me._HolidayDescription = value
        Me.SendPropertyChanged("HolidayDescription")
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
  
  Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Holiday)
    Return From h In oDataContext.Holidays
  End Function
  
  Public Shared Function GetHolidaysByTimeRange(dtTimerangeStart As Date, dtTimerangeEnd As Date, ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Holiday)
    ' Both bounds are inclusive and results come in ascending date order, so a holiday that falls
    ' on either end date is included.
    Return From h In oDataContext.Holidays
           Where h.HolidayDate >= dtTimerangeStart AndAlso
             h.HolidayDate <= dtTimerangeEnd
           Order By h.HolidayDate
  End Function
   
  ''' <summary>
  ''' The result is not attached to the context, and the caller must insert it for it to be stored.
  ''' </summary>
  Public Shared Function Duplicate(oSourceHoliday As Holiday, ByRef oDataContext As DatabaseDataContext) As Holiday
    Dim oHoliday As Holiday
    oHoliday = New Holiday
    oSourceHoliday.CopyProperties(oDataContext, oHoliday, False)
    ' A key of 0 lets the identity column assign a fresh value on insert instead of reusing the
    ' source's key.
    oHoliday.HolidayID = 0
    Return oHoliday
  End Function
   
End Class 
