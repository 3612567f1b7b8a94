' Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): the report document the
' program loads, fills and exports. It has no layout engine: a report's .rpt layout is not read, so
' every report is a blank layout that holds whatever formula fields, sort fields and subreports the
' program names. Export writes a plain PDF of the report's name, its formula fields and the rows its
' record selection formula picks from the database. Not the real runtime.

Imports System.ComponentModel
Imports CrystalDecisions.Shared

Namespace CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private m_strFileName As String = ""
        Private ReadOnly m_oDataSourceConnections As New DataSourceConnections
        Private ReadOnly m_oDataDefinition As New DataDefinition
        Private ReadOnly m_oDatabase As New Database
        Private ReadOnly m_oExportOptions As New ExportOptions
        Private ReadOnly m_oReportDefinition As New ReportDefinition
        Private ReadOnly m_oSubreports As New Subreports
        Private ReadOnly m_oSummaryInfo As New SummaryInfo
        ''' <summary>Name of a subreport, as its main report knows it.</summary>
        Friend SubreportName As String = ""

        ''' <summary>
        ''' Remembers the layout file. The stand-in reads no .rpt layout, so a file that is missing
        ''' or unreadable gives the same blank layout.
        ''' </summary>
        Public Overridable Sub Load(filename As String)
            m_strFileName = filename
        End Sub

        ''' <summary>Closes the report. The stand-in holds no engine job or temp file to release.</summary>
        Public Sub Close()
        End Sub

        Public Property FileName As String
            Get
                Return m_strFileName
            End Get
            Set(value As String)
                m_strFileName = value
            End Set
        End Property

        Public ReadOnly Property SummaryInfo As SummaryInfo
            Get
                Return m_oSummaryInfo
            End Get
        End Property

        Public Function GetProperties() As PropertyDescriptorCollection
            Return TypeDescriptor.GetProperties(Me)
        End Function

        Public ReadOnly Property DataSourceConnections As DataSourceConnections
            Get
                Return m_oDataSourceConnections
            End Get
        End Property

        ''' <summary>Sets the SQL login of every connection of the report.</summary>
        Public Overridable Sub SetDatabaseLogon(user As String, password As String)
            For i As Integer = 0 To m_oDataSourceConnections.Count - 1
                m_oDataSourceConnections.Item(i).UserID = user
                m_oDataSourceConnections.Item(i).Password = password
            Next
        End Sub

        Public ReadOnly Property Subreports As Subreports
            Get
                Return m_oSubreports
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return m_oDataDefinition
            End Get
        End Property

        Public ReadOnly Property Database As Database
            Get
                Return m_oDatabase
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return m_oReportDefinition
            End Get
        End Property

        ''' <summary>Selects the rows, e.g. "{v_invoices.invoicenumber} in [1001 to 1005]".</summary>
        Public Property RecordSelectionFormula As String = ""

        ''' <summary>The rows are read anew at every export, so there is nothing to discard.</summary>
        Public Overridable Sub Refresh()
        End Sub

        Public ReadOnly Property ExportOptions As ExportOptions
            Get
                Return m_oExportOptions
            End Get
        End Property

        ''' <summary>
        ''' Writes the report as a PDF file to the DiskFileName of the export options' destination.
        ''' </summary>
        Public Overridable Sub Export()
            Dim oDestination As DiskFileDestinationOptions = TryCast(m_oExportOptions.DestinationOptions, DiskFileDestinationOptions)
            If m_oExportOptions.ExportDestinationType <> ExportDestinationType.DiskFile OrElse
               m_oExportOptions.ExportFormatType <> ExportFormatType.PortableDocFormat OrElse
               oDestination Is Nothing OrElse oDestination.DiskFileName = "" Then
                Throw New NotSupportedException("Only a PDF export to a disk file is supported.")
            End If
            ReportExport.WritePdf(Me, oDestination.DiskFileName)
        End Sub

        ''' <summary>The name the PDF shows: the resource, layout file or subreport name.</summary>
        Friend Overridable Function ReportName() As String
            If SubreportName <> "" Then Return SubreportName
            If m_strFileName <> "" Then Return IO.Path.GetFileName(m_strFileName.Replace("\"c, "/"c))
            Return [GetType]().FullName
        End Function
    End Class

    ''' <summary>Base of the report wrappers that the Visual Studio designer generates.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String = ""
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String = ""

        Friend Overrides Function ReportName() As String
            If ResourceName <> "" Then Return ResourceName
            Return MyBase.ReportName()
        End Function
    End Class

    ''' <summary>The subreports of a report, found by position or by name.</summary>
    Public Class Subreports
        Private ReadOnly m_lstReports As New List(Of ReportDocument)

        Public ReadOnly Property Count As Integer
            Get
                Return m_lstReports.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ReportDocument
            Get
                Return m_lstReports(index)
            End Get
        End Property

        ''' <summary>
        ''' The subreport of that name. A blank layout holds every subreport it is asked for, so
        ''' a blank one is added the first time a name is asked for.
        ''' </summary>
        Default Public ReadOnly Property Item(name As String) As ReportDocument
            Get
                For Each oReport As ReportDocument In m_lstReports
                    If String.Equals(oReport.SubreportName, name, StringComparison.OrdinalIgnoreCase) Then Return oReport
                Next
                Dim oNew As New ReportDocument With {.SubreportName = name}
                m_lstReports.Add(oNew)
                Return oNew
            End Get
        End Property
    End Class

    ''' <summary>Summary of the layout file. The stand-in reads no layout, so it stays empty.</summary>
    Public Class SummaryInfo
        Public Property ReportAuthor As String = ""
        Public Property KeywordsInReport As String = ""
        Public Property ReportComments As String = ""
        Public Property ReportTitle As String = ""
        Public Property ReportSubject As String = ""
    End Class

    Public Class ReportDefinition
        Private ReadOnly m_oSections As New Sections

        Public ReadOnly Property Sections As Sections
            Get
                Return m_oSections
            End Get
        End Property
    End Class

    ''' <summary>The sections of the layout, by position; a blank layout has each one it is asked for.</summary>
    Public Class Sections
        Private ReadOnly m_lstSections As New List(Of Section)

        Default Public ReadOnly Property Item(index As Integer) As Section
            Get
                Do While m_lstSections.Count <= index
                    m_lstSections.Add(New Section)
                Loop
                Return m_lstSections(index)
            End Get
        End Property
    End Class

    Public Class Section
    End Class

End Namespace
