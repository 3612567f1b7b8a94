Imports System.Data.Linq.Mapping
Imports System.Runtime.CompilerServices

''' <summary>
''' Extension forms of CommonLib's column helpers, as GeneralImporterXML calls them.
''' </summary>
Public Module ExtensionMethods

    <Extension()>
    Public Function GetColumnAttributes(ByVal oDatabaseObjectType As Type, ByVal strFieldName As String) As ColumnAttribute
        ' Passes both arguments on unchanged to CommonLinq, so oType.GetColumnAttributes(name)
        ' gives the same result as the shared call.
        Return CommonLinq.GetColumnAttributes(oDatabaseObjectType, strFieldName)
    End Function

    <Extension()>
    Public Function GetMaxLength(ByVal oColumnAttribute As ColumnAttribute) As Integer?
        Return CommonLinq.GetMaxLength(oColumnAttribute)
    End Function

    <Extension()>
    Public Function Truncate(ByVal strString As String, ByVal iMaxLength As Integer) As String
        ' Because it is an extension method, strValue.Truncate(n) can be called on a Nothing
        ' string. What it returns then is up to Conversions.Truncate.
        Return Conversions.Truncate(strString, iMaxLength)
    End Function

End Module
