' Converts the bound contract invoice into an invoice at most once and reports the invoice number,
' and reloads the form's contract when the data context is rebuilt. CreateInvoice casts
' DataboundObject to a ContractInvoice and DataContext to a DatabaseDataContext.
Partial Public Class fContractInvoice
  Inherits Base.fBaseMainForm


  Private Sub CreateInvoice()
    If Me.DataboundObject Is Nothing Then
      Exit Sub
    End If
    Dim invoice As DatabaseLib.Invoice
    Dim ci = DirectCast(Me.DataboundObject, DatabaseLib.ContractInvoice)

    'Lasku generoidaan vain jos sitä ei ole jo tehty
    If ci.ContractInvoiceInvoiceNumber Is Nothing AndAlso ci.Invoice Is Nothing Then
      invoice = ci.ConvertToInvoice(DirectCast(Me.DataContext, DatabaseLib.DatabaseDataContext))
      ' Persists the conversion so the new invoice is stored, not just held in the context.
      Me.DataContext.SubmitChanges()
      MsgBox("Lasku muodostettu onnistuneesti (Laskunumero: " & invoice.InvoiceNumber & ")")
    Else
      ' Either a stored number or a linked invoice exists here; when both do, the stored number is
      ' reported.
      If ci.ContractInvoiceInvoiceNumber.HasValue Then
        MsgBox("Tämä sopimuslasku on jo laskutettu numerolla: " & ci.ContractInvoiceInvoiceNumber.Value)
      Else
        MsgBox("Tämä sopimuslasku on jo laskutettu numerolla: " & ci.Invoice.InvoiceNumber)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Dialogin tietokantayhteys uudelleen luomisen yhteydessä tehtävät asiat
  ''' </summary>
  Private Sub RecreateDataContext()
    Me.DataContext = DirectCast(Me.DataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(False)
    Dim c As DatabaseLib.Contract = DatabaseLib.Contract.GetRecordByContractID(DirectCast(Me.DataContext, DatabaseLib.DatabaseDataContext), Me.ContractID)
    If c IsNot Nothing Then
      Me.Text = "Laskut sopimukselle: " & c.ContractDescription
      Me.Contract = c
    Else
      MsgBox("Sopimusta ei löytynyt")
      ' Execution continues after Close, so the key list below is still refreshed.
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
    End If
    Me.RefreshKeyList()
    Me.Keylist.LastIndex()
  End Sub

End Class
