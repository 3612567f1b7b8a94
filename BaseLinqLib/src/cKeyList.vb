''' <summary>
''' Class for populating and then cycling through the primary keys of a dataset.
''' Due to the fact that primary keys can be of any value type, the class is
''' generic and caters for any value type.
''' </summary>
''' <typeparam name="T"> Enter the Value type here.</typeparam>
Public Class cKeyList(Of T)

    Public Event IndexChanged(iIndex As Integer)
    Public Event RecordPositionTextNeedsUpdating()

    ''' <summary>
    ''' Keys are stored boxed. The list starts empty so Count works before any population.
    ''' </summary>
    Private m_lstPrimaryKeys As New List(Of Object)

    ''' <summary>
    ''' List of primary keys populated from the linq query
    ''' </summary>
    Public Property PrimaryKeys As List(Of Object)
        Get

            Return m_lstPrimaryKeys

        End Get
        Set(value As List(Of Object))

            ' Replacing the list does not reset CurrentIndex, so it may fall outside the new list.
            m_lstPrimaryKeys = value

        End Set
    End Property

    Private m_oQuery As IEnumerable(Of T)

    ''' <summary>
    ''' Actual Linq Query object the content is populated from
    ''' </summary>
    Public Property Query As IEnumerable(Of T)
        Get
            Return m_oQuery
        End Get
        Set(value As IEnumerable(Of T))
            m_oQuery = value
        End Set
    End Property

    Private m_iCurrentIndex As Integer


    ''' <summary>
    ''' Represents the recordnumber of the current pkvalue in the primarykeylist
    ''' </summary>
    Public Property CurrentIndex As Integer
        Get
            Return m_iCurrentIndex
        End Get
        Set(value As Integer)

            ' An out-of-range value is ignored: the index stays unchanged and no event fires.
            If value >= 0 AndAlso value < Me.PrimaryKeys.Count Then

                m_iCurrentIndex = value

                RaiseEvent IndexChanged(value)

            ElseIf Me.PrimaryKeys.Count = 0 Then


                ' On an empty list the event fires with the requested value, but the stored index
                ' is not changed.
                RaiseEvent IndexChanged(value)

            End If


        End Set
    End Property

    Private m_iCurrentValue As Object

    Public ReadOnly Property CurrentValue As Object
        Get

            ' Both bounds are checked here.
            If CurrentIndex >= 0 AndAlso CurrentIndex < PrimaryKeys.Count Then
                Return Me.PrimaryKeys.Item(CurrentIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get the curent index text for display in the UI
    ''' </summary>
    Public ReadOnly Property IndexText As String
        Get
            If Me.PrimaryKeys.Count = 0 Then

                Return 0 & "/" & 0

            Else

                ' Shown 1-based, e.g. index 2 of 5 keys gives "3/5".
                Return (Me.CurrentIndex + 1) & "/" & Me.PrimaryKeys.Count

            End If
        End Get

    End Property

    ''' <summary>
    ''' Primary constructor, accepts ienumerable of any type as source query.
    ''' </summary>
    ''' <param name="oIENumerable"> Source query for the primary key values</param>
    Public Sub New(ByVal oIENumerable As IEnumerable(Of T))

        Me.Query = oIENumerable

        ' When T is Object, nothing is populated and the list stays empty.
        If Not GetType(T).Equals(GetType(Object)) Then

            If Me.Query IsNot Nothing Then

                PopulatePrimaryKeys()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Constructor when user already has list of primarykeys stored, so you can directly assign the list of primary key values
    ''' </summary>
    ''' <param name="lstPrimaryKeyValues"> List of primary key values</param>
    Public Sub New(ByVal lstPrimaryKeyValues As List(Of Object))

        If Not GetType(T).Equals(GetType(Object)) Then

            Me.PrimaryKeys.AddRange(lstPrimaryKeyValues)
            ' The list starts on the last key. An empty list gives -1.
            Me.m_iCurrentIndex = Me.GetLastIndex

        End If

    End Sub

    ''' <summary>
    ''' Populates the keylist to get the pk values from the query and sets the current index to lastindex
    ''' </summary>
    Public Sub PopulatePrimaryKeys()

        If Not GetType(T).Equals(GetType(Object)) Then

            Me.m_iCurrentIndex = 0

            'new keylist
            PrimaryKeys = New List(Of Object)

            If Me.Query IsNot Nothing Then

                ' The query's items are stored as the keys themselves. An exception during
                ' enumeration is swallowed, and keys added before it may remain.
                Try

                    'loads primary keys into List
                    PrimaryKeys.AddRange(Me.Query.Select(Function(o) CObj(o)))

                Catch ex As Exception

                End Try

                'and set the index tracker to the last index value to get the most recent data source in the UI after a dropdown selection or a query
                Me.m_iCurrentIndex = Me.GetLastIndex

            End If

        End If

    End Sub

    ''' <summary>
    ''' Increases the index in the keylist by 1 to get the next primary value and fire a changed event
    ''' </summary>
    Public Sub NextIndex()
        ' The setter enforces bounds, so at the last record nothing changes and no event fires.
        CurrentIndex += 1

    End Sub

    ''' <summary>
    ''' Reduces the index in the keylist by 1 to get the previousprimary value and fire a changed event
    ''' </summary>
    Public Sub PreviousIndex()
        Me.CurrentIndex -= 1

    End Sub

    ''' <summary>
    ''' Sets the index in the keylist to 0 and raises the indexvaluechanged event to display the index properly
    ''' </summary>
    Public Sub FirstIndex()
        Me.CurrentIndex = 0

    End Sub

    ''' <summary>
    ''' Sets the current index to the last index of the keylist and triggers an event
    ''' </summary>
    Public Sub LastIndex()

        Me.CurrentIndex = Me.PrimaryKeys.Count - 1


    End Sub

    ''' <summary>
    ''' Gets and returns the last index of the keylist without manipulating the original values
    ''' </summary>
    Public Function GetLastIndex() As Integer

        ' Returns -1 when the list is empty.
        Return Me.PrimaryKeys.Count - 1

    End Function

    ''' <summary>
    ''' Removes a specific value from the keylist to either prevent access to deleted values, or to actually process a delete of a record
    ''' </summary>
    ''' <param name="iIndex"> Integer value of index to be deleted</param>
    Public Sub RemoveIndex(iIndex As Integer)

        ' An invalid index throws from Item. A Nothing entry is not removed.
        If PrimaryKeys.Item(iIndex) IsNot Nothing Then

            PrimaryKeys.RemoveAt(iIndex)

            'a record before the active one moved the active record down by one
            If iIndex < Me.CurrentIndex Then

                Me.PreviousIndex()
                Exit Sub

            End If

        End If

        'if deleted record is active record, back up
        If Me.CurrentIndex = iIndex Then

            ' At index 0 the move back is rejected by the setter, so the index stays 0 while keys
            ' remain.
            Me.PreviousIndex()

        End If


    End Sub

    ''' <summary>
    ''' Removes a specific primary key value from the keylist and moves the index to a remaining record
    ''' </summary>
    ''' <param name="oValue">Value to remove</param>
    Public Sub RemoveValue(oValue As Object)

        ' Matching uses Equals, so boxed keys compare by value. Only the first occurrence is
        ' removed.
        If PrimaryKeys.Contains(oValue) Then

            Dim iRemovedIndex As Integer = PrimaryKeys.IndexOf(oValue)

            PrimaryKeys.Remove(oValue)

            If iRemovedIndex < Me.CurrentIndex Then

                'a record before the current one moved the current record down by one
                Me.PreviousIndex()

            ElseIf iRemovedIndex = Me.CurrentIndex Then

                'if we remove the record we are currently on we need to go down the list
                Me.NextIndex()


                'if the deleted record was the last one in the collection or the current index got out of bounds

                Me.PreviousIndex()

            End If

        End If

    End Sub

    Public Sub InsertValue(oValue As Object, Optional iTargetIndex As Integer = -1)
        ' Any negative index appends. An index above Count throws from Insert. No index change or
        ' event follows.
        If iTargetIndex <> -1 And iTargetIndex >= 0 Then


            PrimaryKeys.Insert(iTargetIndex, oValue)

        Else

            PrimaryKeys.Add(oValue)

        End If

    End Sub

    ''' <summary>
    '''Sets the index to a specific primary key. Will not trigger a reload of data unless the index value actually changes
    ''' </summary>
    ''' <param name="iIndex">index value to scroll to</param>
    Sub ScrollToIndex(iIndex As Integer)

        ' The setter raises IndexChanged for any in-range value, including the current one.
        CurrentIndex = iIndex

    End Sub


    ''' <summary>
    '''Sets the index to a specific primary key. Will not trigger a reload of data unless the index value actually changes
    ''' </summary>
    ''' <param name="oValue">Value to scroll to</param>
    Sub ScrollToValue(oValue As Object)

        If PrimaryKeys.Contains(oValue) Then

            ' The first occurrence is used. A missing value leaves the index unchanged and raises
            ' no event.
            CurrentIndex = PrimaryKeys.IndexOf(oValue)

        End If

    End Sub

End Class
