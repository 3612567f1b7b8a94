' Imports rows from a semicolon-delimited text file into LINQ to SQL entity objects of type T,
' matching file columns to properties through the header names stored in import format fields.
' ReadDataAsync packs its arguments into an ImportArguments object and starts the background
' worker. The worker's DoWork handler calls ReadData and places the returned list in e.Result.
' ReadData reads the first row as headers and looks each data row up by primary key through
' GetRecordByPK. It creates a record when none is found, applies default values, then copies
' columns through SetValueToFieldInfo, which converts text to the property's type and reports
' whether anything changed. The counters and the data context are instance state that ReadData
' resets or replaces at the start of each run, so GetInsertCount and GetUpdateCount describe the
' last run only.
Imports System.Data.Linq.Mapping
Imports CommonLib.Common
Imports CommonLib.Conversions
Imports CommonLib.CommonLinq
Imports BaseLinqLib.ExtensionMethods
Imports DatabaseLib
Imports InformationServiceLib
Imports BaseLinqLib
Imports System.Data.Linq
Imports System.Reflection
Imports System.ComponentModel
Imports System.Linq.Expressions

''' <summary>
''' T needs a public parameterless constructor for the Activator path in ReadData, and it must be
''' mapped in the data context for GetRecordByPK and GetDataMembers, which read its MetaTable.
''' </summary>
Public Class GeneralImporter(Of T As Class)
    Implements iGeneralImporter

    ''' <summary>
    ''' Replaced by a new list on every GetImportFormats call, so references held from an earlier
    ''' call go stale.
    ''' </summary>
    Private m_lstImportFormats As New List(Of ImportFormat)
    Private m_oDataContext As DatabaseDataContext
    ''' <summary>
    ''' Both counters are zeroed at the start of ReadData and then raised once per inserted or
    ''' changed record.
    ''' </summary>
    Private m_iInsertedRecordCount As Integer
    Private m_iUpdateRecordCount As Integer
    ''' <summary>
    ''' Read only by GetDatabaseFields, which passes it to CommonLinq.GetFields together with the
    ''' ignored names; the field lists ReadData works from come from this class's own GetFields,
    ''' which uses neither.
    ''' </summary>
    Private m_bOnlyDatabaseFields As Boolean = True
    Private m_lstIgnoredFieldNames As List(Of String)
    ''' <summary>
    ''' When True, ReadData never looks records up, so each data row becomes a new record if inserts
    ''' are allowed, and a missing primary key no longer stops the import.
    ''' </summary>
    Private m_bAlwaysInsertNew As Boolean = False
    ''' <summary>
    ''' With inserts off, rows whose key finds no record are skipped and never returned.
    ''' </summary>
    Private m_bAllowInsert As Boolean = True
    ''' <summary>
    ''' With updates off, found records are left untouched and are neither returned nor counted.
    ''' </summary>
    Private m_bAllowUpdate As Boolean = True

    Sub New(ByRef oDataContext As DataContext)
        Me.GetDataContext = oDataContext
    End Sub
    Sub New(ByRef oDataContext As DataContext, bOnlyDatabaseFields As Boolean, lstIgnoredFieldNames As List(Of String))
        Me.GetDataContext = oDataContext
        Me.OnlyDatabaseFields = bOnlyDatabaseFields
        Me.IgnoredFieldNames = lstIgnoredFieldNames
    End Sub
    Public Property ImportFormats As List(Of ImportFormat) Implements iGeneralImporter.ImportFormats
        Get
            Return m_lstImportFormats
        End Get
        Set(value As List(Of ImportFormat))
            m_lstImportFormats = value
        End Set
    End Property
    Public Property GetDataContext As DatabaseDataContext Implements iGeneralImporter.GetDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property
    Public ReadOnly Property GetTypeName As String Implements iGeneralImporter.GetTypeName
        Get
            Return GetType(T).Name
        End Get
    End Property
    Public Property InsertRecordCount As Integer Implements iGeneralImporter.InsertRecordCount
        Get
            Return m_iInsertedRecordCount
        End Get
        Set(value As Integer)
            m_iInsertedRecordCount = value
        End Set
    End Property
    Public Property UpdateRecordCount As Integer Implements iGeneralImporter.UpdateRecordCount
        Get
            Return m_iUpdateRecordCount
        End Get
        Set(value As Integer)
            m_iUpdateRecordCount = value
        End Set
    End Property
    Public Property OnlyDatabaseFields As Boolean Implements iGeneralImporter.OnlyDatabaseFields
        Get
            Return m_bOnlyDatabaseFields
        End Get
        Set(value As Boolean)
            m_bOnlyDatabaseFields = value
        End Set
    End Property
    Public Property IgnoredFieldNames As List(Of String) Implements iGeneralImporter.IgnoredFieldNames
        Get
            Return m_lstIgnoredFieldNames
        End Get
        Set(value As List(Of String))
            m_lstIgnoredFieldNames = value
        End Set
    End Property
    Public Property AlwaysInsertAsNew As Boolean Implements iGeneralImporter.AlwaysInsertAsNew
        Get
            Return m_bAlwaysInsertNew
        End Get
        Set(value As Boolean)
            m_bAlwaysInsertNew = value
        End Set
    End Property
    Public Property AllowInsert As Boolean Implements iGeneralImporter.AllowInsert
        Get
            Return m_bAllowInsert
        End Get
        Set(value As Boolean)
            m_bAllowInsert = value
        End Set
    End Property
    Public Property AllowUpdate As Boolean Implements iGeneralImporter.AllowUpdate
        Get
            Return m_bAllowUpdate
        End Get
        Set(value As Boolean)
            m_bAllowUpdate = value
        End Set
    End Property
    ''' <summary>
    ''' ReadData calls ReportProgress and polls CancellationPending, so both switches must stay on;
    ''' a worker assigned through GetBackgroundWorker without WorkerReportsProgress makes
    ''' ReportProgress throw InvalidOperationException, while WithEvents moves the DoWork handler to
    ''' whatever worker is assigned.
    ''' </summary>
    Public WithEvents oBackGroundWorker As New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    Public Property GetBackgroundWorker As System.ComponentModel.BackgroundWorker Implements iGeneralImporter.GetBackgroundWorker
        Get
            Return oBackGroundWorker
        End Get
        Set(value As System.ComponentModel.BackgroundWorker)
            oBackGroundWorker = value
        End Set
    End Property
    ''' <summary>
    ''' RunWorkerAsync takes a single object, so the three ReadData arguments travel together
    ''' through e.Argument.
    ''' </summary>
    Public Class ImportArguments
        Public strTextFileLocation As String
        Public lstImportFormatFields As List(Of ImportFormatField)
        Public lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue)
    End Class
    ''' <summary>
    ''' Runs on a thread pool thread; an exception from ReadData is captured by the BackgroundWorker
    ''' and surfaces as the Error of RunWorkerCompleted, where reading Result would rethrow it.
    ''' </summary>
    Private Sub oBackGroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles oBackGroundWorker.DoWork
        Dim arguments As ImportArguments = CType(e.Argument, ImportArguments)
        e.Result = ReadData(arguments.strTextFileLocation, arguments.lstImportFormatFields, arguments.lstImportFormatDefaultValues)

    End Sub
    ''' <summary>
    ''' Returns at once; RunWorkerAsync throws InvalidOperationException while a previous run is
    ''' still busy, so one instance imports one file at a time.
    ''' </summary>
    Public Sub ReadDataAsync(strTextFileLocation As String, lstImportFormatFields As List(Of ImportFormatField), lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue)) Implements iGeneralImporter.ReadDataAsync
        Dim importargs As New ImportArguments
        importargs.strTextFileLocation = strTextFileLocation
        importargs.lstImportFormatFields = lstImportFormatFields
        importargs.lstImportFormatDefaultValues = lstImportFormatDefaultValues

        Me.oBackGroundWorker.RunWorkerAsync(importargs)
    End Sub
    ''' <summary>
    ''' CancelAsync only sets CancellationPending; ReadData checks it before each record and throws,
    ''' so a cancelled run ends as an error carrying a row number rather than with Cancelled set.
    ''' </summary>
    Public Sub CancelAsyncImport() Implements iGeneralImporter.CancelAsyncImport
        Me.oBackGroundWorker.CancelAsync()
    End Sub
    ''' <summary>
    ''' Formats are fetched by the type's name from GetTypeName; with the flag set, a placeholder
    ''' entry marked IsNewSelection is placed first, ahead of the stored formats.
    ''' </summary>
    Public Function GetImportFormats(bAppendEmptySelection As Boolean) As List(Of ImportFormat) Implements iGeneralImporter.GetImportFormats
        ImportFormats = New List(Of ImportFormat)
        If bAppendEmptySelection Then
            ImportFormats.Add(New ImportFormat With {.ImportFormatName = "Uusi tuontimuoto", .IsNewSelection = True})
        End If
        ImportFormats.AddRange(ImportFormat.GetImportFormatsByObjectType(GetDataContext, GetTypeName).ToList)
        Return ImportFormats
    End Function

    ''' <summary>
    ''' Private, yet still reachable by callers through the iGeneralImporter interface.
    ''' </summary>
    Private Function GetDatabaseFields() As List(Of PropertyInfo) Implements iGeneralImporter.GetDatabaseFields
        Return CommonLib.CommonLinq.GetFields(GetType(T), OnlyDatabaseFields, IgnoredFieldNames)
    End Function
    ''' <summary>
    ''' Returns the Type object of T itself, not a name string.
    ''' </summary>
    Private Function GetGenericTypeName() As Type Implements iGeneralImporter.GetGenericTypeName
        Return GetType(T)
    End Function
    ''' <summary>
    ''' Returns the records that were inserted or actually changed; found records whose values all
    ''' stayed the same are left out.
    ''' </summary>
    Private Function ReadData(strTextFileLocation As String, lstImportFormatFields As List(Of ImportFormatField), lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue)) As List(Of Object) Implements iGeneralImporter.ReadData

        ' The context returned by RecreateDatacontext replaces the stored one before any lookup,
        ' so every lookup and insert in this run goes through the replacement, which the property
        ' then exposes.
        GetDataContext = GetDataContext.RecreateDatacontext(False)
        Me.InsertRecordCount = 0
        Me.UpdateRecordCount = 0
        Dim intRowNum As Integer = 0
        Dim listResult As New List(Of Object)
        Dim strDelimiter As String = ";"
        oBackGroundWorker.ReportProgress(0)
        Try
            ' An empty field list fails at once, before the file is touched.
            If lstImportFormatFields.Count > 0 Then

                Dim currentFileName As String = IO.Path.GetFullPath(strTextFileLocation)
                Dim blnExistFile = My.Computer.FileSystem.FileExists(currentFileName)

                If blnExistFile Then

                    Dim insertList As New List(Of Customer)

                    ' List.Contains compares exactly, so a property is imported only if a format
                    ' field name equals its name in the same case, even though later lookups
                    ' ignore case.
                    Dim lstImportFields As List(Of PropertyInfo) = GetFields(lstImportFormatFields)
                    ' Passing Nothing returns every property, so default values may target
                    ' properties the file does not map.
                    Dim allFields As List(Of PropertyInfo) = GetFields(Nothing)


                    Dim oPrimaryKeyFieldInfo As PropertyInfo = BaseLinqLib.cBaseLinq.GetPrimaryKeyField(Of T)()
                    ' A type with no key can be imported only in insert-only mode, because rows
                    ' are otherwise matched by key.
                    If oPrimaryKeyFieldInfo Is Nothing And AlwaysInsertAsNew = False Then
                        Throw New Exception("Avainkenttä täytyy määritellä näiden tietojen lukemiseen")
                    End If
                    Dim strPrimaryKeyDataMemberName As String = ""
                    If oPrimaryKeyFieldInfo IsNot Nothing Then
                        strPrimaryKeyDataMemberName = oPrimaryKeyFieldInfo.Name
                    End If

                    ' The key column is whichever format field's name equals the key property's
                    ' name ignoring case; its header name then locates the key column in the file.
                    Dim primaryKeyFormatField As ImportFormatField = lstImportFormatFields.Select(Function(o As ImportFormatField) o).Where(Function(o As ImportFormatField) ConvStr(o.ImportFormatFieldName, "").ToLower = strPrimaryKeyDataMemberName.ToLower).FirstOrDefault
                    Dim strHeaderName As String = ""
                    If primaryKeyFormatField IsNot Nothing Then
                        strHeaderName = primaryKeyFormatField.ImportFormatFieldDataSourceHeaderName
                    End If


                    ' The whole file is read once just to count physical lines, which serve as the
                    ' denominator for the progress percentage.
                    Dim intRowcount = IO.File.ReadAllLines(currentFileName).Count

                    Dim lastProgressPoints As Integer = 0


                    ' Maps each lower-cased header to its column index; Add throws on a repeated
                    ' header, including one differing only in case, which aborts the import as an
                    ' error on row 1.
                    Dim dictColumns As New Hashtable
                    Dim encoding = CommonLib.Common.GetEncoding(currentFileName)
                    Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(currentFileName, encoding)
                        MyReader.SetDelimiters(strDelimiter)
                        ' Loop through all rows in the file.
                        While Not MyReader.EndOfData
                            ' Checked before every record, so cancellation takes effect between
                            ' rows, never in the middle of one.
                            If oBackGroundWorker.CancellationPending Then
                                Throw New Exception("Operaatio peruutettu")
                            End If
                            Dim currentRow As String() = MyReader.ReadFields()

                            ' The first record is always treated as the header row and produces no
                            ' data.
                            If intRowNum = 0 Then
                                Dim intColumnIndex As Integer = 0
                                ' Empty header cells are skipped but still advance the index, so
                                ' headers "a;;b" map a to 0 and b to 2.
                                For Each ColumnName As String In currentRow
                                    If ColumnName <> "" Then
                                        dictColumns.Add(ColumnName.ToLower, intColumnIndex)
                                    End If
                                    intColumnIndex += 1


                                Next
                            Else
                                ' Rows with fewer fields than named headers are skipped without
                                ' error, but they still advance the row number and progress.
                                If currentRow.Count >= dictColumns.Count Then


                                    ' Checked per data row, so a file holding only a header row
                                    ' finishes without this error.
                                    If strHeaderName = "" And AlwaysInsertAsNew = False Then

                                        Throw New Exception("Avainkenttä täytyy määritellä näiden tietojen lukemiseen")

                                    End If

                                    ' A header name absent from the dictionary makes the Hashtable
                                    ' return Nothing, which ConvInt turns into its fallback 0, so
                                    ' the first column is read; this is what happens in
                                    ' insert-only mode with no key field.
                                    Dim strPrimaryKeyValue As Object = currentRow(ConvInt(dictColumns(ConvStr(strHeaderName, "").ToLower), 0))
                                    Dim newRecord As T = Nothing
                                    Dim blnInserted As Boolean = False

                                    ' Lookup happens only for a non-empty key value; an empty key
                                    ' cell goes straight to the insert path.
                                    If AlwaysInsertAsNew = False Then
                                        If strPrimaryKeyValue IsNot Nothing Then
                                            If ConvStr(strPrimaryKeyValue, "") <> "" Then
                                                newRecord = GetRecordByPK(GetDataContext, strPrimaryKeyValue)
                                            End If
                                        End If

                                    End If
                                    If newRecord Is Nothing Then
                                        If AllowInsert Then
                                            ' Product records get their key from CreateNewProduct
                                            ' using the file's key value. Other types start empty
                                            ' with the file's key value; the key field is skipped
                                            ' in the mapping loop below.
                                            If GetType(T).Equals(GetType(Product)) Then
                                                ' Going through CObj is needed because VB cannot
                                                ' convert Product directly to the generic T.
                                                newRecord = CType(CObj(Product.CreateNewProduct(GetDataContext, strPrimaryKeyValue.ToString)), T)
                                            Else
                                                newRecord = CType(Activator.CreateInstance(GetType(T)), T)
                                                ' The key is set here because the mapping loop below
                                                ' skips the key property.
                                                If oPrimaryKeyFieldInfo IsNot Nothing Then SetValueToFieldInfo(oPrimaryKeyFieldInfo, newRecord, strPrimaryKeyValue)
                                            End If


                                            ' Defaults are applied before column values, so a file
                                            ' value that converts to something different
                                            ' overwrites the default for the same property.
                                            Me.ApplyDefaultValues(lstImportFormatDefaultValues, allFields, newRecord)

                                            ' Only types carrying custom attributes are handed to
                                            ' cBaseLinq.Insert; nothing in this method submits
                                            ' changes to the database.
                                            If GetType(T).GetCustomAttributes(False).Count > 0 Then
                                                BaseLinqLib.cBaseLinq.Insert(GetDataContext, newRecord)
                                            End If

                                            ' Counted even when the record was not passed to
                                            ' Insert.
                                            Me.InsertRecordCount += 1
                                            blnInserted = True


                                        End If
                                    End If

                                    If newRecord IsNot Nothing Then
                                        Dim blnUpdated As Boolean = False


                                        ' A newly created record always gets its column values,
                                        ' even when updates are disallowed.
                                        If AllowUpdate Or blnInserted Then
                                            For Each member As PropertyInfo In lstImportFields
                                                If member.Name <> strPrimaryKeyDataMemberName Then
                                                    ' Matched ignoring case, unlike the selection in
                                                    ' GetFields.
                                                    Dim formatField = lstImportFormatFields.Select(Function(o As ImportFormatField) o).Where(Function(o As ImportFormatField) ConvStr(o.ImportFormatFieldName.ToLower, "") = ConvStr(member.Name, "").ToLower).FirstOrDefault
                                                    If formatField IsNot Nothing Then
                                                        ' Uses the same 0 fallback as the key lookup when
                                                        ' the header is missing from the dictionary.
                                                        Dim value As Object = currentRow(ConvInt(dictColumns(ConvStr(formatField.ImportFormatFieldDataSourceHeaderName, "").ToLower), 0))
                                                        Dim blnFieldUpdated As Boolean = SetValueToFieldInfo(member, newRecord, value)
                                                        ' Only records that already existed can be flagged
                                                        ' as updated, so a new record counts once, as an
                                                        ' insert.
                                                        If blnFieldUpdated And blnUpdated = False And blnInserted = False Then
                                                            blnUpdated = True
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        ' Found records whose values all converted to what they
                                        ' already held are not returned.
                                        If blnInserted Or blnUpdated Then
                                            listResult.Add(newRecord)
                                        End If

                                        If blnUpdated Then
                                            Me.UpdateRecordCount += 1
                                        End If


                                    End If
                                End If


                            End If
                            intRowNum += 1
                            ' The percentage is rounded by ConvInt; for a 400-line file, 4 records
                            ' give 1, and reporting happens only when the value rises, so there
                            ' are about 100 reports at most.
                            Dim progressPoints As Integer = ConvInt((intRowNum / intRowcount) * 100, 0)
                            If progressPoints > lastProgressPoints Then
                                oBackGroundWorker.ReportProgress(progressPoints)
                                lastProgressPoints = progressPoints
                            End If
                        End While
                    End Using

                Else
                    Throw New Exception("Tiedostoa " & currentFileName & " ei löytynyt")
                End If


            Else
                Throw New Exception("Kenttiä ei ole konfiguroitu")
            End If
        Catch ex As Exception
            ' Every failure, including cancellation, a missing file and conversion errors, is
            ' rethrown as a plain Exception whose message starts with the 1-based record number
            ' (the header is 1); only the original message text is kept.
            Throw New Exception("Virhe rivillä" & (intRowNum + 1) & ": " & ex.Message)
        End Try
        Return listResult
    End Function
    ''' <summary>
    ''' Reflects the last ReadData run, since the counter is reset at its start.
    ''' </summary>
    Public Function GetInsertCount() As Integer Implements iGeneralImporter.GetInsertCount
        Return Me.InsertRecordCount
    End Function
    Public Function GetUpdateCount() As Integer Implements iGeneralImporter.GetUpdateCount
        Return Me.UpdateRecordCount
    End Function
    ''' <summary>
    ''' Not called by ReadData; because it goes through SetValueToDataMember, defaults aimed at the
    ''' key are ignored here.
    ''' </summary>
    Private Sub ApplyDefaultValues(lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue), lstAllDataMembers As List(Of MetaDataMember), ByRef oObject As T)
        If lstImportFormatDefaultValues IsNot Nothing AndAlso lstImportFormatDefaultValues.Count > 0 Then
            For Each importFormatDefaultValue As ImportFormatDefaultValue In lstImportFormatDefaultValues
                Dim dataMember As MetaDataMember = lstAllDataMembers.Select(Function(m) m).Where(Function(m) ConvStr(m.Name, "").ToLower = ConvStr(importFormatDefaultValue.ImportFormatDefaultValueFieldName, "").ToLower).FirstOrDefault
                If dataMember IsNot Nothing Then
                    SetValueToDataMember(dataMember, oObject, importFormatDefaultValue.ImportFormatDefaultValueValue)
                End If

            Next
        End If

    End Sub
    ''' <summary>
    ''' The overload ReadData uses: names are matched ignoring case, the first match wins, names
    ''' with no property are ignored, and a default naming the key property will replace the key.
    ''' </summary>
    Private Sub ApplyDefaultValues(lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue), lstAllDataMembers As List(Of PropertyInfo), ByRef oObject As T)
        If lstImportFormatDefaultValues IsNot Nothing AndAlso lstImportFormatDefaultValues.Count > 0 Then
            For Each importFormatDefaultValue As ImportFormatDefaultValue In lstImportFormatDefaultValues
                Dim dataMember As PropertyInfo = lstAllDataMembers.Select(Function(m) m).Where(Function(m) ConvStr(m.Name, "").ToLower = ConvStr(importFormatDefaultValue.ImportFormatDefaultValueFieldName, "").ToLower).FirstOrDefault
                If dataMember IsNot Nothing Then
                    SetValueToFieldInfo(dataMember, oObject, importFormatDefaultValue.ImportFormatDefaultValueValue)
                End If

            Next
        End If

    End Sub
    ''' <summary>
    ''' Finds one row of T whose single primary key equals the given value; returns Nothing when
    ''' there is no such row.
    ''' </summary>
    Public Shared Function GetRecordByPK(oDataContext As DatabaseDataContext, oPKValue As Object) As T
        Dim table As Table(Of T) = oDataContext.GetTable(Of T)

        Dim metaTable As MetaTable = oDataContext.Mapping.GetTable(GetType(T))
        ' Get the name of the primary key of the table being queried.
        Dim keyMember As MetaDataMember = metaTable.RowType.DataMembers.SingleOrDefault(Function(d) d.IsPrimaryKey)
        ' SingleOrDefault above throws InvalidOperationException when the mapping has more than
        ' one key member, so only single-column keys are supported.
        If keyMember Is Nothing Then
            Throw New Exception(String.Format("Table {0} does not contain a Primary Key field", metaTable.TableName))

        End If

        ' Create the dynamic lambda expression e => e.[Primary Key Value].equals(value). 
        Dim pe As ParameterExpression = Expression.Parameter(GetType(T), "e")
        Dim expPart1 As Expression = Expression.Property(pe, keyMember.Name)
        ' The value, read from the file as text, is converted to the key property's type.
        Dim expPart2 As Expression = Expression.Constant(Convert.ChangeType(oPKValue, keyMember.Type))

        ' Expression.Equal needs both sides of the same type, hence the ChangeType; a value such
        ' as "abc" for an Integer key throws there instead of returning Nothing.
        Dim expBody As BinaryExpression = Expression.Equal(expPart1, expPart2)
        Dim lambda As Expression(Of Func(Of T, Boolean)) = Expression.Lambda(Of Func(Of T, Boolean))(expBody, pe)
        ' The predicate is translated to SQL; SingleOrDefault throws if more than one row matches.
        Return table.SingleOrDefault(lambda)

    End Function

    Public Shared Function GetByPKValues(context As DatabaseDataContext, lstPKValues As List(Of Object)) As IQueryable(Of T)
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the mapped, non-association data members of T: all of them when the list is Nothing,
    ''' otherwise those whose names exactly match a format field name.
    ''' </summary>
    Public Function GetDataMembers(lstImportFormatFields As List(Of ImportFormatField), oDataContext As DatabaseDataContext) As List(Of MetaDataMember) Implements iGeneralImporter.GetDataMembers
        Dim lstFieldNames As New List(Of String)
        If lstImportFormatFields IsNot Nothing Then
            lstFieldNames = lstImportFormatFields.Select(Function(i As ImportFormatField) i.ImportFormatFieldName).ToList
        End If
        Dim metaTable As MetaTable = oDataContext.Mapping.GetTable(GetType(T))
        If metaTable IsNot Nothing Then
            Dim linqQuery = From mem In metaTable.RowType.DataMembers Where mem.IsAssociation = False And (lstImportFormatFields Is Nothing Or (Not lstFieldNames Is Nothing AndAlso lstFieldNames.Contains(mem.Name)))
            Return linqQuery.ToList
        Else
            ' Thrown when T has no mapping in the given context.
            Throw New Exception("Database definition not found for type: " & GetType(T).ToString)
        End If
    End Function
    ''' <summary>
    ''' Returns the properties of T, either all of them or those whose names exactly match a format
    ''' field name, case included.
    ''' </summary>
    Public Function GetFields(lstImportFormatFields As List(Of ImportFormatField)) As List(Of PropertyInfo)
        Dim lstFieldNames As New List(Of String)

        If lstImportFormatFields IsNot Nothing Then
            lstFieldNames = lstImportFormatFields.Select(Function(i As ImportFormatField) i.ImportFormatFieldName).ToList
        End If
        ' Static and non-public properties are included, not just public instance ones.
        Dim propInfos As PropertyInfo() = GetType(T).GetProperties(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Dim linqQuery = From f As PropertyInfo In propInfos Where (lstImportFormatFields Is Nothing Or (Not lstFieldNames Is Nothing AndAlso lstFieldNames.Contains(f.Name)))

        Return linqQuery.ToList
    End Function
    ''' <summary>
    ''' Same effect as setting AllowInsert; it exists to satisfy the interface.
    ''' </summary>
    Public Sub SetAllowInserts(bAllowInserts As Boolean) Implements iGeneralImporter.SetAllowInserts
        Me.AllowInsert = bAllowInserts
    End Sub
    ''' <summary>
    ''' Same effect as setting AllowUpdate; it exists to satisfy the interface.
    ''' </summary>
    Public Sub SetAllowUpdates(bAllowUpdates As Boolean) Implements iGeneralImporter.SetAllowUpdates
        Me.AllowUpdate = bAllowUpdates
    End Sub
    ''' <summary>
    ''' Converts a value to the member's property type and writes it only if it differs, returning
    ''' True when a write happened; primary key members are never changed.
    ''' </summary>
    Public Shared Function SetValueToDataMember(ByRef oDataMember As MetaDataMember, ByRef oTargetObject As T, oValue As Object) As Boolean
        ' Reads the backing storage directly rather than through the property getter.
        Dim CurrentValue As Object = oDataMember.StorageAccessor.GetBoxedValue(oTargetObject)
        Dim oNewValue As Object = oValue
        Dim blnResult = False
        If oDataMember.IsPrimaryKey = False Then
            ' A Nothing value over a non-Nothing current value falls through to conversion; both
            ' Nothing, or a raw value equal to the current one, exits returning False.
            If oNewValue Is Nothing AndAlso Not CurrentValue Is Nothing Then
            ElseIf oNewValue Is Nothing OrElse oNewValue.Equals(CurrentValue) Then
                Exit Function

            End If
            Dim propInfo As PropertyInfo = oTargetObject.GetType.GetProperty(oDataMember.Name)
            If propInfo.CanWrite Then

                Dim oNewConvValue As Object = Nothing
                ' Select Case True runs the first case whose condition is True, so a type listed
                ' twice is handled by its earlier case.
                Select Case True
                    Case propInfo.PropertyType.Equals(GetType(String))
                        ' Strings are cut to the column's maximum length from its mapping
                        ' attribute, so an over-long value such as 60 characters for a
                        ' 50-character column is stored as its first 50.
                        Dim columnAttrib = GetColumnAttributes(oDataMember.DeclaringType.Type, propInfo.Name)
                        Dim intMaxLength = GetMaxLength(columnAttrib)
                        If intMaxLength.HasValue Then
                            oNewConvValue = Truncate(ConvStr(oValue, ""), intMaxLength.Value)
                        Else
                            oNewConvValue = ConvStr(oValue, "")
                        End If
                    Case propInfo.PropertyType.Equals(GetType(Integer))
                        oNewConvValue = ConvInt(oValue, 0)
                    Case propInfo.PropertyType.Equals(GetType(Integer?))
                        oNewConvValue = ConvNullableInt(oValue)
                    Case propInfo.PropertyType.Equals(GetType(Decimal))
                        oNewConvValue = ConvDec(oValue, 0)
                    Case propInfo.PropertyType.Equals(GetType(Double))
                        oNewConvValue = CDbl(ConvDec(oValue, 0))
                    Case propInfo.PropertyType.Equals(GetType(Decimal?))
                        oNewConvValue = ConvNullableDec(oValue)
                    Case propInfo.PropertyType.Equals(GetType(Double?))
                        oNewConvValue = CType(ConvNullableDec(oValue), Double?)
                    Case propInfo.PropertyType.Equals(GetType(DateTime)) Or propInfo.PropertyType.Equals(GetType(Decimal)) Or propInfo.PropertyType.Equals(GetType(Date?)) Or propInfo.PropertyType.Equals(GetType(DateTime?))
                        oNewConvValue = ConvDate(oValue)
                    Case propInfo.PropertyType.Equals(GetType(Boolean)) Or propInfo.PropertyType.Equals(GetType(Boolean?))
                        oNewConvValue = ConvBool(oValue, False)
                    Case propInfo.PropertyType.Equals(GetType(Long)) Or propInfo.PropertyType.Equals(GetType(Long?))
                        ' CLng rounds half to even, so once ConvDec gives 6.5 the result is 6, and
                        ' 7.5 gives 8.
                        oNewConvValue = CLng(ConvDec(oValue, 0))
                    ' Property types not listed here receive Nothing.
                    Case Else
                        oNewConvValue = Nothing
                End Select

                ' Object.Equals handles Nothing on either side; raw "5" differs from Integer 5
                ' above, but after conversion both are 5, so nothing is written and the result is
                ' False.
                If Not Object.Equals(oNewConvValue, CurrentValue) Then


                    propInfo.SetValue(oTargetObject, oNewConvValue, Nothing)
                    blnResult = True

                End If
            End If
        End If
        Return blnResult
    End Function
    ''' <summary>
    ''' Same flow as SetValueToDataMember but through reflection, with no key guard, so ReadData can
    ''' use it to set keys on new records; it also works on properties that are not mapped.
    ''' </summary>
    Public Shared Function SetValueToFieldInfo(ByRef oFieldInfo As PropertyInfo, ByRef oTargetObject As T, oValue As Object) As Boolean
        ' Reads through the property getter, unlike the storage accessor in SetValueToDataMember.
        Dim CurrentValue As Object = oFieldInfo.GetValue(oTargetObject, Nothing)
        Dim oNewValue As Object = oValue
        Dim blnResult = False
        If oNewValue Is Nothing AndAlso Not CurrentValue Is Nothing Then
        ElseIf oNewValue Is Nothing OrElse oNewValue.Equals(CurrentValue) Then
            Exit Function

        End If
        Dim propInfo As PropertyInfo = oTargetObject.GetType.GetProperty(oFieldInfo.Name)
        If propInfo.CanWrite Then
            Dim oNewConvValue As Object = Nothing
            Select Case True
                Case propInfo.PropertyType.Equals(GetType(String))
                    oNewConvValue = ConvStr(oValue, "")

                    ' Truncation applies only when a column attribute is found, so strings on
                    ' unmapped properties keep their full length.
                    Dim columnAttrib = GetColumnAttributes(oFieldInfo.DeclaringType, propInfo.Name)
                    If columnAttrib IsNot Nothing Then
                        Dim intMaxLength = GetMaxLength(columnAttrib)
                        If intMaxLength.HasValue Then
                            oNewConvValue = Truncate(ConvStr(oValue, ""), intMaxLength.Value)
                        Else
                            oNewConvValue = ConvStr(oValue, "")
                        End If
                    End If
                Case propInfo.PropertyType.Equals(GetType(Integer))
                    oNewConvValue = ConvInt(oValue, 0)
                Case propInfo.PropertyType.Equals(GetType(Integer?))
                    oNewConvValue = ConvNullableInt(oValue)
                Case propInfo.PropertyType.Equals(GetType(Decimal))
                    oNewConvValue = ConvDec(oValue, 0)
                Case propInfo.PropertyType.Equals(GetType(Double))
                    oNewConvValue = CDbl(ConvDec(oValue, 0))
                Case propInfo.PropertyType.Equals(GetType(Decimal?))
                    oNewConvValue = ConvNullableDec(oValue)
                Case propInfo.PropertyType.Equals(GetType(Double?))
                    oNewConvValue = CType(ConvNullableDec(oValue), Double?)
                Case propInfo.PropertyType.Equals(GetType(DateTime)) Or propInfo.PropertyType.Equals(GetType(DateTime)) Or propInfo.PropertyType.Equals(GetType(Date?)) Or propInfo.PropertyType.Equals(GetType(DateTime?))
                    oNewConvValue = ConvDate(oValue)
                ' Nullable Booleans still get ConvBool with False as the fallback, so they are
                ' never set to Nothing by this case.
                Case propInfo.PropertyType.Equals(GetType(Boolean)) Or propInfo.PropertyType.Equals(GetType(Boolean?))
                    oNewConvValue = ConvBool(oValue, False)
                Case propInfo.PropertyType.Equals(GetType(Long)) Or propInfo.PropertyType.Equals(GetType(Long?))
                    oNewConvValue = CLng(ConvDec(oValue, 0))
                Case Else
                    oNewConvValue = Nothing

            End Select


            ' Returning True only on an actual change is what lets ReadData separate updated
            ' records from untouched ones.
            If Not Object.Equals(oNewConvValue, CurrentValue) Then
                propInfo.SetValue(oTargetObject, oNewConvValue, Nothing)
                blnResult = True

            End If
        End If
        Return blnResult
    End Function


End Class
