Imports Perhonen
Namespace Global.Selvevo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fPrintPersonProjectHours
  Inherits BaseCrystal.fBasePrintForm

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()>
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPrintPersonProjectHours))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtNumbers = New System.Windows.Forms.TextBox()
    Me.dtEndDate = New System.Windows.Forms.DateTimePicker()
    Me.dtStartDate = New System.Windows.Forms.DateTimePicker()
    Me.lblDates = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(6, 35)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(47, 13)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "Numerot"
    '
    'txtNumbers
    '
    Me.txtNumbers.Enabled = False
    Me.txtNumbers.Location = New System.Drawing.Point(74, 32)
    Me.txtNumbers.Name = "txtNumbers"
    Me.txtNumbers.Size = New System.Drawing.Size(317, 20)
    Me.txtNumbers.TabIndex = 3
    Me.txtNumbers.Tag = "{salesorder.salesordernumber}"
    '
    'dtEndDate
    '
    Me.dtEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtEndDate.Location = New System.Drawing.Point(180, 54)
    Me.dtEndDate.Name = "dtEndDate"
    Me.dtEndDate.Size = New System.Drawing.Size(100, 20)
    Me.dtEndDate.TabIndex = 65
    Me.dtEndDate.Tag = ""
    '
    'dtStartDate
    '
    Me.dtStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtStartDate.Location = New System.Drawing.Point(74, 54)
    Me.dtStartDate.Name = "dtStartDate"
    Me.dtStartDate.Size = New System.Drawing.Size(100, 20)
    Me.dtStartDate.TabIndex = 64
    Me.dtStartDate.Tag = ""
    '
    'lblDates
    '
    Me.lblDates.AutoSize = True
    Me.lblDates.Location = New System.Drawing.Point(5, 57)
    Me.lblDates.Name = "lblDates"
    Me.lblDates.Size = New System.Drawing.Size(63, 13)
    Me.lblDates.TabIndex = 63
    Me.lblDates.Text = "Päivämäärä"
    '
    'fPrintPersonProjectHours
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(394, 113)
    Me.Controls.Add(Me.dtEndDate)
    Me.Controls.Add(Me.dtStartDate)
    Me.Controls.Add(Me.lblDates)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtNumbers)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(400, 111)
    Me.Name = "fPrintPersonProjectHours"
    Me.Controls.SetChildIndex(Me.txtNumbers, 0)
    Me.Controls.SetChildIndex(Me.Label1, 0)
    Me.Controls.SetChildIndex(Me.lblDates, 0)
    Me.Controls.SetChildIndex(Me.dtStartDate, 0)
    Me.Controls.SetChildIndex(Me.dtEndDate, 0)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtNumbers As System.Windows.Forms.TextBox
  Friend WithEvents dtEndDate As DateTimePicker
  Friend WithEvents dtStartDate As DateTimePicker
  Friend WithEvents lblDates As Label
End Class
End Namespace
