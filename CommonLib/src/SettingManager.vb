Imports System.Globalization
Imports System.Xml.Linq

Public Class SettingManager

    ''' <summary>
    ''' Each member's name, via GetSettingName, is both the Hashtable key and the XML element name
    ''' in the settings file, so renaming a member orphans any value already stored under the old
    ''' name.
    ''' </summary>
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
        DecimalAmount
        PerhonenLeimausStartupMode
        AutomatedTasksEnabledFromProgram
        UseRFID
        UseTimeEntryReasons
    End Enum

    ''' <summary>
    ''' Built once when the class is first used, by joining the folder path and file name with no
    ''' separator in between, so GetSolvezaFolder's result must already end in a path separator.
    ''' </summary>
    Private Shared m_strSettingsFileLocation As String = GetSolvezaFolder() & "CommonSettings.xml"
    ''' <summary>
    ''' Shared store for every setting. Keys are strings and values are Objects, so it can hold
    ''' strings, boxed numbers or booleans until the next reload turns every value into a string.
    ''' Being Public and Shared, any code can change it directly.
    ''' </summary>
    Public Shared m_oSettings As New Hashtable

    ''' <summary>
    ''' True as soon as anything has been loaded or set, including a single value stored through a
    ''' setter. An empty or missing file leaves the table empty and this returns False.
    ''' </summary>
    Public Shared Function HasSettings() As Boolean
        If m_oSettings.Count > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Enum.GetName returns the member's declared name, so SettingNames.Currency becomes the key
    ''' "Currency".
    ''' </summary>
    Private Shared Function GetSettingName(oSettingName As SettingNames) As String
        Dim strRetVal As String = [Enum].GetName(GetType(SettingNames), oSettingName)
        Return strRetVal
    End Function

    Public Shared Property ReclamationTime() As String
        Get
            ' A missing key makes Hashtable.Item return Nothing, so ConvStr receives Nothing along
            ' with "7 pv". Every getter below follows the same pattern with its own second
            ' argument.
            Return ConvStr(m_oSettings.Item(GetSettingName(SettingNames.ReclamationTime)), "7 pv")
        End Get
        Set(ByVal strReclamationTime As String)
            ' A String argument selects the String overload of SetSetting. Integer, Double,
            ' Boolean and Decimal arguments in the other setters select the Object overload and
            ' are stored boxed.
            SetSetting(GetSettingName(SettingNames.ReclamationTime), strReclamationTime)
        End Set
    End Property

    Public Shared Property PenaltyInterest() As String
        Get
            Return ConvStr(m_oSettings.Item(GetSettingName(SettingNames.PenaltyInterest)), "10 %")
        End Get
        Set(ByVal strPenaltyInterestPercentage As String)
            SetSetting(GetSettingName(SettingNames.PenaltyInterest), strPenaltyInterestPercentage)
        End Set
    End Property

    ''' <summary>
    ''' Shares its key with PenaltyInterest and reduces the stored text to a number, without any
    ''' setter of its own.
    ''' </summary>
    Public Shared ReadOnly Property PenaltyInterestPercentage As Decimal
        Get
            Dim strValue As String = ConvStr(m_oSettings.Item(GetSettingName(SettingNames.PenaltyInterest)), "10 %")
            Dim strRetVal As String = ""
            Dim c As Char
            ' Keeps only digits, commas and periods, in their original order. For example, "10 %"
            ' becomes "10" and "7,5 %" becomes "7,5". A value with no such characters yields "",
            ' which goes to ConvDec with 0.0.
            For Each c In strValue
                If IsNumeric(c) Or c = "," Or c = "." Then
                    strRetVal &= c
                End If
            Next
            Return ConvDec(strRetVal, 0.0)
        End Get
    End Property

    Public Shared Property Currency() As String
        Get
            Return ConvStr(m_oSettings.Item(GetSettingName(SettingNames.Currency)), "EUR")
        End Get
        Set(ByVal value As String)
            SetSetting(GetSettingName(SettingNames.Currency), value)
        End Set
    End Property

    Public Shared Property DefaultTaxRate() As Double
        Get
            Dim doRetVal As Double = ConvDouble(m_oSettings.Item(GetSettingName(SettingNames.DefaultTaxRate)), 23)

            ' A stored negative rate is not returned. For example, a stored -5 makes this return
            ' 23, while 0 is returned as 0.
            If doRetVal >= 0 Then Return doRetVal
            Return 23
        End Get
        Set(ByVal value As Double)
            SetSetting(GetSettingName(SettingNames.DefaultTaxRate), value)
        End Set
    End Property

    Public Shared Property Rounding() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.Rounding)), 0)
        End Get
        Set(ByVal value As Integer)
            ' Unlike the other Integer setters, this one converts the value to a string first, so
            ' the String overload of SetSetting is used.
            SetSetting(GetSettingName(SettingNames.Rounding), ConvStr(value, ""))
        End Set
    End Property

    Public Shared Property PaymentTermNumber() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.PaymentTermNumber)), 2)
        End Get
        Set(ByVal value As Integer)
            SetSetting(GetSettingName(SettingNames.PaymentTermNumber), value)
        End Set
    End Property

    Public Shared Property DeliveryMethodNumber() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.DeliveryMethodNumber)), 0)
        End Get
        Set(ByVal value As Integer)
            SetSetting(GetSettingName(SettingNames.DeliveryMethodNumber), value)
        End Set
    End Property

    Public Shared Property DeliveryTermNumber() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.DeliveryTermNumber)), 0)
        End Get
        Set(ByVal value As Integer)
            SetSetting(GetSettingName(SettingNames.DeliveryTermNumber), value)
        End Set
    End Property

    Public Shared Property InvoiceMethodNumber() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.InvoiceMethodNumber)), 2)
        End Get
        Set(ByVal value As Integer)
            SetSetting(GetSettingName(SettingNames.InvoiceMethodNumber), value)
        End Set
    End Property

    ''' <summary>
    ''' The key comes from the enum member RegistrationSuccessful, not from this property's own
    ''' spelling.
    ''' </summary>
    Public Shared Property PricesIncludeTax() As Boolean
        Get
            Return ConvBool(m_oSettings.Item(GetSettingName(SettingNames.PricesIncludeTax)), False)
        End Get
        Set(ByVal value As Boolean)
            SetSetting(GetSettingName(SettingNames.PricesIncludeTax), value)
        End Set
    End Property

    Public Shared Property Language() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.Language)), 1)
        End Get
        Set(ByVal value As Integer)
            SetSetting(GetSettingName(SettingNames.Language), value)
        End Set
    End Property

    Public Shared Property RegistrationSuccesful() As Boolean
        Get
            Return ConvBool(m_oSettings.Item(GetSettingName(SettingNames.RegistrationSuccessful)), False)
        End Get
        Set(ByVal value As Boolean)
            SetSetting(GetSettingName(SettingNames.RegistrationSuccessful), value)
        End Set
    End Property

    Public Shared Property MinimumInvoiceNumber() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.MinimumInvoiceNumber)), 1001)
        End Get
        Set(ByVal value As Integer)
            ' The value is passed through ConvInt before storing, so the Object overload receives
            ' whatever ConvInt returns for it.
            SetSetting(GetSettingName(SettingNames.MinimumInvoiceNumber), ConvInt(value, 0))
        End Set
    End Property

    Public Shared Property DatabaseLastBackup() As DateTime?
        Get
            Dim strDatabaseLastBackup As String = ConvStr(m_oSettings.Item(GetSettingName(SettingNames.DatabaseLastBackup)), "")
            Dim oRetVal As DateTime? = Nothing
            Try
                ' Only the exact "yyyy-MM-dd" form parses. A value in any other form throws, the
                ' empty Catch absorbs it, and the getter returns Nothing. An empty string skips
                ' parsing entirely.
                If strDatabaseLastBackup <> "" Then oRetVal = DateTime.ParseExact(strDatabaseLastBackup, "yyyy-MM-dd", CultureInfo.InvariantCulture)
            Catch ex As Exception

            End Try
            Return oRetVal
        End Get
        Set(ByVal value As DateTime?)
            ' A value is written in the same "yyyy-MM-dd" pattern the getter expects. Without a
            ' value, Nothing is stored under the key, which keeps the key present in the table.
            If value.HasValue Then
                SetSetting(GetSettingName(SettingNames.DatabaseLastBackup), value.Value.ToString("yyyy-MM-dd"))
            Else
                SetSetting(GetSettingName(SettingNames.DatabaseLastBackup), value)
            End If
        End Set
    End Property

    Public Shared Property PenaltyInterestAccount() As String
        Get
            Return ConvStr(m_oSettings.Item(GetSettingName(SettingNames.PenaltyInterestAccount)), "")
        End Get
        Set(ByVal strPenaltyInterestAccount As String)
            SetSetting(GetSettingName(SettingNames.PenaltyInterestAccount), ConvStr(strPenaltyInterestAccount, ""))
        End Set
    End Property

    Public Shared Property CollectionMessage() As String
        Get
            Return ConvStr(m_oSettings.Item(GetSettingName(SettingNames.CollectionMessage)), "Maksukehoituksen tulostus")
        End Get
        Set(ByVal strCollectionMessage As String)
            SetSetting(GetSettingName(SettingNames.CollectionMessage), ConvStr(strCollectionMessage, ""))
        End Set
    End Property

    Public Shared Property CollectionCost() As Decimal
        Get
            ' Stored values come back from the file as strings, so after a reload this conversion
            ' works on text such as "5".
            Return ConvDec(m_oSettings.Item(GetSettingName(SettingNames.CollectionCost)), 5)
        End Get
        Set(ByVal decCollectionCost As Decimal)
            SetSetting(GetSettingName(SettingNames.CollectionCost), ConvDec(decCollectionCost, 0))
        End Set
    End Property

    Public Shared Property CollectionAccount() As String
        Get
            Return ConvStr(m_oSettings.Item(GetSettingName(SettingNames.CollectionAccount)), "")
        End Get
        Set(ByVal strCollectionAccount As String)
            SetSetting(GetSettingName(SettingNames.CollectionAccount), ConvStr(strCollectionAccount, ""))
        End Set
    End Property

    Public Shared Property BankDelayDays() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.BankDelayDays)), 2)
        End Get
        Set(value As Integer)
            SetSetting(GetSettingName(SettingNames.BankDelayDays), ConvInt(value, 0))
        End Set
    End Property

    Public Shared Property DecimalAmount() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.DecimalAmount)), 2)
        End Get
        Set(value As Integer)
            SetSetting(GetSettingName(SettingNames.DecimalAmount), value)
        End Set
    End Property

    Public Shared Property PerhonenLeimausStartupMode() As Integer
        Get
            Return ConvInt(m_oSettings.Item(GetSettingName(SettingNames.PerhonenLeimausStartupMode)), 0)
        End Get
        Set(ByVal value As Integer)
            SetSetting(GetSettingName(SettingNames.PerhonenLeimausStartupMode), value)
        End Set
    End Property

    Public Shared Property AutomatedTasksEnabledFromProgram() As Boolean
        Get
            Return ConvBool(m_oSettings.Item(GetSettingName(SettingNames.AutomatedTasksEnabledFromProgram)), False)
        End Get
        Set(value As Boolean)
            SetSetting(GetSettingName(SettingNames.AutomatedTasksEnabledFromProgram), value)
        End Set
    End Property

    Public Shared Property UseRFID() As Boolean
        Get
            Return ConvBool(m_oSettings.Item(GetSettingName(SettingNames.UseRFID)), False)
        End Get
        Set(value As Boolean)
            SetSetting(GetSettingName(SettingNames.UseRFID), value)
        End Set
    End Property

    Public Shared Property UseTimeEntryReasons() As Boolean
        Get
            Return ConvBool(m_oSettings.Item(GetSettingName(SettingNames.UseTimeEntryReasons)), False)
        End Get
        Set(value As Boolean)
            SetSetting(GetSettingName(SettingNames.UseTimeEntryReasons), value)
        End Set
    End Property

    ''' <summary>
    ''' Replaces the whole table with the file's contents. A missing file leaves the current table
    ''' untouched.
    ''' </summary>
    Public Shared Sub ReadSettingsFromFile()

        If My.Computer.FileSystem.FileExists(m_strSettingsFileLocation) Then

            Try
                ' A load or parse failure is caught before Clear runs, so the earlier values
                ' survive.
                Dim xSettingsDocument As XDocument = XDocument.Load(m_strSettingsFileLocation)

                If Not xSettingsDocument Is Nothing Then

                    ' Clearing comes first, so keys present in memory but absent from the file are
                    ' dropped.
                    m_oSettings.Clear()

                    ' Only direct children of a root element named Settings are read. Each child's
                    ' local name becomes the key and its text becomes the value, so every reloaded
                    ' value is a string.
                    For Each xNode As XElement In xSettingsDocument.Elements("Settings").Elements()
                        ' Hashtable.Add throws on a repeated element name. The Catch then leaves
                        ' the table holding only the entries read before the duplicate.
                        m_oSettings.Add(xNode.Name.LocalName, xNode.Value)
                    Next

                End If
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Serialises the table to the settings file, then reloads it so the in-memory values match
    ''' exactly what was written.
    ''' </summary>
    Public Shared Sub WriteSettingsToFile()

        ' The root is named Settings so that ReadSettingsFromFile, which looks for that element,
        ' finds the written values.
        Dim xSettings As XElement = <Settings></Settings>

        For Each oKey In m_oSettings.Keys
            ' Each key becomes an element name, so keys must be valid XML names; the enum member
            ' names are. The embedded value is written as its text content, and a Nothing value
            ' produces an empty element, which reads back as "".
            xSettings.Add(<<%= oKey.ToString %>><%= m_oSettings.Item(oKey) %></>)
        Next

        ' Overwrites the file. Unlike reading, no exception handling surrounds the save, so a
        ' failure propagates to the caller.
        xSettings.Save(m_strSettingsFileLocation)

        ' The reload turns the boxed values stored by the setters into strings, so the next getter
        ' reads the same form it would after a restart.
        ReadSettingsFromFile()

    End Sub

    ''' <summary>
    ''' Inserts the key or overwrites its value, so a repeated name never reaches Hashtable.Add and
    ''' cannot throw. Keys are not checked against SettingNames, so any name can be stored and will
    ''' be written to the file.
    ''' </summary>
    Public Shared Sub SetSetting(ByVal strSettingName As String, ByVal strSettingValue As String)
        If m_oSettings.ContainsKey(strSettingName) Then
            m_oSettings.Item(strSettingName) = strSettingValue
        Else
            m_oSettings.Add(strSettingName, strSettingValue)
        End If
    End Sub

    ''' <summary>
    ''' Same insert-or-overwrite behaviour as the String overload. The value is stored as given, and
    ''' its text form is only fixed when WriteSettingsToFile writes it.
    ''' </summary>
    Public Shared Sub SetSetting(ByVal strSettingName As String, ByVal oSettingValue As Object)
        If m_oSettings.ContainsKey(strSettingName) Then
            m_oSettings.Item(strSettingName) = oSettingValue
        Else
            m_oSettings.Add(strSettingName, oSettingValue)
        End If
    End Sub

End Class
