' Reports whether a path exists before output: Check_File returns 1 when File.Exists is True and 2
' otherwise. File.Exists returns False rather than throwing for empty or invalid paths, so those
' give 2.
Option Explicit On 

Imports System
Imports System.IO

Public Class OutFile

    '------------------------------------------------------
    '-                     ファイル存在チェック                      -
    '------------------------------------------------------
    Function Check_File(ByVal strFileName As String) As Integer
        ' 戻り値=1 即上書き
        ' 戻り値=2 保存確認
        Dim clsDBNMessage As DBNMessage                 'DBNエラー

        Try
            Check_File = 0
            If File.Exists(strFileName) Then
                Check_File = 1
            Else
                Check_File = 2
            End If
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Critical(Err.Number, Err.Description, "ファイル検索")
            clsDBNMessage = Nothing
        End Try
    End Function

End Class
