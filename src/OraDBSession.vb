' Keeps one Oracle connection, opened through the MSDAORA OLE DB provider, together with the
' version, instance and user name that the server reports. CreateSession opens the connection and
' then fills those fields with single-value queries through dbInfo. ExitSession closes the
' connection and clears the connected flag. Both methods call dbInfo and P_DbStatus on the global
' gclsDBSession rather than on Me, so the values land on that global object, which matches this
' instance only when it is the global one.
Option Explicit On

Imports System.Data.OleDb                           'OLE DB接続
Imports System.ComponentModel

Public Class OraDBSession

    '------------------------------------------------------
    '-                     接続変数                       -
    '------------------------------------------------------

    Dim strInstName As String                           'インスタンス名
    Dim strVersion As String                            'Oracleバージョン
    Dim strUName As String                              'ユーザ名
    Dim strPasswd As String                             'パスワード
    Dim strHName As String                              '接続先(Global)
    Public oraConn As OleDbConnection                   'OLE DB接続
    ''' <summary>
    ''' Within this class, only ExitSession writes this flag, through P_DbStatus, setting it to
    ''' False.
    ''' </summary>
    Dim dbStatus As Boolean                             '接続状態1 = 接続中

    '------------------------------------------------------
    '-                     データベース接続               -
    '------------------------------------------------------

    Function CreateSession(ByVal strUser As String, ByVal strPass As String, ByVal strHost As String) As Boolean

        Dim clsDBNMessage As DBNMessage                 'DBNエラー

        Try
            'データベース接続
            oraConn = New OleDbConnection("Provider=MSDAORA;" _
                & "Persist Security Info=True;" _
                & "Data Source=" & strHost & ";" _
                & "User ID=" & strUser & ";" _
                & "OLE DB Services=-4;" _
                & "Password=" & strPass & ";")
            oraConn.Open()

            'データベース接続中情報の返し値初期化
            strVersion = gclsDBSession.dbInfo("select banner from v$version where rownum=1")
            strInstName = gclsDBSession.dbInfo("select instance_name from v$instance")
            strUName = gclsDBSession.dbInfo("select username from user_users")
            Return True
        Catch exc As Exception

            'データベース接続失敗
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Exclamation(Err.Number, Err.Description, "Oracle接続")
            clsDBNMessage = Nothing
            ' Any failure to build or open the connection returns False after the warning, so the
            ' caller gets no exception.
            Return False
        End Try
    End Function

    '------------------------------------------------------
    '-                     データベース切断               -
    '------------------------------------------------------

    Function ExitSession() As Boolean
        'Boolean フラグ2 = 切断中
        Dim clsDBNMessage As DBNMessage                 'DBNエラー
        Try
            'データベース切断
            oraConn.Close()
            gclsDBSession.P_DbStatus = False
            Return True
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Exclamation(Err.Number, Err.Description, "セッションの終了")
            clsDBNMessage = Nothing
            Return False
        End Try
    End Function

    '------------------------------------------------------
    '-                     接続中情報の表示               -
    '------------------------------------------------------

    Function dbInfo(ByVal strQuery As String) As String

        ' Runs strQuery on oraConn and returns column 0 of the last row as a String, or Nothing
        ' when no row comes back. GetString throws on a NULL or non-string value, and that
        ' exception is not an OleDbException, so it passes up to the caller.
        Dim clsDBNMessage As DBNMessage                     'DB-nure例外
        Dim oraCommand As New OleDbCommand(strQuery, oraConn)   'データベースコマンド

        Try
            Dim oleRead As OleDbDataReader = oraCommand.ExecuteReader()

            While oleRead.Read()
                dbInfo = oleRead.GetString(0)
            End While
            oleRead.Close()

        Catch ex As OleDbException
            ' ErrorCode -2147217865 is ignored without a message, and the result stays Nothing;
            ' any other OleDbException goes to Critical, which ends the program.
            Select Case ex.ErrorCode
                Case -2147217865
                Case Else
                    clsDBNMessage = New DBNMessage
                    clsDBNMessage.Critical(Err.Number, Err.Description, "画面の初期化")
                    clsDBNMessage = Nothing
            End Select
        End Try

    End Function


    '------------------------------------------------------
    '-              透過処理                           -
    '------------------------------------------------------

    Public Property P_DbStatus() As Boolean
        Get
            ' Plain pass-through properties over the fields above, with no validation.
            Return dbStatus
        End Get
        Set(ByVal Value As Boolean)
            dbStatus = Value
        End Set
    End Property

    Public Property P_InstName() As String
        Get
            Return strInstName
        End Get
        Set(ByVal Value As String)
            strInstName = Value
        End Set
    End Property

    Public Property P_Version() As String
        Get
            Return strVersion
        End Get
        Set(ByVal Value As String)
            strVersion = Value
        End Set
    End Property

    Public Property P_UserName() As String
        Get
            Return strUName
        End Get
        Set(ByVal Value As String)
            strUName = Value
        End Set
    End Property
End Class
