' Connects the application to its SQL Server database, creating the database and bringing its
' schema up to date when needed, and adds helpers for connection strings, commands, Windows
' services and backups. LoginToDatabase drives the main path. It builds connection strings with
' CreateDatabaseConnectionString, looks the database up in sys.databases, and offers
' CreateDatabase when the database is absent. It then compares the stored schema version with
' REQUIRED_DATABASEVERSION and runs the script, split by GetCommandsFromScript, through
' ExecuteScriptToDatabase. Last, it stores the database connection string in
' DatabaseDataContext._DefaultConnectionString, which GetServerBackupDirectory and RestoreBackup
' read.
Imports BaseLinqLib
Imports CommonLib
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO
Imports LemonLib
Imports System.Text
Imports FinvoiceLib
Imports System.Security.AccessControl
Imports System.ServiceProcess

Public Class DatabaseController
    ''' <summary>
    ''' Path of the schema script under the application directory; the concatenation adds no
    ''' separator, so Common.ApplicationPath has to end with one for the path to resolve inside that
    ''' directory.
    ''' </summary>
    Public Shared ReadOnly Property GetDatabaseScript As String
        Get
            Return Common.ApplicationPath & "SQL\database.sql"
        End Get
    End Property

    ''' <summary>
    ''' Schema version the code expects; LoginToDatabase runs the script when the stored version is
    ''' lower and then writes this value back.
    ''' </summary>
    Private Const REQUIRED_DATABASEVERSION As Integer = 252
    ''' <summary>
    ''' Windows service names used by the service helpers; they are shared and writable, so callers
    ''' can set other names before calling IsSQLServerServiceRunning or StartSQLServerService.
    ''' </summary>
    Public Shared _strSQLServerServiceName As String = "MSSQL$SQLEXPRESS"
    Public Shared _strSQLBrowserServiceName As String = "SQLBrowser"

    ''' <summary>
    ''' Builds a text command bound to the given connection; a CommandTimeout of 0 makes SqlClient
    ''' wait without limit, so a long-running statement is never cut off by the client.
    ''' </summary>
    Public Shared Function GetSqlCommand(ByVal oSqlConnection As System.Data.SqlClient.SqlConnection, ByVal strSqlCommand As String) As System.Data.SqlClient.SqlCommand
        Dim oSqlCommand As New System.Data.SqlClient.SqlCommand

        oSqlCommand.Connection = oSqlConnection
        oSqlCommand.CommandText = strSqlCommand
        oSqlCommand.CommandTimeout = 0
        oSqlCommand.CommandType = CommandType.Text

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Same as the overload above, but the caller chooses the command type, for example
    ''' StoredProcedure.
    ''' </summary>
    Public Shared Function GetSqlCommand(ByVal oSqlConnection As System.Data.SqlClient.SqlConnection, ByVal strSqlCommand As String, ByVal enmCommandType As System.Data.CommandType) As System.Data.SqlClient.SqlCommand
        Dim oSqlCommand As New System.Data.SqlClient.SqlCommand

        oSqlCommand.Connection = oSqlConnection
        oSqlCommand.CommandText = strSqlCommand
        oSqlCommand.CommandTimeout = 0
        oSqlCommand.CommandType = enmCommandType

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Builds a SqlClient connection string. An empty password selects Windows authentication and
    ''' ignores the user name; any other password selects a SQL login. An empty database name leaves
    ''' Database out, so the login's default database is used. Example: ("srv\SQLEXPRESS", "Firm",
    ''' "u", "p") gives Server=srv\SQLEXPRESS;Integrated Security=False;;User
    ''' ID=u;Password=p;Database=Firm;Connect Timeout=20.
    ''' </summary>
    Public Shared Function CreateDatabaseConnectionString(ByVal strServer As String, ByVal strDatabase As String, ByVal strUsername As String, ByVal strPassword As String) As String
        Dim strSQLConnection As String = ""
        Dim intConnectionTimeout As Integer = 20
        Dim strConnectionTimeout As String = ""

        If strPassword = "" Then
            strSQLConnection = "Server=" & strServer & ";Integrated Security=True"
        Else
            strSQLConnection = "Server=" & strServer & ";Integrated Security=False;;User ID=" & strUsername & ";Password=" & strPassword
        End If

        If strDatabase <> "" Then
            strSQLConnection = strSQLConnection & ";Database=" & strDatabase
        End If

        ' With the fixed value of 20 this branch always runs; a value of 0 or less would leave
        ' Connect Timeout out and fall back to the SqlClient default.
        If intConnectionTimeout > 0 Then
            strConnectionTimeout = ";Connect Timeout=" & CStr(intConnectionTimeout)
        End If

        strSQLConnection = strSQLConnection & strConnectionTimeout

        Return strSQLConnection
    End Function

    ''' <summary>
    ''' Reads a script and splits it into batches wherever a line break is followed by GO, because
    ''' GO is a tool-side batch separator and not a T-SQL statement the server accepts. The match
    ''' ignores case, and the file is read in the system's default code page. A missing file yields
    ''' an empty list, because Split of an empty string gives one empty element, which the loop
    ''' drops. The rest of each GO line stays at the start of the next batch.
    ''' </summary>
    Public Shared Function GetCommandsFromScript(ByVal strFilename As String) As List(Of String)
        Dim strScript As String = ""
        GetCommandsFromScript = New List(Of String)

        If IO.File.Exists(strFilename) = True Then
            strScript = My.Computer.FileSystem.ReadAllText(strFilename, System.Text.Encoding.Default)
        End If

        Dim arrCommands() As String = Split(strScript, vbCrLf & "GO", -1, CompareMethod.Text)

        For i As Integer = 0 To UBound(arrCommands)
            If arrCommands(i) <> "" Then
                GetCommandsFromScript.Add(arrCommands(i))
            End If
        Next
    End Function
    ''' <summary>
    ''' Sends each batch through the data context in order and stops at the first failure. Nothing
    ''' here wraps the batches in a transaction, so batches that already ran are not rolled back by
    ''' this method. The failure is rethrown as a new exception whose message combines the original
    ''' message, the inner exception and, for SQL errors, the procedure name; the original exception
    ''' becomes InnerException. When the method returns at all, it returns True.
    ''' </summary>
    Public Shared Function ExecuteScriptToDatabase(ByVal oDataContext As System.Data.Linq.DataContext, ByVal strSQLScriptLocation As String) As Boolean
        Dim lstOfCommands As List(Of String) = GetCommandsFromScript(strSQLScriptLocation)
        Try
            For Each str As String In lstOfCommands
                oDataContext.ExecuteCommand(str)
            Next
        Catch ex As Exception
            Dim strErrorMsg As String = "Virhe tietokannan päivittämisessä:" & vbCrLf
            strErrorMsg &= ex.Message.ToString
            If ex.InnerException IsNot Nothing Then
                strErrorMsg &= vbCrLf & ex.InnerException.ToString
            End If
            If TypeOf ex Is System.Data.SqlClient.SqlException Then
                If CType(ex, System.Data.SqlClient.SqlException).Procedure IsNot Nothing Then
                    strErrorMsg &= vbCrLf & "Proseduurissa: " & CType(ex, System.Data.SqlClient.SqlException).Procedure

                End If
            End If
            Throw New Exception(strErrorMsg, ex)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Creates the database with the Finnish_Swedish_CI_AS collation on a connection that names no
    ''' database; an empty name does nothing and still returns True. Closing brackets in the name
    ''' are doubled so the name stays inside the bracketed identifier. Any failure of CREATE
    ''' DATABASE reaches the caller.
    ''' </summary>
    Public Shared Function CreateDatabase(ByVal strDatabasename As String, ByVal strConnectionString As String) As Boolean
        Try
            If strDatabasename <> "" Then
                Using objSqlConnection As New System.Data.SqlClient.SqlConnection(strConnectionString)
                    If objSqlConnection.State = ConnectionState.Closed Then
                        objSqlConnection.Open()
                    End If
                    Dim objSqlCommand As System.Data.SqlClient.SqlCommand
                    objSqlCommand = GetSqlCommand(objSqlConnection, "CREATE DATABASE [" & Replace(strDatabasename, "]", "]]") & "] COLLATE Finnish_Swedish_CI_AS", CommandType.Text)
                    objSqlCommand.ExecuteNonQuery()

                    ' Changing the owner is best effort: any error in this step is ignored, and
                    ' creation still counts as done.
                    Try
                        objSqlCommand = GetSqlCommand(objSqlConnection, "USE  [" & Replace(strDatabasename, "]", "]]") & "]; EXECUTE sp_changedbowner ''", CommandType.Text)
                        objSqlCommand.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                    ' Waits five seconds before the connection closes, so the caller's next
                    ' connection to the new database comes after this pause.
                    System.Threading.Thread.Sleep(5000)
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Connects to the named database, offers to create it, upgrades its schema, and returns False
    ''' only when the user declines creation. The login values are stored in Common before any
    ''' check, so they hold the attempted values even when the login later fails. The default
    ''' connection string is set only after the version step has finished.
    ''' </summary>
    Public Shared Function LoginToDatabase(ByVal strSqlServer As String, ByVal strDatabase As String, Optional ByVal strSQLUser As String = "", Optional ByVal strSQLPassword As String = "") As Boolean
        Try
            Dim strReturn As String
            Dim bDatabaseExists As Boolean
            Dim strDatabaseConnectionString As String = CreateDatabaseConnectionString(strSqlServer, strDatabase, strSQLUser, strSQLPassword)
            Dim strTempDBConnectionString As String = CreateDatabaseConnectionString(strSqlServer, "tempdb", strSQLUser, strSQLPassword)
            Dim strMasterDBConnectionString As String = CreateDatabaseConnectionString(strSqlServer, "", strSQLUser, strSQLPassword)
            Dim odatacontext As New DatabaseDataContext(strDatabaseConnectionString)
            Dim oMasterDataContext As DatabaseDataContext
            Common.LoginSqlServer = strSqlServer
            Common.LoginDatabase = strDatabase
            Common.SQLUserName = strSQLUser
            Common.SQLPassword = strSQLPassword
            Try
                If ServerExists(strTempDBConnectionString) = False Then
                    Throw New Exception("Tietokantapalvelimeen ei saada yhteyttä")
                End If
            Catch ex As Exception
                strReturn = ex.Message
            End Try
            bDatabaseExists = False
            Try
                oMasterDataContext = New DatabaseDataContext(strMasterDBConnectionString)

                Dim strResult As String
                ' Looks the name up in sys.databases over the connection without a database and
                ' compares case-insensitively; the name is passed as query parameter {0}. No row
                ' means the database is missing, and control jumps straight to the creation prompt
                ' without touching the target database.
                strResult = oMasterDataContext.ExecuteQuery(Of String)("SELECT TOP 1 name FROM sys.databases WHERE UPPER(name) = UPPER({0})", strDatabase).FirstOrDefault
                If ConvStr(strResult, "") = "" Then
                    bDatabaseExists = False
                    GoTo CreateDatabase
                Else
                    bDatabaseExists = True
                End If

                ' Running a statement against the target database here makes an access problem
                ' surface inside this Try, where both catches rethrow it with the same message
                ' prefix.
                odatacontext.ExecuteCommand("SELECT @@DATEFIRST")
            Catch ex As System.Data.SqlClient.SqlException
                Throw New Exception("Ongelma SQL-tietokannan käyttäjäoikeuksissa: " & ex.Message)
            Catch ex As Exception
                Throw New Exception("Ongelma SQL-tietokannan käyttäjäoikeuksissa: " & ex.Message)
            End Try
