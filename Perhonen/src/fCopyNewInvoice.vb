''' <summary>
''' A modal dialog for choosing how an invoice is copied. Two radio buttons copy their checked state
''' into CopyAsNew and CopyAsCreditNote. OK closes the dialog with DialogResult.OK, and the caller
''' then reads the flags. Both flags start False and change only through the radio handlers.
''' </summary>
Public Class fCopyNewInvoice
    Inherits Base.fBaseForm
    Private m_bCopyAsNew As Boolean
    Private m_bCopyAsCreditNote As Boolean

    Public Property CopyAsNew As Boolean
        Get
            Return m_bCopyAsNew
        End Get
        Set(value As Boolean)
            m_bCopyAsNew = value
        End Set
    End Property
    Public Property CopyAsCreditNote As Boolean
        Get
            Return m_bCopyAsCreditNote
        End Get
        Set(value As Boolean)
            m_bCopyAsCreditNote = value
        End Set
    End Property
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub fCopyNewInvoice_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Focusing OK on load lets Enter accept the current choice at once.
        btnOK.Focus()
    End Sub

    Private Sub radCopyAsNew_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCopyAsNew.CheckedChanged
        ' This runs both when the button is checked and when it is unchecked, so the flag follows
        ' the button's current state.
        CopyAsNew = radCopyAsNew.Checked
    End Sub

    Private Sub radCopyAsCreditNote_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCopyAsCreditNote.CheckedChanged
        CopyAsCreditNote = radCopyAsCreditNote.Checked
    End Sub
End Class
