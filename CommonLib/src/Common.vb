' Process-wide settings and small helpers for a desktop program, all held in Shared members.
' Static fields carry the distributor, the program mode and the SQL login values, so a value set
' once is seen by every later caller in the process. DatabaseConnectionString builds its text from
' the login properties each time it is read, unless a full string was assigned, so those
' properties must be set first. Folder helpers pass through ChkDir, so the folders they return end
' in a backslash, which later concatenations such as GetSolvezaFolder rely on. The rest are
' stand-alone conversions: base 36, MD5, hour and minute text, BOM encodings and weekday
' abbreviations.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml.Linq

Public Class Common

    Private Shared m_strLoginSQLserver As String
    Private Shared m_strLoginDatabase As String
    Private Shared m_strSQLUserName As String
    Private Shared m_strSQLPassword As String
    ''' <summary>
    ''' Until a caller assigns them, Distributor reads as Solveza and ProgramMode as Free.
    ''' </summary>
    Private Shared m_eDistributor As eDistributor = eDistributor.Solveza
    Private Shared m_eProgramMode As eProgramMode = eProgramMode.Free

    Public Shared Property Distributor() As eDistributor
        Get
            Return m_eDistributor
        End Get
        Set(ByVal value As eDistributor)
            m_eDistributor = value
        End Set
    End Property

    Public Shared Property ProgramMode() As eProgramMode
        Get
            Return m_eProgramMode
        End Get
        Set(ByVal value As eProgramMode)
            m_eProgramMode = value
        End Set
    End Property

    Enum eProgramMode
        Free = 0
        Paid = 1
        Basic = 2
        Development = 3
        Sweden_ProgramMode = 4
    End Enum

    ''' <summary>
    ''' OBSOLETE_SOLVEZA shares value 0 with Solveza and Distributor_Generic shares value 5 with
    ''' Generic, so Select Case and comparisons cannot tell either pair apart.
    ''' </summary>
    Enum eDistributor
        Solveza = 0
        Raltavo = 1
        Perhonen = 3
        OBSOLETE_SOLVEZA = Solveza
        [DEFAULT] = 4
        Generic = 5
        Distributor_Generic = Generic
        Selvevo = 6
        Quarirex = 7
        ipa = 8
        kitl = 9
        SolvezaWeb = 10
        SolvezaCD = 11
        JALNOTIA = 12
        vierailija = 13
        Yritystietojarjestelma = 14
    End Enum

    Public Shared Property LoginSqlServer() As String
        Get
            Return m_strLoginSQLserver
        End Get
        Set(ByVal value As String)
            m_strLoginSQLserver = value
        End Set
    End Property

    Public Shared Property LoginDatabase() As String
        Get
            Return m_strLoginDatabase
        End Get
        Set(ByVal value As String)
            m_strLoginDatabase = value
        End Set
    End Property

    Public Shared Property SQLUserName() As String
        Get
            Return m_strSQLUserName
        End Get
        Set(ByVal value As String)
            m_strSQLUserName = value
        End Set
    End Property

    Public Shared Property SQLPassword() As String
        Get
            Return m_strSQLPassword
        End Get
        Set(ByVal value As String)
            m_strSQLPassword = value
        End Set
    End Property


    ''' <summary>
    ''' Trims before testing the last character, but when the trimmed text already ends in a
    ''' backslash it returns the untrimmed input. " C:\x " gives "C:\x\", "C:\x\ " comes back
    ''' unchanged, and "" gives "\".
    ''' </summary>
    Public Shared Function ChkDir(ByVal strDirectory As String) As String
        If Right(strDirectory.Trim, 1) <> "\" Then
            ChkDir = strDirectory.Trim & "\"
        Else
            ChkDir = strDirectory
        End If
    End Function

    Public Shared Function ApplicationPath() As String
        ApplicationPath = ChkDir(My.Application.Info.DirectoryPath)
    End Function

    Public Shared Function UserTempDirectory() As String
        UserTempDirectory = ChkDir(My.Computer.FileSystem.SpecialDirectories.Temp)
    End Function

    Public Shared Function MyDocumentsDirectory() As String
        MyDocumentsDirectory = ChkDir(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
    End Function

    ''' <summary>
    ''' An assigned non-empty string wins. Assigning "" goes back to building the string from
    ''' LoginSqlServer, LoginDatabase, SQLUserName and SQLPassword at each read.
    ''' </summary>
    Public Shared Property DatabaseConnectionString() As String
        Get
            If m_strDatabaseConnectionString <> "" Then
                Return m_strDatabaseConnectionString
            End If
            ' A blank or whitespace-only user name selects Windows integrated security, and the
            ' password is then left out. In both forms, Connection Timeout=0 makes SqlClient wait
            ' for a connection without a time limit.
            If SQLUserName.Trim = "" Then
                Return "Server=" & LoginSqlServer & ";Integrated Security=True;Database=" & LoginDatabase & ";Connection Timeout=0;"
            Else
                Return "Server=" & LoginSqlServer & ";Integrated Security=False;Database=" & LoginDatabase & ";User ID=" & SQLUserName & ";Password=" & SQLPassword & ";Connection Timeout=0;"
            End If
        End Get
        Set(ByVal value As String)
            m_strDatabaseConnectionString = value
        End Set
    End Property
    ''' <summary>
    ''' The empty initial value is what makes the getter fall through to building the string.
    ''' </summary>
    Private Shared m_strDatabaseConnectionString As String = ""

    Public Shared Function GetSolvezaFolder() As String
        Dim strDataFolder As String = ""

        ' Raltavo gets its own folder, and every other distributor shares the same folder under
        ' My Documents. The folder is created on first use.
        Select Case Distributor
            Case eDistributor.Solveza
                ' MyDocumentsDirectory already ends in a backslash, so the subfolder name joins
                ' directly. The final ChkDir leaves the trailing backslash as it is.
                strDataFolder = ChkDir(MyDocumentsDirectory() & "Perhonen\")
            Case eDistributor.Raltavo
                strDataFolder = ChkDir(MyDocumentsDirectory() & "HelppoLasku\")
            Case Else
                strDataFolder = ChkDir(MyDocumentsDirectory() & "Perhonen\")
        End Select

        ' CreateDirectory runs only when the folder is missing, so every call returns a folder
        ' that exists.
        If Not My.Computer.FileSystem.DirectoryExists(strDataFolder) Then
            My.Computer.FileSystem.CreateDirectory(strDataFolder)
        End If

        Return strDataFolder
    End Function

    Public Shared Function GetBarcodeFontInstallerLocation() As String
        Return ApplicationPath() & "Fonts\solveza_barcodefontinstaller.msi"
    End Function

    ''' <summary>
    ''' Any failure while reading the setting is swallowed and reported as 0, so the first start and
    ''' an unreadable setting look the same.
    ''' </summary>
    Public Shared Function GetProgramStartCount() As Integer
        Try
            Return My.Settings.ProgramStartCount
        Catch ex As Exception
            'NOP
        End Try

        Return 0
    End Function

    Public Shared Sub IncrementProgramStartCount()
        Dim intStartCount As Integer = GetProgramStartCount()

        ' The setting is saved right away, so the new count survives even if the program later
        ' ends abnormally.
        My.Settings.ProgramStartCount = intStartCount + 1

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Builds the digits from right to left: each pass prepends the digit for the value mod 36 and
    ''' then divides by 36. For example, 100 gives 100 mod 36 = 28 ("S"), then 2 ("2"), so the
    ''' result is "2S". An input below 1, including 0, gives "".
    ''' </summary>
    Public Shared Function ToBase36(ByVal IBase36 As Double) As String
        Dim FNum As Decimal
        Dim fRes As String
        Dim fRem As Long
        Dim fBase(35) As String

        fBase(0) = "0"
        fBase(1) = "1"
        fBase(2) = "2"
        fBase(3) = "3"
        fBase(4) = "4"
        fBase(5) = "5"
        fBase(6) = "6"
        fBase(7) = "7"
        fBase(8) = "8"
        fBase(9) = "9"
        fBase(10) = "A"
        fBase(11) = "B"
        fBase(12) = "C"
        fBase(13) = "D"
        fBase(14) = "E"
        fBase(15) = "F"
        fBase(16) = "G"
        fBase(17) = "H"
        fBase(18) = "I"
        fBase(19) = "J"
        fBase(20) = "K"
        fBase(21) = "L"
        fBase(22) = "M"
        fBase(23) = "N"
        fBase(24) = "O"
        fBase(25) = "P"
        fBase(26) = "Q"
        fBase(27) = "R"
        fBase(28) = "S"
        fBase(29) = "T"
        fBase(30) = "U"
        fBase(31) = "V"
        fBase(32) = "W"
        fBase(33) = "X"
        fBase(34) = "Y"
        fBase(35) = "Z"

        ToBase36 = ""

        Do Until (IBase36 < 1)
            FNum = Conversions.ConvDec(IBase36 Mod 36, 0D)
            ToBase36 = fBase(Conversions.ConvInt(FNum, 0)) & ToBase36
            ' DivRem returns the quotient as the next value, and the remainder it writes to fRem
            ' goes unused because the digit was already taken from Mod.
            IBase36 = Math.DivRem(Long.Parse(Conversions.ConvStr(IBase36, "")), 36L, fRem)
        Loop
    End Function

    ''' <summary>
    ''' Looks only at direct children with the given name and returns the Value of the first one, or
    ''' Nothing when none exists.
    ''' </summary>
    Public Shared Function GetXMLElementValue(ByVal oParentElement As XElement, ByVal strElementName As String) As Object
        Return (From oElement In oParentElement.Elements(strElementName) _
        Select oElement.Value).FirstOrDefault()
    End Function
    ''' <summary>
    ''' The connection is attached but not opened, and the caller owns the command and must dispose
    ''' of it.
    ''' </summary>
    Public Shared Function GetSqlCommand(ByVal oSqlConnection As SqlConnection, ByVal strCommandText As String, ByVal enmCommandType As System.Data.CommandType) As SqlCommand
        Dim odbCommand As New SqlCommand

        odbCommand.Connection = oSqlConnection
        odbCommand.CommandText = strCommandText
        odbCommand.CommandType = enmCommandType

        Return odbCommand
    End Function

    ''' <summary>
    ''' The new text replaces the old only when it is non-empty after ConvStr with a "" default, or
    ''' when bAlwaysOverWrite is set. Otherwise the original stays as it was.
    ''' </summary>
    Public Shared Sub OverwriteIfExists(ByRef strOriginalText As String, ByVal strValueToOverwriteWith As String, Optional ByVal bAlwaysOverWrite As Boolean = False)
        If Conversions.ConvStr(strValueToOverwriteWith, "") <> "" Or bAlwaysOverWrite Then
            strOriginalText = strValueToOverwriteWith
        Else
            strOriginalText = strOriginalText
        End If
    End Sub

    Public Shared Sub OverwriteIfExists(ByRef dOriginalValue As Nullable(Of Decimal), ByVal dValueToOverwriteWith As Nullable(Of Decimal), Optional ByVal bAlwaysOverWrite As Boolean = False)
        ' VB gives And priority over Or, so this reads (non-zero And HasValue) Or
        ' bAlwaysOverWrite. An original of 5 with a new 0 or Nothing stays 5 unless forced, and
        ' forcing can set it to Nothing.
        If (Conversions.ConvDec(dValueToOverwriteWith, 0D) <> 0) And dValueToOverwriteWith.HasValue Or bAlwaysOverWrite Then
            dOriginalValue = dValueToOverwriteWith
        Else
            dOriginalValue = dOriginalValue
        End If
    End Sub

    Public Shared Function ConvToMD5(ByVal strText As String) As String
        Dim strHash As String = ""
        Dim ByteSourceText() As Byte

        'Convert the input string to a byte() 
        Dim Ue As New System.Text.UnicodeEncoding()
        ' UnicodeEncoding produces UTF-16 little-endian bytes without a BOM, so the hash differs
        ' from one taken over the UTF-8 bytes of the same text.
        ByteSourceText = Ue.GetBytes(strText)

        'Create an MD5hash object and with it,
        'Create MD5 hash.  
        Dim Md5 As New System.Security.Cryptography.MD5CryptoServiceProvider

        Dim ByteHash() As Byte = Md5.ComputeHash(ByteSourceText)
        ' The 16-byte MD5 digest becomes a 24-character Base64 string, not hex.
        strHash = Convert.ToBase64String(ByteHash)

        Return strHash
    End Function

    ''' <summary>
    ''' Any unrecognised name falls back to TextBox, and so does "ComboBox", so
    ''' eDynamicControlType.ComboBox is never returned here.
    ''' </summary>
    Public Shared Function IdentifyControl(ByVal strControlType As String) As eDynamicControlType
        Select Case strControlType
            Case "TextBox"
                Return eDynamicControlType.TextBox
            Case "DateTimePicker"
                Return eDynamicControlType.DateTimePicker
            Case "CheckBox"
                Return eDynamicControlType.CheckBox
            Case Else
                Return eDynamicControlType.TextBox
        End Select
    End Function

    Public Enum eDynamicControlType
        TextBox = 0
        DateTimePicker = 1
        CheckBox = 2
        ComboBox = 3
    End Enum

    Public Shared Function GetEncoding(ByVal filename As String) As System.Text.Encoding
        ' Read the BOM
        Dim bom As Byte() = New Byte(3) {}

        ' A missing file throws from FileStream. A file shorter than four bytes leaves the unread
        ' BOM bytes at zero.
        Using file As New FileStream(filename, FileMode.Open, FileAccess.Read)
            file.Read(bom, 0, 4)
        End Using

        ' Analyze the BOM
        If bom(0) = &H2B AndAlso bom(1) = &H2F AndAlso bom(2) = &H76 Then Return System.Text.Encoding.UTF7
        ' The checks run in order and the first match wins, so any BOM starting FF FE is reported
        ' as UTF-16LE, whatever bytes follow.
        If bom(0) = &HEF AndAlso bom(1) = &HBB AndAlso bom(2) = &HBF Then Return System.Text.Encoding.UTF8
        If bom(0) = &HFF AndAlso bom(1) = &HFE Then Return System.Text.Encoding.Unicode 'UTF-16LE
        If bom(0) = &HFE AndAlso bom(1) = &HFF Then Return System.Text.Encoding.BigEndianUnicode 'UTF-16BE
        ' UTF32Encoding(True, True) is big-endian and writes a BOM. With no recognised BOM, the
        ' system's default encoding is returned.
        If bom(0) = 0 AndAlso bom(1) = 0 AndAlso bom(2) = &HFE AndAlso bom(3) = &HFF Then Return New System.Text.UTF32Encoding(True, True)
        Return System.Text.Encoding.Default
    End Function

    ''' <summary>
    ''' Seconds are dropped, and days are folded into the hour count. For example, 90061 s is 1 day
    ''' 1 h 1 min 1 s, which gives "25:01". Hours are padded to at least two digits but never cut.
    ''' </summary>
    Public Shared Function ConvertSecondsToHHMM(ByVal iSeconds As Long, Optional bShowPlusSign As Boolean = False) As String
        Dim tTimeStampAsTimeSpan As TimeSpan = TimeSpan.FromSeconds(iSeconds)

        Dim strHHMM As String = ""

        Dim iHours As Integer = tTimeStampAsTimeSpan.Hours

        If tTimeStampAsTimeSpan.Days <> 0 Then
            iHours = iHours + tTimeStampAsTimeSpan.Days * 24
        End If

        strHHMM = Math.Abs(iHours).ToString.PadLeft(2, "0"c) & ":" & Math.Abs(tTimeStampAsTimeSpan.Minutes).ToString.PadLeft(2, "0"c)

        ' For a negative span every TimeSpan component is negative. So -5400 gives Hours -1 and
        ' Minutes -30, shown as "-01:30", and -1800 gives "-00:30". A plus sign is added only for
        ' non-negative values, so 0 gives "+00:00" when requested.
        If iHours < 0 Or tTimeStampAsTimeSpan.Minutes < 0 Then
            strHHMM = "-" & strHHMM
        ElseIf bShowPlusSign Then
            strHHMM = "+" & strHHMM
        End If

        Return strHHMM
    End Function

    Public Shared Function ConvertHHMMToSeconds(ByVal strHHMM As String) As Nullable(Of Integer)
        ConvertHHMMToSeconds = Nothing

        ' A comma marks fractional hours, converted by ConvNullableDec and multiplied by 3600.
        ' Nothing stays Nothing through the multiplication.
        If strHHMM.Contains(",") Then
            Dim dHoursAsFloat As Nullable(Of Decimal) = Conversions.ConvNullableDec(strHHMM)
            Dim dSecondsInAnHour As Decimal = CDec(3600)
            Dim ltotalSecondsAsFloat As Nullable(Of Decimal) = dHoursAsFloat * dSecondsInAnHour

            ConvertHHMMToSeconds = Conversions.ConvNullableInt(ltotalSecondsAsFloat)
        ElseIf strHHMM.Contains(":") Then
            ' Only the first two parts are used, so "1:30:45" gives 5400 and any seconds are
            ' ignored. A missing or unreadable part counts as 0, so "5:" gives 18000.
            Dim hhmm() As String = strHHMM.Split(":"c)
            If hhmm.Count > 1 Then
                Dim iHours As Integer = Conversions.ConvInt(hhmm(0), 0)
                Dim iMinutes As Integer = Conversions.ConvInt(hhmm(1), 0)

                ' A negative hour part, "-0" too, makes the minutes negative, so "-1:30" gives
                ' -5400 rather than -1800, and "-0:30" gives -1800.
                If iHours < 0 Or hhmm(0).TrimStart().StartsWith("-") Then
                    iMinutes = -iMinutes
                End If

                ConvertHHMMToSeconds = iHours * 3600 + iMinutes * 60

            End If
        Else
            ' Plain text counts as whole hours, so "2" gives 7200. If ConvNullableInt returns
            ' Nothing, the result is Nothing.
            Dim iSecondsInAnHour As Integer = 3600

            ConvertHHMMToSeconds = Conversions.ConvNullableInt(strHHMM) * iSecondsInAnHour
        End If

    End Function

    ''' <summary>
    ''' Returns two-letter weekday abbreviations, MA for Monday through SU for Sunday. The Else
    ''' branch is reached only by a DayOfWeek value outside the seven days.
    ''' </summary>
    Public Shared Function GetDateNameShort(ByVal dtDate As Date) As String
        Select Case dtDate.DayOfWeek
            Case DayOfWeek.Monday
                Return "MA"
            Case DayOfWeek.Tuesday
                Return "TI"
            Case DayOfWeek.Wednesday
                Return "KE"
            Case DayOfWeek.Thursday
                Return "TO"
            Case DayOfWeek.Friday
                Return "PE"
            Case DayOfWeek.Saturday
                Return "LA"
            Case DayOfWeek.Sunday
                Return "SU"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The target folder is created when missing, and an existing file of the same name in it is
    ''' overwritten. The target path joins ChkDir's trailing backslash with a forward slash before
    ''' the file name.
    ''' </summary>
    Public Shared Sub MoveFile(ByVal strFileLocation As String, ByVal strTargetFolder As String)
        If Not My.Computer.FileSystem.DirectoryExists(strTargetFolder) Then
            My.Computer.FileSystem.CreateDirectory(strTargetFolder)
        End If

        Dim strTargetLocation As String = Common.ChkDir(strTargetFolder) & "/" & Path.GetFileName(strFileLocation)

        My.Computer.FileSystem.MoveFile(strFileLocation, strTargetLocation, True)
    End Sub

    Public Shared Sub CopyFile(ByVal strFileLocation As String, ByVal strTargetFolder As String)
        If Not My.Computer.FileSystem.DirectoryExists(strTargetFolder) Then
            My.Computer.FileSystem.CreateDirectory(strTargetFolder)
        End If

        ' Builds the same target path as MoveFile and overwrites in the same way, but the source
        ' file stays where it is.
        Dim strTargetLocation As String = Common.ChkDir(strTargetFolder) & "/" & Path.GetFileName(strFileLocation)

        My.Computer.FileSystem.CopyFile(strFileLocation, strTargetLocation, True)
    End Sub

    ''' <summary>
    ''' Opens a file, folder or web address in the program the system associates with it: on Windows
    ''' through the shell, elsewhere through xdg-open. A file or folder goes to xdg-open by its full
    ''' path, where MONO_IOMAP has turned the program's backslashes into slashes. A target that is
    ''' neither an existing file or folder nor a web address (a URI such as http:, https: or mailto:)
    ''' fails as Process.Start fails on Windows for a missing file, before xdg-open is started.
    ''' </summary>
    Public Shared Sub OpenWithDefaultProgram(ByVal strTarget As String)
        ' Win32NT covers the NT-based Windows versions, and every other platform takes the
        ' xdg-open branch.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Process.Start(strTarget)
        Else
            Dim oUri As Uri = Nothing
            If File.Exists(strTarget) OrElse Directory.Exists(strTarget) Then
                strTarget = Path.GetFullPath(strTarget)
            ElseIf Not Uri.TryCreate(strTarget, UriKind.Absolute, oUri) OrElse oUri.IsFile Then
                Throw New System.ComponentModel.Win32Exception(2) ' ERROR_FILE_NOT_FOUND
            End If
            ' The target is wrapped in quotes so a path with spaces reaches xdg-open as one
            ' argument. UseShellExecute False starts xdg-open directly, and the call does not wait
            ' for it to finish.
            Process.Start(New ProcessStartInfo("xdg-open", """" & strTarget & """") With {.UseShellExecute = False})
        End If
    End Sub

End Class
