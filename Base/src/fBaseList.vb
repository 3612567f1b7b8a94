' Base list window that shows records in grdContents and keeps a shared key list in step with the
' selected row. On load it calls the overridable ConfigureGrid and then PopulateData, which
' derived forms fill in using the key list and DataContext they are given.
Imports BaseLinqLib
Imports System.Windows.Forms

Public Class fBaseList


    Private m_oKeyList As BaseLinqLib.cKeyList(Of Object)
    Property KeyList() As cKeyList(Of Object)
        Get
            Return Me.m_oKeyList
        End Get
        Set(ByVal value As cKeyList(Of Object))
            Me.m_oKeyList = value
        End Set
    End Property

    Private m_oDataContext As System.Data.Linq.DataContext
    Public Property DataContext() As System.Data.Linq.DataContext
        Get
            Return Me.m_oDataContext
        End Get
        Set(ByVal value As System.Data.Linq.DataContext)
            Me.m_oDataContext = value
        End Set
    End Property

    '''''''''''''''''''''''''
    '' Constructors
    '''''''''''''''''''''''''
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The parameterless constructor leaves both properties Nothing, so they must be set before a
    ''' row gets selected.
    ''' </summary>
    Sub New(ByRef oKeyList As cKeyList(Of Object), ByVal oDataContext As System.Data.Linq.DataContext)

        Me.KeyList = oKeyList
        Me.DataContext = oDataContext

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Overloads Sub fList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The grid is configured before data is loaded, so a PopulateData override can rely on the
        ' columns that ConfigureGrid sets up.
        Me.ConfigureGrid()
        Me.PopulateData()

    End Sub

    Private Sub grdContents_SelectionChanged(sender As Object, e As EventArgs) Handles grdContents.SelectionChanged

        ' ------------------------------------------------------------------------
        ' Posiziona la keylist sul valore selezionato nella griglia
        ' ------------------------------------------------------------------------
        If grdContents.SelectedRows.Count > 0 Then

            ' Only the first selected row counts, and its first cell is taken as the key, so the
            ' grid's first column must hold the ID.
            Dim oID As Object = grdContents.SelectedRows(0).Cells(0).Value
            Me.KeyList.ScrollToValue(oID)

        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Public Overridable Sub PopulateData()
        ' ------------------------------------------------
        ' Istruzioni per popolare la lista
        ' ------------------------------------------------
    End Sub

    Public Overridable Sub ConfigureGrid()
        ' ------------------------------------------------------
        ' Istruzioni per configurare la lista
        ' ------------------------------------------------------
    End Sub
End Class
