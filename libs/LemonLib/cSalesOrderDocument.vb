Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' A sales order as the ERP import reads it: the head fields, then the rows. CreateDocument
''' writes a list of them as one XML document whose elements are named after the properties.
''' </summary>
Public Class cSalesOrderDocument

    Public Property Sales_order_delivery_customer_number As Integer?
    Public Property Sales_order_delivery_customer_name1 As String
    Public Property Sales_order_delivery_customer_name2 As String
    Public Property Sales_order_delivery_customer_address1 As String
    Public Property Sales_order_delivery_customer_address3 As String
    Public Property Sales_order_delivery_customer_contact As String

    Public Property Sales_order_customer_number As Integer?
    Public Property Sales_order_customer_name1 As String
    Public Property Sales_order_customer_name2 As String
    Public Property Sales_order_customer_address1 As String
    Public Property Sales_order_customer_address3 As String
    Public Property Sales_order_customer_contact As String

    Public Property Sales_order_orderer_customer_number As Integer?
    Public Property Sales_order_orderer_customer_name1 As String
    Public Property Sales_order_orderer_customer_name2 As String
    Public Property Sales_order_orderer_customer_address1 As String
    Public Property Sales_order_orderer_customer_address3 As String
    Public Property Sales_order_orderer_customer_contact As String

    Public Property Sales_order_our_reference As String
    Public Property Sales_order_customer_reference As String
    Public Property Person_seller_number As Integer?
    Public Property Payment_term As Integer
    Public Property Sales_order_date As Date
    Public Property Sales_order_delivery_date As Date
    Public Property Sales_order_description As String

    Public Property SalesOrderRows As New List(Of cSalesOrderRow)

    Public Class cSalesOrderRow
        Public Property Row_position As Integer
        Public Property ProductCode As String
        Public Property Product_description As String
        Public Property Product_description2 As String
        Public Property RowAmount As Decimal
        Public Property Row_unit As String
        Public Property Row_unit_price As Decimal
        Public Property Product_account As String
        Public Property RowTaxPercentage As Decimal
    End Class

    ''' <summary>
    ''' One SalesOrder element per document, holding its fields and a SalesOrderRows element with
    ''' one SalesOrderRow per row.
    ''' </summary>
    Public Shared Function CreateDocument(lstDocuments As List(Of cSalesOrderDocument)) As XDocument
        Dim oRoot As New XElement("SalesOrders")
        For Each oDocument In lstDocuments
            Dim oOrder As XElement = ToElement("SalesOrder", oDocument)
            Dim oRows As New XElement("SalesOrderRows")
            For Each oRow In oDocument.SalesOrderRows
                oRows.Add(ToElement("SalesOrderRow", oRow))
            Next
            oOrder.Add(oRows)
            oRoot.Add(oOrder)
        Next
        Return New XDocument(New XDeclaration("1.0", "utf-8", Nothing), oRoot)
    End Function

    ''' <summary>
    ''' An element per simple property, in declaration order; a date is written as yyyy-MM-dd and
    ''' an empty value as an empty element.
    ''' </summary>
    Private Shared Function ToElement(strName As String, oObject As Object) As XElement
        Dim oElement As New XElement(strName)
        For Each oProperty In oObject.GetType.GetProperties.OrderBy(Function(p) p.MetadataToken)
            If oProperty.PropertyType Is GetType(List(Of cSalesOrderRow)) Then Continue For
            Dim oValue As Object = oProperty.GetValue(oObject, Nothing)
            If TypeOf oValue Is Date Then oValue = CDate(oValue).ToString("yyyy-MM-dd")
            oElement.Add(New XElement(oProperty.Name, If(oValue, "")))
        Next
        Return oElement
    End Function

End Class
