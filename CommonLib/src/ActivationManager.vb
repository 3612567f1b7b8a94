' Keeps activation data (product key, expiration date, hardware ID and several last-event dates)
' in a shared in-memory Hashtable that is loaded from and saved to an encrypted XML file.
' ReadSettings must run before the properties return stored values. The property setters and
' SetSetting change memory only, while WriteSettings saves everything and reloads it. Dates are
' kept as yyyy-MM-dd strings, and the Get...Date functions parse them into Nullable(Of Date),
' giving Nothing for missing or malformed text. The decision functions read such a missing date as
' a first run or as an expired key.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Xml.Linq

Public Class ActivationManager

    ' Constants
    Public Const _iActivationCheckIntervalDays As Integer = 30
    ''' <summary>
    ''' Window used by ExpirationWarningIsNeeded: a payment request made within this many days
    ''' suppresses the expiration warning.
    ''' </summary>
    Public Const _iActivationExpirationWarningDays As Integer = 60
    ''' <summary>
    ''' Minimum number of whole days between two expiration warnings.
    ''' </summary>
    Public Const _iActivationExpirationWarningIntervalDays As Integer = 2
    Public Const _iRaltavoActivationExpirationWarningDays As Integer = 7

    ' Enums
    Private Enum ActivationSettingNames
        ''' <summary>
        ''' Each member's name, not its number, is used as the Hashtable key and the XML element
        ''' name, so renaming a member orphans any value already stored under the old name.
        ''' </summary>
        ProductKey = 0
        ExpirationDate = 1
        HardwareID = 2
        LastCheckDate = 3
        LastExpirationWarningGivenDate = 4
        LastPaymentRequestDate = 5
    End Enum

    ' Private variables
    Private Shared m_strActivationFileLocation As String = Common.GetSolvezaFolder() & "UserData.xml"
    ''' <summary>
    ''' Shared store of every setting, keyed by element name and holding string values; it stays
    ''' empty until ReadSettings finds and reads the file.
    ''' </summary>
    Private Shared m_oSettings As New Hashtable

    ' Private functions
    Private Shared Function GetSettingName(ByVal oSettingName As ActivationSettingNames) As String
        Dim strSettingName As String = System.Enum.GetName(GetType(ActivationSettingNames), oSettingName)
        Return strSettingName
    End Function

    '  Properties
    Public Shared Property ProductKey() As String
        Get
            ' The empty string is passed as the fallback for a key absent from the store, and the
            ' date parsers treat that as no date.
            Return ConvStr(m_oSettings(GetSettingName(ActivationSettingNames.ProductKey)), "")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(ActivationSettingNames.ProductKey), value)
        End Set
    End Property

    Public Shared Property ExpirationDate() As String
        Get
            Return ConvStr(m_oSettings(GetSettingName(ActivationSettingNames.ExpirationDate)), "")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(ActivationSettingNames.ExpirationDate), value)
        End Set
    End Property

    Public Shared Property HardwareID() As String
        Get
            Return ConvStr(m_oSettings(GetSettingName(ActivationSettingNames.HardwareID)), "")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(ActivationSettingNames.HardwareID), value)
        End Set
    End Property

    Public Shared Property LastCheckDate() As String
        Get
            Return ConvStr(m_oSettings(GetSettingName(ActivationSettingNames.LastCheckDate)), "")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(ActivationSettingNames.LastCheckDate), value)
        End Set
    End Property

    Public Shared Property LastExpirationWarningGivenDate() As String
        Get
            Return ConvStr(m_oSettings(GetSettingName(ActivationSettingNames.LastExpirationWarningGivenDate)), "")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(ActivationSettingNames.LastExpirationWarningGivenDate), value)
        End Set
    End Property

    Public Shared Property LastPaymentRequestDate() As String
        Get
            Return ConvStr(m_oSettings(GetSettingName(ActivationSettingNames.LastPaymentRequestDate)), "")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(ActivationSettingNames.LastPaymentRequestDate), value)
        End Set
    End Property

    ' Functions
    Public Shared Sub ReadSettings()
        Dim strArchivedSetings As String
        Dim xDoc As XDocument
        ' When no file exists the store is left untouched, so values already set in memory
        ' survive.
        If My.Computer.FileSystem.FileExists(m_strActivationFileLocation) Then
            m_oSettings.Clear()
            ' Any failure is swallowed, such as a decryption error, bad XML or a duplicate element
            ' name hitting Hashtable.Add. Entries added before the failure stay in the store, and
            ' an early failure leaves it empty.
            Try
                strArchivedSetings = My.Computer.FileSystem.ReadAllText(m_strActivationFileLocation)
                Dim strDecryptedArchivedSettings As String = Encryption.DecryptString(strArchivedSetings)
                xDoc = XDocument.Parse(strDecryptedArchivedSettings)
                If Not xDoc Is Nothing Then
                    ' Only children of the Settings root are read, with each element name taken as
                    ' the key and its text as the value.
                    For Each node As XElement In xDoc.Elements("Settings").Nodes
                        m_oSettings.Add(node.Name.LocalName, node.Value)
                    Next
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Shared Sub WriteSettings()
        Dim xroot As XElement = New XElement("Settings")
        ' The empty text content makes the root serialize with an explicit closing tag even when
        ' the store has no settings.
        xroot.Add("")
        For Each key As Object In m_oSettings.Keys
            xroot.Add(New XElement(key.ToString(), m_oSettings(key)))
        Next
        Dim strSettings As String = xroot.ToString()
        Dim strEncryptedSettings As String = Encryption.EncryptString(strSettings)
        ' Overwrites the whole file, because the append argument is False.
        My.Computer.FileSystem.WriteAllText(m_strActivationFileLocation, strEncryptedSettings, False)
        ' Reloading makes the store match what was written and decrypted back, so later reads see
        ' exactly what the next session will load.
        ReadSettings()
    End Sub

    ''' <summary>
    ''' Changes only the in-memory store; nothing reaches disk until WriteSettings runs.
    ''' </summary>
    Public Shared Sub SetSetting(ByVal strSettingName As String, ByVal strSettingValue As String)
        If m_oSettings.ContainsKey(strSettingName) Then
            m_oSettings(strSettingName) = strSettingValue
        Else
            m_oSettings.Add(strSettingName, strSettingValue)
        End If
    End Sub

    Public Shared Sub Activate(ByVal strProductKey As String, ByVal strExpirationDate As String)
        ProductKey = strProductKey
        ExpirationDate = strExpirationDate
        ' Stamped with the same yyyy-MM-dd pattern that GetLastActivationCheckDate parses.
        LastCheckDate = Now.ToString("yyyy-MM-dd")
        HardwareID = Encryption.GetHardwareID()
        ' The warning and payment request dates are kept as they were; only the four values set
        ' above change before saving.
        WriteSettings()
    End Sub

    Public Shared Function GetLastActivationCheckDate() As Nullable(Of Date)
        Dim dtReturnDate As Nullable(Of Date)
        Dim strCheckDate As String

        strCheckDate = LastCheckDate()
        Try
            ' An empty value stays Nothing without raising an exception, and malformed text also
            ' ends up as Nothing through the catch.
            If strCheckDate <> "" Then dtReturnDate = Date.ParseExact(strCheckDate, "yyyy-MM-dd", CultureInfo.InvariantCulture)
        Catch ex As Exception
            ' Ei bugita. UserNeedsActivationCheck funktio ottaa huomioon, että lastCheckDate:tä ei ole luettu sesseämöistä. Tämä tapahtuu ensimmäisellä käyttökerralla.
        End Try

        Return dtReturnDate
    End Function

    Public Shared Function UserNeedsActivationCheck() As Boolean
        Dim bReturn As Boolean = True
        Dim dtLastCheckDate As Nullable(Of Date)
        Dim iDaysFromLastActivationCheck As Integer
        dtLastCheckDate = GetLastActivationCheckDate()
        If dtLastCheckDate Is Nothing Then
            bReturn = True
        End If
        If Not dtLastCheckDate Is Nothing Then
            ' Counts whole days since the check. A check 31 days ago exceeds the interval and
            ' returns True, and 30 days ago returns False. A future check date gives a negative
            ' count, which also returns True.
            iDaysFromLastActivationCheck = ConvInt(DateDiff(DateInterval.Day, dtLastCheckDate.Value, Now), 0)
            If iDaysFromLastActivationCheck > _iActivationCheckIntervalDays Or iDaysFromLastActivationCheck < 0 Then
                bReturn = True
            Else
                bReturn = False
            End If
        End If

        Return bReturn
    End Function

    Public Shared Function GetProductKeyExpirationDate() As Nullable(Of Date)
        Dim dtReturnDate As Nullable(Of Date)
        Dim strExpirationDate As String

        strExpirationDate = ExpirationDate()
        Try
            If strExpirationDate <> "" Then dtReturnDate = Date.ParseExact(strExpirationDate, "yyyy-MM-dd", CultureInfo.InvariantCulture)
        Catch ex As Exception
            ' Ei bugita. ProductKeyHasExpired funktio ottaa huomioon, että expirationDatea ei ole luettu sesseämöistä.
        End Try

        Return dtReturnDate
    End Function

    Public Shared Function ProductKeyHasExpired() As Boolean
        Dim dtStartDate As Nullable(Of Date) = GetProductKeyExpirationDate()
        ' A missing or unparsable expiration date counts as expired.
        If dtStartDate Is Nothing Then Return True
        ' The comparison is against today's date, so the key still works on its expiration day and
        ' counts as expired from the next day.
        If dtStartDate.Value < Now.Date Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetLastExpirationWarningGivenDate() As Nullable(Of Date)
        Dim dtReturnDate As Nullable(Of Date)
        Dim strExpirationWarningGivenDate As String = LastExpirationWarningGivenDate()
        Try
            If strExpirationWarningGivenDate <> "" Then dtReturnDate = Date.ParseExact(strExpirationWarningGivenDate, "yyyy-MM-dd", CultureInfo.InvariantCulture)
        Catch ex As Exception
            ' Ei bugita. ExpirationWarningIsNeeded funktio ottaa huomioon, että warning givendatea ei ole luettu sesseämöistä.
        End Try
        Return dtReturnDate
    End Function

    Public Shared Function ExpirationWarningIsNeeded() As Boolean

        Dim dtLastExpirationWarningGivenDate As Nullable(Of Date) = GetLastExpirationWarningGivenDate()
        ' If no warning has been recorded, one is due.
        If dtLastExpirationWarningGivenDate Is Nothing Then Return True
        ' Counted against today's date. A warning given yesterday gives 1, below the 2-day
        ' interval, so the result is False. A warning two days ago gives 2, and then the payment
        ' request date decides.
        Dim iExpWarningDaysFromLastCheck As Integer = ConvInt(DateDiff(DateInterval.Day, dtLastExpirationWarningGivenDate.Value, Now.Date), 0)
        If iExpWarningDaysFromLastCheck >= _iActivationExpirationWarningIntervalDays Then
            ' Jos uusimaton toimituslupapäivä oli alle ___ päivää sitten, niin varoituksia (ainakin jotkut) ei lisensin uusimisen painostamiseksi pidä näyttää.
            Dim dtLastPaymentRequestDate As Nullable(Of Date) = GetLastPaymentRequestDate()
            If Not dtLastPaymentRequestDate Is Nothing Then
                ' A payment request within the last 60 days suppresses the warning: one made 10
                ' days ago returns False, while one made 70 days ago falls through to True.
                If dtLastPaymentRequestDate.Value > Now.AddDays(-_iActivationExpirationWarningDays) Then
                    Return False
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetLastPaymentRequestDate() As Nullable(Of Date)
        Dim dtReturnDate As Nullable(Of Date)
        Dim strPaymentRequestDate As String = LastPaymentRequestDate
        Try
            ' Empty or malformed text yields Nothing, which ExpirationWarningIsNeeded treats as no
            ' payment request.
            If strPaymentRequestDate <> "" Then dtReturnDate = Date.ParseExact(strPaymentRequestDate, "yyyy-MM-dd", CultureInfo.InvariantCulture)
        Catch ex As Exception
            ' ei bugita
        End Try
        Return dtReturnDate
    End Function
End Class
