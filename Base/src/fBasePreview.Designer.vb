<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fBasePreview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fBasePreview))
        Me.txtDummyFocus = New System.Windows.Forms.TextBox()
        Me.grdImportedObjects = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.grdImportedObjects,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'txtDummyFocus
        '
        Me.txtDummyFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtDummyFocus.Location = New System.Drawing.Point(-10, 220)
        Me.txtDummyFocus.Name = "txtDummyFocus"
        Me.txtDummyFocus.ReadOnly = true
        Me.txtDummyFocus.Size = New System.Drawing.Size(1, 10)
        Me.txtDummyFocus.TabIndex = 0
        Me.txtDummyFocus.TabStop = false
        '
        'grdImportedObjects
        '
        Me.grdImportedObjects.AllowUserToAddRows = false
        Me.grdImportedObjects.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grdImportedObjects.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdImportedObjects.Location = New System.Drawing.Point(0, 0)
        Me.grdImportedObjects.Name = "grdImportedObjects"
        Me.grdImportedObjects.Size = New System.Drawing.Size(694, 413)
        Me.grdImportedObjects.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(465, 423)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(107, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Hyväksy tuonti"
        Me.btnOK.UseVisualStyleBackColor = true
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(578, 423)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(107, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Peruuta tuonti"
        Me.btnCancel.UseVisualStyleBackColor = true
        '
        'fBasePreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(692, 458)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grdImportedObjects)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "fBasePreview"
        Me.Text = "Muutosten esikatselu"
        Me.Controls.SetChildIndex(Me.grdImportedObjects, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        CType(Me.grdImportedObjects,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents grdImportedObjects As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
