Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' An XML importer for one entity type (GeneralImporterXML(Of T)), as fBaseImportXML drives it.
''' </summary>
Public Interface iGeneralImporterXML
    ReadOnly Property GetTypeName As String
    Property GetDataContext As DatabaseDataContext
    Property GetBackgroundWorker As BackgroundWorker
    Function GetDatabaseFields() As List(Of PropertyInfo)
    Function GetGenericTypeName() As Type
    Sub SetAllowInserts(bAllowInserts As Boolean)
    Sub SetAllowUpdates(bAllowUpdates As Boolean)
    Sub ReadDataAsync(lstFiles As List(Of String))
    Sub CancelAsyncImport()
    Function GetInsertCount() As Integer
    Function GetUpdateCount() As Integer
End Interface
