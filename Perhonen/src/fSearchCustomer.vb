''' <summary>
''' Searches the database for customers of one type and hands the found keys back to the calling
''' form. The constructor stores the data context, the caller's key list and the customer type
''' before the form loads. On load, a word matching the type is appended to the title. Search
''' queries with the base form's generated where clause, replaces the caller's keys and sets
''' DialogResult to OK, which ends a modal dialog.
''' </summary>
Public Class fSearchCustomer
    Inherits Base.fBaseSearch

    Private m_eCustomerType As DatabaseLib.Customer.eCustomerType
    ''' <summary>
    ''' Assicakkaiden, jäsenten ja kiinniotettujen asiakkaiden haku
    ''' </summary>
    ''' <param name="oKeyList">Jos löyty asiakkaita, niiden primary key listasta</param>
    ''' <param name="eCustomerTYpe">Haettava tietuetyyppi</param>
    Public Sub New(ByVal oDataContext As DatabaseLib.DatabaseDataContext, ByRef oKeyList As BaseLinqLib.cKeyList(Of Object), ByVal eCustomerTYpe As DatabaseLib.Customer.eCustomerType)

        ' This call is required by the designer.
        InitializeComponent()

        DataContext = oDataContext
        ' The caller sees results through this shared object, whose PrimaryKeys Search replaces.
        ParentFormKeyList = oKeyList
        CustomerType = eCustomerTYpe
    End Sub

    Public Property CustomerType() As DatabaseLib.Customer.eCustomerType
        Get
            Return m_eCustomerType
        End Get
        Set(ByVal value As DatabaseLib.Customer.eCustomerType)
            m_eCustomerType = value
        End Set
    End Property

    Private Sub fSearchCustomer_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles Me.Load

        ' Types other than CUSTOMER and MEMBER leave the title unchanged.
        Select Case CustomerType
            Case DatabaseLib.Customer.eCustomerType.CUSTOMER
                Me.Text = Me.Text & " asiakas"
            Case DatabaseLib.Customer.eCustomerType.MEMBER
                Me.Text = Me.Text & " jäsen"
        End Select
    End Sub

#Region "Asiakashaku"
    Public Overrides Sub Search()
        Dim strError As String = ""
        Dim strWhere As String = GenerateSQLWhereClause()
        Try
            Dim KeyList As BaseLinqLib.cKeyList(Of Integer) = DatabaseLib.Customer.SearchForCustomers(DataContext, CustomerType, strWhere, "CustomerNumber")

            If KeyList IsNot Nothing AndAlso KeyList.PrimaryKeys.Count > 0 Then
                ' Integer keys are cast to Object because the parent's list is typed Of Object.
                ParentFormKeyList.PrimaryKeys = (From iCustomer In KeyList.PrimaryKeys Select CType(iCustomer, Object)).ToList
                ParentFormKeyList.LastIndex()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MsgBox("Tietueita ei löytynyt")
            End If
        Catch ex As Exception
            MsgBox("Virhe: " & ex.Message)
        End Try
    End Sub
#End Region
End Class
