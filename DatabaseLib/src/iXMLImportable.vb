''' <summary>
''' A record that the XML importer fills together with its rows: it names the row type and the
''' row key, and takes each imported row.
''' </summary>
Public Interface iXMLImportable
    Function GetRowObjectType() As Type
    Function GetRowObjectPKFieldName() As String
    Sub AddImportedRow(oRowObject As Object)
End Interface
