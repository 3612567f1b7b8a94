' Defines a DataGridView text-box column that carries a list of autocomplete strings for its
' cells.
Imports System.Windows.Forms


Public Class DataGridViewAutoCompleteColumn
    Inherits DataGridViewTextBoxColumn

    Private m_lstAutoCompleteValues As List(Of String)
    Public Property AutoCompleteValues() As List(Of String)
        Get
            Return m_lstAutoCompleteValues
        End Get
        Set(ByVal Value As List(Of String))
            m_lstAutoCompleteValues = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal lstAutoCompleteValues As List(Of String))
        ' Only this constructor swaps in the autocomplete cell template; the parameterless one
        ' keeps the base text-box cell and sets no list.
        Me.CellTemplate = New DataGridViewAutoCompleteCell()
        Me.AutoCompleteValues = lstAutoCompleteValues
    End Sub

End Class
