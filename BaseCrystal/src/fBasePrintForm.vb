' A base print form that keeps a list of Crystal Reports documents, shows them in the comReport
' combo box and turns the chosen one into a PDF for the screen, the printer, an email attachment
' or a saved file. Child forms register reports with AddReport and fill the protected fields
' (selection formula, invoice numbers, filter text, sort field) before the user presses a button.
' Every button handler calls PrintToFile, which first runs PrepareReport to set database logons,
' company and footer formula fields, sorting and the record selection formula, and then exports
' the selected report to disk. DataContext must be set before any output is made, because the
' company, page footer, sales order and invoice lookups read through it. The PrintedSuccesfully
' flag is cleared at the start of each preparation and set again by the handlers, so callers can
' check the outcome after the form closes.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CommonLib
Imports DatabaseLib

Public Class fBasePrintForm
    'Hold functions /subs for child forms, to show crystal print report, deal with email connections and so on

    Protected Friend m_colReports As New Collection
    ''' <summary>
    ''' Input to PrepareReport. For order, invoice and label reports PrepareReport applies the
    ''' converted Crystal formula and then restores this input.
    ''' </summary>
    Protected Friend m_strRecordSelectionFormula As String = ""
    ''' <summary>
    ''' Key used by the email handler to look up either a sales order or an invoice, depending on
    ''' the form's name, so it must hold the number that matches the form type.
    ''' </summary>
    Protected Friend m_iInvoiceNumber As Integer = 0
    ''' <summary>
    ''' Inserted into DefaultFileName between the prefix and the date. An empty value leaves two
    ''' underscores next to each other in the file name.
    ''' </summary>
    Protected Friend m_strInvoiceNumbers As String = ""
    Protected Friend m_strPersonNumbers As String = ""
    ''' <summary>
    ''' Copied as is into the ReportSelectionFormulaData formula field of list and diary reports, so
    ''' it must already be valid Crystal formula text, for example a quoted string literal.
    ''' </summary>
    Protected Friend m_strReportFilterDescription As String = ""
    ''' <summary>
    ''' These four logon fields are overwritten from CommonLib.Common at the start of every
    ''' PrepareReport, so values set by a caller beforehand are replaced.
    ''' </summary>
    Protected Friend m_strSQLServer As String = ""
    Protected Friend m_strSQLDatabase As String = ""
    Protected Friend m_strSQLUserName As String = ""
    Protected Friend m_strSQLPassword As String = ""
    ''' <summary>
    ''' When not empty, the list and label reports re-sort by this field of their first table, using
    ''' m_oSortDirection; empty keeps the sort stored in the report file.
    ''' </summary>
    Protected Friend m_strOrderByField As String = ""
    Protected Friend m_oSortDirection As CrystalDecisions.Shared.SortDirection = CrystalDecisions.Shared.SortDirection.AscendingOrder
    ''' <summary>
    ''' Only the prefix of DefaultFileName; the save-to-file dialog uses the same value, not just
    ''' email attachments.
    ''' </summary>
    Protected Friend m_strDefaultFilename As String = "Lasku" 'Default filenames for email attachments

    ''' <summary>
    ''' Shared by the company, page footer, sales order and invoice lookups; callers must assign it
    ''' through DataContext before printing.
    ''' </summary>
    Private m_oDataContext As System.Data.Linq.DataContext
    ''' <summary>
    ''' Nothing means no override. Any other value, the empty string included, replaces the
    ''' recipient found from the sales order or invoice.
    ''' </summary>
    Private m_strOverrideEmailTo As String = Nothing   'Allows to override recipient email address in emails
    Private m_bPrintedSuccesfully As Boolean = False 'Is false if there was an error during printing

    ''' <summary>
    ''' Overloads hides the base form's DataContext of the same name; the getter returns whatever
    ''' was assigned, Nothing included.
    ''' </summary>
    Public Overloads Property DataContext() As System.Data.Linq.DataContext
        Get
            If m_oDataContext Is Nothing Then
            End If
            Return m_oDataContext
        End Get
        Set(ByVal value As System.Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property
    Public Property DefaultFileName() As String
        Get
            ' Getter and setter differ: the setter stores only the prefix, the getter appends the
            ' invoice numbers and today's date. For example prefix "Lasku" and numbers "1001" read
            ' back as "Lasku_1001_" followed by the current date as dd-MM-yyyy.
            Return m_strDefaultFilename & "_" & m_strInvoiceNumbers & "_" & Now.ToString("dd-MM-yyyy")
        End Get
        Set(ByVal value As String)
            m_strDefaultFilename = value
        End Set
    End Property
    Protected Friend ReadOnly Property SelectedReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            ' Reads the report that matches the combo selection. At least one report must have
            ' been added; with no selection the index becomes 0, which a 1-based Collection
            ' rejects with an error. The cast to ReportClass also limits entries to ReportClass
            ' objects.
            Return CType(m_colReports(comReport.SelectedIndex + 1), CrystalDecisions.CrystalReports.Engine.ReportClass)
        End Get
    End Property
    ''' <summary>
    ''' Set by a caller before the email button is pressed; see m_strOverrideEmailTo for the meaning
    ''' of Nothing and of an empty string.
    ''' </summary>
    Public Property OverrideEmailTo() As String
        Get
            Return m_strOverrideEmailTo
        End Get
        Set(ByVal value As String)
            m_strOverrideEmailTo = value
        End Set
    End Property
    ''' <summary>
    ''' Read by callers after the form closes to see whether the last output attempt finished
    ''' without an exception.
    ''' </summary>
    Public Property PrintedSuccesfully() As Boolean
        Get
            Return m_bPrintedSuccesfully
        End Get
        Set(ByVal value As Boolean)
            m_bPrintedSuccesfully = value
        End Set
    End Property

    ' ========================================================================================================================
    '       SUB -  AddReport
    ' ------------------------------------------------------------------------------------------------------------------------
    '       Purpose : Add a pattern or more patterns into print-application. Use to qive user a change to select pattern 
    '                 to preview
    '       Input   : strDescription - long descriptive string for preview to see
    '                 first parameter is report object
    ' ========================================================================================================================
    Public Sub AddReport(ByVal strDescription As String, ByVal oReport As Object)
        ' The combo text adds the report's ResourceName in brackets after the description; the
        ' cast fails at once for anything that is not a ReportClass, before the collection is
        ' changed.
        comReport.Items.Add(strDescription & " (" & CType(oReport, ReportClass).ResourceName & ")")
        ' Added after the combo item so the combo index and the collection position stay one
        ' apart.
        m_colReports.Add(oReport)
        ' Resets the selection to the first report after each addition, so the last added report
        ' is not selected automatically.
        comReport.SelectedIndex = 0
    End Sub

    Public Sub AddCustomizedReports(ByVal strReportDestination As String)
        Dim colReports As List(Of DatabaseLib.Report)
        Dim colReportFields As List(Of ReportCondition)
        Dim oReportdocument As ReportDocument
        Dim oReport As DatabaseLib.Report
        Dim strFileName As String
        Dim intReportDestination As Integer


        ' A string that does not convert falls back to 0, which takes the Else branch and shows a
        ' message box.
        intReportDestination = Conversions.ConvInt(strReportDestination, 0)
        'example: call AddCustomizedReports("9") for showing Customer Invoices
        If intReportDestination > 0 Then
            ' Returns the report files installed for this destination number; the list is bound to
            ' the combo box, which makes its items come from this list and not from the Items
            ' added by AddReport.
            colReports = DatabaseLib.Report.GetUserInstalledReportFilesByDestination(intReportDestination, DataContext)
            ' Each bound item shows ReportNameAndDescription and carries ReportID as its value.
            comReport.ValueMember = "ReportID"
            comReport.DisplayMember = "ReportNameAndDescription"
            comReport.DataSource = colReports

            If colReports.Count > 0 Then

                ' Only the first installed report is opened; the others are shown in the combo box
                ' but not loaded here.
                oReport = colReports(0)
                strFileName = DatabaseLib.Report.GetCompanySpecificUserReportsFolderPath(DataContext)
                oReportdocument = New ReportDocument

                ' The file is looked for in the company-specific user reports folder, joined with
                ' a backslash to the stored report name.
                oReportdocument.Load(strFileName & "\" & oReport.ReportName)

                ' The conditions for that report are listed one message box at a time as
                ' table.field pairs.
                colReportFields = ReportCondition.GetRecordsByReportID(oReport.ReportID, DataContext).ToList

                For Each oRepField As ReportCondition In colReportFields
                    MsgBox(oRepField.ReportConditionTable & "." & oRepField.ReportConditionField)
                Next
                ' The loaded document is closed and disposed before returning, so nothing from it
                ' stays in m_colReports or on the form.
                oReportdocument.Close()
                oReportdocument.Dispose()

            End If
        Else
            MsgBox("Epäkelpo näytön numero")
        End If
    End Sub

    ' ========================================================================================================================
    '       SUB -  PrepareReport
    ' ------------------------------------------------------------------------------------------------------------------------
    '       Purpose : Prepare actual report for showing and printing
    '                 add company info, logo and connection info
    ' ========================================================================================================================
    Public Sub PrepareReport()
        Dim oCompany As Company
        Dim oPageFooter As PageFooter
        Dim oReport As ReportDocument
        Dim oRC As ReportClass
        Dim strLogoFile As String
        Dim bLogoFileExists As Boolean
        Dim i, j, k As Integer
        Dim oSortfield1 As CrystalDecisions.CrystalReports.Engine.FieldDefinition
        Dim oSortfield2 As CrystalDecisions.CrystalReports.Engine.FieldDefinition
        Dim oSortfield3 As CrystalDecisions.CrystalReports.Engine.FieldDefinition
        Dim oSortfield4 As CrystalDecisions.CrystalReports.Engine.FieldDefinition

        Dim strCopyright As String
        ' Kept so the Finally block can put back the caller's unconverted formula. PrintToFile
        ' calls PrepareReport on every export, so without the restore a second export would
        ' convert the already converted text again.
        Dim strCallerFormula As String = m_strRecordSelectionFormula


        Try
            Me.Cursor = Cursors.WaitCursor
            ' Cleared first so a failure anywhere in preparation or export leaves the flag false,
            ' even after an earlier success.
            m_bPrintedSuccesfully = False

            oRC = New ReportClass
            'Connect to SQL server and database
            m_strSQLServer = CommonLib.Common.LoginSqlServer
            m_strSQLDatabase = CommonLib.Common.LoginDatabase
            m_strSQLUserName = CommonLib.Common.SQLUserName
            m_strSQLPassword = CommonLib.Common.SQLPassword
            ' get company and company address information, user will need to change that information data afterwards
            oCompany = Company._DefaultCompany(Me.DataContext)

            oPageFooter = PageFooter.GetDefaultPageFooter(Me.DataContext)
            If oPageFooter Is Nothing Then
                oPageFooter = New PageFooter
            End If
            strLogoFile = ""
            ' The logo path is only looked up when the footer names a logo file. A missing file
            ' shows a message box with the path, but strLogoFile keeps the path, so the report
            ' still gets it and the company text is still blanked below.
            If oPageFooter.LogoFilename <> "" Then
                strLogoFile = PageFooter.GetLogoFileLocation(oPageFooter)
                bLogoFileExists = My.Computer.FileSystem.FileExists(strLogoFile)
                If bLogoFileExists = False Then
                    MsgBox("Ongelma logo-tiedoston lukemisessa kohteesta: " & strLogoFile)
                End If
            End If
            If oCompany Is Nothing Then
                oCompany = New Company
            End If

            ' Captured before the switch so oRC, its ReportClass view, can be used for the
            ' ResourceName in the footer.
            oReport = Me.SelectedReport

            ' Both true conditions are needed for SQL logon: with a user name and password,
            ' integrated security is switched off and then the credentials are set. If either is
            ' empty, Windows integrated security is used instead.
            For i = 0 To SelectedReport.DataSourceConnections.Count - 1
                If m_strSQLUserName <> "" And m_strSQLPassword <> "" Then
                    SelectedReport.DataSourceConnections.Item(i).SetConnection(m_strSQLServer, m_strSQLDatabase, False)
                    SelectedReport.DataSourceConnections.Item(i).SetConnection(m_strSQLServer, m_strSQLDatabase, m_strSQLUserName, m_strSQLPassword)
                Else
                    SelectedReport.DataSourceConnections.Item(i).SetConnection(m_strSQLServer, m_strSQLDatabase, True)
                End If

            Next
            ' Subreports have their own connections and need the same logon, or they would keep
            ' the server stored in the report file.
            For j = 0 To SelectedReport.Subreports.Count - 1
                For k = 0 To SelectedReport.Subreports.Item(j).DataSourceConnections.Count - 1
                    If m_strSQLUserName <> "" And m_strSQLPassword <> "" Then
                        SelectedReport.Subreports.Item(j).DataSourceConnections.Item(k).SetConnection(m_strSQLServer, m_strSQLDatabase, False)
                        SelectedReport.Subreports.Item(j).DataSourceConnections.Item(k).SetConnection(m_strSQLServer, m_strSQLDatabase, m_strSQLUserName, m_strSQLPassword)
                    Else
                        SelectedReport.Subreports.Item(j).DataSourceConnections.Item(k).SetConnection(m_strSQLServer, m_strSQLDatabase, True)
                    End If
                Next
            Next


            oRC = CType(oReport, CrystalDecisions.CrystalReports.Engine.ReportClass)
            ' The branch is chosen by the report object's upper-cased string form; a generated
            ' report class whose ToString gives "Report.Invoice" matches REPORT.INVOICE. Reports
            ' with no matching case get only the connections, footer and selection formula.
            Select Case oReport.ToString.ToUpper
                Case "REPORT.PACKLIST"
                    ' Turns the caller's selection input into a condition on the sales order
                    ' number, treated as numeric; the result is applied to the report at the end
                    ' of the method.
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{salesorders.salesordernumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        ' The logo path is written as a quoted Crystal string; with no logo it
                        ' becomes an empty string literal.
                        .FormulaFields("Logo").Text = """" & strLogoFile & """"
                        If strLogoFile = "" Then
                            ' Company name and address go through CrystalString so quote
                            ' characters inside them do not break the formula.
                            .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                            .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """Y-tunnus: " & oCompany.CompanyVatRegistrationNumber & """"

                        Else
                            ' When a logo is used these three formulas are set to an empty Crystal
                            ' string literal, so no company text is printed next to it.
                            .FormulaFields("CompanyName").Text = """"""
                            .FormulaFields("CompanyAddress").Text = """"""
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """"""
                        End If

                    End With

                Case "REPORT.ORDERCONFIRMATION"
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{salesorders.salesordernumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        .FormulaFields("Logo").Text = """" & strLogoFile & """"
                        If strLogoFile = "" Then
                            .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                            .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """Y-tunnus: " & oCompany.CompanyVatRegistrationNumber & """"

                        Else
                            .FormulaFields("CompanyName").Text = """"""
                            .FormulaFields("CompanyAddress").Text = """"""
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """"""
                        End If

                    End With

                Case "REPORT.OFFER"
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{salesorders.salesordernumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        .FormulaFields("Logo").Text = """" & strLogoFile & """"
                        If strLogoFile = "" Then
                            .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                            .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """Y-tunnus: " & oCompany.CompanyVatRegistrationNumber & """"

                        Else
                            .FormulaFields("CompanyName").Text = """"""
                            .FormulaFields("CompanyAddress").Text = """"""
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """"""
                        End If

                    End With
                Case "REPORT.INVOICE", "REPORT.RECEIPT"
                    ' Invoices and receipts filter on invoicenumber of v_invoice_report1 and
                    ' additionally get bank details and payment terms.
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{v_invoice_report1.invoicenumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        .FormulaFields("Logo").Text = """" & strLogoFile & """"
                        If strLogoFile = "" Then
                            .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                            .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """Y-tunnus: " & oCompany.CompanyVatRegistrationNumber & """"

                        Else
                            .FormulaFields("CompanyName").Text = """"""
                            .FormulaFields("CompanyAddress").Text = """"""
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """"""
                        End If

                        ' The bank and settings values are placed between quotes directly, without
                        ' CrystalString, so their quote characters are not doubled.
                        .FormulaFields("BankNameData").Text = """" & oCompany.BankAccountBankName & """"
                        .FormulaFields("BICDATA").Text = """" & oCompany.BankAccountBic & """"
                        .FormulaFields("BankAccountNumberData").Text = """" & oCompany.BankAccountNumber & """"
                        .FormulaFields("IBANData").Text = """" & oCompany.BankAccountIBAN & """"
                        ' Reclamation time and penalty interest come from the application
                        ' settings, not from the company record.
                        .FormulaFields("ReclamationTimeData").Text = """" & CommonLib.SettingManager.ReclamationTime & """"
                        .FormulaFields("PenaltyInterestData").Text = """" & CommonLib.SettingManager.PenaltyInterest & """"
                    End With

                Case "REPORT.INVOICEREMINDER"
                    ' Unlike the invoice branch, a reminder with a logo leaves the three company
                    ' formulas as stored in the report file instead of blanking them.
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{v_invoice_report1.invoicenumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        .FormulaFields("Logo").Text = """" & strLogoFile & """"
                        If strLogoFile = "" Then
                            .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                            .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """Y-tunnus: " & oCompany.CompanyVatRegistrationNumber & """"
                        End If

                        .FormulaFields("BankNameData").Text = """" & oCompany.BankAccountBankName & """"
                        .FormulaFields("BICDATA").Text = """" & oCompany.BankAccountBic & """"
                        .FormulaFields("BankAccountNumberData").Text = """" & oCompany.BankAccountNumber & """"
                        .FormulaFields("IBANData").Text = """" & oCompany.BankAccountIBAN & """"
                        .FormulaFields("ReclamationTimeData").Text = """" & CommonLib.SettingManager.ReclamationTime & """"
                        .FormulaFields("PenaltyInterestData").Text = """" & CommonLib.SettingManager.PenaltyInterest & """"
                    End With
                Case "REPORT.INVOICE_ENG"
                    ' The English invoice uses the v_invoices view, sets no Logo formula and
                    ' labels the VAT number with an English prefix.
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{v_invoices.invoicenumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                        .FormulaFields("BankNameData").Text = """" & oCompany.BankAccountBankName & """"
                        .FormulaFields("BICDATA").Text = """" & oCompany.BankAccountBic & """"
                        .FormulaFields("BankAccountNumberData").Text = """" & oCompany.BankAccountNumber & """"
                        .FormulaFields("IBANData").Text = """" & oCompany.BankAccountIBAN & """"
                        .FormulaFields("ReclamationTimeData").Text = """" & CommonLib.SettingManager.ReclamationTime & """"
                        .FormulaFields("PenaltyInterestData").Text = """" & CommonLib.SettingManager.PenaltyInterest & """"
                        .FormulaFields("CompanyVatRegistrationNumberData").Text = """Business ID: " & oCompany.CompanyVatRegistrationNumber & """"
                    End With
                Case "REPORT.INVOICE_MEMBER"
                    ' Member invoices filter on the v_invoice_member1 view but otherwise match the
                    ' invoice branch.
                    m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{v_invoice_member1.invoicenumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                    With SelectedReport.DataDefinition
                        .FormulaFields("Logo").Text = """" & strLogoFile & """"
                        If strLogoFile = "" Then
                            .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                            .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """Y-tunnus: " & oCompany.CompanyVatRegistrationNumber & """"
                        Else
                            .FormulaFields("CompanyName").Text = """"""
                            .FormulaFields("CompanyAddress").Text = """"""
                            .FormulaFields("CompanyVatRegistrationNumberData").Text = """"""
                        End If

                        .FormulaFields("BankNameData").Text = """" & oCompany.BankAccountBankName & """"
                        .FormulaFields("BICDATA").Text = """" & oCompany.BankAccountBic & """"
                        .FormulaFields("BankAccountNumberData").Text = """" & oCompany.BankAccountNumber & """"
                        .FormulaFields("IBANData").Text = """" & oCompany.BankAccountIBAN & """"
                        .FormulaFields("ReclamationTimeData").Text = """" & CommonLib.SettingManager.ReclamationTime & """"
                        .FormulaFields("PenaltyInterestData").Text = """" & CommonLib.SettingManager.PenaltyInterest & """"
                    End With
                Case "REPORT.OPENINVOICES", "REPORT.OPENINVOICESCUSTOMER"

                    With SelectedReport.DataDefinition
                        ' These reports take no record selection conversion; the caller's formula
                        ' is applied unchanged, and only the filter description is shown.
                        .FormulaFields("ReportSelectionFormulaData").Text = m_strReportFilterDescription
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)

                    End With

                Case "REPORT.INVOICEDIARY", "REPORT.INVOICEDIARYCOSTCENTER", "REPORT.INVOICEDIARYTAXES"

                    With SelectedReport.DataDefinition
                        .FormulaFields("ReportSelectionFormulaData").Text = m_strReportFilterDescription
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                    End With
                Case "REPORT.INVOICEPAYMENTS"
                    With SelectedReport.DataDefinition
                        .FormulaFields("ReportSelectionFormulaData").Text = m_strReportFilterDescription
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                    End With
                Case "REPORT.MEMBERLABEL3X8"
                    With SelectedReport.DataDefinition
                        ' Combines the converted customer number filter with a fixed customer type
                        ' condition. For a converted filter F the result is "F AND
                        ' {v_customerlist.CustomerTypeNumber} = 1"; an empty filter gives only the
                        ' type condition.
                        m_strRecordSelectionFormula = Conversions.ConvertToCrystalRecordSelectionFormula("{v_customerlist.CustomerNumber}", m_strRecordSelectionFormula, Conversions.enmDatatypes.Numeric)
                        If m_strRecordSelectionFormula <> "" Then
                            m_strRecordSelectionFormula &= " AND "
                        End If
                        m_strRecordSelectionFormula &= "{v_customerlist.CustomerTypeNumber} = 1"

                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                        ' Only the first sort field is replaced. The report must have at least one
                        ' sort field, and the named field must exist in the report's first table,
                        ' or the lookup raises an error.
                        If m_strOrderByField <> "" Then
                            oSortfield1 = .SortFields.Item(0).Field
                            oSortfield1 = SelectedReport.Database.Tables.Item(0).Fields.Item(m_strOrderByField)
                            .SortFields.Item(0).Field = oSortfield1
                            .SortFields.Item(0).SortDirection = m_oSortDirection
                        End If

                    End With

                Case "REPORT.MEMBERLIST"
                    With SelectedReport.DataDefinition
                        .FormulaFields("ReportSelectionFormulaData").Text = m_strReportFilterDescription
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                        If m_strOrderByField <> "" Then
                            oSortfield2 = .SortFields.Item(0).Field
                            oSortfield2 = SelectedReport.Database.Tables.Item(0).Fields.Item(m_strOrderByField)
                            .SortFields.Item(0).Field = oSortfield2
                            .SortFields.Item(0).SortDirection = m_oSortDirection
                        End If
                    End With
                Case "REPORT.CUSTOMERLIST"
                    With SelectedReport.DataDefinition
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                        If m_strOrderByField <> "" Then
                            oSortfield3 = .SortFields.Item(0).Field
                            oSortfield3 = SelectedReport.Database.Tables.Item(0).Fields.Item(m_strOrderByField)
                            .SortFields.Item(0).Field = oSortfield3
                            .SortFields.Item(0).SortDirection = m_oSortDirection
                        End If
                    End With

                Case "REPORT.PRODUCTLIST"
                    With SelectedReport.DataDefinition
                        .FormulaFields("ReportSelectionFormulaData").Text = m_strReportFilterDescription
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)
                        If m_strOrderByField <> "" Then
                            oSortfield4 = .SortFields.Item(0).Field
                            oSortfield4 = SelectedReport.Database.Tables.Item(0).Fields.Item(m_strOrderByField)
                            .SortFields.Item(0).Field = oSortfield4
                            .SortFields.Item(0).SortDirection = m_oSortDirection
                        End If
                    End With

                ' Project hour reports get only the company name and address; their selection
                ' formula is used unchanged.
                Case "REPORT.PROJECTHOURSDAILYSUMS", "REPORT.PROJECTHOURSSUMS"
                    With SelectedReport.DataDefinition
                        .FormulaFields("CompanyName").Text = CrystalString(oCompany.CompanyName)
                        .FormulaFields("CompanyAddress").Text = CrystalString(oCompany.CompanyAddress1 & ", " & oCompany.CompanyAddress2)

                    End With
            End Select
            strCopyright = ""
            ' One distributor and program mode combination gets a fixed footer text; everyone else
            ' gets the advertisement from the page footer record, quoted safely by CrystalString.
            If Common.Distributor = Common.eDistributor.JALNOTIA And Common.ProgramMode = Common.eProgramMode.Basic Then
                strCopyright = """Tarvitsetko yksinkertaisen selkeää laskutusohjelmaa? Käy tutustumassa www.solveza.com"""
            Else
                strCopyright = CrystalString(oPageFooter.PageFooterAdvertisement)
            End If

            'sub report footer
            With SelectedReport.Subreports.Item("pagefooter.rpt").DataDefinition
                ' Every report passed through here must contain a subreport named pagefooter.rpt
                ' with these formula fields, otherwise preparation raises an error.
                .FormulaFields("Copyright").Text = strCopyright
                ' The footer shows the report's ResourceName, the same name that AddReport puts in
                ' the combo text.
                .FormulaFields("Filename").Text = """" & oRC.ResourceName & """"
                ' The footer is a four by four grid of texts, PageFooter11 to PageFooter44, each
                ' copied from the footer record of the same name.
                .FormulaFields("PageFooter11").Text = CrystalString(oPageFooter.PageFooter11)
                .FormulaFields("PageFooter12").Text = CrystalString(oPageFooter.PageFooter12)
                .FormulaFields("PageFooter13").Text = CrystalString(oPageFooter.PageFooter13)
                .FormulaFields("PageFooter14").Text = CrystalString(oPageFooter.PageFooter14)
                .FormulaFields("PageFooter21").Text = CrystalString(oPageFooter.PageFooter21)
                .FormulaFields("PageFooter22").Text = CrystalString(oPageFooter.PageFooter22)
                .FormulaFields("PageFooter23").Text = CrystalString(oPageFooter.PageFooter23)
                .FormulaFields("PageFooter24").Text = CrystalString(oPageFooter.PageFooter24)
                .FormulaFields("PageFooter31").Text = CrystalString(oPageFooter.PageFooter31)
                .FormulaFields("PageFooter32").Text = CrystalString(oPageFooter.PageFooter32)
                .FormulaFields("PageFooter33").Text = CrystalString(oPageFooter.PageFooter33)
                .FormulaFields("PageFooter34").Text = CrystalString(oPageFooter.PageFooter34)
                .FormulaFields("PageFooter41").Text = CrystalString(oPageFooter.PageFooter41)
                .FormulaFields("PageFooter42").Text = CrystalString(oPageFooter.PageFooter42)
                .FormulaFields("PageFooter43").Text = CrystalString(oPageFooter.PageFooter43)
                .FormulaFields("PageFooter44").Text = CrystalString(oPageFooter.PageFooter44)
            End With

            ' The converted formula is applied only now, after all branches have finished changing
            ' it; Refresh makes the next export read fresh data with it.
            Me.SelectedReport.RecordSelectionFormula = m_strRecordSelectionFormula
            Me.SelectedReport.Refresh()
        Catch ex As Exception
            ' Errors are passed on to PrintToFile and from there to the button handlers, which
            ' show them in a message box.
            Throw ex
        Finally
            ' The cursor and the caller's selection formula are restored even when preparation fails.
            Me.Cursor = Cursors.Default
            ' From here on m_strRecordSelectionFormula again holds what the caller set, not the
            ' converted Crystal text.
            m_strRecordSelectionFormula = strCallerFormula
        End Try
    End Sub

    ' Wraps a value in quote characters as a Crystal string literal. A quote character inside the
    ' value is written twice.
    Friend Shared Function CrystalString(ByVal strValue As String) As String
        ' For the value Ab"c the result is "Ab""c" with surrounding quotes, which Crystal reads
        ' back as Ab"c.
        Return """" & Replace(strValue, """", """""") & """"
    End Function

    ' ========================================================================================================================
    '       SUB -Form_Load
    ' ------------------------------------------------------------------------------------------------------------------------
    '       Purpose : Disable email printing when Outlook is not available
    ' ========================================================================================================================
    Private Sub fBasePrintForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Checked once on load; the email button stays disabled for the form's lifetime with an
        ' explanatory tooltip.
        If CMail.OutlookExists = False Then
            btnToEmail.Enabled = False
            btnToEmail.ToolTipText = "Vaatii toimiakseen Microsoft Officen"
        End If
    End Sub

    ' ========================================================================================================================
    '       SUB -Form_Shown
    ' ------------------------------------------------------------------------------------------------------------------------
    '       Purpose : After form is shown, select first report from list
    ' ========================================================================================================================
    Private Sub fBasePrintForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Selecting again on show covers reports added after the form was loaded; an empty list is
        ' left without a selection.
        If comReport.Items.Count > 0 Then comReport.SelectedIndex = 0 'Default item is selected
    End Sub

    ''' <summary>
    ''' Prints the selected report to a temporary file and shows it on the screen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToScreen.Click
        ' Called first in every output handler, before any report work starts.
        FixToolstripFocus()

        Dim strFileName As String

        Try

            ' With no name given, PrintToFile writes a new GUID-named PDF into the user's temp
            ' directory, so repeated clicks never overwrite an earlier file.
            strFileName = PrintToFile() 'Print to file and get created filename
            'Display file in computer screen
            Common.OpenWithDefaultProgram(strFileName)
            ' Set only after the file was exported and handed to the default program without an
            ' exception.
            m_bPrintedSuccesfully = True
        Catch ex As Exception
            MsgBox("Virhe näyttöön tulostettaessa:" & vbCrLf & ex.Message)
        End Try

        ' PrepareReport already resets the cursor; this resets it once more after the viewer has
        ' been started.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prints the selected report to a temporary file and sends it to the default printer
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToPrinter.Click
        FixToolstripFocus()
        Dim strFileName As String
        Dim psi As System.Diagnostics.ProcessStartInfo 'Declare process properties object

        Try
            ' Uses the same temp-file export as the screen button; the printer gets the PDF, not
            ' the Crystal report directly.
            strFileName = PrintToFile() 'Print to file and get created file name

            ' The print verb with shell execute asks the program associated with .pdf files to
            ' print the file; the window is kept hidden.
            psi = New System.Diagnostics.ProcessStartInfo
            psi.UseShellExecute = True
            psi.Verb = "print"
            psi.WindowStyle = ProcessWindowStyle.Hidden
            psi.FileName = strFileName

            System.Diagnostics.Process.Start(psi) 'Print file with its associated application
            ' Process.Start returns without waiting, so the flag means the print job was handed
            ' over, not that paper came out.
            m_bPrintedSuccesfully = True
        Catch ex As Exception
            MsgBox("Virhe tulostimelle tulostettaessa:" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A function for printing invoice, report or label using to email function. 
    ''' Invoice file is create in temp data and attach to new possibly empty email message
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToEmail.Click
        FixToolstripFocus()
        Me.Cursor = Cursors.WaitCursor

        ' The attachment gets a readable name, DefaultFileName plus .pdf; the temp directory text
        ' must already end with a path separator because nothing is added between them.
        Dim strFileName As String = Common.UserTempDirectory() & DefaultFileName & ".pdf"
        Dim colFiles As List(Of String)
        Dim strSendTo As String = ""

        Try
            strFileName = PrintToFile(strFileName) 'Print to file and get created file name
            m_bPrintedSuccesfully = True
        Catch ex As Exception
            ' Unlike the other handlers, the full exception text is shown as well, and the email
            ' window is still opened afterwards.
            MsgBox("Virhe sähköpostin liitteeksi tulostettaessa:" & vbCrLf _
                   & ex.Message & vbCrLf _
                   & ex.ToString)
        End Try

        ' A failed export leaves the flag false, because PrepareReport clears it first and
        ' PrintToFile clears it on export errors; the check below then skips the attachment.
        colFiles = New List(Of String)

        ' Only a file written by this export is attached. Otherwise the message opens without an
        ' attachment.
        If m_bPrintedSuccesfully AndAlso My.Computer.FileSystem.FileExists(strFileName) Then
            colFiles.Add(strFileName)
        End If


        ' The recipient is chosen by the form's name: sales order forms read the order's invoice
        ' customer email, invoice forms read the invoice's. Other forms, or an empty email, leave
        ' the recipient empty.
        Select Case Me.Name.ToUpper
            Case "FPRINTPACKLIST", "FPRINTORDERCONFIRMATION", "OFFER"
                ' m_iInvoiceNumber is used as the sales order number here; a missing order leaves
                ' the recipient empty.
                Dim oSalesOrder As SalesOrder = SalesOrder.GetRecordBySalesOrderNumber(CType(DataContext, DatabaseDataContext), m_iInvoiceNumber)
                If oSalesOrder Is Nothing = False Then
                    If oSalesOrder.InvoiceCustomerEmail <> "" Then
                        strSendTo = oSalesOrder.InvoiceCustomerEmail
                    End If
                End If
            Case "FPRINTINVOICE", "FPRINTINVOICEREMINDER", "FPRINTMEMBERINVOICE"
                Dim oInvoice As Invoice = Invoice.GetRecordByInvoiceNumber(CType(DataContext, DatabaseDataContext), m_iInvoiceNumber)
                If oInvoice Is Nothing = False Then
                    If oInvoice.InvoiceCustomerEmail <> "" Then
                        strSendTo = oInvoice.InvoiceCustomerEmail
                    End If
                End If
        End Select

        ' The override is applied last, so it wins over the address found from the order or
        ' invoice.
        If Not OverrideEmailTo Is Nothing Then 'if recipient override is set
            strSendTo = OverrideEmailTo
        End If


        ' The email window opens with the recipient, two empty string arguments and the file list,
        ' which may be empty.
        CMail.OpenOutlookEmail(strSendTo, "", "", colFiles)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Allows user to save invoice, report or label for future use - like archiving and use as a base for electronic billing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToFile.Click
        FixToolstripFocus()
        Me.Cursor = Cursors.WaitCursor

        Dim oSaveFileDialog As New System.Windows.Forms.SaveFileDialog
        Dim strFilename As String

        ' Ask user user file name  to save as pdf and open it
        oSaveFileDialog.Filter = "*.pdf|*.pdf"
        ' The dialog offers DefaultFileName, so the saved file shares its name pattern with email
        ' attachments.
        oSaveFileDialog.FileName = DefaultFileName

        ' Nothing is exported when the dialog is cancelled, and the success flag keeps its earlier
        ' value.
        If oSaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

            strFilename = oSaveFileDialog.FileName
            Try
                ' The chosen path is passed on, so the PDF is written exactly where the user
                ' picked and then opened for checking.
                strFilename = PrintToFile(strFilename) 'Print to file and get created file name
                Common.OpenWithDefaultProgram(strFilename) 'Show file to screen to user so he can read file contents
                m_bPrintedSuccesfully = True
            Catch ex As Exception
                MsgBox("Virhe tiedostoon tulostettaessa:" & vbCrLf & ex.Message)
            End Try
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Generic print to file function that will create file into certain location. 
    ''' Uses temp directory name to create filename if needed
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <returns>Filename for printed resource</returns>
    ''' <remarks></remarks>
    Public Function PrintToFile(Optional ByVal strFileName As String = "") As String
        ' Called outside the Try, so preparation errors go straight to the caller; PrepareReport
        ' has already cleared the success flag in that case.
        PrepareReport()
        Dim strReturn As String = ""

        Try

            ' An empty name gets a GUID-based PDF path in the user's temp directory; any given
            ' name is used as is, extension included.
            If strFileName = "" Then
                strFileName = Common.UserTempDirectory() & Guid.NewGuid().ToString() & ".pdf"
            End If

            'where
            Dim DestOptions As New DiskFileDestinationOptions
            'how?
            Dim FormatOpts As New PdfRtfWordFormatOptions

            ' Export goes to a disk file in PDF format with default PDF, RTF and Word options;
            ' these settings stay on the report object for later exports.
            DestOptions.DiskFileName = strFileName

            With SelectedReport.ExportOptions
                'where
                .ExportDestinationType = ExportDestinationType.DiskFile
                'how?
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .DestinationOptions = DestOptions
                .FormatOptions = FormatOpts
            End With
            'export the file
            SelectedReport.Export()
            ' The returned path is read back from the destination options, so it matches the file
            ' name used for the export.
            strReturn = DestOptions.DiskFileName
            m_bPrintedSuccesfully = True
        Catch ex As Exception
            ' Clears the flag and rethrows, so the caller both sees the error and finds
            ' PrintedSuccesfully false.
            m_bPrintedSuccesfully = False
            Throw ex
        End Try

        ' Only reached after a successful export, so the result is always the written file's path,
        ' never the empty start value.
        Return strReturn
    End Function
End Class
