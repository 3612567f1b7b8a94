' Defines the DataGridView text-box cell type used by the autocomplete column.
Imports System.Windows.Forms

Public Class DataGridViewAutoCompleteCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        MyBase.New()
    End Sub

End Class
