' Lets the user view, add, open and delete file or folder links for one customer and for that
' customer's group, shown in two grids on two tabs. Load sets up both grids and calls Bind, which
' fills two binding lists from DataContext and assigns them as the grids' data sources. The add
' and delete handlers update both DataContext and the bound list, so the grid changes at once.
' Nothing is written to the database until btnSave calls SubmitChanges on that same context.
Imports DatabaseLib
Imports CommonLib

Public Class fCustomerLink

    ''' <summary>
    ''' Set once by the constructor; when it is Nothing, Load leaves the title unchanged and Bind
    ''' loads nothing.
    ''' </summary>
    Private m_oCustomer As Customer
    Private m_oDataContext As DatabaseDataContext
    ''' <summary>
    ''' Starts as an empty list that Bind replaces, so the grid's DataSource must be set again
    ''' whenever a new list is assigned.
    ''' </summary>
    Private m_lstCustomerLinks As New SortableBindingList(Of CUSTOMERLINK)
    Private m_lstCustomerGroupLinks As New SortableBindingList(Of CUSTOMERLINK)

    Public Property Customer As Customer
        Get
            Return m_oCustomer
        End Get
        Set(value As Customer)
            m_oCustomer = value
        End Set
    End Property

    Public Property DataContext As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property CustomerLinks As SortableBindingList(Of CUSTOMERLINK)
        Get
            Return m_lstCustomerLinks
        End Get
        Set(value As SortableBindingList(Of CUSTOMERLINK))
            m_lstCustomerLinks = value
        End Set
    End Property

    Public Property CustomerGroupLinks As SortableBindingList(Of CUSTOMERLINK)
        Get
            Return m_lstCustomerGroupLinks
        End Get
        Set(value As SortableBindingList(Of CUSTOMERLINK))
            m_lstCustomerGroupLinks = value
        End Set
    End Property

    Public Sub New(ByVal oCustomer As Customer, ByVal oDataContext As DatabaseDataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Customer = oCustomer
        ' The form keeps the context returned by RecreateDatacontext, not the one passed in, and
        ' every query, insert, delete and submit in this form goes through it.
        Me.DataContext = oDataContext.RecreateDatacontext(False)
    End Sub

    Private Sub fCustomerLinks_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Both grids get the same column setup and a delete button column before Bind assigns
            ' their data sources.
            Call ControlLib.DatagridViewController.SetCustomerLinksDatagridView(grdCustomerLinks)
            Call ControlLib.DatagridViewController.AddDeleteButtonColumn(grdCustomerLinks, False, False)

            Call ControlLib.DatagridViewController.SetCustomerLinksDatagridView(grdCustomerGroupLinks)
            Call ControlLib.DatagridViewController.AddDeleteButtonColumn(grdCustomerGroupLinks, False, False)

            If Customer IsNot Nothing Then
                ' The customer number is appended once per Load, so the title shows which
                ' customer's links are open.
                Me.Text = Me.Text & " (Asiakasnumero: " & Customer.CustomerNumber & ")"
            End If

            Call Bind()
        Catch ex As Exception

            MsgBox("Virhe: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Call Me.Close()
    End Sub

    Private Sub Bind()
        If Customer IsNot Nothing Then

            ' Personal links are matched by customer number, while group links are matched by the
            ' customer's CustomerGroupID.
            CustomerLinks = New SortableBindingList(Of CUSTOMERLINK)(CUSTOMERLINK.GetRecordsByCustomerNumber(DataContext, Me.Customer.CustomerNumber).ToList)
            CustomerGroupLinks = New SortableBindingList(Of CUSTOMERLINK)(CUSTOMERLINK.GetRecordsByCustomerGroupID(DataContext, Me.Customer.CustomerGroupID).ToList)

            grdCustomerLinks.DataSource = CustomerLinks
            grdCustomerGroupLinks.DataSource = CustomerGroupLinks
        End If
    End Sub

    Private Sub btnAddNewLink_Click(sender As Object, e As EventArgs) Handles btnAddNewLink.Click
        Try

            ' The selected tab decides which list the new link joins: TabPage1 ties it to the
            ' customer number, TabPage2 to the group ID.
            If TabControl1.SelectedTab Is TabPage1 Then
                ' Linkit

                Dim oCustomerLink As CUSTOMERLINK = AddNewLink()

                oCustomerLink.CustomerNumber = Me.Customer.CustomerNumber
                ' InsertOnSubmit only queues the row in DataContext; adding it to the bound list
                ' is what makes it appear in the grid.
                DataContext.CustomerLinks.InsertOnSubmit(oCustomerLink)
                Me.CustomerLinks.Add(oCustomerLink)
            ElseIf TabControl1.SelectedTab Is TabPage2 Then
                ' Ryhmälinkit

                If Customer.CustomerGroup IsNot Nothing Then

                    Dim oCustomerLink As CUSTOMERLINK = AddNewLink()
                    oCustomerLink.CustomerGroupID = Me.Customer.CustomerGroup.CustomerGroupID
                    DataContext.CustomerLinks.InsertOnSubmit(oCustomerLink)
                    Me.CustomerGroupLinks.Add(oCustomerLink)
                Else

                    MsgBox("Asiakas ei kuulu asiakasryhmään")
                End If
            End If
        Catch ex As Exception

            MsgBox("Virhe linkin luonnissa: " & ex.Message)
        End Try
    End Sub

    Private Function AddNewLink() As CUSTOMERLINK
        ' If the dialog is cancelled this stays empty, and the link is still created with an empty
        ' path.
        Dim strSelectedFolder As String = ""
        Dim oDirectoryDialog As New ControlLib.DirectoryDialog

        ' Let the user select a file or folder
        oDirectoryDialog.BrowseFor = ControlLib.DirectoryDialog.BrowseForTypes.File
        oDirectoryDialog.Title = "Valitse kohde"
        ' Save the selected folder
        If oDirectoryDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strSelectedFolder = oDirectoryDialog.Selected
        End If

        ' Add new link object
        Dim oCustomerLink As New CUSTOMERLINK
        oCustomerLink.CustomerLinkPath = strSelectedFolder

        Return oCustomerLink
    End Function

    Private Sub grdCustomerLinks_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdCustomerLinks.CellClick

        ' A row index of -1 is the header row. The new-row placeholder has no bound CUSTOMERLINK,
        ' so clicks on it are ignored.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso grdCustomerLinks.Rows(e.RowIndex).IsNewRow = False Then
            ' This compares the column's exact runtime type, so only a
            ' DataGridViewDeleteButtonColumn itself counts as the delete column.
            If grdCustomerLinks.Columns(e.ColumnIndex).GetType.Equals(GetType(ControlLib.DataGridViewDeleteButtonColumn)) Then

                Dim oCell As ControlLib.DataGridViewDeleteButtonCell = DirectCast(grdCustomerLinks.Rows(e.RowIndex).Cells(e.ColumnIndex), ControlLib.DataGridViewDeleteButtonCell)
                ' A disabled delete cell ignores the click without asking.
                If oCell.Enabled = True Then
                    If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Try

                            Dim oCustomerLink As CUSTOMERLINK = CType(grdCustomerLinks.Rows(e.RowIndex).DataBoundItem, CUSTOMERLINK)
                            ' The deletion is only queued in DataContext. Removing the item from
                            ' the bound list drops the row from the grid, but the database row
                            ' stays until Save.
                            DataContext.CustomerLinks.DeleteOnSubmit(oCustomerLink)
                            Me.CustomerLinks.Remove(oCustomerLink)
                        Catch ex As Exception

                            MsgBox("Virhe poistamisessa: " & ex.Message)
                        End Try
                    End If
                End If
            ElseIf grdCustomerLinks.Columns(e.ColumnIndex).Name = "OpenLink" Then
                Dim oCustomerLink As CUSTOMERLINK = CType(grdCustomerLinks.Rows(e.RowIndex).DataBoundItem, CUSTOMERLINK)

                ' An empty path, such as one left by a cancelled dialog in AddNewLink, is not
                ' opened.
                If oCustomerLink.CustomerLinkPath <> "" Then
                    Call OpenLink(oCustomerLink.CustomerLinkPath)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same rules as grdCustomerLinks_CellClick, but works on the group grid and the
    ''' CustomerGroupLinks list.
    ''' </summary>
    Private Sub grdCustomerGroupLinks_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdCustomerGroupLinks.CellClick


        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso grdCustomerGroupLinks.Rows(e.RowIndex).IsNewRow = False Then
            If grdCustomerGroupLinks.Columns(e.ColumnIndex).GetType.Equals(GetType(ControlLib.DataGridViewDeleteButtonColumn)) Then

                Dim oCell As ControlLib.DataGridViewDeleteButtonCell = DirectCast(grdCustomerGroupLinks.Rows(e.RowIndex).Cells(e.ColumnIndex), ControlLib.DataGridViewDeleteButtonCell)
                If oCell.Enabled = True Then
                    If MsgBox("Poistetaanko rivi?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Try

                            Dim oCustomerLink As CUSTOMERLINK = CType(grdCustomerGroupLinks.Rows(e.RowIndex).DataBoundItem, CUSTOMERLINK)
                            ' Group links are stored in the same CustomerLinks table as personal
                            ' links, so deletion goes through the same table.
                            DataContext.CustomerLinks.DeleteOnSubmit(oCustomerLink)
                            Me.CustomerGroupLinks.Remove(oCustomerLink)
                        Catch ex As Exception

                            MsgBox("Virhe poistamisessa: " & ex.Message)
                        End Try
                    End If
                End If
            ElseIf grdCustomerGroupLinks.Columns(e.ColumnIndex).Name = "OpenLink" Then
                Dim oCustomerLink As CUSTOMERLINK = CType(grdCustomerGroupLinks.Rows(e.RowIndex).DataBoundItem, CUSTOMERLINK)

                If oCustomerLink.CustomerLinkPath <> "" Then
                    Call OpenLink(oCustomerLink.CustomerLinkPath)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both grids. Any exception from opening the path is shown as a message instead of
    ''' closing the form.
    ''' </summary>
    Private Sub OpenLink(ByVal strLinkPath As String)
        Try
            ' Opens the path with the program the shell associates with it. On Windows a
            ' missing or inaccessible target lands in the message below.
            Call OpenWithDefaultProgram(strLinkPath)
        Catch ex As Exception

            MsgBox("Virhe linkin avaamisessa: " & ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try

            ' Sends every insert and delete queued since the form opened or since the last save in
            ' one call. If it throws, the queued changes stay in DataContext and the error is
            ' shown.
            Call Me.DataContext.SubmitChanges()

            MsgBox("Tiedot tallennettu onnistuneesti")
        Catch ex As Exception
            MsgBox("Virhe muutosten tallentamisessa: " & ex.Message)
        End Try
    End Sub
End Class
