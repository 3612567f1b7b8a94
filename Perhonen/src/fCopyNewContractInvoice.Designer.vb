<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCopyNewContractInvoice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCopyNewContractInvoice))
        Me.Cachedopeninvoices1 = New Report.Cachedopeninvoices()
        Me.Cachedopeninvoices2 = New Report.Cachedopeninvoices()
        Me.radCopyAsNew = New System.Windows.Forms.RadioButton()
        Me.radCopyAsCreditNote = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtInvoicingPeriodMonths = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCopyAmount = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radCopyContractInvoices = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'radCopyAsNew
        '
        Me.radCopyAsNew.AutoSize = True
        Me.radCopyAsNew.Checked = True
        Me.radCopyAsNew.Location = New System.Drawing.Point(14, 17)
        Me.radCopyAsNew.Name = "radCopyAsNew"
        Me.radCopyAsNew.Size = New System.Drawing.Size(136, 17)
        Me.radCopyAsNew.TabIndex = 2
        Me.radCopyAsNew.TabStop = True
        Me.radCopyAsNew.Text = "Uusi samanlainen lasku"
        Me.radCopyAsNew.UseVisualStyleBackColor = True
        '
        'radCopyAsCreditNote
        '
        Me.radCopyAsCreditNote.AutoSize = True
        Me.radCopyAsCreditNote.Location = New System.Drawing.Point(14, 40)
        Me.radCopyAsCreditNote.Name = "radCopyAsCreditNote"
        Me.radCopyAsCreditNote.Size = New System.Drawing.Size(84, 17)
        Me.radCopyAsCreditNote.TabIndex = 3
        Me.radCopyAsCreditNote.Text = "Hyvityslasku"
        Me.radCopyAsCreditNote.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(210, 186)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.radCopyContractInvoices)
        Me.GroupBox1.Controls.Add(Me.radCopyAsNew)
        Me.GroupBox1.Controls.Add(Me.radCopyAsCreditNote)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 168)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtInvoicingPeriodMonths)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtCopyAmount)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 86)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(261, 76)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sopimuslaskujen kopioinnin asetukset"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(160, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "kk välein"
        '
        'txtInvoicingPeriodMonths
        '
        Me.txtInvoicingPeriodMonths.Location = New System.Drawing.Point(99, 45)
        Me.txtInvoicingPeriodMonths.Name = "txtInvoicingPeriodMonths"
        Me.txtInvoicingPeriodMonths.Size = New System.Drawing.Size(55, 20)
        Me.txtInvoicingPeriodMonths.TabIndex = 3
        Me.txtInvoicingPeriodMonths.Tag = "#SAVE#"
        Me.txtInvoicingPeriodMonths.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Laskutusjakso"
        '
        'txtCopyAmount
        '
        Me.txtCopyAmount.Location = New System.Drawing.Point(99, 17)
        Me.txtCopyAmount.Name = "txtCopyAmount"
        Me.txtCopyAmount.Size = New System.Drawing.Size(55, 20)
        Me.txtCopyAmount.TabIndex = 1
        Me.txtCopyAmount.Tag = "#SAVE#"
        Me.txtCopyAmount.Text = "1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kopioiden määrä"
        '
        'radCopyContractInvoices
        '
        Me.radCopyContractInvoices.AutoSize = True
        Me.radCopyContractInvoices.Location = New System.Drawing.Point(14, 63)
        Me.radCopyContractInvoices.Name = "radCopyContractInvoices"
        Me.radCopyContractInvoices.Size = New System.Drawing.Size(146, 17)
        Me.radCopyContractInvoices.TabIndex = 4
        Me.radCopyContractInvoices.Text = "Sopimuslaskujen kopiointi"
        Me.radCopyContractInvoices.UseVisualStyleBackColor = True
        '
        'fCopyNewContractInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(297, 221)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fCopyNewContractInvoice"
        Me.Text = "Valitse kopion tyyppi"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cachedopeninvoices1 As Report.Cachedopeninvoices
    Friend WithEvents Cachedopeninvoices2 As Report.Cachedopeninvoices
    Friend WithEvents radCopyAsNew As System.Windows.Forms.RadioButton
    Friend WithEvents radCopyAsCreditNote As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radCopyContractInvoices As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCopyAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtInvoicingPeriodMonths As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
