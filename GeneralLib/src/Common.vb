Imports System.Data.SqlClient
Imports System.Text
Imports System.Configuration
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Every member is Shared, so the connection settings below are process-wide: one call to a setter
''' changes the strings that every later connection-string builder returns.
''' </summary>
Public Class Common

    ''' <summary>
    ''' The value picks which file WriteToLog appends to; each type gets its own file named after
    ''' the product with the member name as suffix.
    ''' </summary>
    Public Enum enmLogType
        ErrorLog = 0
        ImportLog = 1
        ExportLog = 2
        DebugLog = 3
        GeneralLog = 4
    End Enum

    Public Shared g_oCommonDatabaseConnection As SqlConnection = Nothing
    Public Shared g_oDatabaseConnection As SqlConnection = Nothing
    Public Shared g_strDatabaseConnectionString As String = ""
    Public Shared g_strCommonDatabaseConnectionString As String = ""


    '****************
    'SESSION VARIABLETS
    '****************

    Public Shared g_strCurrentSqlServer As String = ""
    ''' <summary>
    ''' These primary settings are written by SetDatabaseConnection and read by
    ''' GetDatabaseConnectionString, so that setter must run before any primary connection string is
    ''' built.
    ''' </summary>
    Public Shared g_strCurrentDatabase As String = ""
    Public Shared g_strCurrentUserName As String = ""
    Public Shared g_strCurrentPassword As String = ""

    ''' <summary>
    ''' The secondary settings are written only by SetDatabaseConnectionSecondary and read only by
    ''' GetDatabaseConnectionSecondaryString, so they are independent of the primary ones.
    ''' </summary>
    Public Shared g_strSecondaryCurrentSqlServer As String = ""
    Public Shared g_strSecondaryCurrentDatabase As String = ""
    Public Shared g_strSecondaryCurrentUserName As String = ""
    Public Shared g_strSecondaryCurrentPassword As String = ""


    ''' <summary>
    ''' No method in this class assigns the common server or credentials; callers set these fields
    ''' directly before GetNovaConnectionString is used, and the database name has a fixed default.
    ''' </summary>
    Public Shared g_strCommonSqlServer As String = ""
    Public Shared g_strCommonDatabase As String = "NOVA"
    Public Shared g_strCommonUserName As String = ""
    Public Shared g_strCommonPassword As String = ""


    Public Shared Function CurrentSqlServer() As String
        Return g_strCurrentSqlServer
    End Function
    Public Shared Function CurrentDatabase() As String
        Return g_strCurrentDatabase
    End Function
    Public Shared Function CurrentUserName() As String
        Return g_strCurrentUserName
    End Function
    Public Shared Function CurrentPassword() As String

        Return g_strCurrentPassword
    End Function
    ''' <summary>
    ''' Trims and stores the values without opening anything. A Nothing argument throws on Trim
    ''' before any field is changed, but a later failing argument leaves earlier fields already
    ''' updated.
    ''' </summary>
    Public Shared Sub SetDatabaseConnection(ByVal strSqlServer As String, ByVal strDatabase As String, ByVal strUserName As String, ByVal strPassword As String)

        'Luodaan yhteys tietokantaan kayttaen annettuja parametreja
        g_strCurrentSqlServer = strSqlServer.Trim()
        g_strCurrentDatabase = strDatabase.Trim()
        g_strCurrentUserName = strUserName.Trim()

        g_strCurrentPassword = strPassword.Trim()

    End Sub
    ''' <summary>
    ''' Same as SetDatabaseConnection, but for the secondary settings; the primary settings are left
    ''' untouched.
    ''' </summary>
    Public Shared Sub SetDatabaseConnectionSecondary(ByVal strSqlServer As String, ByVal strDatabase As String, ByVal strUserName As String, ByVal strPassword As String)

        'Luodaan yhteys tietokantaan kayttaen annettuja parametreja
        g_strSecondaryCurrentSqlServer = strSqlServer.Trim()
        g_strSecondaryCurrentDatabase = strDatabase.Trim()
        g_strSecondaryCurrentUserName = strUserName.Trim()

        g_strSecondaryCurrentPassword = strPassword.Trim()

    End Sub


    ''' <summary>
    ''' Uses only its arguments and never the shared fields. The test compares the untrimmed
    ''' password, so a password of only spaces selects SQL login and is then trimmed to an empty
    ''' password.
    ''' </summary>
    Public Shared Function CreateDatabaseConnectionString(ByVal strSqlServer As String, ByVal strDatabase As String, ByVal strUserName As String, ByVal strPassword As String) As String

        Dim strReturnValue As String

        'Luodaan yhteys tietokantaan kayttaen annettuja parametreja
        If strPassword = "" Then

            strReturnValue = "Server=" & strSqlServer.Trim() & ";Integrated Security=True" _
                & ";Database=" & strDatabase.Trim() & ";Connection Timeout=30;"

        Else

            strReturnValue = "Server=" & strSqlServer.Trim() & ";Integrated Security=False" _
                & ";Database=" & strDatabase.Trim() & ";User ID=" & strUserName.Trim() & ";Password=" & strPassword.Trim() & ";Connection Timeout=30;"
        End If

        Return strReturnValue

    End Function

    ''' <summary>
    ''' An empty argument falls back to the current database, so the same server and credentials can
    ''' be pointed at another database by name.
    ''' </summary>
    Public Shared Function GetDatabaseConnectionString(Optional ByVal strDatabase As String = "") As String

        Dim strReturnValue As String

        If strDatabase = "" Then
            strDatabase = g_strCurrentDatabase
        End If


        ' An empty stored password switches to Windows integrated security, and the stored user
        ' name is then ignored. A non-empty password emits User ID and Password with a 30 second
        ' connect timeout.
        If g_strCurrentPassword.Trim() = "" Then

            strReturnValue = "Server=" & g_strCurrentSqlServer & ";Integrated Security=True" _
                & ";Database=" & strDatabase & ";Connection Timeout=30;"

        Else

            strReturnValue = "Server=" & g_strCurrentSqlServer & ";Integrated Security=False" _
                & ";Database=" & strDatabase & ";User ID=" & g_strCurrentUserName & ";Password=" & g_strCurrentPassword & ";Connection Timeout=30;"
        End If

        Return strReturnValue

    End Function
    ''' <summary>
    ''' Mirrors GetDatabaseConnectionString over the secondary fields, but uses a 6000 second
    ''' connect timeout instead of 30.
    ''' </summary>
    Public Shared Function GetDatabaseConnectionSecondaryString(Optional ByVal strDatabase As String = "") As String

        Dim strReturnValue As String

        If strDatabase = "" Then
            strDatabase = g_strSecondaryCurrentDatabase
        End If


        If g_strSecondaryCurrentPassword.Trim() = "" Then

            strReturnValue = "Server=" & g_strSecondaryCurrentSqlServer & ";Integrated Security=True" _
                & ";Database=" & strDatabase & ";Connection Timeout=6000;"

        Else

            strReturnValue = "Server=" & g_strSecondaryCurrentSqlServer & ";Integrated Security=False" _
                & ";Database=" & strDatabase & ";User ID=" & g_strSecondaryCurrentUserName & ";Password=" & g_strSecondaryCurrentPassword & ";Connection Timeout=6000;"
        End If

        Return strReturnValue

    End Function

    ''' <summary>
    ''' Builds the string for the common server from fields that callers set directly; with no
    ''' argument it uses the default common database name. The password test and the timeout match
    ''' the secondary builder.
    ''' </summary>
    Public Shared Function GetNovaConnectionString(Optional ByVal strDatabase As String = "") As String
        Dim strReturnValue As String

        If strDatabase = "" Then
            strDatabase = g_strCommonDatabase
        End If

        If g_strCommonPassword.Trim() = "" Then

            strReturnValue = "Server=" & g_strCommonSqlServer & ";Integrated Security=True" _
                & ";Database=" & strDatabase & ";Connection Timeout=6000;"

        Else

            strReturnValue = "Server=" & g_strCommonSqlServer & ";Integrated Security=False" _
                & ";Database=" & strDatabase & ";User ID=" & g_strCommonUserName & ";Password=" & g_strCommonPassword & ";Connection Timeout=6000;"
        End If
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Returns an unopened connection that the caller owns. Setting ConnectionString parses the
    ''' text, so a malformed string raises the exception here, and it is rethrown to the caller.
    ''' </summary>
    Public Shared Function CreateDatabaseConnection(ByVal strConnectionString As String) As SqlConnection

        Dim oReturnValue As SqlConnection

        Try

            oReturnValue = New SqlConnection()
            oReturnValue.ConnectionString = strConnectionString

        Catch ex As Exception
            Throw ex
        End Try

        Return oReturnValue

    End Function

    ''' <summary>
    ''' Each call returns a new, unopened connection built from the current primary settings. The
    ''' caller must open and dispose it.
    ''' </summary>
    Public Shared Function GetDatabaseConnection() As SqlConnection

        Dim oReturnValue As SqlConnection

        Try

            ' Only the first call stores its connection in the shared field; later calls leave
            ' that field as it is.
            If g_oDatabaseConnection Is Nothing Then

                oReturnValue = New SqlConnection()
                oReturnValue.ConnectionString = GetDatabaseConnectionString()

                g_oDatabaseConnection = oReturnValue

            Else

                oReturnValue = New SqlConnection()
                oReturnValue.ConnectionString = GetDatabaseConnectionString()


            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return oReturnValue

    End Function
    ''' <summary>
    ''' AndAlso stops before State is read, so a Nothing argument returns False instead of throwing.
    ''' </summary>
    Public Shared Function DatabaseConnectionIsOpen(ByVal oSqlConnection As SqlConnection) As Boolean
        Return ((Not (oSqlConnection Is Nothing)) AndAlso (oSqlConnection.State = ConnectionState.Open))
    End Function


    ''' <summary>
    ''' A CommandTimeout of 0 lets the command run with no time limit. The connection is only
    ''' attached here, not opened.
    ''' </summary>
    Public Shared Function GetSqlCommand(ByVal oSqlConnection As SqlConnection, ByVal strSqlCommand As String) As SqlCommand

        Dim oReturnValue As SqlCommand

        oReturnValue = New SqlCommand()
        oReturnValue.Connection = oSqlConnection
        oReturnValue.CommandText = strSqlCommand
        oReturnValue.CommandTimeout = 0
        oReturnValue.CommandType = CommandType.Text

        Return oReturnValue

    End Function
    Public Shared Function GetSqlCommand(ByVal oSqlConnection As SqlConnection, ByVal strSqlCommand As String, ByVal enmCommandType As System.Data.CommandType) As SqlCommand

        Dim oReturnValue As SqlCommand

        oReturnValue = New SqlCommand()
        oReturnValue.Connection = oSqlConnection
        oReturnValue.CommandText = strSqlCommand
        oReturnValue.CommandTimeout = 0
        oReturnValue.CommandType = enmCommandType

        Return oReturnValue

    End Function
    ''' <summary>
    ''' The transaction must belong to the same connection. SqlClient rejects a command whose
    ''' transaction does not match its open connection when it executes.
    ''' </summary>
    Public Shared Function GetSqlCommand(ByVal oSqlConnection As SqlConnection, ByVal strSqlCommand As String, ByVal enmCommandType As System.Data.CommandType, ByVal oSqlTransaction As SqlTransaction) As SqlCommand

        Dim oReturnValue As SqlCommand

        oReturnValue = New SqlCommand()
        oReturnValue.Connection = oSqlConnection
        oReturnValue.Transaction = oSqlTransaction
        oReturnValue.CommandText = strSqlCommand
        oReturnValue.CommandTimeout = 0
        oReturnValue.CommandType = enmCommandType

        Return oReturnValue

    End Function

    ''' <summary>
    ''' The connection must already be open. The result is the affected-row count from
    ''' ExecuteNonQuery, and any SQL error propagates to the caller.
    ''' </summary>
    Public Shared Function ExecuteSQL(ByVal oSqlConnection As SqlConnection, ByVal strSQL As String) As Long

        Dim lRecords As Integer = 0

        ExecuteSQL = lRecords

        'Alustetaan komento.
        Dim com As New SqlCommand(strSQL, oSqlConnection)
        ' A timeout of 0 means no limit, so long scripts run by RunScripts are not cut off.
        com.CommandTimeout = 0

        'Avataan yhteys ja muodostetaan tietoluettelo.
        lRecords = com.ExecuteNonQuery()
        ExecuteSQL = lRecords

    End Function
    ''' <summary>
    ''' Opens a throwaway connection to the current server and reads one row from a trivial query.
    ''' An empty name tests the current database.
    ''' </summary>
    Public Shared Function TestDatabaseConnection(Optional ByVal strDatabasename As String = "") As Boolean
        Try
            Dim oConnection As SqlConnection
            Dim oCommand As SqlCommand

            oConnection = New SqlConnection()
            oConnection.ConnectionString = GetDatabaseConnectionString(strDatabasename)

            ' The query only needs to run; its value is never inspected.
            oCommand = Common.GetSqlCommand(oConnection, "SELECT @@datefirst")

            Using oConnection
                oConnection.Open()

                Using MissatiliSQLDataReader As SqlDataReader = oCommand.ExecuteReader()
                    MissatiliSQLDataReader.Read()
                    Return True
                End Using
            End Using

        Catch ex As Exception

            ' Any failure along the way, such as an unknown server, a failed login or a missing
            ' database, is reported as False rather than thrown.
            Return False


        End Try
    End Function

    ''' <summary>
    ''' Same probe as TestDatabaseConnection, but for an arbitrary string. A malformed string throws
    ''' while the ConnectionString property is set, which the Catch also turns into False.
    ''' </summary>
    Public Shared Function TestDatabaseConnectionString(ByVal strConnectionString As String) As Boolean

        Try
            Dim oConnection As SqlConnection
            Dim oCommand As SqlCommand

            oConnection = New SqlConnection()
            oConnection.ConnectionString = strConnectionString

            oCommand = Common.GetSqlCommand(oConnection, "SELECT @@datefirst")


            Using oConnection
                oConnection.Open()


                Using MissatiliSQLDataReader As SqlDataReader = oCommand.ExecuteReader()

                    MissatiliSQLDataReader.Read()

                    Return True

                End Using
            End Using

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Nothing or DBNull return the default. Otherwise "true" and "false" match in any case, and
    ''' anything else goes through ConvInt, so "1" gives True, "0" gives False, and "yes" gives
    ''' False rather than the default.
    ''' </summary>
    Public Shared Function ConvBool(ByVal oValue As Object, Optional ByVal bDefaultValue As Boolean = False) As Boolean

        Dim bReturnValue As Boolean

        bReturnValue = bDefaultValue

        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) Then

            If (oValue.ToString().ToUpper() = "TRUE") Then
                bReturnValue = True
            ElseIf (oValue.ToString().ToUpper() = "FALSE") Then
                bReturnValue = False
            Else
                ' ConvInt falls back to 0 on text it cannot convert, so non-numeric text counts as
                ' False.
                bReturnValue = (ConvInt(oValue.ToString(), 0) <> 0)
            End If

        End If

        Return bReturnValue

    End Function

    ''' <summary>
    ''' Builds the same filter as ConvertToSQL with the field wrapped in braces. Every single quote
    ''' in the result becomes a double quote, so 'A' becomes "A".
    ''' </summary>
    Public Shared Function ConvertToCRW(ByVal strData As String, ByVal strFieldname As String, Optional ByVal iDatatype As Integer = 0) As String

        Dim strValue As String

        strValue = ConvertToSQL(strData, "{" & strFieldname & "}", iDatatype)
        ' This runs after ConvertToSQL, so the literal delimiters that function added are switched
        ' as well.
        strValue = Replace(strValue, "'", """")

        Return strValue

    End Function

    ''' <summary>
    ''' Turns a comma-separated list of values and ranges into OR-joined conditions on strField,
    ''' wrapped in one pair of parentheses. iType 0 means numeric and leaves values unquoted; any
    ''' other iType quotes values with single quotes.
    ''' </summary>
    Public Shared Function ConvertToSQL(ByVal strLimits As String, ByVal strField As String, Optional ByVal iType As Integer = 0) As String

        Dim lBegin As Integer
        Dim lCount As Integer
        Dim lPosition As Integer
        Dim strSQL As String
        Dim strValue As String
        Dim strLeftValue As String
        Dim astrValue(0 To 255) As String

        strSQL = ""

        ' For numeric input both quote kinds are removed. For text input single quotes become
        ' double quotes, so a quoted token can later be recognised by its double quotes.
        If iType <> 0 Then
            strLimits = strLimits.Replace("'"c, """"c)

        Else
            strLimits = strLimits.Replace("'", "")
            strLimits = strLimits.Replace("""", "")
        End If

        If iType = 0 Then
            strValue = ""
        Else
            strValue = "'"
        End If


        ' Split replaces the preallocated array, so the number of tokens is not limited by its
        ' size.
        astrValue = strLimits.Split(","c)

        For lCount = 0 To UBound(astrValue)

            astrValue(lCount) = astrValue(lCount).Trim()

            ' An empty token ends the loop, so in "1,,3" the value 3 is ignored.
            If astrValue(lCount) = "" Then Exit For

            'jos ei ole ensimmäinen kierros jätetään väliin
            If strSQL <> "" Then
                strSQL = strSQL & " OR "

            End If

            ' A dash at position 1, as in "-5", is not treated as a range, so a negative number
            ' falls through to the single-value branches.
            lPosition = InStr(astrValue(lCount), "-")

            ' This finds a quoted range such as "5"-"10". For that token the position is 3, so
            ' Left keeps "5" and Mid from position 5 keeps "10".
            lBegin = InStr(astrValue(lCount), """-""") 'hae onko hipsujen sisällä

            ' A range needs the dash strictly inside the token. "5-10" qualifies, while "5-" has
            ' the dash at the last position and is treated as a single value.
            If lPosition > 1 And lPosition < Len(astrValue(lCount)) Then

                ' Numeric input has all quotes stripped, so only text input can reach this
                ' quoted-token branch.
                If astrValue(lCount).StartsWith(Chr(34)) And _
                    astrValue(lCount).EndsWith(Chr(34)) Then

                    '|id ""5-10""
                    If lBegin <> 0 Then

                        ' The quoted bounds keep their own double quotes as delimiters, giving
                        ' (F>="5" AND F<="10").
                        strSQL = strSQL & "(" & strField & ">=" & Left(astrValue(lCount), lBegin).Trim() & _
                                " AND " & strField & "<=" & Mid(astrValue(lCount), lBegin + 2).Trim() & ")"

                    Else

                        ' A quoted token without the quoted-dash pattern, such as "A-B", is one
                        ' literal. Its quotes are replaced by strValue, giving F='A-B'.
                        strSQL = strSQL & strField & "=" & strValue & astrValue(lCount).Replace("""", "").Trim() & strValue

                    End If
                Else
                    ' For "5-10" with iType 0 this gives (F>=5 AND F<=10). With a text iType it
                    ' gives (F>='5' AND F<='10').
                    strSQL = strSQL & "(" & strField & ">=" & strValue & Trim(Left(astrValue(lCount), lPosition - 1)) & _
                            strValue & " AND " & strField & "<=" & strValue & Trim(Mid(astrValue(lCount), lPosition + 1)) & strValue & ")"

                End If

            ElseIf iType = 0 Then

                ' Val reads the leading number and Str adds a leading space, which Trim removes.
                ' "12x" becomes F=12, "-5" becomes F=-5, and "abc" becomes F=0.
                strSQL = strSQL & strField & "=" & Trim(Str(Val(astrValue(lCount))))

            Else
                ' A "*" turns a text token into a prefix match, except when the braced field name
                ' ends in PROJEKTI} or PROJECT}. Only ConvertToCRW adds those braces. For example,
                ' "AB*" gives Left(F,2)='AB'.
                If ((Right(UCase(strField), 9) <> "PROJEKTI}") And (Right(UCase(strField), 8) <> "PROJECT}")) And InStr(1, astrValue(lCount), "*") <> 0 Then

                    strLeftValue = Left(astrValue(lCount), InStr(1, astrValue(lCount), "*") - 1)
                    strSQL = strSQL & "Left(" & strField & "," & Len(strLeftValue) & ")=" & strValue & strLeftValue & strValue

                Else
                    ' A token already wrapped in double quotes is emitted without adding single
                    ' quotes, so its own quotes act as the delimiters.
                    If Left(astrValue(lCount), 1) = """" And Right(astrValue(lCount), 1) = """" Then
                        strValue = ""
                    End If

                    strSQL = strSQL & strField & "=" & strValue & Trim(astrValue(lCount)) & strValue
                    ' The delimiter is reset after each text token, so the previous line affects
                    ' only the current token.
                    strValue = "'"

                End If

            End If

        Next

        ' An empty or blank list yields "()".
        Return "(" & strSQL & ")"

    End Function

    ''' <summary>
    ''' The output has no zero padding and no time part: day 5 of month 3 gives "5.3." followed by
    ''' the year.
    ''' </summary>
    Public Shared Function RemoveTime(ByVal dtPaivays As Date) As String
        Return Day(dtPaivays) & "." & Month(dtPaivays) & "." & Year(dtPaivays)
    End Function

    ''' <summary>
    ''' Nothing and DBNull give the default; any other value is converted to text and trimmed.
    ''' </summary>
    Public Shared Function ConvStr(ByVal oValue As Object, Optional ByVal strDefaultValue As String = "") As String
        Dim strReturnValue As String

        strReturnValue = strDefaultValue

        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) Then

            strReturnValue = oValue.ToString().Trim()

        End If

        Return strReturnValue
    End Function

    ''' <summary>
    ''' Nothing, DBNull and any value that CType cannot convert to Integer, such as "abc" or an
    ''' overflowing number, all return iDefaultValue.
    ''' </summary>
    Public Shared Function ConvInt(ByVal oValue As Object, Optional ByVal iDefaultValue As Integer = 0) As Integer

        Dim iReturnValue As Integer

        iReturnValue = iDefaultValue

        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) Then

            Try

                ' CType converts numeric strings as well as numbers, so "42" becomes 42.
                iReturnValue = CType(oValue, Integer)

            Catch
                Return iDefaultValue
            End Try


        End If

        Return iReturnValue

    End Function

    ''' <summary>
    ''' Returns Nothing instead of throwing for Nothing, DBNull, non-date values and the two extreme
    ''' DateTime values.
    ''' </summary>
    Public Shared Function ConvDate(ByVal oValue As Object) As System.Nullable(Of Date)

        Dim dtReturnValue As System.Nullable(Of Date)

        dtReturnValue = Nothing

        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) AndAlso IsDate(oValue) Then

            ' The comparisons are strict, so DateTime.MinValue and DateTime.MaxValue themselves
            ' also map to Nothing.
            If CType(oValue, Date) > DateTime.MinValue And CType(oValue, Date) < DateTime.MaxValue Then
                dtReturnValue = CType(oValue, Date)
            End If

        End If

        Return dtReturnValue

    End Function


    ''' <summary>
    ''' Nothing, DBNull and unparsable text all return 0.
    ''' </summary>
    Public Shared Function ConvDec(ByVal oValue As Object) As Decimal

        Dim decReturnValue As Decimal
        decReturnValue = 0.0

        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) Then

            Try

                ' Commas are turned into dots and the text is parsed with the invariant culture,
                ' so both "1,5" and "1.5" give 1.5. "1.234,5" becomes "1.234.5", which fails and
                ' gives 0.
                decReturnValue = Decimal.Parse(oValue.ToString().Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)

            Catch
            End Try

        End If

        Return decReturnValue

    End Function

    ''' <summary>
    ''' Nothing, DBNull or text that does not parse as a Guid leave the default Guid value in place.
    ''' </summary>
    Public Shared Function ConvGuid(ByVal oValue As Object) As Guid

        Dim guidReturnValue As Guid

        guidReturnValue = Nothing

        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) Then

            Try

                guidReturnValue = New Guid(oValue.ToString())

            Catch
            End Try

        End If

        Return guidReturnValue

    End Function

    ''' <summary>
    ''' Unlike ConvDec, Nothing and DBNull give an empty result, while text that does not parse
    ''' still gives 0.
    ''' </summary>
    Public Shared Function ConvNullableDec(ByVal oValue As Object) As System.Nullable(Of Decimal)

        Dim decReturnValue As System.Nullable(Of Decimal)
        decReturnValue = Nothing

        If (oValue Is Nothing Or IsDBNull(oValue)) Then
            Return decReturnValue
        End If

        decReturnValue = ConvDec(oValue)

        Return decReturnValue

    End Function

    ''' <summary>
    ''' Nothing and DBNull give an empty result; a value ConvInt cannot convert gives 0 rather than
    ''' Nothing.
    ''' </summary>
    Public Shared Function ConvNullableInt(ByVal oValue As Object) As System.Nullable(Of Integer)
        Dim iReturnValue As System.Nullable(Of Integer)
        iReturnValue = Nothing

        If (oValue Is Nothing Or IsDBNull(oValue)) Then
            Return iReturnValue

        End If

        iReturnValue = ConvInt(oValue, 0)

        Return iReturnValue
    End Function

    ''' <summary>
    ''' Ensures a trailing backslash so a file name can be appended directly. "C:\Temp" gives
    ''' "C:\Temp\". When a backslash is already there, the input is returned as given, without
    ''' trimming.
    ''' </summary>
    Public Shared Function ChkDir(ByVal strDirectory As String) As String

        Dim strReturnValue As String

        strReturnValue = strDirectory

        If Right(strDirectory.Trim, 1) <> "\" Then
            strReturnValue = strDirectory.Trim & "\"
        End If

        Return strReturnValue

    End Function
    'Funktiolla palautetaan applikaation polku
    Public Shared Function ApplicationPath() As String
        ' The path goes through ChkDir, so callers can append a file name without a separator.
        Return ChkDir(My.Application.Info.DirectoryPath())
    End Function

#Region " User's special directories "
    'Funktiolla palautetaan käyttäjän  temp-poluttiedoston polku
    Public Shared Function UserTempDirectory() As String
        Return ChkDir(My.Computer.FileSystem.SpecialDirectories.Temp())
    End Function

    'Funktiolla palautetaan käyttäjän  mydocuments-polkuttiedoston polku
    Public Shared Function MyDocumentsDirectory() As String
        Return ChkDir(My.Computer.FileSystem.SpecialDirectories.MyDocuments())
    End Function

#End Region

    ''' <summary>
    ''' Only this builder and the nullable Int and Datetime builders turn Nothing into DBNull. The
    ''' other builders pass the value through unchanged.
    ''' </summary>
    Public Shared Function CreateVarCharParameter(ByVal strParameterName As String, ByVal iSize As Integer, ByVal oValue As Object) As SqlParameter

        If oValue Is Nothing Then
            oValue = DBNull.Value
        End If

        Return _CreateNewParameter(SqlDbType.VarChar, strParameterName, oValue, iSize)

    End Function


    Public Shared Function CreateIntParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter

        Return _CreateNewParameter(SqlDbType.Int, strParameterName, oValue, 4)

    End Function

    ''' <summary>
    ''' A Nullable(Of Integer) without a value arrives here boxed as Nothing, so it becomes a
    ''' database NULL.
    ''' </summary>
    Public Shared Function CreateNullableIntParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter
        If oValue Is Nothing Then
            Return CreateIntParameter(strParameterName, DBNull.Value)
        Else
            Return CreateIntParameter(strParameterName, oValue)
        End If

    End Function


    Public Shared Function CreateMoneyParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter

        Return _CreateNewParameter(SqlDbType.Money, strParameterName, oValue, 8)

    End Function

    Public Shared Function CreateBitParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter

        Return _CreateNewParameter(SqlDbType.Bit, strParameterName, oValue, 2)

    End Function

    Public Shared Function CreateTextParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter

        Return _CreateNewParameter(SqlDbType.Text, strParameterName, oValue, 0)

    End Function

    Public Shared Function CreateDecimalParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter

        Return _CreateNewParameter(SqlDbType.Decimal, strParameterName, oValue, 0)

    End Function
    ''' <summary>
    ''' Nothing becomes DBNull. A Date? that holds a value arrives boxed as a plain Date and is
    ''' passed through.
    ''' </summary>
    Public Shared Function CreateDatetimeParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter


        If oValue Is Nothing Then
            oValue = DBNull.Value

        ElseIf oValue.GetType.IsGenericType Then

            Dim d As Date? = DirectCast(oValue, Date?)
            If d.HasValue Then oValue = DirectCast(oValue, Date?).Value

        End If


        Return _CreateNewParameter(SqlDbType.DateTime, strParameterName, oValue, 4)

    End Function

    Public Shared Function CreateGuidParameter(ByVal strParameterName As String, ByVal oValue As Object) As SqlParameter

        Return _CreateNewParameter(SqlDbType.UniqueIdentifier, strParameterName, oValue, 0)

    End Function

    ''' <summary>
    ''' The one place that assembles parameters. Every public Create builder supplies the SQL type
    ''' and size, and the parameter keeps the default input direction.
    ''' </summary>
    Private Shared Function _CreateNewParameter(ByVal enmSqlDbType As SqlDbType, ByVal strParameterName As String, ByVal oValue As Object, ByVal iSize As Integer) As SqlParameter
        Dim oParameter As New SqlParameter()

        oParameter.SqlDbType = enmSqlDbType
        oParameter.ParameterName = strParameterName
        oParameter.Value = oValue
        oParameter.Size = iSize

        Return oParameter
    End Function

    ''' <summary>
    ''' Runs a script file batch by batch on the given connection. It opens the connection if needed
    ''' and leaves it open afterwards.
    ''' </summary>
    Public Shared Sub RunScripts(ByVal oSqlConnection As SqlConnection, ByVal strFilename As String)
        Dim n As Long
        Dim oSQLCommand As SqlCommand
        Dim astrSQLString() As String
        Dim strScriptFile As String = ""
        Dim i As Integer

        ' A missing file leaves the script empty, so nothing runs and no error is raised.
        If System.IO.File.Exists(strFilename) Then
            strScriptFile = My.Computer.FileSystem.ReadAllText(strFilename, System.Text.Encoding.Default)
        End If

        ' ExecuteSQL needs an open connection, so the connection is opened here before any batch
        ' runs.
        If oSqlConnection.State <> ConnectionState.Open Then
            oSqlConnection.Open()
        End If

        oSQLCommand = GetSqlCommand(oSqlConnection, strScriptFile, CommandType.Text)

        'killataan go-rivien ja go-välin tyhjien kappaleitten yli
        astrSQLString = Split(strScriptFile, vbCrLf + "GO", -1, CompareMethod.Text)

        Try

            For i = 0 To UBound(astrSQLString)

                ' Batches run in file order with no enclosing transaction. The first failing batch
                ' stops the loop, and earlier batches stay applied. For example, "A" CRLF "GO"
                ' CRLF "B" splits into "A" and CRLF "B".
                If astrSQLString(i) <> "" Then
                    n = ExecuteSQL(oSqlConnection, astrSQLString(i))
                End If

            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "Logging"

    ''' <summary>
    ''' Appends strValue plus CRLF to a file in My Documents. The file name is the product name
    ''' followed by the log type; WriteAllText creates the file when it is missing, and I/O errors
    ''' propagate.
    ''' </summary>
    Public Shared Sub WriteToLog(ByVal enmType As enmLogType, ByVal strValue As String)

        Select Case enmType
            Case enmLogType.ErrorLog
                My.Computer.FileSystem.WriteAllText(Common.MyDocumentsDirectory() & My.Application.Info.ProductName & "ErrorLog.txt", strValue & vbCrLf, True)
            Case enmLogType.ImportLog
                My.Computer.FileSystem.WriteAllText(Common.MyDocumentsDirectory() & My.Application.Info.ProductName & "ImportLog.txt", strValue & vbCrLf, True)
            Case enmLogType.ExportLog
                My.Computer.FileSystem.WriteAllText(Common.MyDocumentsDirectory() & My.Application.Info.ProductName & "ExportLog.txt", strValue & vbCrLf, True)
            Case enmLogType.DebugLog
                My.Computer.FileSystem.WriteAllText(Common.MyDocumentsDirectory() & My.Application.Info.ProductName & "DebugLog.txt", strValue & vbCrLf, True)
            Case enmLogType.GeneralLog
                My.Computer.FileSystem.WriteAllText(Common.MyDocumentsDirectory() & My.Application.Info.ProductName & "GeneralLog.txt", strValue & vbCrLf, True)
        End Select

    End Sub


#End Region

    ''' <summary>
    ''' Returns the adjustment to the nearest multiple of 0.05, not the rounded value. For 1.23:
    ''' 1.23/5 = 0.246, which rounds to 0.25; times 5 gives 1.25, and 1.25 minus 1.23 gives 0.02.
    ''' </summary>
    Public Shared Function RoundToCent(ByVal dblValue As Double) As Double
        RoundToCent = dblValue
        RoundToCent = Math.Round(Math.Round((dblValue / 5), 2) * 5 - dblValue, 2)
    End Function

    ''' <summary>
    ''' Upper-casing first lets lowercase digits through.
    ''' </summary>
    Public Shared Function FromBase36(ByVal IBase36 As String) As Long 'Converts a base-36 string to a decimal value, throws InvalidCastException for bad characters
        IBase36 = IBase36.ToUpper
        Dim IPow As Long
        Dim IOut As Long
        Dim Base36() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", _
                                  "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", _
                                  "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", _
                                  "X", "Y", "Z"}
        For I = (IBase36.Length - 1) To 0 Step -1
            IPow = Math.Pow(36, IBase36.Length - 1 - I)
            If Base36.Contains(IBase36(I).ToString) Then
                IOut += Array.LastIndexOf(Base36, IBase36(I).ToString) * IPow
            Else
                Throw New InvalidCastException
            End If
        Next
        Return IOut
    End Function

    ''' <summary>
    ''' Builds the digits from least significant to most, prepending each one.
    ''' </summary>
    Public Shared Function ToBase36(ByVal IBase36 As Double) As String 'Converts a decimal value into a base-36 string, accepts positive values only
        Dim Base36() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", _
                                  "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", _
                                  "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", _
                                  "X", "Y", "Z"}
        Dim IConvert As Decimal
        ToBase36 = ""
        ' Any input below 1 skips the loop, so 0 yields an empty string rather than "0".
        Do Until IBase36 < 1
            IConvert = ConvDec(IBase36 Mod 36)
            ToBase36 = Base36(ConvInt(IConvert, 0)) & ToBase36
            Dim lRemainder As Long = 0
            ' Integer division by 36 moves to the next digit. For 71: 71 mod 36 = 35 gives "Z", 71
            ' \ 36 = 1, then 1 gives "1Z", and 0 ends the loop.
            IBase36 = Math.DivRem(Long.Parse(ConvStr(IBase36)), 36, lRemainder)
        Loop
    End Function

    'Funktio palauttaa merkkijonon YYYYMMDD
    Public Shared Function ToYYYYMMDD(ByVal dtDateTime As DateTime) As String
        ' Zero padding keeps the length at eight characters, so the values sort correctly as text.
        Return dtDateTime.Year.ToString("D4") & dtDateTime.Month.ToString("D2") & dtDateTime.Day.ToString("D2")
    End Function

    'Funktio palauttaa merkkijonon HHMMSS
    Public Shared Function ToHHMMSS(ByVal dtDatetime As DateTime) As String
        ' Uses the 24-hour clock with zero padding, so 9:05:07 gives "090507".
        Return dtDatetime.Hour.ToString("D2") & dtDatetime.Minute.ToString("D2") & dtDatetime.Second.ToString("D2")
    End Function
    ''' <summary>
    ''' Hashes the UTF-8 bytes of the string, so non-ASCII text hashes the same on any machine. The
    ''' result is 32 lowercase hex characters.
    ''' </summary>
    Public Shared Function ToMD5(ByVal strString As String) As String

        Dim strMD5 As String = ""
        Dim arrBytes As Byte()
        Dim arrHashValue As Byte()
        Dim objMD5 As System.Security.Cryptography.MD5CryptoServiceProvider


        arrBytes = System.Text.Encoding.UTF8.GetBytes(strString)
        objMD5 = New System.Security.Cryptography.MD5CryptoServiceProvider()
        arrHashValue = objMD5.ComputeHash(arrBytes)

        strMD5 = ByteArrayToString(arrHashValue)


        Return strMD5
    End Function

    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, and the whole string is then lowercased.
    ''' </summary>
    Private Shared Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sb As New System.Text.StringBuilder(arrInput.Length)
        For i As Integer = 0 To arrInput.Length - 1
            sb.Append(arrInput(i).ToString("X2"))
        Next
        Return sb.ToString().ToLower
    End Function

    ''' <summary>
    ''' Returns a fixed subfolder of My Documents with a trailing backslash, creating the folder on
    ''' first use.
    ''' </summary>
    Public Shared Function GetVelvobexFolder() As String

        Dim strPath As String
        Dim bDirExists As Boolean

        strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "Velvobex\"
        bDirExists = My.Computer.FileSystem.DirectoryExists(strPath)

        If Not bDirExists Then
            My.Computer.FileSystem.CreateDirectory(strPath)
        End If

        Return strPath

    End Function

    ''' <summary>
    ''' Expects a file path and creates its directory part. "C:\Data\out.txt" and "C:\Data\" both
    ''' give "C:\Data\". For a root path GetDirectoryName returns Nothing, so the result is just
    ''' "\".
    ''' </summary>
    Public Shared Function CreateFolder(ByVal strPath As String) As String

        Dim bDirExists As Boolean

        strPath = ConvStr(System.IO.Path.GetDirectoryName(strPath), "") & "\"
        bDirExists = My.Computer.FileSystem.DirectoryExists(strPath)

        If Not bDirExists Then
            My.Computer.FileSystem.CreateDirectory(strPath)
        End If

        Return strPath

    End Function

    ''' <summary>
    ''' Searches only direct children. It returns the text of the first matching element, or Nothing
    ''' when there is none.
    ''' </summary>
    Public Shared Function GetXMLElementValue(ByVal oParentElement As XElement, ByVal strElementName As String) As Object
        Dim oReturnValue As Object

        oReturnValue = (From oElement In oParentElement.Elements(strElementName)
                           Select oElement.Value).FirstOrDefault()

        Return oReturnValue
    End Function

    ''' <summary>
    ''' Pads to the full length before cutting, so short strings do not throw. "abcdef" with 3 gives
    ''' "abc"; "ab " with 5 gives "ab", because trailing spaces are trimmed.
    ''' </summary>
    Public Shared Function Truncate(ByVal strString As String, ByVal iMaxLength As Integer) As String

        Return strString.PadRight(iMaxLength).Substring(0, iMaxLength).TrimEnd()

    End Function

    ''' <summary>
    ''' bIsDefaultValue is always True, so each test simply checks the runtime type. Nothing and
    ''' unlisted types return False.
    ''' </summary>
    Public Shared Function IsDefaultValue(ByVal oValue As Object) As Boolean
        Dim bIsDefaultValue As Boolean = True

        If bIsDefaultValue = (TypeOf oValue Is Integer) Then
            ' For Integer values, both 0 and -1 count as unset.
            Return oValue.Equals(New Integer) Or oValue.Equals(-1)
        End If
        If bIsDefaultValue = (TypeOf oValue Is Double) Then
            Return oValue.Equals(New Double)
        End If
        If bIsDefaultValue = (TypeOf oValue Is Long) Then
            Return oValue.Equals(New Long)
        End If
        If bIsDefaultValue = (TypeOf oValue Is Date?) Then
            Return oValue.Equals(New Date?) Or oValue.Equals(GetNewDateTimePickerDateTime())
        End If
        If bIsDefaultValue = (TypeOf oValue Is Date) Then
            ' The empty Date and the picker's minimum date both count as unset, so an untouched
            ' date picker reads as no value.
            Return oValue.Equals(New Date) Or oValue.Equals(GetNewDateTimePickerDateTime())
        End If
        If bIsDefaultValue = (TypeOf oValue Is String) Then
            Return oValue.Equals(String.Empty)
        End If

        Return False
    End Function

    ''' <summary>
    ''' This is the constant that IsDefaultValue treats as an unset date.
    ''' </summary>
    Public Shared Function GetNewDateTimePickerDateTime() As Date
        Return New Date(1753, 1, 1)
    End Function

    ''' <summary>
    ''' Takes the first [Table.Property] token in the tag and returns its property part, so "x
    ''' [Customer.Name] y" gives "Name". A tag without a match returns "".
    ''' </summary>
    Public Shared Function GetPropertyNameFromTag(ByVal strTag As String) As String
        Dim oPropertyNames As New List(Of String)
        Dim oMatches As MatchCollection
        Dim oRegex As Regex

        ' Both parts must be alphanumeric and separated by exactly one dot, so a match always
        ' splits into two parts.
        oRegex = New Regex("(?<TableAndProperty>(\[[a-zA-Z0-9]+\.[a-zA-Z0-9]+\]))")

        oMatches = oRegex.Matches(strTag)

        For Each oMatch As Match In oMatches

            If oMatch.Groups("TableAndProperty") IsNot Nothing AndAlso oMatch.Groups("TableAndProperty").Length > 0 Then

                Dim strTablePropertyName As String

                strTablePropertyName = oMatch.Groups("TableAndProperty").Value

                oPropertyNames.Add(strTablePropertyName)

            End If

        Next

        If oPropertyNames.Count > 0 Then

            Dim strPropertyName As String

            strPropertyName = oPropertyNames(0).Replace("[", "")
            strPropertyName = strPropertyName.Replace("]", "")

            Dim aValues() As String = strPropertyName.Split("."c)

            If aValues.Count > 0 Then
                ' The pattern guarantees a second element, so index 1 is in range whenever a match
                ' was found.
                Return aValues(1)
            End If

        End If

        Return ""
    End Function

