<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCollection
    Inherits BaseCrystal.fBasePrintForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCollection))
        Me.chkTermsConfirmed = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lnkTerms = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'chkTermsConfirmed
        '
        Me.chkTermsConfirmed.AutoSize = True
        Me.chkTermsConfirmed.Location = New System.Drawing.Point(104, 76)
        Me.chkTermsConfirmed.Name = "chkTermsConfirmed"
        Me.chkTermsConfirmed.Size = New System.Drawing.Size(151, 17)
        Me.chkTermsConfirmed.TabIndex = 61
        Me.chkTermsConfirmed.Text = "Olen lukenut toimitusehdot"
        Me.chkTermsConfirmed.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Sähköpostiosoite"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(104, 32)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(295, 20)
        Me.txtEmail.TabIndex = 63
        Me.txtEmail.Tag = ""
        Me.txtEmail.Text = "autocases@suomenpt.fi"
        '
        'lnkTerms
        '
        Me.lnkTerms.AutoSize = True
        Me.lnkTerms.Location = New System.Drawing.Point(101, 56)
        Me.lnkTerms.Name = "lnkTerms"
        Me.lnkTerms.Size = New System.Drawing.Size(207, 13)
        Me.lnkTerms.TabIndex = 64
        Me.lnkTerms.TabStop = True
        Me.lnkTerms.Text = "Suomen Perintätoimisto Oy:n toimitusehdot"
        '
        'fCollection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 191)
        Me.Controls.Add(Me.lnkTerms)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkTermsConfirmed)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(418, 229)
        Me.Name = "fCollection"
        Me.Text = "Tulosta perintään"
        Me.Controls.SetChildIndex(Me.chkTermsConfirmed, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtEmail, 0)
        Me.Controls.SetChildIndex(Me.lnkTerms, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkTermsConfirmed As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents lnkTerms As LinkLabel
End Class
