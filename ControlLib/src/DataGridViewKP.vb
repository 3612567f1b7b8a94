' Grid that keeps its default Enter handling away from product-code and person-number cells, so
' those cells' own Enter handlers decide what happens. It also opens the editor on F2. Every other
' key goes to the base grid unchanged.
Imports System.Windows.Forms

Public Class DataGridViewKP
    Inherits DataGridView

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Masking with KeyCode strips modifier bits, so Shift+Enter also counts as Enter here.
        Dim key As Keys = keyData And Keys.KeyCode
        If key = Keys.Enter Then
            If TypeOf Me.CurrentCell Is DataGridViewProductCodeCell Or TypeOf Me.CurrentCell Is DataGridViewPersonNumberCell Then
                ' False tells the form the key was not processed, so it is not turned into the
                ' grid's usual move-down.
                Return False
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    Protected Overrides Function ProcessDataGridViewKey(e As System.Windows.Forms.KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Enter Then
            If TypeOf Me.CurrentCell Is DataGridViewProductCodeCell Or TypeOf Me.CurrentCell Is DataGridViewPersonNumberCell Then
                Return False
            Else
                Return MyBase.ProcessDataGridViewKey(e)
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            ' F2 starts editing with the text selected unless edits are programmatic-only; the key
            ' still reaches the base handler below.
            If Me.EditMode <> DataGridViewEditMode.EditProgrammatically Then
                Me.BeginEdit(True)
            End If
        End If
        Return MyBase.ProcessDataGridViewKey(e)
    End Function
End Class
