' Gathers process-wide helpers for a Windows Forms application: folder paths built from the
' executable and the user's Documents folder, assembly details such as title and version, shared
' references to the main form and splash screen, small dialog helpers, and XML settings storage.
' The settings routines work on a Hashtable the caller owns: ReadSettings adds entries from a file
' whose root is "Settings", SetSetting changes one entry, and WriteSettings saves the whole table
' back with one element per key. All state is kept in shared fields, so values set at startup
' (MainForm, SplashScreen, Distributor, UsingFromCommandLine) are seen by every later caller in
' the process.
Imports System.Windows.Forms
Imports System.Windows.Forms.Application
Imports System.IO
Imports CollectionIOLib
Imports CollectionIOLib.IOFile
Imports CollectionIOLib.IODirectory
Imports CollectionWindowsLib
Imports System.Xml.Linq


Public Class ApplicationCommon

    Public Enum enumDistributorType
        Velvobex
        Solveza
    End Enum
    ''' <summary>
    ''' Distributor stays Solveza until an application assigns the Distributor property, and the
    ''' value is shared by the whole process.
    ''' </summary>
    Private Shared m_enumDistributor As enumDistributorType = enumDistributorType.Solveza          'Set this in each application when release starts

    Public Enum enumProgramType
        Solveza
        Perhonen
        Perhonenleimaus
        Perhonenoffline
        Aktivointi          'Kun ohjelma käynnistetään komentoriviltä/laivauksesta
        Rekisterointi       'Kun ohjelma käynnistetään komentoriviltä/laivauksesta
        Yleinen             'Kun ohjelma käynnistetään komentoriviltä/laivauksesta
    End Enum

    Public Enum enumProgramModeType
        Free
        Paid
    End Enum

    Private Shared m_enumProgram As enumProgramType = enumProgramType.Solveza          ' Set this in each application when starts
    Private Shared m_bUsingFromCommandLine As Boolean = False
    Private Shared m_fMainForm As Form
    Private Shared m_fSplashScreen As Form
    Private Shared m_eProgramMode As enumProgramModeType = enumProgramModeType.Free 'FREE/FULL

    Public Shared ReadOnly Property ExecutablePath As String
        Get
            Return Application.ExecutablePath
        End Get
    End Property
    Public Shared ReadOnly Property ExecutablePathWithoutExecutableName As String
        Get
            Return Path.GetDirectoryName(ApplicationCommon.ExecutablePath)
        End Get
    End Property
    ''' <summary>
    ''' Ends with a backslash so a report file name can be appended directly; for an executable in
    ''' folder "Bin" the result is "Bin\Reports\". The folder is neither checked nor created here.
    ''' </summary>
    Public Shared ReadOnly Property ReportPath As String
        Get
            Return ApplicationCommon.ExecutablePathWithoutExecutableName & "\Reports\"
        End Get
    End Property
    ''' <summary>
    ''' Both branches take the main module file name of the running process, so "Foo.exe" gives
    ''' "Foo" when bWithoutExtension is True and "Foo.exe" otherwise.
    ''' </summary>
    Public Shared Function ExecutableName(ByVal bWithoutExtension As Boolean) As String

        If bWithoutExtension Then
            Return System.IO.Path.GetFileNameWithoutExtension(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName)
        Else
            Return System.IO.Path.GetFileName(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName)
        End If

    End Function
    Public Shared Function ExcutableNameWithoutExtension() As String

        Return System.IO.Path.GetFileNameWithoutExtension(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName)

    End Function
    ''' <summary>
    ''' Falls back to the executable name without extension when the assembly title is empty;
    ''' ShowMessageBox uses this value as its caption.
    ''' </summary>
    Public Shared ReadOnly Property Title As String
        Get
            If My.Application.Info.Title <> "" Then
                Return My.Application.Info.Title
            Else
                Return ApplicationCommon.ExcutableNameWithoutExtension
            End If
        End Get
    End Property
    ''' <summary>
    ''' Version, ApplicationVersion and ProductVersion all return the same assembly version string.
    ''' </summary>
    Public Shared ReadOnly Property Version As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property
    Public Shared Property Distributor As enumDistributorType
        Get
            Return m_enumDistributor
        End Get
        Set(value As enumDistributorType)
            m_enumDistributor = value
        End Set
    End Property
    Public Shared Property UsingFromCommandLine As Boolean
        Get
            Return m_bUsingFromCommandLine
        End Get
        Set(value As Boolean)
            m_bUsingFromCommandLine = value
        End Set
    End Property
    Public Shared Property MainForm As Form
        Get
            Return m_fMainForm
        End Get
        Set(value As Form)
            m_fMainForm = value
        End Set
    End Property
    Public Shared ReadOnly Property Copyright As String
        Get
            Return "Copyright © Solveza Oy"

        End Get
    End Property
    Public Shared Property SplashScreen As Form
        Get
            Return m_fSplashScreen
        End Get
        Set(value As Form)
            m_fSplashScreen = value
        End Set
    End Property

    Public Shared Function ApplicationPath() As String

        Return My.Application.Info.DirectoryPath

    End Function
    ''' <summary>
    ''' Appends "\TEMP" with no trailing separator and does not create the folder.
    ''' </summary>
    Public Shared Function ApplicationTempPath() As String

        Return ApplicationCommon.ApplicationPath() & "\TEMP"

    End Function
    ''' <summary>
    ''' Lives under the user's Documents folder rather than ProgramData, in a folder named after the
    ''' executable without its extension.
    ''' </summary>
    Public Shared Function ApplicationUserSettingsDirectory() As String

        Return ChkDir(CollectionWindowsLib.Directory.MyDocumentsDirectory() & ApplicationCommon.ExcutableNameWithoutExtension())

    End Function
    ''' <summary>
    ''' Throws with the path in the message when DirectoryExists reports the folder missing, instead
    ''' of returning a path that is not there.
    ''' </summary>
    Private Shared Function ProgramDirectory() As String

        Dim strProgramDirectory As String = ""
        strProgramDirectory = ChkDir(CollectionWindowsLib.Directory.MyDocumentsDirectory()) & "Solveza\" & ExecutableName(True)

        If DirectoryExists(strProgramDirectory, True) Then
            Return strProgramDirectory
        Else
            Throw New Exception("Hakemistoa ei löydy: " & strProgramDirectory)
        End If

    End Function
    Public Shared Function ApplicationVersion() As String
        Return My.Application.Info.Version.ToString
    End Function
    Public Shared Function Description() As String

        Return My.Application.Info.Description.ToString

    End Function

    Public Shared Function ProductName() As String

        Return My.Application.Info.ProductName

    End Function
    Public Shared Function ProductVersion() As String

        Return My.Application.Info.Version.ToString

    End Function

    ''' <summary>
    ''' Does nothing when no splash screen has been assigned; the form is only hidden, not closed or
    ''' disposed.
    ''' </summary>
    Public Shared Sub HideSplashScreen()

        If SplashScreen IsNot Nothing Then SplashScreen.Hide()

    End Sub

    ''' <summary>
    ''' Returns the button the user chose, e.g. MsgBoxResult.Yes when the style is
    ''' MsgBoxStyle.YesNo.
    ''' </summary>
    Public Shared Function ShowMessageBox(ByVal strMessage As String, Optional ByVal oMsgBoxStyle As MsgBoxStyle = MsgBoxStyle.OkOnly) As MsgBoxResult

        Return MsgBox(strMessage, oMsgBoxStyle, Title)

    End Function
    Public Shared Sub ShowAboutProgram()

        Dim fDlg As New fAboutProgram

        fDlg.Enabled = True
        fDlg.ShowDialog()

    End Sub
    Public Shared Sub ShowEULA()

        ' Each file opens in the shell's default handler for PDF. On Windows a missing one
        ' throws and the documents after it are not opened.
        CommonLib.Common.OpenWithDefaultProgram(ApplicationCommon.ApplicationPath() & "\EULA\eula_aktivointi_fin.pdf")
        CommonLib.Common.OpenWithDefaultProgram(ApplicationCommon.ApplicationPath() & "\EULA\eula_rekisterointi_fin.pdf")
        CommonLib.Common.OpenWithDefaultProgram(ApplicationCommon.ApplicationPath() & "\EULA\eula_yleinen_fin.pdf")

    End Sub
    ''' <summary>
    ''' Adds entries to the caller's table without clearing it, so callers that want a fresh load
    ''' clear the table themselves. A missing file leaves the table unchanged, and any load or parse
    ''' error is swallowed. The root element must be named "Settings"; a file with a different root
    ''' adds nothing.
    ''' </summary>
    Protected Friend Shared Sub ReadSettings(ByVal strSettingsPathAndFilename As String, ByRef hshSettings As Hashtable)

        If IOFile.FileExists(strSettingsPathAndFilename) Then
            Try
                Dim oXMLdoc As XDocument = XDocument.Load(strSettingsPathAndFilename)
                If oXMLdoc IsNot Nothing Then
                    ' Only child elements are read, so comment and text nodes are skipped. A name
                    ' already in the table takes the later value.
                    For Each oSettingItem As XElement In oXMLdoc.Elements("Settings").Elements
                        hshSettings.Item(oSettingItem.Name.LocalName) = oSettingItem.Value
                    Next
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Writes every key as a child element of a new "Settings" root and overwrites the file.
    ''' Element order follows the Hashtable's enumeration order, not the order keys were added. Each
    ''' key's ToString must be a valid XML element name, or the XElement constructor throws and
    ''' nothing is saved.
    ''' </summary>
    Protected Friend Shared Sub WriteSettings(ByVal strSettingsPathAndFilename As String, ByVal hshSettings As Hashtable)

        Dim oParent As XElement
        Dim elName As XName = XNamespace.Get("").GetName("Settings")
        Dim elRoot As XElement = New XElement(elName)

        ' The empty text node stops the root from being written as a self-closing element when the
        ' table is empty, giving "<Settings></Settings>".
        elRoot.Add("")
        oParent = elRoot
        For Each oItem As Object In hshSettings.Keys
            oParent.Add(New XElement(oItem.ToString(), hshSettings.Item(oItem)))
        Next
        oParent.Save(strSettingsPathAndFilename)

    End Sub
    ''' <summary>
    ''' Adds or replaces the value under the name. Keys compare case-sensitively, so "Language" and
    ''' "language" are separate entries, and a null name makes the Hashtable throw.
    ''' </summary>
    Protected Friend Shared Sub SetSetting(ByVal strSettingName As String, ByVal strSettingValue As String, ByVal hashSettings As Hashtable)

        If hashSettings.ContainsKey(strSettingName) Then
            hashSettings.Item(strSettingName) = strSettingValue
        Else
            hashSettings.Add(strSettingName, strSettingValue)
        End If

    End Sub
    ''' <summary>
    ''' Creates the Solveza folder under Documents, along with any missing parent folders, when it
    ''' is not there, and returns its path either way.
    ''' </summary>
    Public Shared Function GetSolvezaFolder() As String

        Dim strProgramDirectory As String = ""
        Dim bDirExists As Boolean

        strProgramDirectory = ChkDir(CollectionWindowsLib.Directory.MyDocumentsDirectory() & "Solveza\")
        bDirExists = My.Computer.FileSystem.DirectoryExists(strProgramDirectory)
        If Not bDirExists Then My.Computer.FileSystem.CreateDirectory(strProgramDirectory)

        Return strProgramDirectory

    End Function
    <Obsolete("Älä käytä täällä olevaa, tätä varten on oma luokka CollectionBarcodeLib.BarcodeFont.BarCodeFontInstallerLocation()")>
    Public Shared Function GetBarcodeFontInstallerLocation() As String

        Dim strBarcode_Font_Installer_Location As String

        strBarcode_Font_Installer_Location = ApplicationCommon.ApplicationPath() & "\Fonts\solveza_barcodefontinstaller.msi"
        Return strBarcode_Font_Installer_Location

    End Function
    ''' <summary>
    ''' Reads the count from My.Settings; any exception while reading gives 0.
    ''' </summary>
    Public Shared Function GetProgramStartCount() As Integer

        Try
            Return My.Settings.ProgramStartCount
        Catch ex As Exception

        End Try
        Return 0

    End Function
    ''' <summary>
    ''' Changes only the in-memory value held by ApplicationSetting, which reaches
    ''' ApplicationSettings.xml only when WriteApplicationSettingsXML runs. The starting value comes
    ''' from ApplicationSetting.ProgramStartCount, not from GetProgramStartCount.
    ''' </summary>
    Public Shared Sub IncrementProgramStartCount()

        ApplicationSetting.ProgramStartCount += 1

    End Sub

End Class
