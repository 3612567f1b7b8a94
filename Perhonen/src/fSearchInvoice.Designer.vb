<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSearchInvoice
    Inherits Base.fBaseSearch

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSearchInvoice))
        Me.grpSearchTerms = New System.Windows.Forms.GroupBox()
        Me.txtInvoiceNumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCustomerName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCustomerNumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpSearchTerms.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSearchTerms
        '
        Me.grpSearchTerms.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpSearchTerms.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpSearchTerms.Controls.Add(Me.txtInvoiceNumber)
        Me.grpSearchTerms.Controls.Add(Me.Label4)
        Me.grpSearchTerms.Controls.Add(Me.txtCustomerName)
        Me.grpSearchTerms.Controls.Add(Me.Label3)
        Me.grpSearchTerms.Controls.Add(Me.txtCustomerNumber)
        Me.grpSearchTerms.Controls.Add(Me.Label2)
        Me.grpSearchTerms.Location = New System.Drawing.Point(12, 1)
        Me.grpSearchTerms.MinimumSize = New System.Drawing.Size(254, 105)
        Me.grpSearchTerms.Name = "grpSearchTerms"
        Me.grpSearchTerms.Size = New System.Drawing.Size(360, 105)
        Me.grpSearchTerms.TabIndex = 3
        Me.grpSearchTerms.TabStop = False
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(92, 19)
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(258, 20)
        Me.txtInvoiceNumber.TabIndex = 8
        Me.txtInvoiceNumber.Tag = "#SAVE#"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Laskunumero"
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomerName.Location = New System.Drawing.Point(92, 71)
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(258, 20)
        Me.txtCustomerName.TabIndex = 20
        Me.txtCustomerName.Tag = "#SAVE#"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Asiakkaan nimi"
        '
        'txtCustomerNumber
        '
        Me.txtCustomerNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomerNumber.Location = New System.Drawing.Point(92, 45)
        Me.txtCustomerNumber.Name = "txtCustomerNumber"
        Me.txtCustomerNumber.Size = New System.Drawing.Size(258, 20)
        Me.txtCustomerNumber.TabIndex = 14
        Me.txtCustomerNumber.Tag = "#SAVE#"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Asiakasnumero"
        '
        'fSearchInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 150)
        Me.Controls.Add(Me.grpSearchTerms)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(300, 150)
        Me.Name = "fSearchInvoice"
        Me.Text = "Etsi lasku"
        Me.Controls.SetChildIndex(Me.grpSearchTerms, 0)
        Me.grpSearchTerms.ResumeLayout(False)
        Me.grpSearchTerms.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpSearchTerms As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
