Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Windows.Forms
Imports CommonLib
Imports DatabaseLib
Imports Xunit

' The program's own rules in Perhonen. The tests that use the database need the SQL Server
' stand-in (TestDatabase); the forms need a display (xvfb-run).
Public Class PerhonenTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so every test runs under the
    ''' Finnish culture whatever the machine's setting. Number and date text is therefore parsed and
    ''' formatted with Finnish rules, such as a comma as the decimal separator.
    ''' </summary>
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fi-FI")
    End Sub

    ''' <summary>
    ''' Creates and submits an invoice whose single row has amount 1 and 0 % tax, so its sum is
    ''' exactly dSum. For example, dSum 1000 gives an invoice of 1000 with no tax part. This lets
    ''' the penalty test reason from a known open sum.
    ''' </summary>
    Private Shared Function NewInvoice(oDataContext As DatabaseDataContext, dSum As Decimal, dtDueDate As Date) As Invoice
        Dim oInvoice As Invoice = Invoice.CreateNewInvoice(oDataContext, False)
        oInvoice.InvoiceDueDate = dtDueDate
        oInvoice.InvoiceRows.Add(New InvoiceRow With {.InvoiceRowPrice = dSum, .InvoiceRowAmount = 1D, .InvoiceRowTaxPercentage = 0D})
        oDataContext.SubmitChanges()
        Return oInvoice
    End Function

    <Fact>
    Public Sub EInvoiceFolderIsZippedWithItsFilesButNotWithTheZipItself()
        ' The folder as the e-invoice sending names it, with a backslash at its end.
        Dim strFolder As String = Path.GetTempPath() & "p011zip" & Guid.NewGuid.ToString("N") & "\"
        Directory.CreateDirectory(strFolder)
        Try
            File.WriteAllText(strFolder & "finvoice_7.xml", "<Finvoice/>")
            File.WriteAllBytes(strFolder & "finvoice_7.pdf", {37, 80, 68, 70})

            ' The archive is written into the very folder being zipped. The assertion below
            ' therefore also proves that ZipFolder leaves the zip file out of its own entries.
            Perhonen.Zip.ZipFolder(strFolder, strFolder & "finvoice_7.zip")

            Using oArchive As ZipArchive = ZipFile.OpenRead(strFolder & "finvoice_7.zip")
                ' Entry names are sorted before comparing, so the order in which ZipFolder adds
                ' the files does not matter.
                Assert.Equal({"finvoice_7.pdf", "finvoice_7.xml"}, oArchive.Entries.Select(Function(e) e.FullName).OrderBy(Function(s) s))
                Using oReader As New StreamReader(oArchive.GetEntry("finvoice_7.xml").Open())
                    Assert.Equal("<Finvoice/>", oReader.ReadToEnd())
                End Using
            End Using
        Finally
            ' The recursive delete in Finally removes the folder, the files and the zip even when
            ' an assertion fails.
            Directory.Delete(strFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub CreatedMemberInvoicesGoToThePrintFormAsRangesItsFormulaSelects()
        ' The input is unsorted and repeats 11. The result is sorted, the duplicate is dropped,
        ' and runs of consecutive numbers are joined. So 10, 11, 12 becomes 10-12, 14 stays alone,
        ' and 20, 21 becomes 20-21.
        Dim strNumbers As String = Perhonen.fMemberInvoicing.CondenseListOfNumbers(New List(Of Integer) From {12, 10, 11, 14, 20, 21, 11})

        Assert.Equal("10-12,14,20-21", strNumbers)
        ' In the formula, each range becomes a pair of bounds. The ranges come first and the
        ' single numbers after them, all joined by OR.
        Assert.Equal("({i.n}>=10 AND {i.n}<=12) OR ({i.n}>=20 AND {i.n}<=21) OR {i.n}=14",
                     Conversions.ConvertToCrystalRecordSelectionFormula("{i.n}", strNumbers, Conversions.enmDatatypes.Numeric))
    End Sub

    <Fact>
    Public Sub PaymentReminderAddsTheDelayInterestToTheInvoiceOnce()
        ' The invoice is dated 40 days overdue, so the reminder has interest to compute.
        Dim oDataContext As DatabaseDataContext = TestDatabase.SharedContext()
        ' 1000 overdue for 40 days at 8 %, with no bank delay: 1000 * 8 % * 40 / 365 = 8,77.
        Dim iInvoiceNumber As Integer = NewInvoice(oDataContext, 1000D, Now.Date.AddDays(-40)).InvoiceNumber
        SettingManager.PenaltyInterest = "8 %"
        SettingManager.BankDelayDays = 0
        SettingManager.PenaltyInterestAccount = "3750"

        ' The binding flags include NonPublic, so the constructor taking the invoice number and
        ' the data context is found even if it is not public.
        Using oForm As Form = CType(Activator.CreateInstance(GetType(Perhonen.fPrintInvoiceReminder), BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Object() {iInvoiceNumber, oDataContext}, Nothing), Form)
            oForm.Show()
            ' DoEvents lets the form's load handling run before its controls are used.
            Application.DoEvents()
            TestDatabase.FindControl(Of CheckBox)(oForm, "chkAddDelayPenalty").Checked = True
            Dim oAddPenalties As MethodInfo = GetType(Perhonen.fPrintInvoiceReminder).GetMethod("AddInvoicePenalties", BindingFlags.Instance Or BindingFlags.NonPublic)

            ' The method is called twice. The Single read below then proves that the second call
            ' returned True without adding a second penalty row.
            Assert.True(CBool(oAddPenalties.Invoke(oForm, Nothing)))
            ' A second output of the same reminder adds nothing more.
            Assert.True(CBool(oAddPenalties.Invoke(oForm, Nothing)))
        End Using

        Dim oCheck As DatabaseDataContext = TestDatabase.SharedContext()
        Dim oPenalty As InvoicePenalty = Assert.Single(oCheck.InvoicePenalties.Where(Function(p) p.InvoiceNumber = iInvoiceNumber).ToList)
        Assert.Equal(8.77D, oPenalty.InvoicePenaltyAmount)
        Assert.Equal(CInt(InvoicePenalty.eInvoicePenaltyType.DelayPenalty), oPenalty.InvoicePenaltyTypeNumber)
        Assert.Equal("3750", oPenalty.InvoicePenaltyAccount)
        Assert.Equal(Now.Date, oPenalty.InvoicePenaltyDate)
        ' The open sum is the invoice's 1000 plus the single 8,77 penalty, which gives 1008,77.
        Assert.Equal(1008.77D, Invoice.GetRecordByInvoiceNumber(oCheck, iInvoiceNumber).InvoiceSumOpen)
    End Sub

    <Fact>
    Public Sub InvoiceFormBrowsesTheInvoicesByNumber()
        Dim oDataContext As DatabaseDataContext = TestDatabase.SharedContext()
        Dim iFirst As Integer = NewInvoice(oDataContext, 10D, Now.Date).InvoiceNumber
        Dim iSecond As Integer = NewInvoice(oDataContext, 20D, Now.Date).InvoiceNumber

        Using oForm As New Perhonen.fInvoice(oDataContext)
            oForm.Show()
            Application.DoEvents()
            ' The form's key list must hold both invoices just created before the test can scroll
            ' to one of them.
            Assert.Contains(CObj(iFirst), oForm.Keylist.PrimaryKeys)
            Assert.Contains(CObj(iSecond), oForm.Keylist.PrimaryKeys)

            ' Scrolling the key list to a number rebinds the form. After DoEvents, both the bound
            ' object and the number text box show the second invoice.
            oForm.Keylist.ScrollToValue(iSecond)
            Application.DoEvents()
            Assert.Equal(iSecond, CType(oForm.DataboundObject, Invoice).InvoiceNumber)
            Assert.Equal(CStr(iSecond), TestDatabase.FindControl(Of TextBox)(oForm, "txtNumber").Text)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationLinkOpensTheLicenceTermsShippedBesideTheProgram()
        Dim strOpened As String = Nothing
        Using oRegistration As New Perhonen.fNewUserRegistration
            ' The handler runs once the registration dialog is shown. It closes the dialog itself
            ' so that ShowDialog returns and the test goes on.
            OnDialog(Of Perhonen.fNewUserRegistration)(Sub(f)
                                                           Dim lnkTerms As LinkLabel = TestDatabase.FindControl(Of LinkLabel)(f, "LinkLabel1")
                                                           ' Raise calls the protected OnLinkClicked with the
                                                           ' first link, as a user's click would. OpenedBy
                                                           ' reports the target opened by that click.
                                                           strOpened = OpenedBy(Sub() Raise(lnkTerms, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(lnkTerms.Links(0))))
                                                           f.Close()
                                                       End Sub, Sub() oRegistration.ShowDialog())
        End Using
        ' The expected path sits in the documents folder under the program's base directory.
        Assert.Equal(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "documents", "solveza_eula_fin.pdf"), strOpened)
    End Sub

End Class
