' Reads LINQ to SQL mapping data by reflection. GetColumnAttributes finds a property's
' ColumnAttribute by a case-insensitive name. GetColumnType turns the attribute's DbType text into
' a .NET type, and GetMaxLength, ColumnIsNumeric and ColumnIsDecimal all build on that type.
' GetFields lists the writable properties of a mapped type, leaving out the audit fields.
Imports System.Data.SqlClient

Public Class CommonLinq

    Public Shared Function GetColumnAttributes(ByVal oDatabaseObjectType As Type, ByVal strFieldName As String) As System.Data.Linq.Mapping.ColumnAttribute
        ' The name is compared in lower case, and the first property that matches is used.
        Dim propertyInfo As System.Reflection.PropertyInfo = _
            (From p In oDatabaseObjectType.GetProperties() _
             Where p.Name.ToLower = strFieldName.ToLower _
             ).FirstOrDefault

        If Not propertyInfo Is Nothing Then
            ' Only an attribute of exactly the ColumnAttribute type counts. When the property or
            ' the attribute is missing, the result is Nothing.
            Return (From oAttribute In propertyInfo.GetCustomAttributes(False) _
                    Where oAttribute.GetType.Equals(GetType(System.Data.Linq.Mapping.ColumnAttribute))
                    Select CType(oAttribute, System.Data.Linq.Mapping.ColumnAttribute)).FirstOrDefault
        Else
            Return Nothing
        End If

    End Function

    Public Shared Function GetColumnType(ByVal oColumnAttribute As System.Data.Linq.Mapping.ColumnAttribute) As Type

        ' These are substring tests run in order. "NVarChar(50)" gives String, "BigInt" gives
        ' Integer, "Money" gives Double and "DateTime2" gives Date. "Decimal(18,2)" and "Char(10)"
        ' match nothing and give Nothing.
        If oColumnAttribute.DbType.ToLower.Contains("varchar") Then
            Return GetType(String)
        ElseIf oColumnAttribute.DbType.ToLower.Contains("int") Then
            Return GetType(Integer)
        ElseIf oColumnAttribute.DbType.ToLower.Contains("double") Or oColumnAttribute.DbType.ToLower.Contains("float") Or oColumnAttribute.DbType.ToLower.Contains("money") Then
            Return GetType(Double)
        ElseIf oColumnAttribute.DbType.ToLower.Contains("datetime") Then
            Return GetType(Date)
        ElseIf oColumnAttribute.DbType.ToLower.Contains("date") Then
            Return GetType(Date)
        Else
            Return Nothing
        End If

    End Function

    Public Shared Function GetMaxLength(ByVal oColumnAttribute As System.Data.Linq.Mapping.ColumnAttribute) As Nullable(Of Integer)
        GetMaxLength = Nothing

        Dim oType As Type = GetColumnType(oColumnAttribute)

        If Not oType Is Nothing Then
            If oType.Equals(GetType(String)) Then
                Dim strDBType As String = oColumnAttribute.DbType

                ' Reads the digits between the first "(" and the first ")". For "NVarChar(50) NOT
                ' NULL" that is Substring(9, 2) = "50". A "(max)" length, or a non-string type,
                ' leaves the result Nothing.
                If strDBType.Contains("(") And strDBType.Contains(")") Then
                    If Not strDBType.ToLower.Contains("(max)") Then
                        Dim intStart As Integer = strDBType.IndexOf("(")
                        Dim intEnd As Integer = strDBType.IndexOf(")")

                        Dim strLength As String = strDBType.Substring(intStart + 1, intEnd - intStart - 1)

                        GetMaxLength = Conversions.ConvInt(strLength, 0)
                    End If
                End If
            End If
        End If
    End Function

    Public Shared Function ColumnIsNumeric(ByVal oColumnAttribute As System.Data.Linq.Mapping.ColumnAttribute) As Boolean
        If Not oColumnAttribute Is Nothing Then
            Dim oType As Type = GetColumnType(oColumnAttribute)
            If Not oType Is Nothing Then
                Return (oType.Equals(GetType(Integer)) Or oType.Equals(GetType(Double)))
            End If
        End If

        Return False
    End Function

    Public Shared Function ColumnIsDecimal(ByVal oColumnAttribute As System.Data.Linq.Mapping.ColumnAttribute) As Boolean
        ColumnIsDecimal = False

        If Not oColumnAttribute Is Nothing Then
            Dim oType As Type = GetColumnType(oColumnAttribute)
            If Not oType Is Nothing Then
                ' Only Double counts, so float and money columns are true and int columns are
                ' false.
                If oType.Equals(GetType(Double)) Then
                    Return True
                End If
            End If
        End If
    End Function

    Public Shared Function ColumnIsNullable(ByVal oColumnAttribute As System.Data.Linq.Mapping.ColumnAttribute) As Boolean
        ColumnIsNullable = False

        If Not oColumnAttribute Is Nothing Then
            Return oColumnAttribute.CanBeNull
        End If
    End Function

    Public Shared Function GetFields(ByVal oDatabaseObjectType As Type, _
                                    Optional bOnlyDatabaseFields As Boolean = True, _
                                Optional ByVal lstIgnoredFieldNames As List(Of String) = Nothing) As List(Of System.Reflection.PropertyInfo)

        ' The ignore list supplied by the caller is extended in place, so it grows by these five
        ' names on each call.
        If lstIgnoredFieldNames Is Nothing Then
            lstIgnoredFieldNames = New List(Of String)
        End If

        lstIgnoredFieldNames.Add("CreatedDateTime")
        lstIgnoredFieldNames.Add("EditDateTime")
        lstIgnoredFieldNames.Add("CreatedUser")
        lstIgnoredFieldNames.Add("EditUser")
        lstIgnoredFieldNames.Add("Entitystate")

        ' When bOnlyDatabaseFields is set, a property needs some custom attribute, of any kind, to
        ' be kept. Names are compared with List.Contains, which is case-sensitive.
        Dim lstFields As List(Of System.Reflection.PropertyInfo) = _
            (From p In oDatabaseObjectType.GetProperties() _
             Where p.CanWrite And _
                    ((p.GetCustomAttributes(False).Count > 0) Or (Not bOnlyDatabaseFields)) _
                And (Not lstIgnoredFieldNames.Contains(p.Name)) _
             Select p _
             ).ToList


        Return lstFields

    End Function

End Class
