<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSearchFormCondition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSearchFormCondition))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbControlTypes = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkSearchFormConditionIsVisible = New System.Windows.Forms.CheckBox()
        Me.txtSearchFormConditionView = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSearchFormConditionOrderNumber = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSearchFormConditionDefaultValue = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSearchFormFieldType = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSearchFormConditionDescription = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSearchFormConditionLabelText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdSearchFormConditionFields = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNewConditionField = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteConditionField = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdSearchFormConditionFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cmbControlTypes)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkSearchFormConditionIsVisible)
        Me.GroupBox1.Controls.Add(Me.txtSearchFormConditionView)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtSearchFormConditionOrderNumber)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtSearchFormConditionDefaultValue)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtSearchFormFieldType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtSearchFormConditionDescription)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtSearchFormConditionLabelText)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 405)
        Me.GroupBox1.TabIndex = 43
        Me.GroupBox1.TabStop = False
        '
        'cmbControlTypes
        '
        Me.cmbControlTypes.FormattingEnabled = True
        Me.cmbControlTypes.Location = New System.Drawing.Point(186, 226)
        Me.cmbControlTypes.Name = "cmbControlTypes"
        Me.cmbControlTypes.Size = New System.Drawing.Size(168, 21)
        Me.cmbControlTypes.TabIndex = 42
        Me.cmbControlTypes.Tag = "[SearchFormCondition.SearchFormConditionControlType]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 203)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "SearchFormConditionIsVisible"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkSearchFormConditionIsVisible
        '
        Me.chkSearchFormConditionIsVisible.AutoSize = True
        Me.chkSearchFormConditionIsVisible.Location = New System.Drawing.Point(186, 203)
        Me.chkSearchFormConditionIsVisible.Name = "chkSearchFormConditionIsVisible"
        Me.chkSearchFormConditionIsVisible.Size = New System.Drawing.Size(15, 14)
        Me.chkSearchFormConditionIsVisible.TabIndex = 40
        Me.chkSearchFormConditionIsVisible.Tag = "[SearchFormCondition.SearchFormConditionIsVisible]"
        Me.chkSearchFormConditionIsVisible.UseVisualStyleBackColor = True
        '
        'txtSearchFormConditionView
        '
        Me.txtSearchFormConditionView.Location = New System.Drawing.Point(186, 253)
        Me.txtSearchFormConditionView.Name = "txtSearchFormConditionView"
        Me.txtSearchFormConditionView.Size = New System.Drawing.Size(168, 20)
        Me.txtSearchFormConditionView.TabIndex = 39
        Me.txtSearchFormConditionView.TabStop = False
        Me.txtSearchFormConditionView.Tag = "[SearchFormCondition.SearchFormConditionView]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(8, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(131, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "SearchFormConditionView"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 230)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(165, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "SearchFormConditionControlType"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSearchFormConditionOrderNumber
        '
        Me.txtSearchFormConditionOrderNumber.Location = New System.Drawing.Point(186, 175)
        Me.txtSearchFormConditionOrderNumber.Name = "txtSearchFormConditionOrderNumber"
        Me.txtSearchFormConditionOrderNumber.Size = New System.Drawing.Size(168, 20)
        Me.txtSearchFormConditionOrderNumber.TabIndex = 39
        Me.txtSearchFormConditionOrderNumber.TabStop = False
        Me.txtSearchFormConditionOrderNumber.Tag = "[SearchFormCondition.SearchFormConditionOrderNumber]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(8, 175)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(171, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "SearchFormConditionOrderNumber"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSearchFormConditionDefaultValue
        '
        Me.txtSearchFormConditionDefaultValue.Location = New System.Drawing.Point(186, 149)
        Me.txtSearchFormConditionDefaultValue.Name = "txtSearchFormConditionDefaultValue"
        Me.txtSearchFormConditionDefaultValue.Size = New System.Drawing.Size(168, 20)
        Me.txtSearchFormConditionDefaultValue.TabIndex = 39
        Me.txtSearchFormConditionDefaultValue.TabStop = False
        Me.txtSearchFormConditionDefaultValue.Tag = "[SearchFormCondition.SearchFormConditionDefaultValue]"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(8, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "SearchFormConditionDefaultValue"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSearchFormFieldType
        '
        Me.txtSearchFormFieldType.Location = New System.Drawing.Point(186, 123)
        Me.txtSearchFormFieldType.Name = "txtSearchFormFieldType"
        Me.txtSearchFormFieldType.Size = New System.Drawing.Size(168, 20)
        Me.txtSearchFormFieldType.TabIndex = 39
        Me.txtSearchFormFieldType.TabStop = False
        Me.txtSearchFormFieldType.Tag = "[SearchFormCondition.SearchFormConditionFieldType]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(8, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "SearchFormConditionFieldtype"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSearchFormConditionDescription
        '
        Me.txtSearchFormConditionDescription.Location = New System.Drawing.Point(186, 45)
        Me.txtSearchFormConditionDescription.Name = "txtSearchFormConditionDescription"
        Me.txtSearchFormConditionDescription.Size = New System.Drawing.Size(168, 20)
        Me.txtSearchFormConditionDescription.TabIndex = 39
        Me.txtSearchFormConditionDescription.TabStop = False
        Me.txtSearchFormConditionDescription.Tag = "[SearchFormCondition.SearchFormConditionDescription]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "SearchFormConditionDescription"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSearchFormConditionLabelText
        '
        Me.txtSearchFormConditionLabelText.Location = New System.Drawing.Point(186, 19)
        Me.txtSearchFormConditionLabelText.Name = "txtSearchFormConditionLabelText"
        Me.txtSearchFormConditionLabelText.Size = New System.Drawing.Size(168, 20)
        Me.txtSearchFormConditionLabelText.TabIndex = 39
        Me.txtSearchFormConditionLabelText.TabStop = False
        Me.txtSearchFormConditionLabelText.Tag = "[SearchFormCondition.SearchFormConditionLabelText]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "SearchFormConditionLabelText"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(776, 432)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 78
        Me.btnSave.Text = "OK"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.grdSearchFormConditionFields)
        Me.GroupBox2.Controls.Add(Me.ToolStrip1)
        Me.GroupBox2.Location = New System.Drawing.Point(386, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(465, 405)
        Me.GroupBox2.TabIndex = 79
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Hakuehdon kohdekentät"
        '
        'grdSearchFormConditionFields
        '
        Me.grdSearchFormConditionFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSearchFormConditionFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSearchFormConditionFields.Location = New System.Drawing.Point(6, 19)
        Me.grdSearchFormConditionFields.Name = "grdSearchFormConditionFields"
        Me.grdSearchFormConditionFields.Size = New System.Drawing.Size(453, 355)
        Me.grdSearchFormConditionFields.TabIndex = 609
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.btnNewConditionField, Me.btnDeleteConditionField, Me.ToolStripSeparator4})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 377)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(459, 25)
        Me.ToolStrip1.TabIndex = 608
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnNewConditionField
        '
        Me.btnNewConditionField.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewConditionField.Image = CType(resources.GetObject("btnNewConditionField.Image"), System.Drawing.Image)
        Me.btnNewConditionField.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewConditionField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewConditionField.Name = "btnNewConditionField"
        Me.btnNewConditionField.Size = New System.Drawing.Size(23, 22)
        Me.btnNewConditionField.Text = "Lisää uusi"
        '
        'btnDeleteConditionField
        '
        Me.btnDeleteConditionField.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteConditionField.Image = CType(resources.GetObject("btnDeleteConditionField.Image"), System.Drawing.Image)
        Me.btnDeleteConditionField.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteConditionField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteConditionField.Name = "btnDeleteConditionField"
        Me.btnDeleteConditionField.Size = New System.Drawing.Size(23, 22)
        Me.btnDeleteConditionField.Text = "Poista"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'fSearchFormCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(863, 467)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fSearchFormCondition"
        Me.Text = "Hakuehto"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.grdSearchFormConditionFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSaveAndClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lstReports As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSearchFormConditionView As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSearchFormConditionOrderNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSearchFormConditionDefaultValue As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSearchFormFieldType As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSearchFormConditionDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSearchFormConditionLabelText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkSearchFormConditionIsVisible As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnNewConditionField As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteConditionField As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grdSearchFormConditionFields As System.Windows.Forms.DataGridView
    Friend WithEvents cmbControlTypes As System.Windows.Forms.ComboBox
End Class
