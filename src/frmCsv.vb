' Collects an output file name and a quoting style, runs the SQL text held in mstrSql as a reader
' and hands the rows to a writer that saves them to that file. The form starts fully transparent,
' and its Paint handler passes it to the opacity helper. On OK it rejects an empty name, asks
' before replacing an existing file, picks the delimiter, runs the query, writes the file and
' closes itself.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Image

Partial Public Class frmCsv
    ''' <summary>
    ''' The caller must set this query text before OK is clicked; it is passed unchanged to the
    ''' query call.
    ''' </summary>
    Public mstrSql As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        '*** 初期処理 *************************************
        Dim dbErr As DBNMessage
        Try
            '透明にする（フォーム部の）
            Me.Opacity = 0

            'フォームのアイコンに会社のアイコンを設定
            Dim strPathIcon As String = Application.StartupPath & "\DBN_ICON.ico"
            Dim objOut As New OutFile
            Dim intPathIcon As Integer = objOut.Check_File(strPathIcon)
            ' The icon is loaded only when the check returns 1. Any load error is reported through
            ' the Catch rather than escaping the constructor.
            If intPathIcon = 1 Then
                Me.Icon = New System.Drawing.Icon(strPathIcon)
            End If
            objOut = Nothing
        Catch ex As Exception
            dbErr = New DBNMessage
            dbErr.Critical(Err.Number, Err.Description, "CSV画面の初期化")
            dbErr = Nothing
        End Try
        '*************************************************
    End Sub

    '参照ボタン
    Private Sub btnSansyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansyo.Click
        Dim dlgDBN As New DBNDialog
        ' The dialog's return value always overwrites whatever name was typed.
        txtFileName.Text = dlgDBN.SaveFile("DBN.csv", _
                                             "[DBナース]-CSVファイル名の指定", _
                                             "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*")
        dlgDBN = Nothing
    End Sub

    '習得するクラスは（不透明）
    Private Sub frmCsv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim objScrean As New ControlScrean
        objScrean.FormOpacity(Me)
        objScrean = Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If txtFileName.Text = "" Then
                Dim dbErr As New DBNMessage
                dbErr.Exclamation(9011, "「ファイル名」を設定してください。", "CSVファイル作成")
                dbErr = Nothing
                Exit Sub
            End If

            Dim strFilename As String = txtFileName.Text
            Dim objFile As OutFile = New OutFile
            Dim intPathFile As Integer = objFile.Check_File(strFilename)
            If intPathFile = 1 Then
                'ファイルが存在する場合の表示
                Dim dbErr As New DBNMessage
                Dim dialogresult As Integer
                dialogresult = dbErr.Question(strFilename & "は既に存在します。" & vbNewLine & _
                                              "置き換えますか？", MsgBoxStyle.DefaultButton2)
                dbErr = Nothing

                Select Case dialogresult
                    ' Any answer other than Yes keeps the existing file. DefaultButton2 makes No
                    ' the default, so pressing Enter does not replace it.
                    Case Is <> MsgBoxResult.Yes
                        Exit Sub
                End Select
                ' The old file is deleted before the query runs, so a later failure leaves neither
                ' the old file nor a new one.
                System.IO.File.Delete(strFilename)
            End If

            'データ・デリミタの取得
            Dim strDelimita As String   '（デリミタ : Delimit 制限（する）の変形）
            ' The chosen option gives the field delimiter: none gives "", single quote gives ',
            ' and anything else gives a double quote.
            If rdbNone.Checked Then strDelimita = "" _
            Else If rdbSQuote.Checked Then strDelimita = "'" _
            Else strDelimita = ControlChars.Quote

            Me.Cursor = Cursors.WaitCursor

            'CSVファイルの作成処理
            Dim clsExe As New ExeOLE
            Dim oraDr As OleDbDataReader = clsExe.ExeSql(mstrSql, gclsDBSession.oraConn)
            ' A false session status after the query closes the form without writing.
            If Not gclsDBSession.P_DbStatus Then
                Me.Close()
                Exit Sub
            End If
            If oraDr Is Nothing Then Exit Sub
            clsExe.csvSql(oraDr, strFilename, strDelimita)
            clsExe = Nothing
            objFile = Nothing
            ' The reader is closed only after csvSql has finished reading from it.
            oraDr.Close()
            oraDr = Nothing
            Me.Close()
        Catch ex As Exception
            Dim dbErr As New DBNMessage
            dbErr.Critical(Err.Number, Err.Description, "CSV呼び出し処理")
            dbErr = Nothing
        Finally
            ' This runs on every path, including the early Exit Subs, so the wait cursor is always
            ' cleared.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
