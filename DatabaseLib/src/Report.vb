' Maps one row of the dbo.Reports table to an object that LINQ to SQL can track, query and save,
' together with the ReportCondition rows that share its ReportID. Every column setter compares the
' new value with the stored one and raises PropertyChanging before and PropertyChanged after the
' write, so the DataContext only sees real edits. The shared helpers read reports through a
' DatabaseDataContext and match them against .rpt files in a folder kept per database.
' GetUserInstalledReportFilesByDestination chains them: it filters reports by destination, lists
' the folder's files, then keeps reports whose ReportName equals a file name, ignoring case.
Imports ConversionLib, CommonLib, System.Data.Linq
Imports System.Data
Imports System.Data.Linq.SqlClient
Imports System.IO
Imports System.ComponentModel
Imports BaseLinqLib

''' <summary>
''' Every column below uses UpdateCheck.Never, so no column takes part in optimistic concurrency
''' checks. An update is matched on the primary key alone.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Reports")>
Public Class Report
    Inherits cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' A single shared instance with an empty property name is reused for every PropertyChanging
    ''' event. The event only says that something on this entity is about to change, so nothing is
    ''' allocated per setter call.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ReportID As Integer

    Private _ReportName As String

    Private _ReportDescriptionShort As String

    ''' <summary>
    ''' The Link wrapper lets LINQ to SQL defer loading the VarBinary(MAX) column until ReportBinary
    ''' is first read. The getter and setter therefore go through .Value and never touch the field
    ''' directly.
    ''' </summary>
    Private _ReportBinary As Link(Of Binary)

    Private _ReportInfo As String

    Private _ReportAuthor As String

    Private _ReportKeyWords As String

    Private _ReportComments As String

    Private _ReportTitle As String

    Private _ReportSubject As String

    Private _ReportTemplate As String

    Private _ReportRevisionNumber As System.Nullable(Of Integer)

    Private _ReportRecordSelection As String

    Private _ReportGroupSelection As String

    Private _ReportDestinations As String

    Private _CreatedDateTime As Date

    Private _CreatedUser As String

    Private _EditDateTime As System.Nullable(Of Date)

    Private _EditUser As String

    ''' <summary>
    ''' This set holds the child condition rows. It is created once in the constructor and is never
    ''' replaced afterwards, because the ReportConditions setter copies into it.
    ''' </summary>
    Private _ReportConditions As EntitySet(Of ReportCondition)

    Public Sub New()
        MyBase.New()
        ' The attach and detach callbacks run whenever an entity is added to or removed from the
        ' set. This keeps each child's Report reference in step with membership in the set.
        Me._ReportConditions = New EntitySet(Of ReportCondition)(AddressOf Me.attach_ReportConditions, AddressOf Me.detach_ReportConditions)
    End Sub

    ''' <summary>
    ''' ReportID is an identity column. IsDbGenerated keeps it out of INSERT statements, and
    ''' AutoSync.OnInsert copies the generated value back into the entity after SubmitChanges
    ''' inserts the row.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportID() As Integer
        Get
            Return Me._ReportID
        End Get
        Set(value As Integer)
            ' Assigning the current value raises no events, so the entity is not marked as changed
            ' and no UPDATE is issued for it.
            If ((Me._ReportID = value) = False) Then
                ' PropertyChanging must fire before the field is written so the change tracker can
                ' capture the original state. Raising it after the write would leave the tracker
                ' nothing to compare against.
                Me.SendPropertyChanging()
                Me._ReportID = value
                Me.SendPropertyChanged("ReportID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportName", DbType:="NVarChar(100) NOT NULL", CanBeNull:=False, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportName() As String
        Get
            Return Me._ReportName
        End Get
        Set(value As String)
            ' The shared String.Equals accepts Nothing on either side. Nothing and "" are
            ' different values here, so setting "" on a field that holds Nothing counts as a
            ' change. All string columns follow this pattern.
            If (String.Equals(Me._ReportName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportName = value
                Me.SendPropertyChanged("ReportName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportDescriptionShort", DbType:="NVarChar(100) NOT NULL", CanBeNull:=False, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportDescriptionShort() As String
        Get
            Return Me._ReportDescriptionShort
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportDescriptionShort, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportDescriptionShort = value
                Me.SendPropertyChanged("ReportDescriptionShort")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanBeNull is True, so the stored report binary may be absent and ReportBinary can return
    ''' Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportBinary", DbType:="VarBinary(MAX)", CanBeNull:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportBinary() As Binary
        Get
            Return Me._ReportBinary.Value
        End Get
        Set(value As Binary)
            ' Object.Equals handles Nothing on either side before it defers to Binary's own
            ' Equals, so clearing an already empty value raises no events.
            If (Object.Equals(Me._ReportBinary.Value, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportBinary.Value = value
                Me.SendPropertyChanged("ReportBinary")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportInfo", DbType:="NVarChar(2000)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportInfo() As String
        Get
            Return Me._ReportInfo
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportInfo, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportInfo = value
                Me.SendPropertyChanged("ReportInfo")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportAuthor", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportAuthor() As String
        Get
            Return Me._ReportAuthor
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportAuthor, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportAuthor = value
                Me.SendPropertyChanged("ReportAuthor")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportKeyWords", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportKeyWords() As String
        Get
            Return Me._ReportKeyWords
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportKeyWords, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportKeyWords = value
                Me.SendPropertyChanged("ReportKeyWords")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportComments", DbType:="NVarChar(500)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportComments() As String
        Get
            Return Me._ReportComments
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportComments, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportComments = value
                Me.SendPropertyChanged("ReportComments")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportTitle", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportTitle() As String
        Get
            Return Me._ReportTitle
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportTitle, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportTitle = value
                Me.SendPropertyChanged("ReportTitle")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportSubject", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportSubject() As String
        Get
            Return Me._ReportSubject
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportSubject, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportSubject = value
                Me.SendPropertyChanged("ReportSubject")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportTemplate", DbType:="NVarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportTemplate() As String
        Get
            Return Me._ReportTemplate
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportTemplate, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportTemplate = value
                Me.SendPropertyChanged("ReportTemplate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportRevisionNumber", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportRevisionNumber() As System.Nullable(Of Integer)
        Get
            Return Me._ReportRevisionNumber
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Nullable Equals treats two empty values as equal and an empty value as different
            ' from 0. Changing Nothing to 0 therefore raises both events.
            If (Me._ReportRevisionNumber.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportRevisionNumber = value
                Me.SendPropertyChanged("ReportRevisionNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportRecordSelection", DbType:="VarChar(2000)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportRecordSelection() As String
        Get
            Return Me._ReportRecordSelection
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportRecordSelection, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportRecordSelection = value
                Me.SendPropertyChanged("ReportRecordSelection")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportGroupSelection", DbType:="VarChar(2000)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportGroupSelection() As String
        Get
            Return Me._ReportGroupSelection
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportGroupSelection, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportGroupSelection = value
                Me.SendPropertyChanged("ReportGroupSelection")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReportDestinations", DbType:="VarChar(100)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property ReportDestinations() As String
        Get
            Return Me._ReportDestinations
        End Get
        Set(value As String)
            If (String.Equals(Me._ReportDestinations, value) = False) Then
                Me.SendPropertyChanging()
                Me._ReportDestinations = value
                Me.SendPropertyChanged("ReportDestinations")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated leaves this column out of the INSERT, so the database supplies its value.
    ''' Anything assigned here before the first save is not written. CreatedUser below behaves the
    ''' same way.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set(value As Date)
            If ((Me._CreatedDateTime = value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedUser", DbType:="NVarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return Me._CreatedUser
        End Get
        Set(value As String)
            If (String.Equals(Me._CreatedUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._CreatedUser = value
                Me.SendPropertyChanged("CreatedUser")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property EditDateTime() As System.Nullable(Of Date)
        Get
            Return Me._EditDateTime
        End Get
        Set(value As System.Nullable(Of Date))
            ' Same Nullable comparison as ReportRevisionNumber: going from Nothing to a date, or
            ' between two different dates, counts as a change.
            If (Me._EditDateTime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._EditDateTime = value
                Me.SendPropertyChanged("EditDateTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EditUser", DbType:="NVarChar(50)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property EditUser() As String
        Get
            Return Me._EditUser
        End Get
        Set(value As String)
            If (String.Equals(Me._EditUser, value) = False) Then
                Me.SendPropertyChanging()
                Me._EditUser = value
                Me.SendPropertyChanged("EditUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This association joins ReportCondition rows on ReportID, giving a one-to-many relation from
    ''' this report to its conditions.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Report_ReportCondition", Storage:="_ReportConditions", ThisKey:="ReportID", OtherKey:="ReportID")>
    Public Property ReportConditions() As EntitySet(Of ReportCondition)
        Get
            Return Me._ReportConditions
        End Get
        Set(value As EntitySet(Of ReportCondition))
            ' Assign copies the incoming items into the existing set rather than replacing the
            ' field. The attach and detach callbacks therefore still fire for each item that
            ' enters or leaves.
            Me._ReportConditions.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' The reused args carry an empty property name, so a PropertyChanging listener cannot tell
        ' which property is changing.
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub attach_ReportConditions(ByVal entity As ReportCondition)
        ' Raising PropertyChanging on the parent first tells the tracker that this report's
        ' relationship data is about to change, before the child is modified.
        Me.SendPropertyChanging()
        entity.Report = Me
    End Sub

    Private Sub detach_ReportConditions(ByVal entity As ReportCondition)
        Me.SendPropertyChanging()
        ' Setting Report to Nothing detaches the child from this report when it is removed from
        ' the set.
        entity.Report = Nothing
    End Sub

#Region "Import/Export properties"
    ''' <summary>
    ''' Builds display text for import and export. For example, description "Monthly sales" with
    ''' name "sales.rpt" gives "Monthly sales (sales.rpt)". An empty description returns it
    ''' unchanged without the name, even when ReportName is set.
    ''' </summary>
    Public ReadOnly Property ReportShortDescriptionAndFilename() As String
        Get
            Dim strStr As String = ReportDescriptionShort
            ' In Visual Basic, Nothing compares equal to "", so a description of Nothing also
            ' skips the suffix and the property returns Nothing.
            If ReportDescriptionShort <> "" Then
                strStr &= " (" + ReportName + ")"
            End If
            Return strStr
        End Get
    End Property
#End Region

#Region "Shared (static) methods"
    Public Shared Function GetAllRecords(ByRef oDataContext As DataContext) As IQueryable(Of Report)

        ' The implicit narrowing from DataContext relies on late conversion. Passing a context
        ' that is not a DatabaseDataContext fails with a cast error at this line.
        Dim oDatabaseDataContext As DatabaseDataContext = oDataContext
        ' The query is deferred. Nothing reaches the database until the caller enumerates the
        ' result, and then rows come back sorted by ReportName.
        Dim lRecords = oDatabaseDataContext.Reports.Select(Function(r) r).OrderBy(Function(r) r.ReportName)
        Return lRecords

    End Function

    Public Shared Function GetReportByFileName(strFileName As String, ByRef oDataContext As DataContext) As Report

        Dim oDatabaseDataContext As DatabaseDataContext = oDataContext
        Dim oRecords As IQueryable(Of Report) = oDatabaseDataContext.Reports.Select(Function(r) r)
        ' Lower-casing both sides makes the match case-insensitive, so "Invoice.RPT" finds a
        ' stored "invoice.rpt". The result is Nothing when no row matches. If several rows match,
        ' only the first one returned is used.
        Dim oRecord As Report = oRecords.Where(Function(r) r.ReportName.ToLower = strFileName.ToLower).FirstOrDefault

        Return oRecord

    End Function

    Private Shared Function GetReportsByDestination(iReportDestination As Integer, ByRef oDataContext As DataContext) As List(Of Report)

        Dim oDatabaseDataContext As DatabaseDataContext = oDataContext
        ' All reports are loaded into memory because the destination filter has to split the
        ' ReportDestinations text, which is done in code rather than in the SQL query.
        Dim lFullList As List(Of Report) = oDatabaseDataContext.Reports.Select(Function(r) r).ToList
        Dim lFilteredList As New List(Of Report)
        For Each report As Report In lFullList
            ' ReportDestinations holds either a single number such as "3" or a comma-separated
            ' list such as "1,3,5".
            Dim strStringOrArray As String = ConvStr(report.ReportDestinations, "")
            Dim strArray() As String = strStringOrArray.Split(",")
            ' For "1,3,5" and destination 3, Split gives three items and "3" is among them, so the
            ' report is kept. The comparison is on exact strings, so an item with spaces such as "
            ' 3" would not match.
            If strArray.Count > 1 Then
                If strArray.Contains(ConvStr(iReportDestination, "")) Then
                    lFilteredList.Add(report)
                End If
            Else
                ' With no comma, the whole value is converted to an integer and compared. For
                ' example, "3" keeps the report for destination 3 and drops it for destination 4.
                If ConvInt(report.ReportDestinations, 0) = iReportDestination Then
                    lFilteredList.Add(report)
                End If
            End If
        Next
        Return lFilteredList

    End Function

    Public Shared Function CreateNew() As Report

        Dim oNewRecord As New Report
        ' Only EditDateTime is set here. CreatedDateTime and CreatedUser are filled by the
        ' database when the row is inserted, and ReportID stays 0 until then.
        oNewRecord.EditDateTime = Now
        Return oNewRecord

    End Function

    Public Shared Function ListUserReportFiles(oDataContext As DataContext) As FileInfo()

        ' get all rpt files from destination folder
        Dim strFolderPath = GetCompanySpecificUserReportsFolderPath(oDataContext)
        ' The path helper creates the folder if it does not exist, so GetFiles does not fail on a
        ' missing directory. Only the top level is searched. With a three-letter extension
        ' pattern, Windows also matches longer extensions that start with "rpt".
        Dim oFolder As New DirectoryInfo(strFolderPath)
        Return oFolder.GetFiles("*.rpt")

    End Function

    ''' <summary>
    ''' Builds the folder path and creates the folder if it is missing, so calling this has a side
    ''' effect on disk. The path always ends with a backslash, and "Reports\" is appended directly,
    ''' so GetSolvezaFolder must already end with a separator. For example, a base of "C:\Data\"
    ''' and database "Sales" give "C:\Data\Reports\Sales\".
    ''' </summary>
    Public Shared Function GetCompanySpecificUserReportsFolderPath(oDataContext As DataContext) As String

        Dim strCompanySpecificFolderPath As String

        ' company specific db name
        Dim strDatabaseName As String = oDataContext.Connection.Database

        ' rpt file destination folder
        strCompanySpecificFolderPath = CommonLib.Common.GetSolvezaFolder() & "Reports\" & strDatabaseName & "\"

        ' if folder not exists then create new

        If Not My.Computer.FileSystem.DirectoryExists(strCompanySpecificFolderPath) Then
            ' CreateDirectory also creates any missing parent folders, such as the Reports level,
            ' in a single call.
            My.Computer.FileSystem.CreateDirectory(strCompanySpecificFolderPath)
        End If

        Return strCompanySpecificFolderPath

    End Function

    ''' <summary>
    ''' Returns the reports that the database allows for this destination and whose file is also
    ''' present in the per-database folder. A report listed in the database with no matching file is
    ''' left out.
    ''' </summary>
    Public Shared Function GetUserInstalledReportFilesByDestination(iReportDestination As Integer, ByRef oDataContext As DataContext) As List(Of Report)

        ' Get reports from database that can be installed in this destination
        Dim lInstallableReports As List(Of Report) = GetReportsByDestination(iReportDestination, oDataContext)

        ' Get reports that are actually installed
        Dim lFolderFiles() As FileInfo = ListUserReportFiles(oDataContext)
        ' FileInfo.Name includes the extension, so ReportName must also carry it to match. For
        ' example, ReportName "Invoice.rpt" matches the file "invoice.rpt", but "Invoice" does
        ' not.
        Dim lInstalledReports As List(Of String) = lFolderFiles.Select(Function(f) f.Name.ToLower).ToList
        ' ReportName is mapped as NOT NULL, so rows loaded from the table always have a name to
        ' lower-case. The lookup scans the file-name list once per report.
        Dim lReports As List(Of Report) = lInstallableReports.Where(Function(r) lInstalledReports.Contains(r.ReportName.ToLower)).ToList
        Return lReports

    End Function

#End Region

End Class
