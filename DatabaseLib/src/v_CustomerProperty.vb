' Maps rows of dbo.v_CustomerProperties through LINQ to SQL. Each row pairs a customer number with
' a property number, its description and a selected flag. Setters store differing values without
' raising notifications, and GetAllRecordsByCUSTOMERID builds a query for one customer's rows.
Imports BaseLinqLib

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.v_CustomerProperties")> _
Public Class v_CustomerProperty
	Inherits cBaseLinq
	
	''' <summary>
	''' Nullable, so a row can come back with no customer property ID; read HasValue before Value.
	''' </summary>
	Private _CustomerPropertyID As System.Nullable(Of Integer)
	
	Private _CustomerNumber As Integer
	
	''' <summary>
	''' Also nullable, unlike CustomerNumber, so a row may name a customer without a property
	''' number.
	''' </summary>
	Private _PropertyNumber As System.Nullable(Of Integer)
	
	Private _PropertyDescription As String
	
	Private _PropertyIsSelected As Boolean
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerPropertyID", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property CustomerPropertyID() As System.Nullable(Of Integer)
		Get
			Return Me._CustomerPropertyID
		End Get
		Set
			If (Me._CustomerPropertyID.Equals(value) = false) Then
				Me._CustomerPropertyID = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property CustomerNumber() As Integer
		Get
			Return Me._CustomerNumber
		End Get
		Set
			If ((Me._CustomerNumber = value)  _
						= false) Then
				Me._CustomerNumber = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property PropertyNumber() As System.Nullable(Of Integer)
		Get
			Return Me._PropertyNumber
		End Get
		Set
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
			' String.Equals copes with Nothing on either side and is case-sensitive, so a change
			' of case alone is stored.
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
    ''' Filters on CustomerNumber, not CustomerPropertyID: passing 42 yields only rows whose
    ''' CustomerNumber is 42, as a SQL WHERE clause. The query is deferred, so the context must
    ''' still be open when it is enumerated.
    ''' </summary>
    Public Overloads Shared Function GetAllRecordsByCUSTOMERID(ByRef oDataContext As DatabaseDataContext, ByVal iCustomerNumber As Integer) As IQueryable(Of v_CustomerProperty)

        Dim oQuery = From t In oDataContext.v_CustomerProperties
                     Where t.CustomerNumber = iCustomerNumber
                     Select t

        Return oQuery

    End Function
End Class
