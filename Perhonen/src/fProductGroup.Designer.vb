<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProductGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProductGroup))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtProductGroupName = New System.Windows.Forms.TextBox()
        Me.txtProductGroupNumber = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtOurReference = New System.Windows.Forms.TextBox()
        Me.txtProductCodefdf = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtMark = New System.Windows.Forms.TextBox()
        Me.txtYourReference = New System.Windows.Forms.TextBox()
        Me.chkRowsIncludeTaxes = New System.Windows.Forms.CheckBox()
        Me.txtProductGroupDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdProductGroupChildGroups = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnParentGroup = New System.Windows.Forms.Button()
        Me.grdProductGroupProducts = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAddProducts = New System.Windows.Forms.Button()
        Me.MenuStrip.SuspendLayout()
        CType(Me.grdProductGroupChildGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProductGroupProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgram, Me.mnuFunctions})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(559, 24)
        Me.MenuStrip.TabIndex = 52
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'mnuProgram
        '
        Me.mnuProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.mnuProgram.Image = CType(resources.GetObject("mnuProgram.Image"), System.Drawing.Image)
        Me.mnuProgram.Name = "mnuProgram"
        Me.mnuProgram.Size = New System.Drawing.Size(80, 20)
        Me.mnuProgram.Text = "&Ohjelma"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(99, 22)
        Me.mnuClose.Text = "&Sulje"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        Me.mnuFunctions.Visible = False
        '
        'txtProductGroupName
        '
        Me.txtProductGroupName.Location = New System.Drawing.Point(84, 48)
        Me.txtProductGroupName.Name = "txtProductGroupName"
        Me.txtProductGroupName.Size = New System.Drawing.Size(244, 20)
        Me.txtProductGroupName.TabIndex = 2
        Me.txtProductGroupName.Tag = "[ProductGroup.ProductGroupName]"
        '
        'txtProductGroupNumber
        '
        Me.txtProductGroupNumber.Location = New System.Drawing.Point(84, 27)
        Me.txtProductGroupNumber.Name = "txtProductGroupNumber"
        Me.txtProductGroupNumber.Size = New System.Drawing.Size(142, 20)
        Me.txtProductGroupNumber.TabIndex = 1
        Me.txtProductGroupNumber.TabStop = False
        Me.txtProductGroupNumber.Tag = "[ProductGroup.ProductGroupNumber][readonly]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(51, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "Nimi"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(34, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "Numero"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOurReference
        '
        Me.txtOurReference.Location = New System.Drawing.Point(86, 58)
        Me.txtOurReference.Name = "txtOurReference"
        Me.txtOurReference.Size = New System.Drawing.Size(142, 20)
        Me.txtOurReference.TabIndex = 59
        '
        'txtProductCodefdf
        '
        Me.txtProductCodefdf.Location = New System.Drawing.Point(86, 58)
        Me.txtProductCodefdf.Name = "txtProductCodefdf"
        Me.txtProductCodefdf.Size = New System.Drawing.Size(142, 20)
        Me.txtProductCodefdf.TabIndex = 59
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(86, 146)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(142, 20)
        Me.TextBox2.TabIndex = 63
        Me.TextBox2.Tag = "[Product.ProductStockAmount]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(86, 122)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(142, 20)
        Me.TextBox1.TabIndex = 61
        Me.TextBox1.Tag = "[Product.ProductTaxPercentage]"
        '
        'txtMark
        '
        Me.txtMark.Location = New System.Drawing.Point(86, 100)
        Me.txtMark.Name = "txtMark"
        Me.txtMark.Size = New System.Drawing.Size(142, 20)
        Me.txtMark.TabIndex = 57
        Me.txtMark.Tag = "[Product.ProductPrice]"
        '
        'txtYourReference
        '
        Me.txtYourReference.Location = New System.Drawing.Point(86, 79)
        Me.txtYourReference.Name = "txtYourReference"
        Me.txtYourReference.Size = New System.Drawing.Size(142, 20)
        Me.txtYourReference.TabIndex = 58
        Me.txtYourReference.Tag = "[Product.ProductName]"
        '
        'chkRowsIncludeTaxes
        '
        Me.chkRowsIncludeTaxes.AutoSize = True
        Me.chkRowsIncludeTaxes.Location = New System.Drawing.Point(84, 133)
        Me.chkRowsIncludeTaxes.Name = "chkRowsIncludeTaxes"
        Me.chkRowsIncludeTaxes.Size = New System.Drawing.Size(126, 17)
        Me.chkRowsIncludeTaxes.TabIndex = 5
        Me.chkRowsIncludeTaxes.Tag = "[ProductGroup.ProductGroupIsForWebshop]"
        Me.chkRowsIncludeTaxes.Text = "Näytä web-kaupassa"
        Me.chkRowsIncludeTaxes.UseVisualStyleBackColor = True
        '
        'txtProductGroupDescription
        '
        Me.txtProductGroupDescription.Location = New System.Drawing.Point(84, 74)
        Me.txtProductGroupDescription.Multiline = True
        Me.txtProductGroupDescription.Name = "txtProductGroupDescription"
        Me.txtProductGroupDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProductGroupDescription.Size = New System.Drawing.Size(244, 53)
        Me.txtProductGroupDescription.TabIndex = 57
        Me.txtProductGroupDescription.Tag = "[ProductGroup.ProductGroupDescription]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(35, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Kuvaus"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grdProductGroupChildGroups
        '
        Me.grdProductGroupChildGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdProductGroupChildGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdProductGroupChildGroups.Location = New System.Drawing.Point(334, 51)
        Me.grdProductGroupChildGroups.Name = "grdProductGroupChildGroups"
        Me.grdProductGroupChildGroups.Size = New System.Drawing.Size(213, 105)
        Me.grdProductGroupChildGroups.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(331, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 13)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Tuoteryhmän alituoteryhmät"
        '
        'btnParentGroup
        '
        Me.btnParentGroup.Location = New System.Drawing.Point(474, 25)
        Me.btnParentGroup.Name = "btnParentGroup"
        Me.btnParentGroup.Size = New System.Drawing.Size(75, 23)
        Me.btnParentGroup.TabIndex = 61
        Me.btnParentGroup.Text = "Pääryhmä"
        Me.btnParentGroup.UseVisualStyleBackColor = True
        '
        'grdProductGroupProducts
        '
        Me.grdProductGroupProducts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdProductGroupProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdProductGroupProducts.Location = New System.Drawing.Point(12, 194)
        Me.grdProductGroupProducts.Name = "grdProductGroupProducts"
        Me.grdProductGroupProducts.Size = New System.Drawing.Size(535, 128)
        Me.grdProductGroupProducts.TabIndex = 62
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Tuoteryhmän tuotteet"
        '
        'btnAddProducts
        '
        Me.btnAddProducts.Location = New System.Drawing.Point(123, 166)
        Me.btnAddProducts.Name = "btnAddProducts"
        Me.btnAddProducts.Size = New System.Drawing.Size(103, 23)
        Me.btnAddProducts.TabIndex = 64
        Me.btnAddProducts.Text = "Lisää tuotteita..."
        Me.btnAddProducts.UseVisualStyleBackColor = True
        '
        'fProductGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 356)
        Me.Controls.Add(Me.btnAddProducts)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.grdProductGroupProducts)
        Me.Controls.Add(Me.btnParentGroup)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grdProductGroupChildGroups)
        Me.Controls.Add(Me.txtProductGroupDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkRowsIncludeTaxes)
        Me.Controls.Add(Me.txtProductGroupName)
        Me.Controls.Add(Me.txtProductGroupNumber)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(575, 394)
        Me.Name = "fProductGroup"
        Me.Text = "Tuoteryhmä"
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.txtProductGroupNumber, 0)
        Me.Controls.SetChildIndex(Me.txtProductGroupName, 0)
        Me.Controls.SetChildIndex(Me.chkRowsIncludeTaxes, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtProductGroupDescription, 0)
        Me.Controls.SetChildIndex(Me.grdProductGroupChildGroups, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnParentGroup, 0)
        Me.Controls.SetChildIndex(Me.grdProductGroupProducts, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.btnAddProducts, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.grdProductGroupChildGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProductGroupProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtProductGroupName As System.Windows.Forms.TextBox
    Friend WithEvents txtProductGroupNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtOurReference As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCodefdf As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMark As System.Windows.Forms.TextBox
    Friend WithEvents txtYourReference As System.Windows.Forms.TextBox
    Friend WithEvents chkRowsIncludeTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtProductGroupDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdProductGroupChildGroups As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnParentGroup As System.Windows.Forms.Button
    Friend WithEvents grdProductGroupProducts As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAddProducts As System.Windows.Forms.Button
End Class
