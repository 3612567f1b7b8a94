''' <summary>
''' Declares the public class fPurhaseInvoice, with no members in this declaration.
''' </summary>
Public Class fPurhaseInvoice

End Class
