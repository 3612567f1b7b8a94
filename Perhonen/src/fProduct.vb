' A product maintenance form: the user moves through products by their codes in Keylist, and the
' selected product is bound to the form's controls. The form overrides the base form's new, copy,
' edit, save, undo, delete, search and list handlers so that Keylist matches the pending inserts
' and deletes in DataContext. A product-code or EAN edit on a new record sets
' _bChangedProductCodeForNewRecord, which the save and undo handlers read and clear. Code changes
' and imports change rows outside the current context, so after them DataContext is replaced and
' RefreshKeyList rebuilds the codes.
Imports System.Data.Linq
Imports DatabaseLib
Imports Base
Imports BaseLinqLib
Imports CommonLib

Public Class fProduct

    ''' <summary>
    ''' Set by txtProductCode_TextChanged only while FormMode is NewRecord. It is cleared after
    ''' every save of a Product and after every undo, so it covers at most one new record.
    ''' </summary>
    Private _bChangedProductCodeForNewRecord As Boolean = False

    ''' <summary>
    ''' Looks up the product whose code is Keylist's current value and binds it. The lookup result
    ''' is passed to BindData unchanged, so a code with no record binds Nothing.
    ''' </summary>
    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged

        Dim oProduct = Product.GetRecordByProductCode(CType(DataContext, DatabaseLib.DatabaseDataContext), CommonLib.Conversions.ConvStr(Keylist.CurrentValue))
        BindData(oProduct)

    End Sub

    Public Overrides Sub BindData(Optional oDatabaseObject As Object = Nothing)
        DatabindControls(Me.Controls, DataContext, oDatabaseObject)
    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' The context has to exist before RefreshKeyList, because the key list reads every product
    ''' code from it.
    ''' </summary>
    Private Sub fProduct_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext

        'Tuontitoiminnot näkyville, jos käynnissä on ei-databaseton versio
        Select Case GlobalProgramMode
            Case Main.eProgramMode.PerhonenOffline
                mnuImportFromXML.Visible = True
        End Select

        RefreshKeyList()

    End Sub

    ''' <summary>
    ''' Wraps all product codes in a cKeyList and copies its primary keys, query (re-projected to
    ''' Object) and current index into Keylist. It runs at load and after every context replacement,
    ''' so the codes come from the context now in use.
    ''' </summary>
    Private Sub RefreshKeyList()

        Dim oProductCodes = New cKeyList(Of String)(Product.GetAllProductCodes(DataContext))
        Keylist.PrimaryKeys = oProductCodes.PrimaryKeys
        Keylist.Query = From o As Object In oProductCodes.Query
                        Select o
        Keylist.CurrentIndex = oProductCodes.CurrentIndex

    End Sub

    ''' <summary>
    ''' Editing starts only if StartEditing succeeds. On failure, a fresh copy from the store gives
    ''' EditUser and EditDateTime for the conflict dialog, where OK forces StartEditing(True). Both
    ''' paths reload the record, keeping local changes, before the base handler enters edit mode. If
    ''' no fresh copy is found, nothing happens.
    ''' </summary>
    Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)

        If TypeOf Me.DataboundObject Is Product Then

            If CType(DataboundObject, Product).StartEditing Then

                RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)

            Else

                Dim oFreshProduct = CType(DataboundObject, Product).GetFreshObject
                If oFreshProduct IsNot Nothing Then

                    With oFreshProduct

                        Using frmConflict As New fEditConflict(.EditUser, .EditDateTime)
                        If frmConflict.ShowDialog = DialogResult.OK Then

                            'OK-valintaa painettu: Ohitetaan tiedon muuttamisen estäminen
                            CType(DataboundObject, Product).StartEditing(True)
                            RefreshDataboundObject()
                            MyBase.btnEdit_Click(sender, e)

                        End If
                        End Using

                    End With

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' While the controls are enabled for editing, the Functions and Print menus are disabled, and
    ''' the reverse when editing ends.
    ''' </summary>
    Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)

        'Valikot
        mnuFunctions.Enabled = Not bEnabled
        mnuPrint.Enabled = Not bEnabled

        mnuFunctions.Enabled = Not bEnabled

    End Sub

    ''' <summary>
    ''' RefreshMode.KeepChanges loads current database values into the product but keeps pending
    ''' local edits, then the form is rebound. The assignment expects DataboundObject to be a
    ''' Product.
    ''' </summary>
    Public Sub RefreshDataboundObject()
        If Me.DataboundObject IsNot Nothing Then
            Dim oProduct As Product = Me.DataboundObject
            DataContext.Refresh(RefreshMode.KeepChanges, oProduct)
            BindData(oProduct)
        End If
    End Sub

    Public Overrides Sub btnDelete_Click(sender As Object, e As EventArgs)

        If DeleteConfirmation() Then

            If DataboundObject IsNot Nothing AndAlso
               TypeOf DataboundObject Is Product Then

                Dim oProduct As Product = DataboundObject
                ' The code is read before deletion because DataboundObject is cleared next and the
                ' key list entry is removed by this value.
                Dim sProductCode As String = oProduct.ProductCode

                cBaseLinq.Delete(DataContext, oProduct)
                DataboundObject = Nothing
                KeyList.RemoveValue(sProductCode)

                MyBase.btnDelete_Click(sender, e)
                ' After the base delete handling, the form moves to the last record.
                btnLast_Click(sender, e)

            End If

        End If

    End Sub

    Protected Overrides Sub btnNew_Click(sender As Object, e As EventArgs)

        ' The product is created through the context first, so its code can be added to Keylist
        ' and scrolled to before it is bound.
        Dim oProduct As Product = Product.CreateNewProduct(CType(DataContext, DatabaseLib.DatabaseDataContext))

        MyBase.btnNew_Click(sender, e)
        KeyList.InsertValue(oProduct.ProductCode)
        KeyList.ScrollToValue(oProduct.ProductCode)
        BindData(oProduct)

    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)

        If NewCopyConfirmation() Then

            If DataboundObject IsNot Nothing AndAlso
                TypeOf DataboundObject Is Product Then

                Dim oProduct = CType(DataboundObject, Product)
                ' Duplicate works through DataContext. The copy's code is added to Keylist just
                ' like a new record.
                Dim oNewProduct As Product = oProduct.Duplicate(DataContext)

                MyBase.btnNewCopy_Click(sender, e)
                KeyList.InsertValue(oNewProduct.ProductCode)
                KeyList.ScrollToValue(oNewProduct.ProductCode)
                BindData(oNewProduct)

            End If

        End If

    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        ' The base save runs first; then the product's saving operations run and the changes are
        ' submitted.
        MyBase.btnSave_Click(sender, e)

        If Me.DataboundObject IsNot Nothing AndAlso
           TypeOf Me.DataboundObject Is Product Then

            Dim oProduct As Product = Me.DataboundObject
            oProduct.DoSavingOperations(DataContext)

            DataContext.SubmitChanges()

            'Jos tallennusta on tehty samalla, kun koodiakin on vaihdettu, 
            'niin päivitetään näkymä vastaamaan todellista tilannetta
            'ja samalla myös näytetään käyttäjän tallentama koodi, jos tuote
            'järjestetään uudelleen
            If _bChangedProductCodeForNewRecord Then
                KeyList.RemoveIndex(KeyList.CurrentIndex)
                KeyList.InsertValue(oProduct.ProductCode)
                KeyList.ScrollToValue(oProduct.ProductCode)
            End If
            _bChangedProductCodeForNewRecord = False

        End If

    End Sub

    Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)

        ' A pending Product insert means a new record is being discarded, so the last Keylist
        ' entry is removed before the base undo.
        If cBaseLinq.ChangeSetContainsInsert(Of Product)(DataContext) Then
            KeyList.RemoveIndex(KeyList.GetLastIndex)
        End If

        MyBase.btnUndo_Click(sender, e)

        If Me.DataboundObject IsNot Nothing AndAlso
           TypeOf Me.DataboundObject Is Product Then

            ' The edit state is ended and submitted so the record is no longer held for editing.
            CType(DataboundObject, Product).EndEditing()
            DataContext.SubmitChanges()

        End If

        _bChangedProductCodeForNewRecord = False

    End Sub

    Private Sub mnuPrintProductList_Click(sender As Object, e As EventArgs) Handles mnuPrintProductList.Click

        Dim printForm = New fPrintProductList(DataContext)
        printForm.ShowDialog()
        ' The dialog is disposed once it closes.
        printForm.Dispose()

    End Sub

    Private Sub mnuChangeStockAmount_Click(sender As Object, e As EventArgs) Handles mnuChangeStockAmount.Click

        If DataboundObject IsNot Nothing Then

            Dim oProduct As Product = DataboundObject
            ' The old amount is captured before the change so the stock log can record both
            ' values.
            Dim nOldStockAmount As Decimal = CommonLib.Conversions.ConvDec(oProduct.ProductStockAmount)

            Dim sInput As String = InputBox(
                "Anna tuotteen uusi varastosaldo",
                "Muuta varastosaldo",
                CommonLib.Conversions.ConvStr(oProduct.ProductStockAmount))

            ' Input is rejected only when it is non-empty, not "0", and still converts to 0. So
            ' text that does not convert shows the error, while "0" is accepted. Empty input from
            ' a cancelled dialog passes here and is then ignored.
            If Not (sInput <> "" And sInput <> "0" And CommonLib.Conversions.ConvDec(sInput) = 0) Then

                ' An unchanged value or empty input changes nothing and writes no log entry.
                If sInput <> CommonLib.Conversions.ConvStr(oProduct.ProductStockAmount) And
                    sInput <> "" Then

                    Dim nNewStockAmount As Decimal = CommonLib.Conversions.ConvDec(sInput)
                    oProduct.ProductStockAmount = nNewStockAmount

                    'Muutetaan varastosaldoa lokitietoon siihen liittyen
                    DataContext.SubmitChanges()

                    ' The change is submitted before logging, and the logged new value converts a
                    ' missing amount to 0.
                    DatabaseLib.ProductStockEvent.LogProductStockChange(oProduct.ProductCode, CommonLib.Conversions.ConvDec(oProduct.ProductStockAmount, 0), nOldStockAmount, DataContext)

                End If

            Else

                MsgBox("Virheellinen arvo: " & sInput)

            End If

        End If

    End Sub

    ''' <summary>
    ''' A new code must be non-empty, differ from the current code and not belong to an existing
    ''' product. The rename runs through the context method, not the loaded entity.
    ''' </summary>
    Private Sub mnuChangeProductCode_Click(sender As Object, e As EventArgs) Handles mnuChangeProductCode.Click

        Dim bChanged As Boolean = False
        Dim sNewProductCode As String = ""

        If DataboundObject IsNot Nothing AndAlso TypeOf DataboundObject Is Product Then

            'Syötetään uusi tuotekoodi
            Dim oProduct As Product = DataboundObject
            Dim sInput As String = InputBox(
                    "Syötä uusi tuotekoodi tuotteelle " & oProduct.ProductCode & " (" & oProduct.ProductName & ")",
                    "Tuotekoodin vaihtaminen",
                     oProduct.ProductCode)

            'Katsotaan, saatiinko frontilta kelvollinen uusi koodi
            If sInput <> "" And sInput <> oProduct.ProductCode Then

                Dim oProductExists As Product = Product.GetRecordByProductCode(CType(DataContext, DatabaseLib.DatabaseDataContext), sInput)
                If oProductExists Is Nothing Then

                    CType(DataContext, DatabaseLib.DatabaseDataContext).ChangeProductCode(oProduct.ProductCode, sInput)
                    sNewProductCode = sInput
                    bChanged = True

                Else
                    MsgBox("Tuotekoodi " & sInput & " on jo käytössä")
                End If

            End If

        End If

        If bChanged Then

            ' Loaded entities still carry the old code, so a new context is created. Keylist is
            ' rebuilt and scrolled to the new code, and child forms are notified.
            DataContext = CType(DataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext
            RefreshKeyList()
            KeyList.ScrollToValue(sNewProductCode)
            OnChildFormUpdated()

        End If

    End Sub

    ''' <summary>
    ''' Handles both the product code and the EAN boxes. Only changes made in NewRecord mode count.
    ''' </summary>
    Private Sub txtProductCode_TextChanged(sender As Object, e As EventArgs) Handles txtProductCode.TextChanged, txtEAN.TextChanged

        If Me.FormMode = enmFormMode.NewRecord Then
            _bChangedProductCodeForNewRecord = True
        End If

    End Sub

    Protected Overrides Sub btnSearch_Click(sender As Object, e As EventArgs)

        ' The search dialog shares the form's Keylist. The base search handling runs after the
        ' dialog closes.
        Dim searchForm As New fSearchProduct(CType(DataContext, DatabaseLib.DatabaseDataContext), Keylist)
        searchForm.ShowDialog()
        MyBase.btnSearch_Click(sender, e)

    End Sub

    Public Overrides Sub btnList_Click(sender As Object, e As EventArgs)

        ' One list form is reused until it is closed and disposed.
        If ListForm Is Nothing OrElse ListForm.IsDisposed Then
            ListForm = New fListProduct(Keylist, DataContext)
        End If

        MyBase.btnList_Click(sender, e)

    End Sub

    ''' <summary>
    ''' This menu item is made visible at load only in offline mode.
    ''' </summary>
    Private Sub mnuImportFrom_Click(sender As Object, e As EventArgs) Handles mnuImportFromXML.Click

        Dim form = New fImportProducts

        If form.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Luo datacontext uudestaan, jotta tuodut tuotteet tulevat näkyviin
            DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext
            RefreshKeyList()
        End If

    End Sub

    Private Sub TuoteimporttestiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuImportFromCSV.Click

        ' The importer gets its own new context from GetDatacontext, separate from the form's
        ' DataContext. The form's context must be replaced before imported rows appear.
        Dim generalImporter As New Base.GeneralImporter(Of DatabaseLib.Product)(DatabaseLib.DatabaseDataContext.GetDatacontext)
        Dim form = New fImportGeneric(CType(DataContext, DatabaseLib.DatabaseDataContext), generalImporter)
        form.ShowDialog()
        ' The import saves by itself and the dialog is closed without OK, so the imported rows
        ' decide whether the products are read again.
        If form.ImportedObjects.Count > 0 Then
            DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext
            RefreshKeyList()
        End If

    End Sub


End Class