#Region "Scheema"

    ''' <summary>
    ''' Opens its own short-lived connection from the given connection's string and returns the
    ''' declared character length of one dbo column. Non-character columns give 0 through ConvInt; a
    ''' missing column throws at Rows(0).
    ''' </summary>
    Public Shared Function GetDatabaseSchema(ByVal oSQLConnection As SqlConnection, ByVal strTableName As String, ByVal strColumnName As String) As Integer

        Dim oSchema As DataTable = Nothing
        Dim iMaxLength As Integer

        Using connection As New SqlConnection(oSQLConnection.ConnectionString)
            connection.Open()

            ' Restriction order is catalog, schema, table, column. Index 0 is left empty so any
            ' catalog matches.
            Dim restrictions(3) As [String]
            restrictions(1) = "dbo"
            restrictions(2) = strTableName
            restrictions(3) = strColumnName

            oSchema = connection.GetSchema("COLUMNS", restrictions)
            iMaxLength = Common.ConvInt(oSchema.Rows(0)("CHARACTER_MAXIMUM_LENGTH"))
            connection.Close()

            Return iMaxLength
        End Using

    End Function

    ''' <summary>
    ''' Reads only the first row, so the table should already hold just the wanted column. Nothing
    ''' or an empty table returns 0.
    ''' </summary>
    Public Shared Function GetFieldLength(ByVal oDatabaseSchema As DataTable, ByVal strColumnName As String) As Integer

        Dim iMaxLength As Integer
        If Not oDatabaseSchema Is Nothing AndAlso oDatabaseSchema.Rows.Count > 0 Then
            iMaxLength = Common.ConvInt(oDatabaseSchema.Rows(0)("CHARACTER_MAXIMUM_LENGTH"))

            Return iMaxLength

        End If

        Return 0

    End Function


    ''' <summary>
    ''' Removes control characters. When KeepCRLF is set, a CR directly followed by LF is kept as a
    ''' pair, so "a" Tab "b" CRLF "c" becomes "ab" CRLF "c". A lone CR or LF is dropped.
    ''' </summary>
    Public Shared Function StripControlChars(ByVal source As String, Optional ByVal KeepCRLF As Boolean = True) As String
        Dim s As New System.Text.StringBuilder(source.Length)
        Dim i As Integer
        For i = 0 To source.Length - 1
            If Not Char.IsControl(source, i) Then
                s.Append(source.Chars(i))
            ElseIf KeepCRLF AndAlso i < source.Length - 1 AndAlso source.Substring(i, 2) = vbCrLf Then
                s.Append(vbCrLf)
                i += 1
            End If
        Next i
        Return s.ToString
    End Function

#End Region

    ''' <summary>
    ''' The name is looked up in the application's configuration file. An unknown name makes the
    ''' lookup return Nothing, so ToString throws before ConvStr runs.
    ''' </summary>
    Public Shared Function GetConnectionStringFromWebConfig(ByVal strConnectionStringName As String) As String
        Return ConvStr(ConfigurationManager.ConnectionStrings(strConnectionStringName).ToString(), "")
    End Function

End Class
