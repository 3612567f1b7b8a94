Imports Base

Public Class fImportGeneric
    Inherits fBaseImport

    Sub New(ByRef oDataContext As DatabaseLib.DatabaseDataContext, oGeneralImporter As iGeneralImporter)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' FormName dereferences this importer, so it must be set before FormName is read.
        Me.GeneralImporter = oGeneralImporter
        Me.DataContext = oDataContext.RecreateDatacontext(False)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub fImportProducts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.DataContext Is Nothing Then Me.DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")
    End Sub

    Public Overrides ReadOnly Property FormName As String
        Get
            ' Appending the importer's record type name gives each record type its own saved
            ' settings.
            Return MyBase.FormName & "_" & GeneralImporter.GetGenericTypeName.Name.ToString
        End Get
    End Property
End Class
