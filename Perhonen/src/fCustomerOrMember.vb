' Dialog where the user picks between customer and member. Each radio button's CheckedChanged
' handler writes its matching type into CustomerType, and OK closes the dialog with
' DialogResult.OK so the caller can read that property.
Imports DatabaseLib

Public Class fCustomerOrMember
    ''' <summary>
    ''' Defaults to Customer, so the property still holds Customer if neither radio button is ever
    ''' checked.
    ''' </summary>
    Private m_eCustomerType As Customer.eCustomerType = Customer.eCustomerType.Customer
    Public Property CustomerType() As Customer.eCustomerType
        Get
            Return m_eCustomerType
        End Get
        Set(ByVal value As Customer.eCustomerType)
            m_eCustomerType = value
        End Set
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub radMember_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMember.CheckedChanged
        If radMember.Checked Then
            CustomerType = Customer.eCustomerType.Member
        End If
    End Sub
    Private Sub radCustomer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCustomer.CheckedChanged
        If radCustomer.Checked Then
            CustomerType = Customer.eCustomerType.Customer
        End If
    End Sub
End Class
