Imports System.Windows.Forms

Public Class fChoosePrinter

#Region " Constructor "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add constructor code after InitializeComponent() call.

    End Sub
#End Region

End Class
