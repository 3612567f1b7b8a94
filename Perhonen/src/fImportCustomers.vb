' Reads a semicolon-delimited text file whose first row names the columns, builds Customer objects
' from the following rows, and passes them to Customer.ImportCustomerInformations with the options
' from the checkboxes. The import click creates a fresh data context for that call and stores both
' the context and the returned customers in the form's properties. Preview shows those customers
' with that context, and OK submits the context's pending changes and sets the dialog result to
' OK. An import must succeed before Preview or OK does more than show a message; Cancel sets the
' result without submitting anything.
Option Strict On

Imports DatabaseLib
Imports Base
Imports CommonLib.Conversions

Public Class fImportCustomers
    Inherits fBaseForm

    ''' <summary>
    ''' Stays Nothing until an import succeeds; Preview and OK test it to decide whether anything
    ''' has been read.
    ''' </summary>
    Private m_lstAffectedCustomers As List(Of Customer) = Nothing
    ''' <summary>
    ''' The context created in Load is never submitted, because OK requires AffectedCustomers, which
    ''' is only set together with a new context.
    ''' </summary>
    Private m_oDataContext As DatabaseDataContext

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property AffectedCustomers() As List(Of Customer)
        Get
            Return m_lstAffectedCustomers
        End Get
        Set(ByVal value As List(Of Customer))
            m_lstAffectedCustomers = value
        End Set
    End Property

    Public Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Private Sub fImportCustomers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.DataContext = DatabaseDataContext.GetDatacontext("")
        Try
            ' Any exception here, such as from an empty item list, is swallowed so loading
            ' continues.
            Me.cmbFileType.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' Declared outside the Try so the Catch can report the failing row as iRow + 1, where the
        ' header is row 1.
        Dim iRow As Integer = 0

        Try
            ' An empty or invalid path makes GetFullPath throw, which the Catch reports as a row 1
            ' error.
            Dim sFilename As String = System.IO.Path.GetFullPath(Me.txtFileLocation.Text)

            Dim bExists As Boolean = My.Computer.FileSystem.FileExists(sFilename)

            If bExists = True Then

                Dim lstRet As List(Of Customer) = New List(Of Customer)
                Dim hshNames As Hashtable = New Hashtable
                Dim sDelimiter As String = ";"

                Using TextFileReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(sFilename)
                    Dim iIndex As Integer
                    Dim sFieldCollection As String()
                    Dim sItem As String
                    TextFileReader.SetDelimiters(sDelimiter)

                    While TextFileReader.EndOfData = False
                        sFieldCollection = TextFileReader.ReadFields

                        ' The header maps each non-empty column name, lowercased, to its
                        ' zero-based position; "Customer_Number;;customer_city" gives
                        ' customer_number→0 and customer_city→2. A duplicate name makes
                        ' Hashtable.Add throw and aborts the import.
                        If iRow = 0 Then
                            iIndex = 0
                            For Each sItem In sFieldCollection
                                If sItem <> "" Then
                                    hshNames.Add(sItem.ToLower, iIndex)
                                End If
                                iIndex += 1
                            Next
                        Else

                            Dim oCust As Customer = New Customer

                            ' Columns missing from the header come back from GetField as an empty
                            ' string.
                            oCust.CustomerNumber = ConvInt(GetField(sFieldCollection, hshNames, "customer_number"), 0)
                            oCust.CustomerName1 = ConvStr(GetField(sFieldCollection, hshNames, "customer_name1"), "")
                            oCust.CustomerName2 = ConvStr(GetField(sFieldCollection, hshNames, "customer_name2"), "")
                            ' The parts are joined with a space and trimmed, so an empty second
                            ' part leaves no stray space: "Main St 1" and "" give "Main St 1", and
                            ' "00100" with "Helsinki" give "00100 Helsinki".
                            oCust.CustomerAddress1 = Trim(ConvStr(GetField(sFieldCollection, hshNames, "customer_addressrow1"), "") & " " & ConvStr(GetField(sFieldCollection, hshNames, "customer_addressrow2"), ""))
                            oCust.CustomerAddress2 = Trim(ConvStr(GetField(sFieldCollection, hshNames, "customer_postalcode"), "") & " " & ConvStr(GetField(sFieldCollection, hshNames, "customer_city"), ""))
                            oCust.CustomerVatRegistrationNumber = Trim(ConvStr(GetField(sFieldCollection, hshNames, "customer_vat"), ""))
                            oCust.CustomerPhone = Trim(ConvStr(GetField(sFieldCollection, hshNames, "customer_phone"), ""))
                            ' Comparing an Integer with Nothing compares it with 0, so rows whose
                            ' customer number converts to 0 are dropped.
                            If oCust.CustomerNumber <> Nothing Then
                                lstRet.Add(oCust)
                            End If

                        End If
                        ' Incremented only after a row is processed, so a failure leaves iRow at
                        ' that row's zero-based index.
                        iRow += 1
                    End While
                End Using

                'Asiakastietojen tuonti
                Dim oNewContext As DatabaseDataContext = DatabaseDataContext.GetDatacontext("")
                ' Each successful import replaces the context, so Preview and OK work on the latest import
                ' only. Unsaved changes from an earlier import are no longer reachable through
                ' this form.
                Dim lstImportedCustomers As List(Of Customer) = Customer.ImportCustomerInformations(lstRet, Customer.eCustomerType.CustomerNormal, _
                                                                Me.chkOverwriteWithEmptyValues.Checked, Me.chkRenumber.Checked, _
                                                                Me.chkUpdateExisting.Checked, oNewContext)
                Me.DataContext = oNewContext

                Me.AffectedCustomers = lstImportedCustomers
                ' Shows how many customers the import call returned, not how many rows were read.
                Me.lblImportedCustomerCount.Text = lstImportedCustomers.Count & " kpl"

                MsgBox("Tuotu " & lstImportedCustomers.Count & " asiakasta")
            Else

                MsgBox("Tiedostoa " & sFilename & " ei löytynyt")

            End If

        Catch ex As Exception
            MsgBox("Virhe tietojen lukemisessa rivillä " & iRow + 1 & ": " & ex.Message)

        End Try


    End Sub


    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If Me.AffectedCustomers Is Nothing = False Then
            ' Passes the context the import used, the same one OK submits.
            Dim oChooseForm As fChooseCustomer = New fChooseCustomer(Me.AffectedCustomers, "Tuodut asiakastiedot", CType(Me.DataContext, System.Data.Linq.DataContext))
            oChooseForm.ShowDialog()
        Else
            MsgBox("Tietoja ei ole luettu sisään")
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            If Me.AffectedCustomers Is Nothing Then
                MsgBox("Yhtään asiakastietoa ei ole luettu sisään")
                Exit Sub
            End If

            ' On failure the dialog result stays unset, so the form stays open and the import can
            ' be retried.
            Me.DataContext.SubmitChanges()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnChooseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFile.Click
        Dim oDialog As OpenFileDialog = New OpenFileDialog
        oDialog.Title = "Valitse Lemonsoftin CSV-aineisto"
        oDialog.Filter = "*.csv|*.csv"
        oDialog.DefaultExt = ".csv"
        Try
            ' Parses as (Text = "") = False, that is, the text is non-empty; GetDirectoryName
            ' errors are swallowed so the dialog opens at its default folder.
            If Me.txtFileLocation.Text = "" = False Then
                oDialog.InitialDirectory = System.IO.Path.GetDirectoryName(Me.txtFileLocation.Text)
            End If
        Catch ex As Exception

        End Try

        If oDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtFileLocation.Text = oDialog.FileName
        End If

    End Sub

    ''' <summary>
    ''' A row with fewer fields than the header's index for sName throws here; for example
    ''' customer_phone at index 5 in a four-field row. The import's Catch then reports that row's
    ''' number.
    ''' </summary>
    Private Function GetField(ByVal sFields As String(), ByVal hshNames As Hashtable, ByVal sName As String) As String
        If hshNames.ContainsKey(sName) = False Then
            Return ""
        End If
        Return sFields(ConvInt(hshNames(sName), 0))
    End Function
End Class