' Reached both by falling through and by the jump above; when the user agrees, the target data
' context is rebuilt on the newly created database.
CreateDatabase:
            If bDatabaseExists = False Then
                If MsgBox("Tietokantaa ei ole olemassa, luodaanko tietokanta?", vbYesNo, "") = vbYes Then
                    If CreateDatabase(strDatabase, strMasterDBConnectionString) Then
                        odatacontext = New DatabaseDataContext(strDatabaseConnectionString)
                    End If
                Else
                    Return False
                End If
            End If

            Try
                ' The first CompanyDatabaseVersions row holds the schema version. A missing table or
                ' an empty table throws, because the version on Nothing fails, and control goes to
                ' the Catch below.
                Dim oVersionDataContext As System.Data.Linq.DataContext = DatabaseDataContext.GetDatacontext(strDatabaseConnectionString)
                Dim oCompanydatabaseVersion = (From c In DirectCast(oVersionDataContext, DatabaseDataContext).CompanyDatabaseVersions).FirstOrDefault

                Dim nDatabaseVersion As Integer = oCompanydatabaseVersion.CompanyDatabaseVersion
                ' Example: a stored version of 30 is below 252, so the script runs and the row is
                ' set to 252; because 30 is also below 36, the file settings are copied into the
                ' database and the in-memory settings are then cleared.
                If oCompanydatabaseVersion.CompanyDatabaseVersion < REQUIRED_DATABASEVERSION Then

                    ' The script runs on odatacontext, while the version is written through the
                    ' separate oVersionDataContext, and ExecuteScriptToDatabase throws on failure,
                    ' so the new version is saved only after every batch has succeeded.
                    If ExecuteScriptToDatabase(odatacontext, GetDatabaseScript) Then
                        oCompanydatabaseVersion.CompanyDatabaseVersion = REQUIRED_DATABASEVERSION
                        oVersionDataContext.SubmitChanges()
                    End If


                    ' Order matters here: settings are read from the file, saved into the
                    ' database, and only then cleared from memory.
                    If nDatabaseVersion < 36 Then
                        CommonLib.SettingManager.ReadSettingsFromFile()
                        Setting.SaveSettingsToDatabase(DirectCast(oVersionDataContext, DatabaseDataContext))
                        CommonLib.SettingManager.m_oSettings.Clear()
                    End If

                End If


            Catch ex As Exception
                ' Reached when the version row is missing or the step above threw. The script runs
                ' again, and the version is then kept on the default company record instead. Any
                ' error here is only shown in a message box, and the login carries on to set the
                ' default connection string.
                Try
                    ExecuteScriptToDatabase(odatacontext, GetDatabaseScript)

                    Dim oCompanyDataContext As System.Data.Linq.DataContext = DatabaseDataContext.GetDatacontext(strDatabaseConnectionString)
                    Dim oCompany = Company.GetDefaultCompany(oCompanyDataContext)
                    If oCompany.CompanyDatabaseVersion < REQUIRED_DATABASEVERSION Then

                        oCompany.CompanyDatabaseVersion = REQUIRED_DATABASEVERSION
                        oCompanyDataContext.SubmitChanges()
                    End If
                Catch ex2 As Exception
                    MsgBox(ex2.ToString)
                End Try
            End Try
            DatabaseDataContext._DefaultConnectionString = strDatabaseConnectionString
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists the SQL Server instances the enumerator finds on the network as strings built from the
    ''' ServerName and InstanceName columns, joined by a backslash.
    ''' </summary>
    Public Shared Function GetSQLServerInstances() As List(Of String)
        Dim instance As System.Data.Sql.SqlDataSourceEnumerator = System.Data.Sql.SqlDataSourceEnumerator.Instance

        Dim table As DataTable = instance.GetDataSources()

        GetSQLServerInstances = New List(Of String)

        For Each row As DataRow In table.Rows
            Dim strInstance As String = ConvStr(row(0), "") & "\" & ConvStr(row(1), "")
            GetSQLServerInstances.Add(strInstance)
        Next
    End Function
    ''' <summary>
    ''' Forwards to the context's own RecreateDatacontext with False; the ByRef parameter is not
    ''' reassigned, so the caller has to use the returned context.
    ''' </summary>
    Public Shared Function RecreateNormalDatacontext(ByRef oDataContext As DatabaseDataContext) As DatabaseDataContext
        Return oDataContext.RecreateDatacontext(False)
    End Function
    Public Shared Function ServerExists(ByVal strTempDBConnectionString As String) As Boolean
        Try
            Using oSqlConnection As New System.Data.SqlClient.SqlConnection(strTempDBConnectionString)
                If oSqlConnection.State = ConnectionState.Closed Then
                    oSqlConnection.Open()
                End If

                If oSqlConnection.State = ConnectionState.Closed Then
                    oSqlConnection.Open()
                End If
                Dim strSQLCommandText As String = "SELECT @@datefirst"
                Dim oSqlCommand As New System.Data.SqlClient.SqlCommand
                oSqlCommand.Connection = oSqlConnection
                oSqlCommand.CommandText = strSQLCommandText
                oSqlCommand.CommandType = System.Data.CommandType.Text
                Using oReader As System.Data.SqlClient.SqlDataReader = oSqlCommand.ExecuteReader
                    If oReader.Read Then

                        Return True
                    Else
                        Return False

                    End If

                End Using

            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Asks the server for its backup folder through the database function
    ''' dbo.GetSqlServerBackupDirectory and appends a backslash, or returns an empty string when no
    ''' row comes back. The function has to exist in the database named by the default connection
    ''' string, which LoginToDatabase sets.
    ''' </summary>
    Public Shared Function GetServerBackupDirectory() As String
        Try
            Using oSqlConnection As New System.Data.SqlClient.SqlConnection(DatabaseDataContext._DefaultConnectionString)
                If oSqlConnection.State = ConnectionState.Closed Then
                    oSqlConnection.Open()
                End If

                If oSqlConnection.State = ConnectionState.Closed Then
                    oSqlConnection.Open()
                End If
                Dim strSQLCommandText As String = "select dbo.GetSqlServerBackupDirectory()"
                Dim oSqlCommand As New System.Data.SqlClient.SqlCommand
                oSqlCommand.Connection = oSqlConnection
                oSqlCommand.CommandText = strSQLCommandText
                oSqlCommand.CommandType = System.Data.CommandType.Text
                Using oReader As System.Data.SqlClient.SqlDataReader = oSqlCommand.ExecuteReader
                    If oReader.Read Then

                        Return ConvStr(oReader(0).ToString, "") & "\"
                    Else
                        Return ""

                    End If

                End Using

            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Searches all installed services for a case-insensitive name match and reports False only for
    ''' Stopped or StopPending. A name that matches no service counts as running, and paused or
    ''' starting states also count as running.
    ''' </summary>
    Public Shared Function IsServiceRunning(ByVal strServiceName As String) As Boolean
        Dim oSQLService As ServiceProcess.ServiceController = Nothing

        For Each service As ServiceProcess.ServiceController In ServiceProcess.ServiceController.GetServices()
            Dim strName As String = service.ServiceName
            If ConvStr(strName, "").ToUpper = ConvStr(strServiceName, "").ToUpper Then
                oSQLService = service
            End If
        Next
        If oSQLService IsNot Nothing Then
            If oSQLService.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or oSQLService.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
                Return False
            Else
                Return True
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' True only when both the database engine service and the browser service count as running
    ''' under the rule of IsServiceRunning; And evaluates both calls.
    ''' </summary>
    Public Shared Function IsSQLServerServiceRunning() As Boolean
        Dim bIsSQLServerRunning As Boolean = IsServiceRunning(_strSQLServerServiceName)
        Dim bIsSQLBrowserRunning As Boolean = IsServiceRunning(_strSQLBrowserServiceName)
        Return bIsSQLServerRunning And bIsSQLBrowserRunning
    End Function
    ''' <summary>
    ''' Starts a stopped or stopping service and waits for Running: a six-second pause, then
    ''' one-second polls. Example: if the service never reports Running, nCurr goes from 0 to 11 and
    ''' the loop exits once it passes 10, so the call returns False after about 17 seconds. A
    ''' service in any other state returns True at once. Reading Status throws for a name no service
    ''' has.
    ''' </summary>
    Public Shared Function StartService(ByVal strServiceName As String) As Boolean
        Dim oWinService As New ServiceProcess.ServiceController(strServiceName)
        If oWinService IsNot Nothing Then
            If oWinService.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or oWinService.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
                Dim nTimeOut As Integer = 10
                Dim nCurr As Integer = 0
                oWinService.Start()
                System.Threading.Thread.Sleep(6000)
                oWinService.Refresh()
                While Not (oWinService.Status.Equals(ServiceProcess.ServiceControllerStatus.Running) Or nCurr > nTimeOut)
                    oWinService.Refresh()
                    nCurr += 1
                    System.Threading.Thread.Sleep(1000)
                End While
                If oWinService.Status.Equals(ServiceProcess.ServiceControllerStatus.Running) Then
                    Return True
                Else
                    Return False
                End If

            Else
                Return True
            End If
        End If

        Return False
    End Function
    ''' <summary>
    ''' Starts only the services that IsServiceRunning reports as not running, and returns True when
    ''' both end up running; the browser start is tried even if the engine start fails.
    ''' </summary>
    Public Shared Function StartSQLServerService() As Boolean
        Dim bIsSQLServerRunning As Boolean = IsServiceRunning(_strSQLServerServiceName)
        Dim bIsSQLBrowserRunning As Boolean = IsServiceRunning(_strSQLBrowserServiceName)
        If bIsSQLServerRunning = False Then
            bIsSQLServerRunning = StartService(_strSQLServerServiceName)
        End If
        If bIsSQLBrowserRunning = False Then
            bIsSQLBrowserRunning = StartService(_strSQLBrowserServiceName)
        End If
        Return bIsSQLServerRunning And bIsSQLBrowserRunning
    End Function
    ''' <summary>
    ''' Backs up the context's current database WITH INIT, overwriting earlier backup sets in the
    ''' file. Only the file-name part of strFileLocation is kept, so SQL Server resolves it in its
    ''' default backup folder; quotes and brackets are doubled for the literal and the identifier.
    ''' The backup time is then saved to the database through the settings, which requires the
    ''' context to be a DatabaseDataContext.
    ''' </summary>
    Public Shared Sub CreateBackup(ByVal oDataContext As System.Data.Linq.DataContext, ByVal strFileLocation As String)
        Dim strSQL As String = "BACKUP DATABASE [" & Replace(oDataContext.Connection.Database, "]", "]]") & "] TO DISK = N'" & Replace(IO.Path.GetFileName(strFileLocation), "'", "''") & "' WITH INIT"
        oDataContext.ExecuteCommand(strSQL)

        CommonLib.SettingManager.DatabaseLastBackup = Now()
        Setting.SaveSettingsToDatabase(DirectCast(oDataContext, DatabaseDataContext))
    End Sub

    ''' <summary>
    ''' Restores the context's database over itself WITH REPLACE, from a file name that the server
    ''' resolves in its default backup folder. The command runs on a new connection from the default
    ''' connection string switched to msdb, because a restore needs the target database free of
    ''' other use. The context's own connection is closed and disposed first, so that context should
    ''' not be used for queries afterwards.
    ''' </summary>
    Public Shared Function RestoreBackup(ByVal oDataContext As DatabaseDataContext, ByVal strFileName As String) As Boolean
        Dim strSQL As String = "RESTORE DATABASE [" & Replace(oDataContext.Connection.Database, "]", "]]") & "] FROM DISK = N'" & Replace(System.IO.Path.GetFileName(strFileName), "'", "''") & "' WITH REPLACE"

        Dim connection As New System.Data.SqlClient.SqlConnection(DatabaseDataContext._DefaultConnectionString)
        connection.Open()

        connection.ChangeDatabase("msdb")

        oDataContext.Connection.Close()
        oDataContext.Connection.Dispose()

        Dim command As New System.Data.SqlClient.SqlCommand(strSQL, connection)

        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
        Return True

    End Function
    ''' <summary>
    ''' DateDiff(Day, Now, last) is negative for a past backup. A backup 8 days old gives -8 &lt; -7
    ''' and returns True; one 7 days old gives -7 and returns False. A missing backup time or any
    ''' error also returns True.
    ''' </summary>
    Public Shared Function DatabaseBackupIsNeeded(ByVal strDatabaseName As String) As Boolean
        Try
            Dim dtLastBackup As Date? = CommonLib.SettingManager.DatabaseLastBackup
            If dtLastBackup.HasValue Then
                Return ConvInt(DateDiff(DateInterval.Day, Now(), dtLastBackup.Value), 0) < -7
            End If
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function

End Class
