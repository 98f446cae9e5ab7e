' Stand-in for System.Data.OleDb with Oracle's OLE DB provider (MSDAORA), which can't be had here.
' It keeps the connection string that OraDBSession builds and hands the work on to PostgreSQL through
' Npgsql: Data Source is Oracle's easy-connect host[:port]/database, and a bare name is a database on
' localhost. Only the members that the program calls are here. The Oracle dictionary views that the
' program reads come from stubs/oracle_dictionary.sql; stubs/start-db.sh starts the server.
Option Strict On
Option Explicit On

Imports Npgsql

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Friend ReadOnly mconServer As NpgsqlConnection

        Public Sub New(ByVal connectionString As String)
            Dim csbOleDb As New Common.DbConnectionStringBuilder()
            csbOleDb.ConnectionString = connectionString

            ' host[:port]/database, or a bare database name on localhost
            Dim strSource As String = CStr(csbOleDb("Data Source"))
            Dim strHost As String = "localhost"
            Dim intSlash As Integer = strSource.IndexOf("/"c)
            If intSlash >= 0 Then
                strHost = strSource.Substring(0, intSlash)
                strSource = strSource.Substring(intSlash + 1)
            End If
            Dim csbServer As New NpgsqlConnectionStringBuilder()
            Dim intColon As Integer = strHost.IndexOf(":"c)
            If intColon >= 0 Then
                csbServer.Port = CInt(strHost.Substring(intColon + 1))
                strHost = strHost.Substring(0, intColon)
            End If
            csbServer.Host = strHost
            csbServer.Database = strSource
            ' Oracle user names are not case-sensitive; PostgreSQL keeps them in lower case.
            csbServer.Username = CStr(csbOleDb("User ID")).ToLowerInvariant()
            csbServer.Password = CStr(csbOleDb("Password"))
            ' OLE DB Services=-4 turns session pooling off.
            csbServer.Pooling = False
            mconServer = New NpgsqlConnection(csbServer.ConnectionString)
        End Sub

        Public Sub Open()
            Try
                mconServer.Open()
            Catch ex As NpgsqlException
                Throw New OleDbException(ex)
            End Try
        End Sub

        Public Sub Close()
            mconServer.Close()
        End Sub

    End Class

    Public Class OleDbCommand

        Private ReadOnly mstrText As String
        Private ReadOnly mconConnection As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            mstrText = cmdText
            mconConnection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            If mconConnection Is Nothing Then
                Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            End If
            Try
                Using cmdServer As New NpgsqlCommand(mstrText, mconConnection.mconServer)
                    Return New OleDbDataReader(cmdServer.ExecuteReader())
                End Using
            Catch ex As NpgsqlException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Sub Dispose()
        End Sub

    End Class

    Public Class OleDbDataReader

        Private ReadOnly mrdrServer As NpgsqlDataReader

        Friend Sub New(ByVal rdrServer As NpgsqlDataReader)
            mrdrServer = rdrServer
        End Sub

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return mrdrServer.FieldCount
            End Get
        End Property

        Public Function Read() As Boolean
            Try
                Return mrdrServer.Read()
            Catch ex As NpgsqlException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Sub Close()
            Try
                mrdrServer.Close()
            Catch ex As NpgsqlException
                Throw New OleDbException(ex)
            End Try
        End Sub

        Public Function GetName(ByVal ordinal As Integer) As String
            Return mrdrServer.GetName(ordinal)
        End Function

        ''' <summary>The OLE DB type name for the type that the server reports for the column.</summary>
        Public Function GetDataTypeName(ByVal ordinal As Integer) As String
            Dim strType As String = mrdrServer.GetPostgresType(ordinal).InternalName
            Select Case strType
                Case "int2", "int4", "int8", "numeric"
                    Return "DBTYPE_NUMERIC"
                Case "varchar", "text", "name"
                    Return "DBTYPE_VARCHAR"
                Case "bpchar"
                    Return "DBTYPE_CHAR"
                Case "float4", "float8"
                    Return "DBTYPE_R8"
                Case "date", "timestamp", "timestamptz"
                    Return "DBTYPE_DBTIMESTAMP"
                Case Else
                    Return strType
            End Select
        End Function

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mrdrServer.IsDBNull(ordinal)
        End Function

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return mrdrServer.GetValue(ordinal)
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return mrdrServer.GetString(ordinal)
        End Function

        Public Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(mrdrServer.GetValue(ordinal))
        End Function

        Public Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(mrdrServer.GetValue(ordinal))
        End Function

        Public Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(mrdrServer.GetValue(ordinal))
        End Function

    End Class

    ''' <summary>
    ''' A failure of the server or the connection, with the HRESULT that OLE DB gives for it as
    ''' ErrorCode.
    ''' </summary>
    <Serializable()>
    Public Class OleDbException
        Inherits Common.DbException

        Private Const E_FAIL As Integer = &H80004005                 ' broken or lost connection
        Private Const DB_E_NOTABLE As Integer = &H80040E37           ' table or view doesn't exist
        Private Const DB_E_ERRORSINCOMMAND As Integer = &H80040E14   ' other errors in a statement
        Private Const DB_SEC_E_AUTH_FAILED As Integer = &H80040E4D   ' wrong user or password

        Friend Sub New(ByVal ex As NpgsqlException)
            MyBase.New(ex.Message, ErrorCodeOf(ex))
        End Sub

        Private Shared Function ErrorCodeOf(ByVal ex As NpgsqlException) As Integer
            Dim exServer As PostgresException = TryCast(ex, PostgresException)
            If exServer Is Nothing Then
                Return E_FAIL
            End If
            Select Case exServer.SqlState.Substring(0, 2)
                Case "08", "57"
                    Return E_FAIL
                Case "28"
                    Return DB_SEC_E_AUTH_FAILED
            End Select
            If exServer.SqlState = "42P01" Then
                Return DB_E_NOTABLE
            End If
            Return DB_E_ERRORSINCOMMAND
        End Function

    End Class

End Namespace
