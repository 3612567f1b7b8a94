<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomerLink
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCustomerLink))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.grdCustomerLinks = New System.Windows.Forms.DataGridView
        Me.Selite = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Linkki = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Toiminto = New System.Windows.Forms.DataGridViewButtonColumn
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.grdCustomerGroupLinks = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewButtonColumn1 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnAddNewLink = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdCustomerLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.grdCustomerGroupLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(650, 286)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grdCustomerLinks)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(642, 260)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Asiakkaan linkit"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grdCustomerLinks
        '
        Me.grdCustomerLinks.AllowUserToAddRows = False
        Me.grdCustomerLinks.AllowUserToDeleteRows = False
        Me.grdCustomerLinks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCustomerLinks.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selite, Me.Linkki, Me.Toiminto})
        Me.grdCustomerLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCustomerLinks.Location = New System.Drawing.Point(3, 3)
        Me.grdCustomerLinks.Name = "grdCustomerLinks"
        Me.grdCustomerLinks.Size = New System.Drawing.Size(636, 254)
        Me.grdCustomerLinks.TabIndex = 2
        '
        'Selite
        '
        Me.Selite.HeaderText = "Aihe"
        Me.Selite.Name = "Selite"
        Me.Selite.Width = 200
        '
        'Linkki
        '
        Me.Linkki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Linkki.HeaderText = "Linkki"
        Me.Linkki.Name = "Linkki"
        '
        'Toiminto
        '
        Me.Toiminto.HeaderText = "Toiminto"
        Me.Toiminto.Name = "Toiminto"
        Me.Toiminto.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Toiminto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Toiminto.Text = "-"
        Me.Toiminto.Width = 25
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grdCustomerGroupLinks)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(642, 260)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Asiakasryhmän linkit"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grdCustomerGroupLinks
        '
        Me.grdCustomerGroupLinks.AllowUserToAddRows = False
        Me.grdCustomerGroupLinks.AllowUserToDeleteRows = False
        Me.grdCustomerGroupLinks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCustomerGroupLinks.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewButtonColumn1})
        Me.grdCustomerGroupLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCustomerGroupLinks.Location = New System.Drawing.Point(3, 3)
        Me.grdCustomerGroupLinks.Name = "grdCustomerGroupLinks"
        Me.grdCustomerGroupLinks.Size = New System.Drawing.Size(636, 254)
        Me.grdCustomerGroupLinks.TabIndex = 3
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Aihe"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Linkki"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewButtonColumn1
        '
        Me.DataGridViewButtonColumn1.HeaderText = "Toiminto"
        Me.DataGridViewButtonColumn1.Name = "DataGridViewButtonColumn1"
        Me.DataGridViewButtonColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewButtonColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewButtonColumn1.Text = "-"
        Me.DataGridViewButtonColumn1.Width = 25
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(587, 304)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Sulje"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnAddNewLink
        '
        Me.btnAddNewLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddNewLink.Location = New System.Drawing.Point(12, 304)
        Me.btnAddNewLink.Name = "btnAddNewLink"
        Me.btnAddNewLink.Size = New System.Drawing.Size(83, 23)
        Me.btnAddNewLink.TabIndex = 4
        Me.btnAddNewLink.Text = "Uusi linkki"
        Me.btnAddNewLink.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(464, 304)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(117, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Tallenna muutokset"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'fCustomerLinks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 334)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnAddNewLink)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.TabControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fCustomerLinks"
        Me.Text = "Asiakkaan linkit"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.btnAddNewLink, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grdCustomerLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdCustomerGroupLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grdCustomerLinks As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Selite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Linkki As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Toiminto As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents grdCustomerGroupLinks As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewButtonColumn1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents btnAddNewLink As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
