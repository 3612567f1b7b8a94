' Keeps one application's settings as name–value strings in a shared Hashtable backed by
' ApplicationSettings.xml, in a folder named after the executable under ProgramData.
' ReadApplicationSettingsXML clears and reloads the table, the typed properties read and write
' single entries by enum member name, and WriteApplicationSettingsXML saves the table and loads it
' again. The file path is worked out when the class is first used. If the settings folder does not
' exist, ApplicationSettingsDirectory throws and that first use fails with a
' TypeInitializationException.
Imports CollectionWindowsLib
Imports CollectionIOLib
Imports CollectionIOLib.IOFile
Imports CollectionConversionLib

Public Class ApplicationSetting

    Private Shared m_hshApplicationSettings As New Hashtable
    Private Shared m_strApplicationSettingsPathAndFilename As String = ApplicationSettingsDirectory() & "ApplicationSettings.xml"
    Private Shared m_strApplicationSettingsTableName As String = ApplicationCommon.ExcutableNameWithoutExtension() & "Settings"
    Private Shared m_strApplicationSettingsSettingFieldName As String = "SETTING"
    Private Shared m_strApplicationSettingsValueFieldName As String = "VALUE"

    Public Enum enumApplicationSettingNameType
        DecimalAmount
        ProgramStartCount
        ProductKey
        ReclamationTime
        Currency
        Rounding
        PaymentTermNumber
        DeliveryMethodNumber
        DeliveryTermNumber
        InvoiceMethodNumber
        DefaultTaxRate
        PricesIncludeTax
        Language
        RegistrationSuccessful
        PenaltyInterest
        MinimumInvoiceNumber
        DatabaseLastBackup
        PenaltyInterestAccount
        CollectionMessage
        CollectionCost
        CollectionAccount
        BankDelayDays
        PerhonenLeimausStartupMode
        AutomatedTasksEnabledFromProgram
    End Enum
    ''' <summary>
    ''' Values are kept as strings: setting 3 stores "3" under "DecimalAmount", and the getter
    ''' converts it back with ConvInt.
    ''' </summary>
    Public Shared Property DecimalAmount As Integer
        Get
            Return ConversionCommon.ConvInt(m_hshApplicationSettings(GetSettingName(enumApplicationSettingNameType.DecimalAmount)), 2)
        End Get
        Set(value As Integer)
            SetSetting(GetSettingName(enumApplicationSettingNameType.DecimalAmount), ConversionCommon.ConvStr(value))
        End Set
    End Property
    Public Shared Property ProgramStartCount As Integer
        Get
            Return ConversionCommon.ConvInt(m_hshApplicationSettings(GetSettingName(enumApplicationSettingNameType.ProgramStartCount)))
        End Get
        Set(value As Integer)
            SetSetting(GetSettingName(enumApplicationSettingNameType.ProgramStartCount), ConversionCommon.ConvStr(value))
        End Set
    End Property

    Public Shared Sub ReadApplicationSettingsXML()

        m_hshApplicationSettings.Clear()

        ApplicationCommon.ReadSettings(m_strApplicationSettingsPathAndFilename, m_hshApplicationSettings)

    End Sub
    Public Shared Sub WriteApplicationSettingsXML()

        ApplicationCommon.WriteSettings(m_strApplicationSettingsPathAndFilename, m_hshApplicationSettings)
        ' Reloading after the save makes the table match what the file now holds, with every value
        ' as text.
        ReadApplicationSettingsXML()

    End Sub
    Public Shared Sub SetSetting(ByVal strSettingName As String, ByVal strSettingValue As String)

        ApplicationCommon.SetSetting(strSettingName, strSettingValue, m_hshApplicationSettings)
        If m_hshApplicationSettings.ContainsKey(strSettingName) Then
            m_hshApplicationSettings(strSettingName) = strSettingValue
        Else
            m_hshApplicationSettings.Add(strSettingName, strSettingValue)
        End If

    End Sub
    ''' <summary>
    ''' Enum.GetName gives the member's name, so ProgramStartCount becomes "ProgramStartCount". A
    ''' value outside the enum gives Nothing, which the Hashtable rejects as a key.
    ''' </summary>
    Public Shared Function GetSettingName(ByVal oSettingName As enumApplicationSettingNameType) As String

        Dim strSettingName As String = System.Enum.GetName(GetType(enumApplicationSettingNameType), oSettingName)
        Return strSettingName

    End Function
    ''' <summary>
    ''' Returns the path with a trailing backslash, and throws if DirectoryExists reports it
    ''' missing.
    ''' </summary>
    Public Shared Function ApplicationSettingsDirectory() As String

        Dim strUserSettingsDirectory As String = Directory.ProgramDataDirectory & ApplicationCommon.ExecutableName(True) & "\"

        If IODirectory.DirectoryExists(strUserSettingsDirectory, True) Then
            Return strUserSettingsDirectory
        Else
            Throw New Exception("Hakemistoa ei löydy: " & strUserSettingsDirectory, Nothing)
        End If

    End Function
End Class
