' Stand-in for Crystal Reports (CrystalDecisions.Shared): export settings, sort direction and the
' database connections of a report, as the program uses them. Not the real runtime.

Namespace [Shared]

    Public Enum SortDirection
        AscendingOrder
        DescendingOrder
    End Enum

    ''' <summary>Where Export writes. Only a disk file is supported.</summary>
    Public Enum ExportDestinationType
        DiskFile = 1
    End Enum

    ''' <summary>What Export writes. Only PDF is supported.</summary>
    Public Enum ExportFormatType
        PortableDocFormat = 1
    End Enum

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String = ""
    End Class

    ''' <summary>PDF format options. The stand-in has none to set.</summary>
    Public Class PdfRtfWordFormatOptions
    End Class

    ''' <summary>Request of a report viewer, handed to ICachedReport.GetCustomizedCacheKey.</summary>
    Public Class RequestContext
    End Class

    ''' <summary>
    ''' One database connection of a report: the SQL Server and database the report reads, with a
    ''' SQL login or integrated security.
    ''' </summary>
    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
        Public Property IntegratedSecurity As Boolean

        Public Sub SetConnection(server As String, database As String, useIntegratedSecurity As Boolean)
            ServerName = server
            DatabaseName = database
            IntegratedSecurity = useIntegratedSecurity
        End Sub

        Public Sub SetConnection(server As String, database As String, user As String, password As String)
            ServerName = server
            DatabaseName = database
            UserID = user
            Me.Password = password
            IntegratedSecurity = False
        End Sub

        ''' <summary>The System.Data.SqlClient connection string for these settings.</summary>
        Friend Function ConnectionString() As String
            Dim oBuilder As New SqlConnectionStringBuilder
            oBuilder.DataSource = ServerName
            oBuilder.InitialCatalog = DatabaseName
            If IntegratedSecurity Then
                oBuilder.IntegratedSecurity = True
            Else
                oBuilder.UserID = UserID
                oBuilder.Password = Password
            End If
            Return oBuilder.ConnectionString
        End Function
    End Class

    ''' <summary>The connections of a report. A report without its layout has one.</summary>
    Public Class DataSourceConnections
        Private ReadOnly m_lstConnections As New List(Of ConnectionInfo) From {New ConnectionInfo}

        Public ReadOnly Property Count As Integer
            Get
                Return m_lstConnections.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ConnectionInfo
            Get
                Return m_lstConnections(index)
            End Get
        End Property
    End Class

End Namespace
