''' <summary>
''' Base-form subclass whose constructor only runs the designer initialization.
''' </summary>
Public Class fPurchaseInvoice
  Inherits Base.fBaseForm

  Sub New()
    InitializeComponent()
  End Sub
End Class
