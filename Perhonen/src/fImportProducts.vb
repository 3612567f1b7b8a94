' Imports product records from an XML file into the database in two stages. The import button
' parses the file's Product elements into new Product objects and hands them to
' Product.ImportProductInformations on a fresh data context, keeping both that context and the
' returned list on the form. The preview button shows the list, and the OK button submits the
' pending changes through the same stored context, so nothing reaches the database until OK
' succeeds. Cancel closes the form without submitting.
Imports System.Xml.Linq
Imports CommonLib.Common
Imports CommonLib.Conversions
Imports System.Collections.Generic
Imports System.Linq

Public Class fImportProducts
    ''' <summary>
    ''' Stays Nothing until an import completes; preview and OK check for Nothing to refuse to run
    ''' before one.
    ''' </summary>
    Private m_lstAffectedProducts As List(Of DatabaseLib.Product) = Nothing
    ''' <summary>
    ''' Must be the same context that ImportProductInformations worked on, because OK saves by
    ''' calling SubmitChanges on it.
    ''' </summary>
    Private m_oDataContext As DatabaseLib.DatabaseDataContext

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property AffectedProducts() As List(Of DatabaseLib.Product)
        Get
            Return m_lstAffectedProducts
        End Get
        Set(ByVal value As List(Of DatabaseLib.Product))
            m_lstAffectedProducts = value
        End Set
    End Property

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Private Sub fImportProducts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Gives DataContext a value from the start; each import replaces it with a new context.
        DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")
        Try
            ' The exception is swallowed, so a combo box with no items, where index 0 throws, does
            ' not stop the form from loading.
            cmbFileType.SelectedIndex = 0
        Catch oEx As Exception

        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim bFileExists As Boolean
        Dim sFileName As String
        Dim decDefaultTax As Decimal

        'Namespacet
        Dim xmlnsData As XNamespace = XNamespace.Get("")

        'Elementit
        Dim xmlnElmData As XName = xmlnsData.GetName("ArrayOfProduct")
        Dim xmlnProduct As XName = xmlnsData.GetName("Product")
        Dim xmlnProductUnits As XName = xmlnsData.GetName("ProductUnits")
        Dim xmlnProductUnit As XName = xmlnsData.GetName("ProductUnit")

        Try
            ' A relative path resolves against the current directory; a malformed path throws and
            ' is reported by the outer Catch.
            sFileName = IO.Path.GetFullPath(txtFileLocation.Text)
            bFileExists = My.Computer.FileSystem.FileExists(sFileName)

            ' Text such as "24 %" loses the percent sign and spaces, leaving "24" to convert, with
            ' 0 passed as the fallback value.
            decDefaultTax = CommonLib.Conversions.ConvDec(ConvStr(txtDefaultTaxPercentage.Text, "").Replace("%", "").Trim(), 0D)

            If bFileExists Then
                Dim lstProductsToImport As List(Of DatabaseLib.Product)
                Dim docSource As XDocument
                Dim oProduct As DatabaseLib.Product

                lstProductsToImport = New List(Of DatabaseLib.Product)
                docSource = XDocument.Load(sFileName)

                ' Elements on the document returns only the root, so this loop runs at most once,
                ' and only when the root is named ArrayOfProduct.
                For Each elmData As XElement In docSource.Elements(xmlnElmData)
                    For Each elmTarget As XElement In elmData.Elements(xmlnProduct)
                        Dim sPricesIncludeTax As String
                        Dim sProductAccount As String

                        oProduct = New DatabaseLib.Product()
                        oProduct.ProductCode = ConvStr(GetXMLElementValue(elmTarget, "Product_code"), "")
                        oProduct.ProductName = ConvStr(GetXMLElementValue(elmTarget, "Product_description"), "")
                        oProduct.ProductInfo = ConvStr(GetXMLElementValue(elmTarget, "Product_description2"), "")
                        oProduct.ProductPrice = ConvDec(GetXMLElementValue(elmTarget, "Product_price"), 0D)

                        sPricesIncludeTax = ConvStr(GetXMLElementValue(elmTarget, "Product_include_tax_bit"), "")

                        ' Matching ignores case; any other value, including a missing element,
                        ' leaves PricesIncludeTax as the new Product has it.
                        If (ConvStr(sPricesIncludeTax, "").ToLower() = "false") Then
                            oProduct.PricesIncludeTax = False
                        ElseIf (ConvStr(sPricesIncludeTax, "").ToLower() = "true") Then
                            oProduct.PricesIncludeTax = True
                        End If

                        sProductAccount = ConvStr(GetXMLElementValue(elmTarget, "Sales_account"), "")

                        ' An empty Sales_account falls back to the product's
                        ' ProductAccountOrDefault.
                        If (sProductAccount <> "") Then
                            oProduct.ProductAccount = sProductAccount
                        Else
                            oProduct.ProductAccount = oProduct.ProductAccountOrDefault
                        End If

                        Try
                            ' The unit is read from a direct Product_unit element, but only when
                            ' at least one ProductUnits/ProductUnit child exists; any error here
                            ' leaves the unit unset.
                            If (elmTarget.Elements(xmlnProductUnits).Elements(xmlnProductUnit).FirstOrDefault() IsNot Nothing) Then
                                oProduct.ProductUnit = ConvStr(GetXMLElementValue(elmTarget, "Product_unit"), "")
                            End If
                        Catch exTemp As Exception
                        End Try

                        ' Products without a code are skipped.
                        If (ConvStr(oProduct.ProductCode, "") <> "") Then
                            lstProductsToImport.Add(oProduct)
                        End If
                    Next
                Next

                Dim oDataContext As DatabaseLib.DatabaseDataContext
                Dim lstImportedProducts As List(Of DatabaseLib.Product)
                ' Because a new context is created for each import, changes tracked by the
                ' previous import's context are never submitted.
                oDataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")
                Me.DataContext = oDataContext
                ' The two check boxes control whether empty values overwrite stored ones and
                ' whether existing products are updated.
                lstImportedProducts = DatabaseLib.Product.ImportProductInformations(lstProductsToImport, chkOverwriteWithEmptyValues.Checked, chkUpdateExisting.Checked, decDefaultTax, oDataContext)
                Me.AffectedProducts = lstImportedProducts
                lblImportedProductCount.Text = lstImportedProducts.Count & " kpl"
                MsgBox("Tuotu " & lstImportedProducts.Count & " tuotetietoa")
            Else
                MsgBox("Tiedostoa " & sFileName & " ei löytynyt")
            End If

        Catch ex As Exception
            MsgBox("Virhe tietojen lukemisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If (Me.AffectedProducts IsNot Nothing) Then

            ' Passes the stored list and the import's context to the preview form.
            Dim fChoose As fChooseProduct = New fChooseProduct(Me.AffectedProducts, "Tuodut tuotetiedot", Me.DataContext)
            fChoose.ShowDialog()

        Else
            MsgBox("Tietoja ei ole luettu sisään")
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If (Me.AffectedProducts Is Nothing) Then
                MsgBox("Yhtään tuotetietoa ei ole luettu sisään")
            Else
                ' DialogResult is set only after SubmitChanges returns, so a failed save shows the
                ' error and keeps the form open.
                Me.DataContext.SubmitChanges()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without SubmitChanges, so the import's tracked changes stay unsaved.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnChooseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFile.Click
        Dim ofdFileChooser As OpenFileDialog

        ofdFileChooser = New OpenFileDialog()
        ofdFileChooser.Title = "Valitse Lemonsoftin XML-aineisto"
        ofdFileChooser.Filter = "*.xml|*.xml"
        ofdFileChooser.DefaultExt = ".xml"

        Try
            If (txtFileLocation.Text <> "") Then
                ' This is given the folder of the entered file path. Errors are ignored so the dialog
                ' still opens.
                ofdFileChooser.InitialDirectory = IO.Path.GetDirectoryName(txtFileLocation.Text)
            End If
        Catch ex As Exception
        End Try

        ' Only an OK result replaces the path; cancelling keeps the text already entered.
        If (ofdFileChooser.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            txtFileLocation.Text = ofdFileChooser.FileName
        End If
    End Sub
End Class
