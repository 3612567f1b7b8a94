<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSearchSeller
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSearchSeller))
        Me.grpSearchTerms = New System.Windows.Forms.GroupBox()
        Me.txtSellerAddresses = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSellerName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSellerNumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpSearchTerms.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSearchTerms
        '
        Me.grpSearchTerms.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpSearchTerms.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpSearchTerms.Controls.Add(Me.txtSellerAddresses)
        Me.grpSearchTerms.Controls.Add(Me.Label1)
        Me.grpSearchTerms.Controls.Add(Me.txtSellerName)
        Me.grpSearchTerms.Controls.Add(Me.Label3)
        Me.grpSearchTerms.Controls.Add(Me.txtSellerNumber)
        Me.grpSearchTerms.Controls.Add(Me.Label2)
        Me.grpSearchTerms.Location = New System.Drawing.Point(12, 2)
        Me.grpSearchTerms.MinimumSize = New System.Drawing.Size(254, 105)
        Me.grpSearchTerms.Name = "grpSearchTerms"
        Me.grpSearchTerms.Size = New System.Drawing.Size(360, 105)
        Me.grpSearchTerms.TabIndex = 3
        Me.grpSearchTerms.TabStop = False
        '
        'txtSellerAddresses
        '
        Me.txtSellerAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSellerAddresses.Location = New System.Drawing.Point(96, 71)
        Me.txtSellerAddresses.Name = "txtSellerAddresses"
        Me.txtSellerAddresses.Size = New System.Drawing.Size(258, 20)
        Me.txtSellerAddresses.TabIndex = 22
        Me.txtSellerAddresses.Tag = "#SAVE#"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Yhteystiedot"
        '
        'txtSellerName
        '
        Me.txtSellerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSellerName.Location = New System.Drawing.Point(96, 45)
        Me.txtSellerName.Name = "txtSellerName"
        Me.txtSellerName.Size = New System.Drawing.Size(258, 20)
        Me.txtSellerName.TabIndex = 20
        Me.txtSellerName.Tag = "#SAVE#"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Nimi"
        '
        'txtSellerNumber
        '
        Me.txtSellerNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSellerNumber.Location = New System.Drawing.Point(96, 19)
        Me.txtSellerNumber.Name = "txtSellerNumber"
        Me.txtSellerNumber.Size = New System.Drawing.Size(258, 20)
        Me.txtSellerNumber.TabIndex = 14
        Me.txtSellerNumber.Tag = "#SAVE#"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Numero"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(216, 113)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(297, 113)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 32
        Me.btnCancel.Text = "Peruuta"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fSearchSeller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 148)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpSearchTerms)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(300, 150)
        Me.Name = "fSearchSeller"
        Me.Tag = ""
        Me.Text = "Etsi myyjä"
        Me.Controls.SetChildIndex(Me.grpSearchTerms, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.grpSearchTerms.ResumeLayout(False)
        Me.grpSearchTerms.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpSearchTerms As System.Windows.Forms.GroupBox
    Friend WithEvents txtSellerNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSellerName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtSellerAddresses As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
