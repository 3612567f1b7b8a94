<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomerTask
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
        Me.lblTaskSubject = New System.Windows.Forms.Label()
        Me.txtTaskSubject = New System.Windows.Forms.TextBox()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.txtCustomerNumber = New System.Windows.Forms.TextBox()
        Me.btnChooseCustomer = New System.Windows.Forms.Button()
        Me.txtCustomerName = New System.Windows.Forms.TextBox()
        Me.lblTaskState = New System.Windows.Forms.Label()
        Me.cmbTaskState = New System.Windows.Forms.ComboBox()
        Me.lblPerson = New System.Windows.Forms.Label()
        Me.cmbPerson = New System.Windows.Forms.ComboBox()
        Me.lblTaskDescription = New System.Windows.Forms.Label()
        Me.txtTaskDescription = New System.Windows.Forms.TextBox()
        Me.lblTaskNotes = New System.Windows.Forms.Label()
        Me.txtTaskNotes = New System.Windows.Forms.TextBox()
        Me.lblTaskDate = New System.Windows.Forms.Label()
        Me.dtpTaskDate = New System.Windows.Forms.DateTimePicker()
        Me.lblTaskDateStart = New System.Windows.Forms.Label()
        Me.dtpTaskDateStart = New System.Windows.Forms.DateTimePicker()
        Me.lblTaskDateEnd = New System.Windows.Forms.Label()
        Me.dtpTaskDateEnd = New System.Windows.Forms.DateTimePicker()
        Me.lblTaskDeadline = New System.Windows.Forms.Label()
        Me.dtpTaskDeadline = New System.Windows.Forms.DateTimePicker()
        Me.grpInvoicing = New System.Windows.Forms.GroupBox()
        Me.lblTaskUsedTime = New System.Windows.Forms.Label()
        Me.dtpTaskUsedTime = New System.Windows.Forms.DateTimePicker()
        Me.chkTaskInvoiceBit = New System.Windows.Forms.CheckBox()
        Me.lblTaskInvoiceTime = New System.Windows.Forms.Label()
        Me.txtTaskInvoiceTime = New System.Windows.Forms.TextBox()
        Me.chkTaskInvoiceProhibitedBit = New System.Windows.Forms.CheckBox()
        Me.chkTaskInvoicedBit = New System.Windows.Forms.CheckBox()
        Me.txtInvoiceNumber = New System.Windows.Forms.TextBox()
        Me.grpTaskPersons = New System.Windows.Forms.GroupBox()
        Me.grdTaskPersons = New ControlLib.DataGridViewKP()
        Me.grpTaskProperties = New System.Windows.Forms.GroupBox()
        Me.chklstTaskProperties = New System.Windows.Forms.CheckedListBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.grdTaskPersons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInvoicing.SuspendLayout()
        Me.grpTaskPersons.SuspendLayout()
        Me.grpTaskProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTaskSubject
        '
        Me.lblTaskSubject.AutoSize = True
        Me.lblTaskSubject.Location = New System.Drawing.Point(12, 15)
        Me.lblTaskSubject.Text = "Aihe"
        Me.lblTaskSubject.Name = "lblTaskSubject"
        '
        'txtTaskSubject
        '
        Me.txtTaskSubject.Location = New System.Drawing.Point(110, 12)
        Me.txtTaskSubject.Size = New System.Drawing.Size(620, 20)
        Me.txtTaskSubject.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskSubject.TabIndex = 0
        Me.txtTaskSubject.Name = "txtTaskSubject"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(12, 41)
        Me.lblCustomer.Text = "Asiakas"
        Me.lblCustomer.Name = "lblCustomer"
        '
        'txtCustomerNumber
        '
        Me.txtCustomerNumber.Location = New System.Drawing.Point(110, 38)
        Me.txtCustomerNumber.Size = New System.Drawing.Size(70, 20)
        Me.txtCustomerNumber.TabIndex = 1
        Me.txtCustomerNumber.Name = "txtCustomerNumber"
        '
        'btnChooseCustomer
        '
        Me.btnChooseCustomer.Location = New System.Drawing.Point(184, 37)
        Me.btnChooseCustomer.Size = New System.Drawing.Size(27, 22)
        Me.btnChooseCustomer.Text = "..."
        Me.btnChooseCustomer.UseVisualStyleBackColor = True
        Me.btnChooseCustomer.TabIndex = 2
        Me.btnChooseCustomer.Name = "btnChooseCustomer"
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(215, 38)
        Me.txtCustomerName.Size = New System.Drawing.Size(255, 20)
        Me.txtCustomerName.ReadOnly = True
        Me.txtCustomerName.TabStop = False
        Me.txtCustomerName.TabIndex = 3
        Me.txtCustomerName.Name = "txtCustomerName"
        '
        'lblTaskState
        '
        Me.lblTaskState.AutoSize = True
        Me.lblTaskState.Location = New System.Drawing.Point(12, 67)
        Me.lblTaskState.Text = "Tila"
        Me.lblTaskState.Name = "lblTaskState"
        '
        'cmbTaskState
        '
        Me.cmbTaskState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaskState.FormattingEnabled = True
        Me.cmbTaskState.Location = New System.Drawing.Point(110, 64)
        Me.cmbTaskState.Size = New System.Drawing.Size(200, 21)
        Me.cmbTaskState.TabIndex = 4
        Me.cmbTaskState.Name = "cmbTaskState"
        '
        'lblPerson
        '
        Me.lblPerson.AutoSize = True
        Me.lblPerson.Location = New System.Drawing.Point(12, 93)
        Me.lblPerson.Text = "Luoja"
        Me.lblPerson.Name = "lblPerson"
        '
        'cmbPerson
        '
        Me.cmbPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPerson.FormattingEnabled = True
        Me.cmbPerson.Location = New System.Drawing.Point(110, 90)
        Me.cmbPerson.Size = New System.Drawing.Size(200, 21)
        Me.cmbPerson.TabIndex = 5
        Me.cmbPerson.Name = "cmbPerson"
        '
        'lblTaskDescription
        '
        Me.lblTaskDescription.AutoSize = True
        Me.lblTaskDescription.Location = New System.Drawing.Point(12, 122)
        Me.lblTaskDescription.Text = "Kuvaus"
        Me.lblTaskDescription.Name = "lblTaskDescription"
        '
        'txtTaskDescription
        '
        Me.txtTaskDescription.Location = New System.Drawing.Point(110, 119)
        Me.txtTaskDescription.Size = New System.Drawing.Size(360, 90)
        Me.txtTaskDescription.Multiline = True
        Me.txtTaskDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTaskDescription.TabIndex = 6
        Me.txtTaskDescription.Name = "txtTaskDescription"
        '
        'lblTaskNotes
        '
        Me.lblTaskNotes.AutoSize = True
        Me.lblTaskNotes.Location = New System.Drawing.Point(12, 218)
        Me.lblTaskNotes.Text = "Muistiinpanot"
        Me.lblTaskNotes.Name = "lblTaskNotes"
        '
        'txtTaskNotes
        '
        Me.txtTaskNotes.Location = New System.Drawing.Point(110, 215)
        Me.txtTaskNotes.Size = New System.Drawing.Size(360, 90)
        Me.txtTaskNotes.Multiline = True
        Me.txtTaskNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTaskNotes.TabIndex = 7
        Me.txtTaskNotes.Name = "txtTaskNotes"
        '
        'lblTaskDate
        '
        Me.lblTaskDate.AutoSize = True
        Me.lblTaskDate.Location = New System.Drawing.Point(490, 41)
        Me.lblTaskDate.Text = "Päivämäärä"
        Me.lblTaskDate.Name = "lblTaskDate"
        '
        'dtpTaskDate
        '
        Me.dtpTaskDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpTaskDate.Location = New System.Drawing.Point(580, 38)
        Me.dtpTaskDate.Size = New System.Drawing.Size(150, 20)
        Me.dtpTaskDate.TabIndex = 8
        Me.dtpTaskDate.Name = "dtpTaskDate"
        '
        'lblTaskDateStart
        '
        Me.lblTaskDateStart.AutoSize = True
        Me.lblTaskDateStart.Location = New System.Drawing.Point(490, 67)
        Me.lblTaskDateStart.Text = "Alkaa"
        Me.lblTaskDateStart.Name = "lblTaskDateStart"
        '
        'dtpTaskDateStart
        '
        Me.dtpTaskDateStart.CustomFormat = "d.M.yyyy HH:mm"
        Me.dtpTaskDateStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTaskDateStart.Location = New System.Drawing.Point(580, 64)
        Me.dtpTaskDateStart.ShowCheckBox = True
        Me.dtpTaskDateStart.Size = New System.Drawing.Size(150, 20)
        Me.dtpTaskDateStart.TabIndex = 9
        Me.dtpTaskDateStart.Name = "dtpTaskDateStart"
        '
        'lblTaskDateEnd
        '
        Me.lblTaskDateEnd.AutoSize = True
        Me.lblTaskDateEnd.Location = New System.Drawing.Point(490, 93)
        Me.lblTaskDateEnd.Text = "Päättyy"
        Me.lblTaskDateEnd.Name = "lblTaskDateEnd"
        '
        'dtpTaskDateEnd
        '
        Me.dtpTaskDateEnd.CustomFormat = "d.M.yyyy HH:mm"
        Me.dtpTaskDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTaskDateEnd.Location = New System.Drawing.Point(580, 90)
        Me.dtpTaskDateEnd.ShowCheckBox = True
        Me.dtpTaskDateEnd.Size = New System.Drawing.Size(150, 20)
        Me.dtpTaskDateEnd.TabIndex = 10
        Me.dtpTaskDateEnd.Name = "dtpTaskDateEnd"
        '
        'lblTaskDeadline
        '
        Me.lblTaskDeadline.AutoSize = True
        Me.lblTaskDeadline.Location = New System.Drawing.Point(490, 119)
        Me.lblTaskDeadline.Text = "Deadline"
        Me.lblTaskDeadline.Name = "lblTaskDeadline"
        '
        'dtpTaskDeadline
        '
        Me.dtpTaskDeadline.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpTaskDeadline.Location = New System.Drawing.Point(580, 116)
        Me.dtpTaskDeadline.ShowCheckBox = True
        Me.dtpTaskDeadline.Size = New System.Drawing.Size(150, 20)
        Me.dtpTaskDeadline.TabIndex = 11
        Me.dtpTaskDeadline.Name = "dtpTaskDeadline"
        '
        'grpInvoicing
        '
        Me.grpInvoicing.Controls.Add(Me.lblTaskUsedTime)
        Me.grpInvoicing.Controls.Add(Me.dtpTaskUsedTime)
        Me.grpInvoicing.Controls.Add(Me.chkTaskInvoiceBit)
        Me.grpInvoicing.Controls.Add(Me.lblTaskInvoiceTime)
        Me.grpInvoicing.Controls.Add(Me.txtTaskInvoiceTime)
        Me.grpInvoicing.Controls.Add(Me.chkTaskInvoiceProhibitedBit)
        Me.grpInvoicing.Controls.Add(Me.chkTaskInvoicedBit)
        Me.grpInvoicing.Controls.Add(Me.txtInvoiceNumber)
        Me.grpInvoicing.Location = New System.Drawing.Point(490, 145)
        Me.grpInvoicing.Size = New System.Drawing.Size(240, 160)
        Me.grpInvoicing.TabStop = False
        Me.grpInvoicing.Text = "Laskutus"
        Me.grpInvoicing.TabIndex = 12
        Me.grpInvoicing.Name = "grpInvoicing"
        '
        'lblTaskUsedTime
        '
        Me.lblTaskUsedTime.AutoSize = True
        Me.lblTaskUsedTime.Location = New System.Drawing.Point(10, 22)
        Me.lblTaskUsedTime.Text = "Käytetty aika"
        Me.lblTaskUsedTime.Name = "lblTaskUsedTime"
        '
        'dtpTaskUsedTime
        '
        Me.dtpTaskUsedTime.CustomFormat = "HH:mm"
        Me.dtpTaskUsedTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTaskUsedTime.Location = New System.Drawing.Point(120, 19)
        Me.dtpTaskUsedTime.ShowUpDown = True
        Me.dtpTaskUsedTime.Size = New System.Drawing.Size(100, 20)
        Me.dtpTaskUsedTime.TabIndex = 13
        Me.dtpTaskUsedTime.Name = "dtpTaskUsedTime"
        '
        'chkTaskInvoiceBit
        '
        Me.chkTaskInvoiceBit.AutoSize = True
        Me.chkTaskInvoiceBit.Location = New System.Drawing.Point(13, 47)
        Me.chkTaskInvoiceBit.Text = "Laskutetaan"
        Me.chkTaskInvoiceBit.UseVisualStyleBackColor = True
        Me.chkTaskInvoiceBit.TabIndex = 14
        Me.chkTaskInvoiceBit.Name = "chkTaskInvoiceBit"
        '
        'lblTaskInvoiceTime
        '
        Me.lblTaskInvoiceTime.AutoSize = True
        Me.lblTaskInvoiceTime.Location = New System.Drawing.Point(10, 74)
        Me.lblTaskInvoiceTime.Text = "Laskutettava (h)"
        Me.lblTaskInvoiceTime.Name = "lblTaskInvoiceTime"
        '
        'txtTaskInvoiceTime
        '
        Me.txtTaskInvoiceTime.Location = New System.Drawing.Point(120, 71)
        Me.txtTaskInvoiceTime.Size = New System.Drawing.Size(100, 20)
        Me.txtTaskInvoiceTime.TabIndex = 15
        Me.txtTaskInvoiceTime.Name = "txtTaskInvoiceTime"
        '
        'chkTaskInvoiceProhibitedBit
        '
        Me.chkTaskInvoiceProhibitedBit.AutoSize = True
        Me.chkTaskInvoiceProhibitedBit.Location = New System.Drawing.Point(13, 99)
        Me.chkTaskInvoiceProhibitedBit.Text = "Ei laskuteta"
        Me.chkTaskInvoiceProhibitedBit.UseVisualStyleBackColor = True
        Me.chkTaskInvoiceProhibitedBit.TabIndex = 16
        Me.chkTaskInvoiceProhibitedBit.Name = "chkTaskInvoiceProhibitedBit"
        '
        'chkTaskInvoicedBit
        '
        Me.chkTaskInvoicedBit.AutoSize = True
        Me.chkTaskInvoicedBit.Location = New System.Drawing.Point(13, 125)
        Me.chkTaskInvoicedBit.Text = "Laskutettu"
        Me.chkTaskInvoicedBit.UseVisualStyleBackColor = True
        Me.chkTaskInvoicedBit.Enabled = False
        Me.chkTaskInvoicedBit.TabIndex = 17
        Me.chkTaskInvoicedBit.Name = "chkTaskInvoicedBit"
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(120, 123)
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceNumber.ReadOnly = True
        Me.txtInvoiceNumber.TabStop = False
        Me.txtInvoiceNumber.TabIndex = 18
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        '
        'grpTaskPersons
        '
        Me.grpTaskPersons.Controls.Add(Me.grdTaskPersons)
        Me.grpTaskPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTaskPersons.Location = New System.Drawing.Point(12, 315)
        Me.grpTaskPersons.Size = New System.Drawing.Size(458, 190)
        Me.grpTaskPersons.TabStop = False
        Me.grpTaskPersons.Text = "Tekijät"
        Me.grpTaskPersons.TabIndex = 19
        Me.grpTaskPersons.Name = "grpTaskPersons"
        '
        'grdTaskPersons
        '
        Me.grdTaskPersons.AllowUserToAddRows = False
        Me.grdTaskPersons.AllowUserToDeleteRows = False
        Me.grdTaskPersons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTaskPersons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTaskPersons.Location = New System.Drawing.Point(3, 16)
        Me.grdTaskPersons.Size = New System.Drawing.Size(452, 171)
        Me.grdTaskPersons.TabIndex = 20
        Me.grdTaskPersons.Name = "grdTaskPersons"
        '
        'grpTaskProperties
        '
        Me.grpTaskProperties.Controls.Add(Me.chklstTaskProperties)
        Me.grpTaskProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTaskProperties.Location = New System.Drawing.Point(490, 315)
        Me.grpTaskProperties.Size = New System.Drawing.Size(240, 190)
        Me.grpTaskProperties.TabStop = False
        Me.grpTaskProperties.Text = "Ominaisuudet"
        Me.grpTaskProperties.TabIndex = 21
        Me.grpTaskProperties.Name = "grpTaskProperties"
        '
        'chklstTaskProperties
        '
        Me.chklstTaskProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklstTaskProperties.FormattingEnabled = True
        Me.chklstTaskProperties.Location = New System.Drawing.Point(3, 16)
        Me.chklstTaskProperties.Size = New System.Drawing.Size(234, 171)
        Me.chklstTaskProperties.TabIndex = 22
        Me.chklstTaskProperties.Name = "chklstTaskProperties"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(574, 515)
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Name = "btnSave"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(655, 515)
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.Text = "Sulje"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.TabIndex = 24
        Me.btnClose.Name = "btnClose"
        '
        'fCustomerTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 550)
        Me.Controls.Add(Me.lblTaskSubject)
        Me.Controls.Add(Me.txtTaskSubject)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.txtCustomerNumber)
        Me.Controls.Add(Me.btnChooseCustomer)
        Me.Controls.Add(Me.txtCustomerName)
        Me.Controls.Add(Me.lblTaskState)
        Me.Controls.Add(Me.cmbTaskState)
        Me.Controls.Add(Me.lblPerson)
        Me.Controls.Add(Me.cmbPerson)
        Me.Controls.Add(Me.lblTaskDescription)
        Me.Controls.Add(Me.txtTaskDescription)
        Me.Controls.Add(Me.lblTaskNotes)
        Me.Controls.Add(Me.txtTaskNotes)
        Me.Controls.Add(Me.lblTaskDate)
        Me.Controls.Add(Me.dtpTaskDate)
        Me.Controls.Add(Me.lblTaskDateStart)
        Me.Controls.Add(Me.dtpTaskDateStart)
        Me.Controls.Add(Me.lblTaskDateEnd)
        Me.Controls.Add(Me.dtpTaskDateEnd)
        Me.Controls.Add(Me.lblTaskDeadline)
        Me.Controls.Add(Me.dtpTaskDeadline)
        Me.Controls.Add(Me.grpInvoicing)
        Me.Controls.Add(Me.grpTaskPersons)
        Me.Controls.Add(Me.grpTaskProperties)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "fCustomerTask"
        Me.Text = "Tehtävä"
        CType(Me.grdTaskPersons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTaskProperties.ResumeLayout(False)
        Me.grpTaskProperties.PerformLayout()
        Me.grpTaskPersons.ResumeLayout(False)
        Me.grpTaskPersons.PerformLayout()
        Me.grpInvoicing.ResumeLayout(False)
        Me.grpInvoicing.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTaskSubject As System.Windows.Forms.Label
    Friend WithEvents txtTaskSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents txtCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnChooseCustomer As System.Windows.Forms.Button
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents lblTaskState As System.Windows.Forms.Label
    Friend WithEvents cmbTaskState As System.Windows.Forms.ComboBox
    Friend WithEvents lblPerson As System.Windows.Forms.Label
    Friend WithEvents cmbPerson As System.Windows.Forms.ComboBox
    Friend WithEvents lblTaskDescription As System.Windows.Forms.Label
    Friend WithEvents txtTaskDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblTaskNotes As System.Windows.Forms.Label
    Friend WithEvents txtTaskNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblTaskDate As System.Windows.Forms.Label
    Friend WithEvents dtpTaskDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTaskDateStart As System.Windows.Forms.Label
    Friend WithEvents dtpTaskDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTaskDateEnd As System.Windows.Forms.Label
    Friend WithEvents dtpTaskDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTaskDeadline As System.Windows.Forms.Label
    Friend WithEvents dtpTaskDeadline As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpInvoicing As System.Windows.Forms.GroupBox
    Friend WithEvents lblTaskUsedTime As System.Windows.Forms.Label
    Friend WithEvents dtpTaskUsedTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkTaskInvoiceBit As System.Windows.Forms.CheckBox
    Friend WithEvents lblTaskInvoiceTime As System.Windows.Forms.Label
    Friend WithEvents txtTaskInvoiceTime As System.Windows.Forms.TextBox
    Friend WithEvents chkTaskInvoiceProhibitedBit As System.Windows.Forms.CheckBox
    Friend WithEvents chkTaskInvoicedBit As System.Windows.Forms.CheckBox
    Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents grpTaskPersons As System.Windows.Forms.GroupBox
    Friend WithEvents grdTaskPersons As ControlLib.DataGridViewKP
    Friend WithEvents grpTaskProperties As System.Windows.Forms.GroupBox
    Friend WithEvents chklstTaskProperties As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
