' Prints the member list through the inherited report form, with a sort field and direction the
' user chooses. Load registers the list report and fills the sort combo. Choosing an entry sets
' m_strOrderByField, and the sort button toggles m_oSortDirection. Every output button applies the
' same fixed selection formula, which keeps only rows whose customer type number is 1, then runs
' the base output.
Imports BaseCrystal
Imports CommonLib.Conversions
Imports Report
Imports CrystalDecisions.Shared
Imports System.Data.Linq

Public Class fPrintMemberList

    Protected Friend Sub New(ByRef oDataContext As DataContext)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DataContext = oDataContext
    End Sub

    Private Sub fPrintInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '----------------------------------------------------------
        ' Sisällytä alla tulostettavat raportit Add-metodilla
        '----------------------------------------------------------
        Me.AddReport("Jäsenlista", New Report.memberlist)
        comOrderBy.Items.Add("Numero")
        comOrderBy.Items.Add("Nimi")
        ' Setting index 0 raises SelectedIndexChanged, which sets m_strOrderByField to
        ' CustomerNumber before any output is requested.
        comOrderBy.SelectedIndex = 0
    End Sub

    Protected Overrides Sub btnToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_memberlist.CustomerTypeNumber}=1"
        MyBase.btnToScreen_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_memberlist.CustomerTypeNumber}=1"
        MyBase.btnToEmail_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_memberlist.CustomerTypeNumber}=1"
        MyBase.btnToFile_Click(sender, e)
    End Sub

    Protected Overrides Sub btnToPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_strRecordSelectionFormula = "{v_memberlist.CustomerTypeNumber}=1"
        MyBase.btnToPrinter_Click(sender, e)
    End Sub

    Private Sub comOrderBy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOrderBy.SelectedIndexChanged
        ' Tallennetaan muutos sortattavaan kenttään
        Select Case comOrderBy.SelectedIndex
            ' The indexes match the insertion order in Load: 0 is Numero and 1 is Nimi. Any other
            ' index leaves the field unchanged.
            Case 0
                m_strOrderByField = "CustomerNumber"
            Case 1
                m_strOrderByField = "CustomerName1"
        End Select
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortOrder.Click
        ' Flips between ascending and descending and swaps the button image to show the new
        ' direction. Any value other than ascending becomes ascending.
        If m_oSortDirection = SortDirection.AscendingOrder Then
            btnSortOrder.Image = My.Resources.sort_desc
            m_oSortDirection = SortDirection.DescendingOrder
        Else
            btnSortOrder.Image = My.Resources.sort_asc
            m_oSortDirection = SortDirection.AscendingOrder
        End If
    End Sub

End Class
