' Small UI helpers. ControlScrean sets a form's opacity after pending messages are processed.
' MicrosoftExcel copies a bound DataGrid into a new Excel workbook through late-bound COM
' automation. BackClolrText highlights the text box in use and resets it afterwards. Each helper
' sends any failure to DBNMessage.Critical, which ends the program.
Option Explicit On 

Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class ControlScrean
    Sub FormOpacity(ByVal frmName As Form)
        Dim clsDBNMessage As DBNMessage                 'DBNエラー
        ' Pending window messages are processed before the opacity is set.
        Try
            'メッセージ・ループ
            Application.DoEvents()
            'ウィンドウの透明度
            frmName.Opacity = 100
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Critical(Err.Number, Err.Description, "画面の初期化")
            clsDBNMessage = Nothing
        End Try
    End Sub
End Class
Public Class MicrosoftExcel

    Sub CreateBook(ByVal grdTarget As DataGrid)
        Dim clsDBNMessage As DBNMessage                 'DBNエラー
        ' The grid's DataSource must be a DataTable, as ToGrid binds it; the table supplies only
        ' captions and counts, while cell values are read from the grid by row and column index.
        Dim dt As DataTable = CType(grdTarget.DataSource, DataTable)
        Dim lngRow As Integer
        Dim lngClm As Integer
        Dim objExcelBook As Object
        Dim objExcelApp As Object
        Dim objExcelSheet As Object

        Try
            'Excelオブジェクトの生成
            objExcelApp = CreateObject("Excel.Application")

            'ブックの追加
            objExcelBook = objExcelApp.Workbooks.Add

            'シートの指定
            objExcelSheet = objExcelBook.Worksheets(1)

            'データセットにキャプション設定
            For lngClm = 0 To dt.Columns.Count - 1
                ' Excel cells are 1-based and row 1 holds the captions, so a caption for column c
                ' goes to cell (1, c + 1).
                objExcelSheet.cells(1, lngClm + 1) = dt.Columns(lngClm).Caption
            Next

            'データセットにデータ設定
            For lngClm = 0 To dt.Columns.Count - 1
                For lngRow = 0 To dt.Rows.Count - 1
                    ' Grid row r, column c goes to cell (r + 2, c + 1), so the first data value
                    ' lands in cell (2, 1).
                    objExcelSheet.cells(lngRow + 2, lngClm + 1) = grdTarget.Item(lngRow, lngClm)
                Next
            Next

        Catch ex As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Critical(Err.Number, Err.Description, "Excelブック作成")
            clsDBNMessage = Nothing
        Finally
            'Excel
            objExcelSheet.Application.Visible = True

            'Excelオブジェクトの解放
            Marshal.ReleaseComObject(objExcelSheet)
            objExcelSheet = Nothing
            Marshal.ReleaseComObject(objExcelBook)
            objExcelBook = Nothing
            Marshal.ReleaseComObject(objExcelApp)
            objExcelApp = Nothing
            GC.Collect()
            Application.DoEvents()
        End Try

    End Sub
End Class
Public Class BackClolrText

    Sub NonCurrentTxt(ByVal txtName As TextBox)
        Dim clsDBNMessage As DBNMessage
        Try
            ' Color.Empty makes the box fall back to its default back colour, undoing CurrentTxt.
            txtName.BackColor = Color.Empty
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Critical(Err.Number, Err.Description, "テキスト・ボックスの初期化")
            clsDBNMessage = Nothing
        End Try
    End Sub
    Sub CurrentTxt(ByVal txtName As TextBox)
        Dim clsDBNMessage As DBNMessage
        Try
            ' Highlights the box and selects all its text, so typing replaces the whole value.
            txtName.BackColor = Color.GreenYellow
            txtName.SelectAll()
        Catch exc As Exception
            '例外のログ
            clsDBNMessage = New DBNMessage
            clsDBNMessage.Critical(Err.Number, Err.Description, "テキスト・ボックスの初期化")
            clsDBNMessage = Nothing
        End Try
    End Sub
End Class
