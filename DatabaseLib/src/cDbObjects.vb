' Maps the dbo.Tags table to the Tag entity for LINQ to SQL, and defines the row shape returned by
' the data context's GetWorkSumProjectInformations call. Tag keeps its PersonNumber column and its
' Person reference in step. The Person setter writes the key directly, and once a Person is loaded
' or assigned, the PersonNumber setter refuses changes. Each Tag setter raises PropertyChanging
' before it writes and PropertyChanged after, so the change tracker sees every edit.
' GetWorkSumProjectInformation runs the query, sorts the rows and copies them into
' WorkSumProjectInformations objects, which add a formatted hours value.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib
Imports CommonLib.Common

<Table(Name:="dbo.Tags")>
Public Class Tag
	Inherits cBaseLinq
	Implements INotifyPropertyChanging, INotifyPropertyChanged

	Private _TagID As String
	Private _PersonNumber As Integer
	Private _TagDescription As String
	Private _CreatedDateTime As Date
	Private _Person As EntityRef(Of Person)
	''' <summary>
	''' One shared instance with an empty property name is reused for every PropertyChanging event,
	''' so raising the event allocates nothing.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

	#Region "Primary key(s)"
	Public Sub New()
		MyBase.New()
		' The default EntityRef has no loaded or assigned value, so PersonNumber can be set
		' directly until a Person is loaded or assigned.
		Me._Person = CType(Nothing, EntityRef(Of Person))
	End Sub
	#End Region

	''' <summary>
	''' Primary key column; UpdateCheck.Never keeps it out of the optimistic concurrency check when
	''' rows are updated.
	''' </summary>
	<Column(Storage:="_TagID", DbType:="NVarChar(50) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
	Public Property TagID() As String
		Get
			Return Me._TagID
		End Get
		Set(value As String)
			If (String.Equals(Me._TagID, value) = False) Then
				' Changing must be raised before the field is written, so that listeners see the
				' change before the new value is stored.
				Me.SendPropertyChanging()
				Me._TagID = value
				Me.SendPropertyChanged("TagID")
			End If
		End Set
	End Property

	<Column(Storage:="_PersonNumber", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
	Public Property PersonNumber() As Integer
		Get
			Return Me._PersonNumber
		End Get
		Set(value As Integer)
			If ((Me._PersonNumber = value) = False) Then
				' Once the Person reference is loaded or assigned, the key can only change through
				' the Person property, so a direct write throws instead of letting the key and the
				' reference disagree.
				If Me._Person.HasLoadedOrAssignedValue Then
					Throw New ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging()
				Me._PersonNumber = value
				Me.SendPropertyChanged("PersonNumber")
			End If
		End Set
	End Property

	<Column(Storage:="_TagDescription", DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)>
	Public Property TagDescription() As String
		Get
			Return Me._TagDescription
		End Get
		Set(value As String)
			If (String.Equals(Me._TagDescription, value) = False) Then
				Me.SendPropertyChanging()
				Me._TagDescription = value
				Me.SendPropertyChanged("TagDescription")
			End If
		End Set
	End Property

	''' <summary>
	''' The database generates this value on insert; the setter is what fills it when rows are read
	''' back.
	''' </summary>
	<Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
	Public Property CreatedDateTime() As Date
		Get
			Return Me._CreatedDateTime
		End Get
		Set(value As Date)
			If ((Me._CreatedDateTime = value) = False) Then
				Me.SendPropertyChanging()
				Me._CreatedDateTime = value
				Me.SendPropertyChanged("CreatedDateTime")
			End If
		End Set
	End Property

	<Association(Name:="Person_Tag", Storage:="_Person", ThisKey:="PersonNumber", OtherKey:="PersonNumber", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
	Public Property Person() As Person
		Get
			Return Me._Person.Entity
		End Get
		Set(value As Person)
			Dim previousValue As Person = Me._Person.Entity
			' The second condition makes the setter run on the first assignment even when both
			' values are Nothing, so a first assignment of Nothing still sets the key to 0.
			If ((Object.Equals(previousValue, value) = False) OrElse (Me._Person.HasLoadedOrAssignedValue = False)) Then
				Me.SendPropertyChanging()
				' The reference is cleared before the Tag is removed from the old person's Tags,
				' so that side no longer points at that person.
				If ((previousValue Is Nothing) = False) Then
					Me._Person.Entity = Nothing
					previousValue.Tags.Remove(Me)
				End If
				Me._Person.Entity = value
				If ((value Is Nothing) = False) Then
					value.Tags.Add(Me)
					' The key is written to the field, which skips the PersonNumber setter and its
					' check, because the reference is now assigned and that setter would throw.
					' For example, assigning a Person whose PersonNumber is 7 sets PersonNumber to
					' 7.
					Me._PersonNumber = value.PersonNumber
				Else
					' With DeleteOnNull on the association, a Tag whose Person is set to Nothing
					' is marked for deletion when changes are submitted.
					Me._PersonNumber = 0
				End If
				Me.SendPropertyChanged("Person")
			End If
		End Set
	End Property

	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Protected Overridable Sub SendPropertyChanging()
		' The event is raised only when there are subscribers.
		If ((Me.PropertyChangingEvent Is Nothing) = False) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub

	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing) = False) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

''' <summary>
''' Plain result row with no change notification; its setters only skip writes of equal values.
''' </summary>
Public Class GetWorkSumProjectInformationsResult

	Private _PersonNumber As Integer
	Private _PersonName1 As String
	Private _PersonName2 As String
	Private _ProjectNumber As String
	Private _ProjectName As String
	Private _WorkSumAmountSeconds As Nullable(Of Integer)
	Private _ProjectPercentageOfTotal As Nullable(Of Decimal)

	Public Sub New()
		MyBase.New()
	End Sub

	<Column(Storage:="_PersonNumber", DbType:="Int NOT NULL")>
	Public Property PersonNumber() As Integer
		Get
			Return Me._PersonNumber
		End Get
		Set(value As Integer)
			If ((Me._PersonNumber = value) = False) Then
				Me._PersonNumber = value
			End If
		End Set
	End Property

	<Column(Storage:="_PersonName1", DbType:="NVarChar(50)")>
	Public Property PersonName1() As String
		Get
			Return Me._PersonName1
		End Get
		Set(value As String)
			If (String.Equals(Me._PersonName1, value) = False) Then
				Me._PersonName1 = value
			End If
		End Set
	End Property

	<Column(Storage:="_PersonName2", DbType:="NVarChar(50)")>
	Public Property PersonName2() As String
		Get
			Return Me._PersonName2
		End Get
		Set(value As String)
			If (String.Equals(Me._PersonName2, value) = False) Then
				Me._PersonName2 = value
			End If
		End Set
	End Property

	<Column(Storage:="_ProjectNumber", DbType:="NVarChar(50)")>
	Public Property ProjectNumber() As String
		Get
			Return Me._ProjectNumber
		End Get
		Set(value As String)
			If (String.Equals(Me._ProjectNumber, value) = False) Then
				Me._ProjectNumber = value
			End If
		End Set
	End Property

	<Column(Storage:="_ProjectName", DbType:="NVarChar(100)")>
	Public Property ProjectName() As String
		Get
			Return Me._ProjectName
		End Get
		Set(value As String)
			If (String.Equals(Me._ProjectName, value) = False) Then
				Me._ProjectName = value
			End If
		End Set
	End Property

	<Column(Storage:="_WorkSumAmountSeconds", DbType:="Int")>
	Public Property WorkSumAmountSeconds() As Nullable(Of Integer)
		Get
			Return Me._WorkSumAmountSeconds
		End Get
		Set(value As Nullable(Of Integer))
			' Nullable Equals treats two Nothing values as equal and compares the values when both
			' are set.
			If (Me._WorkSumAmountSeconds.Equals(value) = False) Then
				Me._WorkSumAmountSeconds = value
			End If
		End Set
	End Property

	<Column(Storage:="_ProjectPercentageOfTotal", DbType:="Decimal(33,15)")>
	Public Property ProjectPercentageOfTotal() As Nullable(Of Decimal)
		Get
			Return Me._ProjectPercentageOfTotal
		End Get
		Set(value As Nullable(Of Decimal))
			If (Me._ProjectPercentageOfTotal.Equals(value) = False) Then
				Me._ProjectPercentageOfTotal = value
			End If
		End Set
	End Property

	''' <summary>
	''' Request for WorkSumProjectInformations
	''' </summary>
	''' <param name="iPersonNumber">Person number to get informations from</param>
	''' <param name="dtTimeRangeStart">Start of time range to get informations from</param>
	''' <param name="dtTimeRangeEnd">End of time range to get informations from</param>
	Public Shared Function GetWorkSumProjectInformation(iPersonNumber As Integer, dtTimeRangeStart As DateTime, dtTimeRangeEnd As DateTime, ByRef oDataContext As DatabaseDataContext) As List(Of WorkSumProjectInformations)
		' Rows are sorted by seconds in descending order, so 7200 comes before 3600. Only
		' ProjectName, WorkSumAmountSeconds and ProjectPercentageOfTotal are copied; PersonNumber,
		' both names and ProjectNumber keep their default values in the returned objects.
		Dim lstWorkSumProjectInformations = oDataContext.GetWorkSumProjectInformations(iPersonNumber, dtTimeRangeStart, dtTimeRangeEnd) _
			.OrderByDescending(Function(w) w.WorkSumAmountSeconds) _
			.Select(Function(w) New WorkSumProjectInformations() With {.ProjectName = w.ProjectName, .WorkSumAmountSeconds = w.WorkSumAmountSeconds, .ProjectPercentageOfTotal = w.ProjectPercentageOfTotal}) _
			.ToList
		Return lstWorkSumProjectInformations
	End Function
	''' <summary>
	''' Adds a display value derived from the copied seconds.
	''' </summary>
	Public Class WorkSumProjectInformations
		Inherits GetWorkSumProjectInformationsResult
		Public ReadOnly Property WorkSumAmountHours() As String
			Get
				If Me.WorkSumAmountSeconds IsNot Nothing Then
					' The nullable Integer is widened to Long for ConvertSecondsToHHMM; when no
					' seconds are present, Nothing is returned instead.
					Return ConvertSecondsToHHMM(CLng(Me.WorkSumAmountSeconds.Value), False)
				End If
				Return Nothing
			End Get
		End Property
	End Class
End Class
