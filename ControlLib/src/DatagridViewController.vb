Imports System.Data.Linq
Imports CommonLib
Imports DatabaseLib
Imports TranslationLib

''' <summary>
''' Shared helpers that build the columns of the application's grids. Most Set methods start with
''' Columns.Clear(), turn off AutoGenerateColumns and bind each column by DataPropertyName. Header
''' texts are written in Finnish.
''' </summary>
Public Class DatagridViewController

    ''' <summary>
    ''' Adds the columns with the grid's new row left out meanwhile: Mono sizes that row's cells as
    ''' each column comes, before the row has them, and throws.
    ''' </summary>
    Private Shared Sub AddColumns(ByVal oDataGridView As DataGridView, ByVal ParamArray aColumns() As DataGridViewColumn)
        ' Every Set method in this class adds its columns through here, as does
        ' AddDeleteButtonColumn. The grid's AllowUserToAddRows is read first and put back
        ' afterwards, so a grid that offered a new row before still offers it, and one that did
        ' not still does not.
        Dim bAllowUserToAddRows As Boolean = oDataGridView.AllowUserToAddRows
        oDataGridView.AllowUserToAddRows = False
        ' AddRange inserts the columns in argument order, and that order becomes both their index
        ' in Columns and their display order. If AddRange throws, for example on a Nothing
        ' element, the next line does not run and AllowUserToAddRows stays False.
        oDataGridView.Columns.AddRange(aColumns)
        oDataGridView.AllowUserToAddRows = bAllowUserToAddRows
    End Sub

    ''' <summary>
    ''' DataGridViewEditingHandler searches a column's Tag for this marker. If the text changes,
    ''' tagged columns lose the key filter and the validator.
    ''' </summary>
    Public Const _strNumericColumnTag As String = "[numeric]"

    ''' <summary>
    ''' Every style helper in this class ends here. Each one replaces the column's default style
    ''' object; only SetReadOnlyStyle copies the earlier settings into the new one.
    ''' </summary>
    Public Shared Sub SetColumnStyle(ByRef oDataGridViewColumn As DataGridViewColumn,
                                     ByVal oStyle As DataGridViewCellStyle)
        ' This assigns a new style object, so any Format, Alignment or Font set earlier on the
        ' column's DefaultCellStyle is lost. Properties left unset in oStyle are inherited from
        ' the grid.
        oDataGridViewColumn.DefaultCellStyle = oStyle
    End Sub

    ''' <summary>
    ''' The TextBoxColumn overloads let a DataGridViewTextBoxColumn variable be passed ByRef.
    ''' Without them, VB would have to copy a DataGridViewColumn back into it, which is a narrowing
    ''' conversion.
    ''' </summary>
    Public Shared Sub SetColumnStyle(ByRef oDataGridViewColumn As DataGridViewTextBoxColumn,
                                     ByVal oStyle As DataGridViewCellStyle)
        ' The cast turns the argument into an expression, so VB passes a temporary and copies
        ' nothing back into the caller's variable.
        SetColumnStyle(CType(oDataGridViewColumn, DataGridViewColumn), oStyle)
    End Sub

    ''' <summary>
    ''' Only the background turns gray. ReadOnly is not set here; callers set it on the column
    ''' themselves.
    ''' </summary>
    Public Shared Sub SetReadOnlyStyle(ByRef oDataGridViewColumn As DataGridViewColumn)
        ' The copy constructor carries over every property of the current style. A Format,
        ' Alignment or Font set earlier therefore survives, and only BackColor changes. For
        ' example, a column that went through SetNumericStyle first keeps its N2 format and right
        ' alignment and only turns gray.
        Dim oStyle As DataGridViewCellStyle = New DataGridViewCellStyle(oDataGridViewColumn.DefaultCellStyle)
        oStyle.BackColor = Color.LightGray

        ' A later call to SetNumericStyle or SetHighlightedStyle would replace this style object
        ' again and lose the gray. When styles are combined, this call has to come last.
        SetColumnStyle(oDataGridViewColumn, oStyle)
    End Sub

    ''' <summary>
    ''' This forwards through the same cast as the SetColumnStyle overload. The new style is set on
    ''' the column object itself, so the caller's column turns gray even though its variable is not
    ''' reassigned.
    ''' </summary>
    Public Shared Sub SetReadOnlyStyle(ByRef oDataGridViewColumn As DataGridViewTextBoxColumn)
        SetReadOnlyStyle(CType(oDataGridViewColumn, DataGridViewColumn))
    End Sub

    ''' <summary>
    ''' Bold 8 pt generic sans serif. A new Font is created on each call.
    ''' </summary>
    Public Shared Sub SetHighlightedStyle(ByRef oDataGridViewColumn As DataGridViewColumn)
        ' This style starts empty instead of copying the old one. Anything the column's earlier
        ' DefaultCellStyle held, such as a numeric Format, right alignment or the gray read-only
        ' background, is dropped.
        Dim oStyle As DataGridViewCellStyle = New DataGridViewCellStyle
        ' FontFamily.GenericSansSerif resolves to the system's default sans serif family. The size
        ' 8 is in points, the default unit of the Font constructor.
        Dim oFont As New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        oStyle.Font = oFont

        SetColumnStyle(oDataGridViewColumn, oStyle)
    End Sub

    ''' <summary>
    ''' This forwards to the DataGridViewColumn overload through a cast. The bold style lands on the
    ''' same column object that the caller holds.
    ''' </summary>
    Public Shared Sub SetHighlightedStyle(ByRef oDataGridViewColumn As DataGridViewTextBoxColumn)
        SetHighlightedStyle(CType(oDataGridViewColumn, DataGridViewColumn))
    End Sub


    ''' <summary>
    ''' The decimal count follows SettingManager.DecimalAmount, and the values are right-aligned.
    ''' With 3, the value 12.5 shows as 12.500, using the current culture's group and decimal
    ''' separators. The format applies only to numeric cell values; text is shown as it is.
    ''' </summary>
    Public Shared Sub SetNumericStyle(ByRef oDataGridViewColumn As DataGridViewColumn)
        ' The style is built from scratch, so afterwards the column's DefaultCellStyle carries
        ' only Format and Alignment. An earlier gray or bold style on the column is lost.
        Dim oStyle As DataGridViewCellStyle = New DataGridViewCellStyle

        ' Only 2, 3 and 4 are recognised. Any other value, including 0, falls back to N2.
        Select Case SettingManager.DecimalAmount                           ' sets the datacolumn style depending on the decimal amount
            ' With DecimalAmount 2, the value 1234.5 shows as 1,234.50 under an English culture
            ' and as 1 234,50 under a Finnish one.
            Case 2 : oStyle.Format = "N2"
            Case 3 : oStyle.Format = "N3"
            ' With DecimalAmount 4, the value 0.125 shows as 0.1250.
            Case 4 : oStyle.Format = "N4"
            ' A setting of 1 or 5 lands here, so 12.3456 is shown rounded to two decimals as
            ' 12.35.
            Case Else : oStyle.Format = "N2"
        End Select

        ' Every value in the column has the same number of decimals, so right alignment lines the
        ' decimal separators up under each other from row to row.
        oStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        SetColumnStyle(oDataGridViewColumn, oStyle)
    End Sub

    ''' <summary>
    ''' This forwards to the DataGridViewColumn overload through a cast. The format and alignment
    ''' are set on the caller's column object.
    ''' </summary>
    Public Shared Sub SetNumericStyle(ByRef oDataGridViewColumn As DataGridViewTextBoxColumn)
        SetNumericStyle(CType(oDataGridViewColumn, DataGridViewColumn))
    End Sub

    ''' <summary>
    ''' Builds the 16 invoice row columns in display order. The product code column uses typing
    ''' suggestions only when both oDataContext and oChooseProductForm are given. Each call attaches
    ''' three EditingControlShowing handlers, and Columns.Clear() does not detach earlier ones, so
    ''' calling this again on the same grid stacks them.
    ''' </summary>
    Public Shared Sub SetCommonInvoiceRowColumns(ByRef oDataGridView As DataGridViewKP,
                                                 Optional ByVal oDataContext As DataContext = Nothing,
                                                 Optional ByRef oChooseProductForm As iSelectionForm = Nothing)
        ' Each column is a local variable that is built, configured and then passed to AddColumns
        ' once. After this method returns, only the grid holds the columns.
        Dim oDataColInvoiceRowNumber, oDataColInvoiceNumber, oDataColProductCode, oDataColProductName As DataGridViewTextBoxColumn
        Dim oDataColAmount, oDataColInvoiceRowPriceUnit, oDataColPrice, oDataColDiscountPercentage, oDataColDiscountAmount As DataGridViewTextBoxColumn
        Dim oDataColRowTotalWithTax, oDataColTaxPercentage, oDataColTaxSum As DataGridViewTextBoxColumn
        Dim oDataColRowTotalWithoutTax, oDataColInfo, oDataColCostCenter As DataGridViewTextBoxColumn
        ' The account column has its own type because its constructor takes the suggestion list.
        ' AutoCompleteHandler also recognises the column by this type.
        Dim oDataColAccount As DataGridViewAutoCompleteColumn
        Dim lstAccountsForInvoiceRowPurchase As List(Of String)

        ' Turned off before any columns are added, so a later DataSource does not append its own
        ' columns next to these.
        oDataGridView.AutoGenerateColumns = False
        ' Clear removes every earlier column, including a delete button column added by
        ' AddDeleteButtonColumn. That column must therefore be added again after this method runs.
        oDataGridView.Columns.Clear()

        ' The row number and the invoice number are bound but hidden and read-only. They take no
        ' width in the layout and never open an editor.
        oDataColInvoiceRowNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceRowNumber
            .HeaderText = "Rivinumero"
            .DataPropertyName = "InvoiceRowNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Visible = False
        End With

        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Visible = False
        End With

        ' This plain column is the fallback. Below, it is replaced by a column with the same
        ' header, binding, sort mode and width, so the grid looks the same either way.
        oDataColProductCode = New DataGridViewTextBoxColumn
        With oDataColProductCode
            .HeaderText = "Tuotekoodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 75
        End With

        ' If datacontext is given then use the cell with typing code suggestions
        If oDataContext IsNot Nothing AndAlso oChooseProductForm IsNot Nothing Then
            ' Both arguments go to the constructor of the product code column. The header,
            ' binding, sort mode and width are repeated here by hand, so a change to the plain
            ' column above has to be made here as well.
            Dim oProductCodeCol = New DataGridViewProductCodeColumn(oDataContext, oChooseProductForm)
            With oProductCodeCol
                .HeaderText = "Tuotekoodi"
                .DataPropertyName = "ProductCode"
                .SortMode = DataGridViewColumnSortMode.Automatic
                .Width = 75
            End With

            ' Only the replacement reaches AddRange; the plain column built above is dropped.
            oDataColProductCode = oProductCodeCol
        End If

        ' The product name width of 150 px is a fixed width. This method leaves the grid's
        ' AutoSizeColumnsMode as it is, so every width here stays as given except on the Fill
        ' column.
        oDataColProductName = New DataGridViewTextBoxColumn
        With oDataColProductName
            .HeaderText = "Nimike"
            .DataPropertyName = "ProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 150
        End With

        ' The visible fixed widths in this grid add up to 905 px (75 + 150 + 50 + 40 + 50 + 50 +
        ' 50 + 40 + 100 + 100 + 100 + 50 + 50). In a 1205 px column area, this Fill column
        ' therefore gets the remaining 300 px. The two hidden columns take no width.
        oDataColInfo = New DataGridViewTextBoxColumn
        With oDataColInfo
            .HeaderText = "Lisätietoja"
            .DataPropertyName = "InvoiceRowInfo"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 232
            ' With Fill, this column takes the width the fixed columns leave over, so the Width of
            ' 232 is overridden.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        ' The tag and the style do separate jobs. The tag decides how the editor filters input,
        ' and SetNumericStyle decides how a stored value is displayed.
        oDataColAmount = New DataGridViewTextBoxColumn
        With oDataColAmount
            .HeaderText = "Kpl"
            .DataPropertyName = "InvoiceRowAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            ' The marker tag turns on the key filter and validation when this cell is edited.
            ' Columns without it accept any text.
            .Tag = _strNumericColumnTag
        End With
        ' This call comes after the With block, once the column is fully set. The style replaces
        ' DefaultCellStyle entirely, which loses nothing here because nothing had been set on that
        ' style yet.
        SetNumericStyle(oDataColAmount)

        ' The unit column gets the numeric display format but no tag, so its editor accepts any
        ' text. A value that is not a number is displayed unchanged, because Format applies only
        ' to numeric values.
        oDataColInvoiceRowPriceUnit = New DataGridViewTextBoxColumn
        With oDataColInvoiceRowPriceUnit
            .HeaderText = "Yks"
            .DataPropertyName = "InvoiceRowUnit"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 40
        End With
        SetNumericStyle(oDataColInvoiceRowPriceUnit)

        ' The price column is editable and tagged. While a price is typed, the key filter applies,
        ' and NumericValidator checks the finished value when the cell is left.
        oDataColPrice = New DataGridViewTextBoxColumn
        With oDataColPrice
            .HeaderText = "à-hinta"
            .DataPropertyName = "InvoiceRowPrice"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColPrice)

        ' The discount percentage is editable and tagged. The discount amount in the next column
        ' is read-only.
        oDataColDiscountPercentage = New DataGridViewTextBoxColumn
        With oDataColDiscountPercentage
            .HeaderText = "Ale%"
            .DataPropertyName = "InvoiceRowDiscountPercentage"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColDiscountPercentage)

        ' A read-only cell never opens an editor, so EditingControlShowing does not fire for it.
        ' On this column the tag has no effect on input as long as ReadOnly stays True, and only
        ' the numeric style matters.
        oDataColDiscountAmount = New DataGridViewTextBoxColumn
        With oDataColDiscountAmount
            .HeaderText = "Ale"
            .DataPropertyName = "InvoiceRowDiscountAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
            .ReadOnly = True            'calculated
        End With
        SetNumericStyle(oDataColDiscountAmount)

        ' The tax percentage is editable and tagged, so for example 24 or 25,5 can be typed, but
        ' letters cannot.
        oDataColTaxPercentage = New DataGridViewTextBoxColumn
        With oDataColTaxPercentage
            .HeaderText = "Vero%"
            .DataPropertyName = "InvoiceRowTaxPercentage"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 40
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColTaxPercentage)

        ' The three total columns that follow are read-only and 100 px wide. As with the discount
        ' amount, their tags act only if ReadOnly is cleared later.
        oDataColTaxSum = New DataGridViewTextBoxColumn
        With oDataColTaxSum
            .HeaderText = "Vero"
            .DataPropertyName = "InvoiceRowTaxSum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True            'calculated
            .Width = 100
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColTaxSum)

        ' The row total without tax is read-only, tagged and shown with the DecimalAmount format.
        oDataColRowTotalWithoutTax = New DataGridViewTextBoxColumn
        With oDataColRowTotalWithoutTax
            .HeaderText = "Veroton"
            .DataPropertyName = "InvoiceRowSumWithoutTax"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True            'calculated
            .Width = 100
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColRowTotalWithoutTax)

        ' The row total with tax follows the same pattern as the total without tax: read-only,
        ' tagged, with the numeric style.
        oDataColRowTotalWithTax = New DataGridViewTextBoxColumn
        With oDataColRowTotalWithTax
            .HeaderText = "Verollinen"
            .DataPropertyName = "InvoiceRowSumWithTax"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True            'calculated
            .Width = 100
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColRowTotalWithTax)

        ' ToList copies the account numbers at this moment. Accounts added to the cache later
        ' appear only after the columns are rebuilt.
        lstAccountsForInvoiceRowPurchase = ACCOUNT._AccountsForSalesCache.Select(Function(a) a.AccountNumber).ToList
        ' The column is built with this snapshot of the list. When an editor opens in this column,
        ' AutoCompleteHandler reads the column's AutoCompleteValues to fill the suggestions.
        oDataColAccount = New DataGridViewAutoCompleteColumn(lstAccountsForInvoiceRowPurchase)
        With oDataColAccount
            .HeaderText = "Tili"
            .DataPropertyName = "InvoiceRowAccount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
        End With
        ' The handler reacts only in DataGridViewAutoCompleteColumn cells. Attaching it before the
        ' columns exist makes no difference.
        AddHandler oDataGridView.EditingControlShowing, AddressOf AutoCompleteHandler

        ' The cost center column has no tag and no style, so any characters can be typed into it.
        oDataColCostCenter = New DataGridViewTextBoxColumn
        With oDataColCostCenter
            .HeaderText = "KP"
            .DataPropertyName = "InvoiceRowCostCenter"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
        End With

        ' Column generation is set off once more right before the columns go in. Binding a
        ' DataSource afterwards then adds no columns of its own.
        oDataGridView.AutoGenerateColumns = False
        ' AddRange order is the display order.
        AddColumns(oDataGridView, oDataColInvoiceRowNumber, oDataColInvoiceNumber, oDataColProductCode,
                                        oDataColProductName, oDataColInfo, oDataColAmount, oDataColInvoiceRowPriceUnit,
                                        oDataColPrice, oDataColDiscountPercentage, oDataColDiscountAmount,
                                        oDataColTaxPercentage, oDataColTaxSum,
                                        oDataColRowTotalWithoutTax, oDataColRowTotalWithTax, oDataColAccount,
                                        oDataColCostCenter)

        ' Handlers run in the order they were added: autocomplete, then product keys, then the
        ' numeric filter.
        AddHandler oDataGridView.EditingControlShowing, AddressOf ProductCodeSelectionHandler
        ' DataGridViewEditingHandler is attached last, so it runs after the autocomplete and
        ' product handlers for every edit. Its remove-then-add of the KeyPress filter is the final
        ' say on the shared editor.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Fills the suggestion list each time an editor opens in a DataGridViewAutoCompleteColumn. A
    ''' new AutoCompleteStringCollection is built from the column's values every time.
    ''' </summary>
    Public Shared Sub AutoCompleteHandler(ByVal sender As Object,
                                          ByVal e As DataGridViewEditingControlShowingEventArgs)
        ' Combo, check box and other editors raise the same event. This test keeps them out,
        ' because only a text editor can carry a suggestion list.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' EditingControlDataGridView leads from the editor back to its grid, and from there to
            ' the column of the cell being edited.
            Dim dgv As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' At EditingControlShowing the current cell is the one being edited, so its column
            ' decides what happens.
            Dim oColumn As DataGridViewColumn = dgv.EditingControlDataGridView.CurrentCell.OwningColumn

            ' Columns of any other type leave the editor untouched. The editor therefore keeps
            ' whatever autocomplete settings it already had.
            If TypeOf oColumn Is DataGridViewAutoCompleteColumn Then

                ' DataGridViewTextBoxEditingControl derives from TextBox, so after the TypeOf test
                ' above this cast always succeeds.
                Dim oTextbox As TextBox = CType(e.Control, TextBox)
                ' The column's type was checked one line up, so this cast cannot fail. It gives
                ' access to AutoCompleteValues.
                Dim oDataGridViewAcColumn As DataGridViewAutoCompleteColumn = CType(oColumn, DataGridViewAutoCompleteColumn)

                ' A column whose AutoCompleteValues is Nothing leaves the TextBox unchanged. An
                ' empty list installs an empty source, which gives no suggestions.
                If oDataGridViewAcColumn.AutoCompleteValues IsNot Nothing Then
                    ' SuggestAppend opens a list of matching entries and also completes the typed
                    ' text inline. CustomSource makes the TextBox take those entries from the
                    ' collection assigned below.
                    oTextbox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    oTextbox.AutoCompleteSource = AutoCompleteSource.CustomSource
                    ' A new collection is built for every edit, from whatever the column holds at
                    ' that moment, and is then assigned to the editor.
                    Dim acsc As AutoCompleteStringCollection = New AutoCompleteStringCollection
                    acsc.AddRange(oDataGridViewAcColumn.AutoCompleteValues.ToArray)
                    oTextbox.AutoCompleteCustomSource = acsc
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds no columns; the grid keeps the columns it already has. Only column generation is turned
    ''' off and the numeric handler attached.
    ''' </summary>
    Public Shared Sub SetInvoiceRowsDatagridView(ByRef oDataGridView As DataGridView)
        ' Only column generation is turned off here; the columns themselves are left as they are.
        oDataGridView.AutoGenerateColumns = False
        ' Each call adds one more subscription of DataGridViewEditingHandler, so this is called
        ' once per grid.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Payments of one invoice. The invoice number is tagged numeric, so editing it accepts only
    ''' the keys the numeric filter lets through. The sum always shows two decimals, whatever
    ''' SettingManager.DecimalAmount is.
    ''' </summary>
    Public Shared Sub SetInvoicePaymentsDatagridView(ByRef oDataGridView As DataGridView)
        Dim oDataColInvoiceNumber, oDataColInvoicePaymentDate, oDataColInvoicePaymentSum, oDataColBankAccount As DataGridViewTextBoxColumn

        ' Clear, the autosize mode and column generation are all set before any column is added.
        ' Their order among each other therefore does not matter.
        oDataGridView.Columns.Clear()
        ' AllCells sizes each column to its widest cell, header included. Columns set to Fill
        ' override this individually.
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The invoice number is editable and tagged. Its editor accepts only digits, comma, dash,
        ' Backspace and Enter, and a value that does not parse as Decimal is refused when the cell
        ' is left.
        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        ' The date column has no Format, so a DateTime value is shown with the current culture's
        ' default DateTime formatting.
        oDataColInvoicePaymentDate = New DataGridViewTextBoxColumn
        With oDataColInvoicePaymentDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoicePaymentDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' Format and Alignment are written into the column's own DefaultCellStyle instead of going
        ' through SetColumnStyle. No style object is replaced, so the two settings add to each
        ' other.
        oDataColInvoicePaymentSum = New DataGridViewTextBoxColumn
        With oDataColInvoicePaymentSum
            .HeaderText = "Määrä"
            .DataPropertyName = "InvoicePaymentsum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' N2 is fixed here. The value 1500 shows as 1,500.00 under an English culture,
            ' whatever DecimalAmount says.
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        ' The account column is the only Fill column. It takes the width left over after the three
        ' columns that size themselves by AllCells.
        oDataColBankAccount = New DataGridViewTextBoxColumn
        With oDataColBankAccount
            .HeaderText = "Tili"
            .DataPropertyName = "BankAccountNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        ' The display order follows the arguments: invoice number, date, sum, account.
        AddColumns(oDataGridView, oDataColInvoiceNumber,
                                        oDataColInvoicePaymentDate,
                                        oDataColInvoicePaymentSum,
                                        oDataColBankAccount)

        ' The handler reads each column's Tag only when editing starts, so it makes no difference
        ' that it is attached after the columns are added.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Builds the same four columns as SetInvoicePaymentsDatagridView.
    ''' </summary>
    Public Shared Sub SetPaymentsDatagridView(ByRef oDataGridView As DataGridView)
        ' The columns, bindings, formats and tags here are the same as in
        ' SetInvoicePaymentsDatagridView. A change made to one of the two methods is not picked up
        ' by the other.
        Dim oDataColInvoiceNumber, oDataColInvoicePaymentDate, oDataColInvoicePaymentSum, oDataColBankAccount As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColInvoicePaymentDate = New DataGridViewTextBoxColumn
        With oDataColInvoicePaymentDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoicePaymentDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColInvoicePaymentSum = New DataGridViewTextBoxColumn
        With oDataColInvoicePaymentSum
            .HeaderText = "Määrä"
            .DataPropertyName = "InvoicePaymentsum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The sum has the same fixed two-decimal format and right alignment as in the invoice
            ' payments grid.
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        oDataColBankAccount = New DataGridViewTextBoxColumn
        With oDataColBankAccount
            .HeaderText = "Tili"
            .DataPropertyName = "BankAccountNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        AddColumns(oDataGridView, oDataColInvoiceNumber,
                                        oDataColInvoicePaymentDate,
                                        oDataColInvoicePaymentSum,
                                        oDataColBankAccount)

        ' The invoice number and the sum are tagged, so the handler turns on numeric filtering for
        ' those two columns only.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Open invoices list. Reference, RF reference and customer all fill with the default weight,
    ''' so they share spare width equally, each at least 75 px. All amounts show two decimals.
    ''' </summary>
    Public Shared Sub SetOpenInvoicesDataGridView(ByRef oDataGridView As DataGridView)
        Dim oDataColInvoiceNumber, oDataColInvoiceDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName As DataGridViewTextBoxColumn
        Dim oDataColInvoiceSumAmount, oDataColInvoiceSumWithTaxes, oDataColInvoiceSumOpen, oDataColInvoiceSumPaid, oDataColInvoiceSumTax, oDataColInvoicePenalties As DataGridViewTextBoxColumn
        Dim oDataColReference, oDataColReferenceRFv5 As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The invoice number is read-only here. Its numeric tag has no effect unless ReadOnly is
        ' cleared.
        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Tag = _strNumericColumnTag
        End With

        ' The reference, RF reference and customer columns are Fill columns with a MinimumWidth of
        ' 75. If the grid is narrower than the sized columns plus 3 × 75 px, these columns stop
        ' shrinking at 75 px and the columns overflow the visible area.
        oDataColReference = New DataGridViewTextBoxColumn
        With oDataColReference
            .HeaderText = "Viitenumero"
            .DataPropertyName = "InvoiceReference"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 75
        End With

        oDataColReferenceRFv5 = New DataGridViewTextBoxColumn
        With oDataColReferenceRFv5
            .HeaderText = "RF-viite"
            .DataPropertyName = "InvoiceReferenceV5"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 75
        End With

        ' Neither date column has a Format, so both show the current culture's default DateTime
        ' form.
        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColInvoiceDueDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDueDate
            .HeaderText = "Eräpäivä"
            .DataPropertyName = "InvoiceDueDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColInvoiceCustomerName = New DataGridViewTextBoxColumn
        With oDataColInvoiceCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "InvoiceCustomerName1"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 75
        End With

        ' The six money columns share the N2 format, right alignment and numeric tag. None of them
        ' is read-only, so each accepts filtered numeric input when it is edited.
        oDataColInvoiceSumAmount = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumAmount
            .HeaderText = "Veroton"
            .DataPropertyName = "InvoiceSumWithoutTaxes"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        oDataColInvoiceSumWithTaxes = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumWithTaxes
            .HeaderText = "Verollinen"
            .DataPropertyName = "InvoiceSumWithTaxes"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        oDataColInvoiceSumTax = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumTax
            .HeaderText = "Vero"
            .DataPropertyName = "InvoiceSumTax"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        ' The penalty sum sits with the other money columns and is shown with two decimals, such
        ' as 5.00.
        oDataColInvoicePenalties = New DataGridViewTextBoxColumn
        With oDataColInvoicePenalties
            .HeaderText = "Perintäkulut"
            .DataPropertyName = "InvoicePenaltySum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        oDataColInvoiceSumPaid = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumPaid
            .HeaderText = "Suoritettu"
            .DataPropertyName = "InvoicePaymentSum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        oDataColInvoiceSumOpen = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumOpen
            .HeaderText = "Avoinna"
            .DataPropertyName = "InvoiceSumOpen"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        ' Twelve columns are added. The display order matches the order in which they are built
        ' above.
        AddColumns(oDataGridView, oDataColInvoiceNumber, oDataColReference, oDataColReferenceRFv5, oDataColInvoiceDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName,
                                        oDataColInvoiceSumAmount, oDataColInvoiceSumWithTaxes, oDataColInvoiceSumTax, oDataColInvoicePenalties, oDataColInvoiceSumPaid, oDataColInvoiceSumOpen)

        ' This handler serves the money columns and the invoice number, which are all tagged. The
        ' invoice number opens no editor while it is read-only.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Imported payments. Most columns get the gray read-only look. The ImportAccepted check box
    ''' and the bank account column stay editable.
    ''' </summary>
    Public Shared Sub SetImportedInvoicePaymentsDataGridView(ByRef oDataGridView As DataGridView)
        Dim oDataColInvoiceNumber, oDataColInvoiceDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName As DataGridViewTextBoxColumn
        Dim oDataColInvoiceSumWithTaxes, oDataColInvoiceSumOpen, oDataColInvoiceSumPaid, oDataColInvoiceSumOpenAfter, oDataColInvoicePaymentSum As DataGridViewTextBoxColumn
        Dim oDataColInvoicePaymentDate, oDataColInvoicePaymentBankAccount As DataGridViewTextBoxColumn
        Dim oDataColReferenceV2 As DataGridViewTextBoxColumn
        Dim oDataColAcceptRow As DataGridViewCheckBoxColumn
        Dim oDataColPaymentDate As DataGridViewTextBoxColumn

        ' All three grid settings come before any column is added.
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The invoice number is read-only and gray. The tag has no effect while the column stays
        ' read-only.
        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Tag = _strNumericColumnTag
        End With
        ' No Format was set on this column, so the copied style holds only the gray background.
        SetReadOnlyStyle(oDataColInvoiceNumber)

        oDataColReferenceV2 = New DataGridViewTextBoxColumn
        With oDataColReferenceV2
            .HeaderText = "Viite"
            .DataPropertyName = "ImportedInvoiceReference"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColReferenceV2)

        ' The payment date is read-only and gray, and shown with the default DateTime formatting.
        oDataColPaymentDate = New DataGridViewTextBoxColumn
        With oDataColPaymentDate
            .HeaderText = "Maksupäivä"
            .DataPropertyName = "PaymentDate"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColPaymentDate)

        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoiceDate"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColInvoiceDate)

        ' The due date sizes to its content by AllCells and is gray and read-only.
        oDataColInvoiceDueDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDueDate
            .HeaderText = "Eräpäivä"
            .DataPropertyName = "InvoiceDueDate"
            .ReadOnly = True
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColInvoiceDueDate)

        ' The customer name is the Fill column here, with a MinimumWidth of 50. It shrinks no
        ' further than 50 px when space runs short.
        oDataColInvoiceCustomerName = New DataGridViewTextBoxColumn
        With oDataColInvoiceCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "InvoiceCustomerName1"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 50
        End With
        SetReadOnlyStyle(oDataColInvoiceCustomerName)

        ' SetReadOnlyStyle copies the N2 format and right alignment set in this With block. The
        ' gray cells still show 250 as 250.00.
        oDataColInvoiceSumWithTaxes = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumWithTaxes
            .HeaderText = "Verollinen"
            .DataPropertyName = "InvoiceSumWithTaxes"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoiceSumWithTaxes)

        ' The paid sum is read-only, gray and shown with two decimals.
        oDataColInvoiceSumPaid = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumPaid
            .HeaderText = "Suoritettu"
            .DataPropertyName = "InvoicePaymentSum"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoiceSumPaid)

        ' The open sum follows the same pattern: read-only, gray, two decimals.
        oDataColInvoiceSumOpen = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumOpen
            .HeaderText = "Avoinna"
            .DataPropertyName = "InvoiceSumOpen"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoiceSumOpen)

        ' PaymentAmount is read-only here, like the other sums, and keeps its two-decimal format
        ' under the gray style.
        oDataColInvoicePaymentSum = New DataGridViewTextBoxColumn
        With oDataColInvoicePaymentSum
            .HeaderText = "Suoritetaan"
            .DataPropertyName = "PaymentAmount"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoicePaymentSum)


        ' The bank account column is neither read-only nor gray, so it can be edited. It has no
        ' tag, so any text is accepted.
        oDataColInvoicePaymentBankAccount = New DataGridViewTextBoxColumn
        With oDataColInvoicePaymentBankAccount
            .HeaderText = "Tili"
            .DataPropertyName = "InvoicePaymentBankAccountNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' ReadOnly is not set on this column, so it remains editable even though SetReadOnlyStyle
        ' makes it gray. Its numeric tag then applies to the editor.
        oDataColInvoiceSumOpenAfter = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumOpenAfter
            .HeaderText = "Avoinna jälkeen"
            .DataPropertyName = "InvoiceSumOpenAfter"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoiceSumOpenAfter)

        ' The check box is bound to ImportAccepted. A check box change is written back to the row
        ' when the cell's edit is committed, which normally happens when the cell is left.
        oDataColAcceptRow = New DataGridViewCheckBoxColumn
        With oDataColAcceptRow
            .HeaderText = "Hyväksy"
            .DataPropertyName = "ImportAccepted"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        AddColumns(oDataGridView, oDataColInvoiceNumber, oDataColReferenceV2, oDataColPaymentDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName, oDataColInvoiceSumWithTaxes,
                                       oDataColInvoiceSumPaid, oDataColInvoiceSumOpen, oDataColInvoicePaymentSum, oDataColInvoiceSumOpenAfter, oDataColInvoicePaymentBankAccount, oDataColAcceptRow)

        ' The handler acts on the tagged columns that can still be edited. Read-only columns never
        ' open an editor.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Sendable invoices. The SendInvoice check box comes first, and the page count column is
    ''' editable and tagged numeric.
    ''' </summary>
    Public Shared Sub SetSendableInvoicesDataGridView(ByRef oDataGridView As DataGridView)
        Dim oDataColInvoiceNumber, oDataColInvoiceDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName As DataGridViewTextBoxColumn
        Dim oDataColInvoiceSumWithTaxes As DataGridViewTextBoxColumn
        Dim oDataColCustomerNr, oDataColPages, oDataColReferenceV2 As DataGridViewTextBoxColumn
        Dim oDataColSendInvoice As DataGridViewCheckBoxColumn

        ' Clear, the autosize mode and column generation are all set before any column is added.
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' This column is built first and passed first, so it is the leftmost column on screen.
        oDataColSendInvoice = New DataGridViewCheckBoxColumn
        With oDataColSendInvoice
            .HeaderText = "Lähetä"
            .DataPropertyName = "SendInvoice"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoiceNumber)

        ' SetReadOnlyStyle makes the invoice date gray, but ReadOnly is not set, so the date can
        ' still be edited.
        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoiceDate"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColInvoiceDate)

        ' The customer number, the customer name and the page count are Fill columns, all with the
        ' default weight. With 300 px of spare width, each of the three gets 100 px.
        oDataColCustomerNr = New DataGridViewTextBoxColumn
        With oDataColCustomerNr
            .HeaderText = "Asiakasnro."
            .DataPropertyName = "InvoiceCustomerNumber"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
        SetReadOnlyStyle(oDataColCustomerNr)


        oDataColInvoiceCustomerName = New DataGridViewTextBoxColumn
        With oDataColInvoiceCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "InvoiceCustomerName1"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 50
        End With
        SetReadOnlyStyle(oDataColInvoiceCustomerName)

        oDataColReferenceV2 = New DataGridViewTextBoxColumn
        With oDataColReferenceV2
            .HeaderText = "Viite"
            .DataPropertyName = "ImportedInvoiceReference"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColReferenceV2)

        ' The sum with taxes keeps its N2 format and right alignment under the gray style.
        oDataColInvoiceSumWithTaxes = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumWithTaxes
            .HeaderText = "Verollinen"
            .DataPropertyName = "InvoiceSumWithTaxes"
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With
        SetReadOnlyStyle(oDataColInvoiceSumWithTaxes)

        oDataColInvoiceDueDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDueDate
            .HeaderText = "Eräpäivä"
            .DataPropertyName = "InvoiceDueDate"
            .ReadOnly = True
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        SetReadOnlyStyle(oDataColInvoiceDueDate)

        ' The page count is editable and tagged. Letters are blocked while typing, and a value
        ' such as 2-1 gets past the key filter but is refused when the cell is left.
        oDataColPages = New DataGridViewTextBoxColumn
        With oDataColPages
            .HeaderText = "Sivumäärä"
            .DataPropertyName = "LetterPages"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Tag = _strNumericColumnTag
        End With

        ' Nine columns are added, with the check box first and the page count last.
        AddColumns(oDataGridView, oDataColSendInvoice, oDataColInvoiceNumber, oDataColInvoiceDate, oDataColCustomerNr, oDataColInvoiceCustomerName, oDataColReferenceV2, oDataColInvoiceSumWithTaxes,
                                       oDataColInvoiceDueDate, oDataColPages)

        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' listinvoices form
    ''' </summary>
    ''' <param name="oDataGridView"></param>
    Public Shared Sub SetListInvoicesDataGridview(ByRef oDataGridView As DataGridView)
        ' Every column is read-only and no EditingControlShowing handler is attached.
        Dim oDataColInvoiceNumber, oDataColInvoiceDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName As DataGridViewTextBoxColumn
        ' The numeric tags set below have no effect in this grid.
        Dim oDataColInvoiceSumWithTaxes, oDataColInvoiceSumPaid, oDataColInvoiceSumOpen As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' ReadOnly is set both inside the With block and again right after it. The column is
        ' read-only either way.
        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Tag = _strNumericColumnTag
        End With
        oDataColInvoiceNumber.ReadOnly = True

        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColInvoiceDueDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDueDate
            .HeaderText = "Eräpäivä"
            .DataPropertyName = "InvoiceDueDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' The customer column is the only Fill column. It takes the width that the six AllCells
        ' columns leave over.
        oDataColInvoiceCustomerName = New DataGridViewTextBoxColumn
        With oDataColInvoiceCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "InvoiceCustomerName1"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        ' The three money columns are right-aligned and use a fixed N2 format.
        oDataColInvoiceSumWithTaxes = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumWithTaxes
            .HeaderText = "Verollinen"
            .DataPropertyName = "InvoiceSumWithTaxes"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
            .ReadOnly = True
        End With

        oDataColInvoiceSumPaid = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumPaid
            .HeaderText = "Suoritettu"
            .DataPropertyName = "InvoicePaymentSum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
            .ReadOnly = True
        End With

        oDataColInvoiceSumOpen = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumOpen
            .HeaderText = "Avoinna"
            .DataPropertyName = "InvoiceSumOpen"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
            .ReadOnly = True
        End With

        ' Seven columns are added, in the order they are built.
        AddColumns(oDataGridView, oDataColInvoiceNumber, oDataColInvoiceDate, oDataColInvoiceDueDate, oDataColInvoiceCustomerName,
                                        oDataColInvoiceSumWithTaxes, oDataColInvoiceSumPaid, oDataColInvoiceSumOpen)

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' listsalesorders form
    ''' </summary>
    ''' <param name="oDataGridView"></param>
    Public Shared Sub SetListSalesOrdersDataGridview(ByRef oDataGridView As DataGridView)
        ' Read-only sales order list with the same layout as the invoice list.
        Dim oDataColSalesOrderNumber, oDataColSalesOrderDate, oDataColSalesOrderDeliveryDate, oDataColCustomerName As DataGridViewTextBoxColumn
        ' The sum is right-aligned with two decimals.
        Dim oDataColSalesOrderSumWithTaxes As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The order number is tagged like the invoice number. With ReadOnly set and no editing
        ' handler attached, the tag has no effect here.
        oDataColSalesOrderNumber = New DataGridViewTextBoxColumn
        With oDataColSalesOrderNumber
            .HeaderText = "Tilausnumero"
            .DataPropertyName = "SalesOrderNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Tag = _strNumericColumnTag
        End With
        oDataColSalesOrderNumber.ReadOnly = True

        oDataColSalesOrderDate = New DataGridViewTextBoxColumn
        With oDataColSalesOrderDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "SalesOrderDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColSalesOrderDeliveryDate = New DataGridViewTextBoxColumn
        With oDataColSalesOrderDeliveryDate
            .HeaderText = "Toimituspäivä"
            .DataPropertyName = "SalesOrderDeliveryDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        'calculated or refrenced from customer/delivery customer
        oDataColCustomerName = New DataGridViewTextBoxColumn
        ' The customer column is the only Fill column and is bound to DeliveryCustomerName1.
        With oDataColCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "DeliveryCustomerName1"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        ' The sum with taxes is right-aligned, shown with two decimals and read-only.
        oDataColSalesOrderSumWithTaxes = New DataGridViewTextBoxColumn
        With oDataColSalesOrderSumWithTaxes
            .HeaderText = "Verollinen"
            .DataPropertyName = "SalesOrderSumWithTaxes"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
            .ReadOnly = True
        End With

        AddColumns(oDataGridView, oDataColSalesOrderNumber, oDataColSalesOrderDate, oDataColSalesOrderDeliveryDate, oDataColCustomerName,
                                        oDataColSalesOrderSumWithTaxes)

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' reportconditions datagridview
    ''' </summary>
    ''' <param name="oDataGridView"></param>
    Public Shared Sub SetReportConditionsDataGridview(ByVal oDataGridView As DataGridView)
        ' Display order differs from declaration order: label text first, description sixth, order
        ' number last. Every column is read-only.
        Dim oDataColDescription, oDataColLabelText, oDataColDefaultValue, oDataColTable, oDataColField, oDataColFieldType, oDataColOrderNumber As DataGridViewTextBoxColumn

        ' This method takes the grid ByVal, while the other builders take it ByRef. The method
        ' only changes the grid object and never assigns the parameter, so callers see the same
        ' result either way.
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The description is the only Fill column. It takes the spare width even though it is
        ' displayed sixth.
        oDataColDescription = New DataGridViewTextBoxColumn
        With oDataColDescription
            .HeaderText = "Selite"
            .DataPropertyName = "ReportConditionDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        oDataColLabelText = New DataGridViewTextBoxColumn
        With oDataColLabelText
            .HeaderText = "Otsikko"
            .DataPropertyName = "ReportConditionLabelText"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColDefaultValue = New DataGridViewTextBoxColumn
        With oDataColDefaultValue
            .HeaderText = "Oletusarvo"
            .DataPropertyName = "ReportConditionDefaultValue"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColTable = New DataGridViewTextBoxColumn
        With oDataColTable
            .HeaderText = "Taulu"
            .DataPropertyName = "ReportConditionTable"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColField = New DataGridViewTextBoxColumn
        With oDataColField
            .HeaderText = "Kenttä"
            .DataPropertyName = "ReportConditionField"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColFieldType = New DataGridViewTextBoxColumn
        With oDataColFieldType
            .HeaderText = "Tyyppi"
            .DataPropertyName = "ReportConditionFieldType"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColOrderNumber = New DataGridViewTextBoxColumn
        With oDataColOrderNumber
            .HeaderText = "Järjestys"
            .DataPropertyName = "ReportConditionOrderNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' The argument order sets the display order: label text, default value, table, field,
        ' type, description, order number.
        AddColumns(oDataGridView, oDataColLabelText, oDataColDefaultValue, oDataColTable, oDataColField, oDataColFieldType, oDataColDescription, oDataColOrderNumber)

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' The ImportAccepted check box is the only editable column.
    ''' </summary>
    Public Shared Sub SetChooseSalesOrdersDataGridview(ByRef oDataGridView As DataGridView)
        ' The date, delivery date and customer columns are read-only text. The sum column follows
        ' the same read-only pattern.
        Dim oDataColSalesOrderDate, oDataColSalesOrderDeliveryDate, oDataColCustomerName As DataGridViewTextBoxColumn
        Dim oDataColImportRow As DataGridViewCheckBoxColumn
        Dim oDataColSalesOrderSumWithTaxes As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The check box has no ReadOnly setting, so it stays editable. No EditingControlShowing
        ' handler is attached here, because no text column can be edited.
        oDataColImportRow = New DataGridViewCheckBoxColumn
        With oDataColImportRow
            .HeaderText = "Hyväksy"
            .DataPropertyName = "ImportAccepted"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColSalesOrderDate = New DataGridViewTextBoxColumn
        With oDataColSalesOrderDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "SalesOrderDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColSalesOrderDeliveryDate = New DataGridViewTextBoxColumn
        With oDataColSalesOrderDeliveryDate
            .HeaderText = "Toimituspäivä"
            .DataPropertyName = "SalesOrderDeliveryDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        'calculated or refrenced from customer/delivery customer
        oDataColCustomerName = New DataGridViewTextBoxColumn
        With oDataColCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "DeliveryCustomerName1"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        ' The sum is tagged but read-only, and no handler is attached, so the tag has no effect on
        ' input.
        oDataColSalesOrderSumWithTaxes = New DataGridViewTextBoxColumn
        With oDataColSalesOrderSumWithTaxes
            .HeaderText = "Verollinen"
            .DataPropertyName = "SalesOrderSumWithTaxes"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
            .ReadOnly = True
        End With

        ' The check box is passed first, so it is the leftmost column.
        AddColumns(oDataGridView, oDataColImportRow, oDataColSalesOrderDate, oDataColSalesOrderDeliveryDate, oDataColCustomerName,
                                        oDataColSalesOrderSumWithTaxes)

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' The amount columns are tagged numeric but get no SetNumericStyle, so no Format is set on
    ''' them. The net price column starts hidden.
    ''' </summary>
    Public Shared Sub SetProductsDataGridView(ByRef oDataGridView As DataGridView)
        Dim oDataColCode, oDataColName, oDataColPrice, oDataColTax, oDataColNetPrice As DataGridViewTextBoxColumn
        Dim oDataColStock, oDataColIncoming, oDataColOutgoing As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The product code is read-only. The name and the numeric columns stay editable.
        oDataColCode = New DataGridViewTextBoxColumn
        With oDataColCode
            .HeaderText = "Koodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' The name has no tag, so any text can be typed into it.
        oDataColName = New DataGridViewTextBoxColumn
        With oDataColName
            .HeaderText = "Nimike"
            .DataPropertyName = "ProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With


        ' The price, the tax and the three stock amounts are editable and tagged. Each gets the
        ' key filter and NumericValidator, but no display format.
        oDataColPrice = New DataGridViewTextBoxColumn
        With oDataColPrice
            .HeaderText = "Hinta"
            .DataPropertyName = "ProductPrice"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColTax = New DataGridViewTextBoxColumn
        With oDataColTax
            .HeaderText = "Vero"
            .DataPropertyName = "ProductTaxPercentage"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColStock = New DataGridViewTextBoxColumn
        With oDataColStock
            .HeaderText = "Varasto"
            .DataPropertyName = "ProductStockAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColIncoming = New DataGridViewTextBoxColumn
        With oDataColIncoming
            .HeaderText = "Tulossa"
            .DataPropertyName = "ProductIncomingAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColOutgoing = New DataGridViewTextBoxColumn
        With oDataColOutgoing
            .HeaderText = "Menossa"
            .DataPropertyName = "ProductOutgoingAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        ' The net price is tagged and hidden. The grid shows it only if other code sets Visible to
        ' True, and a MinimumWidth of 60 then applies.
        oDataColNetPrice = New DataGridViewTextBoxColumn
        With oDataColNetPrice
            .HeaderText = "Nettohinta"
            .DataPropertyName = "ProductNetPrice"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
            .Visible = False
            .MinimumWidth = 60
            ' This is the only column here with a Name, which is what lets it be found as
            ' Columns("ProductNetPrice"). It starts hidden.
            .Name = "ProductNetPrice"
        End With

        ' The display order puts Menossa before Tulossa, which is the reverse of the order in
        ' which they are built.
        AddColumns(oDataGridView, oDataColCode, oDataColName, oDataColPrice, oDataColTax, oDataColStock, oDataColOutgoing, oDataColIncoming, oDataColNetPrice)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler ' numbers different visually

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Product list with a cost center column in place of price, tax and net price.
    ''' </summary>
    Public Shared Sub SetProductsListDataGridView(ByRef oDataGridView As DataGridView)
        ' This product list has six columns. The cost center takes the place of price, tax and net
        ' price.
        Dim oDataColCode, oDataColName, oDataColCostCenter As DataGridViewTextBoxColumn
        Dim oDataColStock, oDataColIncoming, oDataColOutgoing As DataGridViewTextBoxColumn
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColCode = New DataGridViewTextBoxColumn
        With oDataColCode
            .HeaderText = "Koodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColName = New DataGridViewTextBoxColumn
        With oDataColName
            .HeaderText = "Nimike"
            .DataPropertyName = "ProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The cost center is untagged text, so the editor accepts any characters.
        oDataColCostCenter = New DataGridViewTextBoxColumn
        With oDataColCostCenter
            .HeaderText = "KP"
            .DataPropertyName = "ProductCostCenter"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColStock = New DataGridViewTextBoxColumn
        With oDataColStock
            .HeaderText = "Varasto"
            .DataPropertyName = "ProductStockAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColIncoming = New DataGridViewTextBoxColumn
        With oDataColIncoming
            .HeaderText = "Tulossa"
            .DataPropertyName = "ProductIncomingAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColOutgoing = New DataGridViewTextBoxColumn
        With oDataColOutgoing
            .HeaderText = "Menossa"
            .DataPropertyName = "ProductOutgoingAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        ' As in SetProductsDataGridView, Menossa is displayed before Tulossa.
        AddColumns(oDataGridView, oDataColCode, oDataColName, oDataColCostCenter, oDataColStock, oDataColOutgoing, oDataColIncoming)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler ' numbers different visually

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Only the customer number is read-only. Name columns are displayed before the VAT number.
    ''' </summary>
    Public Shared Sub SetCustomersDataGridView(ByRef oDataGridView As DataGridView)
        Dim oDataColCustomerNumber, oDataColCustomerVatRegistrationNumber, oDataColCustomerName1, oDataColCustomerName2, oDataColCustomerAddress1, oDataColCustomerAddress2,
            oDataColCustomerEmail, oDataColCustomerPhone, oDataColCustomerSince As DataGridViewTextBoxColumn
        Dim oDataColCustomerContact, oDataColPaymentTerm As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The customer number is the only read-only column. All other columns are editable text.
        oDataColCustomerNumber = New DataGridViewTextBoxColumn
        With oDataColCustomerNumber
            .HeaderText = "Numero"
            .DataPropertyName = "CustomerNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColCustomerVatRegistrationNumber = New DataGridViewTextBoxColumn
        With oDataColCustomerVatRegistrationNumber
            .HeaderText = "Y-tunnus"
            .DataPropertyName = "CustomerVatRegistrationNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerName1 = New DataGridViewTextBoxColumn
        With oDataColCustomerName1
            .HeaderText = "Nimi1"
            .DataPropertyName = "CustomerName1"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerName2 = New DataGridViewTextBoxColumn
        With oDataColCustomerName2
            .HeaderText = "Nimi2"
            .DataPropertyName = "CustomerName2"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerAddress1 = New DataGridViewTextBoxColumn
        With oDataColCustomerAddress1
            .HeaderText = "Lähiosoite"
            .DataPropertyName = "CustomerAddress1"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerAddress2 = New DataGridViewTextBoxColumn
        With oDataColCustomerAddress2
            .HeaderText = "Osoite"
            .DataPropertyName = "CustomerAddress2"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerContact = New DataGridViewTextBoxColumn
        With oDataColCustomerContact
            .HeaderText = "Yhteyshenkilö"
            .DataPropertyName = "CustomerContact"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerEmail = New DataGridViewTextBoxColumn
        With oDataColCustomerEmail
            .HeaderText = "Sähköposti"
            .DataPropertyName = "CustomerEmail"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerPhone = New DataGridViewTextBoxColumn
        With oDataColCustomerPhone
            .HeaderText = "Puhelin"
            .DataPropertyName = "CustomerPhone"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerSince = New DataGridViewTextBoxColumn
        With oDataColCustomerSince
            .HeaderText = "Asiakkuus alkoi"
            .DataPropertyName = "CustomerSince"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' This is a plain text column bound to PaymentTermDescription. It is not the combo column
        ' that SetPaymentTermComboBoxColumn sets up.
        oDataColPaymentTerm = New DataGridViewTextBoxColumn
        With oDataColPaymentTerm
            .HeaderText = "Maksuehto"
            .DataPropertyName = "PaymentTermDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The display order puts the two name columns before the VAT number, even though the VAT
        ' number column is built earlier.
        AddColumns(oDataGridView, oDataColCustomerNumber, oDataColCustomerName1, oDataColCustomerName2, oDataColCustomerVatRegistrationNumber,
                                       oDataColCustomerAddress1, oDataColCustomerAddress2,
                                       oDataColPaymentTerm, oDataColCustomerContact, oDataColCustomerEmail, oDataColCustomerPhone, oDataColCustomerSince)
        ' No column here carries the numeric tag. The handler therefore only takes the key filter
        ' off the shared editor and never adds NumericValidator.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Binds a combo column to the payment terms, showing translated descriptions. The bound row
    ''' value must equal the PaymentTermNumber of some item in the list, otherwise the grid raises
    ''' DataError.
    ''' </summary>
    Public Shared Sub SetPaymentTermComboBoxColumn(ByRef oDataGridViewComboBoxColumn As DataGridViewComboBoxColumn,
                                                   ByRef oDataContext As DataContext,
                                                   Optional bAddEmpty As Boolean = False)
        ' The list holds the loaded terms, which are both translated and bound.
        Dim lstPaymentTerms As List(Of PaymentTerm)
        Dim strTranslatedText As String

        ' Display and value members are set before DataSource, so the list binds with the right
        ' properties from the start.
        oDataGridViewComboBoxColumn.DisplayMember = "PaymentTermDescription"
        oDataGridViewComboBoxColumn.ValueMember = "PaymentTermNumber"
        ' ValueMember and DataPropertyName have the same name. Choosing a term in the combo stores
        ' that term's PaymentTermNumber in the row's PaymentTermNumber.
        oDataGridViewComboBoxColumn.DataPropertyName = "PaymentTermNumber"

        ' ToList loads the terms once, so the translation loop and the combo share the same
        ' objects.
        lstPaymentTerms = PaymentTerm.GetAllRecords(DatabaseController.RecreateNormalDatacontext(CType(oDataContext, DatabaseDataContext))).ToList

        ' The translations are applied before DataSource is set, so the combo shows the translated
        ' texts from its first display.
        For Each oPaymentTerm In lstPaymentTerms
            strTranslatedText = cLanguage.GetTranslation(oPaymentTerm.PaymentTermDescription)
            ' An empty translation keeps the stored description.
            If (strTranslatedText <> "") Then
                ' This changes the description only on the loaded objects.
                oPaymentTerm.PaymentTermDescription = strTranslatedText
            End If
        Next

        ' The column keeps this list as its item source. A List(Of T) does not report its changes,
        ' so later changes to the list show only after DataSource is assigned again.
        oDataGridViewComboBoxColumn.DataSource = lstPaymentTerms
    End Sub

    ''' <summary>
    ''' Same 16 columns as SetCommonInvoiceRowColumns, bound to SalesOrderRow properties. The same
    ''' handler stacking applies when this is called twice on one grid.
    ''' </summary>
    Public Shared Sub SetSalesOrderRowsDatagridView(ByRef oDataGridView As DataGridViewKP,
                                               Optional ByVal oDataContext As DataContext = Nothing,
                                               Optional ByRef oChooseProductForm As iSelectionForm = Nothing)
        ' The only difference from SetCommonInvoiceRowColumns is the binding. Each InvoiceRow
        ' property becomes a SalesOrderRow property, while ProductCode and ProductName keep their
        ' names. A change to one of the two methods is not picked up by the other.
        Dim oDataColSalesOrderRowNumber, oDataColSalesOrderNumber, oDataColProductCode, oDataColProductName As DataGridViewTextBoxColumn
        Dim oDataColAmount, oDataColSalesOrderRowPriceUnit, oDataColPrice, oDataColDiscountPercentage, oDataColDiscountAmount As DataGridViewTextBoxColumn
        Dim oDataColRowTotalWithTax, oDataColTaxPercentage, oDataColTaxSum As DataGridViewTextBoxColumn
        Dim oDataColRowTotalWithoutTax, oDataColInfo, oDataColCostCenter As DataGridViewTextBoxColumn
        Dim oDataColAccount As DataGridViewAutoCompleteColumn
        Dim lstAccountsForInvoiceRowPurchase As List(Of String)

        oDataGridView.AutoGenerateColumns = False
        oDataGridView.Columns.Clear()

        oDataColSalesOrderRowNumber = New DataGridViewTextBoxColumn
        With oDataColSalesOrderRowNumber
            .HeaderText = "Rivinumero"
            .DataPropertyName = "SalesOrderRowNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Visible = False
        End With

        oDataColSalesOrderNumber = New DataGridViewTextBoxColumn
        With oDataColSalesOrderNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "SalesOrderNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Visible = False
        End With

        ' This plain product code column is the fallback. It is replaced below when both the
        ' context and the selection form are given.
        oDataColProductCode = New DataGridViewTextBoxColumn
        With oDataColProductCode
            .HeaderText = "Tuotekoodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 75
        End With

        ' If datacontext is given then use the cell with typing code suggestions
        If oDataContext IsNot Nothing AndAlso oChooseProductForm IsNot Nothing Then
            ' The product code column gets the same constructor arguments and copied settings as
            ' in SetCommonInvoiceRowColumns.
            Dim oProductCodeCol = New DataGridViewProductCodeColumn(oDataContext, oChooseProductForm)
            With oProductCodeCol
                .HeaderText = "Tuotekoodi"
                .DataPropertyName = "ProductCode"
                .SortMode = DataGridViewColumnSortMode.Automatic
                .Width = 75
            End With

            oDataColProductCode = oProductCodeCol
        End If

        oDataColProductName = New DataGridViewTextBoxColumn
        With oDataColProductName
            .HeaderText = "Nimike"
            .DataPropertyName = "ProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 150
        End With

        ' The fixed widths here are the same as in the invoice row grid. With 905 px of fixed
        ' visible columns, a 1205 px area again leaves 300 px for this Fill column.
        oDataColInfo = New DataGridViewTextBoxColumn
        With oDataColInfo
            .HeaderText = "Lisätietoja"
            .DataPropertyName = "SalesOrderRowInfo"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 232
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        ' The amount is editable, tagged and shown with the DecimalAmount format.
        oDataColAmount = New DataGridViewTextBoxColumn
        With oDataColAmount
            .HeaderText = "Kpl"
            .DataPropertyName = "SalesOrderRowAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColAmount)

        oDataColSalesOrderRowPriceUnit = New DataGridViewTextBoxColumn
        With oDataColSalesOrderRowPriceUnit
            .HeaderText = "Yks"
            .DataPropertyName = "SalesOrderRowUnit"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 40
        End With
        SetNumericStyle(oDataColSalesOrderRowPriceUnit)

        oDataColPrice = New DataGridViewTextBoxColumn
        With oDataColPrice
            .HeaderText = "à-hinta"
            .DataPropertyName = "SalesOrderRowPrice"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColPrice)

        oDataColDiscountPercentage = New DataGridViewTextBoxColumn
        With oDataColDiscountPercentage
            .HeaderText = "Ale%"
            .DataPropertyName = "SalesOrderRowDiscountPercentage"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColDiscountPercentage)

        ' The discount amount is read-only, so its tag has no effect while ReadOnly stays True.
        oDataColDiscountAmount = New DataGridViewTextBoxColumn
        With oDataColDiscountAmount
            .HeaderText = "Ale"
            .DataPropertyName = "SalesOrderRowDiscountAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
            .ReadOnly = True            'calculated
        End With
        SetNumericStyle(oDataColDiscountAmount)

        oDataColTaxPercentage = New DataGridViewTextBoxColumn
        With oDataColTaxPercentage
            .HeaderText = "Vero%"
            .DataPropertyName = "SalesOrderRowTaxPercentage"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 40
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColTaxPercentage)

        ' The tax sum and the two row totals below are read-only, tagged, 100 px wide and styled
        ' as numbers.
        oDataColTaxSum = New DataGridViewTextBoxColumn
        With oDataColTaxSum
            .HeaderText = "Vero"
            .DataPropertyName = "SalesOrderRowTaxSum"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True            'calculated
            .Width = 100
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColTaxSum)

        oDataColRowTotalWithoutTax = New DataGridViewTextBoxColumn
        With oDataColRowTotalWithoutTax
            .HeaderText = "Veroton"
            .DataPropertyName = "SalesOrderRowSumWithoutTax"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True            'calculated
            .Width = 100
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColRowTotalWithoutTax)

        oDataColRowTotalWithTax = New DataGridViewTextBoxColumn
        With oDataColRowTotalWithTax
            .HeaderText = "Verollinen"
            .DataPropertyName = "SalesOrderRowSumWithTax"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True            'calculated
            .Width = 100
            .Tag = _strNumericColumnTag
        End With
        SetNumericStyle(oDataColRowTotalWithTax)

        ' The account column draws on the same sales account cache, copied at the moment this
        ' method is called.
        lstAccountsForInvoiceRowPurchase = ACCOUNT._AccountsForSalesCache.Select(Function(a) a.AccountNumber).ToList
        oDataColAccount = New DataGridViewAutoCompleteColumn(lstAccountsForInvoiceRowPurchase)
        With oDataColAccount
            .HeaderText = "Tili"
            .DataPropertyName = "SalesOrderRowAccount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
        End With
        ' As in the invoice row grid, AutoCompleteHandler acts only in the account column.
        AddHandler oDataGridView.EditingControlShowing, AddressOf AutoCompleteHandler

        oDataColCostCenter = New DataGridViewTextBoxColumn
        With oDataColCostCenter
            .HeaderText = "KP"
            .DataPropertyName = "SalesOrderRowCostCenter"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
        End With

        ' Column generation is set off again just before AddColumns, as in the invoice row grid.
        oDataGridView.AutoGenerateColumns = False
        AddColumns(oDataGridView, oDataColSalesOrderRowNumber, oDataColSalesOrderNumber, oDataColProductCode,
                                        oDataColProductName, oDataColInfo, oDataColAmount, oDataColSalesOrderRowPriceUnit,
                                        oDataColPrice, oDataColDiscountPercentage, oDataColDiscountAmount,
                                        oDataColTaxPercentage, oDataColTaxSum,
                                        oDataColRowTotalWithoutTax, oDataColRowTotalWithTax, oDataColAccount,
                                        oDataColCostCenter)

        ' The product key handler and then the numeric handler are attached, in the same order as
        ' in SetCommonInvoiceRowColumns.
        AddHandler oDataGridView.EditingControlShowing, AddressOf ProductCodeSelectionHandler
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' Delivery view. Only AmountToBeDelivered is editable, bold and tagged numeric; the rest are
    ''' gray read-only.
    ''' </summary>
    Public Shared Sub SetSalesOrderRowColumnsForSalesOrderDeliveries(ByRef oDataGridView As DataGridView)
        Dim oDataColSalesOrderRowNumber, oDataColSalesOrderNumber, oDataColProductCode, oDataColProductName As DataGridViewTextBoxColumn
        Dim oDataColAmount, oDataColToBeDelivered, oDataColDeliveryAmount, oDataColProductUnit As DataGridViewTextBoxColumn
        Dim oDataColStockAmount, oDataColProductIncomingAmount, oDataColProductOutgoingAmount As DataGridViewTextBoxColumn

        ' Column generation is turned off before Clear, and the grid's autosize mode is left as it
        ' is.
        oDataGridView.AutoGenerateColumns = False
        oDataGridView.Columns.Clear()

        ' Unlike in the other row grids, the row number is visible here. It is also gray and
        ' read-only.
        oDataColSalesOrderRowNumber = New DataGridViewTextBoxColumn
        With oDataColSalesOrderRowNumber
            .HeaderText = "Rivinumero"
            .DataPropertyName = "SalesOrderRowNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Visible = True
        End With
        SetReadOnlyStyle(oDataColSalesOrderRowNumber)

        oDataColProductCode = New DataGridViewTextBoxColumn
        With oDataColProductCode
            .HeaderText = "Tuotekoodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With
        SetReadOnlyStyle(oDataColProductCode)

        ' The product name is the only Fill column.
        oDataColProductName = New DataGridViewTextBoxColumn
        With oDataColProductName
            .HeaderText = "Nimike"
            .DataPropertyName = "ProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        SetReadOnlyStyle(oDataColProductName)

        ' The ordered amount has no numeric style in this view, so it is displayed unformatted on
        ' the gray background.
        oDataColAmount = New DataGridViewTextBoxColumn
        With oDataColAmount
            .HeaderText = "Kpl"
            .DataPropertyName = "SalesOrderRowAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Width = 50
        End With
        SetReadOnlyStyle(oDataColAmount)

        oDataColProductUnit = New DataGridViewTextBoxColumn
        With oDataColProductUnit
            .HeaderText = "Yksikkö"
            .DataPropertyName = "SalesOrderRowUnit"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Width = 50
        End With
        SetReadOnlyStyle(oDataColProductUnit)

        ' DeliveredAmount is read-only and gray.
        oDataColToBeDelivered = New DataGridViewTextBoxColumn
        With oDataColToBeDelivered
            .HeaderText = "Toimitettu"
            .DataPropertyName = "DeliveredAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Width = 50
        End With
        SetReadOnlyStyle(oDataColToBeDelivered)

        ' AmountToBeDelivered is the only column here that can be typed into. Its tag brings the
        ' key filter and NumericValidator.
        oDataColDeliveryAmount = New DataGridViewTextBoxColumn
        With oDataColDeliveryAmount
            .HeaderText = "Toimitetaan"
            .DataPropertyName = "AmountToBeDelivered"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 50
            .Tag = _strNumericColumnTag
        End With
        ' Uses the same bold font as SetHighlightedStyle. It replaces the default style, so no
        ' numeric format or alignment applies to this column.
        SetColumnStyle(oDataColDeliveryAmount, New DataGridViewCellStyle With {.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)})

        ' The stock, incoming and outgoing amounts below are read-only and gray.
        oDataColStockAmount = New DataGridViewTextBoxColumn
        With oDataColStockAmount
            .HeaderText = "Varasto"
            .DataPropertyName = "ProductStockAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With
        SetReadOnlyStyle(oDataColStockAmount)

        oDataColProductIncomingAmount = New DataGridViewTextBoxColumn
        With oDataColProductIncomingAmount
            .HeaderText = "Tulossa"
            .DataPropertyName = "ProductIncomingAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With
        SetReadOnlyStyle(oDataColProductIncomingAmount)

        oDataColProductOutgoingAmount = New DataGridViewTextBoxColumn
        With oDataColProductOutgoingAmount
            .HeaderText = "Menossa"
            .DataPropertyName = "ProductOutgoingAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With
        SetReadOnlyStyle(oDataColProductOutgoingAmount)

        oDataGridView.AutoGenerateColumns = False
        ' Ten columns are added. The amount to be delivered comes right after the delivered
        ' amount.
        AddColumns(oDataGridView, oDataColSalesOrderRowNumber, oDataColProductCode,
                                        oDataColProductName, oDataColAmount, oDataColProductUnit,
                                        oDataColToBeDelivered, oDataColDeliveryAmount,
                                        oDataColStockAmount, oDataColProductIncomingAmount, oDataColProductOutgoingAmount)
        ' In this grid the handler acts only on AmountToBeDelivered, because every other column is
        ' read-only.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' A read-only four-column view of sales order rows.
    ''' </summary>
    Public Shared Sub SetSalesOrderRowColumnsSimple(ByRef oDataGridView As DataGridView)
        ' Unlike the other sales order row grids, this one never calls cLanguage.TranslateControl.
        Dim oDataColProductCode, oDataColProductName, oDataColAmount, oDataColUnit As DataGridViewTextBoxColumn

        oDataGridView.AutoGenerateColumns = False
        oDataGridView.Columns.Clear()

        ' The product code is read-only, as are the three columns after it.
        oDataColProductCode = New DataGridViewTextBoxColumn
        With oDataColProductCode
            .HeaderText = "Tuotekoodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColProductName = New DataGridViewTextBoxColumn
        With oDataColProductName
            .HeaderText = "Nimike"
            .DataPropertyName = "ProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        oDataColAmount = New DataGridViewTextBoxColumn
        With oDataColAmount
            .HeaderText = "Kpl"
            .DataPropertyName = "SalesOrderRowAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Width = 50
        End With

        oDataColUnit = New DataGridViewTextBoxColumn
        With oDataColUnit
            .HeaderText = "Yksikkö"
            .DataPropertyName = "SalesOrderRowUnit"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .Width = 50
        End With

        AddColumns(oDataGridView, oDataColProductCode, oDataColProductName, oDataColAmount, oDataColUnit)
        ' Every column is read-only, so no editor opens and the handler has nothing to act on
        ' unless ReadOnly is changed.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Deliveries of a sales order. Every column is read-only and gray.
    ''' </summary>
    Public Shared Sub SetSalesOrderDeliveriesColumns(ByRef oDataGridView As DataGridView)
        ' There are four read-only columns: delivered amount, date, invoice number and invoice
        ' date.
        Dim oDataColSalesDeliveryDate, oDataColSalesDeliveryAmount, oDataColInvoiceDate, oDataColInvoiceNumber As DataGridViewTextBoxColumn

        oDataGridView.AutoGenerateColumns = False
        oDataGridView.Columns.Clear()

        ' The delivered amount is the first column on screen.
        oDataColSalesDeliveryAmount = New DataGridViewTextBoxColumn
        With oDataColSalesDeliveryAmount
            .HeaderText = "Toimitettu"
            .DataPropertyName = "SalesOrderDeliveryAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' The cast calls the DataGridViewColumn overload directly.
        SetReadOnlyStyle(CType(oDataColSalesDeliveryAmount, DataGridViewColumn))

        ' The date column shows CreatedDateTime with the default DateTime formatting.
        oDataColSalesDeliveryDate = New DataGridViewTextBoxColumn
        With oDataColSalesDeliveryDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "CreatedDateTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 100
            .ReadOnly = True
        End With
        SetReadOnlyStyle(CType(oDataColSalesDeliveryDate, DataGridViewColumn))

        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 100
            .ReadOnly = True
        End With
        SetReadOnlyStyle(CType(oDataColInvoiceNumber, DataGridViewColumn))

        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Laskutettu"
            .DataPropertyName = "InvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With
        SetReadOnlyStyle(CType(oDataColInvoiceDate, DataGridViewColumn))

        oDataGridView.AutoGenerateColumns = False
        ' Column generation is set off again just before AddColumns. The delivered amount stays
        ' first in the display.
        AddColumns(oDataGridView, oDataColSalesDeliveryAmount, oDataColSalesDeliveryDate, oDataColInvoiceNumber, oDataColInvoiceDate)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' A single fill column of age group descriptions.
    ''' </summary>
    Public Shared Sub SetMemberAgeGroupsDatagridView(ByRef oDataGridView As DataGridView)
        ' A single editable Fill column takes the whole width. No EditingControlShowing handler is
        ' attached.
        Dim oDataColAgeGroupName As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColAgeGroupName = New DataGridViewTextBoxColumn
        With oDataColAgeGroupName
            .HeaderText = "Ikäluokka"
            .DataPropertyName = "MemberAgeGroupDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        AddColumns(oDataGridView, oDataColAgeGroupName)

        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

    ''' <summary>
    ''' This has the same one-column layout as SetMemberAgeGroupsDatagridView, bound to
    ''' MemberTypeDescription.
    ''' </summary>
    Public Shared Sub SetMemberTypesDatagridView(ByRef oDataGridView As DataGridView)
        Dim oDataColName As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColName = New DataGridViewTextBoxColumn
        With oDataColName
            .HeaderText = "Jäsentyyppi"
            .DataPropertyName = "MemberTypeDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        AddColumns(oDataGridView, oDataColName)

        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

