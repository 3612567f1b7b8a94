<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fEditImportFormat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fEditImportFormat))
        Me.grdImportFormatFields = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdImportFormatDefaultValues = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddDefaultValue = New System.Windows.Forms.Button()
        Me.btnDeleteDefaultValue = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.grdImportFormatFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdImportFormatDefaultValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdImportFormatFields
        '
        Me.grdImportFormatFields.AllowUserToAddRows = False
        Me.grdImportFormatFields.AllowUserToDeleteRows = False
        Me.grdImportFormatFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdImportFormatFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdImportFormatFields.Location = New System.Drawing.Point(3, 38)
        Me.grdImportFormatFields.Name = "grdImportFormatFields"
        Me.grdImportFormatFields.Size = New System.Drawing.Size(373, 267)
        Me.grdImportFormatFields.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Tietokantakenttien linkitys"
        '
        'grdImportFormatDefaultValues
        '
        Me.grdImportFormatDefaultValues.AllowUserToAddRows = False
        Me.grdImportFormatDefaultValues.AllowUserToDeleteRows = False
        Me.grdImportFormatDefaultValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdImportFormatDefaultValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdImportFormatDefaultValues.Location = New System.Drawing.Point(382, 38)
        Me.grdImportFormatDefaultValues.Name = "grdImportFormatDefaultValues"
        Me.grdImportFormatDefaultValues.Size = New System.Drawing.Size(365, 267)
        Me.grdImportFormatDefaultValues.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(379, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Oletusarvot"
        '
        'btnAddDefaultValue
        '
        Me.btnAddDefaultValue.Location = New System.Drawing.Point(382, 318)
        Me.btnAddDefaultValue.Name = "btnAddDefaultValue"
        Me.btnAddDefaultValue.Size = New System.Drawing.Size(97, 23)
        Me.btnAddDefaultValue.TabIndex = 44
        Me.btnAddDefaultValue.Text = "Lisää oletusarvo"
        Me.btnAddDefaultValue.UseVisualStyleBackColor = True
        '
        'btnDeleteDefaultValue
        '
        Me.btnDeleteDefaultValue.Location = New System.Drawing.Point(485, 318)
        Me.btnDeleteDefaultValue.Name = "btnDeleteDefaultValue"
        Me.btnDeleteDefaultValue.Size = New System.Drawing.Size(102, 23)
        Me.btnDeleteDefaultValue.TabIndex = 45
        Me.btnDeleteDefaultValue.Text = "Poista oletusarvo"
        Me.btnDeleteDefaultValue.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(591, 318)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 43
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(672, 318)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 46
        Me.btnCancel.Text = "Peruuta"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fEditImportFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(750, 353)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDeleteDefaultValue)
        Me.Controls.Add(Me.btnAddDefaultValue)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdImportFormatDefaultValues)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grdImportFormatFields)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fEditImportFormat"
        Me.Text = "Muokkaa tuontimuotoa"
        Me.Controls.SetChildIndex(Me.grdImportFormatFields, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.grdImportFormatDefaultValues, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnAddDefaultValue, 0)
        Me.Controls.SetChildIndex(Me.btnDeleteDefaultValue, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        CType(Me.grdImportFormatFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdImportFormatDefaultValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdImportFormatFields As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdImportFormatDefaultValues As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddDefaultValue As System.Windows.Forms.Button
    Friend WithEvents btnDeleteDefaultValue As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button


End Class
