' Main window of the application: its buttons and menu items open the business forms, settings
' dialogs and help documents, passing most of them the single data context that is created when
' the form loads. On load it also puts the server and database names in the title and shows the
' signed-in user's open reminder count on the reminders button. The count comes from the same
' filter that the reminder task list uses, run on a fresh data context. Backup, restore and user
' identification live here too; user identification caches the person it finds and can ask the
' user to choose one.
Imports Perhonen
Imports Base
Imports CommonLib
Imports ControlLib
Imports DatabaseLib
Namespace Global.Selvevo
Partial Public Class fMain

    ''' <summary>
    ''' Shared by every child form that takes a data context. It stays Nothing until fMain_Load
    ''' runs, so any handler that uses it depends on Load having run first.
    ''' </summary>
    Private m_oDatabaseDataContext As DatabaseDataContext
    Private m_iReminderCount As Integer
    Private m_strReminderOriginalText As String

    Public Property ReminderCount() As Integer
        Get
            Return m_iReminderCount
        End Get
        Set(value As Integer)
            m_iReminderCount = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the reminders button text as it was at load time. UpdateUserReminderCount always
    ''' rebuilds the label from this base, so repeated updates replace the count suffix instead of
    ''' appending another one.
    ''' </summary>
    Public Property ReminderOriginalText() As String
        Get
            Return m_strReminderOriginalText
        End Get
        Set(value As String)
            m_strReminderOriginalText = value
        End Set
    End Property

    ''' <summary>
    ''' Each handler is wired to both a toolbar button and a menu item where one exists. Each click
    ''' opens a new non-modal instance, so several copies of the same form can be open at once.
    ''' </summary>
    Private Sub btnInvoices_Click(sender As System.Object, e As System.EventArgs) Handles mnuInvoices.Click, btnInvoices.Click
        Dim oInvoice As New fInvoice(m_oDatabaseDataContext)
        oInvoice.Show()
    End Sub

    Private Sub btnContractInvoices_Click(sender As System.Object, e As System.EventArgs) Handles mnuContracts.Click, btnContracts.Click
        Dim oContracts As New fContracts(m_oDatabaseDataContext)
        oContracts.Show()
    End Sub

    Private Sub btnCustomers_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomers.Click, mnuCustomers.Click
        ' Forms built without an argument get no reference to the shared data context from this
        ' form.
        Dim oForm As New fCustomer
        oForm.Show()
    End Sub

    Private Sub btnMemberInvoicing_Click(sender As System.Object, e As System.EventArgs) Handles btnMemberInvoicing.Click
        Dim oForm As New fMemberInvoicing(m_oDatabaseDataContext)
        oForm.Show()
    End Sub

    Private Sub btnProducts_Click(sender As System.Object, e As System.EventArgs) Handles btnProducts.Click, mnuProducts.Click
        Dim oForm As New fProduct
        oForm.Show()
    End Sub

    Private Sub btnMembers_Click(sender As System.Object, e As System.EventArgs) Handles btnMembers.Click, mnuMembers.Click
        Dim oForm As New fMember
        oForm.Show()
    End Sub

    Private Sub btnSalesOrders_Click(sender As System.Object, e As System.EventArgs) Handles btnSalesOrders.Click, mnuSalesOrders.Click
        Dim oForm As New fSalesOrder
        oForm.Show()
    End Sub

    Private Sub btnEvents_Click(sender As System.Object, e As System.EventArgs) Handles btnTaskList.Click, mnuTaskList.Click
        Dim oForm As New fTaskList
        oForm.Show()
    End Sub

    ''' <summary>
    ''' The list is shown before SearchTasks so the search runs on a visible form with the preset
    ''' filter. The button count is refreshed afterwards so it matches the current database.
    ''' </summary>
    Private Sub btnReminders_Click(sender As Object, e As EventArgs) Handles btnReminders.Click
        Dim oEvents As fTaskList = ConfigureReminderTaskList()
        oEvents.Show()
        oEvents.SearchTasks(Nothing)
        UpdateUserReminderCount()
    End Sub

    ''' <summary>
    ''' Builds the task list filter used for reminders: from six months ago to today, with reminders
    ''' checked. For example, on 15 March the range starts on 15 September of the previous year at
    ''' the current time of day and ends at midnight of 15 March, because only the end value uses
    ''' Now.Date.
    ''' </summary>
    Private Function ConfigureReminderTaskList() As fTaskList
        Dim oEvents As New fTaskList
        oEvents.dtpTaskDateStart.Value = Now.AddMonths(-6)
        oEvents.dtpTaskDateEnd.Value = Now.Date
        oEvents.chkReminders.Checked = True
        ' If the task state combo has fewer than two items, setting index 1 throws. The exception
        ' is ignored, and the combo keeps its default state.
        Try
            oEvents.cmbTaskStates.SelectedIndex = 1
            oEvents.cmbTaskStates.Tag = ""
        Catch ex As Exception
            'detail combobox wasn't filled
        End Try
        Return oEvents
    End Function

    ''' <summary>
    ''' Every exception is swallowed, so a failed lookup or query never stops the form from loading.
    ''' The button is left untouched when no user person can be resolved.
    ''' </summary>
    Private Sub UpdateUserReminderCount()
        Try
            Dim iPersonNumber As Integer?
            Try
                Dim oPerson As Person = Main.UserPerson
                If oPerson IsNot Nothing Then
                    iPersonNumber = oPerson.PersonNumber
                End If
            Catch ex As Exception
            End Try
            If iPersonNumber IsNot Nothing Then
                ' The task list form is created only to reuse its date range. It is never shown.
                Dim oEvents As fTaskList = ConfigureReminderTaskList()
                ' A recreated context makes the count come from the database rather than from
                ' entities already cached in the shared context.
                Dim oDatacontext As DatabaseDataContext = m_oDatabaseDataContext.RecreateDatacontext
                Dim oTasks = fTaskList.GetWorkerSearchQuery(1, oEvents.dtpTaskDateStart.Value, oEvents.dtpTaskDateEnd.Value, iPersonNumber, Nothing, True, oDatacontext)
                Dim iOpenTaskCount As Integer = oTasks.Count
                ' For example, with a base text of "Reminders" and 3 matching tasks the button
                ' shows "Reminders (3)". With 0 tasks it goes back to the plain base text.
                If iOpenTaskCount > 0 Then
                    btnReminders.Text = ReminderOriginalText & " (" & Conversions.ConvStr(iOpenTaskCount) & ")"
                Else
                    btnReminders.Text = ReminderOriginalText
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The shared context must be assigned before anything else, because the reminder count and all
    ''' later handlers use it. The button text is captured before the first count update so the base
    ''' text has no count suffix.
    ''' </summary>
    Private Sub fMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_oDatabaseDataContext = DatabaseDataContext.GetDatacontext("")
        Me.Text = Me.Text & " - " & Common.LoginSqlServer & " - " & Common.LoginDatabase
        Try
            ReminderOriginalText = btnReminders.Text
            UpdateUserReminderCount()
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Function GetCurrentWindowsUserName() As String
        Return (System.Environment.UserDomainName & "\" & System.Environment.UserName)
    End Function

    Private Shared Function GetUserPerson(ByVal oDataContext As DatabaseLib.DatabaseDataContext) As Person
        Dim strUserName As String = ConvStr(GetCurrentWindowsUserName)
        Return DatabaseLib.Person.GetPersonNumberByPersonWindowsUserName(oDataContext, strUserName)
    End Function

    ''' <summary>
    ''' Returns the cached user person if the backing field is set. Otherwise it looks the person up
    ''' by Windows user name on a fresh context and caches the result. If nothing matches and
    ''' prompting is allowed, a modal selection dialog is shown, and a person is cached only when
    ''' the dialog returns OK with a selection. Nothing is returned when prompting is off, when the
    ''' dialog is cancelled, or after an error has been shown in a message box.
    ''' </summary>
    Public Shared Function IdentifyUserPerson(oDataContext As DatabaseDataContext, Optional bPromptUserInformation As Boolean = True) As DatabaseLib.Person
        Try
            If m_oUserPerson IsNot Nothing Then
                Return UserPerson
            Else
                UserPerson = GetUserPerson(oDataContext.RecreateDatacontext)
            End If
            If UserPerson IsNot Nothing Then
                Return UserPerson
            Else
                If bPromptUserInformation = True Then
                    Dim oPerson As New fCRMPersonNotification(oDataContext)
                    If oPerson.ShowDialog = Windows.Forms.DialogResult.OK AndAlso oPerson.SelectedPerson IsNot Nothing Then
                        UserPerson = oPerson.SelectedPerson
                        Return UserPerson
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Virhe CRM-käyttäjän tunnistamisessa: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The VB End statement terminates the process at once, without raising form closing events.
    ''' </summary>
    Private Sub mnuCloseProgram_Click(sender As System.Object, e As System.EventArgs) Handles mnuCloseProgram.Click
        End
    End Sub

    ''' <summary>
    ''' When a backup is due, the user is offered one before exit, through the same handler as the
    ''' menu item. Because a backup is due, that handler opens the backup form without blocking and
    ''' starts the automatic backup, and End runs right after that call returns.
    ''' </summary>
    Private Sub btnCloseProgram_Click(sender As System.Object, e As System.EventArgs) Handles btnCloseProgram.Click
        Me.Cursor = Cursors.WaitCursor
        Dim bNeedsBackup As Boolean = DatabaseLib.DatabaseController.DatabaseBackupIsNeeded(m_oDatabaseDataContext.Connection.Database)
        If bNeedsBackup Then
            Dim bBackup As MsgBoxResult = MsgBox("Edellisestä tietokannan varmuuskopioinnista on hieman aikaa. Haluatko ottaa nyt varmuuskopion tietokannasta?", MsgBoxStyle.YesNo)
            If bBackup = MsgBoxResult.Yes Then
                mnuBackupDatabase_Click(Me, Nothing)
            End If
        End If

        End
    End Sub

    Private Sub mnuAboutProgram_Click(sender As System.Object, e As System.EventArgs) Handles mnuAboutProgram.Click
        Dim oAboutProgram As New Base.fAboutProgram
        oAboutProgram.OpenDialog(Main.ApplicationVersion())
    End Sub

    Private Sub mnuUserManual_Click(sender As System.Object, e As System.EventArgs) Handles mnuUserManual.Click
        ' The manual is resolved relative to the application folder, under its documents
        ' subfolder.
        OpenWithDefaultProgram(Common.ApplicationPath() & "\documents\selvevo_user_manual_fin.pdf")
    End Sub

    Private Sub mnuChangeHistory_Click(sender As System.Object, e As System.EventArgs) Handles mnuChangeHistory.Click
        ' Opens an external web page in the default browser.
        OpenWithDefaultProgram("http://www.selvevo.com/muutoshistoria")
    End Sub

    Private Sub mnuEula_Click(sender As System.Object, e As System.EventArgs) Handles mnuEula.Click
        OpenWithDefaultProgram(Common.ApplicationPath() & "\documents\selvevo_eula_fin.pdf")
    End Sub

    Private Sub mnuWww_Click(sender As System.Object, e As System.EventArgs) Handles mnuWww.Click
        OpenWithDefaultProgram("http://www.selvevo.com")
    End Sub

    ''' <summary>
    ''' When a backup is due, it starts automatically in a non-modal window. Otherwise the dialog
    ''' opens modally and the user drives it.
    ''' </summary>
    Private Sub mnuBackupDatabase_Click(sender As Object, e As EventArgs) Handles mnuBackupDatabase.Click
        Dim oBackupDatabase As New fBackupDatabase(m_oDatabaseDataContext)
        Dim bNeedsBackup As Boolean = DatabaseLib.DatabaseController.DatabaseBackupIsNeeded(m_oDatabaseDataContext.Connection.Database)
        If bNeedsBackup Then
            oBackupDatabase.Show()
            oBackupDatabase.CreateBackupAutomatically()
        Else
            oBackupDatabase.ShowDialog()
        End If
    End Sub

    Private Sub mnuRestoreBackup_Click(sender As Object, e As EventArgs) Handles mnuRestoreDatabase.Click
        Dim oRestoreDatabase As New fRestoreDatabase(m_oDatabaseDataContext)
        oRestoreDatabase.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the installer from the location given by the common settings and blocks this window
    ''' until the installer exits. Process.Start returns Nothing when no new process is started, and
    ''' WaitForInputIdle throws for a process without a graphical interface. Both cases end in the
    ''' catch, which shows the message and the full exception text.
    ''' </summary>
    Private Sub mnuInstallBarcodes_Click(sender As Object, e As EventArgs) Handles mnuInstallBarcodes.Click
        Dim strBarcodeFontInstallerUrl As String = Common.GetBarcodeFontInstallerLocation()
        Try
            Dim oProcessInfo = New System.Diagnostics.ProcessStartInfo
            oProcessInfo.FileName = strBarcodeFontInstallerUrl
            Dim oProcess As Process = Process.Start(oProcessInfo)
            oProcess.WaitForInputIdle()
            oProcess.WaitForExit()
        Catch ex As Exception
            MsgBox("Virhe viivakoodien asentamisessa: " & ex.Message & vbCrLf & ex.ToString())
        End Try
    End Sub

    Private Sub mnuEinvoiceSettings_Click(sender As Object, e As EventArgs) Handles mnuEinvoiceSettings.Click
        ' This dialog and several below take the base LINQ DataContext type, so the shared context
        ' is passed through a CType cast.
        Dim oEinvoiceSettings As New fCompanyEInvoiceSettings(CType(m_oDatabaseDataContext, System.Data.Linq.DataContext))
        oEinvoiceSettings.ShowDialog()
    End Sub

    Private Sub mnuGeneralSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuGeneralSettings.Click
        Dim oSettings As New fSettings(m_oDatabaseDataContext)
        oSettings.ShowDialog()
    End Sub

    Private Sub mnuCompanySettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuCompanySettings.Click
        Dim oCompanySettings As New fCompanySettings(CType(m_oDatabaseDataContext, System.Data.Linq.DataContext))
        oCompanySettings.ShowDialog()
        ' After the dialog closes, the cached Company entities are reloaded from the database,
        ' overwriting their in-memory values so later forms see the current company data.
        With m_oDatabaseDataContext
            .Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, .Companies)
        End With
    End Sub

    Private Sub mnuAccounts_Click(sender As Object, e As EventArgs) Handles mnuAccounts.Click
        Dim oForm As New fAccount
        If oForm.ShowDialog = Windows.Forms.DialogResult.OK Then
        End If
    End Sub

    Private Sub mnuOwnReportsSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuOwnReportsSettings.Click
        Dim oReports As New fReports(CType(m_oDatabaseDataContext, System.Data.Linq.DataContext))
        oReports.ShowDialog()
    End Sub

    Private Sub mnuPrintSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuPrintSettings.Click
        Dim oSettings As New fPrintingSettings(CType(m_oDatabaseDataContext, System.Data.Linq.DataContext))
        oSettings.ShowDialog()
        ' The cached page footers are reloaded the same way after the print settings dialog
        ' closes.
        With m_oDatabaseDataContext
            .Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, .PageFooters)
        End With
    End Sub

    Private Sub mnuSearchSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuSearchSettings.Click
        Dim oSearchFormSettings As New fSearchForms(CType(m_oDatabaseDataContext, System.Data.Linq.DataContext))
        oSearchFormSettings.ShowDialog()
    End Sub

    Private Sub mnuSellers_Click(sender As System.Object, e As System.EventArgs) Handles mnuSellers.Click
        Dim oForm As New fSeller
        oForm.ShowDialog()
    End Sub

    Private Sub mnuPersons_Click(sender As Object, e As EventArgs) Handles mnuPersons.Click
        Dim oPersons As New fPerson()
        oPersons.Show()
    End Sub

    Private Sub mnuProductGroups_Click(sender As System.Object, e As System.EventArgs) Handles mnuProductGroups.Click
        Dim oProductGroup As New fProductGroup
        oProductGroup.ShowDialog()
    End Sub

    Private Sub mnuCustomerGroups_Click(sender As System.Object, e As System.EventArgs) Handles mnuCustomerGroups.Click
        Dim oCustomerGroup As New fCustomerGroup(m_oDatabaseDataContext)
        oCustomerGroup.ShowDialog()
    End Sub

    Private Sub mnuMemberTypes_Click(sender As Object, e As EventArgs) Handles mnuMemberTypes.Click
        ' Any error while creating or showing the dialog is shown with its message and full
        ' exception text instead of being thrown out of the handler.
        Try
            Dim oForm As New fMemberTypes(m_oDatabaseDataContext)
            oForm.ShowDialog()
        Catch ex As Exception
            MsgBox("Virhe jäsentyyppien muokkauksessa: " & ex.Message & vbCrLf & ex.ToString())
        End Try
    End Sub

    Private Sub mnuMemberAgeGroups_Click(sender As Object, e As EventArgs) Handles mnuMemberAgeGroups.Click
        Try
            Dim oForm As New fMemberAgeGroups(m_oDatabaseDataContext)
            oForm.ShowDialog()
        Catch ex As Exception
            MsgBox("Virhe ikäryhmien muokkauksessa: " & ex.Message & vbCrLf & ex.ToString())
        End Try
    End Sub

    Private Sub btnPurchaseLedger_Click(sender As Object, e As EventArgs) Handles btnPurchaseLedger.Click
        Dim oForm As New fPurchaseLedger(m_oDatabaseDataContext)
        oForm.Show()
    End Sub

    Private Sub btnTaskInvoicing_Click(sender As Object, e As EventArgs) Handles btnTaskInvoicing.Click
        Dim oForm As New fTaskInvoicing
        oForm.Show()
    End Sub

    Private Sub mnuProperties_Click(sender As Object, e As EventArgs) Handles mnuProperties.Click
        Try
            Dim oForm As New fProperties(m_oDatabaseDataContext)
            oForm.ShowDialog()
        Catch ex As Exception
            MsgBox("Virhe ominaisuuksien muokkauksessa: " & ex.Message & vbCrLf & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens an external web page in the default browser.
    ''' </summary>
    Private Sub lnkGdpr_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGdpr.LinkClicked
        OpenWithDefaultProgram("http://www.solveza.com/gdpr")
    End Sub
End Class
End Namespace