#Region "Time Entries"

    ''' <summary>
    ''' Time entries. Type, status, person name, reason and IP address are read-only; time and
    ''' person number can be edited.
    ''' </summary>
    Public Shared Sub SetTimeEntriesDatagridView(ByRef oDataGridView As DataGridView)
        ' No EditingControlShowing handler is attached here, and no translation call is made.
        Dim oDataColTime, oDataColType, oDataColStatus, oDataColPersonNumber, oDataColPerson, oDataColIpAddress, oDataColReason As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The time column is editable and untagged. A typed value that cannot be converted to the
        ' bound property's type raises the grid's DataError event.
        oDataColTime = New DataGridViewTextBoxColumn
        With oDataColTime
            .HeaderText = "Aikaleima"
            .DataPropertyName = "TimeEntryDateTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        oDataColType = New DataGridViewTextBoxColumn
        With oDataColType
            .HeaderText = "Tapahtuma"
            .DataPropertyName = "TimeEntryType_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' This is the only Fill column, so it takes all spare width. FillWeight on the other
            ' columns has no effect while they size by AllCells.
            .FillWeight = 200
            .ReadOnly = True
            .MinimumWidth = 70
        End With

        oDataColStatus = New DataGridViewTextBoxColumn
        With oDataColStatus
            .HeaderText = "Tila"
            .DataPropertyName = "TimeEntryStarted_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .MinimumWidth = 70
        End With

        ' The person number is editable. With no handler attached, the key filter does not apply
        ' to it.
        oDataColPersonNumber = New DataGridViewTextBoxColumn
        With oDataColPersonNumber
            .HeaderText = "Henkilö nro."
            .DataPropertyName = "PersonNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .FillWeight = 150
            .MinimumWidth = 70
        End With

        oDataColPerson = New DataGridViewTextBoxColumn
        With oDataColPerson
            .HeaderText = "Henkilö"
            .DataPropertyName = "PersonNameValue"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .FillWeight = 200
            .ReadOnly = True
            .MinimumWidth = 70
        End With

        oDataColReason = New DataGridViewTextBoxColumn
        With oDataColReason
            .HeaderText = "Syykoodi"
            .DataPropertyName = "TimeEntryTypeReason_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .FillWeight = 200
            .ReadOnly = True
            .MinimumWidth = 70
        End With
        oDataColIpAddress = New DataGridViewTextBoxColumn
        With oDataColIpAddress
            .HeaderText = "IP-osoite"
            .DataPropertyName = "TimeEntryIPAddress"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .MinimumWidth = 70
        End With

        ' Seven columns are added, in the order they are built.
        AddColumns(oDataGridView, oDataColTime, oDataColType, oDataColStatus, oDataColPersonNumber, oDataColPerson,
                                       oDataColReason, oDataColIpAddress)
    End Sub

    ''' <summary>
    ''' bReadOnly applies to both columns at once.
    ''' </summary>
    Public Shared Sub SetTimeEntryTypeReasonsDatagridView(ByRef oDataGridView As DataGridView, bReadOnly As Boolean)
        ' There are two columns, a Fill reason name and the main code.
        Dim oDataColTimeReason, oDataColTimeEntryTypeID As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' This is the only Fill column, so it takes all spare width. Its weight of 200 would
        ' matter only relative to other Fill columns, and there are none.
        oDataColTimeReason = New DataGridViewTextBoxColumn
        With oDataColTimeReason
            .HeaderText = "Syykoodin selite"
            .DataPropertyName = "TimeEntryTypeReasonName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 200
            .MinimumWidth = 70
            .ReadOnly = bReadOnly
        End With

        oDataColTimeEntryTypeID = New DataGridViewTextBoxColumn
        With oDataColTimeEntryTypeID
            .HeaderText = "Pääkoodi"
            .DataPropertyName = "TimeEntryTypeID"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .ReadOnly = bReadOnly
        End With

        AddColumns(oDataGridView, oDataColTimeReason, oDataColTimeEntryTypeID)
    End Sub

    ''' <summary>
    ''' Project time entries, one row per entry.
    ''' </summary>
    Public Shared Sub SetTimeEntriesProjectsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are six columns, with no editing handler attached.
        Dim oDataColName, oDataColTime_Start, oDataColTime_End, oDataColDurationHours, oDataColProjJob, oDataColJobDescription As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColName = New DataGridViewTextBoxColumn
        With oDataColName
            .HeaderText = "Viikonpäivä"
            .DataPropertyName = "DateName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        ' The start and end columns have no Format, so DateTime values show in the current
        ' culture's default form.
        oDataColTime_Start = New DataGridViewTextBoxColumn
        With oDataColTime_Start
            .HeaderText = "Alkoi"
            .DataPropertyName = "TimeEntryDateTime_Start"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        oDataColTime_End = New DataGridViewTextBoxColumn
        With oDataColTime_End
            .HeaderText = "Päättyi"
            .DataPropertyName = "TimeEntryDateTime_End"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        oDataColDurationHours = New DataGridViewTextBoxColumn
        With oDataColDurationHours
            .HeaderText = "Kesto (h)"
            .DataPropertyName = "DurationHours"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            ' Duration shows two decimals; 7.5 hours is shown as 7.50.
            .DefaultCellStyle.Format = "N2"
        End With

        ' A weight of 1 against 2 on the description gives the project a third of the spare width.
        oDataColProjJob = New DataGridViewTextBoxColumn
        With oDataColProjJob
            .HeaderText = "Projekti"
            .DataPropertyName = "ProjectName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Project and description both fill, with weights 1 and 2. From 300 px of spare width,
            ' project gets 100 and description 200, each at least 70 px.
            .FillWeight = 1
        End With

        oDataColJobDescription = New DataGridViewTextBoxColumn
        With oDataColJobDescription
            .HeaderText = "Selite"
            .DataPropertyName = "TimeEntryDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 2
        End With

        AddColumns(oDataGridView, oDataColName, oDataColTime_Start, oDataColTime_End, oDataColDurationHours,
                                       oDataColProjJob, oDataColJobDescription)
    End Sub

    ''' <summary>
    ''' Hours and percentage show two decimals, and the project name fills the spare width.
    ''' </summary>
    Public Shared Sub SetWorkSumProjectInformationsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are three columns, with the project name filling the spare width.
        Dim oColProjectName, oColHours, oColPercentage As DataGridViewTextBoxColumn
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oColProjectName = New DataGridViewTextBoxColumn
        With oColProjectName
            .HeaderText = "Projekti"
            .DataPropertyName = "ProjectName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
        oColHours = New DataGridViewTextBoxColumn
        With oColHours
            .HeaderText = "Työaika (h)"
            .DataPropertyName = "WorkSumAmountHours"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .DefaultCellStyle.Format = "N2"
        End With
        ' N2 only rounds and groups the value: 33.333 shows as 33.33. The value is not multiplied
        ' by 100, unlike the P format.
        oColPercentage = New DataGridViewTextBoxColumn
        With oColPercentage
            .HeaderText = "Osuus (%)"
            .DataPropertyName = "ProjectPercentageOfTotal"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .DefaultCellStyle.Format = "N2"
        End With

        AddColumns(oDataGridView, oColProjectName, oColHours, oColPercentage)
    End Sub

    ''' <summary>
    ''' Editable time entries. The person is picked from lstPersons through the combo column; the
    ''' other informational columns are read-only.
    ''' </summary>
    Public Shared Sub SetTimeEntriesEditingDatagridView(ByRef oDataGridView As DataGridView, lstPersons As List(Of Person))
        ' The person column is a combo column. All other columns are text columns.
        Dim oDataColTime, oDataColType, oDataColStatus As DataGridViewTextBoxColumn
        Dim oDataColPersonNumber As DataGridViewComboBoxColumn
        Dim oDataColPersonGuid, oDataColCreatedUserID, oDataColCreatedDateTime As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The width of 70 is overridden. The column inherits the grid's AllCells mode set above
        ' and sizes to its content.
        oDataColTime = New DataGridViewTextBoxColumn
        With oDataColTime
            .HeaderText = "Aikaleima"
            .DataPropertyName = "TimeEntryDateTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 70
        End With

        ' The type column is a Fill column with weight 100 and is read-only.
        oDataColType = New DataGridViewTextBoxColumn
        With oDataColType
            .HeaderText = "Tapahtuma"
            .DataPropertyName = "TimeEntryType_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .ReadOnly = True
        End With

        oDataColStatus = New DataGridViewTextBoxColumn
        With oDataColStatus
            .HeaderText = "Tila"
            .DataPropertyName = "TimeEntryStarted_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 70
            .ReadOnly = True
        End With

        ' A row's Person must match one of the GetPerson values from lstPersons, otherwise the
        ' grid raises DataError.
        oDataColPersonNumber = New DataGridViewComboBoxColumn
        ' There are five Fill columns here, with weights 100, 200, 100, 100 and 100. Out of 600 px
        ' of spare width, this combo column gets 200 px and each of the others 100 px.
        With oDataColPersonNumber
            .HeaderText = "Henkilö"
            .ValueMember = "GetPerson"
            .DisplayMember = "PersonNameAndNumber"
            .DataPropertyName = "Person"

            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 200
            ' DataSource is assigned last, after ValueMember and DisplayMember, so the items bind
            ' with both members already set.
            .DataSource = lstPersons
        End With

        ' The pair GUID, the created user and the created time are read-only Fill columns with
        ' weight 100.
        oDataColPersonGuid = New DataGridViewTextBoxColumn
        With oDataColPersonGuid
            .HeaderText = "Leimauspari"
            .DataPropertyName = "TimeEntryPairGuid"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .ReadOnly = True
        End With

        oDataColCreatedUserID = New DataGridViewTextBoxColumn
        With oDataColCreatedUserID
            .HeaderText = "Luonut"
            .DataPropertyName = "CreatedUser"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .ReadOnly = True
        End With

        oDataColCreatedDateTime = New DataGridViewTextBoxColumn
        With oDataColCreatedDateTime
            .HeaderText = "Luontihetki"
            .DataPropertyName = "CreatedDateTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .ReadOnly = True
        End With

        ' Seven columns are added. No editing handler is attached and no translation call is made.
        AddColumns(oDataGridView, oDataColTime, oDataColType, oDataColStatus, oDataColPersonNumber, oDataColPersonGuid, oDataColCreatedUserID, oDataColCreatedDateTime)
    End Sub
#End Region

    ''' <summary>
    ''' Salary type rules of a payroll group. There are seven weekday check boxes, and the replacing
    ''' type is picked from lstReplacingSalaryTypes.
    ''' </summary>
    Public Shared Sub SetPayrollGroupSalaryTypesDatagridView(ByRef oDataGridView As DataGridView, lstReplacingSalaryTypes As List(Of DatabaseLib.SalaryType))
        ' The grid has four text columns, seven check box columns and one combo column.
        Dim oDataColSalaryTypeDescAndNo,
            oDataColTimeRangeStart,
            oDataColTimeRangeEnd,
            oDataColFlexTimeBonusFactor As DataGridViewTextBoxColumn
        Dim oDataColUseOnMonday,
            oDataColUseOnTuesday,
            oDataColUseOnWednesday,
            oDataColUseOnThursday,
            oDataColUseOnFriday,
            oDataColUseOnSaturday,
            oDataColUseOnSunday As DataGridViewCheckBoxColumn
        Dim oDataColSalaryTypeReplace As DataGridViewComboBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The width of 70 is overridden because the column inherits the grid's AllCells mode.
        oDataColSalaryTypeDescAndNo = New DataGridViewTextBoxColumn
        With oDataColSalaryTypeDescAndNo
            .HeaderText = "Palkkalaji"
            .DataPropertyName = "GetSalaryTypeDescriptionAndNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Width = 70
            .ReadOnly = True
        End With

        ' The start and end ranges fill with the default weight, so they split the spare width
        ' equally. They stop shrinking at 90 px and 95 px respectively.
        oDataColTimeRangeStart = New DataGridViewTextBoxColumn
        With oDataColTimeRangeStart
            .HeaderText = "Aloitusaikarajaus"
            .DataPropertyName = "PayrollGroupSalaryTypeTimerangeStart_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 90
        End With

        oDataColTimeRangeEnd = New DataGridViewTextBoxColumn
        With oDataColTimeRangeEnd
            .HeaderText = "Lopetusaikarajaus"
            .DataPropertyName = "PayrollGroupSalaryTypeTimerangeEnd_text"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 95
        End With

        ' Each weekday check box is bound to its own UseOn property and stays editable.
        oDataColUseOnMonday = New DataGridViewCheckBoxColumn
        With oDataColUseOnMonday
            .HeaderText = "Maanantaina"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnMonday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColUseOnTuesday = New DataGridViewCheckBoxColumn
        With oDataColUseOnTuesday
            .HeaderText = "Tiistaina"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnTuesday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColUseOnWednesday = New DataGridViewCheckBoxColumn
        With oDataColUseOnWednesday
            .HeaderText = "Keskiviikkona"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnWednesday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColUseOnThursday = New DataGridViewCheckBoxColumn
        With oDataColUseOnThursday
            .HeaderText = "Torstaina"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnThursday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColUseOnFriday = New DataGridViewCheckBoxColumn
        With oDataColUseOnFriday
            .HeaderText = "Perjantaina"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnFriday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColUseOnSaturday = New DataGridViewCheckBoxColumn
        With oDataColUseOnSaturday
            .HeaderText = "Lauantaina"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnSaturday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColUseOnSunday = New DataGridViewCheckBoxColumn
        With oDataColUseOnSunday
            .HeaderText = "Sunnuntaina"
            .DataPropertyName = "PayrollGroupSalaryTypeUseOnSunday"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The bonus factor is untagged, and no handler is attached. Any text can be typed, and a
        ' value that cannot be converted to the property's type raises DataError.
        oDataColFlexTimeBonusFactor = New DataGridViewTextBoxColumn
        With oDataColFlexTimeBonusFactor
            .HeaderText = "Työaikaliukuman lisäkerroin"
            .DataPropertyName = "PayrollGroupSalaryTypeFlexTimeBonusFactor"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' PayrollGroupSalaryTypeReplacingSalaryTypeNumber must match a SalaryTypeNumber in
        ' lstReplacingSalaryTypes, or the grid raises DataError.
        oDataColSalaryTypeReplace = New DataGridViewComboBoxColumn
        ' The combo's MinimumWidth of 75 holds even when AllCells would size the column smaller.
        With oDataColSalaryTypeReplace
            .HeaderText = "Korvaava palkkalaji"
            .ValueMember = "SalaryTypeNumber"
            .DisplayMember = "SalaryTypeDescriptionAndNumber"
            .DataPropertyName = "PayrollGroupSalaryTypeReplacingSalaryTypeNumber"

            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 75
            ' DataSource is set last, after the value and display members.
            .DataSource = lstReplacingSalaryTypes
        End With

        ' Twelve columns are added, in the order they are built. The seven weekday columns run
        ' from Monday to Sunday.
        AddColumns(oDataGridView, oDataColSalaryTypeDescAndNo, oDataColTimeRangeStart, oDataColTimeRangeEnd, oDataColUseOnMonday,
                                       oDataColUseOnTuesday, oDataColUseOnWednesday, oDataColUseOnThursday, oDataColUseOnFriday,
                                       oDataColUseOnSaturday, oDataColUseOnSunday, oDataColFlexTimeBonusFactor, oDataColSalaryTypeReplace)
    End Sub

    ''' <summary>
    ''' Persons list with two fill columns.
    ''' </summary>
    Public Shared Sub SetPersonsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are two editable Fill columns.
        Dim oDataColPersonNumber, oDataColPersonName As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColPersonNumber = New DataGridViewTextBoxColumn
        With oDataColPersonNumber
            .HeaderText = "Henkilö nro."
            .DataPropertyName = "PersonNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Number and name fill with weights 150 and 200. From 700 px spare, that gives 300 and
            ' 400.
            .FillWeight = 150
        End With

        oDataColPersonName = New DataGridViewTextBoxColumn
        With oDataColPersonName
            .HeaderText = "Henkilö"
            .DataPropertyName = "PersonName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 200
        End With

        AddColumns(oDataGridView, oDataColPersonNumber, oDataColPersonName)
    End Sub

    ''' <summary>
    ''' Search form conditions. Only IsVisible is a check box; the rest are text columns.
    ''' </summary>
    Public Shared Sub SetSearchFormConditionsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are four Fill text columns and one check box.
        Dim oDataColLabelText, oDataColFieldType As DataGridViewTextBoxColumn
        Dim oDataColControlType, oDataColOrderNumber As DataGridViewTextBoxColumn
        Dim oDataColIsVisible As DataGridViewCheckBoxColumn
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The label text fills with the default weight of 100, the same as the other three text
        ' columns.
        oDataColLabelText = New DataGridViewTextBoxColumn
        With oDataColLabelText
            .HeaderText = "Otsikko"
            .DataPropertyName = "SearchFormConditionLabelText"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        oDataColFieldType = New DataGridViewTextBoxColumn
        With oDataColFieldType
            .HeaderText = "Tietotyyppi"
            .DataPropertyName = "SearchFormConditionFieldType"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Width is overridden on Fill columns. All four text columns have the default weight
            ' of 100, so 400 px of spare width gives 100 each.
            .Width = 50
        End With

        oDataColOrderNumber = New DataGridViewTextBoxColumn
        With oDataColOrderNumber
            .HeaderText = "Järjestysnumero"
            .DataPropertyName = "SearchFormConditionOrderNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Width = 50
        End With

        oDataColControlType = New DataGridViewTextBoxColumn
        With oDataColControlType
            .HeaderText = "Kontrolli"
            .DataPropertyName = "SearchFormConditionControlType"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Width = 70
        End With

        ' The check box is not a Fill column. It sizes by the grid's AllCells mode.
        oDataColIsVisible = New DataGridViewCheckBoxColumn
        With oDataColIsVisible
            .HeaderText = "Käytössä"
            .DataPropertyName = "SearchFormConditionIsVisible"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        AddColumns(oDataGridView, oDataColLabelText, oDataColFieldType, oDataColOrderNumber, oDataColControlType, oDataColIsVisible)
    End Sub

    ''' <summary>
    ''' The field name fills the spare width, and the enabled check box sizes to its content.
    ''' </summary>
    Public Shared Sub SetSearchFormConditionFieldsDatagridView(ByRef oDataGridView As DataGridView)
        Dim oDataColField As DataGridViewTextBoxColumn
        Dim oDataColIsEnabled As DataGridViewCheckBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColField = New DataGridViewTextBoxColumn
        With oDataColField
            .HeaderText = "Tietokantakenttä"
            .DataPropertyName = "SearchFormConditionFieldName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        oDataColIsEnabled = New DataGridViewCheckBoxColumn
        With oDataColIsEnabled
            .HeaderText = "Käytössä"
            .DataPropertyName = "SearchFormConditionFieldIsEnabled"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        AddColumns(oDataGridView, oDataColField, oDataColIsEnabled)
    End Sub

    ''' <summary>
    ''' Child product groups. The number is editable and tagged numeric; the name is read-only and
    ''' gray.
    ''' </summary>
    Public Shared Sub SetChildProductGroupColumns(ByRef oDataGridView As DataGridView)
        Dim oDataColNumber, oDataColName As DataGridViewTextBoxColumn

        ' Column generation is turned off before Clear. The grid's autosize mode is not changed
        ' here.
        oDataGridView.AutoGenerateColumns = False
        oDataGridView.Columns.Clear()

        oDataColNumber = New DataGridViewTextBoxColumn
        With oDataColNumber
            .HeaderText = "Numero"
            .DataPropertyName = "ProductGroupNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
        End With

        oDataColName = New DataGridViewTextBoxColumn
        With oDataColName
            .HeaderText = "Nimi"
            .DataPropertyName = "ProductGroupName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 50
            .ReadOnly = True
        End With
        SetReadOnlyStyle(oDataColName)

        ' The number is passed first, then the gray name column.
        AddColumns(oDataGridView, oDataColNumber, oDataColName)
        ' Only the number column is tagged, so the handler adds the numeric filter only there.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Invoice penalties. Only the invoice number is read-only, and the amount shows two decimals.
    ''' </summary>
    Public Shared Sub SetInvoicePenaltiesDatagridView(ByRef oDataGridView As DataGridView)
        ' The paid column is a check box. The other five are text columns.
        Dim oDataColInvoiceNumber, oDataColDate, oDataColAmount, oDataColAccount, oDataColDescription As DataGridViewTextBoxColumn
        Dim oDataColPaid As DataGridViewCheckBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Tag = _strNumericColumnTag
            .ReadOnly = True
        End With

        ' The date is editable and untagged, so any text can be typed. A value the bound type
        ' cannot accept raises DataError.
        oDataColDate = New DataGridViewTextBoxColumn
        With oDataColDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "InvoicePenaltyDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColAmount = New DataGridViewTextBoxColumn
        With oDataColAmount
            .HeaderText = "Määrä"
            .DataPropertyName = "InvoicePenaltyAmount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        ' The account and the description are both Fill columns with the default weight, so they
        ' split the spare width equally.
        oDataColAccount = New DataGridViewTextBoxColumn
        With oDataColAccount
            .HeaderText = "Tili"
            .DataPropertyName = "InvoicePenaltyAccount"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        oDataColDescription = New DataGridViewTextBoxColumn
        With oDataColDescription
            .HeaderText = "Kuvaus"
            .DataPropertyName = "InvoicePenaltyDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        oDataColPaid = New DataGridViewCheckBoxColumn
        With oDataColPaid
            .HeaderText = "Maksettu"
            .DataPropertyName = "InvoicePenaltyPaid"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' Six columns are added, in the order they are built.
        AddColumns(oDataGridView, oDataColInvoiceNumber, oDataColDate, oDataColAmount, oDataColAccount, oDataColDescription, oDataColPaid)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler

        ' textboxes were the numbers and such
        cLanguage.TranslateControl(CType(oDataGridView, Control))
    End Sub

#Region "Tasks"
    ''' <summary>
    ''' Tasks list. Only the state combo is editable.
    ''' </summary>
    Public Shared Sub SetTasksDatagridView(ByRef oDataGridView As DataGridView, lstTaskStates As List(Of DatabaseLib.TaskState))
        ' There are five text columns and one combo column.
        Dim oDataColTaskDate, oDataColTaskSubject, oDataColTaskDescription As DataGridViewTextBoxColumn
        Dim oDataColTaskState As DataGridViewComboBoxColumn
        Dim oDataColCustomerName, oDataColDueDate As DataGridViewTextBoxColumn
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False


        ' The date is read-only and has no Format.
        oDataColTaskDate = New DataGridViewTextBoxColumn
        With oDataColTaskDate
            .HeaderText = "Pvm"
            .DataPropertyName = "TaskDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColTaskSubject = New DataGridViewTextBoxColumn
        With oDataColTaskSubject
            .HeaderText = "Aihe"
            .DataPropertyName = "TaskSubject"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Subject, description and customer fill with weights 100, 200 and 75. From 750 px
            ' spare, that gives 200, 400 and 150, which are all above their minimum widths.
            .FillWeight = 100
            .MinimumWidth = 150
            .ReadOnly = True
        End With

        oDataColTaskDescription = New DataGridViewTextBoxColumn
        With oDataColTaskDescription
            .HeaderText = "Kuvaus"
            .DataPropertyName = "TaskDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 200
            .MinimumWidth = 200
            .ReadOnly = True
        End With

        ' The TaskStateNumber of each row must match a TaskStateNumber in lstTaskStates, or the
        ' grid raises DataError.
        oDataColTaskState = New DataGridViewComboBoxColumn
        ' The state combo is the only column without ReadOnly, so it is the only editable column.
        With oDataColTaskState
            .HeaderText = "Tila"
            .ValueMember = "TaskStateNumber"
            .DisplayMember = "TaskStateDescription"
            .DataPropertyName = "TaskStateNumber"

            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 75
            ' DataSource is set after the members, as in the other combo columns.
            .DataSource = lstTaskStates
        End With

        oDataColCustomerName = New DataGridViewTextBoxColumn
        With oDataColCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "CustomerName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 75
            .MinimumWidth = 100
            .ReadOnly = True
        End With

        oDataColDueDate = New DataGridViewTextBoxColumn
        With oDataColDueDate
            .HeaderText = "Deadline"
            .DataPropertyName = "TaskDeadline"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            ' The format applies only when TaskDeadline is a DateTime, for example 05.03.2024. A
            ' string value is shown unchanged.
            .DefaultCellStyle.Format = "dd.MM.yyyy"
        End With

        ' Six columns are added, with the state combo fourth.
        AddColumns(oDataGridView, oDataColTaskDate, oDataColTaskSubject, oDataColTaskDescription, oDataColTaskState, oDataColCustomerName, oDataColDueDate)
    End Sub

    ''' <summary>
    ''' Tasks for invoicing. The Accepted check box and the state combo are the editable columns.
    ''' </summary>
    Public Shared Sub SetTasksInvoicingDatagridView(ByRef oDataGridView As DataGridView, lstTaskStates As List(Of DatabaseLib.TaskState))
        ' The check box is the first column.
        Dim oDataColAccepted As DataGridViewCheckBoxColumn
        Dim oDataColDate As DataGridViewTextBoxColumn
        Dim oDataColSubject, oDataColDescription, oDataColUsedTime, oDataColInvoiceTime, oDataColCustomer, oDataColDeadline As DataGridViewTextBoxColumn

        Dim oDataColState As DataGridViewComboBoxColumn
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' Accepted is an editable check box with no ReadOnly setting.
        oDataColAccepted = New DataGridViewCheckBoxColumn
        With oDataColAccepted
            .HeaderText = "Valitse"
            .DataPropertyName = "Accepted"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColDate = New DataGridViewTextBoxColumn
        With oDataColDate
            .HeaderText = "Pvm"
            .DataPropertyName = "TaskDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColSubject = New DataGridViewTextBoxColumn
        With oDataColSubject
            .HeaderText = "Aihe"
            .DataPropertyName = "TaskSubject"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 150
            .ReadOnly = True
        End With


        oDataColDescription = New DataGridViewTextBoxColumn
        With oDataColDescription
            .HeaderText = "Kuvaus"
            .DataPropertyName = "TaskDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 200
            .MinimumWidth = 200
            .ReadOnly = True
        End With

        ' The used time and the time to invoice are read-only and have no Format.
        oDataColUsedTime = New DataGridViewTextBoxColumn
        With oDataColUsedTime
            .HeaderText = "Käytetty aika"
            .DataPropertyName = "TaskUsedTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 50
            .ReadOnly = True
        End With

        oDataColInvoiceTime = New DataGridViewTextBoxColumn
        With oDataColInvoiceTime
            .HeaderText = "Laskutettava aika"
            .DataPropertyName = "TaskInvoiceTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 60
            .ReadOnly = True
        End With

        ' The rows' TaskStateNumber values must appear in lstTaskStates, as in
        ' SetTasksDatagridView, or the grid raises DataError.
        oDataColState = New DataGridViewComboBoxColumn
        With oDataColState
            .HeaderText = "Tila"
            .ValueMember = "TaskStateNumber"
            .DisplayMember = "TaskStateDescription"
            .DataPropertyName = "TaskStateNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 75
            .DataSource = lstTaskStates
        End With

        oDataColCustomer = New DataGridViewTextBoxColumn
        With oDataColCustomer
            .HeaderText = "Asiakas"
            .DataPropertyName = "CustomerName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 75
            .MinimumWidth = 100
            .ReadOnly = True
        End With

        ' The deadline uses the same dd.MM.yyyy format as in SetTasksDatagridView.
        oDataColDeadline = New DataGridViewTextBoxColumn
        With oDataColDeadline
            .HeaderText = "Deadline"
            .DataPropertyName = "TaskDeadline"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
            .DefaultCellStyle.Format = "dd.MM.yyyy"
        End With

        ' Nine columns are added, with the check box first.
        AddColumns(oDataGridView, oDataColAccepted, oDataColDate, oDataColSubject, oDataColDescription, oDataColUsedTime, oDataColInvoiceTime, oDataColState, oDataColCustomer, oDataColDeadline)
    End Sub

    ''' <summary>
    ''' Read-only task list for the calendar view.
    ''' </summary>
    Public Shared Sub SetTasksCalendarDatagridView(ByRef oDataGridView As DataGridView)
        ' Every column here is read-only.
        Dim oDataColTaskTimes, oDataColTaskSubject, oDataColTaskStateDescription, oDataColTaskDeadline As DataGridViewTextBoxColumn
        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The subject and the state are both Fill columns with weight 100. From 300 px of spare
        ' width, each gets 150 px, and neither goes below 100 px.
        oDataColTaskSubject = New DataGridViewTextBoxColumn
        With oDataColTaskSubject
            .HeaderText = "Aihe"
            .DataPropertyName = "TaskSubject"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 100
            .ReadOnly = True
        End With

        oDataColTaskStateDescription = New DataGridViewTextBoxColumn
        With oDataColTaskStateDescription
            .HeaderText = "Tila"
            .DataPropertyName = "TaskStateDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 100
            .ReadOnly = True
        End With

        ' TaskDateStart has no Format, so it shows the default DateTime form.
        oDataColTaskTimes = New DataGridViewTextBoxColumn
        With oDataColTaskTimes
            .HeaderText = "Ajanvaraus"
            .DataPropertyName = "TaskDateStart"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' Unlike the other two task grids, this deadline column has no Format, so a DateTime also
        ' shows its time part.
        oDataColTaskDeadline = New DataGridViewTextBoxColumn
        With oDataColTaskDeadline
            .HeaderText = "Deadline"
            .DataPropertyName = "TaskDeadline"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        AddColumns(oDataGridView, oDataColTaskSubject, oDataColTaskStateDescription, oDataColTaskTimes, oDataColTaskDeadline)
    End Sub

    ''' <summary>
    ''' Task persons. The oChooseProductForm argument is passed to the person number column as it
    ''' is.
    ''' </summary>
    Public Shared Sub SetTaskPersonsDatagridView(ByRef oDataGridView As DataGridViewKP,
                                                 Optional ByVal oDataContext As DataContext = Nothing,
                                                 Optional ByRef oChooseProductForm As iSelectionForm = Nothing)
        ' The number column is either a plain text column or a DataGridViewPersonNumberColumn,
        ' depending on the optional arguments.
        Dim oDataColName, oDataColPersonNumber As DataGridViewTextBoxColumn
        Dim oDataColIsActive As DataGridViewCheckBoxColumn
        Dim oReminderColumn As CalendarColumn
        Dim oPersonNumberCol As DataGridViewPersonNumberColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The plain number column is tagged, so the numeric handler attached below filters its
        ' input.
        oDataColPersonNumber = New DataGridViewTextBoxColumn
        With oDataColPersonNumber
            .HeaderText = "Numero"
            .DataPropertyName = "PersonNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .FillWeight = 50
            .MinimumWidth = 50
            .Tag = _strNumericColumnTag
        End With

        ' If datacontext is given then use the cell with typing code suggestions
        If oDataContext IsNot Nothing AndAlso oChooseProductForm IsNot Nothing Then
            ' PersonNumberSelectionHandler is attached only in this branch, so the plain number
            ' column gets no person key handling.
            oPersonNumberCol = New DataGridViewPersonNumberColumn(oDataContext, oChooseProductForm)
            With oPersonNumberCol
                .HeaderText = "Numero"
                .DataPropertyName = "PersonNumber"
                .SortMode = DataGridViewColumnSortMode.Automatic
                .FillWeight = 50
                .MinimumWidth = 50
                .Tag = _strNumericColumnTag
            End With

            oDataColPersonNumber = oPersonNumberCol
            ' Like the other handlers here, this one is added on every call, so calling the method
            ' twice on one grid attaches it twice.
            AddHandler oDataGridView.EditingControlShowing, AddressOf PersonNumberSelectionHandler
        End If

        ' The name is the only Fill column, so the FillWeight values on the other columns have no
        ' effect while they size by AllCells.
        oDataColName = New DataGridViewTextBoxColumn
        With oDataColName
            .HeaderText = "Nimi"
            .DataPropertyName = "PersonName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 150
            .MinimumWidth = 150
            .ReadOnly = True
        End With

        ' The active check box stays editable.
        oDataColIsActive = New DataGridViewCheckBoxColumn
        With oDataColIsActive
            .HeaderText = "Aktiivinen"
            .DataPropertyName = "TaskPersonIsActive"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .FillWeight = 40
            .MinimumWidth = 40
        End With

        ' The reminder date uses CalendarColumn, and its cell-leave handling is attached below.
        oReminderColumn = New CalendarColumn()
        With oReminderColumn
            .HeaderText = "Muistutus"
            .DataPropertyName = "TaskPersonReminderDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .FillWeight = 30
            .MinimumWidth = 40
        End With

        ' Four columns are added: number, name, active and reminder.
        AddColumns(oDataGridView, oDataColPersonNumber, oDataColName, oDataColIsActive, oReminderColumn)

        ' This handler serves the tagged number column. The name is read-only, and the check box
        ' and calendar are not text editors.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
        ' The shared CalendarColumn.dgv_CellLeave is subscribed to this grid. Each call of this
        ' method adds it once more.
        AddHandler oDataGridView.CellLeave, AddressOf CalendarColumn.dgv_CellLeave
    End Sub
