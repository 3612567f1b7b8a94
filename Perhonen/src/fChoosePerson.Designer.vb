<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fChoosePerson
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fChoosePerson))
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.btnSearchPersons = New System.Windows.Forms.Button()
		Me.txtPersonSearchTerm = New System.Windows.Forms.TextBox()
		Me.dgvPersons = New System.Windows.Forms.DataGridView()
		Me.GroupBox1.SuspendLayout()
		CType(Me.dgvPersons, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.Controls.Add(Me.btnSearchPersons)
		Me.GroupBox1.Controls.Add(Me.txtPersonSearchTerm)
		Me.GroupBox1.Controls.Add(Me.dgvPersons)
		Me.GroupBox1.Location = New System.Drawing.Point(3, 4)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(411, 370)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Anna hakuehto"
		'
		'btnSearchPersons
		'
		Me.btnSearchPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSearchPersons.Location = New System.Drawing.Point(294, 13)
		Me.btnSearchPersons.Name = "btnSearchPersons"
		Me.btnSearchPersons.Size = New System.Drawing.Size(109, 23)
		Me.btnSearchPersons.TabIndex = 5
		Me.btnSearchPersons.Text = "Hae"
		Me.btnSearchPersons.UseVisualStyleBackColor = True
		'
		'txtPersonSearchTerm
		'
		Me.txtPersonSearchTerm.Location = New System.Drawing.Point(6, 13)
		Me.txtPersonSearchTerm.Name = "txtPersonSearchTerm"
		Me.txtPersonSearchTerm.Size = New System.Drawing.Size(201, 20)
		Me.txtPersonSearchTerm.TabIndex = 4
		'
		'dgvPersons
		'
		Me.dgvPersons.AllowUserToAddRows = False
		Me.dgvPersons.AllowUserToDeleteRows = False
		Me.dgvPersons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgvPersons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvPersons.Location = New System.Drawing.Point(6, 42)
		Me.dgvPersons.Name = "dgvPersons"
		Me.dgvPersons.ReadOnly = True
		Me.dgvPersons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvPersons.Size = New System.Drawing.Size(398, 322)
		Me.dgvPersons.TabIndex = 6
		Me.dgvPersons.TabStop = False
		'
		'fChoosePerson
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(418, 377)
		Me.Controls.Add(Me.GroupBox1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimumSize = New System.Drawing.Size(434, 415)
		Me.Name = "fChoosePerson"
		Me.Text = "Valitse henkilö"
		Me.Controls.SetChildIndex(Me.GroupBox1, 0)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.dgvPersons, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents btnSearchPersons As System.Windows.Forms.Button
	Friend WithEvents txtPersonSearchTerm As System.Windows.Forms.TextBox
	Friend WithEvents dgvPersons As System.Windows.Forms.DataGridView
End Class
