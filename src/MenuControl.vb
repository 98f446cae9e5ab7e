Imports DBN2.DBN_Module
Public Class MenuControl

#Region "メソッド"

    ''' <summary>
    ''' Enables the three toolbar buttons while the shared session's P_DbStatus is True and disables
    ''' them when it is False. setMenu applies the same rule to three menu items, so calling both
    ''' keeps the toolbar and menu in step.
    ''' </summary>
    Public Sub SetToolBtn(ByVal tbbD As ToolBarButton, ByVal tbbE As ToolBarButton, ByVal tbbC As ToolBarButton)

        If gclsDBSession.P_DbStatus Then
            tbbD.Enabled = True
            tbbE.Enabled = True
            tbbC.Enabled = True
        ElseIf gclsDBSession.P_DbStatus = False Then
            tbbD.Enabled = False
            tbbE.Enabled = False
            tbbC.Enabled = False
        End If

    End Sub

    Public Sub setMenu(ByVal mnid02 As MenuItem, ByVal mniu01 As MenuItem, ByVal mniu02 As MenuItem)

        If gclsDBSession.P_DbStatus Then
            mnid02.Enabled = True
            mniu01.Enabled = True
            mniu02.Enabled = True
        ElseIf gclsDBSession.P_DbStatus = False Then
            mnid02.Enabled = False
            mniu01.Enabled = False
            mniu02.Enabled = False
        End If

    End Sub


#End Region
End Class
