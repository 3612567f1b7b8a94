<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPersonWorkPeriods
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPersonWorkPeriods))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAddPersonWorkPeriod = New System.Windows.Forms.Button()
        Me.lblPersonNumber = New System.Windows.Forms.Label()
        Me.txtSearchPerson = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdPersonWorkPeriods = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTotalYears = New System.Windows.Forms.Label()
        Me.txtTotalSumYears = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTotalSumDays = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTotalSumMonths = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdPersonWorkPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAddPersonWorkPeriod)
        Me.Panel1.Controls.Add(Me.lblPersonNumber)
        Me.Panel1.Controls.Add(Me.txtSearchPerson)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 51)
        Me.Panel1.TabIndex = 2
        '
        'btnAddPersonWorkPeriod
        '
        Me.btnAddPersonWorkPeriod.Location = New System.Drawing.Point(296, 3)
        Me.btnAddPersonWorkPeriod.Name = "btnAddPersonWorkPeriod"
        Me.btnAddPersonWorkPeriod.Size = New System.Drawing.Size(126, 23)
        Me.btnAddPersonWorkPeriod.TabIndex = 10
        Me.btnAddPersonWorkPeriod.Text = "Lisää työssäolokausi"
        Me.btnAddPersonWorkPeriod.UseVisualStyleBackColor = True
        '
        'lblPersonNumber
        '
        Me.lblPersonNumber.AutoSize = True
        Me.lblPersonNumber.Location = New System.Drawing.Point(55, 30)
        Me.lblPersonNumber.Name = "lblPersonNumber"
        Me.lblPersonNumber.Size = New System.Drawing.Size(13, 13)
        Me.lblPersonNumber.TabIndex = 9
        Me.lblPersonNumber.Text = "()"
        Me.lblPersonNumber.Visible = False
        '
        'txtSearchPerson
        '
        Me.txtSearchPerson.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtSearchPerson.Location = New System.Drawing.Point(57, 5)
        Me.txtSearchPerson.Name = "txtSearchPerson"
        Me.txtSearchPerson.Size = New System.Drawing.Size(200, 20)
        Me.txtSearchPerson.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSearchPerson, "Pääset kätevästi takaisin tähän kenttään painamalla CTRL-nappulaa.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Henkilö"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(263, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(23, 23)
        Me.btnSearch.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Etsii hakuehtoja vastaavat tiedot.")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPersonWorkPeriods)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(784, 175)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Työssäolokaudet"
        '
        'grdPersonWorkPeriods
        '
        Me.grdPersonWorkPeriods.AllowUserToAddRows = False
        Me.grdPersonWorkPeriods.AllowUserToOrderColumns = True
        Me.grdPersonWorkPeriods.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPersonWorkPeriods.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPersonWorkPeriods.Location = New System.Drawing.Point(3, 16)
        Me.grdPersonWorkPeriods.Name = "grdPersonWorkPeriods"
        Me.grdPersonWorkPeriods.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPersonWorkPeriods.Size = New System.Drawing.Size(778, 156)
        Me.grdPersonWorkPeriods.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Yhteensä:"
        '
        'lblTotalYears
        '
        Me.lblTotalYears.AutoSize = True
        Me.lblTotalYears.Location = New System.Drawing.Point(69, 240)
        Me.lblTotalYears.Name = "lblTotalYears"
        Me.lblTotalYears.Size = New System.Drawing.Size(39, 13)
        Me.lblTotalYears.TabIndex = 5
        Me.lblTotalYears.Text = "Vuosia"
        '
        'txtTotalSumYears
        '
        Me.txtTotalSumYears.Enabled = False
        Me.txtTotalSumYears.Location = New System.Drawing.Point(114, 235)
        Me.txtTotalSumYears.Name = "txtTotalSumYears"
        Me.txtTotalSumYears.Size = New System.Drawing.Size(55, 20)
        Me.txtTotalSumYears.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(174, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Kuukausia"
        '
        'txtTotalSumDays
        '
        Me.txtTotalSumDays.Enabled = False
        Me.txtTotalSumDays.Location = New System.Drawing.Point(335, 235)
        Me.txtTotalSumDays.Name = "txtTotalSumDays"
        Me.txtTotalSumDays.Size = New System.Drawing.Size(55, 20)
        Me.txtTotalSumDays.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(293, 240)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Päiviä"
        '
        'txtTotalSumMonths
        '
        Me.txtTotalSumMonths.Enabled = False
        Me.txtTotalSumMonths.Location = New System.Drawing.Point(231, 235)
        Me.txtTotalSumMonths.Name = "txtTotalSumMonths"
        Me.txtTotalSumMonths.Size = New System.Drawing.Size(55, 20)
        Me.txtTotalSumMonths.TabIndex = 23
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(706, 235)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 25
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'fPersonWorkPeriods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 262)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtTotalSumMonths)
        Me.Controls.Add(Me.txtTotalSumDays)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTotalSumYears)
        Me.Controls.Add(Me.lblTotalYears)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 300)
        Me.Name = "fPersonWorkPeriods"
        Me.Text = "Henkilön työssäolokaudet"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lblTotalYears, 0)
        Me.Controls.SetChildIndex(Me.txtTotalSumYears, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtTotalSumDays, 0)
        Me.Controls.SetChildIndex(Me.txtTotalSumMonths, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdPersonWorkPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSearchPerson As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdPersonWorkPeriods As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTotalYears As System.Windows.Forms.Label
    Friend WithEvents txtTotalSumYears As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotalSumDays As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTotalSumMonths As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonNumber As System.Windows.Forms.Label
    Friend WithEvents btnAddPersonWorkPeriod As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
