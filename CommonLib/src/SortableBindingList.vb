Imports System.ComponentModel

''' <summary>
''' A BindingList that the grids can sort by clicking a column header.
''' </summary>
Public Class SortableBindingList(Of T)
    Inherits BindingList(Of T)

    Private m_bIsSorted As Boolean
    Private m_oSortProperty As PropertyDescriptor
    Private m_eSortDirection As ListSortDirection

    ''' <summary>Raised by AddRange; e.NewObject holds the added items as a List(Of T).</summary>
    Public Event AddedRange(ByVal sender As Object, ByVal e As AddingNewEventArgs)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A list (an entity's collection of rows) is worked on in place, so rows the grid removes or
    ''' adds are removed from or added to it; other sequences are copied.
    ''' </summary>
    Public Sub New(ByVal lstItems As IEnumerable(Of T))
        MyBase.New(If(TryCast(lstItems, IList(Of T)), New List(Of T)(lstItems)))
    End Sub

    Public Sub New(ByVal lstItems As IBindingList)
        MyBase.New(lstItems.Cast(Of T).ToList)
    End Sub

    Public Sub AddRange(ByVal lstItems As IEnumerable(Of T))
        Dim lstAdded As List(Of T) = lstItems.ToList
        For Each oItem As T In lstAdded
            Add(oItem)
        Next
        RaiseEvent AddedRange(Me, New AddingNewEventArgs(lstAdded))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore As Boolean
        Get
            Return m_bIsSorted
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
        Get
            Return m_oSortProperty
        End Get
    End Property

    Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
        Get
            Return m_eSortDirection
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        Dim lstItems As List(Of T) = Items.ToList
        Dim oComparer As Comparison(Of T) = Function(a, b) Comparer.Default.Compare(prop.GetValue(a), prop.GetValue(b))
        lstItems.Sort(If(direction = ListSortDirection.Ascending, oComparer, Function(a, b) oComparer(b, a)))
        ' Moved one by one, as an entity collection takes no item that it already holds.
        For i As Integer = 0 To lstItems.Count - 1
            If Not Equals(Items(i), lstItems(i)) Then
                Items.Remove(lstItems(i))
                Items.Insert(i, lstItems(i))
            End If
        Next
        m_oSortProperty = prop
        m_eSortDirection = direction
        m_bIsSorted = True
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides Sub RemoveSortCore()
        m_bIsSorted = False
        m_oSortProperty = Nothing
    End Sub
End Class
