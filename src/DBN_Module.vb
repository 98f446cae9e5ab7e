Option Strict On
Option Explicit On
''   DBN用のモジュールソースです。
''
Module DBN_Module
    Public gclsDBSession As New OraDBSession          ''接続管理
    ''' <summary>
    ''' These four fields start as Nothing and must be assigned elsewhere before use, unlike the New
    ''' fields around them.
    ''' </summary>
    Public gclsXMLTree As clsCooperationXMLTree       ''XML作成クラス
    Public gclsXMLListLogin As clsCooperationXMLList  ''ログインリスト
    Public gclsXMLListSetting As clsCooperationXMLList ''ログインリスト
    Public gclsSetup As clsCooperationXMLSetup        ''セットアップリスト
    Public gclsCrypt As New clsEncryption              ''暗号化クラス
    Public gclsDBNVersion As New DBNVersion              ''DBNバージョン情報


    Sub Main()
        Dim DBNStartWindow As New frmStartup
        Dim DBNMainForm As New frmMain
        Dim Btmp As Boolean


#Region "フォームを表示"
        ''フォームを表示
        ''
        DBNStartWindow.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        DBNStartWindow.Dispose()                ' 追加 2010/09/16
        DBNStartWindow = Nothing                ' 追加 2010/09/16

        'Version情報を取得
        Dim vercp As New VercpInfo
        gclsDBNVersion.strVersion = vercp.CpRight()
        gclsDBNVersion.strWorning = "この製品は、日本国著作権法および国際条約により保護されています。" & vbLf _
                                & "この製品の全部または一部を無断で複製したり、無断で複製物を" & vbLf _
                                & "頒布すると、著作権の侵害となりますのでご注意ください。"
        vercp = Nothing

        ' 追加 2010/09/16
#Region "ライセンス・チェック"
        Dim ws As License
        ws = New License
        'メインフォーム表示前にライセンスをチェックする
        'チェックでエラーならバージョン情報を表示する。
        With ws
            Btmp = .Check
            gclsDBNVersion.strLicenseKey = .LicenseKey
            gclsDBNVersion.strLicenseType = .LicenseType
            If Btmp = False Then
                Dim DBNVerInfoDrm As New frmVersion
                With DBNVerInfoDrm
                    .ShowInTaskbar = True
                    .Text = "[DBナース] - ライセンス登録"
                    .ShowDialog()
                End With
            End If
        End With
        ws = Nothing
#End Region
#End Region

        'データベース接続解除
        gclsDBSession.P_DbStatus = False

        'メインフォーム実行
        System.Windows.Forms.Application.Run(DBNMainForm)

    End Sub

End Module
