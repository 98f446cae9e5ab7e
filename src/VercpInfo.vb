Imports System.Diagnostics
Public Class VercpInfo
    Public Function CpRight() As String

        Try
            'コピーライト
            Dim strFilePath As String
            strFilePath = Application.StartupPath() & "\DBN2.exe"
            Dim myFileVersionInfo As System.Diagnostics.FileVersionInfo
            myFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(strFilePath)
            'コピーライトの表示
            CpRight = myFileVersionInfo.CompanyName & myFileVersionInfo.ProductName & myFileVersionInfo.ProductVersion _
            & vbCr & vbLf _
            & myFileVersionInfo.LegalCopyright

        Catch objException As Exception
            Dim objMsg As New DBNMessage
            objMsg.Critical(Err.Number, Err.Description, "バージョン情報の取得")
            objMsg = Nothing
        End Try

    End Function
End Class