#End Region

    Public Shared Sub SetAccountsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are three text columns and three check box columns.
        Dim oDataColAccountNumber, oDataColAccountDesc, oDataColAccountTaxPercentage As DataGridViewTextBoxColumn
        Dim oDataColAccountUseSales, oDataColAccountUsePurchase, oDataColAccountUsePayment As DataGridViewCheckBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The account number is read-only. The description, the tax percentage and the check boxes
        ' stay editable.
        oDataColAccountNumber = New DataGridViewTextBoxColumn
        With oDataColAccountNumber
            .HeaderText = "Tili"
            .DataPropertyName = "AccountNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColAccountDesc = New DataGridViewTextBoxColumn
        With oDataColAccountDesc
            .HeaderText = "Selite"
            .DataPropertyName = "AccountDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 50
        End With

        ' The tax percentage is editable and tagged, and it is shown with two decimals, so 24
        ' appears as 24.00.
        oDataColAccountTaxPercentage = New DataGridViewTextBoxColumn
        With oDataColAccountTaxPercentage
            .HeaderText = "Vero%"
            .DataPropertyName = "AccountTaxPercentage"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .Tag = _strNumericColumnTag
        End With

        oDataColAccountUseSales = New DataGridViewCheckBoxColumn
        With oDataColAccountUseSales
            .HeaderText = "Myynti"
            .DataPropertyName = "AccountUseForSales"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColAccountUsePurchase = New DataGridViewCheckBoxColumn
        With oDataColAccountUsePurchase
            .HeaderText = "Osto"
            .DataPropertyName = "AccountUseForPurchases"
            .SortMode = DataGridViewColumnSortMode.Automatic
            ' Hidden, but it still has a DataPropertyName, so it stays bound.
            .Visible = False
        End With

        oDataColAccountUsePayment = New DataGridViewCheckBoxColumn
        With oDataColAccountUsePayment
            .HeaderText = "Suoritus"
            .DataPropertyName = "AccountUseForPayments"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Visible = True
        End With

        ' Six columns are added. The purchase check box is among them but stays hidden.
        AddColumns(oDataGridView, oDataColAccountNumber, oDataColAccountDesc, oDataColAccountTaxPercentage, oDataColAccountUseSales, oDataColAccountUsePurchase, oDataColAccountUsePayment)
        ' Only the tax percentage is tagged here.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Contracts list. Only the contract ID is read-only.
    ''' </summary>
    Public Shared Sub SetContractsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are eight text columns and one check box.
        Dim oDataColContractId, oDataColCustomerNumber, oDataColCustomerName, oDataColContractStart, oDataColContractEnd, oDataColContractDescription As DataGridViewTextBoxColumn
        Dim oDataColNextInvoiceDate, oDataColLastInvoiceDate As DataGridViewTextBoxColumn
        Dim oDataColContractActive As DataGridViewCheckBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The contract ID is the only read-only column.
        oDataColContractId = New DataGridViewTextBoxColumn
        With oDataColContractId
            .HeaderText = "Sop. nro."
            .DataPropertyName = "ContractID"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' The customer number is editable and untagged. With no tagged column in this grid, the
        ' editing handler adds no numeric filter.
        oDataColCustomerNumber = New DataGridViewTextBoxColumn
        With oDataColCustomerNumber
            .HeaderText = "As.nro."
            .DataPropertyName = "CustomerNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColCustomerName = New DataGridViewTextBoxColumn
        With oDataColCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "CustomerName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Customer and description fill with weights 1 and 2. From 600 px spare, customer
            ' would get 200 and description 400, but customer never drops below 200 px.
            .FillWeight = 1
            .MinimumWidth = 200
        End With

        oDataColContractStart = New DataGridViewTextBoxColumn
        With oDataColContractStart
            .HeaderText = "Alkupvm"
            .DataPropertyName = "ContractDateStart"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColContractEnd = New DataGridViewTextBoxColumn
        With oDataColContractEnd
            .HeaderText = "Loppupvm"
            .DataPropertyName = "ContractDateEnd"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColContractDescription = New DataGridViewTextBoxColumn
        With oDataColContractDescription
            .HeaderText = "Selite"
            .DataPropertyName = "ContractDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 2
            .MinimumWidth = 80
        End With

        ' The next and last invoice dates are editable and have no Format.
        oDataColNextInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColNextInvoiceDate
            .HeaderText = "Seuraava lasku"
            .DataPropertyName = "NextInvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColLastInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColLastInvoiceDate
            .HeaderText = "Viimeisin lasku"
            .DataPropertyName = "LastInvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The active check box is editable.
        oDataColContractActive = New DataGridViewCheckBoxColumn
        With oDataColContractActive
            .HeaderText = "Voimassa"
            .DataPropertyName = "ContractIsActive"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Visible = True
        End With

        AddColumns(oDataGridView, oDataColContractId, oDataColCustomerNumber, oDataColCustomerName, oDataColContractStart, oDataColContractEnd, oDataColContractDescription, oDataColNextInvoiceDate, oDataColLastInvoiceDate, oDataColContractActive)
        ' No column is tagged, so the handler only removes the key filter from the shared editor.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Contract invoices. The sum column has no Format or alignment set here.
    ''' </summary>
    Public Shared Sub SetContractInvoicesDatagridView(ByRef oDataGridView As DataGridView)
        ' There are six text columns, all editable except the invoice number.
        Dim oDataColContractID, oDataColCustomerName, oDataColInvoiceNumber, oDataColInvoiceDate, oDataColContractDescription As DataGridViewTextBoxColumn
        Dim oDataColInvoiceSumTotal As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColContractID = New DataGridViewTextBoxColumn
        With oDataColContractID
            .HeaderText = "Sop.Numero"
            .DataPropertyName = "ContractID"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The customer name is not a Fill column. It sizes by AllCells but never drops below 200
        ' px.
        oDataColCustomerName = New DataGridViewTextBoxColumn
        With oDataColCustomerName
            .HeaderText = "Asiakas"
            .DataPropertyName = "ContractCustomerName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 200
        End With

        oDataColInvoiceNumber = New DataGridViewTextBoxColumn
        With oDataColInvoiceNumber
            .HeaderText = "Laskunumero"
            .DataPropertyName = "InvoiceNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Laskupvm"
            .DataPropertyName = "InvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The description is the only Fill column here, so its weight of 2 has no other Fill
        ' column to compare with.
        oDataColContractDescription = New DataGridViewTextBoxColumn
        With oDataColContractDescription
            .HeaderText = "Selite"
            .DataPropertyName = "ContractDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 2
            .MinimumWidth = 80
        End With

        oDataColInvoiceSumTotal = New DataGridViewTextBoxColumn
        With oDataColInvoiceSumTotal
            .HeaderText = "Verollinen summa"
            .DataPropertyName = "InvoiceSumWithTaxes"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With


        ' Six columns are added, in the order they are built.
        AddColumns(oDataGridView, oDataColContractID, oDataColCustomerName, oDataColInvoiceNumber, oDataColInvoiceDate, oDataColContractDescription, oDataColInvoiceSumTotal)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Products of a product group; the name is bound to CachedProductName.
    ''' </summary>
    Public Shared Sub SetProductGroupProductsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are two editable text columns.
        Dim oDataColProductCode, oDataColProductName As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColProductCode = New DataGridViewTextBoxColumn
        With oDataColProductCode
            .HeaderText = "Tuotekoodi"
            .DataPropertyName = "ProductCode"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColProductName = New DataGridViewTextBoxColumn
        With oDataColProductName
            .HeaderText = "Nimike"
            ' The name is bound to CachedProductName, not ProductName.
            .DataPropertyName = "CachedProductName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 50
        End With

        AddColumns(oDataGridView, oDataColProductCode, oDataColProductName)
        ' No column is tagged, so the handler adds no numeric filter.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' A single editable Fill column shows the note text, with a MinimumWidth of 100.
    ''' </summary>
    Public Shared Sub SetCustomNotesDatagridView(ByRef oDataGridView As DataGridView)
        Dim oDataColNoteText As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColNoteText = New DataGridViewTextBoxColumn
        With oDataColNoteText
            .HeaderText = "Teksti"
            .DataPropertyName = "CustomNoteText"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 100
        End With

        AddColumns(oDataGridView, oDataColNoteText)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' There are three editable text columns, with the description filling the spare width.
    ''' </summary>
    Public Shared Sub SetTagsDatagridView(ByRef oDataGridView As DataGridView)
        Dim oDataColNoteText, oDataColPersonNumber As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' Despite its variable name, this column is bound to TagID.
        oDataColNoteText = New DataGridViewTextBoxColumn
        With oDataColNoteText
            .HeaderText = "Tunniste"
            .DataPropertyName = "TagID"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 100
        End With

        ' The person number is untagged, so the handler attached below puts no key filter on it.
        oDataColPersonNumber = New DataGridViewTextBoxColumn
        With oDataColPersonNumber
            .HeaderText = "Henkilön numero"
            .DataPropertyName = "PersonNumber"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 40
        End With

        ' This column is declared and created on one line. It is still passed to AddColumns with
        ' the others.
        Dim oDataColNoteDescription As New DataGridViewTextBoxColumn
        With oDataColNoteDescription
            .HeaderText = "Selite"
            .DataPropertyName = "TagDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        AddColumns(oDataGridView, oDataColNoteText, oDataColPersonNumber, oDataColNoteDescription)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Customer links, with an unbound button column at the end.
    ''' </summary>
    Public Shared Sub SetCustomerLinksDatagridView(ByRef oDataGridView As DataGridView)
        ' There are two bound text columns and one unbound button column.
        Dim oDataColDescription As DataGridViewTextBoxColumn
        Dim oDataColLink As DataGridViewTextBoxColumn
        Dim oDataColLinkButton As DataGridViewButtonColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColDescription = New DataGridViewTextBoxColumn
        With oDataColDescription
            .HeaderText = "Aihe"
            .DataPropertyName = "CustomerLinkDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 100
        End With

        ' The link is the only Fill column, with a MinimumWidth of 200.
        oDataColLink = New DataGridViewTextBoxColumn
        With oDataColLink
            .HeaderText = "Linkki"
            .DataPropertyName = "CustomerLinkPath"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 200
        End With

        oDataColLinkButton = New DataGridViewButtonColumn
        With oDataColLinkButton
            ' With UseColumnTextForButtonValue, every button shows the column's Text property
            ' instead of a cell value.
            .UseColumnTextForButtonValue = True
            .HeaderText = "Avaa"
            ' This button column has no DataPropertyName, so it is not bound. Its Name is what
            ' identifies it.
            .Name = "OpenLink"
            ' The width of 50 is overridden because the column inherits the grid's AllCells mode.
            .Width = 50
        End With

        AddColumns(oDataGridView, oDataColDescription, oDataColLink, oDataColLinkButton)
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Work periods. Start and end can be edited; the year, month and day sums are read-only.
    ''' </summary>
    Public Shared Sub SetPersonWorkPeriodsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are five columns. The three sums are read-only.
        Dim oDataColWorkPeriodStart, oDataColWorkPeriodEnd As DataGridViewTextBoxColumn
        Dim oDataColWorkPeriodDays, oDataColWorkPeriodMonths, oDataColWorkPeriodYears As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColWorkPeriodStart = New DataGridViewTextBoxColumn
        With oDataColWorkPeriodStart
            .HeaderText = "Aloituspvm."
            .DataPropertyName = "PersonWorkPeriodDateStart"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        oDataColWorkPeriodEnd = New DataGridViewTextBoxColumn
        With oDataColWorkPeriodEnd
            .HeaderText = "Lopetuspvm."
            .DataPropertyName = "PersonWorkPeriodDateEnd"
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        ' The years, months and days columns are displayed in that order after the two dates.
        oDataColWorkPeriodYears = New DataGridViewTextBoxColumn
        With oDataColWorkPeriodYears
            .HeaderText = "Vuosia"
            .DataPropertyName = "PersonWorkPeriodSumYears"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColWorkPeriodMonths = New DataGridViewTextBoxColumn
        With oDataColWorkPeriodMonths
            .HeaderText = "Kuukausia"
            .DataPropertyName = "PersonWorkPeriodSumMonths"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        oDataColWorkPeriodDays = New DataGridViewTextBoxColumn
        With oDataColWorkPeriodDays
            .HeaderText = "Päiviä"
            .DataPropertyName = "PersonWorkPeriodSumDays"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        AddColumns(oDataGridView, oDataColWorkPeriodStart, oDataColWorkPeriodEnd, oDataColWorkPeriodYears, oDataColWorkPeriodMonths, oDataColWorkPeriodDays)
        ' No column is tagged, so the handler adds no numeric filter.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Holidays, a date plus a fill description.
    ''' </summary>
    Public Shared Sub SetHolidaysDatagridView(ByRef oDataGridView As DataGridView)
        ' There are two editable text columns.
        Dim oDataColHolidayDate, oDataColHolidayDescription As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        ' The date has a MinimumWidth of 100 and no Format.
        oDataColHolidayDate = New DataGridViewTextBoxColumn
        With oDataColHolidayDate
            .HeaderText = "Päivämäärä"
            .DataPropertyName = "HolidayDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 100
        End With
        oDataColHolidayDescription = New DataGridViewTextBoxColumn
        With oDataColHolidayDescription
            .HeaderText = "Kuvaus"
            .DataPropertyName = "HolidayDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        AddColumns(oDataGridView, oDataColHolidayDate, oDataColHolidayDescription)
        ' No column is tagged here either.
        AddHandler oDataGridView.EditingControlShowing, AddressOf DataGridViewEditingHandler
    End Sub

    ''' <summary>
    ''' Read-only purchase invoice list.
    ''' </summary>
    Public Shared Sub SetPurchaseInvoicesDatagridView(ByRef oDataGridView As DataGridView)
        ' There are two read-only columns. No handler is attached and no translation call is made.
        Dim oDataColInvoiceDate, oDataColInvoiceCustomer As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False

        oDataColInvoiceDate = New DataGridViewTextBoxColumn
        With oDataColInvoiceDate
            .HeaderText = "Pvm"
            .DataPropertyName = "PurchaseInvoiceDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = True
        End With

        ' The customer is the only Fill column, and it never drops below 150 px.
        oDataColInvoiceCustomer = New DataGridViewTextBoxColumn
        With oDataColInvoiceCustomer
            .HeaderText = "Asiakas"
            .DataPropertyName = "PurchaseInvoiceCustomerName1"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 150
            .ReadOnly = True
        End With

        AddColumns(oDataGridView, oDataColInvoiceDate, oDataColInvoiceCustomer)
    End Sub

    ''' <summary>
    ''' Worktime surplus events, where the description fills the spare width.
    ''' </summary>
    Public Shared Sub SetWorktimeSurplusEventsDatagridView(ByRef oDataGridView As DataGridView)
        ' There are four text columns, with no handler attached.
        Dim oColDay, oColTime, oColAmount, oColDescription As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False
        ' Unlike the other helpers, this one sets FullRowSelect on the grid itself, so a click
        ' selects the whole row.
        oDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        oColDay = New DataGridViewTextBoxColumn
        With oColDay
            .HeaderText = "Viikonpäivä"
            .DataPropertyName = "DateName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        ' Pvm shows WorktimeSurplusEventDateTime with the default DateTime formatting.
        oColTime = New DataGridViewTextBoxColumn
        With oColTime
            .HeaderText = "Pvm"
            .DataPropertyName = "WorktimeSurplusEventDateTime"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        oColAmount = New DataGridViewTextBoxColumn
        With oColAmount
            .HeaderText = "Kesto (HH:mm)"
            .DataPropertyName = "WorkTimeSurplusEventAmountChangeHHMM"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        ' The description is the only Fill column, so its weight of 2 has no other Fill column to
        ' compare with, and it takes all spare width.
        oColDescription = New DataGridViewTextBoxColumn
        With oColDescription
            .HeaderText = "Selite"
            .DataPropertyName = "WorktimeSurplusEventDescription"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 2
        End With

        AddColumns(oDataGridView, oColDay, oColTime, oColAmount, oColDescription)
    End Sub

    ''' <summary>
    ''' Worktime surplus per day, where the duration column fills the spare width.
    ''' </summary>
    Public Shared Sub SetWorktimeSurplusDatagridView(ByRef oDataGridView As DataGridView)
        ' There are three columns. The duration column fills the spare width.
        Dim oColDay, oColTime, oColAmount As DataGridViewTextBoxColumn

        oDataGridView.Columns.Clear()
        oDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        oDataGridView.AutoGenerateColumns = False
        ' As in SetWorktimeSurplusEventsDatagridView, a click selects the whole row.
        oDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        oColDay = New DataGridViewTextBoxColumn
        With oColDay
            .HeaderText = "Viikonpäivä"
            .DataPropertyName = "DateName"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        oColTime = New DataGridViewTextBoxColumn
        With oColTime
            .HeaderText = "Pvm"
            .DataPropertyName = "WorktimeSurplusDate"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
        End With

        ' The duration is the only Fill column, bound to WorkTimeSurplusAmountChangeHHMM.
        oColAmount = New DataGridViewTextBoxColumn
        With oColAmount
            .HeaderText = "Kesto (HH:mm)"
            .DataPropertyName = "WorkTimeSurplusAmountChangeHHMM"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .MinimumWidth = 70
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 2
        End With

        AddColumns(oDataGridView, oColDay, oColTime, oColAmount)
    End Sub

    ''' <summary>
    ''' Appends the column at the end. Call it after the grid's Set method, because those methods
    ''' begin with Columns.Clear() and would remove it. The Name "Delete" is what
    ''' EnableDeleteButtons looks up.
    ''' </summary>
    Public Shared Sub AddDeleteButtonColumn(ByRef oDataGridView As DataGridView, Optional bEnabled As Boolean = False, Optional bMoveToFirstIndex As Boolean = False)
        ' bEnabled is passed straight to the constructor of DataGridViewDeleteButtonColumn.
        Dim oDataColDeleteButtons As New DataGridViewDeleteButtonColumn(bEnabled)
        With oDataColDeleteButtons
            .HeaderText = ""
            ' EnableDeleteButtons reads the cells of this column under this name.
            .Name = "Delete"
        End With
        ' AddColumns puts the new column after every existing one, at the last index.
        AddColumns(oDataGridView, oDataColDeleteButtons)
        ' Without bMoveToFirstIndex, the column also stays last on screen.
        If bMoveToFirstIndex Then
            ' DisplayIndex moves the column only on screen. Its index in Columns stays last.
            oDataGridView.Columns("Delete").DisplayIndex = 0
        End If
    End Sub

    'Handler for the delete buttons below the rows
    Public Shared Sub EnableDeleteButtons(ByRef oDataGridView As DataGridView, bEnable As Boolean)
        ' Does nothing when the grid has no DataGridViewDeleteButtonColumn. Rows includes the
        ' new-row placeholder when user adds are allowed, so that row is switched too.
        Dim bDeleteButtonColumnFound As Boolean = False

        'Check if the datagridview has DataGridViewDeleteButtonColumn
        For Each oColumn As DataGridViewColumn In oDataGridView.Columns
            ' The loop only records whether a column of this type exists; which of the columns it
            ' is does not matter here.
            If TypeOf (oColumn) Is DataGridViewDeleteButtonColumn Then
                bDeleteButtonColumnFound = True
            End If
        Next

        'If DataGridViewDeleteButtonColumn was found
        If bDeleteButtonColumnFound Then
            'Enable/disable delete buttons for every row
            For Each oRow As DataGridViewRow In oDataGridView.Rows
                ' The delete column is found by type, but its cells are read by the name "Delete".
                ' This relies on the name that AddDeleteButtonColumn gives the column.
                If Not oRow.Cells("Delete") Is Nothing Then
                    ' The cast requires the cell under the name Delete to be a
                    ' DataGridViewDeleteButtonCell. Any other cell type there makes CType throw.
                    CType(oRow.Cells("Delete"), DataGridViewDeleteButtonCell).Enabled = bEnable
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shared EditingControlShowing handler attached by most grids here. It acts only on text box
    ''' editors; check box, combo box and button cells pass through untouched.
    ''' </summary>
    Public Shared Sub DataGridViewEditingHandler(ByVal sender As Object,
                                                 ByVal e As DataGridViewEditingControlShowingEventArgs)
        ' Check box, combo box and button editors are skipped here, so a grid may mix column types
        ' freely.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim dgv As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' At this point CurrentCell is the cell about to be edited, and its column's Tag
            ' decides whether the input is filtered.
            Dim oColumn As DataGridViewColumn = dgv.EditingControlDataGridView.CurrentCell.OwningColumn

            ' DataGridViewTextBoxEditingControl derives from TextBox, so this cast succeeds after
            ' the TypeOf test.
            Dim myTextBox As TextBox = CType(e.Control, TextBox)
            ' The sender is the grid that raised EditingControlShowing. NumericValidator is
            ' attached to that grid, not to the TextBox.
            Dim dgvSender As DataGridView = CType(sender, DataGridView)

            ' The grid reuses one editing TextBox for every text cell, so the key filter is first
            ' detached and then re-attached only for tagged columns. Without the removal, a text
            ' column edited after a numeric one would still block letters. RemoveHandler on a
            ' handler that is not attached does nothing, so the first edit needs no special case.
            RemoveHandler myTextBox.KeyPress, AddressOf NumericTextBoxHandler
            ' This is a substring test, so a Tag that holds the marker among other text still
            ' counts as numeric.
            If ConvStr(oColumn.Tag, "").Contains(_strNumericColumnTag) Then
                ' numeric
                AddHandler myTextBox.KeyPress, AddressOf NumericTextBoxHandler
                ' NumericValidator detaches itself as soon as a committed value parses. This
                ' subscription therefore lasts from the start of a numeric edit until the first
                ' valid value is accepted on this grid.
                AddHandler dgvSender.CellValidating, AddressOf NumericValidator
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hooks the product selection keys into the editor of a DataGridViewProductCodeColumn cell.
    ''' </summary>
    Public Shared Sub ProductCodeSelectionHandler(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim dgv As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
            Dim oColumn As DataGridViewColumn = dgv.EditingControlDataGridView.CurrentCell.OwningColumn

            If TypeOf oColumn Is DataGridViewProductCodeColumn Then
                Dim myTextBox As TextBox = CType(e.Control, TextBox)
                Dim dgvSender As DataGridView = CType(sender, DataGridView)

                ' Removing before adding keeps at most one KeyDown subscription on the reused
                ' editor, no matter how many times editing starts.
                RemoveHandler myTextBox.KeyDown, AddressOf DataGridViewProductCodeCell.ProductChooseHandler
                AddHandler myTextBox.KeyDown, AddressOf DataGridViewProductCodeCell.ProductChooseHandler
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hooks the person selection keys into the editor of a DataGridViewPersonNumberColumn cell.
    ''' </summary>
    Public Shared Sub PersonNumberSelectionHandler(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim dgv As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
            Dim oColumn As DataGridViewColumn = dgv.EditingControlDataGridView.CurrentCell.OwningColumn

            If TypeOf oColumn Is DataGridViewPersonNumberColumn Then
                Dim myTextBox As TextBox = CType(e.Control, TextBox)
                Dim dgvSender As DataGridView = CType(sender, DataGridView)

                ' Removing before adding keeps at most one KeyDown subscription on the reused
                ' editor.
                RemoveHandler myTextBox.KeyDown, AddressOf DataGridViewPersonNumberCell.PersonChooseHandler
                AddHandler myTextBox.KeyDown, AddressOf DataGridViewPersonNumberCell.PersonChooseHandler
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on cell validation while it is subscribed. A value that parses as Decimal ends the
    ''' subscription. Anything else writes the stored value back through ConvDec and sets Cancel,
    ''' which keeps the user in the cell. For example, "1-2" gets past the key filter but fails
    ''' here.
    ''' </summary>
    Private Shared Sub NumericValidator(sender As Object, e As DataGridViewCellValidatingEventArgs)
        'If the cell value was numeric then don't add the handler.
        'But also remove the handler on the last edited cell. They should have already been checked
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' The cell is found from the event's row and column indexes. While CellValidating runs,
        ' its Value still holds the stored value, and FormattedValue holds the text the user
        ' entered.
        Dim oCell As DataGridViewCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)

        Dim strOldValue As String = ConvStr(oCell.Value, "")
        Dim strNewValue As String = ConvStr(e.FormattedValue, "")

        ' dTemp only receives the parsed number. The value written to the row comes from the
        ' grid's own commit after validation, not from here.
        Dim dTemp As Decimal = Nothing
        ' TryParse uses the current culture, so with a comma decimal separator "12,5" gives 12.5.
        ' A leading sign and group separators are also accepted. An empty string fails, so a
        ' cleared numeric cell is rejected as well.
        If Decimal.TryParse(strNewValue, dTemp) Then
            ' With a Finnish culture, 12,5 parses and the commit goes ahead. Under an English
            ' culture the comma is the group separator, so 12,5 parses as 125.
            RemoveHandler dgv.CellValidating, AddressOf NumericValidator
        Else
            ' The stored value goes back through ConvDec before the commit is cancelled, so the
            ' rejected text is not saved as the cell value.
            oCell.Value = ConvDec(oCell.Value, Nothing)
            ' Cancel keeps the focus and the editor in this cell. The user has to type a value
            ' that parses or cancel the edit to leave it.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Per-keystroke filter for columns tagged with the numeric marker. The parameter is typed
    ''' EventArgs so the method can be attached to KeyPress, and the TypeOf check guards the cast.
    ''' Single keys are all it sees, so the finished value is checked again in NumericValidator.
    ''' </summary>
    Private Shared Sub NumericTextBoxHandler(sender As Object, e As EventArgs)
        ' KeyPress always supplies KeyPressEventArgs, so this test fails only if the method is
        ' attached to another event.
        If TypeOf e Is KeyPressEventArgs Then
            ' Typing 12,5- passes key by key: 1, 2, the comma, 5 and the dash all get through,
            ' while a letter or a period is dropped. Delete and the arrow keys raise no KeyPress,
            ' so they are never filtered.
            Dim oEvArg As KeyPressEventArgs = CType(e, KeyPressEventArgs)

            'Comma is always let through
            Dim bNotComma As Boolean = Not Asc(oEvArg.KeyChar) = 44

            'Block everything but Enter, Backspace, Dash and digits
            If bNotComma And Not (Asc(oEvArg.KeyChar) = 13 OrElse Asc(oEvArg.KeyChar) = 8 OrElse Asc(oEvArg.KeyChar) = 45 OrElse IsNumeric(oEvArg.KeyChar)) Then
                ' Setting Handled drops the character before it reaches the TextBox. A period is
                ' not in the allowed set, so decimals have to be typed with a comma. The dash is
                ' accepted at any position, not only first.
                oEvArg.Handled = True
            End If
        End If
    End Sub
End Class
