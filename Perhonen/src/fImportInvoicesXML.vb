' Completes an XML invoice import. The constructor stores the importer and a context made from the
' caller's, and Load sets the file filter. When the inherited import finishes, ImportFinished
' optionally creates missing customers, keeps only new invoices, then processes, renumbers and
' saves them in one submit.
Imports DatabaseLib

Public Class fImportInvoicesXML
    Inherits Base.fBaseImportXML


    Public Sub New (ByRef oDataContext  As DatabaseLib.DatabaseDataContext, oGeneralImporter As Base.iGeneralImporterXML)

        ' This call is required by the designer.
        InitializeComponent()
        GeneralImporter = oGeneralImporter
        DataContext = oDataContext.RecreateDatacontext(False)
        ' Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub fImportInvoicesXML_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A default context is used only when none was set in the constructor; everything
        ' ImportFinished saves goes through this one.
        If DataContext Is Nothing Then
            DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")
        End If
        ' Only files named LASKU_*.xml are offered for import.
        FileFilter = "LASKU_*.xml"
    End Sub

    Public Overrides ReadOnly Property FormName As String
        Get
            ' Adding the importer's generic type name gives each importer type its own form name.
            Return MyBase.FormName & "_" & Me.GeneralImporter.GetGenericTypeName.Name.ToString

        End Get
    End Property
    Protected Overrides Sub ImportFinished()
        Try

            ' Each imported object is cast to Invoice, so any other type throws and lands in the
            ' catch.
            Dim lPrelimInvoices As List(Of Invoice) = (From oInvoice As Invoice In ImportedObjects Select oInvoice).ToList
            If chkCreateCustomers.Checked Then
                Invoice.CreateMissingCustomers(lPrelimInvoices, Me.DataContext)
            End If
            ' Customer creation above sees every invoice, but only those still in the Novel state
            ' go on to processing.
            Dim lImportedInvoices As List(Of DatabaseLib.Invoice) = (From i As Invoice In lPrelimInvoices Let p=i Where p.Entitystate = BaseLinqLib.cBaseLinq.eEntityState.Novel Select p).ToList
            Dim lFinalInvoicesList As List(Of DatabaseLib.Invoice) = Invoice.ProcessImportedInvoices(lImportedInvoices, Me.DataContext)
            Invoice.RenumberInvoices(lFinalInvoicesList, Me.DataContext)
            For Each oInvoice As Invoice In lFinalInvoicesList
                ' A payment term number equal to Nothing is set to 1 before the saving operations
                ' run.
                If oInvoice.PaymentTermNumber = Nothing Then
                    oInvoice.PaymentTermNumber = 1
                End If
                oInvoice.DoSavingOperations(Me.DataContext)
            Next
            ' Inserting and submitting together stores all the final invoices in one SubmitChanges
            ' call.
            Me.DataContext.Invoices.InsertAllOnSubmit(lFinalInvoicesList)
            Me.DataContext.SubmitChanges()
            ' OK is set only after the submit succeeds, so any error leaves the dialog result
            ' unset.
            DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ShowError(ex, "Virhe laskutietojen tallennuksessa")
        End Try
    End Sub


End Class
