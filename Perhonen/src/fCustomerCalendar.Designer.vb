<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomerCalendar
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
        Dim oMon As CalendarLib.CalendarHighlightRange = New CalendarLib.CalendarHighlightRange()
        Dim oTues As CalendarLib.CalendarHighlightRange = New CalendarLib.CalendarHighlightRange()
        Dim oWed As CalendarLib.CalendarHighlightRange = New CalendarLib.CalendarHighlightRange()
        Dim oThurs As CalendarLib.CalendarHighlightRange = New CalendarLib.CalendarHighlightRange()
        Dim oFri As CalendarLib.CalendarHighlightRange = New CalendarLib.CalendarHighlightRange()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCustomerCalendar))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grdTasks = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grdAllTasks = New System.Windows.Forms.DataGridView()
        Me.chkAutoSave = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.dtpTimerangeStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpTimerangeEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MonthView1 = New CalendarLib.MonthView()
        Me.grpCalendar = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btnPreviousTimeline = New System.Windows.Forms.Button()
        Me.btnNextTimeline = New System.Windows.Forms.Button()
        Me.txtNewItemWorkhourDescription = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.oCalendar1 = New CalendarLib.Calendar()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MuokkaaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PoistaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.grdAllTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCalendar.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(435, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(805, 164)
        Me.TabControl1.TabIndex = 21
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grdTasks)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(797, 138)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Valitun aikajakson merkinnät"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grdTasks
        '
        Me.grdTasks.AllowUserToAddRows = False
        Me.grdTasks.AllowUserToOrderColumns = True
        Me.grdTasks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTasks.Location = New System.Drawing.Point(3, 3)
        Me.grdTasks.Name = "grdTasks"
        Me.grdTasks.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTasks.Size = New System.Drawing.Size(791, 132)
        Me.grdTasks.TabIndex = 61
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grdAllTasks)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(589, 504)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Kaikki merkinnät"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grdAllTasks
        '
        Me.grdAllTasks.AllowUserToAddRows = False
        Me.grdAllTasks.AllowUserToDeleteRows = False
        Me.grdAllTasks.AllowUserToOrderColumns = True
        Me.grdAllTasks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAllTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAllTasks.Location = New System.Drawing.Point(3, 3)
        Me.grdAllTasks.Name = "grdAllTasks"
        Me.grdAllTasks.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAllTasks.Size = New System.Drawing.Size(583, 498)
        Me.grdAllTasks.TabIndex = 62
        '
        'chkAutoSave
        '
        Me.chkAutoSave.AutoSize = True
        Me.chkAutoSave.Location = New System.Drawing.Point(343, 15)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(139, 17)
        Me.chkAutoSave.TabIndex = 51
        Me.chkAutoSave.Tag = "#SAVE#"
        Me.chkAutoSave.Text = "Automaattinen tallennus"
        Me.chkAutoSave.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(262, 11)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 48
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(1185, 11)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(31, 23)
        Me.btnRefresh.TabIndex = 47
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'dtpTimerangeStart
        '
        Me.dtpTimerangeStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpTimerangeStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTimerangeStart.Location = New System.Drawing.Point(851, 14)
        Me.dtpTimerangeStart.Name = "dtpTimerangeStart"
        Me.dtpTimerangeStart.Size = New System.Drawing.Size(100, 20)
        Me.dtpTimerangeStart.TabIndex = 15
        '
        'dtpTimerangeEnd
        '
        Me.dtpTimerangeEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpTimerangeEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTimerangeEnd.Location = New System.Drawing.Point(957, 14)
        Me.dtpTimerangeEnd.Name = "dtpTimerangeEnd"
        Me.dtpTimerangeEnd.Size = New System.Drawing.Size(95, 20)
        Me.dtpTimerangeEnd.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(766, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Päivämääräväli"
        '
        'MonthView1
        '
        Me.MonthView1.ArrowsColor = System.Drawing.SystemColors.Window
        Me.MonthView1.ArrowsSelectedColor = System.Drawing.Color.Gold
        Me.MonthView1.BoldedDays = CType(resources.GetObject("MonthView1.BoldedDays"), System.Collections.Generic.List(Of Date))
        Me.MonthView1.DayBackgroundColor = System.Drawing.Color.White
        Me.MonthView1.DayGrayedText = System.Drawing.SystemColors.GrayText
        Me.MonthView1.DaySelectedBackgroundColor = System.Drawing.SystemColors.Highlight
        Me.MonthView1.DaySelectedColor = System.Drawing.SystemColors.WindowText
        Me.MonthView1.DaySelectedTextColor = System.Drawing.SystemColors.Control
        Me.MonthView1.ItemPadding = New System.Windows.Forms.Padding(2)
        Me.MonthView1.Location = New System.Drawing.Point(4, 5)
        Me.MonthView1.MonthTitleColor = System.Drawing.SystemColors.ActiveCaption
        Me.MonthView1.MonthTitleColorInactive = System.Drawing.SystemColors.InactiveCaption
        Me.MonthView1.MonthTitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MonthView1.MonthTitleTextColorInactive = System.Drawing.SystemColors.InactiveCaptionText
        Me.MonthView1.Name = "MonthView1"
        Me.MonthView1.Size = New System.Drawing.Size(425, 164)
        Me.MonthView1.TabIndex = 0
        Me.MonthView1.Text = "MonthView1"
        Me.MonthView1.TodayBorderColor = System.Drawing.Color.Maroon
        '
        'grpCalendar
        '
        Me.grpCalendar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCalendar.Controls.Add(Me.chkAutoSave)
        Me.grpCalendar.Controls.Add(Me.ComboBox1)
        Me.grpCalendar.Controls.Add(Me.btnSave)
        Me.grpCalendar.Controls.Add(Me.btnPreviousTimeline)
        Me.grpCalendar.Controls.Add(Me.btnRefresh)
        Me.grpCalendar.Controls.Add(Me.btnNextTimeline)
        Me.grpCalendar.Controls.Add(Me.dtpTimerangeStart)
        Me.grpCalendar.Controls.Add(Me.txtNewItemWorkhourDescription)
        Me.grpCalendar.Controls.Add(Me.Label7)
        Me.grpCalendar.Controls.Add(Me.dtpTimerangeEnd)
        Me.grpCalendar.Controls.Add(Me.Label4)
        Me.grpCalendar.Controls.Add(Me.oCalendar1)
        Me.grpCalendar.Location = New System.Drawing.Point(-2, 171)
        Me.grpCalendar.Name = "grpCalendar"
        Me.grpCalendar.Size = New System.Drawing.Size(1254, 582)
        Me.grpCalendar.TabIndex = 0
        Me.grpCalendar.TabStop = False
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"10 min", "15 min", "30 min", "60 min"})
        Me.ComboBox1.Location = New System.Drawing.Point(1057, 13)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(83, 21)
        Me.ComboBox1.TabIndex = 13
        Me.ComboBox1.Tag = "#SAVE#"
        '
        'btnPreviousTimeline
        '
        Me.btnPreviousTimeline.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviousTimeline.Image = CType(resources.GetObject("btnPreviousTimeline.Image"), System.Drawing.Image)
        Me.btnPreviousTimeline.Location = New System.Drawing.Point(1153, 11)
        Me.btnPreviousTimeline.Name = "btnPreviousTimeline"
        Me.btnPreviousTimeline.Size = New System.Drawing.Size(31, 23)
        Me.btnPreviousTimeline.TabIndex = 11
        Me.btnPreviousTimeline.UseVisualStyleBackColor = True
        '
        'btnNextTimeline
        '
        Me.btnNextTimeline.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNextTimeline.Image = CType(resources.GetObject("btnNextTimeline.Image"), System.Drawing.Image)
        Me.btnNextTimeline.Location = New System.Drawing.Point(1217, 11)
        Me.btnNextTimeline.Name = "btnNextTimeline"
        Me.btnNextTimeline.Size = New System.Drawing.Size(31, 23)
        Me.btnNextTimeline.TabIndex = 12
        Me.btnNextTimeline.UseVisualStyleBackColor = True
        '
        'txtNewItemWorkhourDescription
        '
        Me.txtNewItemWorkhourDescription.Location = New System.Drawing.Point(102, 12)
        Me.txtNewItemWorkhourDescription.Name = "txtNewItemWorkhourDescription"
        Me.txtNewItemWorkhourDescription.Size = New System.Drawing.Size(154, 20)
        Me.txtNewItemWorkhourDescription.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Lisättävä otsikko"
        '
        'oCalendar1
        '
        Me.oCalendar1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCalendar1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.oCalendar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        oMon.DayOfWeek = System.DayOfWeek.Monday
        oMon.EndTime = System.TimeSpan.Parse("16:00:00")
        oMon.StartTime = System.TimeSpan.Parse("08:00:00")
        oTues.DayOfWeek = System.DayOfWeek.Tuesday
        oTues.EndTime = System.TimeSpan.Parse("16:00:00")
        oTues.StartTime = System.TimeSpan.Parse("08:00:00")
        oWed.DayOfWeek = System.DayOfWeek.Wednesday
        oWed.EndTime = System.TimeSpan.Parse("16:00:00")
        oWed.StartTime = System.TimeSpan.Parse("08:00:00")
        oThurs.DayOfWeek = System.DayOfWeek.Thursday
        oThurs.EndTime = System.TimeSpan.Parse("16:00:00")
        oThurs.StartTime = System.TimeSpan.Parse("08:00:00")
        oFri.DayOfWeek = System.DayOfWeek.Friday
        oFri.EndTime = System.TimeSpan.Parse("16:00:00")
        oFri.StartTime = System.TimeSpan.Parse("08:00:00")
        Me.oCalendar1.HighlightRanges = New CalendarLib.CalendarHighlightRange(4) {oMon, oTues, oWed, oThurs, oFri}
        Me.oCalendar1.ItemsDateFormat = "dd/MMM"
        Me.oCalendar1.ItemsTimeFormat = "HH:mm tt"
        Me.oCalendar1.Location = New System.Drawing.Point(6, 39)
        Me.oCalendar1.Name = "oCalendar1"
        Me.oCalendar1.Size = New System.Drawing.Size(1241, 537)
        Me.oCalendar1.TabIndex = 0
        Me.oCalendar1.Text = "Calendar1"
        Me.oCalendar1.TimeScale = CalendarLib.CalendarTimeScale.Minutes15
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MuokkaaToolStripMenuItem, Me.KopioiToolStripMenuItem, Me.PoistaToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(133, 70)
        '
        'MuokkaaToolStripMenuItem
        '
        Me.MuokkaaToolStripMenuItem.Name = "MuokkaaToolStripMenuItem"
        Me.MuokkaaToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.MuokkaaToolStripMenuItem.Text = "Muokkaa..."
        '
        'KopioiToolStripMenuItem
        '
        Me.KopioiToolStripMenuItem.Name = "KopioiToolStripMenuItem"
        Me.KopioiToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.KopioiToolStripMenuItem.Text = "Kopioi..."
        '
        'PoistaToolStripMenuItem
        '
        Me.PoistaToolStripMenuItem.Name = "PoistaToolStripMenuItem"
        Me.PoistaToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.PoistaToolStripMenuItem.Text = "Poista"
        '
        'fCustomerCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1252, 754)
        Me.Controls.Add(Me.MonthView1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.grpCalendar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fCustomerCalendar"
        Me.Text = "Asiakkaan kalenterimerkinnät"
        Me.Controls.SetChildIndex(Me.grpCalendar, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.MonthView1, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grdTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdAllTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCalendar.ResumeLayout(False)
        Me.grpCalendar.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpCalendar As System.Windows.Forms.GroupBox
    Friend WithEvents oCalendar1 As CalendarLib.Calendar
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnPreviousTimeline As System.Windows.Forms.Button
    Friend WithEvents btnNextTimeline As System.Windows.Forms.Button
    Friend WithEvents txtNewItemWorkhourDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents dtpTimerangeStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTimerangeEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MonthView1 As CalendarLib.MonthView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents grdTasks As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grdAllTasks As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MuokkaaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PoistaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
