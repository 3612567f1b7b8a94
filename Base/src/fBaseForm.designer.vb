<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fBaseForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fBaseForm))
        Me.txtDummyFocus = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtDummyFocus
        '
        Me.txtDummyFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDummyFocus.Location = New System.Drawing.Point(-10, 220)
        Me.txtDummyFocus.Name = "txtDummyFocus"
        Me.txtDummyFocus.ReadOnly = True
        Me.txtDummyFocus.Size = New System.Drawing.Size(1, 10)
        Me.txtDummyFocus.TabIndex = 0
        Me.txtDummyFocus.TabStop = False
        '
        'fBaseForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(413, 252)
        Me.Controls.Add(Me.txtDummyFocus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fBaseForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "#SAVE#"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDummyFocus As System.Windows.Forms.TextBox
End Class
