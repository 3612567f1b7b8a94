<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fAboutProgram
    Inherits fBaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fAboutProgram))
        Me.lblOhjelmannimi = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblDebloyedVersion = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.lnkSolveza = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lblOhjelmannimi
        '
        Me.lblOhjelmannimi.AutoSize = True
        Me.lblOhjelmannimi.BackColor = System.Drawing.Color.Transparent
        Me.lblOhjelmannimi.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.lblOhjelmannimi.Location = New System.Drawing.Point(343, 47)
        Me.lblOhjelmannimi.Name = "lblOhjelmannimi"
        Me.lblOhjelmannimi.Size = New System.Drawing.Size(118, 29)
        Me.lblOhjelmannimi.TabIndex = 8
        Me.lblOhjelmannimi.Text = "Perhonen"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Location = New System.Drawing.Point(346, 105)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(158, 13)
        Me.lblCopyright.TabIndex = 7
        Me.lblCopyright.Text = "Copyright (C) Solveza Oy"
        '
        'lblDebloyedVersion
        '
        Me.lblDebloyedVersion.AutoSize = True
        Me.lblDebloyedVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblDebloyedVersion.Location = New System.Drawing.Point(346, 82)
        Me.lblDebloyedVersion.Name = "lblDebloyedVersion"
        Me.lblDebloyedVersion.Size = New System.Drawing.Size(40, 13)
        Me.lblDebloyedVersion.TabIndex = 7
        Me.lblDebloyedVersion.Text = "1.0.0.0"
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(510, 241)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 24)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "&OK"
        '
        'lnkSolveza
        '
        Me.lnkSolveza.AutoSize = True
        Me.lnkSolveza.BackColor = System.Drawing.Color.Transparent
        Me.lnkSolveza.Location = New System.Drawing.Point(345, 133)
        Me.lnkSolveza.Name = "lnkSolveza"
        Me.lnkSolveza.Size = New System.Drawing.Size(102, 13)
        Me.lnkSolveza.TabIndex = 9
        Me.lnkSolveza.TabStop = True
        Me.lnkSolveza.Text = "www.vendor.example"
        '
        'fAboutProgram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(597, 271)
        Me.Controls.Add(Me.lblDebloyedVersion)
        Me.Controls.Add(Me.lblOhjelmannimi)
        Me.Controls.Add(Me.lnkSolveza)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.OKButton)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fAboutProgram"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tietoja ohjelmasta"
        Me.Controls.SetChildIndex(Me.OKButton, 0)
        Me.Controls.SetChildIndex(Me.lblCopyright, 0)
        Me.Controls.SetChildIndex(Me.lnkSolveza, 0)
        Me.Controls.SetChildIndex(Me.lblOhjelmannimi, 0)
        Me.Controls.SetChildIndex(Me.lblDebloyedVersion, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblOhjelmannimi As System.Windows.Forms.Label
    Friend WithEvents lblDebloyedVersion As System.Windows.Forms.Label
    Friend WithEvents lnkSolveza As System.Windows.Forms.LinkLabel
End Class
