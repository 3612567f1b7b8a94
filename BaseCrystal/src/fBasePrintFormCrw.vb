' Lets the user pick a Crystal Reports report file registered for a screen destination, fill in
' filter values, and send the result to a viewer, a printer, a PDF file or a mail attachment.
' AddReports loads the report list into the combo box. Each selection change rebuilds a panel of
' input controls from the report's stored conditions and keeps them in m_oConditionControls, with
' each condition attached as Tag. Every output button goes through PreparedReport, which loads a
' fresh copy of the selected report, points its data connections at the login server, fills the
' company and page-footer formula fields, and sets the record selection formula built from the
' condition controls. The report most recently prepared is kept in m_oReport and is closed when
' the next one is prepared.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.Linq
Imports Microsoft.VisualBasic.FileIO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports DatabaseLib
Imports CommonLib.Conversions
Imports System.Drawing.Printing
Imports CommonLib.Common


Public Class fBasePrintFormCrw
    Inherits Base.fBaseForm

    ''' <summary>
    ''' Report records for the current destination, bound to comReport. SelectedReport and
    ''' ShowReportConditions index this list with the combo's SelectedIndex, so its order must match
    ''' the combo items.
    ''' </summary>
    Protected Friend m_lstReports As List(Of DatabaseLib.Report) = Nothing
    ''' <summary>
    ''' Report most recently loaded by PrepareReport. It is the same object that PreparedReport
    ''' returns, and the next PrepareReport closes and disposes it.
    ''' </summary>
    Protected Friend m_oReport As ReportDocument
    ''' <summary>
    ''' Input controls built by ShowReportConditions, in creation order, each with its
    ''' ReportCondition as Tag. A date condition adds two adjacent pickers, from and then to, which
    ''' GenerateRecordSelectionFormula reads as a pair.
    ''' </summary>
    Private m_oConditionControls As New Collection
    Private m_oReportConditions As New Collection
    ''' <summary>
    ''' Report objects added through AddReport, in the same order as the combo items it adds.
    ''' </summary>
    Protected Friend m_colReports As New Collection
    Protected Friend m_strRecordSelectionFormula As String = ""
    ''' <summary>
    ''' Invoice number the email button uses to look up the recipient address.
    ''' </summary>
    Protected Friend m_iInvoiceNumber As Integer = 0
    ''' <summary>
    ''' Text placed in DefaultFileName between the prefix and the date.
    ''' </summary>
    Protected Friend m_strInvoiceNumbers As String = ""
    Protected Friend m_strReportFilterDescription As String = ""
    ''' <summary>
    ''' Connection values, copied from the global login settings each time PrepareReport runs.
    ''' </summary>
    Protected Friend m_strSQLServer As String = ""
    Protected Friend m_strSQLDatabase As String = ""
    Protected Friend m_strSQLUserName As String = ""
    Protected Friend m_strSQLPassword As String = ""
    Protected Friend m_strOrderByField As String = ""
    Protected Friend m_oSortDirection As SortDirection = SortDirection.AscendingOrder
    Private m_oDataContext As DataContext

    ''' <summary>
    ''' Data context used for every report, condition, company, footer and invoice lookup here. It
    ''' must be set before AddReports or any printing, because the getter returns the stored field
    ''' even when it is Nothing.
    ''' </summary>
    Public Property DataContext As DataContext
        Get
            If m_oDataContext Is Nothing Then
            End If
            Return m_oDataContext
        End Get
        Set(value As DataContext)
            m_oDataContext = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the suggested PDF name from the invoice numbers and today's date. Invoice numbers
    ''' 1001 give Lasku_1001_ followed by a two-digit day, a two-digit month and a four-digit year,
    ''' separated by hyphens.
    ''' </summary>
    Public ReadOnly Property DefaultFileName() As String
        Get
            Return "Lasku_" & m_strInvoiceNumbers & "_" & Now.ToString("dd-MM-yyyy")
        End Get
    End Property

    ''' <summary>
    ''' Each read loads a new ReportDocument from disk, so every caller gets an independent copy.
    ''' The file name of the record at the combo's selected index is appended to the
    ''' company-specific folder path without adding a separator. The read fails if m_lstReports is
    ''' empty or nothing is selected.
    ''' </summary>
    Protected Friend ReadOnly Property SelectedReport() As ReportDocument
        Get
            Dim oReport As New ReportDocument
            Dim strPath As String
            strPath = DatabaseLib.Report.GetCompanySpecificUserReportsFolderPath(DataContext) + Me.m_lstReports.Item(Me.comReport.SelectedIndex).ReportName
            oReport.Load(strPath)
            Return oReport
        End Get
    End Property

    ''' <summary>
    ''' Adds an already-built report object to the combo. The object must be a ReportClass or the
    ''' cast in the label text throws. The label shows the description followed by the resource name
    ''' in parentheses.
    ''' </summary>
    Public Sub AddReport(ByVal strDescription As String, ByVal oReport As Object)
        'KUTSUTAAN KUN HALUTAAN KATSOA OMIA RAPORTTEJA

        comReport.Items.Add(strDescription & " (" & CType(oReport, ReportClass).ResourceName & ")")
        m_colReports.Add(oReport)
        ' Setting SelectedIndex raises SelectedIndexChanged, which rebuilds the condition
        ' controls when m_lstReports has been filled.
        Me.comReport.SelectedIndex = 0
    End Sub

    Public Sub AddReports(ByVal strReportDestination As String)
        ' ConvInt turns the destination text into a number. Only a positive value loads reports;
        ' otherwise an error message is shown and m_lstReports keeps its previous contents.
        Dim intReportDestination As Integer = ConvInt(strReportDestination)
        If intReportDestination > 0 Then
            m_lstReports = DatabaseLib.Report.GetUserInstalledReportFilesByDestination(intReportDestination, DataContext)
            ' Binding only when records exist leaves the combo untouched for an empty result.
            ' ValueMember and DisplayMember are set before DataSource so the bound list shows the
            ' description-and-filename text.
            If m_lstReports.Count > 0 Then
                comReport.ValueMember = "ReportID"
                comReport.DisplayMember = "ReportShortDescriptionAndFilename"
                comReport.DataSource = m_lstReports
            End If
        Else
            MsgBox("Epäkelpo näytön numero")
        End If
        ' Conditions are built explicitly for the first report rather than relying on the change
        ' event raised by the binding.
        If m_lstReports IsNot Nothing AndAlso m_lstReports.Count > 0 Then
            ShowReportConditions("")
        End If
    End Sub

    Private Sub SetFormulaField(strFormulaField As String, strValue As String)
        Try
            ' The value is wrapped in double quotes so Crystal treats it as a string literal, e.g.
            ' Acme becomes "Acme", and a quote character inside it is written twice. A report
            ' without this formula field throws, and the error is ignored so the report still
            ' prints.
            m_oReport.DataDefinition.FormulaFields(strFormulaField).Text = fBasePrintForm.CrystalString(strValue)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as SetFormulaField, but targets a field inside the named subreport. A missing subreport
    ''' or field is ignored in the same way.
    ''' </summary>
    Private Sub SetSubReportFormulaField(strSubreportname As String, strFormulaField As String, strValue As String)
        Try
            m_oReport.Subreports.Item(strSubreportname).DataDefinition.FormulaFields(strFormulaField).Text = fBasePrintForm.CrystalString(strValue)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected report and prepares it for output in this order: login settings, data
    ''' connections for the main report and each subreport, company and footer formula fields, and
    ''' finally the record selection formula from the condition panel.
    ''' </summary>
    Public Sub PrepareReport()
        Dim oCompany As Company = Company._DefaultCompany(DataContext)
        Dim oPageFooter As PageFooter = PageFooter.GetDefaultPageFooter(DataContext)
        Dim strCopyright As String = ""
        Me.m_strSQLServer = CommonLib.Common.LoginSqlServer
        Me.m_strSQLDatabase = CommonLib.Common.LoginDatabase
        Me.m_strSQLUserName = CommonLib.Common.SQLUserName
        Me.m_strSQLPassword = CommonLib.Common.SQLPassword

        Me.Cursor = Cursors.WaitCursor
        ' The previous report is closed and disposed before the new one loads, so an earlier
        ' PreparedReport result must not be used after this point.
        If Me.m_oReport IsNot Nothing Then
            Me.m_oReport.Close()
            Me.m_oReport.Dispose()
            Me.m_oReport = Nothing
        End If
        Me.m_oReport = Me.SelectedReport

        ' Missing default footer or company records are replaced by empty objects so the formula
        ' field assignments below can read their properties.
        If oPageFooter Is Nothing Then
            oPageFooter = New PageFooter
        End If
        If oCompany Is Nothing Then
            oCompany = New Company
        End If

        ' A configured logo whose file cannot be found only produces a warning. Preparation
        ' continues and the logo file name is still passed to the report.
        If Not oPageFooter.LogoFilename = "" And _
               Not My.Computer.FileSystem.FileExists(PageFooter.GetLogoFileLocation(oPageFooter)) Then
            MsgBox("Ongelma logo-tiedoston lukemisessa kohteesta: " & PageFooter.GetLogoFileLocation(oPageFooter))
        End If

        ' SQL login is used only when both the user name and the password are non-empty. If either
        ' is empty, every connection switches to integrated Windows authentication on the same
        ' server and database.
        For i As Integer = 0 To m_oReport.DataSourceConnections.Count - 1
            If Not Me.m_strSQLUserName = "" And _
                Not Me.m_strSQLPassword = "" Then
                Me.m_oReport.DataSourceConnections.Item(i).SetConnection(Me.m_strSQLServer, Me.m_strSQLDatabase, Me.m_strSQLUserName, Me.m_strSQLPassword)
                Me.m_oReport.SetDatabaseLogon(Me.m_strSQLUserName, Me.m_strSQLPassword)
                Me.m_oReport.DataSourceConnections.Item(i).IntegratedSecurity = False
            Else
                Me.m_oReport.DataSourceConnections.Item(i).SetConnection(Me.m_strSQLServer, Me.m_strSQLDatabase, True)
                Me.m_oReport.DataSourceConnections.Item(i).IntegratedSecurity = True
            End If
        Next

        'Jos alirapsoja kuten pagefooter.rpt, asetetaan ne myös.
        For i As Integer = 0 To m_oReport.Subreports.Count - 1
            ' Subreports have their own connections, which the main report's settings do not
            ' cover, so each one gets the same server, database and login choice.
            For j As Integer = 0 To m_oReport.Subreports.Item(i).DataSourceConnections.Count - 1
                If Not Me.m_strSQLUserName = "" And _
                    Not Me.m_strSQLPassword = "" Then
                    Me.m_oReport.Subreports.Item(i).DataSourceConnections.Item(j).SetConnection(Me.m_strSQLServer, Me.m_strSQLDatabase, Me.m_strSQLUserName, Me.m_strSQLPassword)
                Else

                    Me.m_oReport.Subreports.Item(i).DataSourceConnections.Item(j).SetConnection(Me.m_strSQLServer, Me.m_strSQLDatabase, True)
                    Me.m_oReport.Subreports.Item(i).DataSourceConnections.Item(j).IntegratedSecurity = True
                End If

            Next
        Next

        ' The Generic distributor in Sweden mode gets a fixed advertisement text. Every other
        ' combination uses the advertisement stored with the page footer.
        If CommonLib.Common.Distributor = CommonLib.Common.eDistributor.Distributor_Generic And _
                CommonLib.Common.ProgramMode = CommonLib.Common.eProgramMode.Sweden_ProgramMode Then
            strCopyright = "Tarvitsetko yksinkertaisen selkeää laskutusohjelmaa? Käy tutustumassa www.laskutusohjelma.example"
        Else
            strCopyright = oPageFooter.PageFooterAdvertisement
        End If
        ' Formula fields are set only after the report is loaded and connected. SetFormulaField
        ' silently skips any field the report lacks.
        SetFormulaField("Copyright", strCopyright)
        SetFormulaField("Logo", oPageFooter.LogoFilename)
        SetFormulaField("CompanyName", oCompany.CompanyName)
        ' The two address lines are joined with a comma, so an empty second line leaves a trailing
        ' comma and space.
        SetFormulaField("CompanyAddress", oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
        If Not m_oReport.Subreports("pagefooter.rpt") Is Nothing Then
            SetSubReportFormulaField("pagefooter.rpt", "Copyright", strCopyright)
            SetSubReportFormulaField("pagefooter.rpt", "Filename", System.IO.Path.GetFileName(m_oReport.FileName))
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter11", oPageFooter.PageFooter11)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter12", oPageFooter.PageFooter12)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter13", oPageFooter.PageFooter13)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter14", oPageFooter.PageFooter14)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter21", oPageFooter.PageFooter21)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter22", oPageFooter.PageFooter22)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter23", oPageFooter.PageFooter23)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter24", oPageFooter.PageFooter24)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter31", oPageFooter.PageFooter31)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter32", oPageFooter.PageFooter32)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter33", oPageFooter.PageFooter33)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter34", oPageFooter.PageFooter34)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter41", oPageFooter.PageFooter41)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter42", oPageFooter.PageFooter42)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter43", oPageFooter.PageFooter43)
            SetSubReportFormulaField("pagefooter.rpt", "PageFooter44", oPageFooter.PageFooter44)
        End If
        ' Set last so the formula reflects the condition controls as they are at the moment of
        ' printing.
        m_oReport.RecordSelectionFormula = GenerateRecordSelectionFormula()
    End Sub

    ''' <summary>
    ''' Runs PrepareReport under a wait cursor and returns the prepared m_oReport. The cursor is
    ''' reset to default in Finally, including when preparation throws, and the exception still
    ''' reaches the caller.
    ''' </summary>
    Public Function PreparedReport() As ReportDocument
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.PrepareReport()
            Return Me.m_oReport
        Catch ex As Exception
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' When the mail client check fails, the email button is disabled with an explanatory tooltip,
    ''' since btnToEmail_Click opens its message through that client.
    ''' </summary>
    Private Sub fBasePrintForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not CommonLib.cMail.OutlookExists Then
            btnToEmail.Enabled = False
            btnToEmail.ToolTipText = "Vaatii toimiakseen Microsoft Officen"
        End If
    End Sub

    ''' <summary>
    ''' Selecting the first report on first display raises SelectedIndexChanged, which builds the
    ''' condition controls for it.
    ''' </summary>
    Private Sub fBasePrintForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If comReport.Items.Count > 0 Then
            comReport.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Prepares the report, hands it to a new report viewer form and calls its PrintReport, then
    ''' restores the default cursor.
    ''' </summary>
    Protected Friend Overridable Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToScreen.Click
        FixToolstripFocus()
        Dim rpvPrintView As New fReportViewer
        rpvPrintView.ReportSource = PreparedReport()
        rpvPrintView.PrintReport()
        Me.Cursor = Cursors.Default
    End Sub

    Protected Friend Overridable Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToPrinter.Click
        FixToolstripFocus()
        Try
            Dim psi As ProcessStartInfo
            ' The report is exported to PDF without an explicit file name. The path that
            ' PrintToFile returns is then printed through the shell's print verb for that file
            ' type, with a hidden window. Failures in the export or in starting the print are
            ' shown as a message.
            Dim strFileName As String = Me.PrintToFile()
            psi = New ProcessStartInfo()
            psi.UseShellExecute = True
            psi.Verb = "print"
            psi.WindowStyle = ProcessWindowStyle.Hidden
            psi.FileName = strFileName

            Process.Start(psi)
        Catch ex As Exception
            MsgBox("Virhe tulostimelle tulostettaessa:" & vbNewLine & ex.Message)
        End Try
    End Sub

    Protected Friend Overridable Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToEmail.Click
        FixToolstripFocus()
        Me.Cursor = Cursors.WaitCursor
        ' The attachment is written to the user's temp folder under DefaultFileName. PrintToFile
        ' returns the path it actually wrote, which replaces this one.
        Dim strFileName As String = CommonLib.Common.UserTempDirectory & DefaultFileName & ".pdf"
        Dim bPrinted As Boolean = False
        Try
            strFileName = Me.PrintToFile(strFileName)
            bPrinted = True
        Catch e2 As Exception

            ' On failure the message shows both the error text and the full exception. The email
            ' is still opened, just without an attachment.
            MsgBox("Virhe sähköpostin liitteeksi tulostettaessa:" & vbNewLine & e2.Message & vbNewLine & e2.ToString)
        End Try
        Dim lstAttachments As New List(Of String)

        ' The file is attached only if this export wrote it, not an older file of the same name.
        If bPrinted AndAlso My.Computer.FileSystem.FileExists(strFileName) Then
            lstAttachments.Add(strFileName)
        End If
        Dim strRecipient As String = ""
        ' The recipient is filled in only when an invoice with m_iInvoiceNumber exists and has a
        ' non-empty customer email; otherwise the message opens with an empty recipient.
        ' DataContext must be a DatabaseDataContext for this cast to succeed.
        Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(CType(DataContext, DatabaseDataContext), m_iInvoiceNumber)
        If Not oInvoice Is Nothing Then
            If Not oInvoice.InvoiceCustomerEmail = "" Then
                strRecipient = oInvoice.InvoiceCustomerEmail
            End If
        End If
        CommonLib.cMail.OpenOutlookEmail(strRecipient, "", "", lstAttachments)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks for a PDF path, exports the report there and opens the result with the default program.
    ''' Cancelling the dialog exports nothing.
    ''' </summary>
    Protected Friend Overridable Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToFile.Click
        FixToolstripFocus()

        Me.Cursor = Cursors.WaitCursor
        Dim filedialog1 As New System.Windows.Forms.SaveFileDialog
        Dim strFileName As String

        filedialog1.Filter = "*.pdf|*.pdf"
        filedialog1.FileName = Me.DefaultFileName
        If filedialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            strFileName = filedialog1.FileName

            Try
                strFileName = Me.PrintToFile(strFileName)
                OpenWithDefaultProgram(strFileName)
            Catch ex As Exception
                MsgBox("Virhe tiedostoon tulostettaessa:" & vbNewLine & ex.Message)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Exports a freshly prepared report to PDF and returns the path the export reports, which
    ''' callers use instead of the name they passed in.
    ''' </summary>
    Public Function PrintToFile(Optional ByVal strFileName As String = "") As String
        Return fReportViewer.ExportToPdf(PreparedReport(), strFileName)
    End Function

    ''' <summary>
    ''' Rebuilds the condition panel for the selected report. Each stored condition becomes one row:
    ''' its label, an equals sign and, if the condition is visible and of a supported type, an input
    ''' control tagged with the condition.
    ''' </summary>
    Protected Sub ShowReportConditions(ByVal strReport As String)
        Dim intYKoord As Integer = 10
        Dim intControlNo As Integer = 0
        Dim intKolumnIndex As Integer = 10
        Dim intTabIndex As Integer = 50
        Dim intControlHeight As Integer = 22
        Dim intMargin As Integer = 5
        Dim intLeft As Integer = intMargin
        ' Rows start at y 10 and are 22 pixels apart. Labels sit at x 5, the equals sign at x 110,
        ' and the value control at x 120, filling the rest of the panel less the 5-pixel margin.
        ' For a 425-pixel panel the control is 300 wide, and a date row gets two 150-wide pickers
        ' at x 120 and x 270.
        Dim intLeftValueSide As Integer = 120
        Dim intControlWidth As Integer = pnlReportConditions.Width - intLeftValueSide - intLeft


        pnlReportConditions.Controls.Clear()
        m_oConditionControls.Clear()
        ' The form shrinks to 100 pixels and then grows by one row height per condition, so three
        ' conditions give a height of 166.
        Me.Height = 100
        Dim lstReportConditions As List(Of ReportCondition)

        ' Conditions come from the record at the combo's selected index, so this needs
        ' m_lstReports filled and a selection made.
        lstReportConditions = ReportCondition.GetRecordsByReportID(m_lstReports.Item(Me.comReport.SelectedIndex).ReportID, DataContext).ToList

        For Each oReportCondition As ReportCondition In lstReportConditions
            Dim oLabel As New Label
            oLabel.Name = "lblCondition" & intYKoord
            oLabel.AutoSize = True
            oLabel.Location = New Point(intMargin, intYKoord + 5)
            oLabel.Parent = pnlReportConditions
            oLabel.Text = oReportCondition.ReportConditionLabelText
            oLabel.BackColor = Color.Transparent
            oLabel.TabIndex = 0
            oLabel.Visible = True

            Dim oLabel2 As New Label
            oLabel2.Name = "lblCondition" & intYKoord
            oLabel2.AutoSize = True
            oLabel2.Location = New Point(intLeftValueSide - 10, intYKoord + 5)
            oLabel2.Parent = pnlReportConditions
            oLabel2.Text = "="
            oLabel2.BackColor = Color.Transparent
            oLabel2.TabIndex = 0
            oLabel2.Visible = True

            ' A hidden condition still takes a row with its label but gets no input control, so it
            ' adds nothing to the record selection formula.
            If oReportCondition.ReportConditionIsVisible Then
                Select Case oReportCondition.ReportConditionFieldType
                    ' Text, empty and integer types share a text box prefilled with the default
                    ' value. Field types not listed here get no input control.
                    Case "varchar", "string", "", "integer"
                        Dim oCondition As New TextBox
                        oCondition.Name = "oCondition" & intControlNo
                        oCondition.Size = New Size(intControlWidth, intControlHeight)
                        oCondition.Location = New Point(intLeftValueSide, intYKoord)
                        oCondition.Parent = pnlReportConditions
                        oCondition.Text = oReportCondition.ReportConditionDefaultValue
                        oCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        oCondition.Tag = oReportCondition
                        oCondition.TabIndex = intKolumnIndex
                        oCondition.Visible = True
                        m_oConditionControls.Add(oCondition)
                    ' A date condition gets two half-width pickers for a from date and a to date,
                    ' both checked by default. They are added one after the other so they stay
                    ' adjacent in m_oConditionControls.
                    Case "date", "datetime"
                        Dim oCondition As New DateTimePicker
                        oCondition.Name = "oCondition" & intControlNo
                        oCondition.Size = New Size(intControlWidth / 2, intControlHeight)
                        oCondition.Location = New Point(intLeftValueSide, intYKoord)
                        oCondition.Parent = pnlReportConditions
                        oCondition.Format = DateTimePickerFormat.Short
                        oCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        oCondition.Tag = oReportCondition
                        oCondition.TabIndex = intKolumnIndex
                        oCondition.ShowCheckBox = True
                        oCondition.Checked = True
                        oCondition.Visible = True
                        m_oConditionControls.Add(oCondition)
                        intControlNo += 1

                        Dim oCondition2 As New DateTimePicker
                        oCondition2.Name = "dtCondition" & intControlNo
                        oCondition2.Size = New Size(intControlWidth / 2, intControlHeight)
                        oCondition2.Location = New Point(intLeftValueSide + CInt(intControlWidth / 2), intYKoord)
                        oCondition2.Parent = pnlReportConditions
                        oCondition2.Format = DateTimePickerFormat.Short
                        oCondition2.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        oCondition2.Tag = oReportCondition
                        oCondition2.TabIndex = intKolumnIndex
                        oCondition2.ShowCheckBox = True
                        oCondition2.Checked = True
                        oCondition2.Visible = True
                        m_oConditionControls.Add(oCondition2)
                End Select

            End If
            ' Row position, tab order and form height advance once per condition, whether or not
            ' an input control was created.
            intYKoord += intControlHeight
            intControlNo += 1
            intKolumnIndex += 1
            Height += intControlHeight
        Next oReportCondition
    End Sub

    ''' <summary>
    ''' Conditions are rebuilt only for reports loaded into m_lstReports; reports added with
    ''' AddReport alone have no condition records here.
    ''' </summary>
    Private Sub comReport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comReport.SelectedIndexChanged
        If m_lstReports IsNot Nothing Then
            ShowReportConditions("")
        End If
    End Sub

    Private Sub btnShowSqlQuery_Click(sender As Object, e As EventArgs) Handles btnShowSqlQuery.Click
        Dim strQuery As String

        ' Shows the Crystal record selection formula that PrepareReport would apply with the
        ' current condition values.
        strQuery = GenerateRecordSelectionFormula()

        MsgBox(strQuery)

    End Sub

    ''' <summary>
    ''' Walks the condition controls in the 1-based Collection order. Each non-empty value is
    ''' passed, with its condition's table and field, to ProcessCrystalWhereClause together with the
    ''' formula built so far. The formula changes only through those calls.
    ''' </summary>
    Private Function GenerateRecordSelectionFormula() As String
        Dim strRecordsSelectionFormula = ""
        Dim strWhereStr = ""
        For intControlNo As Integer = 1 To m_oConditionControls.Count
            Dim oCondition As Control = m_oConditionControls.Item(intControlNo)
            If Not m_oConditionControls.Item(intControlNo).Tag Is Nothing Then
                Dim oReportCondition As ReportCondition = m_oConditionControls.Item(intControlNo).tag
                Select Case True
                    Case TypeOf oCondition Is System.Windows.Forms.TextBox
                        Dim oCon As TextBox = oCondition
                        strWhereStr = oCon.Text
                        ' An empty text box adds no clause.
                        If strWhereStr <> "" Then
                            ProcessCrystalWhereClause(oReportCondition.ReportConditionTable, oReportCondition.ReportConditionField, strRecordsSelectionFormula, strWhereStr)
                        End If
                    Case TypeOf oCondition Is System.Windows.Forms.DateTimePicker
                        Dim oCon As DateTimePicker = oCondition
                        Dim dtmWhereDate1 As Date? = Nothing
                        Dim dtmWhereDate2 As Date? = Nothing
                        Dim dtmWhereDate As Date
                        ' Only the date part of a checked picker is used. The loop counter is
                        ' advanced here to consume the paired to-picker, so the next iteration
                        ' starts at the following condition.
                        If oCon.Checked Then
                            dtmWhereDate = oCon.Value
                            dtmWhereDate1 = dtmWhereDate.Date
                        End If
                        intControlNo += 1
                        oCon = m_oConditionControls.Item(intControlNo)
                        If oCon.Checked Then
                            dtmWhereDate = oCon.Value
                            dtmWhereDate2 = dtmWhereDate.Date
                        End If
                        ' With both pickers checked, both dates are passed. With only the from
                        ' picker checked, the from date is passed alone. With only the to picker
                        ' checked, Nothing is passed in the from position. With neither checked,
                        ' the condition is left out.
                        If dtmWhereDate1.HasValue And dtmWhereDate2.HasValue Then
                            ProcessCrystalWhereClause(oReportCondition.ReportConditionTable, oReportCondition.ReportConditionField,
                                                      strRecordsSelectionFormula, dtmWhereDate1, dtmWhereDate2)
                        ElseIf dtmWhereDate1.HasValue Then
                            ProcessCrystalWhereClause(oReportCondition.ReportConditionTable, oReportCondition.ReportConditionField, strRecordsSelectionFormula, dtmWhereDate1)
                        ElseIf dtmWhereDate2.HasValue Then
                            ProcessCrystalWhereClause(oReportCondition.ReportConditionTable, oReportCondition.ReportConditionField, strRecordsSelectionFormula, Nothing, dtmWhereDate2)
                        End If
                    ' A check box passes its checked state as the value.
                    Case TypeOf oCondition Is System.Windows.Forms.CheckBox
                        Dim oCon As CheckBox = oCondition
                        ProcessCrystalWhereClause(oReportCondition.ReportConditionTable, oReportCondition.ReportConditionField, strRecordsSelectionFormula, oCon.Checked)
                    Case TypeOf oCondition Is System.Windows.Forms.ComboBox
                End Select

            End If

        Next
        Return strRecordsSelectionFormula
    End Function

End Class
