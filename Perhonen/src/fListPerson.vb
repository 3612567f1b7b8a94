' Shows the people whose numbers are in the calling form's key list in a read-only grid. The base
' list form supplies KeyList and DataContext; ConfigureGrid lays out the grid and PopulateData
' loads the people and binds them.
Imports DatabaseLib
Imports ControlLib
Imports CommonLib
Imports Report
Imports System.Data.Linq
Imports BaseLinqLib
Public Partial Class fListPerson
    Inherits Base.fBaseList

    Private m_lstObjects As SortableBindingList(Of Person)

    Public Property Objects() As SortableBindingList(Of Person)
        Get
            Return m_lstObjects
        End Get
        Set(ByVal value As SortableBindingList(Of Person))
            m_lstObjects = value
        End Set
    End Property

    Public Sub New(ByRef oKeyList As cKeyList(Of Object), ByVal oDataContext As DataContext)
        MyBase.New(oKeyList, oDataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides Sub ConfigureGrid()

        DatagridViewController.SetPersonsDatagridView(grdContents)
        grdContents.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Without a key list or its Query nothing loads, so Objects keeps its previous value (Nothing
    ''' at first) and the grid keeps its old source.
    ''' </summary>
    Public Overrides Sub PopulateData()

        If Not Me.KeyList Is Nothing AndAlso Not Me.KeyList.Query Is Nothing Then

            'Haetaan QueryDialogia varten koko dataa vain primary keyn mukaan!
            Dim lPrimaryKeys As List(Of Integer) = (From lst In Me.KeyList.PrimaryKeys Select CInt(lst)).ToList

            Dim lstTmp As List(Of Person)
            ' CType needs the shared context to be a DatabaseDataContext and throws
            ' InvalidCastException otherwise.
            lstTmp = Person.GetPersonsByPersonNumbers(CType(Me.DataContext, DatabaseDataContext), lPrimaryKeys).ToList

            Me.Objects = New SortableBindingList(Of Person)((From custm In lstTmp Select custm).ToList)

            Me.grdContents.DataSource = New SortableBindingList(Of Person)((From custm In lstTmp Select custm).ToList)


        End If

    End Sub


End Class
