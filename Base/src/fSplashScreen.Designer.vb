<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSplashScreen
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSplashScreen))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblFreeVersion = New System.Windows.Forms.Label
        Me.lblProgramStartCount = New System.Windows.Forms.Label
        Me.lblWait = New System.Windows.Forms.Label
        Me.lblApplicationTitle = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.lblFreeVersion)
        Me.Panel1.Controls.Add(Me.lblProgramStartCount)
        Me.Panel1.Controls.Add(Me.lblWait)
        Me.Panel1.Controls.Add(Me.lblApplicationTitle)
        Me.Panel1.Controls.Add(Me.lblCopyright)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(531, 321)
        Me.Panel1.TabIndex = 0
        '
        'lblFreeVersion
        '
        Me.lblFreeVersion.AutoSize = True
        Me.lblFreeVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblFreeVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreeVersion.Location = New System.Drawing.Point(12, 9)
        Me.lblFreeVersion.Name = "lblFreeVersion"
        Me.lblFreeVersion.Size = New System.Drawing.Size(212, 24)
        Me.lblFreeVersion.TabIndex = 14
        Me.lblFreeVersion.Text = "ESIJULKAISUVERSIO"
        Me.lblFreeVersion.Visible = False
        '
        'lblProgramStartCount
        '
        Me.lblProgramStartCount.AutoSize = True
        Me.lblProgramStartCount.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramStartCount.Location = New System.Drawing.Point(12, 299)
        Me.lblProgramStartCount.Name = "lblProgramStartCount"
        Me.lblProgramStartCount.Size = New System.Drawing.Size(13, 13)
        Me.lblProgramStartCount.TabIndex = 13
        Me.lblProgramStartCount.Text = "0"
        '
        'lblWait
        '
        Me.lblWait.AutoSize = True
        Me.lblWait.BackColor = System.Drawing.Color.Transparent
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.Location = New System.Drawing.Point(416, 38)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(103, 20)
        Me.lblWait.TabIndex = 12
        Me.lblWait.Text = "Odota hetki..."
        '
        'lblApplicationTitle
        '
        Me.lblApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplicationTitle.Location = New System.Drawing.Point(181, 9)
        Me.lblApplicationTitle.Name = "lblApplicationTitle"
        Me.lblApplicationTitle.Size = New System.Drawing.Size(341, 29)
        Me.lblApplicationTitle.TabIndex = 11
        Me.lblApplicationTitle.Text = "Perhonen"
        Me.lblApplicationTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Location = New System.Drawing.Point(361, 299)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(154, 13)
        Me.lblCopyright.TabIndex = 10
        Me.lblCopyright.Text = "Copyright © Solveza Oy"
        '
        'fSplashScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(531, 321)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fSplashScreen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents lblProgramStartCount As System.Windows.Forms.Label
    Friend WithEvents lblFreeVersion As System.Windows.Forms.Label

End Class
