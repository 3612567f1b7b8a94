<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fNewUserRegistration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fNewUserRegistration))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.btnNewUserRegister = New System.Windows.Forms.Button()
        Me.btnExistingUserRegister = New System.Windows.Forms.Button()
        Me.chkAccept = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(12, 12)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(634, 319)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'btnNewUserRegister
        '
        Me.btnNewUserRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewUserRegister.Enabled = False
        Me.btnNewUserRegister.Location = New System.Drawing.Point(332, 337)
        Me.btnNewUserRegister.Name = "btnNewUserRegister"
        Me.btnNewUserRegister.Size = New System.Drawing.Size(153, 42)
        Me.btnNewUserRegister.TabIndex = 2
        Me.btnNewUserRegister.Text = "Minulla EI OLE tuoteavainta"
        Me.btnNewUserRegister.UseVisualStyleBackColor = True
        '
        'btnExistingUserRegister
        '
        Me.btnExistingUserRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExistingUserRegister.Enabled = False
        Me.btnExistingUserRegister.Location = New System.Drawing.Point(491, 337)
        Me.btnExistingUserRegister.Name = "btnExistingUserRegister"
        Me.btnExistingUserRegister.Size = New System.Drawing.Size(153, 42)
        Me.btnExistingUserRegister.TabIndex = 3
        Me.btnExistingUserRegister.Text = "Minulla ON jo tuoteavain"
        Me.btnExistingUserRegister.UseVisualStyleBackColor = True
        '
        'chkAccept
        '
        Me.chkAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAccept.AutoSize = True
        Me.chkAccept.Location = New System.Drawing.Point(12, 362)
        Me.chkAccept.Name = "chkAccept"
        Me.chkAccept.Size = New System.Drawing.Size(249, 17)
        Me.chkAccept.TabIndex = 5
        Me.chkAccept.Text = "Olen lukenut ja hyväksyn ohjelman käyttöehdot"
        Me.chkAccept.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 337)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(110, 13)
        Me.LinkLabel1.TabIndex = 6
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Ohjelman käyttöehdot"
        '
        'fNewUserRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 383)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.chkAccept)
        Me.Controls.Add(Me.btnExistingUserRegister)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.btnNewUserRegister)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(664, 369)
        Me.Name = "fNewUserRegistration"
        Me.Text = "Ohjelman rekisteröinti"
        Me.Controls.SetChildIndex(Me.btnNewUserRegister, 0)
        Me.Controls.SetChildIndex(Me.RichTextBox1, 0)
        Me.Controls.SetChildIndex(Me.btnExistingUserRegister, 0)
        Me.Controls.SetChildIndex(Me.chkAccept, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnNewUserRegister As System.Windows.Forms.Button
    Friend WithEvents btnExistingUserRegister As System.Windows.Forms.Button
    Friend WithEvents chkAccept As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
