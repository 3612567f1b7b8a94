' Button column built on DataGridViewDeleteButtonCell, using either the parameterless constructor
' or the one taking the enabled flag, and fixed at 22 pixels wide.
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.PushButtonState

Public Class DataGridViewDeleteButtonColumn
    Inherits DataGridViewButtonColumn

    ' <summary>
    ' Initializes a new instance of the <see cref="DataGridViewDeleteButtonColumn">DataGridViewDeleteButtonColumn</see> class.
    ' </summary>
    Public Sub New()
        CellTemplate = New DataGridViewDeleteButtonCell()
        Me.Width = 22
        ' Resizable False keeps the 22-pixel width from being dragged by the user.
        Me.Resizable = DataGridViewTriState.[False]
    End Sub
    Public Sub New(bEnabled As Boolean)
        CellTemplate = New DataGridViewDeleteButtonCell(bEnabled)
        Me.Width = 22
        Me.Resizable = DataGridViewTriState.[False]
    End Sub
End Class
