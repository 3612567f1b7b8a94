<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fImportInvoicesXML
    Inherits Base.fBaseImportXML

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fImportInvoicesXML))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkCreateCustomers = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkCreateCustomers)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 240)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(310, 112)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lisäasetukset"
        '
        'chkCreateCustomers
        '
        Me.chkCreateCustomers.AutoSize = True
        Me.chkCreateCustomers.Location = New System.Drawing.Point(9, 19)
        Me.chkCreateCustomers.Name = "chkCreateCustomers"
        Me.chkCreateCustomers.Size = New System.Drawing.Size(141, 17)
        Me.chkCreateCustomers.TabIndex = 0
        Me.chkCreateCustomers.Tag = "#SAVE#"
        Me.chkCreateCustomers.Text = "Luo puuttuvat asiakkaat"
        Me.chkCreateCustomers.UseVisualStyleBackColor = True
        '
        'fImportInvoicesXML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(339, 364)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(355, 337)
        Me.Name = "fImportInvoicesXML"
        Me.Text = "Tuo laskuja"
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents chkCreateCustomers As Windows.Forms.CheckBox
End Class
