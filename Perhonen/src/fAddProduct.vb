''' <summary>
''' A dialog that collects a product's amount, price and optional discount percentage, showing the
''' product code and name as read-only labels. Typed values reach the properties only through each
''' text box's Validated event, so they are current once focus has left the box. Enter or "+" in any
''' of the three boxes moves focus forward, which runs that validation. Enter then also sets the OK
''' result. The caller reads Amount, Price and DiscountPercentage after the dialog returns.
''' </summary>
Public Class fAddProduct

#Region "Properties"
    ''' <summary>
    ''' Tuotteen hinta
    ''' </summary>
    Private m_dPrice As Decimal
    Public Property Price As Decimal
        Get
            Return m_dPrice
        End Get
        Set(value As Decimal)
            m_dPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Tuotteen määrä
    ''' </summary>
    Private m_dAmount As Decimal
    Public Property Amount As Decimal
        Get
            Return m_dAmount
        End Get
        Set(value As Decimal)
            m_dAmount = value
        End Set
    End Property

    ''' <summary>
    ''' Alennus prosentteina
    ''' </summary>
    Private m_dDiscountPercentage As Decimal?
    Public Property DiscountPercentage As Decimal?
        Get
            Return m_dDiscountPercentage
        End Get
        Set(value As Decimal?)
            m_dDiscountPercentage = value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Tyhjä konstruktori
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Konstruktori, joka asettaa tuotteen määrän ja hinnan
    ''' </summary>
    Public Sub New(ByVal dAmount As Decimal, ByVal dPrice As Decimal, ByVal strProductCode As String, ByVal strProductName As String)

        ' This call is required by the designer.
        InitializeComponent()

        Me.Amount = dAmount
        Me.Price = dPrice
        ' The boxes show values rounded to two decimals with culture group separators, so 1234.567
        ' shows as "1,234.57" under an en-US culture. The properties keep the unrounded value
        ' until the box is validated again.
        txtAmount.Text = Decimal.Round(Me.Amount, 2).ToString("N2")
        txtPrice.Text = Decimal.Round(Me.Price, 2).ToString("N2")
        lblProductCode.Text = strProductCode
        lblProductName.Text = strProductName
    End Sub

#End Region

    Private Sub txtPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrice.KeyPress, txtAmount.KeyPress, txtDiscountPercentage.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                ' Moving focus first makes the current box fire Validated, so the last typed value
                ' reaches its property before the OK result is set.
                Me.ProcessTabKey(True)
                btnOK_Click(Me, Nothing)
                e.Handled = True
            Case "+"
                Me.ProcessTabKey(True)
                ' "+" acts like Tab, and Handled keeps the character out of the box.
                e.Handled = True
        End Select
    End Sub

    Private Sub txtAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Validated
        ' The property changes only when focus leaves the box, not on each keystroke.
        Me.Amount = CommonLib.Conversions.ConvDec(txtAmount.Text, 0)
    End Sub

    Private Sub txtPrice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrice.Validated
        Me.Price = CommonLib.Conversions.ConvDec(txtPrice.Text, 0)
    End Sub

    Private Sub txtDiscountPercentage_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountPercentage.Validated
        ' Unlike Amount and Price, the discount is nullable, so it can hold no value at all rather
        ' than a number.
        Me.DiscountPercentage = CommonLib.Conversions.ConvNullableDec(txtDiscountPercentage.Text)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub
End Class
