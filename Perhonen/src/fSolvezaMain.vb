' Acts as the application's main window. Its buttons and menu items each open another form, and
' most of those forms receive the single DatabaseDataContext created in the Load handler, so they
' share one LINQ to SQL context and its cached entities. Load must therefore run before any
' handler that passes or uses that context. Closing the program can first offer a database backup,
' and settings dialogs that change companies or page footers are followed by a refresh of those
' cached rows. Help items open documents or web pages through OpenWithDefaultProgram, while
' license checking and barcode installation report failures in message boxes.
Imports System.Data.Linq.SqlClient
Imports System.Data.SqlClient
Imports System.Data.Linq

Imports Base
Imports CommonLib
Imports ConversionLib
Imports DatabaseLib
Imports ControlLib

Public Class fSolvezaMain

    ''' <summary>
    ''' Created once in the Load handler and handed to most child forms, so they all read and write
    ''' through the same change-tracking context; it stays Nothing until Load has run.
    ''' </summary>
    Private m_oDatabaseDataContext As DatabaseDataContext

    ''' <summary>
    ''' This field and the next are only stored and returned through the two properties below;
    ''' nothing in this class reads or changes them itself.
    ''' </summary>
    Private m_iReminderCount As Integer
    Private m_strReminderOriginalText As String

    Public Property ReminderCount() As Integer
        Get
            Return Me.m_iReminderCount
        End Get
        Set(ByVal iReminderCount As Integer)
            Me.m_iReminderCount = iReminderCount
        End Set
    End Property

    Public Property ReminderOriginalText() As String
        Get
            Return m_strReminderOriginalText
        End Get
        Set(ByVal strReminderOriginalText As String)
            Me.m_strReminderOriginalText = strReminderOriginalText
        End Set
    End Property

    ''' <summary>
    ''' Each Handles clause binds a toolbar button and its matching menu item, so both routes open
    ''' the same form. Show is modeless, so several such forms can be open at once, each working on
    ''' the shared context instead of making its own.
    ''' </summary>
    Private Sub btnInvoices_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnInvoices.Click, mnuInvoices.Click

        Dim oInvoice As New fInvoice(m_oDatabaseDataContext)
        oInvoice.Show()
    End Sub

    Private Sub btnContractInvoices_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnContracts.Click, mnuContracts.Click
        Dim oContracts As New fContracts(m_oDatabaseDataContext)
        oContracts.Show()
    End Sub

    Private Sub btnCustomers_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnCustomers.Click, mnuCustomers.Click
        ' Unlike the invoice, contract and member invoicing forms, this form is constructed
        ' without the shared context.
        Dim oCustomer As New fCustomer
        oCustomer.Show()
    End Sub

    Private Sub btnMemberInvoicing_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnMemberInvoicing.Click, mnuMemberInvoicing.Click

        Dim oCustomerOrder As New fMemberInvoicing(m_oDatabaseDataContext)
        oCustomerOrder.Show()
    End Sub

    Private Sub btnProducts_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnProducts.Click, mnuProducts.Click

        Dim oProduct As New fProduct()
        oProduct.Show()
    End Sub

    Private Sub btnMembers_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnMembers.Click, mnuMembers.Click

        Dim oMember As New fMember()
        oMember.Show()
    End Sub

    Private Sub btnSalesOrders_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnSalesOrders.Click, mnuSalesOrders.Click

        Dim oSalesOrder As New fSalesOrder()
        oSalesOrder.Show()
    End Sub

    Public Shared Function GetCurrentWindowsUserName() As String
        Return Environment.UserDomainName + "\" + Environment.UserName
    End Function

    Public Shared Function IdentifyUserPerson(ByVal oDataContext As DatabaseDataContext, Optional ByVal bPromptUserInformation As Boolean = True) As Person

        Return Nothing

    End Function

    Private Sub mnuCloseProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuCloseProgram.Click

        End

    End Sub

    Private Sub btnCloseProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnCloseProgram.Click

        ' The check is made against the database name of the shared context's connection. On Yes,
        ' the backup menu handler is called directly and repeats the same check to choose its
        ' backup mode, and only after it returns does End terminate the program.
        If DatabaseController.DatabaseBackupIsNeeded(m_oDatabaseDataContext.Connection.Database) Then

            If MsgBox("Edellisestä tietokannan varmuuskopioinnista on hieman aikaa. Haluatko ottaa nyt varmuuskopion tietokannasta?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                mnuBackupDatabase_Click(Me, Nothing)
            End If
        End If

        End

    End Sub

    Private Sub mnuAboutProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutProgram.Click

        Dim oAboutProgram As New Base.fAboutProgram()

        ' The version string comes from Main and is passed to the dialog to display.
        oAboutProgram.OpenDialog(Main.ApplicationVersion())

    End Sub

    Private Sub mnuUserManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserManual.Click
        ' The full path is the application folder plus a fixed relative documents path, and the
        ' file opens in whatever program the system associates with PDF files.
        OpenWithDefaultProgram(Common.ApplicationPath() & "\documents\solveza_user_manual_fin.pdf")
    End Sub

    Private Sub mnuChangeHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeHistory.Click
        OpenWithDefaultProgram("http://www.solveza.com/muutoshistoria")
    End Sub

    Private Sub mnuEula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEula.Click
        OpenWithDefaultProgram(Common.ApplicationPath() & "\documents\solveza_eula_fin.pdf")
    End Sub

    Private Sub mnuWww_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWww.Click
        OpenWithDefaultProgram("http://www.solveza.com")
    End Sub

    Private Sub mnuBackupDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackupDatabase.Click

        ' When a backup is due, the form is shown modelessly so it stays visible while
        ' CreateBackupAutomatically runs without waiting for the user; otherwise ShowDialog blocks
        ' until the user finishes or cancels a manual backup.
        Dim oBackupDatabase As New fBackupDatabase(Me.m_oDatabaseDataContext)

        'Jos on tulossa kriittinen backup ja database backup is needed, niin backup otetaan automaattisesti.

        If (DatabaseController.DatabaseBackupIsNeeded(Me.m_oDatabaseDataContext.Connection.Database) = True) Then
            oBackupDatabase.Show()
            oBackupDatabase.CreateBackupAutomatically()
        Else
            oBackupDatabase.ShowDialog()
        End If

    End Sub

    Private Sub mnuRestoreBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreDatabase.Click

        Dim oRestoreDatabase As New fRestoreDatabase(Me.m_oDatabaseDataContext)
        ' Shown modally, so the main window cannot start other work on the shared context while a
        ' restore is in progress.
        oRestoreDatabase.ShowDialog()

    End Sub

    Private Sub mnuInstallBarcodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstallBarcodes.Click

        ' The installer location comes from Common, and the ProcessStartInfo sets only FileName.
        ' WaitForInputIdle followed by WaitForExit keeps this handler, and with it the main
        ' window, blocked until the installer closes. Any exception, such as a missing installer
        ' file, is caught and shown with its full text.
        Dim installerPath As String = Common.GetBarcodeFontInstallerLocation()

        Try
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo()
            startInfo.FileName = installerPath

            Dim oProcess As Process = Process.Start(startInfo)
            oProcess.WaitForInputIdle()
            oProcess.WaitForExit()


        Catch err As Exception

            MsgBox("Virhe viivakoodien asentamisessa: " & err.Message & vbCrLf & err.ToString)

        End Try
    End Sub

    Private Sub mnuEinvoiceSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEinvoiceSettings.Click

        Dim oForm As New fCompanyEInvoiceSettings(Me.m_oDatabaseDataContext)
        oForm.ShowDialog()

    End Sub

    Private Sub mnuGeneralSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGeneralSettings.Click
        Dim oForm As New fSettings(Me.m_oDatabaseDataContext)
        oForm.ShowDialog()
    End Sub

    Private Sub mnuCompanySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompanySettings.Click
        Dim oForm As New fCompanySettings(Me.m_oDatabaseDataContext)
        ' ShowDialog blocks, so the refresh below runs only after the settings form closes.
        ' OverwriteCurrentValues reloads the Companies rows already tracked by the context from
        ' the database, so forms opened later see the saved values instead of stale cached ones.
        oForm.ShowDialog()
        'Pudottaa yrityksen muutoksen databasecontexista, että datacontext voisi ottaa muutokset uudestaan käyttöön.
        m_oDatabaseDataContext.Refresh(RefreshMode.OverwriteCurrentValues, m_oDatabaseDataContext.Companies)
    End Sub

    Private Sub mnuAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAccounts.Click

        Dim fAccounts As New fAccount

        If fAccounts.ShowDialog() = Windows.Forms.DialogResult.OK Then
        End If
    End Sub

    Private Sub mnuOwnReportsSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOwnReportsSettings.Click
        Dim oForm As New fReports(Me.m_oDatabaseDataContext)
        oForm.ShowDialog()
    End Sub

    Private Sub mnuPrintSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintSettings.Click
        Dim oForm As New fPrintingSettings(Me.m_oDatabaseDataContext)
        ' As with company settings, the modal dialog finishes before the refresh, which reloads
        ' the tracked PageFooters rows with OverwriteCurrentValues.
        oForm.ShowDialog()

        'Pudottaa kaikki yläraportit, että lataa ala raportit uudestaan vetäessä, parentin päivitys
        'kertoo uutta alaraporttiaan vedettäessä.
        m_oDatabaseDataContext.Refresh(RefreshMode.OverwriteCurrentValues, m_oDatabaseDataContext.PageFooters)
    End Sub

    Private Sub mnuSearchSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSearchSettings.Click
        Dim fOptions As New fSearchForms(Me.m_oDatabaseDataContext)
        fOptions.ShowDialog()
    End Sub

    Private Sub mnuSellers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSellers.Click
        Dim fSellers As New fSeller
        fSellers.ShowDialog()
    End Sub

    Private Sub mnuProductGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductGroups.Click
        Dim fProductgroups As New fProductGroup()
        fProductgroups.ShowDialog()
    End Sub

    Private Sub mnuMemberTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMemberTypes.Click
        Try
            ' Both construction and the modal dialog sit inside the Try, so any exception that
            ' reaches this handler is shown in a message box with its stack trace instead of
            ' propagating further.
            Dim oForm As New fMemberTypes(m_oDatabaseDataContext)
            oForm.ShowDialog()

        Catch err As Exception

            MsgBox("Virhe jäsentyyppien muokkauksessa: " & err.Message & vbCrLf & err.ToString)

        End Try
    End Sub

    Private Sub mnuMemberAgeGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMemberAgeGroups.Click
        Try
            ' Same pattern as the member types handler: failures from creating or showing the form
            ' are reported in a message box.
            Dim oForm As New fMemberAgeGroups(m_oDatabaseDataContext)
            oForm.ShowDialog()

        Catch err As Exception

            MsgBox("Virhe ikäryhmien muokkauksessa: " & err.Message & vbCrLf & err.ToString)

        End Try
    End Sub

    Private Sub fSolvezaMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Creates the shared context before the user can click anything; every handler that uses
        ' m_oDatabaseDataContext depends on this having run.
        Me.m_oDatabaseDataContext = DatabaseDataContext.GetDatacontext("")

        ' Appends the server and database names from Common to the designer title, e.g. title
        ' Main, server SQL01 and database Sales give "Main - SQL01 - Sales".
        Me.Text = MyBase.Text & " - " & Common.LoginSqlServer & " - " & Common.LoginDatabase

    End Sub

    Private Sub mnuCheckLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckLicense.Click
        Try

            ' The wait cursor is reset on both the normal path and in the Catch block, so a
            ' failure does not leave it stuck.
            Me.Cursor = Cursors.WaitCursor

            ' Only the web distributor confirms the product key through fUserRegistration; the CD
            ' case deliberately does nothing. Either way, the settings are then written and the
            ' expiration date is read back.
            Select Case Common.Distributor

                Case Common.eDistributor.SolvezaWeb

                    fUserRegistration.ConfirmProductKey()

                Case Common.eDistributor.SolvezaCD

                    'Myydättä levykkeellä olevaa koodiperhosta ei luo tuoteavainta.

            End Select

            ActivationManager.WriteSettings()

            Dim dProductKeyExpires As Date? = ActivationManager.GetProductKeyExpirationDate()

            ' A date with no value is treated as a missing product key. Otherwise the key and its
            ' paid-until date are shown in dd.MM.yyyy form, and the user is told to restart for
            ' the change to take effect.
            If dProductKeyExpires.HasValue Then
                MsgBox("Tuoteavain " & ActivationManager.ProductKey & " on maksettu " & dProductKeyExpires.Value.ToString("dd.MM.yyyy") & " asti. Päivitä muutokset käynnistämällä ohjelma uudelleen.")
            Else
                MsgBox("Virhe: Ohjelmasta puuttuu tuoteavain")
            End If

            Me.Cursor = Cursors.Default

        Catch err As Exception

            Me.Cursor = Cursors.Default

            MsgBox("Virhe tuoteavaimen tarkastamisessa: " & err.Message)

        End Try
    End Sub

    Private Sub mnuOrderWebShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderWebShop.Click
        Dim oOrderWebShop As New fOrderWebShop
        oOrderWebShop.ShowDialog()
    End Sub

    Private Sub mnuOrderLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderLicense.Click
        Dim oOrderLicense As New fLicenseUpgrade
        oOrderLicense.ShowDialog()
    End Sub

    Private Sub lnkGdpr_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGdpr.LinkClicked

        ' Opens the data protection page in the default browser, like the other web links on this
        ' form.
        OpenWithDefaultProgram("http://www.solveza.com/gdpr")

    End Sub
End Class
