''' <summary>
''' Purchase order form that adds nothing to its base form.
''' </summary>
Public Class fPurchaseOrder
    Inherits Base.fBaseForm

End Class
