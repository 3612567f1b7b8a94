Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports System.Reflection

''' <summary>
''' A CSV importer for one entity type (GeneralImporter(Of T)), as fBaseImport and
''' fEditImportFormat drive it: they read the formats and fields, start ReadDataAsync, follow the
''' background worker, and submit through GetDataContext.
''' </summary>
Public Interface iGeneralImporter
    Property ImportFormats As List(Of ImportFormat)
    Property GetDataContext As DatabaseDataContext
    ReadOnly Property GetTypeName As String
    Property InsertRecordCount As Integer
    Property UpdateRecordCount As Integer
    Property OnlyDatabaseFields As Boolean
    Property IgnoredFieldNames As List(Of String)
    Property AlwaysInsertAsNew As Boolean
    Property AllowInsert As Boolean
    Property AllowUpdate As Boolean
    Property GetBackgroundWorker As BackgroundWorker
    Function GetImportFormats(bAppendEmptySelection As Boolean) As List(Of ImportFormat)
    Function GetDatabaseFields() As List(Of PropertyInfo)
    Function GetGenericTypeName() As Type
    Function ReadData(strTextFileLocation As String, lstImportFormatFields As List(Of ImportFormatField), lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue)) As List(Of Object)
    Sub ReadDataAsync(strTextFileLocation As String, lstImportFormatFields As List(Of ImportFormatField), lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue))
    Sub CancelAsyncImport()
    Function GetInsertCount() As Integer
    Function GetUpdateCount() As Integer
    Function GetDataMembers(lstImportFormatFields As List(Of ImportFormatField), oDataContext As DatabaseDataContext) As List(Of MetaDataMember)
    Sub SetAllowInserts(bAllowInserts As Boolean)
    Sub SetAllowUpdates(bAllowUpdates As Boolean)
End Interface
