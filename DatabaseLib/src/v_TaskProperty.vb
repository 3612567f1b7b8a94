' Maps rows of dbo.v_TaskProperties through LINQ to SQL. Each row pairs a task ID with a property
' number, its description and a selected flag. Setters store differing values without raising
' notifications, and GetAllRecordsByTaskID builds a query restricted to one task.
Imports BaseLinqLib

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.v_TaskProperties")> _
Public Class v_TaskProperty
	Inherits cBaseLinq
	
	Private _TaskPropertyID As System.Nullable(Of Integer)
	
	Private _TaskID As Integer
	
	Private _PropertyNumber As System.Nullable(Of Integer)
	
	Private _PropertyDescription As String
	
	Private _PropertyIsSelected As Boolean
	
	Public Sub New()
		MyBase.New
	End Sub
	
	''' <summary>
	''' Marked database-generated yet nullable, so a row read here may have no task property ID;
	''' check HasValue before Value.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TaskPropertyID", DbType:="Int", IsDbGenerated:=true, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property TaskPropertyID() As System.Nullable(Of Integer)
		Get
			Return Me._TaskPropertyID
		End Get
		Set
			If (Me._TaskPropertyID.Equals(value) = false) Then
				Me._TaskPropertyID = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TaskID", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property TaskID() As Integer
		Get
			Return Me._TaskID
		End Get
		Set
			If ((Me._TaskID = value)  _
						= false) Then
				Me._TaskID = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property PropertyNumber() As System.Nullable(Of Integer)
		Get
			Return Me._PropertyNumber
		End Get
		Set
			' Nullable Equals treats two Nothing values as equal, so setting Nothing over Nothing
			' stores nothing new.
			If (Me._PropertyNumber.Equals(value) = false) Then
				Me._PropertyNumber = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyDescription", DbType:="VarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property PropertyDescription() As String
		Get
			Return Me._PropertyDescription
		End Get
		Set
			If (String.Equals(Me._PropertyDescription, value) = false) Then
				Me._PropertyDescription = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyIsSelected", DbType:="Bit NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property PropertyIsSelected() As Boolean
		Get
			Return Me._PropertyIsSelected
		End Get
		Set
			If ((Me._PropertyIsSelected = value)  _
						= false) Then
				Me._PropertyIsSelected = value
			End If
		End Set
	End Property


    ''' <summary>
    ''' Matches TaskID exactly: passing 7 yields only rows whose TaskID is 7, and an unknown ID
    ''' yields an empty result rather than an error. Execution is deferred until enumeration, so the
    ''' context must stay open until then.
    ''' </summary>
    Public Overloads Shared Function GetAllRecordsByTaskID(ByRef oDataContext As DatabaseDataContext, ByVal iTaskID As Integer) As IQueryable(Of v_TaskProperty)

        Dim oQuery = From t In oDataContext.v_TaskProperties
                     Where t.TaskID = iTaskID
                     Select t

        Return oQuery

    End Function
End Class
