Imports DatabaseLib
Imports ControlLib
Imports CommonLib
Imports System.Data.Linq
Imports BaseLinqLib

''' <summary>
''' Lists the records of the calling form's key list; selecting a row moves the key list to it.
''' </summary>
Public Partial Class fListMember
    Inherits Base.fBaseList

    Private m_lstObjects As SortableBindingList(Of Customer)
    Public Property Objects() As SortableBindingList(Of Customer)
        Get
            Return m_lstObjects
        End Get
        Set(ByVal value As SortableBindingList(Of Customer))
            m_lstObjects = value
        End Set
    End Property

    Public Sub New(ByRef oKeyList As cKeyList(Of Object), ByVal oDataContext As DataContext)
        MyBase.New(oKeyList, oDataContext)

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Overrides Sub ConfigureGrid()

        DatagridViewController.SetCustomersDataGridView(grdContents)
        grdContents.ReadOnly = True

    End Sub

    Public Overrides Sub PopulateData()

        If Not Me.KeyList Is Nothing AndAlso Not Me.KeyList.Query Is Nothing Then

            'Haetaan QueryDialogia varten koko dataa vain primary keyn mukaan!
            Dim lPrimaryKeys As List(Of Integer) = (From lst In Me.KeyList.PrimaryKeys Select CInt(lst)).ToList

            Dim lstTmp As List(Of Customer) = Customer.GetMembersByCustomerNumbers(Me.DataContext, lPrimaryKeys).ToList

            Me.Objects = New SortableBindingList(Of Customer)(lstTmp)

            Me.grdContents.DataSource = New SortableBindingList(Of Customer)(lstTmp.ToList)

        End If

    End Sub

End Class
