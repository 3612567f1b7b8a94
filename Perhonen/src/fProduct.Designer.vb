<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProduct
    Inherits Base.fBaseMainForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProduct))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeProductCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuChangeStockAmount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFromXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFromCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintProductList = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtProductPrice = New System.Windows.Forms.TextBox()
        Me.txtProductName = New System.Windows.Forms.TextBox()
        Me.txtProductCode = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtOurReference = New System.Windows.Forms.TextBox()
        Me.txtProductCodefdf = New System.Windows.Forms.TextBox()
        Me.txtProductTaxPercentage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProductStockAmount = New System.Windows.Forms.TextBox()
        Me.lblInStock = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtMark = New System.Windows.Forms.TextBox()
        Me.txtYourReference = New System.Windows.Forms.TextBox()
        Me.txtProductUnit = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkRowsIncludeTaxes = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProductCostCenter = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProductInfo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtProductNetPrice = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtProductProfitPercentage = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtEAN = New System.Windows.Forms.TextBox()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctions, Me.mnuPrint})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(463, 24)
        Me.MenuStrip.TabIndex = 52
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChangeProductCode, Me.mnuChangeStockAmount, Me.ToolStripSeparator1, Me.mnuImportFromXML, Me.mnuImportFromCSV})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuChangeProductCode
        '
        Me.mnuChangeProductCode.Image = CType(resources.GetObject("mnuChangeProductCode.Image"), System.Drawing.Image)
        Me.mnuChangeProductCode.Name = "mnuChangeProductCode"
        Me.mnuChangeProductCode.Size = New System.Drawing.Size(258, 22)
        Me.mnuChangeProductCode.Text = "Vaihda tuotekoodi..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(255, 6)
        '
        'mnuChangeStockAmount
        '
        Me.mnuChangeStockAmount.Image = CType(resources.GetObject("mnuChangeStockAmount.Image"), System.Drawing.Image)
        Me.mnuChangeStockAmount.Name = "mnuChangeStockAmount"
        Me.mnuChangeStockAmount.Size = New System.Drawing.Size(258, 22)
        Me.mnuChangeStockAmount.Text = "Muuta varastosaldo..."
        '
        'mnuImportFromXML
        '
        Me.mnuImportFromXML.Name = "mnuImportFromXML"
        Me.mnuImportFromXML.Size = New System.Drawing.Size(258, 22)
        Me.mnuImportFromXML.Text = "Tuo tuotetietoja XML-tiedostosta..."
        Me.mnuImportFromXML.Visible = False
        '
        'mnuImportFromCSV
        '
        Me.mnuImportFromCSV.Image = CType(resources.GetObject("mnuImportFromCSV.Image"), System.Drawing.Image)
        Me.mnuImportFromCSV.Name = "mnuImportFromCSV"
        Me.mnuImportFromCSV.Size = New System.Drawing.Size(258, 22)
        Me.mnuImportFromCSV.Text = "Tuo tuotetietoja CSV-tiedostosta..."
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintProductList})
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuPrint.Text = "Tulosta"
        '
        'mnuPrintProductList
        '
        Me.mnuPrintProductList.Image = CType(resources.GetObject("mnuPrintProductList.Image"), System.Drawing.Image)
        Me.mnuPrintProductList.Name = "mnuPrintProductList"
        Me.mnuPrintProductList.Size = New System.Drawing.Size(135, 22)
        Me.mnuPrintProductList.Text = "Tuotelista..."
        '
        'txtProductPrice
        '
        Me.txtProductPrice.Location = New System.Drawing.Point(84, 92)
        Me.txtProductPrice.Name = "txtProductPrice"
        Me.txtProductPrice.Size = New System.Drawing.Size(58, 20)
        Me.txtProductPrice.TabIndex = 4
        Me.txtProductPrice.Tag = "[Product.ProductPrice]"
        Me.txtProductPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(84, 48)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(370, 20)
        Me.txtProductName.TabIndex = 2
        Me.txtProductName.Tag = "[Product.ProductName]"
        '
        'txtProductCode
        '
        Me.txtProductCode.Location = New System.Drawing.Point(84, 27)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.Size = New System.Drawing.Size(142, 20)
        Me.txtProductCode.TabIndex = 1
        Me.txtProductCode.TabStop = False
        Me.txtProductCode.Tag = "[Product.ProductCode][readonly]"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(48, 95)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "Hinta"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(41, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "Nimike"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(46, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "Koodi"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOurReference
        '
        Me.txtOurReference.Location = New System.Drawing.Point(86, 58)
        Me.txtOurReference.Name = "txtOurReference"
        Me.txtOurReference.Size = New System.Drawing.Size(142, 20)
        Me.txtOurReference.TabIndex = 59
        '
        'txtProductCodefdf
        '
        Me.txtProductCodefdf.Location = New System.Drawing.Point(86, 58)
        Me.txtProductCodefdf.Name = "txtProductCodefdf"
        Me.txtProductCodefdf.Size = New System.Drawing.Size(142, 20)
        Me.txtProductCodefdf.TabIndex = 59
        '
        'txtProductTaxPercentage
        '
        Me.txtProductTaxPercentage.Location = New System.Drawing.Point(84, 115)
        Me.txtProductTaxPercentage.Name = "txtProductTaxPercentage"
        Me.txtProductTaxPercentage.Size = New System.Drawing.Size(58, 20)
        Me.txtProductTaxPercentage.TabIndex = 5
        Me.txtProductTaxPercentage.Tag = "[Product.ProductTaxPercentage]"
        Me.txtProductTaxPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(40, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Vero %"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProductStockAmount
        '
        Me.txtProductStockAmount.Location = New System.Drawing.Point(396, 70)
        Me.txtProductStockAmount.Name = "txtProductStockAmount"
        Me.txtProductStockAmount.Size = New System.Drawing.Size(58, 20)
        Me.txtProductStockAmount.TabIndex = 66
        Me.txtProductStockAmount.TabStop = False
        Me.txtProductStockAmount.Tag = "[Product.ProductStockAmount][readonly]"
        Me.txtProductStockAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInStock
        '
        Me.lblInStock.AutoSize = True
        Me.lblInStock.BackColor = System.Drawing.Color.Transparent
        Me.lblInStock.Location = New System.Drawing.Point(331, 73)
        Me.lblInStock.Name = "lblInStock"
        Me.lblInStock.Size = New System.Drawing.Size(59, 13)
        Me.lblInStock.TabIndex = 62
        Me.lblInStock.Text = "Varastossa"
        Me.lblInStock.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(86, 146)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(142, 20)
        Me.TextBox2.TabIndex = 63
        Me.TextBox2.Tag = "[Product.ProductStockAmount]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(86, 122)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(142, 20)
        Me.TextBox1.TabIndex = 61
        Me.TextBox1.Tag = "[Product.ProductTaxPercentage]"
        '
        'txtMark
        '
        Me.txtMark.Location = New System.Drawing.Point(86, 100)
        Me.txtMark.Name = "txtMark"
        Me.txtMark.Size = New System.Drawing.Size(142, 20)
        Me.txtMark.TabIndex = 57
        Me.txtMark.Tag = "[Product.ProductPrice]"
        '
        'txtYourReference
        '
        Me.txtYourReference.Location = New System.Drawing.Point(86, 79)
        Me.txtYourReference.Name = "txtYourReference"
        Me.txtYourReference.Size = New System.Drawing.Size(142, 20)
        Me.txtYourReference.TabIndex = 58
        Me.txtYourReference.Tag = "[Product.ProductName]"
        '
        'txtProductUnit
        '
        Me.txtProductUnit.Location = New System.Drawing.Point(84, 70)
        Me.txtProductUnit.Name = "txtProductUnit"
        Me.txtProductUnit.Size = New System.Drawing.Size(58, 20)
        Me.txtProductUnit.TabIndex = 3
        Me.txtProductUnit.Tag = "[Product.ProductUnit]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(35, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "Yksikkö"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkRowsIncludeTaxes
        '
        Me.chkRowsIncludeTaxes.BackColor = System.Drawing.Color.Transparent
        Me.chkRowsIncludeTaxes.Location = New System.Drawing.Point(85, 134)
        Me.chkRowsIncludeTaxes.Name = "chkRowsIncludeTaxes"
        Me.chkRowsIncludeTaxes.Size = New System.Drawing.Size(140, 23)
        Me.chkRowsIncludeTaxes.TabIndex = 6
        Me.chkRowsIncludeTaxes.Tag = "[product.PricesIncludeTax]"
        Me.chkRowsIncludeTaxes.Text = "à-hinta sisältää veron"
        Me.chkRowsIncludeTaxes.UseVisualStyleBackColor = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(258, 136)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 11
        Me.TextBox3.Tag = "[Product.ProductAccount]"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(230, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "Tili"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox5
        '
        Me.TextBox5.Enabled = False
        Me.TextBox5.Location = New System.Drawing.Point(396, 117)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(58, 20)
        Me.TextBox5.TabIndex = 68
        Me.TextBox5.TabStop = False
        Me.TextBox5.Tag = "[Product.ProductIncomingAmount][readonly]"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(346, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "Tulossa"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(396, 93)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(58, 20)
        Me.TextBox4.TabIndex = 67
        Me.TextBox4.TabStop = False
        Me.TextBox4.Tag = "[Product.ProductOutgoingAmount][readonly]"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(340, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Menossa"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProductCostCenter
        '
        Me.txtProductCostCenter.Location = New System.Drawing.Point(258, 92)
        Me.txtProductCostCenter.Name = "txtProductCostCenter"
        Me.txtProductCostCenter.Size = New System.Drawing.Size(60, 20)
        Me.txtProductCostCenter.TabIndex = 9
        Me.txtProductCostCenter.Tag = "[Product.ProductCostCenter]"
        Me.txtProductCostCenter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(183, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 105
        Me.Label6.Text = "Kust. paikka"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProductInfo
        '
        Me.txtProductInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProductInfo.Location = New System.Drawing.Point(84, 163)
        Me.txtProductInfo.Multiline = True
        Me.txtProductInfo.Name = "txtProductInfo"
        Me.txtProductInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtProductInfo.Size = New System.Drawing.Size(370, 159)
        Me.txtProductInfo.TabIndex = 7
        Me.txtProductInfo.Tag = "[Product.ProductInfo]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(55, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(25, 13)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "Info"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProductNetPrice
        '
        Me.txtProductNetPrice.Location = New System.Drawing.Point(258, 70)
        Me.txtProductNetPrice.Name = "txtProductNetPrice"
        Me.txtProductNetPrice.Size = New System.Drawing.Size(60, 20)
        Me.txtProductNetPrice.TabIndex = 8
        Me.txtProductNetPrice.Tag = "[Product.ProductNetPrice]"
        Me.txtProductNetPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(193, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 109
        Me.Label8.Text = "Nettohinta"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProductProfitPercentage
        '
        Me.txtProductProfitPercentage.Location = New System.Drawing.Point(258, 114)
        Me.txtProductProfitPercentage.Name = "txtProductProfitPercentage"
        Me.txtProductProfitPercentage.Size = New System.Drawing.Size(60, 20)
        Me.txtProductProfitPercentage.TabIndex = 10
        Me.txtProductProfitPercentage.Tag = "[Product.ProductProfitPercentage]"
        Me.txtProductProfitPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(209, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 111
        Me.Label12.Text = "Kate %"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(235, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "EAN"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEAN
        '
        Me.txtEAN.Location = New System.Drawing.Point(270, 27)
        Me.txtEAN.Name = "txtEAN"
        Me.txtEAN.Size = New System.Drawing.Size(184, 20)
        Me.txtEAN.TabIndex = 7
        Me.txtEAN.Tag = "[Product.ProductEAN]"
        '
        'fProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 356)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtProductProfitPercentage)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtProductNetPrice)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtProductStockAmount)
        Me.Controls.Add(Me.lblInStock)
        Me.Controls.Add(Me.txtProductInfo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtProductCostCenter)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtProductUnit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtProductTaxPercentage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProductPrice)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.txtEAN)
        Me.Controls.Add(Me.txtProductCode)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.chkRowsIncludeTaxes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(479, 394)
        Me.Name = "fProduct"
        Me.Text = "Tuote"
        Me.Controls.SetChildIndex(Me.chkRowsIncludeTaxes, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.txtProductCode, 0)
        Me.Controls.SetChildIndex(Me.txtEAN, 0)
        Me.Controls.SetChildIndex(Me.txtProductName, 0)
        Me.Controls.SetChildIndex(Me.txtProductPrice, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtProductTaxPercentage, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtProductUnit, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.TextBox3, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtProductCostCenter, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.txtProductInfo, 0)
        Me.Controls.SetChildIndex(Me.lblInStock, 0)
        Me.Controls.SetChildIndex(Me.txtProductStockAmount, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.txtProductNetPrice, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TextBox4, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.txtProductProfitPercentage, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.TextBox5, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtProductPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtProductName As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtOurReference As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCodefdf As System.Windows.Forms.TextBox
    Friend WithEvents txtProductTaxPercentage As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProductStockAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblInStock As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMark As System.Windows.Forms.TextBox
    Friend WithEvents txtYourReference As System.Windows.Forms.TextBox
    Friend WithEvents txtProductUnit As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkRowsIncludeTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mnuChangeStockAmount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintProductList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeProductCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtProductCostCenter As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtProductInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents mnuImportFromXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportFromCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtProductNetPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtProductProfitPercentage As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtEAN As System.Windows.Forms.TextBox
End Class
