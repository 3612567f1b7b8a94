<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fHolidays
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fHolidays))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnEvaluateHolidayWorktimes = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.bntCopyForNextYear = New System.Windows.Forms.Button
        Me.dtpHolidayDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dtpTimerangeEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpTimerangeStart = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnAddHoliday = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdHolidays = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdHolidays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnEvaluateHolidayWorktimes)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.bntCopyForNextYear)
        Me.Panel1.Controls.Add(Me.dtpHolidayDate)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.btnAddHoliday)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(539, 98)
        Me.Panel1.TabIndex = 2
        '
        'btnEvaluateHolidayWorktimes
        '
        Me.btnEvaluateHolidayWorktimes.Location = New System.Drawing.Point(296, 11)
        Me.btnEvaluateHolidayWorktimes.Name = "btnEvaluateHolidayWorktimes"
        Me.btnEvaluateHolidayWorktimes.Size = New System.Drawing.Size(131, 37)
        Me.btnEvaluateHolidayWorktimes.TabIndex = 3
        Me.btnEvaluateHolidayWorktimes.Text = "Täydennä puuttuvat arkipyhätunnit"
        Me.ToolTip1.SetToolTip(Me.btnEvaluateHolidayWorktimes, "Täydentää työsuhteessa oleville henkilöille arkipyhäkorvaukset päiville, jolloin " & _
                "on arkipyhä eikä henkilöllä ole töitä merkittynä")
        Me.btnEvaluateHolidayWorktimes.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(461, 53)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 39)
        Me.btnSave.TabIndex = 25
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'bntCopyForNextYear
        '
        Me.bntCopyForNextYear.Location = New System.Drawing.Point(244, 53)
        Me.bntCopyForNextYear.Name = "bntCopyForNextYear"
        Me.bntCopyForNextYear.Size = New System.Drawing.Size(183, 39)
        Me.bntCopyForNextYear.TabIndex = 18
        Me.bntCopyForNextYear.Text = "Kopioi haetut arkipyhät seuraavalle vuodelle"
        Me.ToolTip1.SetToolTip(Me.bntCopyForNextYear, "Kopioi haun näyttämät arkipyhät seuraavalle vuodelle. Voidaan käyttää pohjana tul" & _
                "evan vuoden arkipyhien täyttämiseen.")
        Me.bntCopyForNextYear.UseVisualStyleBackColor = True
        '
        'dtpHolidayDate
        '
        Me.dtpHolidayDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHolidayDate.Location = New System.Drawing.Point(9, 64)
        Me.dtpHolidayDate.Name = "dtpHolidayDate"
        Me.dtpHolidayDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpHolidayDate.TabIndex = 14
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtpTimerangeEnd)
        Me.GroupBox2.Controls.Add(Me.dtpTimerangeStart)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(235, 45)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Aikaväli"
        '
        'dtpTimerangeEnd
        '
        Me.dtpTimerangeEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTimerangeEnd.Location = New System.Drawing.Point(124, 19)
        Me.dtpTimerangeEnd.Name = "dtpTimerangeEnd"
        Me.dtpTimerangeEnd.Size = New System.Drawing.Size(96, 20)
        Me.dtpTimerangeEnd.TabIndex = 13
        '
        'dtpTimerangeStart
        '
        Me.dtpTimerangeStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTimerangeStart.Location = New System.Drawing.Point(6, 19)
        Me.dtpTimerangeStart.Name = "dtpTimerangeStart"
        Me.dtpTimerangeStart.Size = New System.Drawing.Size(96, 20)
        Me.dtpTimerangeStart.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(108, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(10, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "-"
        '
        'btnAddHoliday
        '
        Me.btnAddHoliday.Location = New System.Drawing.Point(114, 53)
        Me.btnAddHoliday.Name = "btnAddHoliday"
        Me.btnAddHoliday.Size = New System.Drawing.Size(126, 38)
        Me.btnAddHoliday.TabIndex = 16
        Me.btnAddHoliday.Text = "Lisää arkipyhä"
        Me.btnAddHoliday.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(244, 21)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(23, 23)
        Me.btnSearch.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Etsii hakuehtoja vastaavat tiedot.")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.grdHolidays)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(539, 263)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Aikavälin arkipyhät"
        '
        'grdHolidays
        '
        Me.grdHolidays.AllowUserToAddRows = False
        Me.grdHolidays.AllowUserToOrderColumns = True
        Me.grdHolidays.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdHolidays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHolidays.Location = New System.Drawing.Point(3, 16)
        Me.grdHolidays.Name = "grdHolidays"
        Me.grdHolidays.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdHolidays.Size = New System.Drawing.Size(533, 244)
        Me.grdHolidays.TabIndex = 20
        '
        'fHolidays
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 369)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "fHolidays"
        Me.Text = "Arkipyhät"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdHolidays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdHolidays As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddHoliday As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpTimerangeStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpTimerangeEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHolidayDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents bntCopyForNextYear As System.Windows.Forms.Button
    Friend WithEvents btnEvaluateHolidayWorktimes As System.Windows.Forms.Button
End Class
