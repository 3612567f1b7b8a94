' Creates LINQ to SQL contexts for the database, taking the connection string from an argument,
' else a shared default, else the generated constructor. OnCreated keeps the creation-time string
' so RecreateDatacontext can open a fresh context on the same database, optionally after saving
' pending changes. The running product code lasts until the next successful submit. AutoTruncate,
' called before submitting, cuts pending strings to their mapped varchar length.
Imports BaseLinqLib
Imports System.Data.Linq
Imports System.Reflection
Imports System.Linq
Imports System.Data.Linq.Mapping
Imports System.IO
Imports CommonLib
Imports ConversionLib

Partial Public Class DatabaseDataContext

    Public Shared Property _DefaultConnectionString As String

    Public Property CompanyID As Integer?


    Public Shared Function GetDatacontext(Optional strConnectionString As String = "") As DatabaseDataContext
        Dim oDataContext As DatabaseDataContext

        ' Nothing compares equal to "" in Visual Basic, so a missing or empty argument falls
        ' through to the shared default, and then to the parameterless constructor.
        If strConnectionString <> "" Then
            oDataContext = New DatabaseDataContext(strConnectionString)
        ElseIf _DefaultConnectionString <> "" Then
            oDataContext = New DatabaseDataContext(_DefaultConnectionString)
        Else
            oDataContext = New DatabaseDataContext
        End If

        oDataContext.DeferredLoadingEnabled = True
        Return oDataContext
    End Function

    Public Function RecreateDatacontext(Optional bSubmitChanges As Boolean = False) As DatabaseDataContext
        If bSubmitChanges Then SubmitChanges()
        ' This uses this instance's connection string, and DeferredLoadingEnabled is not set
        ' here.
        Dim oDataContext As DatabaseDataContext = New DatabaseDataContext(m_strConnectionString)
        Return oDataContext
    End Function

    ' The connection string this context was made with. Once the connection has opened,
    ' Connection.ConnectionString no longer holds the password, so it is kept from creation.
    Private m_strConnectionString As String

    ''' <summary>
    ''' Runs from the generated constructors, so the string is captured before the connection is
    ''' ever opened.
    ''' </summary>
    Private Sub OnCreated()
        m_strConnectionString = Me.Connection.ConnectionString
    End Sub

    Public Sub ClearContextCache()
        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        ' Searches the base type, non-public members included, for a method named ClearCache and
        ' calls it with no arguments.
        Dim mi = Me.GetType().BaseType.GetMethod("ClearCache", flags)
        mi.Invoke(Me, Nothing)
    End Sub

    Public Shared Sub LogSQL(ByRef oDataContext As System.Data.Linq.DataContext)
        Dim strFileName As String = "c:\temp\databaselog-" & Now.ToString("HH-mm-ss") & ".txt"
        Dim sw As StreamWriter
        sw = New StreamWriter(strFileName)
        ' Each logged SQL command reaches the file as it is written, without waiting for the
        ' writer to close.
        sw.AutoFlush = True
        oDataContext.Log = sw
    End Sub


    Private m_strRunningProductCode As String = ""

    Public Property RunningProductCode As String
        Get
            Return m_strRunningProductCode
        End Get
        Set(value As String)
            m_strRunningProductCode = value
        End Set
    End Property

    Public Overrides Sub SubmitChanges(failureMode As ConflictMode)
        MyBase.SubmitChanges(failureMode)
        ' Reached only when the base submit succeeds; a failed submit throws first and leaves the
        ' code set.
        m_strRunningProductCode = "" ' Reset running code
    End Sub

    Public Sub AutoTruncate()
        Dim cs As ChangeSet = GetChangeSet()

        ' Deletes are skipped, and only pending changes are touched, so this must run before
        ' SubmitChanges to affect what is sent.
        For Each testObject In cs.Updates
            TruncateLongStrings(testObject)
        Next
        For Each testObject In cs.Inserts
            TruncateLongStrings(testObject)
        Next
    End Sub

    Public Shared Sub TruncateLongStrings(testObject As Object)
        For Each oPropertyInfo As PropertyInfo In testObject.GetType().GetProperties()
            For Each attribute In oPropertyInfo.GetCustomAttributes(GetType(ColumnAttribute), True)
                Dim oColumnAttribute As ColumnAttribute = CType(attribute, ColumnAttribute)
                If oColumnAttribute.DbType.ToLower.Contains("varchar") Then

                    Dim strDBType As String = oColumnAttribute.DbType.ToLower
                    ' For example, DbType "NVarChar(50) NOT NULL" lowers to "nvarchar(50) not
                    ' null"; "varchar(" starts at 1, so the length starts at 9 and runs to the ")"
                    ' at 11, giving "50".
                    Dim iLengthStart As Integer = strDBType.IndexOf("varchar(") + 8
                    Dim iLengthEnd As Integer = strDBType.IndexOf(")", iLengthStart)
                    Dim strLength As String = strDBType.Substring(iLengthStart, iLengthEnd - iLengthStart)
                    Dim iLength As Integer = 0
                    ' A length such as "max" fails to parse, so such columns are never truncated.
                    Dim bLengthKnown As Boolean = Int32.TryParse(strLength, iLength)
                    Dim strValue As String = DirectCast(oPropertyInfo.GetValue(testObject, Nothing), String)
                    If bLengthKnown AndAlso Not String.IsNullOrEmpty(strValue) AndAlso strValue.Length > iLength Then
                        ' In the example above, a 60-character value becomes its first 50
                        ' characters.
                        oPropertyInfo.SetValue(testObject, strValue.Substring(0, iLength), Nothing)
                    End If
                End If
            Next
        Next
    End Sub
End Class
