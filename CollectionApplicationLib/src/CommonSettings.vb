' Holds settings shared across programs in a public shared Hashtable. The table is filled from
' CommonSettings.xml in ApplicationSetting's settings folder or from a database table, and saved
' back to that file. ReadSettingsFromFile replaces the table's contents when the file exists,
' while ReadSettingsFromDatabase merges rows into what is already there, so the order of the two
' calls decides which source wins for a shared name. WriteSettingsToFile saves the table and reads
' it back. Because the file path comes from ApplicationSettingsDirectory, the class cannot be
' initialised when that folder is missing.
Imports System
Imports System.Xml
Imports System.Xml.Linq
Imports CollectionIOLib
Imports CollectionIOLib.IOFile
Imports System.Data.SqlClient


Public Class CommonSettings

    Private Enum SettingNames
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
        DecimalAmount           ' desimaalit
        PerhonenLeimausStartupMode
        AutomatedTasksEnabledFromProgram
        UseRFID
        UseTimeEntryReasons
    End Enum
    Private Shared m_strSettingsFileLocation As String = ApplicationSetting.ApplicationSettingsDirectory() & "CommonSettings.xml"
    Public Shared m_hshSettings As Hashtable = New Hashtable
    Public Shared Sub ReadSettingsFromFile()

        Dim oXMLdoc As XDocument

        If IOFile.FileExists(m_strSettingsFileLocation) Then
            ' Cleared only when the file exists, so a missing file keeps the current values. As in
            ' ApplicationCommon.ReadSettings, only child elements are read and a repeated name
            ' takes the later value.
            m_hshSettings.Clear()
            Try
                oXMLdoc = XDocument.Load(m_strSettingsFileLocation)
                If oXMLdoc IsNot Nothing Then
                    For Each oSettingItem As XElement In oXMLdoc.Elements("Settings").Elements
                        m_hshSettings.Item(oSettingItem.Name.LocalName) = oSettingItem.Value
                    Next
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' The table name goes straight into the SELECT text, and every row passes through SetSetting,
    ''' so a later row with the same name overrides an earlier one. Both columns are turned into
    ''' strings, so a NULL value becomes "". Connection and query failures are not caught, but the
    ''' Using block still disposes the connection.
    ''' </summary>
    Public Shared Sub ReadSettingsFromDatabase(ByVal strTable As String, ByVal strSettingNameFieldName As String, ByVal strSettingValueFieldName As String, ByVal strConnectionString As String)

        Dim oComm As New SqlClient.SqlCommand
        Dim oConn As New SqlClient.SqlConnection(strConnectionString)
        Dim oReader As SqlDataReader

        Using oConn
            oConn.Open()
            oComm.Connection = oConn
            oComm.CommandText = "SELECT * FROM " & strTable
            oReader = oComm.ExecuteReader

            While oReader.Read = True
                SetSetting(oReader(strSettingNameFieldName).ToString(), oReader(strSettingValueFieldName).ToString())
            End While
            oReader.Close()
            oConn.Close()
        End Using

    End Sub
    Public Shared Sub WriteSettingsToFile()

        Dim oParent As XElement
        Dim elName As XName = XNamespace.Get("").GetName("Settings")
        Dim elRoot As XElement = New XElement(elName)

        elRoot.Add("")
        oParent = elRoot
        For Each oItem As Object In m_hshSettings.Keys
            oParent.Add(New XElement(oItem.ToString(), m_hshSettings.Item(oItem)))
        Next
        oParent.Save(m_strSettingsFileLocation)
        ' Reloading turns every value back into the text the file holds, e.g. an Integer 5 set
        ' through SetSetting is read back as "5".
        ReadSettingsFromFile()

    End Sub
    ''' <summary>
    ''' Accepts any object, so until the next reload a stored value may not be a String.
    ''' </summary>
    Public Shared Sub SetSetting(ByVal strSettingName As String, ByVal oSettingValue As Object)

        If m_hshSettings.ContainsKey(strSettingName) Then
            m_hshSettings.Item(strSettingName) = oSettingValue
        Else
            m_hshSettings.Add(strSettingName, oSettingValue)
        End If

    End Sub
    Public Shared Function HasSettings() As Boolean

        ' True once the table has at least one entry, whichever source filled it.
        If m_hshSettings.Count > 0 Then Return True Else Return False

    End Function
    Private Shared Function GetSettingName(ByVal oSettingName As SettingNames) As String

        Dim strSettingName As String = System.Enum.GetName(GetType(SettingNames), oSettingName)
        Return strSettingName

    End Function
End Class
