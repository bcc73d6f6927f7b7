' Stand-in for the Microsoft ACE OLEDB 12.0 provider (Provider=Microsoft.ACE.OLEDB.12.0), which
' Mono does not have. Registered under the invariant name "Microsoft.ACE.OLEDB.12.0" in the app's
' <system.data><DbProviderFactories>, it opens the connection string's Data Source with SQLite
' (Mono.Data.Sqlite) and runs each command's Access SQL after AccessSql.ToSqlite has rewritten it.
' Only the members the program calls do anything.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Public Class AceProviderFactory
    Inherits DbProviderFactory

    ' DbProviderFactories.GetFactory reads this field.
    Public Shared ReadOnly Instance As New AceProviderFactory

    Public Overrides Function CreateConnection() As DbConnection
        Return New AceConnection
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New AceCommand
    End Function

    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New AceDataAdapter
    End Function

End Class

' Fill runs the SelectCommand through AceCommand.ExecuteDbDataReader, so nothing else is needed.
Public Class AceDataAdapter
    Inherits DbDataAdapter
End Class

Public Class AceConnection
    Inherits DbConnection

    Private m_ConnectionString As String = ""
    Private m_Path As String = ""
    Friend Inner As SqliteConnection

    Shared Sub New()
        ' Every SQLite connection opened after this gets the Access-style LIKE.
        SqliteFunction.RegisterFunction(GetType(AccessLike))
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return m_ConnectionString
        End Get
        Set(value As String)
            m_ConnectionString = value
        End Set
    End Property

    ' Opens the file named by Data Source. Provider and the Jet password are not used: the SQLite
    ' file has no password. A "\" in the path is a path separator, as on Windows.
    Public Overrides Sub Open()
        Dim csb As New DbConnectionStringBuilder()
        csb.ConnectionString = m_ConnectionString
        m_Path = CStr(csb("Data Source")).Replace("\"c, Path.DirectorySeparatorChar)
        ' SQLite would create a missing file as an empty database.
        If Not File.Exists(m_Path) Then Throw New FileNotFoundException("Could not find file '" & m_Path & "'.", m_Path)
        Close()
        Dim scsb As New SqliteConnectionStringBuilder()
        scsb.DataSource = m_Path
        Inner = New SqliteConnection(scsb.ConnectionString)
        Inner.Open()
    End Sub

    Public Overrides Sub Close()
        If Inner IsNot Nothing Then Inner.Close()
    End Sub

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            If Inner Is Nothing Then Return ConnectionState.Closed
            Return Inner.State
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return m_Path
        End Get
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return Inner.ServerVersion
        End Get
    End Property

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New AceCommand With {.Connection = Me}
    End Function

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Throw New NotImplementedException()
    End Sub

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        Throw New NotImplementedException()
    End Function

End Class

Public Class AceCommand
    Inherits DbCommand

    Private ReadOnly m_Command As New SqliteCommand()
    Private m_Connection As AceConnection
    Private m_CommandText As String = ""

    Public Overrides Property CommandText As String
        Get
            Return m_CommandText
        End Get
        Set(value As String)
            m_CommandText = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return m_Connection
        End Get
        Set(value As DbConnection)
            m_Connection = CType(value, AceConnection)
        End Set
    End Property

    ' The SQLite command that runs the translated text on the connection's SQLite connection.
    Private Function Translated() As SqliteCommand
        m_Command.Connection = m_Connection.Inner
        m_Command.CommandText = AccessSql.ToSqlite(m_CommandText)
        Return m_Command
    End Function

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Return Translated().ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return Translated().ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return Translated().ExecuteScalar()
    End Function

    Public Overrides Property CommandTimeout As Integer
        Get
            Return m_Command.CommandTimeout
        End Get
        Set(value As Integer)
            m_Command.CommandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return CommandType.Text
        End Get
        Set(value As CommandType)
            If value <> CommandType.Text Then Throw New NotImplementedException()
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return m_Command.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return Nothing
        End Get
        Set(value As DbTransaction)
            If value IsNot Nothing Then Throw New NotImplementedException()
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource

    Public Overrides Sub Cancel()
        m_Command.Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return m_Command.CreateParameter()
    End Function

End Class
