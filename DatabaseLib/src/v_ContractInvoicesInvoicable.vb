''' <summary>
''' Maps rows of dbo.v_ContractInvoicesInvoicable through LINQ to SQL as a contract ID and a
''' nullable integer difference. ContractID is marked database-generated with AutoSync.Always, so
''' the context rereads it after inserts and updates; both setters simply store differing values.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.v_ContractInvoicesInvoicable")> _
Public Class v_ContractInvoicesInvoicable

    Private _ContractID As Integer
	
    Private _DateDifference As System.Nullable(Of Integer)
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)> _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateDifference", DbType:="Int")> _
	Public Property DateDifference() As System.Nullable(Of Integer)
		Get
			Return Me._DateDifference
		End Get
		Set
			If (Me._DateDifference.Equals(value) = false) Then
				Me._DateDifference = value
			End If
		End Set
	End Property
End Class
