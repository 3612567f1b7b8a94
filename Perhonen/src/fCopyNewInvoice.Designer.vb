<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCopyNewInvoice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCopyNewInvoice))
        Me.Cachedopeninvoices1 = New Report.Cachedopeninvoices()
        Me.Cachedopeninvoices2 = New Report.Cachedopeninvoices()
        Me.radCopyAsNew = New System.Windows.Forms.RadioButton()
        Me.radCopyAsCreditNote = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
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
        Me.btnOK.Location = New System.Drawing.Point(156, 110)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtAccount)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.radCopyAsNew)
        Me.GroupBox1.Controls.Add(Me.radCopyAsCreditNote)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 94)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Hyvitystili"
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(89, 59)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(125, 20)
        Me.txtAccount.TabIndex = 5
        Me.txtAccount.Tag = "#SAVE#"
        Me.txtAccount.Text = "HYVITYS"
        '
        'fCopyNewInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(243, 145)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(259, 184)
        Me.MinimumSize = New System.Drawing.Size(259, 184)
        Me.Name = "fCopyNewInvoice"
        Me.Text = "Valitse kopion tyyppi"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cachedopeninvoices1 As Report.Cachedopeninvoices
    Friend WithEvents Cachedopeninvoices2 As Report.Cachedopeninvoices
    Friend WithEvents radCopyAsNew As System.Windows.Forms.RadioButton
    Friend WithEvents radCopyAsCreditNote As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtAccount As System.Windows.Forms.TextBox
End Class
