<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fChooseCustomer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fChooseCustomer))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkMember = New System.Windows.Forms.CheckBox()
        Me.chkCustomers = New System.Windows.Forms.CheckBox()
        Me.btnAddNewCustomerOrMember = New System.Windows.Forms.Button()
        Me.btnSearchCustomers = New System.Windows.Forms.Button()
        Me.txtCustomerSearchTerm = New System.Windows.Forms.TextBox()
        Me.dgvCustomers = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkMember)
        Me.GroupBox1.Controls.Add(Me.chkCustomers)
        Me.GroupBox1.Controls.Add(Me.btnAddNewCustomerOrMember)
        Me.GroupBox1.Controls.Add(Me.btnSearchCustomers)
        Me.GroupBox1.Controls.Add(Me.txtCustomerSearchTerm)
        Me.GroupBox1.Controls.Add(Me.dgvCustomers)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(545, 276)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anna hakuehto"
        '
        'chkMember
        '
        Me.chkMember.AutoSize = True
        Me.chkMember.Checked = True
        Me.chkMember.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMember.Location = New System.Drawing.Point(222, 25)
        Me.chkMember.Name = "chkMember"
        Me.chkMember.Size = New System.Drawing.Size(63, 17)
        Me.chkMember.TabIndex = 4
        Me.chkMember.Tag = "#SAVE#"
        Me.chkMember.Text = "Jäsenet"
        Me.chkMember.UseVisualStyleBackColor = True
        '
        'chkCustomers
        '
        Me.chkCustomers.AutoSize = True
        Me.chkCustomers.Checked = True
        Me.chkCustomers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCustomers.Location = New System.Drawing.Point(222, 9)
        Me.chkCustomers.Name = "chkCustomers"
        Me.chkCustomers.Size = New System.Drawing.Size(73, 17)
        Me.chkCustomers.TabIndex = 4
        Me.chkCustomers.Tag = "#SAVE#"
        Me.chkCustomers.Text = "Asiakkaat"
        Me.chkCustomers.UseVisualStyleBackColor = True
        '
        'btnAddNewCustomerOrMember
        '
        Me.btnAddNewCustomerOrMember.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNewCustomerOrMember.Location = New System.Drawing.Point(315, 14)
        Me.btnAddNewCustomerOrMember.Name = "btnAddNewCustomerOrMember"
        Me.btnAddNewCustomerOrMember.Size = New System.Drawing.Size(109, 23)
        Me.btnAddNewCustomerOrMember.TabIndex = 1
        Me.btnAddNewCustomerOrMember.Text = "Lisää uusi"
        Me.btnAddNewCustomerOrMember.UseVisualStyleBackColor = True
        '
        'btnSearchCustomers
        '
        Me.btnSearchCustomers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchCustomers.Location = New System.Drawing.Point(430, 14)
        Me.btnSearchCustomers.Name = "btnSearchCustomers"
        Me.btnSearchCustomers.Size = New System.Drawing.Size(109, 23)
        Me.btnSearchCustomers.TabIndex = 1
        Me.btnSearchCustomers.Text = "Hae"
        Me.btnSearchCustomers.UseVisualStyleBackColor = True
        '
        'txtCustomerSearchTerm
        '
        Me.txtCustomerSearchTerm.Location = New System.Drawing.Point(6, 17)
        Me.txtCustomerSearchTerm.Name = "txtCustomerSearchTerm"
        Me.txtCustomerSearchTerm.Size = New System.Drawing.Size(201, 20)
        Me.txtCustomerSearchTerm.TabIndex = 0
        '
        'dgvCustomers
        '
        Me.dgvCustomers.AllowUserToAddRows = False
        Me.dgvCustomers.AllowUserToDeleteRows = False
        Me.dgvCustomers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCustomers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCustomers.Location = New System.Drawing.Point(6, 45)
        Me.dgvCustomers.MultiSelect = False
        Me.dgvCustomers.Name = "dgvCustomers"
        Me.dgvCustomers.ReadOnly = True
        Me.dgvCustomers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCustomers.Size = New System.Drawing.Size(533, 225)
        Me.dgvCustomers.TabIndex = 3
        Me.dgvCustomers.TabStop = False
        '
        'fChooseCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 282)
        Me.Controls.Add(Me.GroupBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(570, 320)
        Me.Name = "fChooseCustomer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Valitse asiakas"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearchCustomers As System.Windows.Forms.Button
    Friend WithEvents txtCustomerSearchTerm As System.Windows.Forms.TextBox
    Friend WithEvents dgvCustomers As System.Windows.Forms.DataGridView
    Friend WithEvents chkMember As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomers As System.Windows.Forms.CheckBox
    Friend WithEvents btnAddNewCustomerOrMember As System.Windows.Forms.Button
End Class
