' Wraps the standard Windows Forms save and open dialogs for SQL files. Both dialogs start in the
' application's startup directory and return the chosen path, or Nothing when the user does not
' press OK. SaveFile takes its file name, title and filter from the caller, while OpenFile uses a
' fixed file name, title and SQL filter. A failure while a dialog is set up or shown goes to
' DBNMessage.Critical, which ends the program.
Option Explicit On 

Imports System.Windows.Forms

Public Class DBNDialog

    '------------------------------------------------------
    '-              SQL・プロセス保存の保存ダイアログ              -
    '------------------------------------------------------

    Function SaveFile(ByVal strFileName As String, ByVal strTitle As String, ByVal strFilter As String) As String

        '保存ダイアログの表示
        Dim dlgSaveFile As New SaveFileDialog                       '保存ダイアログの生成
        Dim clsDBNMessage As DBNMessage                             'DBNエラー

        ' The dialog gives no overwrite warning and checks only that the folder exists, so the
        ' returned path may name a file that is already there; RestoreDirectory puts the process's
        ' current directory back once the dialog closes.
        Try
            'ファイル
            dlgSaveFile.FileName = strFileName

            '初期表示ディレクトリ
            dlgSaveFile.InitialDirectory = Application.StartupPath

            'ファイル・フィルタ
            dlgSaveFile.Filter = strFilter

            'タイトル
            dlgSaveFile.Title = strTitle

            '前回のカレントディレクトリ
            dlgSaveFile.RestoreDirectory = True

            '上書き警告
            dlgSaveFile.OverwritePrompt = False

            '存在チェック
            dlgSaveFile.CheckPathExists = True

            'ダイアログの表示
            If dlgSaveFile.ShowDialog = DialogResult.OK Then
                ' On any other result the function returns Nothing.
                SaveFile = dlgSaveFile.FileName
            End If

        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            ' Critical shows the error number and description with this stage name and then ends
            ' the whole program.
            clsDBNMessage.Critical(Err.Number, Err.Description, "「名前を付けて保存」ダイアログ")
            clsDBNMessage = Nothing
        End Try
    End Function

    '------------------------------------------------------
    '-              SQL・プロセス読み込みの[開く]ダイアログ             -
    '------------------------------------------------------

    Function OpenFile()

        '開くダイアログの表示
        Dim dlgOpenFile As New OpenFileDialog()
        Dim clsDBNMessage As DBNMessage                 'DBNエラー

        Try
            'ファイル名
            dlgOpenFile.FileName = "DB-Nurse.sql"

            '初期表示ディレクトリ
            dlgOpenFile.InitialDirectory = Application.StartupPath

            'ファイル・フィルタ 
            dlgOpenFile.Filter = "SQLファイル(*.sql)|*.sql|すべてのファイル(*.*)|*.*"

            'タイトル
            dlgOpenFile.Title = "[DBナース] - ファイルを開く"

            'ダイアログを閉じる前に前回の「カレントディレクトリ」を復元する
            dlgOpenFile.RestoreDirectory = True

            'ファイル存在チェック
            dlgOpenFile.CheckFileExists = True

            'ディレクトリの存在チェック
            dlgOpenFile.CheckPathExists = True

            'ダイアログの表示
            If dlgOpenFile.ShowDialog = DialogResult.OK Then
                ' CheckFileExists and CheckPathExists make the dialog refuse names that do not
                ' exist, so an OK result names a file that was present when the dialog closed.
                OpenFile = dlgOpenFile.FileName
            End If

        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Critical(Err.Number, Err.Description, "「ファイルを開く」ダイアログ")
            clsDBNMessage = Nothing
        End Try
    End Function

End Class
