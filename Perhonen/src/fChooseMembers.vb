' Lets the user filter members by member type and age group, and collects the customers that
' match. On load, ComboBoxController fills each combo box. If the box's data source is a
' SortableBindingList, a no-selection record is put at index 0 and the box is given the value -1.
' A search treats -1 as no filter for that field and stores the query result in SelectedMembers.
' If ParentFormCustomers has been set, each result it does not already hold is added to it. The
' data context given to the constructor serves both the combo boxes and the query.
Imports ControlLib
Imports DatabaseLib
Imports CommonLib

Public Class fChooseMembers
    Inherits Base.fBaseForm

    Private m_lstSelectedMembers As New List(Of Customer)

    Public Property SelectedMembers As List(Of Customer)
        Get
            Return m_lstSelectedMembers
        End Get
        Set(value As List(Of Customer))
            m_lstSelectedMembers = value
        End Set
    End Property

    Public Property DataContext As DatabaseDataContext

    Public Property ParentFormCustomers As SortableBindingList(Of Customer) = Nothing

    Public Sub New(ByRef oDataContext As DatabaseDataContext)

        InitializeComponent()

        DataContext = oDataContext

    End Sub

    Private Sub fChooseMembers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        With comMemberTypeNumber
            ComboBoxController.SetMemberTypeComboBox(comMemberTypeNumber, DataContext)
            If TypeOf .DataSource Is SortableBindingList(Of MemberType) Then
                DirectCast(.DataSource, SortableBindingList(Of MemberType)).Insert(0, MemberType.GetNoSelectionRecord)
                .SelectedValue = -1
            End If
        End With

        With comMemberAgeGroupNumber
            ComboBoxController.SetMemberAgeGroupComboBox(comMemberAgeGroupNumber, DataContext)
            If TypeOf .DataSource Is SortableBindingList(Of MemberAgeGroup) Then
                DirectCast(.DataSource, SortableBindingList(Of MemberAgeGroup)).Insert(0, MemberAgeGroup.GetNoSelectionRecord)
                .SelectedValue = -1
            End If

        End With
    End Sub

    Private Sub btnSearchCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchCustomers.Click

        Dim nMemberAgeGroupNumber As Integer?
        Dim nMemberTypeNumber As Integer?

        ' A value of -1 leaves the nullable as Nothing, so this field is not used as a filter.
        If ConvInt(comMemberAgeGroupNumber.SelectedValue, 0) <> -1 Then
            nMemberAgeGroupNumber = ConvInt(comMemberAgeGroupNumber.SelectedValue, 0)
        End If

        If ConvInt(comMemberTypeNumber.SelectedValue, 0) <> -1 Then
            nMemberTypeNumber = ConvInt(comMemberTypeNumber.SelectedValue, 0)
        End If

        ' Each search replaces SelectedMembers outright. ParentFormCustomers, by contrast, keeps
        ' growing across searches.
        SelectedMembers = Customer.GetAllMembersByMemberAgeGroupAndMemberType(DataContext, nMemberAgeGroupNumber, nMemberTypeNumber).ToList

        If ParentFormCustomers IsNot Nothing Then
            For Each oCustomer As Customer In SelectedMembers
                ' Only customers that Contains does not find are added, so repeated searches do
                ' not add the same entry twice.
                If Not ParentFormCustomers.Contains(oCustomer) Then
                    ParentFormCustomers.Add(oCustomer)
                End If
            Next
        End If

    End Sub


End Class
