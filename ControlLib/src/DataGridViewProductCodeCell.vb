' Text-box cell for product codes that turns Enter into a move one row down in the same column,
' stopping at the last row. The shared ProductCodeChooseHandler serves the grid's text-box editor.
' It sends the typed text to the column's selection form and shows the form when no match is
' found. Whatever the outcome, it then commits the edit and moves down one row. The column must be
' a DataGridViewProductCodeColumn with DataContext and SelectionForm set.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.PushButtonState
Imports CommonLib
Imports DatabaseLib

Public Class DataGridViewProductCodeCell
    Inherits DataGridViewTextBoxCell
    ' <summary>
    ' Initializes a new instance of the <see cref="DataGridViewProductCodeCell">DataGridViewProductCodeCell</see> class.
    ' </summary>
    Public Sub New()
        MyBase.New()

        ' Cell Style takes precedence over column and row defaults, so this colour always shows on
        ' these cells.
        Me.Style.BackColor = Color.LightGoldenrodYellow

    End Sub

    Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs, rowIndex As Integer)
        If TypeOf e Is KeyEventArgs Then
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                ' Marked handled before the move, so a failed move still consumes Enter.
                e.Handled = True

                Dim celAdd As Point
                Dim ex1 As Exception
                Try
                    celAdd = Me.DataGridView.CurrentCellAddress
                    ' Example: with 3 rows, current row 0 moves to row 1, while row 2, the last,
                    ' stays put.
                    If celAdd.Y < Me.DataGridView.RowCount - 1 Then celAdd.Y += 1
                    Me.DataGridView.CurrentCell = Me.DataGridView.Item(celAdd.X, celAdd.Y)
                Catch ex As Exception
                    ex1 = ex
                End Try
            Else
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' The handler only acts for Enter raised by a DataGridViewTextBoxEditingControl, which gives
    ''' it the grid and current cell.
    ''' </summary>
    Public Shared Sub ProductChooseHandler(sender As Object, e As KeyEventArgs)
        If TypeOf e Is KeyEventArgs Then
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                e.Handled = True
                If TypeOf sender Is DataGridViewTextBoxEditingControl Then
                    Dim dgtb As DataGridViewTextBoxEditingControl = sender
                    Dim dgv As DataGridView = dgtb.EditingControlDataGridView
                    Dim cel As DataGridViewCell = dgv.CurrentCell
                    ' The implicit cast requires the column to be a DataGridViewProductCodeColumn,
                    ' and SelectionForm must not be Nothing for the calls below.
                    Dim dgpcc As DataGridViewProductCodeColumn = cel.OwningColumn
                    Dim oSelectionForm As iSelectionForm
                    oSelectionForm = dgpcc.SelectionForm
                    oSelectionForm.SetObjectReference(dgpcc.DataContext, cel.OwningRow.DataBoundItem)
                    ' No match shows the form, modally when hidden and with Show when already
                    ' visible, before the code continues.
                    If oSelectionForm.SelectObjectByText(CommonLib.Conversions.ConvStr(cel.EditedFormattedValue)) = False Then
                        If CType(oSelectionForm, Form).Visible = False Then
                            CType(oSelectionForm, Form).ShowDialog()
                        Else
                            CType(oSelectionForm, Form).Show()
                        End If
                    End If
                    ' Unlike the person handler, the edit is committed whether or not a match was
                    ' found, and the editor text is not reset first.
                    dgv.NotifyCurrentCellDirty(True)
                    dgv.EndEdit()
                    dgv.NotifyCurrentCellDirty(False)

                    Dim celAdd As Point
                    Dim ex1 As Exception
                    Try
                        celAdd = dgv.CurrentCellAddress
                        ' The row index stops at RowCount - 1, and any failure of the move is
                        ' swallowed.
                        If celAdd.Y < dgv.RowCount - 1 Then celAdd.Y += 1
                        dgv.CurrentCell = dgv.Item(celAdd.X, celAdd.Y)
                    Catch ex As Exception
                        ex1 = ex
                    End Try
                End If
            Else
            End If
        Else

        End If
    End Sub

End Class
