<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fTaskList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fTaskList))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtSearchText = New System.Windows.Forms.TextBox()
        Me.lblCustomerNumber = New System.Windows.Forms.Label()
        Me.txtSearchCustomer = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnNewTask = New System.Windows.Forms.Button()
        Me.dtpTaskDateEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpTaskDateStart = New System.Windows.Forms.DateTimePicker()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbPersons = New System.Windows.Forms.ComboBox()
        Me.cmbTaskStates = New System.Windows.Forms.ComboBox()
        Me.chkReminders = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grdTasksSearch1 = New System.Windows.Forms.DataGridView()
        Me.Deadline = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Aihe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kuvaus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tila = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Asiakas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.popMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popShowTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCopyTaskToNewTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCopyTaskToCustomers = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUudeksiToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.popShowCustomer = New System.Windows.Forms.ToolStripMenuItem()
        Me.popShowCustomerTasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.popShowCustomerLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.popShowCustomerCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.popShowCustomerPictures = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grdTasksSearch2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuMainmenu = New System.Windows.Forms.MenuStrip()
        Me.ToiminnotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTaskToNewTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTaskToCustomers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintTasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.NäytäToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerTasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerPictures = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdTasksSearch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popMenu.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.grdTasksSearch2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMainmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtSearchText)
        Me.Panel1.Controls.Add(Me.lblCustomerNumber)
        Me.Panel1.Controls.Add(Me.txtSearchCustomer)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnNewTask)
        Me.Panel1.Controls.Add(Me.dtpTaskDateEnd)
        Me.Panel1.Controls.Add(Me.dtpTaskDateStart)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbPersons)
        Me.Panel1.Controls.Add(Me.cmbTaskStates)
        Me.Panel1.Controls.Add(Me.chkReminders)
        Me.Panel1.Location = New System.Drawing.Point(4, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(975, 53)
        Me.Panel1.TabIndex = 2
        '
        'txtSearchText
        '
        Me.txtSearchText.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtSearchText.Location = New System.Drawing.Point(75, 27)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(200, 20)
        Me.txtSearchText.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtSearchText, "Pääset kätevästi takaisin tähän kenttään painamalla CTRL-nappulaa.")
        '
        'lblCustomerNumber
        '
        Me.lblCustomerNumber.AutoSize = True
        Me.lblCustomerNumber.Location = New System.Drawing.Point(685, 6)
        Me.lblCustomerNumber.Name = "lblCustomerNumber"
        Me.lblCustomerNumber.Size = New System.Drawing.Size(13, 13)
        Me.lblCustomerNumber.TabIndex = 8
        Me.lblCustomerNumber.Text = "()"
        Me.lblCustomerNumber.Visible = False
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
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Tekstihaku"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Asiakas"
        '
        'btnNewTask
        '
        Me.btnNewTask.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewTask.Image = CType(resources.GetObject("btnNewTask.Image"), System.Drawing.Image)
        Me.btnNewTask.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewTask.Location = New System.Drawing.Point(847, 27)
        Me.btnNewTask.Name = "btnNewTask"
        Me.btnNewTask.Size = New System.Drawing.Size(125, 23)
        Me.btnNewTask.TabIndex = 8
        Me.btnNewTask.Text = "Lisää uusi"
        Me.ToolTip1.SetToolTip(Me.btnNewTask, "Lisää uuden tehtävän")
        Me.btnNewTask.UseVisualStyleBackColor = True
        '
        'dtpTaskDateEnd
        '
        Me.dtpTaskDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTaskDateEnd.Location = New System.Drawing.Point(429, 29)
        Me.dtpTaskDateEnd.Name = "dtpTaskDateEnd"
        Me.dtpTaskDateEnd.ShowCheckBox = True
        Me.dtpTaskDateEnd.Size = New System.Drawing.Size(97, 20)
        Me.dtpTaskDateEnd.TabIndex = 5
        '
        'dtpTaskDateStart
        '
        Me.dtpTaskDateStart.Checked = False
        Me.dtpTaskDateStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTaskDateStart.Location = New System.Drawing.Point(326, 29)
        Me.dtpTaskDateStart.Name = "dtpTaskDateStart"
        Me.dtpTaskDateStart.ShowCheckBox = True
        Me.dtpTaskDateStart.Size = New System.Drawing.Size(97, 20)
        Me.dtpTaskDateStart.TabIndex = 4
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.Location = New System.Drawing.Point(847, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(125, 23)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "Etsi"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Etsii hakuehtoja vastaavat tiedot.")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(281, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Pvm"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(281, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Tekijä"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(485, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tila"
        '
        'cmbPersons
        '
        Me.cmbPersons.FormattingEnabled = True
        Me.cmbPersons.Location = New System.Drawing.Point(326, 4)
        Me.cmbPersons.Name = "cmbPersons"
        Me.cmbPersons.Size = New System.Drawing.Size(153, 21)
        Me.cmbPersons.TabIndex = 2
        '
        'cmbTaskStates
        '
        Me.cmbTaskStates.FormattingEnabled = True
        Me.cmbTaskStates.Items.AddRange(New Object() {"(ei suodatusta)", "Avoimet", "Valmiit"})
        Me.cmbTaskStates.Location = New System.Drawing.Point(515, 5)
        Me.cmbTaskStates.Name = "cmbTaskStates"
        Me.cmbTaskStates.Size = New System.Drawing.Size(121, 21)
        Me.cmbTaskStates.TabIndex = 3
        Me.cmbTaskStates.Tag = "#SAVE#"
        Me.cmbTaskStates.Text = "(ei suodatusta)"
        '
        'chkReminders
        '
        Me.chkReminders.Location = New System.Drawing.Point(532, 30)
        Me.chkReminders.Name = "chkReminders"
        Me.chkReminders.Size = New System.Drawing.Size(131, 17)
        Me.chkReminders.TabIndex = 6
        Me.chkReminders.Text = "Vain muistutukset"
        Me.chkReminders.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 80)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(981, 344)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grdTasksSearch1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(973, 318)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tekijänä"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grdTasksSearch1
        '
        Me.grdTasksSearch1.AllowUserToOrderColumns = True
        Me.grdTasksSearch1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTasksSearch1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Deadline, Me.Aihe, Me.Kuvaus, Me.Tila, Me.Asiakas})
        Me.grdTasksSearch1.ContextMenuStrip = Me.popMenu
        Me.grdTasksSearch1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTasksSearch1.Location = New System.Drawing.Point(3, 3)
        Me.grdTasksSearch1.Name = "grdTasksSearch1"
        Me.grdTasksSearch1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTasksSearch1.Size = New System.Drawing.Size(967, 312)
        Me.grdTasksSearch1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.grdTasksSearch1, "Voit selata nuolinäppäimillä riviltä toiselle. Saat avattua aktiivisena olevan te" & _
                "htävän painamalla ENTER-painiketta.")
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
        Me.Kuvaus.Name = "Kuvaus"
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
        'popMenu
        '
        Me.popMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popShowTask, Me.popCopyTaskToNewTask, Me.popCopyTaskToCustomers, Me.KopioiUudeksiToolStripMenuItem, Me.popShowCustomer, Me.popShowCustomerTasks, Me.popShowCustomerLinks, Me.popShowCustomerCalendar, Me.popShowCustomerPictures})
        Me.popMenu.Name = "popMenu1"
        Me.popMenu.Size = New System.Drawing.Size(271, 186)
        Me.popMenu.Text = "Näytä asiakkaan tiedot"
        '
        'popShowTask
        '
        Me.popShowTask.Image = CType(resources.GetObject("popShowTask.Image"), System.Drawing.Image)
        Me.popShowTask.Name = "popShowTask"
        Me.popShowTask.Size = New System.Drawing.Size(270, 22)
        Me.popShowTask.Text = "Näytä tehtävä..."
        '
        'popCopyTaskToNewTask
        '
        Me.popCopyTaskToNewTask.Image = CType(resources.GetObject("popCopyTaskToNewTask.Image"), System.Drawing.Image)
        Me.popCopyTaskToNewTask.Name = "popCopyTaskToNewTask"
        Me.popCopyTaskToNewTask.Size = New System.Drawing.Size(270, 22)
        Me.popCopyTaskToNewTask.Text = "Kopioi uudeksi tehtäväksi..."
        '
        'popCopyTaskToCustomers
        '
        Me.popCopyTaskToCustomers.Image = CType(resources.GetObject("popCopyTaskToCustomers.Image"), System.Drawing.Image)
        Me.popCopyTaskToCustomers.Name = "popCopyTaskToCustomers"
        Me.popCopyTaskToCustomers.Size = New System.Drawing.Size(270, 22)
        Me.popCopyTaskToCustomers.Text = "Kopioi tehtävä usealle asiakkaalle..."
        '
        'KopioiUudeksiToolStripMenuItem
        '
        Me.KopioiUudeksiToolStripMenuItem.Name = "KopioiUudeksiToolStripMenuItem"
        Me.KopioiUudeksiToolStripMenuItem.Size = New System.Drawing.Size(267, 6)
        '
        'popShowCustomer
        '
        Me.popShowCustomer.Image = CType(resources.GetObject("popShowCustomer.Image"), System.Drawing.Image)
        Me.popShowCustomer.Name = "popShowCustomer"
        Me.popShowCustomer.Size = New System.Drawing.Size(270, 22)
        Me.popShowCustomer.Text = "Näytä asiakkaan tiedot..."
        '
        'popShowCustomerTasks
        '
        Me.popShowCustomerTasks.Image = CType(resources.GetObject("popShowCustomerTasks.Image"), System.Drawing.Image)
        Me.popShowCustomerTasks.Name = "popShowCustomerTasks"
        Me.popShowCustomerTasks.Size = New System.Drawing.Size(270, 22)
        Me.popShowCustomerTasks.Text = "Näytä asiakkaan tehtävät..."
        '
        'popShowCustomerLinks
        '
        Me.popShowCustomerLinks.Image = CType(resources.GetObject("popShowCustomerLinks.Image"), System.Drawing.Image)
        Me.popShowCustomerLinks.Name = "popShowCustomerLinks"
        Me.popShowCustomerLinks.Size = New System.Drawing.Size(270, 22)
        Me.popShowCustomerLinks.Text = "Näytä asiakkaan linkit..."
        '
        'popShowCustomerCalendar
        '
        Me.popShowCustomerCalendar.Image = CType(resources.GetObject("popShowCustomerCalendar.Image"), System.Drawing.Image)
        Me.popShowCustomerCalendar.Name = "popShowCustomerCalendar"
        Me.popShowCustomerCalendar.Size = New System.Drawing.Size(270, 22)
        Me.popShowCustomerCalendar.Text = "Näytä asiakkaan kalenterimerkinnät..."
        '
        'popShowCustomerPictures
        '
        Me.popShowCustomerPictures.Image = CType(resources.GetObject("popShowCustomerPictures.Image"), System.Drawing.Image)
        Me.popShowCustomerPictures.Name = "popShowCustomerPictures"
        Me.popShowCustomerPictures.Size = New System.Drawing.Size(270, 22)
        Me.popShowCustomerPictures.Text = "Näytä asiakkaan kuvat..."
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grdTasksSearch2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(973, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Luojana"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grdTasksSearch2
        '
        Me.grdTasksSearch2.AllowUserToOrderColumns = True
        Me.grdTasksSearch2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTasksSearch2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewComboBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn8})
        Me.grdTasksSearch2.ContextMenuStrip = Me.popMenu
        Me.grdTasksSearch2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTasksSearch2.Location = New System.Drawing.Point(3, 3)
        Me.grdTasksSearch2.Name = "grdTasksSearch2"
        Me.grdTasksSearch2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTasksSearch2.Size = New System.Drawing.Size(967, 312)
        Me.grdTasksSearch2.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Aihe"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Kuvaus"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.HeaderText = "Tila"
        Me.DataGridViewComboBoxColumn2.Items.AddRange(New Object() {"Kirjattu", "Meneillään", "Valmis"})
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Asiakas"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Deadline"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'mnuMainmenu
        '
        Me.mnuMainmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToiminnotToolStripMenuItem, Me.mnuPrint, Me.NäytäToolStripMenuItem})
        Me.mnuMainmenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMainmenu.Name = "mnuMainmenu"
        Me.mnuMainmenu.Size = New System.Drawing.Size(981, 24)
        Me.mnuMainmenu.TabIndex = 5
        Me.mnuMainmenu.Text = "MenuStrip1"
        '
        'ToiminnotToolStripMenuItem
        '
        Me.ToiminnotToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisplayTask, Me.mnuCopyTaskToNewTask, Me.mnuCopyTaskToCustomers})
        Me.ToiminnotToolStripMenuItem.Image = CType(resources.GetObject("ToiminnotToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ToiminnotToolStripMenuItem.Name = "ToiminnotToolStripMenuItem"
        Me.ToiminnotToolStripMenuItem.Size = New System.Drawing.Size(91, 20)
        Me.ToiminnotToolStripMenuItem.Text = "Toiminnot"
        '
        'mnuDisplayTask
        '
        Me.mnuDisplayTask.Image = CType(resources.GetObject("mnuDisplayTask.Image"), System.Drawing.Image)
        Me.mnuDisplayTask.Name = "mnuDisplayTask"
        Me.mnuDisplayTask.Size = New System.Drawing.Size(257, 22)
        Me.mnuDisplayTask.Text = "Näytä tehtävä..."
        '
        'mnuCopyTaskToNewTask
        '
        Me.mnuCopyTaskToNewTask.Image = CType(resources.GetObject("mnuCopyTaskToNewTask.Image"), System.Drawing.Image)
        Me.mnuCopyTaskToNewTask.Name = "mnuCopyTaskToNewTask"
        Me.mnuCopyTaskToNewTask.Size = New System.Drawing.Size(257, 22)
        Me.mnuCopyTaskToNewTask.Text = "Kopioi uudeksi tehtäväksi..."
        '
        'mnuCopyTaskToCustomers
        '
        Me.mnuCopyTaskToCustomers.Image = CType(resources.GetObject("mnuCopyTaskToCustomers.Image"), System.Drawing.Image)
        Me.mnuCopyTaskToCustomers.Name = "mnuCopyTaskToCustomers"
        Me.mnuCopyTaskToCustomers.Size = New System.Drawing.Size(257, 22)
        Me.mnuCopyTaskToCustomers.Text = "Kopioi tehtävä usealle asiakkaalle..."
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintTasks})
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuPrint.Text = "Tulosta"
        '
        'mnuPrintTasks
        '
        Me.mnuPrintTasks.Image = CType(resources.GetObject("mnuPrintTasks.Image"), System.Drawing.Image)
        Me.mnuPrintTasks.Name = "mnuPrintTasks"
        Me.mnuPrintTasks.Size = New System.Drawing.Size(152, 22)
        Me.mnuPrintTasks.Text = "Tapahtumat"
        '
        'NäytäToolStripMenuItem
        '
        Me.NäytäToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisplayCustomer, Me.mnuDisplayCustomerTasks, Me.mnuDisplayCustomerLinks, Me.mnuDisplayCustomerCalendar, Me.mnuDisplayCustomerPictures})
        Me.NäytäToolStripMenuItem.Image = CType(resources.GetObject("NäytäToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NäytäToolStripMenuItem.Name = "NäytäToolStripMenuItem"
        Me.NäytäToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.NäytäToolStripMenuItem.Text = "Näytä"
        '
        'mnuDisplayCustomer
        '
        Me.mnuDisplayCustomer.Image = CType(resources.GetObject("mnuDisplayCustomer.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomer.Name = "mnuDisplayCustomer"
        Me.mnuDisplayCustomer.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomer.Text = "Asiakkaan tiedot..."
        '
        'mnuDisplayCustomerTasks
        '
        Me.mnuDisplayCustomerTasks.Image = CType(resources.GetObject("mnuDisplayCustomerTasks.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerTasks.Name = "mnuDisplayCustomerTasks"
        Me.mnuDisplayCustomerTasks.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerTasks.Text = "Asiakkaan tehtävät..."
        '
        'mnuDisplayCustomerLinks
        '
        Me.mnuDisplayCustomerLinks.Image = CType(resources.GetObject("mnuDisplayCustomerLinks.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerLinks.Name = "mnuDisplayCustomerLinks"
        Me.mnuDisplayCustomerLinks.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerLinks.Text = "Asiakkaan linkit..."
        '
        'mnuDisplayCustomerCalendar
        '
        Me.mnuDisplayCustomerCalendar.Image = CType(resources.GetObject("mnuDisplayCustomerCalendar.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerCalendar.Name = "mnuDisplayCustomerCalendar"
        Me.mnuDisplayCustomerCalendar.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerCalendar.Text = "Asiakkaan kalenterimerkinnät..."
        '
        'mnuDisplayCustomerPictures
        '
        Me.mnuDisplayCustomerPictures.Image = CType(resources.GetObject("mnuDisplayCustomerPictures.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerPictures.Name = "mnuDisplayCustomerPictures"
        Me.mnuDisplayCustomerPictures.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerPictures.Text = "Asiakkaan kuvat..."
        '
        'fTaskList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(981, 425)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.mnuMainmenu)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 300)
        Me.Name = "fTaskList"
        Me.Text = "Tapahtumat"
        Me.Controls.SetChildIndex(Me.mnuMainmenu, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grdTasksSearch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popMenu.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdTasksSearch2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMainmenu.ResumeLayout(False)
        Me.mnuMainmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTasksSearch1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents popMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents popShowCustomer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUudeksiToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents popShowTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popCopyTaskToNewTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popCopyTaskToCustomers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPersons As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTaskStates As System.Windows.Forms.ComboBox
    Friend WithEvents grdTasksSearch2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents popShowCustomerTasks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popShowCustomerCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearchCustomer As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnNewTask As System.Windows.Forms.Button
    Friend WithEvents lblCustomerNumber As System.Windows.Forms.Label
    Friend WithEvents Deadline As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aihe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kuvaus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tila As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Asiakas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dtpTaskDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTaskDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkReminders As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtSearchText As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuMainmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents ToiminnotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintTasks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NäytäToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuDisplayCustomer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerPictures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerTasks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popShowCustomerLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popShowCustomerPictures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyTaskToNewTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyTaskToCustomers As System.Windows.Forms.ToolStripMenuItem
End Class
