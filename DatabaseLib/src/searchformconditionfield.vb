' Maps one row of the SearchFormConditionFields table as a LINQ to SQL entity that holds a field
' name, an enabled flag and a link to a parent SearchFormCondition. Each column setter raises
' PropertyChanging before a real change and PropertyChanged after it, which lets the data context
' track edits. The SearchFormCondition property keeps the parent object, the parent's collection
' and the foreign key in step. Shared helpers return deferred queries from a DatabaseDataContext,
' and AppendCombinedSQLClause turns a list of these fields into one parenthesized group that is
' added to a caller's WHERE text.
Imports BaseLinqLib
Imports CommonLib
Imports CommonLib.Conversions
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

<Table(Name:="dbo.SearchFormConditionFields")>
Public Class SearchFormConditionField
	Inherits cBaseLinq
	Implements INotifyPropertyChanging, INotifyPropertyChanged

	''' <summary>
	''' A single shared args object with an empty property name is reused for every PropertyChanging
	''' event, so listeners cannot tell from it which property is about to change.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

	Private _SearchFormConditionFieldID As Integer

	Private _SearchFormConditionID As Integer

	Private _SearchFormConditionFieldName As String

	Private _SearchFormConditionFieldIsEnabled As Boolean

	Private _SearchFormCondition As EntityRef(Of SearchFormCondition)

	Public Sub New()
		MyBase.New()
		' The association starts as an empty EntityRef, so HasLoadedOrAssignedValue stays False
		' until a parent is loaded or assigned.
		Me._SearchFormCondition = CType(Nothing, EntityRef(Of SearchFormCondition))
	End Sub

	''' <summary>
	''' The database generates this identity value, and AutoSync OnInsert copies it back after an
	''' insert, so a new object holds 0 until it is submitted.
	''' </summary>
	<Column(Storage:="_SearchFormConditionFieldID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
	Public Property SearchFormConditionFieldID() As Integer
		Get
			Return Me._SearchFormConditionFieldID
		End Get
		Set(ByVal value As Integer)
			If ((Me._SearchFormConditionFieldID = value) = False) Then
				Me.SendPropertyChanging()
				Me._SearchFormConditionFieldID = value
				Me.SendPropertyChanged("SearchFormConditionFieldID")
			End If
		End Set
	End Property

	<Column(Storage:="_SearchFormConditionID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)>
	Public Property SearchFormConditionID() As Integer
		Get
			Return Me._SearchFormConditionID
		End Get
		Set(ByVal value As Integer)
			If ((Me._SearchFormConditionID = value) = False) Then
				' Once a parent is loaded or set, the key can only change through the
				' SearchFormCondition property, which keeps the raw ID and the referenced object
				' in agreement.
				If Me._SearchFormCondition.HasLoadedOrAssignedValue Then
					Throw New ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging()
				Me._SearchFormConditionID = value
				Me.SendPropertyChanged("SearchFormConditionID")
			End If
		End Set
	End Property

	<Column(Storage:="_SearchFormConditionFieldName", DbType:="VarChar(100) NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)>
	Public Property SearchFormConditionFieldName() As String
		Get
			Return Me._SearchFormConditionFieldName
		End Get
		Set(ByVal value As String)
			If (String.Equals(Me._SearchFormConditionFieldName, value) = False) Then
				Me.SendPropertyChanging()
				Me._SearchFormConditionFieldName = value
				Me.SendPropertyChanged("SearchFormConditionFieldName")
			End If
		End Set
	End Property

	<Column(Storage:="_SearchFormConditionFieldIsEnabled", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)>
	Public Property SearchFormConditionFieldIsEnabled() As Boolean
		Get
			Return Me._SearchFormConditionFieldIsEnabled
		End Get
		Set(ByVal value As Boolean)
			If ((Me._SearchFormConditionFieldIsEnabled = value) = False) Then
				Me.SendPropertyChanging()
				Me._SearchFormConditionFieldIsEnabled = value
				Me.SendPropertyChanged("SearchFormConditionFieldIsEnabled")
			End If
		End Set
	End Property

	<Association(Name:="SearchFormCondition_SearchFormConditionField", Storage:="_SearchFormCondition", ThisKey:="SearchFormConditionID", OtherKey:="SearchFormConditionID", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
	Public Property SearchFormCondition() As SearchFormCondition
		Get
			Return Me._SearchFormCondition.Entity
		End Get
		Set(ByVal value As SearchFormCondition)
			Dim previousValue As SearchFormCondition = Me._SearchFormCondition.Entity
			' The second test lets the first assignment run even when the new value equals the
			' current one, so setting Nothing on a ref that was never loaded still marks it as
			' assigned.
			If ((Object.Equals(previousValue, value) = False) _
						OrElse (Me._SearchFormCondition.HasLoadedOrAssignedValue = False)) Then
				Me.SendPropertyChanging()
				If ((previousValue Is Nothing) = False) Then
					' The entity is cleared before Remove runs, so this side already reports no
					' parent while the old link is undone.
					Me._SearchFormCondition.Entity = Nothing
					previousValue.SearchFormConditionFields.Remove(Me)
				End If
				Me._SearchFormCondition.Entity = value
				If ((value Is Nothing) = False) Then
					value.SearchFormConditionFields.Add(Me)
					' The parent's key is written straight into the field, bypassing the
					' SearchFormConditionID setter, which would throw now that a parent is
					' assigned.
					Me._SearchFormConditionID = value.SearchFormConditionID
				Else
					' With no parent the key falls to 0, and DeleteOnNull on the association makes
					' LINQ to SQL delete this row on submit.
					Me._SearchFormConditionID = CType(Nothing, Integer)
				End If
				Me.SendPropertyChanged("SearchFormCondition")
			End If
		End Set
	End Property

	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Protected Overridable Sub SendPropertyChanging()
		' This checks the hidden event field, so no args object is created when nothing is
		' listening.
		If ((Me.PropertyChangingEvent) Is Nothing) = False Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub

	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent) Is Nothing) = False Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub

	Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of SearchFormConditionField)

		' The query is deferred, so nothing runs until it is enumerated against the given context.
		Return (From d In oDataContext.SearchFormConditionFields Select d)

	End Function

	Public Shared Function GetSearchFormConditionFields(ByRef oDataContext As DatabaseDataContext, _
													    ByVal iSearchFormConditionID As Integer) As IQueryable(Of SearchFormConditionField)

		' The filter is added to the GetAllRecords query and runs as part of the same SQL, so an
		' unknown ID gives an empty result.
		Return (From s In SearchFormConditionField.GetAllRecords(oDataContext)
				Where s.SearchFormConditionID = iSearchFormConditionID)

	End Function

	Public Shared Sub AppendCombinedSQLClause(ByVal lstSearchFormConditionFields As List(Of SearchFormConditionField), _
											  ByRef strSQLWhereClause As String, _
											  ByVal oSelectionValues As Object, _
											  Optional ByVal oSelectionValueEnd As Object = Nothing, _
											  Optional ByVal eOperator As CommonLib.Conversions.SQLOperator = SQLOperator.AND)

		' Enabled fields are joined with OR into a separate clause, so the group sits in
		' one pair of parentheses when added to the caller's clause.
		Dim strTempSQLWhereClause As String = ""

		' Disabled fields are skipped, and each enabled field name is passed with the same
		' selection values and OR to build strTempSQLWhereClause.
		For Each oSearchFormConditionField As SearchFormConditionField In lstSearchFormConditionFields
			If oSearchFormConditionField.SearchFormConditionFieldIsEnabled Then
				CommonLib.Conversions.ProcessSQLWhereClause("", oSearchFormConditionField.SearchFormConditionFieldName, strTempSQLWhereClause, oSelectionValues, oSelectionValueEnd, CommonLib.Conversions.SQLOperator.OR)
			End If
		Next

		' When the list is empty or no field is enabled, the caller's clause is left untouched.
		If strTempSQLWhereClause = "" Then
			Exit Sub
		End If

		' For a caller clause C and a group G, the result is C AND (G), and an empty caller clause
		' becomes just (G).
		If strSQLWhereClause <> "" Then
			strSQLWhereClause &= " AND (" & strTempSQLWhereClause & ")"
		Else
			strSQLWhereClause = "(" & strTempSQLWhereClause & ")"
		End If

	End Sub

	''' <summary>
	''' Only the name is set, so the enabled flag stays False and AppendCombinedSQLClause ignores
	''' this field until the flag is set to True.
	''' </summary>
	Public Shared Function CreateNew(ByVal strSearchFormConditionFieldName As String) As SearchFormConditionField

		Dim oSearchFormConditionField = New SearchFormConditionField

		oSearchFormConditionField.SearchFormConditionFieldName = strSearchFormConditionFieldName

		Return oSearchFormConditionField

	End Function

End Class
