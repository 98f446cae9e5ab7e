' Runs SQL through an OLE DB connection and writes the resulting rows to a DataGrid, a ListView or
' a delimited text file. ExeSql hands back an open OleDbDataReader as an untyped return value. The
' caller passes that reader to ToGrid, ToListview or csvSql, each of which reads it forward to the
' end, so one reader feeds one output. ToGrid and csvSql choose how to handle each column from the
' provider type name that GetDataTypeName reports, using the same set of DBTYPE_ names. ExeSql
' catches only OleDbException, while the three output methods catch any exception and report it as
' a warning through DBNMessage.Exclamation.
Imports System.Data.OleDb                           'OLE DB接続
Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Public Class ExeOLE

    ''' <summary>
    ''' Returns the reader from ExecuteReader, or Nothing when an OleDbException is caught; oraCon
    ''' must already be open. The command is disposed at once, and the returned reader is left open
    ''' for the caller.
    ''' </summary>
    Function ExeSql(ByVal strSQL As String, ByVal oraCon As OleDbConnection)

        'SQL実行
        Dim oraExeCom As New OleDbCommand(strSQL, oraCon)
        Dim clsDBNMessage As DBNMessage                 'DBNエラー

        Try
            'SQL実行
            ExeSql = oraExeCom.ExecuteReader()
            oraExeCom.Dispose()
            oraExeCom = Nothing
        Catch ex As OleDbException
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Exclamation(Err.Number, Err.Description, "SQL")
            clsDBNMessage = Nothing
            ' Only for ErrorCode -2147467259 is the raw provider message also shown and the global
            ' session closed through ExitSession, which sets its P_DbStatus to False; any other
            ' code ends after the warning.
            Select Case ex.ErrorCode
                Case -2147467259
                    MsgBox(ex.Message)
                    gclsDBSession.ExitSession()
            End Select
        End Try

    End Function

    '------------------------------------------------------
    '-         SELECT結果をDataTable経由でData Gridに出力 -
    '------------------------------------------------------

    Sub ToGrid(ByVal grdTarget As DataGrid, ByVal oraReader As OleDbDataReader)
        ' Rebuilds the grid from scratch: one typed DataTable column per reader field, then one
        ' DataRow per record, then a table style that shows every column as read-only text. The
        ' table, named DataTable1, becomes the grid's DataSource, which MicrosoftExcel.CreateBook
        ' later reads back.
        Dim lngI As Integer
        Dim strFieldType As String
        Dim clsDBNMessage As DBNMessage                                 'DBNエラー
        Dim dtcTemp As DataColumn                                       'データカラム
        Dim dtrTemp As DataRow                                          'データ列
        Dim dttOutput As New DataTable("DataTable1")                    'データテーブル
        Dim dtsStyle As DataGridTableStyle                              'テーブルスタイル
        Dim dgcStyle As DataGridTextBoxColumn                           'スタイル列

        Dim blnSkip As Boolean

        Try
            'Grid解放
            grdTarget.ReadOnly = False
            ' The grid is made editable and unbound before the rebuild and set back to ReadOnly
            ' only at the end, so a failure before the new table is bound leaves it empty and
            ' editable.
            grdTarget.DataSource = Nothing

            'データをDataTableへ出力する基本構造を作成
            '※OraDataReaderであることに注意（DataReaderはデータテーブル形成を行えない）
            For lngI = 0 To oraReader.FieldCount - 1 Step 1
                '列の型情報を取得し、列を決定する
                strFieldType = oraReader.GetDataTypeName(lngI)
                ' Column types follow the provider type name. DBTYPE_NUMERIC, DBTYPE_VARNUMERIC
                ' and DBTYPE_R8 become Decimal; DBTYPE_VARCHAR, DBTYPE_CHAR, BFILE, BINARY and LOB
                ' become String; DBTYPE_DBTIMESTAMP becomes DateTime; any other name gets
                ' GetType(VariantType). Column names come from GetName, so two select-list items
                ' with the same name make Columns.Add throw, and the whole output goes to the
                ' warning handler.
                If strFieldType = "DBTYPE_NUMERIC" Then
                    '数値型
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(Decimal))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "DBTYPE_VARNUMERIC" Then
                    '文字列型（数値のみ）
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(Decimal))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "DBTYPE_VARCHAR" Then
                    '文字列
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(String))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "DBTYPE_CHAR" Then
                    '文字列(固定長)
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(String))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "DBTYPE_R8" Then
                    '数値型（浮動小数点）
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(Decimal))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "DBTYPE_DBTIMESTAMP" Then
                    '日付型
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(DateTime))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "BFILE" Then
                    'ファイル型
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(String))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "BINARY" Then
                    'バイナリ型
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(String))
                    dttOutput.Columns.Add(dtcTemp)
                ElseIf strFieldType = "LOB" Then
                    'LOB型
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(String))
                    dttOutput.Columns.Add(dtcTemp)
                Else
                    'その他
                    dtcTemp = New DataColumn(oraReader.GetName(lngI), GetType(VariantType))
                    dttOutput.Columns.Add(dtcTemp)
                End If
            Next

            'レコードが取得できた場合、それぞれのデータを一旦DataTableへコピーする
            blnSkip = False

            While oraReader.Read()
                ' blnSkip turns True on the first record and is checked after binding, so the user
                ' is told when the query returned no rows.
                blnSkip = True
                '空行を準備
                dtrTemp = dttOutput.NewRow()
                For lngI = 0 To oraReader.FieldCount - 1 Step 1
                    '列の型情報を取得し、列を決定する
                    strFieldType = oraReader.GetDataTypeName(lngI)
                    ' Only the six DBTYPE_ names below copy a value. For every other type,
                    ' including BFILE, BINARY and LOB, the cell keeps the new row's DBNull default
                    ' and the grid shows it blank. Each branch tests IsDBNull first because the
                    ' typed getters throw on a NULL field.
                    If strFieldType = "DBTYPE_NUMERIC" Then
                        '数値型
                        If oraReader.IsDBNull(lngI) Then
                            dtrTemp.Item(lngI) = DBNull.Value
                        Else
                            dtrTemp.Item(lngI) = oraReader.GetDecimal(lngI)
                        End If

                    ElseIf strFieldType = "DBTYPE_VARNUMERIC" Then
                        '文字列型（数値のみ）
                        If oraReader.IsDBNull(lngI) Then
                            dtrTemp.Item(lngI) = DBNull.Value
                        Else
                            dtrTemp.Item(lngI) = oraReader.GetDecimal(lngI)
                        End If

                    ElseIf strFieldType = "DBTYPE_VARCHAR" Then
                        '文字列
                        If oraReader.IsDBNull(lngI) Then
                            dtrTemp.Item(lngI) = DBNull.Value
                        Else
                            dtrTemp.Item(lngI) = oraReader.GetString(lngI)
                        End If
                    ElseIf strFieldType = "DBTYPE_CHAR" Then
                        '文字列
                        If oraReader.IsDBNull(lngI) Then
                            dtrTemp.Item(lngI) = DBNull.Value
                        Else
                            dtrTemp.Item(lngI) = oraReader.GetString(lngI)
                        End If
                    ElseIf strFieldType = "DBTYPE_R8" Then
                        '数値型（浮動小数点）
                        If oraReader.IsDBNull(lngI) Then
                            dtrTemp.Item(lngI) = DBNull.Value
                        Else
                            ' The Double is stored in the Decimal column made for DBTYPE_R8, so
                            ' the DataRow converts it on assignment; for example, 2.5 is kept as
                            ' 2.5D.
                            dtrTemp.Item(lngI) = oraReader.GetDouble(lngI)
                        End If
                    ElseIf strFieldType = "DBTYPE_DBTIMESTAMP" Then
                        '日付型
                        If oraReader.IsDBNull(lngI) Then
                            dtrTemp.Item(lngI) = DBNull.Value
                        Else
                            dtrTemp.Item(lngI) = oraReader.GetDateTime(lngI)
                        End If
                    Else
                        'その他
                        oraReader.GetValue(lngI)
                    End If
                Next
                dttOutput.Rows.Add(dtrTemp)
            End While

            'DataGridへデータのコピー
            grdTarget.DataSource = dttOutput

            'リーダーを閉じてガベージ・コレクションへ（大量データを読み込む場合でも対応）
            oraReader.Close()
            ' The reader is closed only after the table has been filled and bound, and it cannot
            ' be read again afterwards.
            oraReader = Nothing

            'ヘッダ列のみを作成する
            dtsStyle = New DataGridTableStyle()
            dtsStyle.MappingName = Nothing
            ' A DataGridTableStyle applies only when its MappingName equals the bound table's
            ' TableName, here DataTable1; reading DataSource back yields that same table.
            dtsStyle.MappingName = dttOutput.TableName
            dttOutput = Nothing
            dttOutput = CType(grdTarget.DataSource, DataTable)

            'ヘッダ列以外を設定
            grdTarget.TableStyles.Clear()
            For lngI = 0 To dttOutput.Columns.Count - 1 Step 1
                ' Each field gets a text-box column headed by its column name. The empty NullText
                ' makes DBNull cells, including the unfilled ones, show as blank.
                dgcStyle = New DataGridTextBoxColumn()
                dgcStyle.MappingName = dttOutput.Columns(lngI).ColumnName
                dgcStyle.NullText = ""
                dgcStyle.HeaderText = dttOutput.Columns(lngI).ColumnName
                dtsStyle.GridColumnStyles.Add(dgcStyle)
            Next
            grdTarget.TableStyles.Add(dtsStyle)
            grdTarget.ReadOnly = True

            dgcStyle.Dispose()
            dgcStyle = Nothing

            'レコードが取得できなかった場合、それを備考へ表示
            If blnSkip = False Then
                ' Reached after binding, so an empty result still shows the column headers behind
                ' the notice.
                clsDBNMessage = New DBNMessage
                clsDBNMessage.Information("レコードが選択されませんでした。")
                clsDBNMessage = Nothing
            End If
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Exclamation(Err.Number, Err.Description, "出力")
            clsDBNMessage = Nothing
        End Try
    End Sub
    '------------------------------------------------------
    '-         SELECT結果をリスト・ビューに出力    -
    '------------------------------------------------------

    Sub ToListview(ByVal oraReader As OleDbDataReader, ByVal lstTarget As ListView)
        ' Fills the list with the first column of each record, read as a string. A NULL or
        ' non-string first column makes GetString throw; the warning is then shown and the items
        ' added so far remain in the list.
        Dim clsDBNMessage As DBNMessage                 'DBNエラー
        Try
            'LstView
            lstTarget.Items.Clear()
            While (oraReader.Read())
                'ListBox上にレコードを追加する
                lstTarget.Items.Add(oraReader.GetString(0))
            End While
            'Readerを閉じる
            oraReader.Close()
            oraReader = Nothing
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Exclamation(Err.Number, Err.Description, "出力")
            clsDBNMessage = Nothing
        End Try
    End Sub

    '------------------------------------------------------
    '-         SELECT結果をCSVファイルへ出力              -
    '------------------------------------------------------


    Sub csvSql(ByVal oraReader As OleDbDataReader, ByVal strFilename As String, ByVal strDelimita As String)

        ' Appends every record of the reader to strFilename as one line. Each field is wrapped on
        ' both sides in strDelimita, which acts as a quote character, and fields are joined by a
        ' literal comma; the trailing comma is cut before the line is written. A NULL field
        ' becomes an empty pair. For example, with a double quote as strDelimita and a row holding
        ' 10 and O"K, the line is "10","O""K".
        Dim lngI As Integer                                         'レコード数
        Dim strLine As String                                       '1行（レコード）
        Dim strFieldType As String                                  '列タイプ
        Dim clsDBNMessage As DBNMessage                             'DBNエラー

        ' The writer opens in append mode with the system default encoding outside the Try, so a
        ' path that cannot be opened throws to the caller instead of reaching the warning handler.
        Dim StrmW As New StreamWriter(strFilename, True, Encoding.Default)  'ファイル・ストリーミング

    
        'ファイルへ出力
        Try
            'ストリーミングの位置づけ
            StrmW.BaseStream.Seek(0, SeekOrigin.End)

            '全行挿入
            While (oraReader.Read())
                'Oracleタイプの取得
                For lngI = 0 To oraReader.FieldCount - 1 Step 1
                    ' Only the same six DBTYPE_ names produce a value; a field of any other type
                    ' adds just the separating comma, which leaves an empty, unquoted field.
                    strFieldType = oraReader.GetDataTypeName(lngI)
                    '区切り文字のセット
                    If strFieldType = "DBTYPE_NUMERIC" Then
                        '数値型
                        If oraReader.IsDBNull(lngI) Then
                            strLine &= strDelimita & Nothing & strDelimita
                        Else
                            strLine &= strDelimita & oraReader.GetDecimal(lngI) & strDelimita
                        End If

                    ElseIf strFieldType = "DBTYPE_VARNUMERIC" Then
                        '数値型
                        If oraReader.IsDBNull(lngI) Then
                            strLine &= strDelimita & Nothing & strDelimita
                        Else
                            strLine &= strDelimita & oraReader.GetDecimal(lngI) & strDelimita
                        End If

                    ElseIf strFieldType = "DBTYPE_VARCHAR" Then
                        '文字列型 
                        If oraReader.IsDBNull(lngI) Then
                            strLine &= strDelimita & Nothing & strDelimita
                        Else
                            ' Delimiters inside string values are doubled so the value stays
                            ' inside its pair; for example, O"K becomes O""K. Numbers and dates
                            ' are not escaped.
                            strLine &= strDelimita & Replace(oraReader.GetString(lngI), strDelimita, strDelimita & strDelimita) & strDelimita
                        End If

                    ElseIf strFieldType = "DBTYPE_CHAR" Then
                        '文字列型(固定長)
                        If oraReader.IsDBNull(lngI) Then
                            strLine &= strDelimita & Nothing & strDelimita
                        Else
                            strLine &= strDelimita & Replace(oraReader.GetString(lngI), strDelimita, strDelimita & strDelimita) & strDelimita
                        End If

                    ElseIf strFieldType = "DBTYPE_DBTIMESTAMP" Then
                        '日付型 
                        If oraReader.IsDBNull(lngI) Then
                            strLine &= strDelimita & Nothing & strDelimita
                        Else
                            ' The & operator turns dates and numbers into text with the current
                            ' culture's formatting, so the date and decimal format in the file
                            ' follows the machine's regional settings.
                            strLine &= strDelimita & oraReader.GetDateTime(lngI) & strDelimita
                        End If

                    ElseIf strFieldType = "DBTYPE_R8" Then
                        '浮動小数型
                        If oraReader.IsDBNull(lngI) Then
                            strLine &= strDelimita & Nothing & strDelimita
                        Else
                            strLine &= strDelimita & oraReader.GetDouble(lngI) & strDelimita
                        End If
                    End If
                    'デリミタをセット
                    strLine &= ","
                Next
                '1行を追記
                StrmW.WriteLine(strLine.Remove(strLine.Length - 1, 1))
                ' Resetting to Nothing starts the next record empty, since & treats Nothing as an
                ' empty string.
                strLine = Nothing
            End While
            'ファイルの保存
            StrmW.Close()
            ' Closing flushes the buffered lines to disk before the completion notice names the
            ' file.
            StrmW = Nothing
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Information("ファイル作成が完了しました。" & vbCrLf & strFilename)
            clsDBNMessage = Nothing
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            ' After the warning the writer is closed, so lines written before the failure remain
            ' appended to the file.
            clsDBNMessage.Exclamation(Err.Number, Err.Description, "CSV出力")
            clsDBNMessage = Nothing
            'ファイルを閉じる
            If Not StrmW Is Nothing Then StrmW.Close()
        End Try
    End Sub
End Class
