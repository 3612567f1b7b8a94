<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fContracts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fContracts))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkOnlyActive = New System.Windows.Forms.CheckBox()
        Me.txtCustomerNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnContract = New System.Windows.Forms.Button()
        Me.btnInvoiceContracts = New System.Windows.Forms.Button()
        Me.grdContracts = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grdContractsInvoicingDue = New System.Windows.Forms.DataGridView()
        Me.chkOnlyWithoutEndDate = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdContracts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.grdContractsInvoicingDue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkOnlyWithoutEndDate)
        Me.GroupBox1.Controls.Add(Me.chkOnlyActive)
        Me.GroupBox1.Controls.Add(Me.txtCustomerNumber)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1009, 43)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rajausehdot"
        '
        'chkOnlyActive
        '
        Me.chkOnlyActive.AutoSize = True
        Me.chkOnlyActive.Location = New System.Drawing.Point(214, 19)
        Me.chkOnlyActive.Name = "chkOnlyActive"
        Me.chkOnlyActive.Size = New System.Drawing.Size(68, 17)
        Me.chkOnlyActive.TabIndex = 3
        Me.chkOnlyActive.Tag = "#SAVE#"
        Me.chkOnlyActive.Text = "Aktiiviset"
        Me.chkOnlyActive.UseVisualStyleBackColor = True
        '
        'txtCustomerNumber
        '
        Me.txtCustomerNumber.Location = New System.Drawing.Point(93, 18)
        Me.txtCustomerNumber.Name = "txtCustomerNumber"
        Me.txtCustomerNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtCustomerNumber.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Asiakasnumero"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(927, 14)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 0
        Me.btnSearch.Text = "Hae"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnContract
        '
        Me.btnContract.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnContract.Location = New System.Drawing.Point(13, 407)
        Me.btnContract.Name = "btnContract"
        Me.btnContract.Size = New System.Drawing.Size(108, 23)
        Me.btnContract.TabIndex = 1
        Me.btnContract.Text = "Sopimus"
        Me.btnContract.UseVisualStyleBackColor = True
        '
        'btnInvoiceContracts
        '
        Me.btnInvoiceContracts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnInvoiceContracts.Location = New System.Drawing.Point(124, 407)
        Me.btnInvoiceContracts.Name = "btnInvoiceContracts"
        Me.btnInvoiceContracts.Size = New System.Drawing.Size(108, 23)
        Me.btnInvoiceContracts.TabIndex = 0
        Me.btnInvoiceContracts.Text = "Sopimuksen laskut"
        Me.btnInvoiceContracts.UseVisualStyleBackColor = True
        '
        'grdContracts
        '
        Me.grdContracts.AllowUserToAddRows = False
        Me.grdContracts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdContracts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdContracts.Location = New System.Drawing.Point(3, 3)
        Me.grdContracts.Name = "grdContracts"
        Me.grdContracts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdContracts.Size = New System.Drawing.Size(995, 307)
        Me.grdContracts.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(13, 62)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1009, 339)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grdContracts)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1001, 313)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Sopimukset"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grdContractsInvoicingDue)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1001, 313)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Laskutettavat sopimukset"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grdContractsInvoicingDue
        '
        Me.grdContractsInvoicingDue.AllowUserToAddRows = False
        Me.grdContractsInvoicingDue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdContractsInvoicingDue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdContractsInvoicingDue.Location = New System.Drawing.Point(3, 3)
        Me.grdContractsInvoicingDue.Name = "grdContractsInvoicingDue"
        Me.grdContractsInvoicingDue.Size = New System.Drawing.Size(995, 307)
        Me.grdContractsInvoicingDue.TabIndex = 0
        Me.grdContractsInvoicingDue.Tag = ""
        '
        'chkOnlyWithoutEndDate
        '
        Me.chkOnlyWithoutEndDate.AutoSize = True
        Me.chkOnlyWithoutEndDate.Location = New System.Drawing.Point(288, 19)
        Me.chkOnlyWithoutEndDate.Name = "chkOnlyWithoutEndDate"
        Me.chkOnlyWithoutEndDate.Size = New System.Drawing.Size(103, 17)
        Me.chkOnlyWithoutEndDate.TabIndex = 3
        Me.chkOnlyWithoutEndDate.Tag = "#SAVE#"
        Me.chkOnlyWithoutEndDate.Text = "Voimassa olevat"
        Me.chkOnlyWithoutEndDate.UseVisualStyleBackColor = True
        '
        'fContracts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1033, 442)
        Me.Controls.Add(Me.btnContract)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnInvoiceContracts)
        Me.Controls.Add(Me.GroupBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(850, 480)
        Me.Name = "fContracts"
        Me.Text = "Sopimuslaskutus"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnInvoiceContracts, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.btnContract, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdContracts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdContractsInvoicingDue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdContracts As System.Windows.Forms.DataGridView
    Friend WithEvents btnInvoiceContracts As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grdContractsInvoicingDue As System.Windows.Forms.DataGridView
    Friend WithEvents btnContract As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkOnlyActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlyWithoutEndDate As System.Windows.Forms.CheckBox
End Class
