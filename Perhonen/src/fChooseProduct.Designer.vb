<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fChooseProduct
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fChooseProduct))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkShowProductNetPrice = New System.Windows.Forms.CheckBox()
        Me.btnSearchProducts = New System.Windows.Forms.Button()
        Me.txtProductSearchTerm = New System.Windows.Forms.TextBox()
        Me.dgvProducts = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkShowProductNetPrice)
        Me.GroupBox1.Controls.Add(Me.btnSearchProducts)
        Me.GroupBox1.Controls.Add(Me.txtProductSearchTerm)
        Me.GroupBox1.Controls.Add(Me.dgvProducts)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 370)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anna hakuehto"
        '
        'chkShowProductNetPrice
        '
        Me.chkShowProductNetPrice.AutoSize = True
        Me.chkShowProductNetPrice.Location = New System.Drawing.Point(213, 15)
        Me.chkShowProductNetPrice.Name = "chkShowProductNetPrice"
        Me.chkShowProductNetPrice.Size = New System.Drawing.Size(104, 17)
        Me.chkShowProductNetPrice.TabIndex = 7
        Me.chkShowProductNetPrice.Text = "Näytä nettohinta"
        Me.chkShowProductNetPrice.UseVisualStyleBackColor = True
        '
        'btnSearchProducts
        '
        Me.btnSearchProducts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchProducts.Location = New System.Drawing.Point(323, 13)
        Me.btnSearchProducts.Name = "btnSearchProducts"
        Me.btnSearchProducts.Size = New System.Drawing.Size(109, 23)
        Me.btnSearchProducts.TabIndex = 5
        Me.btnSearchProducts.Text = "Hae"
        Me.btnSearchProducts.UseVisualStyleBackColor = True
        '
        'txtProductSearchTerm
        '
        Me.txtProductSearchTerm.Location = New System.Drawing.Point(6, 13)
        Me.txtProductSearchTerm.Name = "txtProductSearchTerm"
        Me.txtProductSearchTerm.Size = New System.Drawing.Size(201, 20)
        Me.txtProductSearchTerm.TabIndex = 4
        '
        'dgvProducts
        '
        Me.dgvProducts.AllowUserToAddRows = False
        Me.dgvProducts.AllowUserToDeleteRows = False
        Me.dgvProducts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProducts.Location = New System.Drawing.Point(6, 42)
        Me.dgvProducts.Name = "dgvProducts"
        Me.dgvProducts.ReadOnly = True
        Me.dgvProducts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProducts.Size = New System.Drawing.Size(427, 322)
        Me.dgvProducts.TabIndex = 6
        Me.dgvProducts.TabStop = False
        '
        'fChooseProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 377)
        Me.Controls.Add(Me.GroupBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(463, 415)
        Me.Name = "fChooseProduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Valitse tuote"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearchProducts As System.Windows.Forms.Button
    Friend WithEvents txtProductSearchTerm As System.Windows.Forms.TextBox
    Friend WithEvents dgvProducts As System.Windows.Forms.DataGridView
    Friend WithEvents chkShowProductNetPrice As System.Windows.Forms.CheckBox

End Class
