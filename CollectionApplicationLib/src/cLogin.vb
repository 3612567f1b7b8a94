''' <summary>
''' Holds SQL Server login details (server, database, user name and password) in shared fields, so
''' every caller in the process reads and writes the same values. Each property is a plain get and
''' set with no checks, and each value is Nothing until assigned.
''' </summary>
Public Class cLogin

    Private Shared m_strLoginSQLserver As String
    Private Shared m_strLoginDatabase As String
    Private Shared m_strSQLUserName As String
    Private Shared m_strSQLPassword As String

    Public Shared Property LoginSqlServer() As String
        Get
            Return m_strLoginSQLserver
        End Get
        Set(ByVal Value As String)
            m_strLoginSQLserver = Value
        End Set
    End Property
    Public Shared Property LoginDatabase() As String
        Get
            Return m_strLoginDatabase
        End Get
        Set(ByVal Value As String)
            m_strLoginDatabase = Value
        End Set
    End Property
    Public Shared Property SQLUserName() As String
        Get
            Return m_strSQLUserName
        End Get
        Set(ByVal Value As String)
            m_strSQLUserName = Value
        End Set
    End Property
    Public Shared Property SQLPassword() As String
        Get
            Return m_strSQLPassword
        End Get
        Set(ByVal Value As String)
            m_strSQLPassword = Value
        End Set
    End Property
End Class
