<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fTasksForCustomers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fTasksForCustomers))
        Me.grdCustomers = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.txbutInsertMember = New System.Windows.Forms.ToolStripButton()
        Me.btnInsertCustomer = New System.Windows.Forms.ToolStripButton()
        Me.tsbutClearCustomers = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.btnCreateTasks = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblPvm = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTaskNotes = New System.Windows.Forms.TextBox()
        Me.txtTaskDescription = New System.Windows.Forms.TextBox()
        Me.txtTaskSubject = New System.Windows.Forms.TextBox()
        CType(Me.grdCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdCustomers
        '
        Me.grdCustomers.AllowUserToAddRows = False
        Me.grdCustomers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdCustomers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCustomers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.grdCustomers.Location = New System.Drawing.Point(12, 28)
        Me.grdCustomers.Name = "grdCustomers"
        Me.grdCustomers.Size = New System.Drawing.Size(405, 368)
        Me.grdCustomers.TabIndex = 13
        Me.grdCustomers.Tag = ""
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CustomerNumber"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Numero"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 75
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CustomerName1"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Nimi"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CustomerAddress1"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Osoite"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txbutInsertMember, Me.btnInsertCustomer, Me.tsbutClearCustomers})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(884, 25)
        Me.ToolStrip2.TabIndex = 14
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'txbutInsertMember
        '
        Me.txbutInsertMember.Image = CType(resources.GetObject("txbutInsertMember.Image"), System.Drawing.Image)
        Me.txbutInsertMember.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.txbutInsertMember.Name = "txbutInsertMember"
        Me.txbutInsertMember.Size = New System.Drawing.Size(83, 22)
        Me.txbutInsertMember.Text = "Lisää jäsen"
        '
        'btnInsertCustomer
        '
        Me.btnInsertCustomer.Image = CType(resources.GetObject("btnInsertCustomer.Image"), System.Drawing.Image)
        Me.btnInsertCustomer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsertCustomer.Name = "btnInsertCustomer"
        Me.btnInsertCustomer.Size = New System.Drawing.Size(93, 22)
        Me.btnInsertCustomer.Text = "Lisää asiakas"
        '
        'tsbutClearCustomers
        '
        Me.tsbutClearCustomers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbutClearCustomers.Image = CType(resources.GetObject("tsbutClearCustomers.Image"), System.Drawing.Image)
        Me.tsbutClearCustomers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutClearCustomers.Name = "tsbutClearCustomers"
        Me.tsbutClearCustomers.Size = New System.Drawing.Size(134, 22)
        Me.tsbutClearCustomers.Text = "Tyhjennä asiakasvalinta"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCreateTasks})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 398)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(884, 25)
        Me.ToolStrip3.TabIndex = 15
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'btnCreateTasks
        '
        Me.btnCreateTasks.Image = CType(resources.GetObject("btnCreateTasks.Image"), System.Drawing.Image)
        Me.btnCreateTasks.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCreateTasks.Name = "btnCreateTasks"
        Me.btnCreateTasks.Size = New System.Drawing.Size(127, 22)
        Me.btnCreateTasks.Text = "Muodosta tehtävät"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblPvm)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtTaskNotes)
        Me.GroupBox1.Controls.Add(Me.txtTaskDescription)
        Me.GroupBox1.Controls.Add(Me.txtTaskSubject)
        Me.GroupBox1.Location = New System.Drawing.Point(423, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(449, 368)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tehtävän tiedot"
        '
        'lblPvm
        '
        Me.lblPvm.AutoSize = True
        Me.lblPvm.Location = New System.Drawing.Point(344, 30)
        Me.lblPvm.Name = "lblPvm"
        Me.lblPvm.Size = New System.Drawing.Size(28, 13)
        Me.lblPvm.TabIndex = 66
        Me.lblPvm.Text = "Pvm"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 55
        Me.Label9.Text = "Muistiinpanot"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Kuvaus"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 13)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "Aihe"
        '
        'txtTaskNotes
        '
        Me.txtTaskNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTaskNotes.Location = New System.Drawing.Point(95, 146)
        Me.txtTaskNotes.Multiline = True
        Me.txtTaskNotes.Name = "txtTaskNotes"
        Me.txtTaskNotes.ReadOnly = True
        Me.txtTaskNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTaskNotes.Size = New System.Drawing.Size(343, 216)
        Me.txtTaskNotes.TabIndex = 59
        Me.txtTaskNotes.Tag = ""
        '
        'txtTaskDescription
        '
        Me.txtTaskDescription.Location = New System.Drawing.Point(95, 49)
        Me.txtTaskDescription.Multiline = True
        Me.txtTaskDescription.Name = "txtTaskDescription"
        Me.txtTaskDescription.ReadOnly = True
        Me.txtTaskDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTaskDescription.Size = New System.Drawing.Size(343, 91)
        Me.txtTaskDescription.TabIndex = 58
        Me.txtTaskDescription.Tag = ""
        '
        'txtTaskSubject
        '
        Me.txtTaskSubject.Location = New System.Drawing.Point(95, 26)
        Me.txtTaskSubject.Name = "txtTaskSubject"
        Me.txtTaskSubject.ReadOnly = True
        Me.txtTaskSubject.Size = New System.Drawing.Size(243, 20)
        Me.txtTaskSubject.TabIndex = 54
        Me.txtTaskSubject.Tag = ""
        '
        'fTasksForCustomers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 423)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.grdCustomers)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(822, 401)
        Me.Name = "fTasksForCustomers"
        Me.Text = "Kopioi tehtävä asiakkaille"
        Me.Controls.SetChildIndex(Me.grdCustomers, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip2, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip3, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        CType(Me.grdCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdCustomers As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents txbutInsertMember As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInsertCustomer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbutClearCustomers As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCreateTasks As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTaskNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtTaskDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtTaskSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblPvm As System.Windows.Forms.Label
End Class
