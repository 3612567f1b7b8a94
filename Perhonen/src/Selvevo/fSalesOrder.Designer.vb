Imports Perhonen
Namespace Global.Selvevo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSalesOrder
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim ListaMyyntitilauksistaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSalesOrder))
        DataGridViewCellStyle1 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle5 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeliver = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLemonsoftXMLTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOrderConfirmation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPackingList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToimitusläheteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintOffer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayDeliveries = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.dtInvoiceDueDate = New System.Windows.Forms.DateTimePicker()
        Me.dtInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.txtInvoiceOurReference = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtCustomNote = New System.Windows.Forms.LinkLabel()
        Me.chkSalesOrderStateInvoiced = New System.Windows.Forms.CheckBox()
        Me.chkSalesOrderStateDelivered = New System.Windows.Forms.CheckBox()
        Me.chkSalesOrderStateConfirmed = New System.Windows.Forms.CheckBox()
        Me.chkSalesOrderStateOpen = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkInvoiceStateNotReady = New System.Windows.Forms.CheckBox()
        Me.txtDeliveryCustomerName1 = New System.Windows.Forms.TextBox()
        Me.comSeller = New System.Windows.Forms.ComboBox()
        Me.txtDeliveryCustomerNumber = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtDeliveryCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.btnDeliveryCustomer = New System.Windows.Forms.Button()
        Me.txtInvoiceNotes = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.comDeliveryMethod = New System.Windows.Forms.ComboBox()
        Me.comDeliveryTerm = New System.Windows.Forms.ComboBox()
        Me.comPaymentTerm = New System.Windows.Forms.ComboBox()
        Me.txtInvoiceYourReference = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlDelivery = New System.Windows.Forms.Panel()
        Me.btnAddCustomer = New System.Windows.Forms.Button()
        Me.txtInvoiceCustomerNumber = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtInvoiceCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtInvoiceCustomerName2 = New System.Windows.Forms.TextBox()
        Me.btnInvoiceCustomer = New System.Windows.Forms.Button()
        Me.txtInvoiceCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtInvoiceCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.pnlOrder = New System.Windows.Forms.Panel()
        Me.btnOrderCustomer = New System.Windows.Forms.Button()
        Me.txtOrderCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerNumber = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtInvoiceSumTax = New System.Windows.Forms.TextBox()
        Me.lblInvoiceTaxSum = New System.Windows.Forms.Label()
        Me.txtInvoiceSumWithTaxes = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtInvoiceSumWithoutTaxes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.popStatus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HaeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeskeneräisetKESKENToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TulostetutTULOSTETTUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuoritetutSUORITETTUToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnInsertProduct = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.grdRows = New ControlLib.DataGridViewKP()
        Me.Tuotekoodi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Selite = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeliveredAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Veroton = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Verollinen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tili = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlInvoiceSums = New System.Windows.Forms.Panel()
        Me.chkRowsIncludeTaxes = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtInvoiceSumTaxi = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.mnuSellers = New System.Windows.Forms.ToolStripMenuItem()
        ListaMyyntitilauksistaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDelivery.SuspendLayout()
        Me.pnlOrder.SuspendLayout()
        Me.popStatus.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grdRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvoiceSums.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListaMyyntitilauksistaToolStripMenuItem
        '
        ListaMyyntitilauksistaToolStripMenuItem.Enabled = False
        ListaMyyntitilauksistaToolStripMenuItem.Image = CType(resources.GetObject("ListaMyyntitilauksistaToolStripMenuItem.Image"), System.Drawing.Image)
        ListaMyyntitilauksistaToolStripMenuItem.Name = "ListaMyyntitilauksistaToolStripMenuItem"
        ListaMyyntitilauksistaToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        ListaMyyntitilauksistaToolStripMenuItem.Text = "Lista myyntitilauksista..."
        ListaMyyntitilauksistaToolStripMenuItem.Visible = False
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctions, Me.mnuPrint, Me.mnuShow})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1086, 24)
        Me.MenuStrip.TabIndex = 4
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeliver, Me.mnuLemonsoftXMLTest})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuDeliver
        '
        Me.mnuDeliver.Image = CType(resources.GetObject("mnuDeliver.Image"), System.Drawing.Image)
        Me.mnuDeliver.Name = "mnuDeliver"
        Me.mnuDeliver.Size = New System.Drawing.Size(194, 22)
        Me.mnuDeliver.Text = "Toimita tilaus..."
        '
        'mnuLemonsoftXMLTest
        '
        Me.mnuLemonsoftXMLTest.Name = "mnuLemonsoftXMLTest"
        Me.mnuLemonsoftXMLTest.Size = New System.Drawing.Size(194, 22)
        Me.mnuLemonsoftXMLTest.Text = "Lemonsoft XML-testi..."
        Me.mnuLemonsoftXMLTest.Visible = False
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintOrderConfirmation, Me.mnuPrintPackingList, Me.ToimitusläheteToolStripMenuItem, Me.ToolStripSeparator2, ListaMyyntitilauksistaToolStripMenuItem, Me.ToolStripSeparator1, Me.mnuPrintOffer})
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuPrint.Text = "Tulosta"
        '
        'mnuPrintOrderConfirmation
        '
        Me.mnuPrintOrderConfirmation.Image = CType(resources.GetObject("mnuPrintOrderConfirmation.Image"), System.Drawing.Image)
        Me.mnuPrintOrderConfirmation.Name = "mnuPrintOrderConfirmation"
        Me.mnuPrintOrderConfirmation.Size = New System.Drawing.Size(199, 22)
        Me.mnuPrintOrderConfirmation.Text = "Tilausvahvistus..."
        '
        'mnuPrintPackingList
        '
        Me.mnuPrintPackingList.Image = CType(resources.GetObject("mnuPrintPackingList.Image"), System.Drawing.Image)
        Me.mnuPrintPackingList.Name = "mnuPrintPackingList"
        Me.mnuPrintPackingList.Size = New System.Drawing.Size(199, 22)
        Me.mnuPrintPackingList.Text = "Keräyslähete..."
        '
        'ToimitusläheteToolStripMenuItem
        '
        Me.ToimitusläheteToolStripMenuItem.Enabled = False
        Me.ToimitusläheteToolStripMenuItem.Image = CType(resources.GetObject("ToimitusläheteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ToimitusläheteToolStripMenuItem.Name = "ToimitusläheteToolStripMenuItem"
        Me.ToimitusläheteToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ToimitusläheteToolStripMenuItem.Text = "Toimituslähete..."
        Me.ToimitusläheteToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'mnuPrintOffer
        '
        Me.mnuPrintOffer.Image = CType(resources.GetObject("mnuPrintOffer.Image"), System.Drawing.Image)
        Me.mnuPrintOffer.Name = "mnuPrintOffer"
        Me.mnuPrintOffer.Size = New System.Drawing.Size(199, 22)
        Me.mnuPrintOffer.Text = "Tarjous..."
        '
        'mnuShow
        '
        Me.mnuShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisplayDeliveries})
        Me.mnuShow.Image = CType(resources.GetObject("mnuShow.Image"), System.Drawing.Image)
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(66, 20)
        Me.mnuShow.Text = "Näytä"
        '
        'mnuDisplayDeliveries
        '
        Me.mnuDisplayDeliveries.Enabled = False
        Me.mnuDisplayDeliveries.Image = CType(resources.GetObject("mnuDisplayDeliveries.Image"), System.Drawing.Image)
        Me.mnuDisplayDeliveries.Name = "mnuDisplayDeliveries"
        Me.mnuDisplayDeliveries.Size = New System.Drawing.Size(196, 22)
        Me.mnuDisplayDeliveries.Text = "Tilauksen toimitukset..."
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'dtInvoiceDueDate
        '
        Me.dtInvoiceDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtInvoiceDueDate.Location = New System.Drawing.Point(624, 16)
        Me.dtInvoiceDueDate.Name = "dtInvoiceDueDate"
        Me.dtInvoiceDueDate.Size = New System.Drawing.Size(100, 20)
        Me.dtInvoiceDueDate.TabIndex = 8
        Me.dtInvoiceDueDate.Tag = "[SalesOrder.SalesOrderDeliveryDate]"
        Me.ToolTip.SetToolTip(Me.dtInvoiceDueDate, "Laskun eräpäivä")
        '
        'dtInvoiceDate
        '
        Me.dtInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtInvoiceDate.Location = New System.Drawing.Point(251, 16)
        Me.dtInvoiceDate.Name = "dtInvoiceDate"
        Me.dtInvoiceDate.Size = New System.Drawing.Size(100, 20)
        Me.dtInvoiceDate.TabIndex = 6
        Me.dtInvoiceDate.Tag = "[SalesOrder.SalesOrderDate]"
        Me.ToolTip.SetToolTip(Me.dtInvoiceDate, "Laskun päivämäärä")
        '
        'txtInvoiceOurReference
        '
        Me.txtInvoiceOurReference.Location = New System.Drawing.Point(251, 59)
        Me.txtInvoiceOurReference.Name = "txtInvoiceOurReference"
        Me.txtInvoiceOurReference.Size = New System.Drawing.Size(209, 20)
        Me.txtInvoiceOurReference.TabIndex = 9
        Me.txtInvoiceOurReference.Tag = "[SalesOrder.SalesOrderOurReference]"
        Me.ToolTip.SetToolTip(Me.txtInvoiceOurReference, "Meidän viitteemme asiakkaalle")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 377.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlDelivery, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlOrder, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 63)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1086, 165)
        Me.TableLayoutPanel2.TabIndex = 57
        Me.TableLayoutPanel2.Tag = "#SAVE#"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtCustomNote)
        Me.Panel1.Controls.Add(Me.chkSalesOrderStateInvoiced)
        Me.Panel1.Controls.Add(Me.chkSalesOrderStateDelivered)
        Me.Panel1.Controls.Add(Me.chkSalesOrderStateConfirmed)
        Me.Panel1.Controls.Add(Me.chkSalesOrderStateOpen)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.chkInvoiceStateNotReady)
        Me.Panel1.Controls.Add(Me.txtDeliveryCustomerName1)
        Me.Panel1.Controls.Add(Me.comSeller)
        Me.Panel1.Controls.Add(Me.txtDeliveryCustomerNumber)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txtDeliveryCustomerName2)
        Me.Panel1.Controls.Add(Me.txtDeliveryCustomerAddress1)
        Me.Panel1.Controls.Add(Me.txtDeliveryCustomerAddress2)
        Me.Panel1.Controls.Add(Me.btnDeliveryCustomer)
        Me.Panel1.Controls.Add(Me.txtInvoiceNotes)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.comDeliveryMethod)
        Me.Panel1.Controls.Add(Me.comDeliveryTerm)
        Me.Panel1.Controls.Add(Me.comPaymentTerm)
        Me.Panel1.Controls.Add(Me.txtInvoiceYourReference)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtInvoiceOurReference)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.dtInvoiceDate)
        Me.Panel1.Controls.Add(Me.dtInvoiceDueDate)
        Me.Panel1.Location = New System.Drawing.Point(3, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(729, 162)
        Me.Panel1.TabIndex = 57
        '
        'txtCustomNote
        '
        Me.txtCustomNote.AutoSize = True
        Me.txtCustomNote.Location = New System.Drawing.Point(193, 84)
        Me.txtCustomNote.Name = "txtCustomNote"
        Me.txtCustomNote.Size = New System.Drawing.Size(52, 13)
        Me.txtCustomNote.TabIndex = 51
        Me.txtCustomNote.TabStop = True
        Me.txtCustomNote.Text = "Lisätiedot"
        '
        'chkSalesOrderStateInvoiced
        '
        Me.chkSalesOrderStateInvoiced.AutoSize = True
        Me.chkSalesOrderStateInvoiced.Location = New System.Drawing.Point(541, 140)
        Me.chkSalesOrderStateInvoiced.Name = "chkSalesOrderStateInvoiced"
        Me.chkSalesOrderStateInvoiced.Size = New System.Drawing.Size(76, 17)
        Me.chkSalesOrderStateInvoiced.TabIndex = 50
        Me.chkSalesOrderStateInvoiced.Tag = "[SalesOrder.SalesOrderStateInvoiced]"
        Me.chkSalesOrderStateInvoiced.Text = "Laskutettu"
        Me.chkSalesOrderStateInvoiced.UseVisualStyleBackColor = True
        '
        'chkSalesOrderStateDelivered
        '
        Me.chkSalesOrderStateDelivered.AutoSize = True
        Me.chkSalesOrderStateDelivered.Location = New System.Drawing.Point(463, 140)
        Me.chkSalesOrderStateDelivered.Name = "chkSalesOrderStateDelivered"
        Me.chkSalesOrderStateDelivered.Size = New System.Drawing.Size(72, 17)
        Me.chkSalesOrderStateDelivered.TabIndex = 49
        Me.chkSalesOrderStateDelivered.Tag = "[SalesOrder.SalesOrderStateDelivered]"
        Me.chkSalesOrderStateDelivered.Text = "Toimitettu"
        Me.chkSalesOrderStateDelivered.UseVisualStyleBackColor = True
        '
        'chkSalesOrderStateConfirmed
        '
        Me.chkSalesOrderStateConfirmed.AutoSize = True
        Me.chkSalesOrderStateConfirmed.Location = New System.Drawing.Point(378, 140)
        Me.chkSalesOrderStateConfirmed.Name = "chkSalesOrderStateConfirmed"
        Me.chkSalesOrderStateConfirmed.Size = New System.Drawing.Size(79, 17)
        Me.chkSalesOrderStateConfirmed.TabIndex = 48
        Me.chkSalesOrderStateConfirmed.Tag = "[SalesOrder.SalesOrderStateConfirmed]"
        Me.chkSalesOrderStateConfirmed.Text = "Vahvistettu"
        Me.chkSalesOrderStateConfirmed.UseVisualStyleBackColor = True
        '
        'chkSalesOrderStateOpen
        '
        Me.chkSalesOrderStateOpen.AutoSize = True
        Me.chkSalesOrderStateOpen.Location = New System.Drawing.Point(319, 140)
        Me.chkSalesOrderStateOpen.Name = "chkSalesOrderStateOpen"
        Me.chkSalesOrderStateOpen.Size = New System.Drawing.Size(53, 17)
        Me.chkSalesOrderStateOpen.TabIndex = 47
        Me.chkSalesOrderStateOpen.Tag = "[SalesOrder.SalesOrderStateOpen]"
        Me.chkSalesOrderStateOpen.Text = "Avoin"
        Me.chkSalesOrderStateOpen.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(221, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 13)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Tila"
        '
        'chkInvoiceStateNotReady
        '
        Me.chkInvoiceStateNotReady.AutoSize = True
        Me.chkInvoiceStateNotReady.Location = New System.Drawing.Point(251, 140)
        Me.chkInvoiceStateNotReady.Name = "chkInvoiceStateNotReady"
        Me.chkInvoiceStateNotReady.Size = New System.Drawing.Size(62, 17)
        Me.chkInvoiceStateNotReady.TabIndex = 45
        Me.chkInvoiceStateNotReady.Tag = "[SalesOrder.SalesOrderStateNotReady]"
        Me.chkInvoiceStateNotReady.Text = "Kesken"
        Me.chkInvoiceStateNotReady.UseVisualStyleBackColor = True
        '
        'txtDeliveryCustomerName1
        '
        Me.txtDeliveryCustomerName1.Location = New System.Drawing.Point(1, 36)
        Me.txtDeliveryCustomerName1.Name = "txtDeliveryCustomerName1"
        Me.txtDeliveryCustomerName1.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerName1.TabIndex = 1
        Me.txtDeliveryCustomerName1.Tag = "[SalesOrder.DeliveryCustomerName1]"
        '
        'comSeller
        '
        Me.comSeller.FormattingEnabled = True
        Me.comSeller.Location = New System.Drawing.Point(251, 37)
        Me.comSeller.Name = "comSeller"
        Me.comSeller.Size = New System.Drawing.Size(209, 21)
        Me.comSeller.TabIndex = 37
        Me.comSeller.Tag = "[SalesOrder.SellerNumber]"
        '
        'txtDeliveryCustomerNumber
        '
        Me.txtDeliveryCustomerNumber.Location = New System.Drawing.Point(1, 16)
        Me.txtDeliveryCustomerNumber.Name = "txtDeliveryCustomerNumber"
        Me.txtDeliveryCustomerNumber.Size = New System.Drawing.Size(138, 20)
        Me.txtDeliveryCustomerNumber.TabIndex = 0
        Me.txtDeliveryCustomerNumber.Tag = "[SalesOrder.DeliveryCustomerNumber]"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(211, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Myyjä"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDeliveryCustomerName2
        '
        Me.txtDeliveryCustomerName2.Location = New System.Drawing.Point(1, 56)
        Me.txtDeliveryCustomerName2.Name = "txtDeliveryCustomerName2"
        Me.txtDeliveryCustomerName2.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerName2.TabIndex = 2
        Me.txtDeliveryCustomerName2.Tag = "[SalesOrder.DeliveryCustomerName2]"
        '
        'txtDeliveryCustomerAddress1
        '
        Me.txtDeliveryCustomerAddress1.Location = New System.Drawing.Point(1, 76)
        Me.txtDeliveryCustomerAddress1.Name = "txtDeliveryCustomerAddress1"
        Me.txtDeliveryCustomerAddress1.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerAddress1.TabIndex = 3
        Me.txtDeliveryCustomerAddress1.Tag = "[SalesOrder.DeliveryCustomerAddress1]"
        '
        'txtDeliveryCustomerAddress2
        '
        Me.txtDeliveryCustomerAddress2.Location = New System.Drawing.Point(1, 96)
        Me.txtDeliveryCustomerAddress2.Name = "txtDeliveryCustomerAddress2"
        Me.txtDeliveryCustomerAddress2.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerAddress2.TabIndex = 4
        Me.txtDeliveryCustomerAddress2.Tag = "[SalesOrder.DeliveryCustomerAddress2]"
        '
        'btnDeliveryCustomer
        '
        Me.btnDeliveryCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDeliveryCustomer.Image = CType(resources.GetObject("btnDeliveryCustomer.Image"), System.Drawing.Image)
        Me.btnDeliveryCustomer.Location = New System.Drawing.Point(145, 12)
        Me.btnDeliveryCustomer.Name = "btnDeliveryCustomer"
        Me.btnDeliveryCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnDeliveryCustomer.TabIndex = 41
        Me.btnDeliveryCustomer.Text = "..."
        Me.btnDeliveryCustomer.UseVisualStyleBackColor = False
        '
        'txtInvoiceNotes
        '
        Me.txtInvoiceNotes.Location = New System.Drawing.Point(251, 81)
        Me.txtInvoiceNotes.Multiline = True
        Me.txtInvoiceNotes.Name = "txtInvoiceNotes"
        Me.txtInvoiceNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInvoiceNotes.Size = New System.Drawing.Size(473, 55)
        Me.txtInvoiceNotes.TabIndex = 11
        Me.txtInvoiceNotes.Tag = "[SalesOrder.SalesOrderNotes]"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(3, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Toimitustiedot"
        '
        'comDeliveryMethod
        '
        Me.comDeliveryMethod.FormattingEnabled = True
        Me.comDeliveryMethod.Location = New System.Drawing.Point(1, 117)
        Me.comDeliveryMethod.Name = "comDeliveryMethod"
        Me.comDeliveryMethod.Size = New System.Drawing.Size(174, 21)
        Me.comDeliveryMethod.TabIndex = 5
        Me.comDeliveryMethod.Tag = "[SalesOrder.DeliveryMethodNumber]"
        '
        'comDeliveryTerm
        '
        Me.comDeliveryTerm.FormattingEnabled = True
        Me.comDeliveryTerm.Location = New System.Drawing.Point(1, 139)
        Me.comDeliveryTerm.Name = "comDeliveryTerm"
        Me.comDeliveryTerm.Size = New System.Drawing.Size(174, 21)
        Me.comDeliveryTerm.TabIndex = 6
        Me.comDeliveryTerm.Tag = "[SalesOrder.DeliveryTermNumber]"
        '
        'comPaymentTerm
        '
        Me.comPaymentTerm.FormattingEnabled = True
        Me.comPaymentTerm.Location = New System.Drawing.Point(423, 15)
        Me.comPaymentTerm.Name = "comPaymentTerm"
        Me.comPaymentTerm.Size = New System.Drawing.Size(120, 21)
        Me.comPaymentTerm.TabIndex = 7
        Me.comPaymentTerm.Tag = "[SalesOrder.PaymentTermNumber]"
        '
        'txtInvoiceYourReference
        '
        Me.txtInvoiceYourReference.Location = New System.Drawing.Point(539, 59)
        Me.txtInvoiceYourReference.Name = "txtInvoiceYourReference"
        Me.txtInvoiceYourReference.Size = New System.Drawing.Size(185, 20)
        Me.txtInvoiceYourReference.TabIndex = 10
        Me.txtInvoiceYourReference.Tag = "[SalesOrder.SalesOrderYourReference]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(187, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Viitteemme"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(217, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Pvm"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(479, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Viitteenne"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(357, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Maksuehto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(549, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Toimituspäivä"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlDelivery
        '
        Me.pnlDelivery.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlDelivery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDelivery.Controls.Add(Me.btnAddCustomer)
        Me.pnlDelivery.Controls.Add(Me.txtInvoiceCustomerNumber)
        Me.pnlDelivery.Controls.Add(Me.Label12)
        Me.pnlDelivery.Controls.Add(Me.txtInvoiceCustomerName1)
        Me.pnlDelivery.Controls.Add(Me.txtInvoiceCustomerName2)
        Me.pnlDelivery.Controls.Add(Me.btnInvoiceCustomer)
        Me.pnlDelivery.Controls.Add(Me.txtInvoiceCustomerAddress1)
        Me.pnlDelivery.Controls.Add(Me.txtInvoiceCustomerAddress2)
        Me.pnlDelivery.Location = New System.Drawing.Point(735, 1)
        Me.pnlDelivery.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnlDelivery.MaximumSize = New System.Drawing.Size(174, 200)
        Me.pnlDelivery.Name = "pnlDelivery"
        Me.pnlDelivery.Size = New System.Drawing.Size(172, 162)
        Me.pnlDelivery.TabIndex = 56
        '
        'btnAddCustomer
        '
        Me.btnAddCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAddCustomer.Image = My.Resources.Resources.add
        Me.btnAddCustomer.Location = New System.Drawing.Point(106, 11)
        Me.btnAddCustomer.Name = "btnAddCustomer"
        Me.btnAddCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnAddCustomer.TabIndex = 43
        Me.btnAddCustomer.TabStop = False
        Me.btnAddCustomer.Text = "..."
        Me.btnAddCustomer.UseVisualStyleBackColor = False
        '
        'txtInvoiceCustomerNumber
        '
        Me.txtInvoiceCustomerNumber.Location = New System.Drawing.Point(-2, 15)
        Me.txtInvoiceCustomerNumber.Name = "txtInvoiceCustomerNumber"
        Me.txtInvoiceCustomerNumber.Size = New System.Drawing.Size(102, 20)
        Me.txtInvoiceCustomerNumber.TabIndex = 12
        Me.txtInvoiceCustomerNumber.Tag = "[SalesOrder.InvoiceCustomerNumber]"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(-1, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Laskun saaja"
        '
        'txtInvoiceCustomerName1
        '
        Me.txtInvoiceCustomerName1.Location = New System.Drawing.Point(-2, 35)
        Me.txtInvoiceCustomerName1.Name = "txtInvoiceCustomerName1"
        Me.txtInvoiceCustomerName1.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerName1.TabIndex = 13
        Me.txtInvoiceCustomerName1.Tag = "[SalesOrder.InvoiceCustomerName1]"
        '
        'txtInvoiceCustomerName2
        '
        Me.txtInvoiceCustomerName2.Location = New System.Drawing.Point(-2, 55)
        Me.txtInvoiceCustomerName2.Name = "txtInvoiceCustomerName2"
        Me.txtInvoiceCustomerName2.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerName2.TabIndex = 14
        Me.txtInvoiceCustomerName2.Tag = "[SalesOrder.InvoiceCustomerName2]"
        '
        'btnInvoiceCustomer
        '
        Me.btnInvoiceCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnInvoiceCustomer.Image = CType(resources.GetObject("btnInvoiceCustomer.Image"), System.Drawing.Image)
        Me.btnInvoiceCustomer.Location = New System.Drawing.Point(139, 11)
        Me.btnInvoiceCustomer.Name = "btnInvoiceCustomer"
        Me.btnInvoiceCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnInvoiceCustomer.TabIndex = 34
        Me.btnInvoiceCustomer.TabStop = False
        Me.btnInvoiceCustomer.Text = "..."
        Me.btnInvoiceCustomer.UseVisualStyleBackColor = False
        '
        'txtInvoiceCustomerAddress1
        '
        Me.txtInvoiceCustomerAddress1.Location = New System.Drawing.Point(-2, 75)
        Me.txtInvoiceCustomerAddress1.Name = "txtInvoiceCustomerAddress1"
        Me.txtInvoiceCustomerAddress1.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerAddress1.TabIndex = 15
        Me.txtInvoiceCustomerAddress1.Tag = "[SalesOrder.InvoiceCustomerAddress1]"
        '
        'txtInvoiceCustomerAddress2
        '
        Me.txtInvoiceCustomerAddress2.Location = New System.Drawing.Point(-2, 95)
        Me.txtInvoiceCustomerAddress2.Name = "txtInvoiceCustomerAddress2"
        Me.txtInvoiceCustomerAddress2.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerAddress2.TabIndex = 16
        Me.txtInvoiceCustomerAddress2.Tag = "[SalesOrder.InvoiceCustomerAddress2]"
        '
        'pnlOrder
        '
        Me.pnlOrder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOrder.Controls.Add(Me.btnOrderCustomer)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerName1)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerNumber)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerName2)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerAddress1)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerAddress2)
        Me.pnlOrder.Controls.Add(Me.Label18)
        Me.pnlOrder.Location = New System.Drawing.Point(910, 1)
        Me.pnlOrder.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnlOrder.MaximumSize = New System.Drawing.Size(174, 200)
        Me.pnlOrder.Name = "pnlOrder"
        Me.pnlOrder.Size = New System.Drawing.Size(174, 162)
        Me.pnlOrder.TabIndex = 63
        '
        'btnOrderCustomer
        '
        Me.btnOrderCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnOrderCustomer.Image = CType(resources.GetObject("btnOrderCustomer.Image"), System.Drawing.Image)
        Me.btnOrderCustomer.Location = New System.Drawing.Point(142, 13)
        Me.btnOrderCustomer.Name = "btnOrderCustomer"
        Me.btnOrderCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnOrderCustomer.TabIndex = 42
        Me.btnOrderCustomer.Text = "..."
        Me.btnOrderCustomer.UseVisualStyleBackColor = False
        '
        'txtOrderCustomerName1
        '
        Me.txtOrderCustomerName1.Location = New System.Drawing.Point(-1, 36)
        Me.txtOrderCustomerName1.Name = "txtOrderCustomerName1"
        Me.txtOrderCustomerName1.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerName1.TabIndex = 13
        Me.txtOrderCustomerName1.Tag = "[SalesOrder.OrderCustomerName1]"
        '
        'txtOrderCustomerNumber
        '
        Me.txtOrderCustomerNumber.Location = New System.Drawing.Point(-1, 16)
        Me.txtOrderCustomerNumber.Name = "txtOrderCustomerNumber"
        Me.txtOrderCustomerNumber.Size = New System.Drawing.Size(140, 20)
        Me.txtOrderCustomerNumber.TabIndex = 12
        Me.txtOrderCustomerNumber.Tag = "[SalesOrder.OrderCustomerNumber]"
        '
        'txtOrderCustomerName2
        '
        Me.txtOrderCustomerName2.Location = New System.Drawing.Point(-1, 56)
        Me.txtOrderCustomerName2.Name = "txtOrderCustomerName2"
        Me.txtOrderCustomerName2.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerName2.TabIndex = 14
        Me.txtOrderCustomerName2.Tag = "[SalesOrder.OrderCustomerName2]"
        '
        'txtOrderCustomerAddress1
        '
        Me.txtOrderCustomerAddress1.Location = New System.Drawing.Point(-1, 76)
        Me.txtOrderCustomerAddress1.Name = "txtOrderCustomerAddress1"
        Me.txtOrderCustomerAddress1.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerAddress1.TabIndex = 15
        Me.txtOrderCustomerAddress1.Tag = "[SalesOrder.OrderCustomerAddress1]"
        '
        'txtOrderCustomerAddress2
        '
        Me.txtOrderCustomerAddress2.Location = New System.Drawing.Point(-1, 96)
        Me.txtOrderCustomerAddress2.Name = "txtOrderCustomerAddress2"
        Me.txtOrderCustomerAddress2.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerAddress2.TabIndex = 16
        Me.txtOrderCustomerAddress2.Tag = "[SalesOrder.OrderCustomerAddress2]"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "Tilaaja"
        '
        'txtInvoiceSumTax
        '
        Me.txtInvoiceSumTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumTax.Location = New System.Drawing.Point(775, 4)
        Me.txtInvoiceSumTax.Name = "txtInvoiceSumTax"
        Me.txtInvoiceSumTax.ReadOnly = True
        Me.txtInvoiceSumTax.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceSumTax.TabIndex = 59
        Me.txtInvoiceSumTax.TabStop = False
        Me.txtInvoiceSumTax.Tag = "[SalesOrder.SalesOrderSumTax]  [readonly]"
        Me.txtInvoiceSumTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInvoiceTaxSum
        '
        Me.lblInvoiceTaxSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInvoiceTaxSum.AutoSize = True
        Me.lblInvoiceTaxSum.Location = New System.Drawing.Point(703, 8)
        Me.lblInvoiceTaxSum.Name = "lblInvoiceTaxSum"
        Me.lblInvoiceTaxSum.Size = New System.Drawing.Size(66, 13)
        Me.lblInvoiceTaxSum.TabIndex = 58
        Me.lblInvoiceTaxSum.Text = "Veron osuus"
        '
        'txtInvoiceSumWithTaxes
        '
        Me.txtInvoiceSumWithTaxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumWithTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoiceSumWithTaxes.Location = New System.Drawing.Point(976, 3)
        Me.txtInvoiceSumWithTaxes.Name = "txtInvoiceSumWithTaxes"
        Me.txtInvoiceSumWithTaxes.ReadOnly = True
        Me.txtInvoiceSumWithTaxes.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceSumWithTaxes.TabIndex = 57
        Me.txtInvoiceSumWithTaxes.TabStop = False
        Me.txtInvoiceSumWithTaxes.Tag = "[SalesOrder.SalesOrderSumWithTaxes]  [readonly]"
        Me.txtInvoiceSumWithTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(881, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Verollinen summa"
        '
        'txtInvoiceSumWithoutTaxes
        '
        Me.txtInvoiceSumWithoutTaxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumWithoutTaxes.Location = New System.Drawing.Point(597, 4)
        Me.txtInvoiceSumWithoutTaxes.Name = "txtInvoiceSumWithoutTaxes"
        Me.txtInvoiceSumWithoutTaxes.ReadOnly = True
        Me.txtInvoiceSumWithoutTaxes.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceSumWithoutTaxes.TabIndex = 55
        Me.txtInvoiceSumWithoutTaxes.TabStop = False
        Me.txtInvoiceSumWithoutTaxes.Tag = "[SalesOrder.SalesOrderSumWithoutTaxes]  [readonly]"
        Me.txtInvoiceSumWithoutTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(511, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Veroton summa"
        '
        'popStatus
        '
        Me.popStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HaeToolStripMenuItem, Me.KeskeneräisetKESKENToolStripMenuItem, Me.TulostetutTULOSTETTUToolStripMenuItem, Me.SuoritetutSUORITETTUToolStripMenuItem1})
        Me.popStatus.Name = "popStatus"
        Me.popStatus.Size = New System.Drawing.Size(211, 92)
        Me.popStatus.Text = "Hae kaikki"
        '
        'HaeToolStripMenuItem
        '
        Me.HaeToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.HaeToolStripMenuItem.Name = "HaeToolStripMenuItem"
        Me.HaeToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.HaeToolStripMenuItem.Text = "HAE"
        '
        'KeskeneräisetKESKENToolStripMenuItem
        '
        Me.KeskeneräisetKESKENToolStripMenuItem.Name = "KeskeneräisetKESKENToolStripMenuItem"
        Me.KeskeneräisetKESKENToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.KeskeneräisetKESKENToolStripMenuItem.Text = "Keskeneräiset (KESKEN)"
        '
        'TulostetutTULOSTETTUToolStripMenuItem
        '
        Me.TulostetutTULOSTETTUToolStripMenuItem.Name = "TulostetutTULOSTETTUToolStripMenuItem"
        Me.TulostetutTULOSTETTUToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TulostetutTULOSTETTUToolStripMenuItem.Text = "Tulostetut (TULOSTETTU)"
        '
        'SuoritetutSUORITETTUToolStripMenuItem1
        '
        Me.SuoritetutSUORITETTUToolStripMenuItem1.Name = "SuoritetutSUORITETTUToolStripMenuItem1"
        Me.SuoritetutSUORITETTUToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.SuoritetutSUORITETTUToolStripMenuItem1.Text = "Suoritetut (SUORITETTU)"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.txtStatus)
        Me.Panel2.Controls.Add(Me.lblStatus)
        Me.Panel2.Controls.Add(Me.txtNumber)
        Me.Panel2.Controls.Add(Me.lblNumber)
        Me.Panel2.Location = New System.Drawing.Point(3, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1081, 33)
        Me.Panel2.TabIndex = 58
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Green
        Me.Label21.Location = New System.Drawing.Point(956, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(119, 17)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "MYYNTITILAUS"
        '
        'txtStatus
        '
        Me.txtStatus.ContextMenuStrip = Me.popStatus
        Me.txtStatus.Location = New System.Drawing.Point(251, 6)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(110, 20)
        Me.txtStatus.TabIndex = 4
        Me.txtStatus.TabStop = False
        Me.txtStatus.Text = "KESKEN"
        Me.txtStatus.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(221, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(24, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Tila"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblStatus.Visible = False
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(66, 6)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(104, 20)
        Me.txtNumber.TabIndex = 1
        Me.txtNumber.TabStop = False
        Me.txtNumber.Tag = "[SalesOrder.SalesOrderNumber] [readonly]"
        '
        'lblNumber
        '
        Me.lblNumber.AutoSize = True
        Me.lblNumber.Location = New System.Drawing.Point(16, 9)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(44, 13)
        Me.lblNumber.TabIndex = 0
        Me.lblNumber.Text = "Numero"
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 92.53376!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 68.18182!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1086, 39)
        Me.TableLayoutPanel1.TabIndex = 59
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel6, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.pnlInvoiceSums, 0, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 228)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1086, 303)
        Me.TableLayoutPanel3.TabIndex = 60
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ToolStrip1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1080, 24)
        Me.Panel6.TabIndex = 64
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInsertProduct})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(96, 25)
        Me.ToolStrip1.TabIndex = 50
        Me.ToolStrip1.Text = "ToolStrip2"
        '
        'btnInsertProduct
        '
        Me.btnInsertProduct.Image = CType(resources.GetObject("btnInsertProduct.Image"), System.Drawing.Image)
        Me.btnInsertProduct.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsertProduct.Name = "btnInsertProduct"
        Me.btnInsertProduct.Size = New System.Drawing.Size(84, 22)
        Me.btnInsertProduct.Text = "Lisää tuote"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.grdRows)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1080, 235)
        Me.Panel3.TabIndex = 63
        '
        'grdRows
        '
        Me.grdRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRows.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tuotekoodi, Me.Selite, Me.Column1, Me.Column2, Me.colDeliveredAmount, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Veroton, Me.Verollinen, Me.Tili, Me.KP})
        Me.grdRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRows.Location = New System.Drawing.Point(0, 0)
        Me.grdRows.Name = "grdRows"
        Me.grdRows.Size = New System.Drawing.Size(1080, 235)
        Me.grdRows.TabIndex = 0
        Me.grdRows.Tag = ""
        '
        'Tuotekoodi
        '
        Me.Tuotekoodi.DataPropertyName = "ProductCode"
        Me.Tuotekoodi.HeaderText = "Tuotekoodi"
        Me.Tuotekoodi.Name = "Tuotekoodi"
        Me.Tuotekoodi.Width = 75
        '
        'Selite
        '
        Me.Selite.DataPropertyName = "ProductName"
        Me.Selite.HeaderText = "Nimike"
        Me.Selite.Name = "Selite"
        Me.Selite.Width = 150
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.DataPropertyName = "SalesOrderRowInfo"
        Me.Column1.HeaderText = "Lisätietoja"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "SalesOrderRowAmount"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column2.HeaderText = "Kpl"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 60
        '
        'colDeliveredAmount
        '
        Me.colDeliveredAmount.DataPropertyName = "DeliveredAmount"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.colDeliveredAmount.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDeliveredAmount.HeaderText = "Toimitettu"
        Me.colDeliveredAmount.Name = "colDeliveredAmount"
        Me.colDeliveredAmount.ReadOnly = True
        Me.colDeliveredAmount.Width = 60
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "SalesOrderRowUnit"
        Me.Column3.HeaderText = "Yks"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 40
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "SalesOrderRowPrice"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column4.HeaderText = "à-hinta"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "SalesOrderRowTaxPercentage"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column5.HeaderText = "Vero%"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 40
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "SalesOrderRowTaxSum"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column6.HeaderText = "Vero"
        Me.Column6.Name = "Column6"
        '
        'Veroton
        '
        Me.Veroton.DataPropertyName = "SalesOrderRowSumWithoutTax"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Veroton.DefaultCellStyle = DataGridViewCellStyle6
        Me.Veroton.HeaderText = "Veroton"
        Me.Veroton.Name = "Veroton"
        '
        'Verollinen
        '
        Me.Verollinen.DataPropertyName = "SalesOrderRowSumWithTax"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.Verollinen.DefaultCellStyle = DataGridViewCellStyle7
        Me.Verollinen.HeaderText = "Verollinen"
        Me.Verollinen.Name = "Verollinen"
        '
        'Tili
        '
        Me.Tili.DataPropertyName = "SalesOrderRowAccount"
        Me.Tili.HeaderText = "Tili"
        Me.Tili.Name = "Tili"
        Me.Tili.Width = 50
        '
        'KP
        '
        Me.KP.DataPropertyName = "SalesOrderRowCostCenter"
        Me.KP.HeaderText = "KP"
        Me.KP.Name = "KP"
        Me.KP.Width = 50
        '
        'pnlInvoiceSums
        '
        Me.pnlInvoiceSums.Controls.Add(Me.chkRowsIncludeTaxes)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumTax)
        Me.pnlInvoiceSums.Controls.Add(Me.Label5)
        Me.pnlInvoiceSums.Controls.Add(Me.lblInvoiceTaxSum)
        Me.pnlInvoiceSums.Controls.Add(Me.Label1)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumWithoutTaxes)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumWithTaxes)
        Me.pnlInvoiceSums.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInvoiceSums.Location = New System.Drawing.Point(3, 274)
        Me.pnlInvoiceSums.Name = "pnlInvoiceSums"
        Me.pnlInvoiceSums.Size = New System.Drawing.Size(1080, 26)
        Me.pnlInvoiceSums.TabIndex = 65
        '
        'chkRowsIncludeTaxes
        '
        Me.chkRowsIncludeTaxes.AutoSize = True
        Me.chkRowsIncludeTaxes.Location = New System.Drawing.Point(3, 4)
        Me.chkRowsIncludeTaxes.Name = "chkRowsIncludeTaxes"
        Me.chkRowsIncludeTaxes.Size = New System.Drawing.Size(126, 17)
        Me.chkRowsIncludeTaxes.TabIndex = 66
        Me.chkRowsIncludeTaxes.Tag = "[SalesOrder.PricesIncludeTax]"
        Me.chkRowsIncludeTaxes.Text = "à-hinta sisältää veron"
        Me.chkRowsIncludeTaxes.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(143, 140)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 59
        Me.TextBox1.Tag = "[SalesOrder.SalesOrderSumWithoutTaxes]"
        '
        'txtInvoiceSumTaxi
        '
        Me.txtInvoiceSumTaxi.Location = New System.Drawing.Point(143, 140)
        Me.txtInvoiceSumTaxi.Name = "txtInvoiceSumTaxi"
        Me.txtInvoiceSumTaxi.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceSumTaxi.TabIndex = 59
        Me.txtInvoiceSumTaxi.Tag = "[SalesOrder.SalesOrderSumTax]"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(221, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 62
        Me.TextBox2.TabStop = False
        Me.TextBox2.Tag = "[SalesOrder.SalesOrderSumWithoutTaxes]"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(143, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 24)
        Me.Button1.TabIndex = 41
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'mnuSellers
        '
        Me.mnuSellers.Name = "mnuSellers"
        Me.mnuSellers.Size = New System.Drawing.Size(152, 22)
        Me.mnuSellers.Text = "Myyjät"
        '
        'fSalesOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1086, 562)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(929, 600)
        Me.Name = "fSalesOrder"
        Me.Text = "Myyntitilaus"
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel2, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel3, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlDelivery.ResumeLayout(False)
        Me.pnlDelivery.PerformLayout()
        Me.pnlOrder.ResumeLayout(False)
        Me.pnlOrder.PerformLayout()
        Me.popStatus.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.grdRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvoiceSums.ResumeLayout(False)
        Me.pnlInvoiceSums.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintOrderConfirmation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents popStatus As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HaeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeskeneräisetKESKENToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TulostetutTULOSTETTUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuoritetutSUORITETTUToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnInsertProduct As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtInvoiceSumWithTaxes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceSumWithoutTaxes As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceSumTax As System.Windows.Forms.TextBox
    Friend WithEvents lblInvoiceTaxSum As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceSumTaxi As System.Windows.Forms.TextBox
    Friend WithEvents pnlInvoiceSums As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents mnuShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtInvoiceCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceCustomerAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceCustomerAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents btnInvoiceCustomer As System.Windows.Forms.Button
    Friend WithEvents txtInvoiceCustomerName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceCustomerName1 As System.Windows.Forms.TextBox
    Friend WithEvents comPaymentTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtInvoiceYourReference As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceOurReference As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtInvoiceDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtInvoiceDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlDelivery As System.Windows.Forms.Panel
    Friend WithEvents txtDeliveryCustomerName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeliveryCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtDeliveryCustomerName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeliveryCustomerAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeliveryCustomerAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents btnDeliveryCustomer As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents comDeliveryMethod As System.Windows.Forms.ComboBox
    Friend WithEvents comDeliveryTerm As System.Windows.Forms.ComboBox
    Friend WithEvents pnlOrder As System.Windows.Forms.Panel
    Friend WithEvents txtOrderCustomerName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderCustomerName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderCustomerAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderCustomerAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents comSeller As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents mnuSellers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrderCustomer As System.Windows.Forms.Button
    Friend WithEvents mnuPrintPackingList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToimitusläheteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chkRowsIncludeTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeliver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayDeliveries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Tuotekoodi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Selite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDeliveredAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Veroton As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Verollinen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tili As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Public WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Public WithEvents mnuLemonsoftXMLTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdRows As ControlLib.DataGridViewKP
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkInvoiceStateNotReady As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesOrderStateInvoiced As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesOrderStateDelivered As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesOrderStateConfirmed As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesOrderStateOpen As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomNote As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintOffer As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
