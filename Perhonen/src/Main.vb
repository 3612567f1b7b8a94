Imports CommonLib
Imports DatabaseLib

''' <summary>
''' The program's start: error hooks, splash, settings, licence state, login, then the main window.
''' Server, database, SQL login and program mode come from the command line
''' (/SERVER: /DB: /USER: /PASSWORD: /MODE:); a missing server is asked with fSelectSQLServer.
''' </summary>
Public Module Main

    ''' <summary>
    ''' Runs startup in a fixed order, because each step relies on the one before: the licence mode
    ''' is set once file and activation settings are read, and database settings and language are
    ''' loaded only after a successful login. Every dialog shown during startup first hides the
    ''' splash screen. The module also holds program-wide state, namely the mode taken from the
    ''' command line and the user person. That person is looked up lazily on first read, and a guard
    ''' flag prevents the lookup from starting again while it is already running.
    ''' </summary>
    Public Enum eProgramMode
        Perhonen
        PerhonenOffline
        Selvevo
        SelvevoOffline
    End Enum

    Public GlobalProgramMode As eProgramMode = eProgramMode.Perhonen
    Public SplashScreen As Base.fSplashScreen
    Friend m_oUserPerson As Person
    ''' <summary>
    ''' True only while IdentifyUserPerson runs. A read of UserPerson made during that call returns
    ''' the current value instead of starting another lookup.
    ''' </summary>
    Private m_bIdentifyingUserPerson As Boolean

    ''' <summary>
    ''' The person the program's user is. Unknown, it is looked up by the Windows user name, and with
    ''' bPromptUserInformation the user is asked to pick one.
    ''' </summary>
    Public Property UserPerson(Optional ByVal bPromptUserInformation As Boolean = False) As Person
        Get
            If m_oUserPerson Is Nothing AndAlso Not m_bIdentifyingUserPerson Then
                m_bIdentifyingUserPerson = True
                Try
                    Selvevo.fMain.IdentifyUserPerson(DatabaseDataContext.GetDatacontext(""), bPromptUserInformation)
                Finally
                    ' Cleared in Finally, so a lookup that throws does not block later reads from
                    ' trying again.
                    m_bIdentifyingUserPerson = False
                End Try
            End If
            ' Can still be Nothing if the lookup set no person.
            Return m_oUserPerson
        End Get
        Set(ByVal value As Person)
            m_oUserPerson = value
        End Set
    End Property

    Public Function ApplicationVersion() As String
        Return My.Application.Info.Version.ToString
    End Function

    Public Sub ShowError(ByVal oException As Exception, ByVal strErrorExplanation As String)
        CollectionExceptionLib.ExceptionHandler.ShowError(oException, strErrorExplanation, ApplicationVersion())
    End Sub

    ''' <summary>Paid only for a stored product key that has not expired.</summary>
    Public Function LicensedProgramMode() As Common.eProgramMode
        ' An empty key gives Free without checking expiry.
        If ActivationManager.ProductKey <> "" AndAlso Not ActivationManager.ProductKeyHasExpired() Then Return Common.eProgramMode.Paid
        Return Common.eProgramMode.Free
    End Function

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        AddHandler Application.ThreadException, AddressOf CollectionExceptionLib.ExceptionHandler.Application_ThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CollectionExceptionLib.ExceptionHandler.AppDomain_ThreadException

        SplashScreen = New Base.fSplashScreen
        SplashScreen.Show()
        ' Lets the splash screen paint before the blocking setting reads.
        Application.DoEvents()

        SettingManager.ReadSettingsFromFile()
        ActivationManager.ReadSettings()
        Common.ProgramMode = LicensedProgramMode()
        If Not SettingManager.RegistrationSuccesful Then
            SplashScreen.Hide()
            Dim oRegistration As New fNewUserRegistration
            oRegistration.ShowDialog()
        End If
        Dim dtExpirationDate As Date? = ActivationManager.GetProductKeyExpirationDate()
        ' For example, with 14 warning days and a key expiring in 10 days, the expiry date is
        ' earlier than today plus 14, so the notice is shown if ExpirationWarningIsNeeded also
        ' agrees.
        If dtExpirationDate.HasValue AndAlso dtExpirationDate.Value < Now.Date.AddDays(ActivationManager._iActivationExpirationWarningDays) AndAlso ActivationManager.ExpirationWarningIsNeeded() Then
            SplashScreen.Hide()
            Dim oNotice As New fProductKeyExpirationNotice
            oNotice.ShowDialog()
            ' The warning date is stored as yyyy-MM-dd text and saved at once.
            ActivationManager.LastExpirationWarningGivenDate = Now.ToString("yyyy-MM-dd")
            ActivationManager.WriteSettings()
        End If

        Dim oProgram As New CollectionApplicationLib.cProgram
        Dim strServer As String = oProgram.GetCommandParameterValue("SERVER")
        If strServer = "" Then
            SplashScreen.Hide()
            Dim oSelectServer As New fSelectSQLServer
            ' Cancelling the server choice ends the program before any login.
            If oSelectServer.ShowDialog() <> DialogResult.OK Then Return
            strServer = oSelectServer.SQLServerInstance
        End If
        ' Case is ignored, so "/MODE:selvevooffline" gives SelvevoOffline. An unknown or missing
        ' mode makes TryParse store the enum's default, Perhonen.
        [Enum].TryParse(oProgram.GetCommandParameterValue("MODE"), True, GlobalProgramMode)

        Try
            ' A failed login ends the program silently. Only an exception is reported.
            If Not DatabaseController.LoginToDatabase(strServer, oProgram.GetCommandParameterValue("DB"), oProgram.GetCommandParameterValue("USER"), oProgram.GetCommandParameterValue("PASSWORD")) Then Return
        Catch ex As Exception
            SplashScreen.Hide()
            ShowError(ex, ex.Message)
            Return
        End Try
        Setting.ReadSettings(Setting.GetAllRecords(DatabaseDataContext.GetDatacontext("")).ToList)
        TranslationLib.cLanguage.ChangeLanguage(SettingManager.Language)

        Dim oMainForm As Form
        If GlobalProgramMode = eProgramMode.Selvevo Or GlobalProgramMode = eProgramMode.SelvevoOffline Then
            oMainForm = New Selvevo.fMain
        Else
            oMainForm = New fSolvezaMain
        End If
        CollectionApplicationLib.ApplicationCommon.MainForm = oMainForm
        ' The splash screen stays up until the main form first appears.
        AddHandler oMainForm.Shown, Sub() SplashScreen.Hide()
        Application.Run(oMainForm)
    End Sub

End Module
