<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fTaskInvoicing
    Inherits Base.fBaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fTaskInvoicing))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnNewTask = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkNotInvoiced = New System.Windows.Forms.CheckBox()
        Me.lblCustomerNumber = New System.Windows.Forms.Label()
        Me.chkReminders = New System.Windows.Forms.CheckBox()
        Me.txtSearchCustomer = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnInvoice = New System.Windows.Forms.Button()
        Me.dtpTaskDateEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpTaskDateStart = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbPersons = New System.Windows.Forms.ComboBox()
        Me.cmbTaskStates = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAddProductNameDateText = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbProductInfoText = New System.Windows.Forms.ComboBox()
        Me.txtProductCode = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbProductNameText = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grdTasksSearch1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Deadline = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Aihe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kuvaus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tila = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Asiakas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.popMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NäytäTehtävänTiedotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUudeksiToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.NäytäAsiakkaanTiedotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdTasksSearch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnNewTask)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkNotInvoiced)
        Me.Panel1.Controls.Add(Me.lblCustomerNumber)
        Me.Panel1.Controls.Add(Me.chkReminders)
        Me.Panel1.Controls.Add(Me.txtSearchCustomer)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnInvoice)
        Me.Panel1.Controls.Add(Me.dtpTaskDateEnd)
        Me.Panel1.Controls.Add(Me.dtpTaskDateStart)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbPersons)
        Me.Panel1.Controls.Add(Me.cmbTaskStates)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 135)
        Me.Panel1.TabIndex = 2
        '
        'btnNewTask
        '
        Me.btnNewTask.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewTask.Image = CType(resources.GetObject("btnNewTask.Image"), System.Drawing.Image)
        Me.btnNewTask.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewTask.Location = New System.Drawing.Point(655, 32)
        Me.btnNewTask.Name = "btnNewTask"
        Me.btnNewTask.Size = New System.Drawing.Size(125, 23)
        Me.btnNewTask.TabIndex = 11
        Me.btnNewTask.Text = "Lisää uusi"
        Me.ToolTip1.SetToolTip(Me.btnNewTask, "Lisää uuden tehtävän")
        Me.btnNewTask.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.Location = New System.Drawing.Point(655, 8)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(125, 23)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "Etsi"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Etsii hakuehtoja vastaavat tiedot.")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'chkNotInvoiced
        '
        Me.chkNotInvoiced.Location = New System.Drawing.Point(485, 23)
        Me.chkNotInvoiced.Name = "chkNotInvoiced"
        Me.chkNotInvoiced.Size = New System.Drawing.Size(147, 17)
        Me.chkNotInvoiced.TabIndex = 10
        Me.chkNotInvoiced.Tag = "#SAVE#"
        Me.chkNotInvoiced.Text = "Vain laskuttamattomat"
        Me.chkNotInvoiced.UseVisualStyleBackColor = True
        '
        'lblCustomerNumber
        '
        Me.lblCustomerNumber.AutoSize = True
        Me.lblCustomerNumber.Location = New System.Drawing.Point(281, 8)
        Me.lblCustomerNumber.Name = "lblCustomerNumber"
        Me.lblCustomerNumber.Size = New System.Drawing.Size(13, 13)
        Me.lblCustomerNumber.TabIndex = 8
        Me.lblCustomerNumber.Text = "()"
        '
        'chkReminders
        '
        Me.chkReminders.Location = New System.Drawing.Point(485, 7)
        Me.chkReminders.Name = "chkReminders"
        Me.chkReminders.Size = New System.Drawing.Size(147, 17)
        Me.chkReminders.TabIndex = 7
        Me.chkReminders.Text = "Vain muistutukset"
        Me.chkReminders.UseVisualStyleBackColor = True
        '
        'txtSearchCustomer
        '
        Me.txtSearchCustomer.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtSearchCustomer.Location = New System.Drawing.Point(75, 5)
        Me.txtSearchCustomer.Name = "txtSearchCustomer"
        Me.txtSearchCustomer.Size = New System.Drawing.Size(200, 20)
        Me.txtSearchCustomer.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSearchCustomer, "Pääset kätevästi takaisin tähän kenttään painamalla CTRL-nappulaa.")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Asiakas"
        '
        'btnInvoice
        '
        Me.btnInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInvoice.Image = CType(resources.GetObject("btnInvoice.Image"), System.Drawing.Image)
        Me.btnInvoice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvoice.Location = New System.Drawing.Point(655, 71)
        Me.btnInvoice.Name = "btnInvoice"
        Me.btnInvoice.Size = New System.Drawing.Size(125, 23)
        Me.btnInvoice.TabIndex = 20
        Me.btnInvoice.Text = "Tee lasku"
        Me.ToolTip1.SetToolTip(Me.btnInvoice, "Muodostaa valituista riveistä laskun")
        Me.btnInvoice.UseVisualStyleBackColor = True
        '
        'dtpTaskDateEnd
        '
        Me.dtpTaskDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTaskDateEnd.Location = New System.Drawing.Point(178, 26)
        Me.dtpTaskDateEnd.Name = "dtpTaskDateEnd"
        Me.dtpTaskDateEnd.ShowCheckBox = True
        Me.dtpTaskDateEnd.Size = New System.Drawing.Size(97, 20)
        Me.dtpTaskDateEnd.TabIndex = 6
        '
        'dtpTaskDateStart
        '
        Me.dtpTaskDateStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTaskDateStart.Location = New System.Drawing.Point(75, 26)
        Me.dtpTaskDateStart.Name = "dtpTaskDateStart"
        Me.dtpTaskDateStart.ShowCheckBox = True
        Me.dtpTaskDateStart.Size = New System.Drawing.Size(97, 20)
        Me.dtpTaskDateStart.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Pvm"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(316, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Tekijä"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(328, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tila"
        '
        'cmbPersons
        '
        Me.cmbPersons.FormattingEnabled = True
        Me.cmbPersons.Location = New System.Drawing.Point(358, 4)
        Me.cmbPersons.Name = "cmbPersons"
        Me.cmbPersons.Size = New System.Drawing.Size(121, 21)
        Me.cmbPersons.TabIndex = 2
        '
        'cmbTaskStates
        '
        Me.cmbTaskStates.FormattingEnabled = True
        Me.cmbTaskStates.Items.AddRange(New Object() {"(ei suodatusta)", "Avoimet", "Valmiit"})
        Me.cmbTaskStates.Location = New System.Drawing.Point(358, 26)
        Me.cmbTaskStates.Name = "cmbTaskStates"
        Me.cmbTaskStates.Size = New System.Drawing.Size(121, 21)
        Me.cmbTaskStates.TabIndex = 2
        Me.cmbTaskStates.Tag = "#SAVE#"
        Me.cmbTaskStates.Text = "(ei suodatusta)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAddProductNameDateText)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cmbProductInfoText)
        Me.GroupBox1.Controls.Add(Me.txtProductCode)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbProductNameText)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 86)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'chkAddProductNameDateText
        '
        Me.chkAddProductNameDateText.Location = New System.Drawing.Point(297, 37)
        Me.chkAddProductNameDateText.Name = "chkAddProductNameDateText"
        Me.chkAddProductNameDateText.Size = New System.Drawing.Size(169, 17)
        Me.chkAddProductNameDateText.TabIndex = 14
        Me.chkAddProductNameDateText.Tag = "#SAVE#"
        Me.chkAddProductNameDateText.Text = "Lisää pvm. nimikkeeseen"
        Me.ToolTip1.SetToolTip(Me.chkAddProductNameDateText, "Ohjelma lisää laskurivin Nimike-kentän perään tapahtuman päivämäärän.")
        Me.chkAddProductNameDateText.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(5, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Käytä lisätietoina"
        '
        'cmbProductInfoText
        '
        Me.cmbProductInfoText.FormattingEnabled = True
        Me.cmbProductInfoText.Items.AddRange(New Object() {"Käytä tapahtuman kuvausta", "Ei mitään"})
        Me.cmbProductInfoText.Location = New System.Drawing.Point(103, 57)
        Me.cmbProductInfoText.Name = "cmbProductInfoText"
        Me.cmbProductInfoText.Size = New System.Drawing.Size(188, 21)
        Me.cmbProductInfoText.TabIndex = 15
        Me.cmbProductInfoText.Tag = "#SAVE#"
        Me.ToolTip1.SetToolTip(Me.cmbProductInfoText, "Tieto, jonka ohjelma tallentaa laskurivin Lisätieto-kenttään.")
        '
        'txtProductCode
        '
        Me.txtProductCode.Location = New System.Drawing.Point(103, 14)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.Size = New System.Drawing.Size(188, 20)
        Me.txtProductCode.TabIndex = 11
        Me.txtProductCode.Tag = "#SAVE#"
        Me.ToolTip1.SetToolTip(Me.txtProductCode, "Varastossa oleva tuotekoodi, jonka perusteella ohjelma hakee laskuriville yksikköh" & _
        "innan.")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Laskutuskoodi"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Käytä nimikkeenä"
        '
        'cmbProductNameText
        '
        Me.cmbProductNameText.FormattingEnabled = True
        Me.cmbProductNameText.Items.AddRange(New Object() {"Käytä aihetta", "Käytä tuotekoodin nimikettä"})
        Me.cmbProductNameText.Location = New System.Drawing.Point(103, 35)
        Me.cmbProductNameText.Name = "cmbProductNameText"
        Me.cmbProductNameText.Size = New System.Drawing.Size(188, 21)
        Me.cmbProductNameText.TabIndex = 13
        Me.cmbProductNameText.Tag = "#SAVE#"
        Me.ToolTip1.SetToolTip(Me.cmbProductNameText, "Tieto, jonka ohjelma tallentaa laskurivin Nimike-kenttään.")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 135)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(784, 207)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grdTasksSearch1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(776, 181)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tekijänä"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grdTasksSearch1
        '
        Me.grdTasksSearch1.AllowUserToOrderColumns = True
        Me.grdTasksSearch1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTasksSearch1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Deadline, Me.Aihe, Me.Kuvaus, Me.Column2, Me.Column3, Me.Tila, Me.Asiakas})
        Me.grdTasksSearch1.ContextMenuStrip = Me.popMenu1
        Me.grdTasksSearch1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTasksSearch1.Location = New System.Drawing.Point(3, 3)
        Me.grdTasksSearch1.Name = "grdTasksSearch1"
        Me.grdTasksSearch1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTasksSearch1.Size = New System.Drawing.Size(770, 175)
        Me.grdTasksSearch1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.grdTasksSearch1, "Voit selata nuolinäppäimillä riviltä toiselle. Saat avattua aktiivisena olevan teh" & _
        "tävän painamalla ENTER-painiketta.")
        '
        'Column1
        '
        Me.Column1.HeaderText = "Valitse"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'Deadline
        '
        Me.Deadline.HeaderText = "Deadline"
        Me.Deadline.Name = "Deadline"
        '
        'Aihe
        '
        Me.Aihe.HeaderText = "Aihe"
        Me.Aihe.Name = "Aihe"
        Me.Aihe.Width = 300
        '
        'Kuvaus
        '
        Me.Kuvaus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Kuvaus.HeaderText = "Kuvaus"
        Me.Kuvaus.MinimumWidth = 50
        Me.Kuvaus.Name = "Kuvaus"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Käytetty aika"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 80
        '
        'Column3
        '
        Me.Column3.HeaderText = "Laskutettava aika"
        Me.Column3.Name = "Column3"
        '
        'Tila
        '
        Me.Tila.HeaderText = "Tila"
        Me.Tila.Items.AddRange(New Object() {"Kirjattu", "Meneillään", "Valmis"})
        Me.Tila.Name = "Tila"
        '
        'Asiakas
        '
        Me.Asiakas.HeaderText = "Asiakas"
        Me.Asiakas.Name = "Asiakas"
        '
        'popMenu1
        '
        Me.popMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NäytäTehtävänTiedotToolStripMenuItem, Me.KopioiUudeksiTehtäväksiToolStripMenuItem, Me.KopioiUsealleAsiakkaalleToolStripMenuItem1, Me.KopioiUudeksiToolStripMenuItem, Me.NäytäAsiakkaanTiedotToolStripMenuItem, Me.NäytäAsiakkaanTehtävätToolStripMenuItem, Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem})
        Me.popMenu1.Name = "popMenu1"
        Me.popMenu1.Size = New System.Drawing.Size(262, 142)
        Me.popMenu1.Text = "Näytä asiakkaan tiedot"
        '
        'NäytäTehtävänTiedotToolStripMenuItem
        '
        Me.NäytäTehtävänTiedotToolStripMenuItem.Name = "NäytäTehtävänTiedotToolStripMenuItem"
        Me.NäytäTehtävänTiedotToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.NäytäTehtävänTiedotToolStripMenuItem.Text = "Näytä tehtävä"
        '
        'KopioiUudeksiTehtäväksiToolStripMenuItem
        '
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem.Name = "KopioiUudeksiTehtäväksiToolStripMenuItem"
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem.Text = "Kopioi uudeksi tehtäväksi"
        '
        'KopioiUsealleAsiakkaalleToolStripMenuItem1
        '
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1.Name = "KopioiUsealleAsiakkaalleToolStripMenuItem1"
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1.Size = New System.Drawing.Size(261, 22)
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1.Text = "Kopioi usealle asiakkaalle"
        '
        'KopioiUudeksiToolStripMenuItem
        '
        Me.KopioiUudeksiToolStripMenuItem.Name = "KopioiUudeksiToolStripMenuItem"
        Me.KopioiUudeksiToolStripMenuItem.Size = New System.Drawing.Size(258, 6)
        '
        'NäytäAsiakkaanTiedotToolStripMenuItem
        '
        Me.NäytäAsiakkaanTiedotToolStripMenuItem.Name = "NäytäAsiakkaanTiedotToolStripMenuItem"
        Me.NäytäAsiakkaanTiedotToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.NäytäAsiakkaanTiedotToolStripMenuItem.Text = "Näytä asiakkaan tiedot"
        '
        'NäytäAsiakkaanTehtävätToolStripMenuItem
        '
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem.Name = "NäytäAsiakkaanTehtävätToolStripMenuItem"
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem.Text = "Näytä asiakkaan tehtävät"
        '
        'NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem
        '
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Name = "NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem"
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Text = "Näytä asiakkaan kalenterimerkinnät"
        '
        'fTaskInvoicing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 342)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 300)
        Me.Name = "fTaskInvoicing"
        Me.Text = "Tapahtumien laskutus"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grdTasksSearch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popMenu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTasksSearch1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents popMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NäytäAsiakkaanTiedotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUudeksiToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NäytäTehtävänTiedotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUudeksiTehtäväksiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUsealleAsiakkaalleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPersons As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTaskStates As System.Windows.Forms.ComboBox
    Friend WithEvents NäytäAsiakkaanTehtävätToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearchCustomer As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCustomerNumber As System.Windows.Forms.Label
    Friend WithEvents dtpTaskDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTaskDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkReminders As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnInvoice As System.Windows.Forms.Button
    Friend WithEvents cmbProductNameText As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbProductInfoText As System.Windows.Forms.ComboBox
    Friend WithEvents chkAddProductNameDateText As System.Windows.Forms.CheckBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Deadline As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aihe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kuvaus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tila As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Asiakas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkNotInvoiced As System.Windows.Forms.CheckBox
    Friend WithEvents btnNewTask As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
End Class
