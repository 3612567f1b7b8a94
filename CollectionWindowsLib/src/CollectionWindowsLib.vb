' Reads machine facts from the local Windows install: SQL Server instance names and versions from
' the registry, whether the SQL Server services are running, special folder paths, the highest
' .NET Framework version found, and the current user name. Every class exposes only shared
' functions, so nothing needs creating and no order of calls is required. Registry lookups open
' keys under HKEY_LOCAL_MACHINE, collect value or subkey data, and close each key they opened. The
' only shared state is the two service name fields in cService, which SQLServerServiceIsRunning
' reads on each call.
Imports Microsoft.Win32
Imports System.Data.Common
Imports System.Security.Principal
Imports System.ServiceProcess

Public Class cRegistry
    ''' <summary>
    ''' Turns each value name under Instance Names\SQL into a local instance name, so a value named
    ''' SQLEXPRESS becomes "(local)\SQLEXPRESS". If the key is absent, OpenSubKey returns Nothing
    ''' and the list comes back empty.
    ''' </summary>
    Public Shared Function GetSqlInstanceNamesFromRegistry() As List(Of String)
        Dim strRegPath As String = "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL"
        Dim sqlKey As RegistryKey
        Dim lstSqlInstanceNames As List(Of String)

        sqlKey = Registry.LocalMachine.OpenSubKey(strRegPath)
        lstSqlInstanceNames = New List(Of String)
        If Not sqlKey Is Nothing Then
            Dim valueNames As String() = sqlKey.GetValueNames()

            If valueNames.Length > 0 Then
                For Each valueName As String In valueNames
                    lstSqlInstanceNames.Add("(local)\" & valueName)
                Next
            End If
        End If
        If Not sqlKey Is Nothing Then
            sqlKey.Close()
        End If
        Return lstSqlInstanceNames

    End Function

    ''' <summary>
    ''' Treats each subkey of Microsoft SQL Server as a candidate and reads CurrentVersion from its
    ''' MSSQLServer\CurrentVersion child. Subkeys lacking that path or value are skipped, so the
    ''' list can be shorter than the subkey count, and equal versions are all kept.
    ''' </summary>
    Public Shared Function GetInstalledSqlServerVersionsFromRegistry() As List(Of String)

        Dim strRegKey As String = "SOFTWARE\Microsoft\Microsoft SQL Server"
        Dim sqlKey As RegistryKey
        Dim lstInstalledVersions As List(Of String)

        sqlKey = Registry.LocalMachine.OpenSubKey(strRegKey)
        lstInstalledVersions = New List(Of String)

        If Not sqlKey Is Nothing Then
            Dim subKeyNames As String() = sqlKey.GetSubKeyNames()

            If subKeyNames.Length > 0 Then
                For Each subKeyName As String In subKeyNames
                    ' The path is rebuilt from the machine root, not opened relative to sqlKey, so
                    ' each child is a separate key that must be closed in the same pass.
                    Dim currentVersionKeyPath As String = strRegKey & "\" & subKeyName & "\MSSQLServer\CurrentVersion"
                    Dim currentVersionKey As RegistryKey = Registry.LocalMachine.OpenSubKey(currentVersionKeyPath)

                    If Not currentVersionKey Is Nothing Then
                        Dim currentVersion As Object = currentVersionKey.GetValue("CurrentVersion")
                        If Not currentVersion Is Nothing Then
                            lstInstalledVersions.Add(currentVersion.ToString())
                        End If
                    End If

                    If Not currentVersionKey Is Nothing Then
                        currentVersionKey.Close()
                    End If
                Next
            End If
        End If

        If Not sqlKey Is Nothing Then
            sqlKey.Close()
        End If

        Return lstInstalledVersions
    End Function

End Class
Public Class cService
    ''' <summary>
    ''' Public shared fields, so a caller changing them changes what every later
    ''' SQLServerServiceIsRunning call checks.
    ''' </summary>
    Public Shared g_strSQLServerServiceName As String = "MSSQL$SQLEXPRESS"
    Public Shared g_strSQLBrowserServiceName As String = "SQLBrowser"

    Public Shared Function SQLServerServiceIsRunning() As Boolean
        Dim bIsSQLServerRunning As Boolean = ServiceIsRunning(g_strSQLServerServiceName)
        Dim bIsSQLBrowserRunning As Boolean = ServiceIsRunning(g_strSQLBrowserServiceName)
        ' And does not short-circuit, so both service lookups always run; the result is True only
        ' when both return True.
        SQLServerServiceIsRunning = bIsSQLServerRunning And bIsSQLBrowserRunning
    End Function
    ''' <summary>
    ''' Scans every installed service and matches names case-insensitively by upper-casing both
    ''' sides; if several match, the last one enumerated is used.
    ''' </summary>
    Public Shared Function ServiceIsRunning(strServiceName As String) As Boolean
        Dim myService As ServiceController = Nothing
        Dim strName As String

        For Each controller As ServiceController In ServiceController.GetServices()
            strName = controller.ServiceName
            If strName.ToUpper = strServiceName.ToUpper Then
                myService = controller
            End If
        Next
        If Not myService Is Nothing Then
            ' Only Stopped and StopPending count as not running, so Running, StartPending or
            ' Paused all give True.
            If myService.Status.Equals(ServiceControllerStatus.Stopped) Or myService.Status.Equals(ServiceControllerStatus.StopPending) Then
                Return False
            Else
                Return True
            End If
        End If
        ' A name that matches no installed service also reaches here and returns True.
        Return True
    End Function
