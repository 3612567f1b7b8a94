' Maps rows of dbo.v_ContractInformations through LINQ to SQL, holding contract, customer and
' invoice-date fields. Each setter stores a value only when it differs and raises no change
' notification, and every column is marked UpdateCheck.Never, so none takes part in concurrency
' checks. HighlightForRed derives a display flag from NextInvoiceDate. GetAllRecords returns an
' unfiltered query over the same table through the data context the caller passes in.
Imports BaseLinqLib

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.v_ContractInformations")> _
Public Class v_ContractInformation
	Inherits cBaseLinq
	
	Private _ContractID As Integer
	
	''' <summary>
	''' Nullable, so a row may carry no customer number; check HasValue before reading Value.
	''' </summary>
	Private _CustomerNumber As System.Nullable(Of Integer)
	
	Private _CustomerName As String
	
	Private _ContractDateStart As System.Nullable(Of Date)
	
	Private _ContractDateEnd As System.Nullable(Of Date)
	
	Private _ContractDescription As String
	
	Private _ContractIsActive As Boolean
	
	Private _NextInvoiceDate As System.Nullable(Of Date)

    Private _LastInvoiceDate As System.Nullable(Of Date)
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractID", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property ContractID() As Integer
		Get
			Return Me._ContractID
		End Get
		Set
			If ((Me._ContractID = value)  _
						= false) Then
				Me._ContractID = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property CustomerNumber() As System.Nullable(Of Integer)
		Get
			Return Me._CustomerNumber
		End Get
		Set
			' Nullable Equals treats two Nothing values as equal and Nothing against a value as
			' different, so clearing a set number does store Nothing.
			If (Me._CustomerNumber.Equals(value) = false) Then
				Me._CustomerNumber = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CustomerName", DbType:="NVarChar(101)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property CustomerName() As String
		Get
			Return Me._CustomerName
		End Get
		Set
			' The shared String.Equals handles Nothing on either side and compares
			' case-sensitively, so changing "abc" to "ABC" is stored.
			If (String.Equals(Me._CustomerName, value) = false) Then
				Me._CustomerName = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractDateStart", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property ContractDateStart() As System.Nullable(Of Date)
		Get
			Return Me._ContractDateStart
		End Get
		Set
			If (Me._ContractDateStart.Equals(value) = false) Then
				Me._ContractDateStart = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractDateEnd", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property ContractDateEnd() As System.Nullable(Of Date)
		Get
			Return Me._ContractDateEnd
		End Get
		Set
			If (Me._ContractDateEnd.Equals(value) = false) Then
				Me._ContractDateEnd = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractDescription", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property ContractDescription() As String
		Get
			Return Me._ContractDescription
		End Get
		Set
			If (String.Equals(Me._ContractDescription, value) = false) Then
				Me._ContractDescription = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractIsActive", DbType:="Bit NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property ContractIsActive() As Boolean
		Get
			Return Me._ContractIsActive
		End Get
		Set
			If ((Me._ContractIsActive = value)  _
						= false) Then
				Me._ContractIsActive = value
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NextInvoiceDate", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property NextInvoiceDate() As System.Nullable(Of Date)
		Get
			Return Me._NextInvoiceDate
		End Get
		Set
			If (Me._NextInvoiceDate.Equals(value) = false) Then
				Me._NextInvoiceDate = value
			End If
		End Set
	End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LastInvoiceDate", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
    Public Property LastInvoiceDate() As System.Nullable(Of Date)
        Get
            Return Me._LastInvoiceDate
        End Get
        Set
            If (Me._LastInvoiceDate.Equals(value) = false) Then
                Me._LastInvoiceDate = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when NextInvoiceDate has no value. LastInvoiceDate and ContractIsActive play no
    ''' part, so an inactive contract with no next date is still flagged.
    ''' </summary>
    Public Overloads ReadOnly Property HighlightForRed() As Boolean
        Get
            ' Highlight if there is no date defined for invoicing.
            Return (NextInvoiceDate Is Nothing)
        End Get
    End Property

    ''' <summary>
    ''' The query is deferred: nothing runs until it is enumerated, and callers can add Where or
    ''' OrderBy clauses that become part of the SQL. The context passed in must stay undisposed
    ''' until then.
    ''' </summary>
    Public Overloads Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of v_ContractInformation)
        Return From c In oDataContext.v_ContractInformations Select c
    End Function

End Class
