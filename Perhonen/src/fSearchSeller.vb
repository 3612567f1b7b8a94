' Collects seller search criteria from three text boxes, turns them into a SQL-style WHERE clause,
' and hands it to Seller.SearchForSellers. The matching keys are copied into the key list the
' caller passed to the constructor, so the calling form can see the result. The dialog closes with
' OK only when at least one record matched. If nothing matched, a message is shown and the form
' stays open for another try.
Imports Base
Imports DatabaseLib
Imports CommonLib
Imports BaseLinqLib

Public Class fSearchSeller
    Inherits fBaseSearch

    ''' <summary>
    ''' Konstruktori
    ''' </summary>
    ''' <param name="oDataContext">Tietokantayhteys</param>
    ''' <param name="oKeyList">Avainlista</param>
    Public Sub New(ByVal oDataContext As DatabaseDataContext, ByRef oKeyList As cKeyList(Of Object))
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = oDataContext
        ' ByRef keeps the caller's own key list object here, so Search fills the list that the
        ' caller holds.
        Me.ParentFormKeyList = oKeyList
    End Sub

    ''' <summary>
    ''' Suorita haku
    ''' </summary>
    Public Overrides Sub Search()
        ' Each filled-in box adds one parenthesised group, and later groups are joined with " AND
        ' ". For example, number "12" plus name "Aho" gives "(n) AND (a OR b)", where n, a and b
        ' are ProcessWhereClause outputs. If all boxes are empty, the clause stays "".
        Dim strWhereClause As String = ""
        Dim strWhereSeparator As String = ""
        Dim oRecordList As cKeyList(Of Integer)

        ' Numero
        If Me.txtSellerNumber.Text <> "" Then
            strWhereClause &= strWhereSeparator & "("
            ' The number is passed with False and the text fields with True, so ProcessWhereClause
            ' builds the number condition differently.
            strWhereClause &= ProcessWhereClause("SellerNumber", Me.txtSellerNumber.Text, False)
            strWhereClause &= ")"
            strWhereSeparator = " AND "
        End If

        ' Nimi
        If Me.txtSellerName.Text <> "" Then
            strWhereClause &= strWhereSeparator & "("
            ' One name string is matched against both name columns, and either match is enough.
            strWhereClause &= ProcessWhereClause("SellerName1", Me.txtSellerName.Text, True)
            strWhereClause &= " OR " & ProcessWhereClause("SellerName2", Me.txtSellerName.Text, True)
            strWhereClause &= ")"
            strWhereSeparator = " AND "
        End If

        ' Yhteystiedot
        If Me.txtSellerAddresses.Text <> "" Then
            strWhereClause &= strWhereSeparator & "("
            ' One contact string is tested against both address columns, the email and the phone,
            ' joined with OR.
            strWhereClause &= ProcessWhereClause("SellerAddress1", Me.txtSellerAddresses.Text, True)
            strWhereClause &= " OR " & ProcessWhereClause("SellerAddress2", Me.txtSellerAddresses.Text, True)
            strWhereClause &= " OR " & ProcessWhereClause("SellerEmail", Me.txtSellerAddresses.Text, True)
            strWhereClause &= " OR " & ProcessWhereClause("SellerPhone", Me.txtSellerAddresses.Text, True)
            strWhereClause &= ")"
            strWhereSeparator = " AND "
        End If

        ' Suorita haku
        oRecordList = Seller.SearchForSellers(Me.DataContext, strWhereClause, "SellerNumber")

        ' Palauta avainlista
        If oRecordList IsNot Nothing AndAlso oRecordList.PrimaryKeys.Count > 0 Then
            ' ToList builds a new list of the found keys rather than reusing the list object from
            ' oRecordList.
            Me.ParentFormKeyList.PrimaryKeys = (From piId In oRecordList.PrimaryKeys Select piId).ToList
            Me.ParentFormKeyList.LastIndex()
            ' Setting DialogResult on a modal form closes it, and the caller then reads OK.
            DialogResult = DialogResult.OK
        Else
            ' With no match, DialogResult is not set, so the dialog stays open.
            MsgBox("Tietueita ei löytynyt")

        End If
    End Sub

#Region " Lomakkeen kontrolliobjektit "

#Region " Valintapainikkeiden tapaamisrutiinit "

#Region " Näppäimistötoiminnot "

    ''' <summary>
    ''' KeyDown tapahtumankäsittelyrutiini.
    ''' </summary>
    Private Sub fSearchInvoice_KeyDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Selvitä painettu näppäin
        Select Case e.KeyCode
            ' Enter and Escape reuse the button handlers, which ignore their sender and event
            ' arguments, so Nothing is passed.
            Case Keys.Enter
                ' Enter painettu
                Me.btnOK_Click(Nothing, Nothing)

            Case Keys.Escape
                ' Escape painettu
                Me.btnCancel_Click(Nothing, Nothing)

        End Select
    End Sub

#End Region

#Region " Peruutapainike "

    ''' <summary>
    ''' Peruutapainikkeen painaminen sulkee lomakkeen. Vastaus on Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Closing a modal form without a DialogResult makes the caller read Cancel.
        Me.Close()

    End Sub

#End Region

#Region " OK-painike "

    ''' <summary>
    ''' OK-painikkeen painaminen kutsuu Search-rutiinia, joka suorittaa tietokannassa haun.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btnOK.Click

        ' The base class Search runs first, then this class's override, which does the query.
        MyBase.Search()
        Search()

    End Sub
#End Region

#End Region

#End Region

End Class