End Class
Public Class Directory
    ''' <summary>
    ''' Each function passes a special folder path through IODirectory.ChkDir and returns what that
    ''' call gives back.
    ''' </summary>
    Public Shared Function MyDocumentsDirectory() As String
        MyDocumentsDirectory = CollectionIOLib.IODirectory.ChkDir(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
    End Function
    Public Shared Function UserTempDirectory() As String
        UserTempDirectory = CollectionIOLib.IODirectory.ChkDir(My.Computer.FileSystem.SpecialDirectories.Temp)
    End Function
    Public Shared Function ProgramDataDirectory() As String
        ProgramDataDirectory = CollectionIOLib.IODirectory.ChkDir(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
    End Function
End Class
Public Class NetFramework
    Public Shared Function GetFrameworkVersion() As String
        ' Only the keys named in this list are probed, one by one in this order.
        Dim netVersions As String() = New String() {"v2.0.50727", "v3.0", "v3.5", "v4", "v4.0", "v4.5", "v4.5.1", "v4.5.2", "v4.6", "v4.6.1", "v4.6.2", "v4.7", "v4.7.1", "v4.7.2", "v4.8"}
        Dim highestVersion As String = ""

        For Each netVersion As String In netVersions
            ' Each version is read from its Client subkey; a missing key is skipped.
            Dim registryPath As String = $"SOFTWARE\Microsoft\NET Framework Setup\NDP\{netVersion}\Client\"
            Dim registryKey As RegistryKey = Registry.LocalMachine.OpenSubKey(registryPath)

            If registryKey IsNot Nothing Then
                Dim versionValue As Object = registryKey.GetValue("Version")

                ' Versions are compared as strings, character by character, not numerically:
                ' "4.8.04084" beats "3.5.30729.01" because '4' sorts after '3'. highestVersion
                ' starts empty, so any non-empty value replaces it, and "" is returned when no key
                ' is found.
                If versionValue IsNot Nothing AndAlso versionValue.ToString() > highestVersion Then
                    highestVersion = versionValue.ToString()
                End If
            End If
            If registryKey IsNot Nothing Then
                registryKey.Close()
            End If
        Next

        Return highestVersion
    End Function


    <Obsolete("GetNetVersio is not implemented yet")>
    Public Shared Function GetNetVersion() As String
        MsgBox("GetNetVersio is not implemented yet")

        Dim subKey As RegistryKey
        Dim dotNetSubKey As String = "SOFTWARE\Microsoft\NET Framework Setup\NDP"
        Dim versionSubKeyNames As String()
        Dim netVersion As String
        Dim versionSubKey As RegistryKey

        subKey = Registry.LocalMachine.OpenSubKey(dotNetSubKey)
        If Not subKey Is Nothing Then
            versionSubKeyNames = subKey.GetSubKeyNames()
            For Each versionSubKeyName As String In versionSubKeyNames
                If versionSubKeyName.StartsWith("v") Then
                    versionSubKey = subKey.OpenSubKey(versionSubKeyName)
                    netVersion = DirectCast(versionSubKey.GetValue("Version", ""), String)
                    Console.WriteLine("Installed .NET Framework version: " & netVersion)
                    versionSubKey.Close()
                End If
            Next
        Else
            Console.WriteLine("Registry key not found. .NET Framework may not be installed.")
        End If
        If Not subKey Is Nothing Then
            subKey.Close()
        End If

        Return ""
    End Function
End Class
Public Class User
    ''' <summary>
    ''' With the default True the result is the domain and user joined by a backslash, e.g. domain D
    ''' and user U give "D\U"; False returns only U.
    ''' </summary>
    Public Shared Function CurrentWindowsUserName(Optional bReturnDomainName As Boolean = True) As String
        If bReturnDomainName Then
            Return Environment.UserDomainName & "\" & Environment.UserName
        Else
            Return Environment.UserName
        End If
    End Function
End Class
