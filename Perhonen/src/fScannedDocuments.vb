' A form that lists the PDF and TIF files found in a chosen folder as checkable items. Selecting
' an item can preview it, either in a separate PDF viewer form or with the system's default
' program. The create button saves a purchase invoice through the form's own data context. It then
' copies the checked files into a year-month subfolder of the save folder and drops them from the
' list. ListBoxFiles backs the checked list, and PreventPreview mutes previews while items are
' being removed.
Option Explicit On
Option Strict On
Imports Base
Imports DatabaseLib
Imports CommonLib

Public Class fScannedDocuments

    ''' <summary>
    ''' Pairs a full path with its bare name. The checked list displays FileName through ToString,
    ''' while preview and copying use FileLocation.
    ''' </summary>
    Private Class ListBoxFile
        Property FileLocation As String
        Property FileName As String
        Public Overrides Function ToString() As String
            Return Me.FileName
        End Function
    End Class

#Region "Attributes"

    Private m_oDataContext As DatabaseDataContext
    Private m_lstListBoxFiles As New List(Of ListBoxFile)
    Private m_oPDFPreview As New fPDFViewer
    Private m_oPicturePreview As New fPictureViewer
    ''' <summary>
    ''' While True, selection changes in the checked list open no preview. Invoice creation sets it
    ''' so that removing items cannot trigger previews.
    ''' </summary>
    Private m_bPreventPreview As Boolean = False

#End Region

