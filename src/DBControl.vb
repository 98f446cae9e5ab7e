Imports DBN2.DBN_Module
Public Class DBControl

#Region "メンバー"

#End Region

#Region "メソッド"

    ''' <summary>
    ''' Copies the version, instance name and user name from the shared gclsDBSession into the three
    ''' status bar panels, then sizes each panel to fit its text. Any exception is shown as a
    ''' warning through DBNMessage and does not reach the caller.
    ''' </summary>
    Public Sub DbLogin(ByVal pnlVersion As StatusBarPanel, ByVal pnlDBName As StatusBarPanel, ByVal pnlUName As StatusBarPanel)

        Try
            pnlVersion.Text = gclsDBSession.P_Version
            pnlDBName.Text = gclsDBSession.P_InstName
            pnlUName.Text = gclsDBSession.P_UserName
            pnlVersion.AutoSize = StatusBarPanelAutoSize.Contents
            pnlDBName.AutoSize = StatusBarPanelAutoSize.Contents
            pnlUName.AutoSize = StatusBarPanelAutoSize.Contents

        Catch ex As Exception
            'エラーの時

            Dim objMsg As New DBNMessage
            objMsg.Exclamation(Err.Number, Err.Description, "バージョン表示")
            objMsg = Nothing
        End Try


    End Sub

#End Region
End Class
