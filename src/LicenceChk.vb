Imports System.Diagnostics
Public Class LicenceChk

#Region "多重起動のチェック"
    ''' <summary>
    ''' Returns True when this is the only running process with this executable's process name. The
    ''' lookup includes the current process, so two running copies give an array upper bound of 1
    ''' and a False result.
    ''' </summary>
    Public Function NijuKido() As Boolean
        Dim blnChk As Boolean
        Try
            '自分自身のプロセス情報を取得
            Dim nowProcessName As String
            nowProcessName = System.Diagnostics.Process.GetCurrentProcess.ProcessName
            '自分のプロセスと同じプロセス名を持つプロセスを検索
            Dim arProcess() As Process
            arProcess = Process.GetProcessesByName(nowProcessName)
            If UBound(arProcess) > 0 Then
                'すでに起動している場合
                blnChk = False
            Else
                '起動していない場合
                blnChk = True
            End If
        Catch objException As Exception
            ' If the lookup throws, a critical message is shown and the Boolean default, False, is
            ' returned.
            Dim objMsg As New DBNMessage
            objMsg.Critical(Err.Number, Err.Description, "起動")
            objMsg = Nothing
        End Try

        Return blnChk

    End Function
#End Region
End Class