#Region "Properties"

    Property DataContext As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Private Property ListBoxFiles As List(Of ListBoxFile)
        Get
            Return m_lstListBoxFiles
        End Get
        Set(value As List(Of ListBoxFile))
            m_lstListBoxFiles = value
        End Set
    End Property

    Public Property PDFPreview As fPDFViewer
        Get
            Return m_oPDFPreview
        End Get
        Set(value As fPDFViewer)
            m_oPDFPreview = value
        End Set
    End Property

    Public Property PicturePreview As fPictureViewer
        Get
            Return m_oPicturePreview
        End Get
        Set(value As fPictureViewer)
            m_oPicturePreview = value
        End Set
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' The Try only guards pre-filling the dialog from the text box. The rescan runs even when the
    ''' dialog is cancelled, so the list always matches the current text.
    ''' </summary>
    Private Sub btnBrowseSourceFolder_Click(sender As Object, e As EventArgs) Handles btnBrowseSourceFolder.Click
        Dim fdFolderDialog As New FolderBrowserDialog
        fdFolderDialog.Description = "Valitse skannattujen laskujen kansio"
        Try
            If txtFolderPath.Text <> "" Then
                fdFolderDialog.SelectedPath = txtFolderPath.Text
            End If
        Catch ex As Exception
        End Try
        If fdFolderDialog.ShowDialog() = DialogResult.OK Then
            Me.txtFolderPath.Text = ChkDir(fdFolderDialog.SelectedPath())
        End If
        Call SearchFiles()
    End Sub

    ''' <summary>
    ''' Replaces ListBoxFiles wholesale and refills the checked list from it, so every rescan clears
    ''' all check marks.
    ''' </summary>
    Private Sub SearchFiles()
        ' An empty or missing path clears the list instead of calling GetFiles.
        If txtFolderPath.Text <> "" AndAlso IO.Directory.Exists(txtFolderPath.Text) Then
            Dim strPath As String = Me.txtFolderPath.Text
            ' Both patterns are searched in the top folder only, so files in subfolders never
            ' appear.
            Dim lstFilesPDF As List(Of String) = My.Computer.FileSystem.GetFiles(strPath, FileIO.SearchOption.SearchTopLevelOnly, "*.pdf", "*.tif").ToList
            Dim lstFiles As New List(Of ListBoxFile)
            For Each strFileNameAndLocation As String In lstFilesPDF
                Dim oListBoxFile As New ListBoxFile
                oListBoxFile.FileLocation = strFileNameAndLocation
                oListBoxFile.FileName = IO.Path.GetFileName(strFileNameAndLocation)
                lstFiles.Add(oListBoxFile)
            Next
            Me.ListBoxFiles = lstFiles
        Else
            Me.ListBoxFiles = New List(Of ListBoxFile)
        End If

        Me.chklstFiles.Items.Clear()
        For Each oItem As ListBoxFile In Me.ListBoxFiles
            Me.chklstFiles.Items.Add(oItem, CheckState.Unchecked)
        Next
    End Sub


    ''' <summary>
    ''' Rescans a path typed by hand once the text box has been left and validated.
    ''' </summary>
    Private Sub txtFolderPath_Validated(sender As Object, e As EventArgs) Handles txtFolderPath.Validated
        Call SearchFiles()
    End Sub

    Public Property PreventPreview As Boolean
        Get
            Return m_bPreventPreview
        End Get
        Set(value As Boolean)
            m_bPreventPreview = value
        End Set
    End Property

    Private Sub chklstFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chklstFiles.SelectedIndexChanged
        If Not Me.PreventPreview Then
            ' The direct cast holds because SearchFiles adds only ListBoxFile objects to the
            ' checked list.
            If Me.chklstFiles.Items.Count > 0 AndAlso Me.chklstFiles.SelectedItem IsNot Nothing Then
                Dim oSelectedFile As ListBoxFile = CType(Me.chklstFiles.SelectedItem, ListBoxFile)
                Call PreviewFile(oSelectedFile.FileLocation)
            End If
        End If
    End Sub


#End Region

#Region "Constructors"

    ''' <summary>
    ''' The form keeps the context returned by RecreateDatacontext(False) rather than the one passed
    ''' in, so its inserts and SubmitChanges go through that returned context.
    ''' </summary>
    Sub New(ByRef oDataContext As DatabaseDataContext)
        InitializeComponent()
        Me.DataContext = oDataContext.RecreateDatacontext(False)
    End Sub

#End Region

#Region "Methods"

    Private Sub fScannedDocuments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SearchFiles()
    End Sub

    ''' <summary>
    ''' Previews only when chkPreviewInUse is ticked. RadioButton1 loads the file into the PDF
    ''' viewer form, RadioButton2 hands it to the default program, and with neither selected nothing
    ''' opens.
    ''' </summary>
    Private Sub PreviewFile(strFileLocation As String)
        If Me.chkPreviewInUse.Checked Then
            If Me.RadioButton1.Checked Then
                Call ShowPDFPreview(True)
                Me.PDFPreview.LoadFile(strFileLocation)
            ElseIf Me.RadioButton2.Checked Then
                OpenWithDefaultProgram(strFileLocation)
            End If
        End If
    End Sub

    Private Sub ShowPDFPreview(bShow As Boolean)
        ' Before the viewer has a window handle, Show or Hide is used so the form gets created.
        ' After that, Visible is set only when it differs from the request.
        If Not Me.PDFPreview.IsHandleCreated Then
            If bShow Then
                Me.PDFPreview.Show()
            Else
                Me.PDFPreview.Hide()
            End If
        Else
            If Me.PDFPreview.Visible <> bShow Then
                Me.PDFPreview.Visible = bShow
            End If
        End If
    End Sub

    Private Sub btnBrowseSaveFolder_Click(sender As Object, e As EventArgs) Handles btnBrowseSaveFolder.Click
        Dim fdFolderDialog As New FolderBrowserDialog
        fdFolderDialog.Description = "Valitse ostolaskujen tallennussijainti"
        Try
            If txtPurchaseInvoiceSaveFolder.Text <> "" Then
                fdFolderDialog.SelectedPath = txtPurchaseInvoiceSaveFolder.Text
            End If
        Catch ex As Exception
        End Try
        If fdFolderDialog.ShowDialog() = DialogResult.OK Then
            Me.txtPurchaseInvoiceSaveFolder.Text = ChkDir(fdFolderDialog.SelectedPath())
        End If
    End Sub

    ''' <summary>
    ''' There is no Catch, so an exception from building or submitting the invoice propagates and no
    ''' files are copied. The Finally still re-enables previews.
    ''' </summary>
    Private Sub btnCreatePurchaseInvoice_Click(sender As Object, e As EventArgs) Handles btnCreatePurchaseInvoice.Click
        Try
            'Tämä jostain syystä ottaa defaultit asetuksista
            Dim oPurchaseInvoice As PurchaseInvoice = PurchaseInvoice.CreateNewPurchaseInvoice(DirectCast(Me.DataContext, System.Data.Linq.DataContext), SettingManager.PricesIncludeTax, False)
            oPurchaseInvoice.PurchaseInvoiceCustomerName1 = "Testiasiakas nimi1"
            oPurchaseInvoice.PurchaseInvoiceCustomerName2 = "Testiasiakas nimi2"

            Dim oPurchaseInvoiceRow1 As New PurchaseInvoiceRow
            oPurchaseInvoiceRow1.PurchaseInvoiceRowDescription = "Testirivi 1 tässä"
            ' Each row carries equal and opposite amounts, for example debit -6000 against credit
            ' 6000.
            oPurchaseInvoiceRow1.PurchaseInvoiceRowDebit = -6000
            oPurchaseInvoiceRow1.PurchaseInvoiceRowCredit = 6000
            oPurchaseInvoice.PurchaseInvoiceRows.Add(oPurchaseInvoiceRow1)

            Dim oPurchaseInvoiceRow2 As New PurchaseInvoiceRow
            oPurchaseInvoiceRow2.PurchaseInvoiceRowDescription = "Testirivi 2 tässä"
            oPurchaseInvoiceRow2.PurchaseInvoiceRowDebit = CDec(-350.59)
            oPurchaseInvoiceRow2.PurchaseInvoiceRowCredit = CDec(350.59)
            oPurchaseInvoice.PurchaseInvoiceRows.Add(oPurchaseInvoiceRow2)

            Me.DataContext.PurchaseInvoices.InsertOnSubmit(oPurchaseInvoice)
            ' Recalculate and DoSavingOperations run after the invoice and its rows are attached,
            ' and before SubmitChanges writes them.
            oPurchaseInvoice.Recalculate()
            oPurchaseInvoice.DoSavingOperations(Me.DataContext)

            Me.DataContext.SubmitChanges()

            Me.PreventPreview = True

            Dim strSaveFolder As String = Me.txtPurchaseInvoiceSaveFolder.Text
            ' The invoice has already been committed at this point. An empty save folder only
            ' shows a prompt and leaves the files in the list.
            If strSaveFolder <> "" Then
                Dim dtNow As Date = Now()
                ' The subfolder name is the four-digit year followed by the two-digit month, so
                ' all invoices from one month share one folder.
                Dim strNow As String = dtNow.Date.ToString("yyyyMM")
                Dim strSaveFolderExtended As String = ChkDir(Me.txtPurchaseInvoiceSaveFolder.Text) & strNow & "/"

                ' Checked items are gathered first and removed afterwards. Removing entries from
                ' Items while enumerating CheckedItems would change the collection being looped
                ' over.
                Dim lstMoved As New List(Of Object)
                For Each oCheckBoxLista As Object In Me.chklstFiles.CheckedItems
                    Dim oFile As ListBoxFile = CType(oCheckBoxLista, ListBoxFile)
                    Call CopyFile(oFile.FileLocation, strSaveFolderExtended)
                    lstMoved.Add(oCheckBoxLista)
                Next
                For Each obj As Object In lstMoved
                    Me.chklstFiles.Items.Remove(obj)
                Next

                MsgBox("Ostolasku luotu onnistuneesti")
            Else
                MsgBox("Valitse ostolaskujen tallennuspolku")
            End If
        Finally
            ' Runs on every path, including exceptions, so previews are never left disabled after
            ' this handler.
            Me.PreventPreview = False
        End Try

    End Sub

#End Region

End Class
