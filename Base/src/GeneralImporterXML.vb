' Imports one LINQ to SQL entity type T from XML files, turning each element named after the type
' into either a new T or an existing row looked up by its primary key. ReadData drives the work:
' for each row it calls GetRecordByPK, then SetXMLElementValuesToObject, which calls
' SetValueToFieldInfo for each property, and it gathers inserted or changed rows into the returned
' list. The BackgroundWorker runs ReadData off the calling thread through ReadDataAsync, reports
' progress and checks cancellation once per row. The AllowInsert, AllowUpdate and
' AlwaysInsertAsNew flags decide whether a row is looked up, created or left alone. The insert and
' update counters are reset at the start of each run.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Linq
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports BaseLinqLib
Imports CommonLib
Imports DatabaseLib
Imports DatabaseLib.Interfaces

Public Class GeneralImporterXML(Of T As {iXMLImportable, Class})
  Implements iGeneralImporterXML

  Private m_lstImportFormats As New List(Of ImportFormat)
  Private m_oDataContext As DatabaseDataContext
  Private m_iInsertedRecordCount As Integer 'Count of added records
  ''' <summary>
  ''' Counts existing rows in which at least one imported value differed from the stored one;
  ''' ReadData resets it to zero at the start of each run.
  ''' </summary>
  Private m_iUpdateRecordCount As Integer
  ''' <summary>
  ''' Read only by GetDatabaseFields; ReadData chooses its fields through GetFields and does not
  ''' look at this flag or at IgnoredFieldNames.
  ''' </summary>
  Private m_bOnlyDatabaseFields As Boolean = True
  Private m_lstIgnoredFieldNames As List(Of String)

  ''' <summary>
  ''' When True and AllowUpdate is False, ReadData skips every key lookup, so each row becomes a new
  ''' object if AllowInsert permits; it also lets a type without a primary key be imported.
  ''' </summary>
  Private m_bAlwaysInsertNew As Boolean = False
  ''' <summary>
  ''' When False, rows whose key finds no existing record are skipped without being counted or
  ''' returned.
  ''' </summary>
  Private m_bAllowInsert As Boolean = True
  ''' <summary>
  ''' When False, existing records are still looked up but are left unchanged and are not added to
  ''' the result.
  ''' </summary>
  Private m_bAllowUpdate As Boolean = True

  Public Property ImportFormats As List(Of ImportFormat)
    Get
      Return m_lstImportFormats
    End Get
    Set(value As List(Of ImportFormat))
      m_lstImportFormats = value
    End Set
  End Property

  Property GetDataContext As DatabaseDataContext Implements iGeneralImporterXML.GetDataContext
    Get
      Return m_oDataContext
    End Get
    Set(value As DatabaseDataContext)
      m_oDataContext = value
    End Set
  End Property

  Public ReadOnly Property GetTypeName As String Implements iGeneralImporterXML.GetTypeName
    Get
      Return GetType(T).Name
    End Get
  End Property

  Property InsertRecordCount As Integer
    Get
      Return m_iInsertedRecordCount
    End Get
    Set(value As Integer)
      m_iInsertedRecordCount = value
    End Set
  End Property

  Property UpdateRecordCount As Integer
    Get
      Return m_iUpdateRecordCount
    End Get
    Set(value As Integer)
      m_iUpdateRecordCount = value
    End Set
  End Property

  Property OnlyDatabaseFields As Boolean
    Get
      Return m_bOnlyDatabaseFields
    End Get
    Set(value As Boolean)
      m_bOnlyDatabaseFields = value
    End Set
  End Property

  Property IgnoredFieldNames As List(Of String)
    Get
      Return m_lstIgnoredFieldNames
    End Get
    Set(value As List(Of String))
      m_lstIgnoredFieldNames = value
    End Set
  End Property

  Property AlwaysInsertAsNew As Boolean
    Get
      Return m_bAlwaysInsertNew
    End Get
    Set(value As Boolean)
      m_bAlwaysInsertNew = value
    End Set
  End Property

  Property AllowInsert As Boolean
    Get
      Return m_bAllowInsert
    End Get
    Set(value As Boolean)
      m_bAllowInsert = value
    End Set
  End Property

  Property AllowUpdate As Boolean
    Get
      Return m_bAllowUpdate
    End Get
    Set(value As Boolean)
      m_bAllowUpdate = value
    End Set
  End Property

  ''' <summary>
  ''' WorkerReportsProgress must stay True because ReadData calls ReportProgress, and cancellation
  ''' relies on WorkerSupportsCancellation so that CancellationPending can become True.
  ''' </summary>
  Public WithEvents oBackGroundWorker As New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}

  Property GetBackgroundWorker As BackgroundWorker Implements iGeneralImporterXML.GetBackgroundWorker
    Get
      Return oBackGroundWorker
    End Get
    Set(value As BackgroundWorker)
      oBackGroundWorker = value
    End Set
  End Property

  ''' <summary>
  ''' Stores the context as a DatabaseDataContext; DirectCast throws InvalidCastException for any
  ''' other DataContext type. OnlyDatabaseFields keeps its default True and IgnoredFieldNames stays
  ''' Nothing.
  ''' </summary>
  Sub New(ByRef oDataContext As DataContext)
    GetDataContext = DirectCast(oDataContext, DatabaseDataContext)
  End Sub

  Sub New(ByRef oDataContext As DataContext, ByVal bOnlyDatabaseFields As Boolean, ByVal lstIgnoredFieldNames As List(Of String))
    GetDataContext = DirectCast(oDataContext, DatabaseDataContext)
    OnlyDatabaseFields = bOnlyDatabaseFields
    IgnoredFieldNames = lstIgnoredFieldNames
  End Sub

  ''' <summary>
  ''' Delegates to CommonLinq.GetFields with the OnlyDatabaseFields and IgnoredFieldNames settings,
  ''' unlike the instance GetFields that ReadData uses.
  ''' </summary>
  Private Function GetDatabaseFields() As List(Of System.Reflection.PropertyInfo) Implements iGeneralImporterXML.GetDatabaseFields
    Return CommonLinq.GetFields(GetType(T), OnlyDatabaseFields, IgnoredFieldNames)
  End Function

  Private Function GetGenericTypeName() As Type Implements iGeneralImporterXML.GetGenericTypeName
    Return GetType(T)
  End Function

  ''' <summary>
  ''' Runs on the worker thread; the returned list becomes e.Result for RunWorkerCompleted, and any
  ''' exception thrown by ReadData reaches that handler as the error rather than being thrown here.
  ''' </summary>
  Private Sub oBackGroundWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles oBackGroundWorker.DoWork
    Dim args As ImportArguments = DirectCast(e.Argument, ImportArguments)
    e.Result = ReadData(args.lstFiles)
  End Sub

  ''' <summary>
  ''' The file list is wrapped in ImportArguments because RunWorkerAsync takes a single argument.
  ''' RunWorkerAsync throws if the worker is already busy, so one instance runs only one import at a
  ''' time.
  ''' </summary>
  Public Sub ReadDataAsync(lstFiles As List(Of String)) Implements iGeneralImporterXML.ReadDataAsync
    Dim args As New ImportArguments
    args.lstFiles = lstFiles

    oBackGroundWorker.RunWorkerAsync(args)
  End Sub

  ''' <summary>
  ''' Only sets CancellationPending; ReadData notices it at the next row and throws, so a cancelled
  ''' import completes with an error and not with a cancelled flag.
  ''' </summary>
  Public Sub CancelAsyncImport() Implements iGeneralImporterXML.CancelAsyncImport
    oBackGroundWorker.CancelAsync()
  End Sub

  ''' <summary>
  ''' Reads every file in order and returns the inserted rows and the changed existing rows as plain
  ''' objects; nothing is submitted to the database here. Any failure stops the whole run, including
  ''' rows of earlier files.
  ''' </summary>
  Function ReadData(lstFiles As List(Of String)) As List(Of Object)
    ' Each run starts from the context returned by RecreateDatacontext, and every key lookup of
    ' the run goes through that context.
    GetDataContext = GetDataContext.RecreateDatacontext(False)
    InsertRecordCount = 0
    UpdateRecordCount = 0
    Dim iCount As Integer = lstFiles.Count
    Dim iProgress As Integer = 0
    Dim iRecordCount As Integer = 0
    Dim iFilesRead As Integer = 0
    Dim lstResult As New List(Of Object)
    ' Progress starts at zero so the first percentage above zero is reported as soon as it is
    ' reached.
    oBackGroundWorker.ReportProgress(0)
    Dim strFileNameWithoutPath As String = ""
    Try

      For Each strFileName As String In lstFiles
        strFileNameWithoutPath = System.IO.Path.GetFileName(strFileName)
        Dim strFullFileName As String = System.IO.Path.GetFullPath(strFileName)

        'Check if file exists
        If My.Computer.FileSystem.FileExists(strFullFileName) Then

          ' Passing Nothing applies no name filter, so every public and non-public, static and
          ' instance property of T is a candidate for matching XML elements.
          Dim lstFields As List(Of PropertyInfo) = GetFields(GetType(T), Nothing)

          'Check that the table contains primary key
          Dim oPKField As PropertyInfo = cBaseLinq.GetPrimaryKeyField(Of T)()
          ' Without a key field, rows could be matched to existing records only through a key, so
          ' the import is refused unless every row is inserted as new.
          If oPKField Is Nothing And Not AlwaysInsertAsNew Then
            Throw New Exception("Avainkenttä täytyy määritellä näiden tietojen lukemiseen")
          End If

          Dim strPKColumnName As String = ""
          If Not oPKField Is Nothing Then strPKColumnName = oPKField.Name
          Dim objPrimaryKeyValues As New Hashtable

          'Open XML file
          Dim xdoc As XDocument = XDocument.Load(strFullFileName)
          ' Counted first so that progress within the file can be computed; a file with no
          ' matching elements runs no loop and never divides by this zero.
          Dim iFileRecordCount As Integer = xdoc.Descendants(GetType(T).Name).Count
          iRecordCount = 0

          ' Descendants finds elements named exactly like the class of T at any depth, so rows may
          ' be wrapped in any container elements.
          For Each xRow In xdoc.Descendants(GetType(T).Name)
            ' Checked before each row; the exception is caught below and re-thrown with the file
            ' name, ending the import.
            If oBackGroundWorker.CancellationPending Then Throw New Exception("Operaatio peruutettu")

            Dim objPK As Object = Nothing

            'Get primary key if it exists in the file
            Dim xPKElement As XElement = If(strPKColumnName = "", Nothing, xRow.Element(strPKColumnName))
            ' The key stays text at this point; GetRecordByPK converts it to the key column's
            ' type.
            If Not xPKElement Is Nothing Then objPK = xPKElement.Value


            Dim bInsertedRecord As Boolean = False 'Was the record inserted to this import
            ' The lookup runs only for a key other than empty or "0", and only when
            ' AlwaysInsertAsNew is False or AllowUpdate is True. Example: AlwaysInsertAsNew True
            ' with AllowUpdate False gives no lookup, so a row with key 7 becomes a new object.
            Dim oBaseRow As T = Nothing

            'if primary key is not empty
            If (Not AlwaysInsertAsNew Or AllowUpdate) And Not objPK Is Nothing AndAlso ConvStr(objPK, "") <> "" AndAlso ConvStr(objPK, "") <> "0" Then
              'Try to get existing record by primary key
              oBaseRow = GetRecordByPK(GetDataContext, objPK)
            End If

            ' A row is counted as inserted the moment the object is created, before any of its
            ' values are set.
            If oBaseRow Is Nothing AndAlso AllowInsert Then
              oBaseRow = CType(Activator.CreateInstance(GetType(T)), T)
              InsertRecordCount += 1
              bInsertedRecord = True
            End If

            If Not oBaseRow Is Nothing Then
              Dim bUpdatedExistingRow As Boolean = False

              ' A found row is written only when updates are allowed; a newly created row is
              ' always filled.
              If (AllowUpdate Or bInsertedRecord) Then
                ' GetRowObjectType names the child row type; Nothing means T has no child rows to
                ' import.
                Dim oType As Type = oBaseRow.GetRowObjectType
                Dim strRowObjectName As String = ""
                If Not oType Is Nothing Then strRowObjectName = oType.Name

                'Get all data from table
                bUpdatedExistingRow = SetXMLElementValuesToObject(oBaseRow, strPKColumnName, lstFields, xRow.Elements.ToList, bInsertedRecord)

                ' Every descendant element named like the child type becomes a new child object,
                ' whether or not the parent is new; the key field named by GetRowObjectPKFieldName
                ' is skipped, and changes in child values do not set bUpdatedExistingRow.
                If strRowObjectName <> "" Then
                  'Insert all child rows from XML to row object
                  Dim oXElements As List(Of XElement) = xRow.Descendants(strRowObjectName).ToList()

                  For Each xe As XElement In oXElements
                    ' A fresh instance is created for each child element; the child's properties
                    ' are read again through GetFields for each one.
                    Dim oSubTypeRowInstance = Activator.CreateInstance(oType)
                    Dim lstSubTypeFields = GetFields(oType, Nothing)
                    SetXMLElementValuesToObject(oSubTypeRowInstance, oBaseRow.GetRowObjectPKFieldName, lstSubTypeFields, xe.Elements.ToList, bInsertedRecord)
                    oBaseRow.AddImportedRow(oSubTypeRowInstance)
                  Next

                End If
              End If

              ' A found row whose values all matched is neither returned nor counted, so the
              ' result holds only objects that need saving.
              If bInsertedRecord Or bUpdatedExistingRow Then lstResult.Add(oBaseRow)
              If bUpdatedExistingRow Then UpdateRecordCount += 1

            End If

            iRecordCount += 1
            ' Example: with 2 files, the first one finished and 50 of 100 records read in the
            ' second, the value is ((1 + 50 / 100) / 2) * 100 = 75.
            Dim iProgressPercent As Integer = ConvInt(((iFilesRead + iRecordCount / iFileRecordCount) / iCount) * 100, 0)

            ' Progress is the files read before this one plus this file's share of its records, and
            ' it is reported only when the whole percentage grows, so each value is reported once.
            If iProgressPercent > iProgress Then
              oBackGroundWorker.ReportProgress(iProgressPercent)
              iProgress = iProgressPercent
            End If


          Next
          ' Counts completed files, which make up the whole-file part of the progress formula
          ' above.
          iFilesRead += 1

        Else
          ' Thrown inside the Try, so a missing file ends the run with the file name in the
          ' wrapped message.
          Throw New Exception("Tiedostoa " & strFullFileName & " ei löytynyt")
        End If
      Next
    Catch ex As Exception
      ' Every failure, cancellation included, is re-thrown with the name of the file being read;
      ' only the message of the original exception is carried into the new one.
      Throw New Exception("Virhe tietojen lukemisessa tiedostosta " & strFileNameWithoutPath & ": " & ex.Message)
    End Try

    Return lstResult
  End Function

  'Sets element values to output object
  Private Function SetXMLElementValuesToObject(ByVal oObjectBeingImported As Object, ByVal strPKFieldName As String, ByVal lstImportablePropertyInfos As List(Of PropertyInfo), ByVal lstElements As List(Of XElement), ByVal bInsertedRecord As Boolean) As Boolean
    ' Returns True only for a row that was found rather than created and had at least one value
    ' change; for new rows the caller relies on bInsertedRecord instead.
    Dim bUpdatedExistingRow As Boolean = False
    For Each oPropertyInfo In lstImportablePropertyInfos
      ' The key field is never overwritten, so a found row keeps the key it was looked up by.
      If Not oPropertyInfo.Name = strPKFieldName Then
        ' XName comparison with a string is case-sensitive and has no namespace, and only direct
        ' child elements of the row are passed in, so a nested element with the same name is not
        ' matched.
        Dim oElement As XElement = (From e In lstElements Where e.Name = oPropertyInfo.Name).FirstOrDefault
        If Not oElement Is Nothing Then
          Dim strElementValue = oElement.Value

          'Set value to property
          Dim bValuesWereDifferent As Boolean = SetValueToFieldInfo(oPropertyInfo, oObjectBeingImported, strElementValue)
          ' The flag only moves from False to True, so one changed property is enough to mark the
          ' row as updated.
          If bValuesWereDifferent And Not bUpdatedExistingRow And Not bInsertedRecord Then bUpdatedExistingRow = True

        End If
      End If
    Next
    Return bUpdatedExistingRow
  End Function


  Public Function GetInsertCount() As Integer Implements iGeneralImporterXML.GetInsertCount
    Return InsertRecordCount
  End Function

  Public Function GetUpdateCount() As Integer Implements iGeneralImporterXML.GetUpdateCount
    Return UpdateRecordCount
  End Function

  'Apply default values received from ImportFormatDefaultValue if the fields are empty
  Private Sub ApplyDefaultValues(ByVal lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue), ByVal lstAllDataMembers As List(Of System.Data.Linq.Mapping.MetaDataMember), ByRef oObject As T)
    If Not lstImportFormatDefaultValues Is Nothing AndAlso lstImportFormatDefaultValues.Count > 0 Then
      For Each oDefVal In lstImportFormatDefaultValues
        'Get field for which the value will be set
        Dim oField As System.Data.Linq.Mapping.MetaDataMember = (From m In lstAllDataMembers Where ConvStr(m.Name, "").ToLower = ConvStr(oDefVal.ImportFormatDefaultValueFieldName, "").ToLower).FirstOrDefault

        'Set value to field if found
        If Not oField Is Nothing Then
          SetValueToDataMember(oField, oObject, oDefVal.ImportFormatDefaultValueValue)
        End If
      Next
    End If
  End Sub

  'Apply default values received from ImportFormatDefaultValue if the fields are empty
  Private Sub ApplyDefaultValues(ByVal lstImportFormatDefaultValues As List(Of ImportFormatDefaultValue), ByVal lstAllDataMembers As List(Of System.Reflection.PropertyInfo), ByRef oObject As Object)
    If Not lstImportFormatDefaultValues Is Nothing AndAlso lstImportFormatDefaultValues.Count > 0 Then
      For Each oDefVal In lstImportFormatDefaultValues
        'Get field for which the value will be set
        Dim oField As System.Reflection.PropertyInfo = (From m In lstAllDataMembers Where ConvStr(m.Name, "").ToLower = ConvStr(oDefVal.ImportFormatDefaultValueFieldName, "").ToLower).FirstOrDefault

        'Set value to field if found
        If Not oField Is Nothing Then
          SetValueToFieldInfo(oField, oObject, oDefVal.ImportFormatDefaultValueValue)
        End If
      Next
    End If
  End Sub

  'Return record by primary key value
  Public Shared Function GetRecordByPK(ByVal oDataContext As DatabaseDataContext, ByVal oPKValue As Object) As T
    ' Shared, so the lookup can be used without an importer instance; it uses only the context
    ' passed in.
    Dim lst As Table(Of T) = oDataContext.GetTable(Of T)()
    Dim tbl As MetaTable = oDataContext.Mapping.GetTable(GetType(T))
    ' SingleOrDefault throws when the mapping has more than one key column, so only single-column
    ' keys are supported.
    Dim oPKField As MetaDataMember = tbl.RowType.DataMembers.SingleOrDefault(Function(d) d.IsPrimaryKey)
    If oPKField Is Nothing Then
      Throw New Exception(String.Format("Table {0} does not contain a Primary Key field", tbl.TableName))
    End If

    ' Example: a key text "42" on an Integer key becomes the constant 42; text that cannot be
    ' converted makes Convert.ChangeType throw, which ReadData wraps with the file name.
    Dim arg As ParameterExpression = Expression.Parameter(GetType(T), "e")
    ' Builds e => e.<key> = value as an expression tree so LINQ to SQL can translate it to a
    ' query. SingleOrDefault returns Nothing when no row matches.
    ' The value read from the XML is text; it is compared as the key's own type.
    Dim pred As Expression(Of Func(Of T, Boolean)) = Expression.Lambda(Of Func(Of T, Boolean))(Expression.Equal(Expression.[Property](arg, oPKField.Name), Expression.Constant(Convert.ChangeType(oPKValue, oPKField.Type))), New ParameterExpression() {arg})
    ' SingleOrDefault also throws if more than one row matches the key.
    Dim oBaseRow As T = lst.SingleOrDefault(pred)
    Return oBaseRow
  End Function

  Public Shared Function GetByPKValues(ByVal context As DatabaseDataContext, ByVal lstPKValues As List(Of Object)) As IQueryable(Of T)
    Return Nothing
  End Function

  'Get datamembers(columns) of List type
  Public Function GetDataMembers(ByVal lstImportFormatFields As List(Of ImportFormatField), ByVal oDataContext As DatabaseDataContext) As List(Of System.Data.Linq.Mapping.MetaDataMember)

    ' Starts empty so that a non-Nothing but empty field list allows no columns at all, while a
    ' Nothing list allows every column.
    Dim strAllowedValues As List(Of String) = New List(Of String)
    If Not lstImportFormatFields Is Nothing Then strAllowedValues = (From i In lstImportFormatFields Select i.ImportFormatFieldName).ToList

    'Get table columns for Type
    Dim tbl As MetaTable = oDataContext.Mapping.GetTable(GetType(T))
    If Not tbl Is Nothing Then
      ' Associations are excluded, so only mapped columns are returned, filtered by exact,
      ' case-sensitive name when a field list is given.
      Dim lstColumns = From mem In tbl.RowType.DataMembers Where Not mem.IsAssociation And (lstImportFormatFields Is Nothing OrElse (Not strAllowedValues Is Nothing AndAlso strAllowedValues.Contains(mem.Name)))
      Return lstColumns.ToList()
    Else
      ' Raised when the mapping yields no table for T.
      Throw New Exception("Database definition not found for type: " & GetType(T).ToString)
    End If
  End Function

  'Get datamembers(columns) of List type
  Public Function GetFields(ByVal oType As Type, ByVal lstImportFormatFields As List(Of ImportFormatField)) As List(Of PropertyInfo)
    ' Same filtering rule as GetDataMembers, applied to reflected properties instead of mapped
    ' columns.
    Dim strAllowedValues As List(Of String) = New List(Of String)
    If Not lstImportFormatFields Is Nothing Then strAllowedValues = (From i In lstImportFormatFields Select i.ImportFormatFieldName).ToList

    'Get table columns for Type
    'get public and non public fields
    Dim arrPropertyInfo As PropertyInfo() = oType.GetProperties(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance)
    Dim lstColumns = From f In arrPropertyInfo Where lstImportFormatFields Is Nothing OrElse (Not strAllowedValues Is Nothing AndAlso strAllowedValues.Contains(f.Name))
    Return lstColumns.ToList()
  End Function

  Public Sub SetAllowInserts(bAllowInserts As Boolean) Implements iGeneralImporterXML.SetAllowInserts
    AllowInsert = bAllowInserts
  End Sub

  Public Sub SetAllowUpdates(bAllowUpdates As Boolean) Implements iGeneralImporterXML.SetAllowUpdates
    AllowUpdate = bAllowUpdates
  End Sub


  'Set value to data member and return true if the values were different
  Public Shared Function SetValueToDataMember(ByRef oDataMember As System.Data.Linq.Mapping.MetaDataMember, ByRef oTargetObject As T, oValue As Object) As Boolean
    ' Converts the given value to the member's property type and assigns it only when the
    ' converted value differs from the stored one; primary-key members are never changed.
    Dim bValuesWereDifferent As Boolean = False

    ' Reads the current value through the storage accessor, taken from the member that holds the
    ' data behind the mapped column.
    Dim oExistingValue As Object = oDataMember.StorageAccessor.GetBoxedValue(oTargetObject)
    Dim oNewValue As Object = oValue

    If Not oDataMember.IsPrimaryKey Then

      ' A Nothing value paired with a non-Nothing stored value passes on to the conversion;
      ' Nothing paired with Nothing, or an equal value, returns False at once.
      If oNewValue Is Nothing AndAlso Not oExistingValue Is Nothing Then
      ElseIf oNewValue Is Nothing OrElse oNewValue.Equals(oExistingValue) Then
        'When object Equals then do nothing. Values are IDENTICAL
        Return bValuesWereDifferent
      End If

      'Values were different
      Dim oPropertyInfo As PropertyInfo = oTargetObject.GetType().GetProperty(oDataMember.Name)
      ' Read-only properties are left untouched and the result stays False.
      If oPropertyInfo.CanWrite Then
        Dim oNullableNewValue As Object = Nothing

        'Check that value does not go over the column length
        Select Case True
          ' Strings are cut to the maximum length taken from the column attribute, when one is
          ' given, so stored text does not exceed the column size.
          Case oPropertyInfo.PropertyType.Equals(GetType(String))
            Dim oAttr As ColumnAttribute = oDataMember.DeclaringType.Type.GetColumnAttributes(oPropertyInfo.Name)
            Dim iMaxLength As Integer? = oAttr.GetMaxLength
            If iMaxLength.HasValue Then
              oNullableNewValue = ConvStr(oNewValue, "").Truncate(iMaxLength.Value)
            Else
              oNullableNewValue = ConvStr(oNewValue, "")
            End If
          Case oPropertyInfo.PropertyType.Equals(GetType(Integer))
            oNullableNewValue = ConvInt(oNewValue, 0)
          Case oPropertyInfo.PropertyType.Equals(GetType(Integer?))
            oNullableNewValue = ConvNullableInt(oNewValue)
          Case oPropertyInfo.PropertyType.Equals(GetType(Decimal)) Or oPropertyInfo.PropertyType.Equals(GetType(Double))
            oNullableNewValue = ConvDec(oNewValue, 0D)
          Case oPropertyInfo.PropertyType.Equals(GetType(Decimal?)) Or oPropertyInfo.PropertyType.Equals(GetType(Double?))
            oNullableNewValue = ConvNullableDec(oNewValue)
          Case oPropertyInfo.PropertyType.Equals(GetType(DateTime)) Or oPropertyInfo.PropertyType.Equals(GetType(Decimal)) Or oPropertyInfo.PropertyType.Equals(GetType(DateTime?)) Or oPropertyInfo.PropertyType.Equals(GetType(DateTime?))
            oNullableNewValue = ConvDate(oNewValue)
          Case Else
            oNullableNewValue = Nothing
        End Select
        ' A conversion yielding Nothing never assigns, so this path cannot clear a value to
        ' Nothing.
        If oNullableNewValue IsNot Nothing AndAlso Not oNullableNewValue.Equals(oExistingValue) Then
          oPropertyInfo.SetValue(oTargetObject, oNullableNewValue, Nothing)
          bValuesWereDifferent = True
        End If
      End If
    End If

    Return bValuesWereDifferent
  End Function

  'Set value to field info and return true if the values were different
  Public Shared Function SetValueToFieldInfo(ByRef oFieldInfo As System.Reflection.PropertyInfo, ByRef oTargetObject As Object, oValue As Object) As Boolean
    ' Used by ReadData for each matched element; returns True only when a value was actually
    ' written.
    Dim bValuesWereDifferent As Boolean = False

    ' XML values arrive as strings, so the Equals check below succeeds early only for string
    ' properties; other types are compared after conversion.
    Dim oExistingValue As Object = oFieldInfo.GetValue(oTargetObject, Nothing)
    Dim oNewValue As Object = oValue

    ' A Nothing value with a non-Nothing existing value goes on to the conversion step; Nothing
    ' with Nothing, or an equal value, returns False.
    If oNewValue Is Nothing AndAlso Not oExistingValue Is Nothing Then
    ElseIf oNewValue Is Nothing OrElse oNewValue.Equals(oExistingValue) Then
      Return bValuesWereDifferent
    End If

    ' The property is looked up again on the runtime type of the target by name, with the same
    ' binding flags as GetFields.
    Dim oPropertyInfo As PropertyInfo = oTargetObject.GetType().GetProperty(oFieldInfo.Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance)
    If oPropertyInfo.CanWrite Then

      Dim oNullableNewValue As Object = Nothing

      'Check that value does not go over the column length
      Select Case True
        ' Text is converted first, and cut to the column's maximum length only when the property
        ' has a column attribute with a length.
        Case oPropertyInfo.PropertyType.Equals(GetType(String))
          oNullableNewValue = ConvStr(oNewValue, "")

          Dim oAttr As ColumnAttribute = oFieldInfo.DeclaringType.GetColumnAttributes(oPropertyInfo.Name)
          If Not oAttr Is Nothing Then
            'Get max length of field
            Dim iMaxLength As Integer? = oAttr.GetMaxLength
            If iMaxLength.HasValue Then
              oNullableNewValue = ConvStr(oNewValue, "").Truncate(iMaxLength.Value)
            Else
              oNullableNewValue = ConvStr(oNewValue, "")
            End If
          End If

        ' Non-nullable numbers fall back to 0 and Boolean to False, while nullable types use the
        ' nullable converters; property types not listed give Nothing and are skipped.
        Case oPropertyInfo.PropertyType.Equals(GetType(Integer))
          oNullableNewValue = ConvInt(oNewValue, 0)
        Case oPropertyInfo.PropertyType.Equals(GetType(Integer?))
          oNullableNewValue = ConvNullableInt(oNewValue)
        Case oPropertyInfo.PropertyType.Equals(GetType(Decimal)) Or oPropertyInfo.PropertyType.Equals(GetType(Double))
          oNullableNewValue = ConvDec(oNewValue, 0D)
        Case oPropertyInfo.PropertyType.Equals(GetType(Decimal?)) Or oPropertyInfo.PropertyType.Equals(GetType(Double?))
          oNullableNewValue = ConvNullableDec(oNewValue)
        Case oPropertyInfo.PropertyType.Equals(GetType(DateTime)) Or oPropertyInfo.PropertyType.Equals(GetType(DateTime)) Or oPropertyInfo.PropertyType.Equals(GetType(DateTime?)) Or oPropertyInfo.PropertyType.Equals(GetType(DateTime?))
          oNullableNewValue = ConvDate(oNewValue)
        Case oPropertyInfo.PropertyType.Equals(GetType(Boolean))
          oNullableNewValue = ConvBool(oNewValue, False)
        Case oPropertyInfo.PropertyType.Equals(GetType(Boolean?))
          oNullableNewValue = ConvNullableBool(oNewValue)
        Case Else
          oNullableNewValue = Nothing
      End Select
      ' Example: an Integer property holding 5 and element text "5": the early check fails because
      ' "5" is not 5, ConvInt gives 5, which equals 5, so nothing is set and False is returned.
      If oNullableNewValue IsNot Nothing AndAlso Not oNullableNewValue.Equals(oExistingValue) Then
        oPropertyInfo.SetValue(oTargetObject, oNullableNewValue, Nothing)
        bValuesWereDifferent = True
      End If

    End If

    Return bValuesWereDifferent

  End Function

  ''' <summary>
  ''' Carries the file list through RunWorkerAsync into the DoWork handler, which reads it from
  ''' e.Argument.
  ''' </summary>
  Public Class ImportArguments
    Public lstFiles As List(Of String)
  End Class

End Class
