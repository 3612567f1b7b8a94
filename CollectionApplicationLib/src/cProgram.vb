' Parses the process's command-line arguments when an instance is created. Each argument is stored
' under its upper-cased text up to and including the first colon, with the rest as its value.
' GetCommandParameterValue builds the "/NAME:" key for lookups. The CommandParameters array is
' separate from this table and holds only what a caller assigns.
Imports System.Windows.Forms.Application
Public Class cProgram

    Private m_strCommandParameters() As String
    Private htCommandParameters As Hashtable = New Hashtable
    Public Shared m_oProgram As Object

    Public Sub New()

        HandleCommandParameters()

    End Sub

    Public Property CommandParameters() As String()
        Get
            Return m_strCommandParameters
        End Get
        Set(ByVal Value As String())
            m_strCommandParameters = Value
        End Set
    End Property
    Public ReadOnly Property HasCommandParameters() As Boolean
        Get
            ' GetCommandLineArgs includes the program's own path, which takes a key of its own
            ' (for example "C:" for a path with a drive letter), so the check looks for more than
            ' one key.
            Return htCommandParameters.Keys.Count > 1
        End Get
    End Property
    Public Function HasCommandLineParameters() As Boolean
        Return System.Environment.GetCommandLineArgs().Count > 1
    End Function
    Public Function GetCommandParameterValue(ByVal strCommandparameter As String) As String

        ' Keys were stored upper-cased, so the name must be passed in upper case: "DB" finds
        ' "/db:main" and returns "main", while "db" finds nothing and returns "".
        strCommandparameter = "/" & strCommandparameter & ":"

        If htCommandParameters.ContainsKey(strCommandparameter) = True Then
            Return TryCast(htCommandParameters(strCommandparameter), String)
        End If
        Return ""

    End Function
    Public Function GetConnectionStringFromParameters() As String

        Dim str As String = ""

        Return str
    End Function
    Private Sub HandleCommandParameters()

        Dim strParameterString As String

        For Each strParameterString In System.Environment.GetCommandLineArgs()
            ' A repeated key replaces the earlier entry. The same switch given twice, or two
            ' arguments without a colon (both keyed ""), keeps the last value given.
            htCommandParameters(Parameter(strParameterString)) = ParameterValue(strParameterString)
        Next

    End Sub
    Private Function Parameter(ByVal strParameterString As String) As String

        Return Strings.Left(strParameterString.ToUpper, InStr(strParameterString, ":"))

    End Function
    Private Function ParameterValue(ByVal strParameterString As String) As String

        Return Mid(strParameterString, InStr(strParameterString, ":") + 1)

    End Function
End Class
