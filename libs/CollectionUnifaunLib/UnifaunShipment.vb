''' <summary>
''' A shipment stored for the shipping service: who sends it, who receives it, the service that
''' carries it and its parcels.
''' </summary>
Public Class UnifaunStoredShipment
    Public Property Sender As UnifaunSender
    Public Property Receiver As UnifaunReceiver
    Public Property Service As UnifaunService
    Public Property Parcels As New List(Of UnifaunParcel)
    Public Property OrderNo As String
    Public Property SenderReference As String
    Public Property ReceiverReference As String
End Class

''' <summary>The sender, by the quick id of an address stored at the service.</summary>
Public Class UnifaunSender
    Public Property QuickId As String
End Class

Public Class UnifaunReceiver
    Public Property Name As String
    Public Property Address1 As String
    Public Property Zipcode As String
    Public Property City As String
    Public Property Country As String
    Public Property Email As String
    Public Property Phone As String
End Class

''' <summary>The carrier's service, by its id.</summary>
Public Class UnifaunService
    Public Property Id As String
End Class

Public Class UnifaunParcel
    Public Property Copies As Integer
    Public Property Weight As Decimal
    Public Property Contents As String
    Public Property ValuePerParcel As Boolean
End Class
