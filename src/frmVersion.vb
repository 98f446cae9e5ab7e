''' <summary>
''' Version and license dialog that starts fully transparent and fills its labels from the shared
''' gclsDBNVersion object. It loads its icon and a mark image from files beside the executable only
''' when Check_File returns 1. The license text box is editable only while no license key is stored.
''' OK tries to register the typed key through License.Regist and copies the resulting key and type
''' back into gclsDBNVersion. Paint passes the form to ControlScrean.FormOpacity, and the link label
''' opens its own text through the shell.
''' </summary>
Public Class frmVersion
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        Dim tmpOutFile As OutFile = Nothing 'OutFileクラス
        Dim tmpMsg As DBNMessage
        Dim intRet As Integer
        Dim strFileName As String

        Try
            '透過度を0にする
            Me.Opacity = 0

            'バージョン情報表示
            Me.lblVersion.Text = gclsDBNVersion.strVersion
            Me.lblType.Text = gclsDBNVersion.strLicenseType
            'ライセンス
            With Me.txtLicense
                ' This empty-key test matches the one in btnOK_Click, so a disabled box also means
                ' OK skips registration.
                If gclsDBNVersion.strLicenseKey <> "" Then
                    '入っていればキーは編集不可
                    .Enabled = False
                Else
                    .Enabled = True
                End If
            End With

            Me.lblKeikoku.Text = gclsDBNVersion.strWorning

            'フォーム・アイコン作成
            tmpOutFile = New OutFile
            strFileName = System.Windows.Forms.Application.StartupPath & "\DBN_ICON.ico"
            intRet = tmpOutFile.Check_File(strFileName)
            If intRet = 1 Then
                '存在していた場合
                'アイコンファイルからアイコンを作成する
                Me.Icon = New Icon(strFileName)
            End If
            '後処理
            tmpOutFile = Nothing
            intRet = Nothing
            strFileName = Nothing


            'マーク
            tmpOutFile = New OutFile
            ' The mark file is an .ico, but it is loaded as a Bitmap into pctImage.
            strFileName = System.Windows.Forms.Application.StartupPath & "\DBN_MARK.ico"
            intRet = tmpOutFile.Check_File(strFileName)
            If intRet = 1 Then
                '存在していた場合
                'マーク画像を読み込む
                Me.pctImage.Image = New Bitmap(strFileName)
            End If
            '後処理
            tmpOutFile = Nothing
            intRet = Nothing
            strFileName = Nothing

        Catch ex As Exception
            'エラーが発生した場合

            tmpMsg = New DBNMessage
            tmpMsg.Critical(Err.Number, Err.Description, "バージョン画面の初期化")
            tmpMsg = Nothing
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'OKボタン・click

        Try
            'ライセンスチェック
            If gclsDBNVersion.strLicenseKey <> "" Then
                'キーが入っていればスルー
                Exit Try
            End If

            'ライセンス処理
            Dim objLicense As License = New License
            ' Registration uses the raw text of txtLicense. A False result only shows message 8003
            ' and does not stop the steps below.
            If objLicense.Regist(Me.txtLicense.Text) = False Then
                '登録で来なかった場合

                'ライセンス購入の警告
                Dim tmpMassage As DBNMessage = New DBNMessage
                tmpMassage.Critical(8003, "ライセンスをご購入ください。", "起動")
                tmpMassage = Nothing
            End If

            '結果の反映
            gclsDBNVersion.strLicenseKey = objLicense.LicenseKey
            gclsDBNVersion.strLicenseType = objLicense.LicenseType
            objLicense = Nothing

        Finally
            '画面クローズ
            Me.Close()
        End Try

    End Sub

    '透明度----------------------------------------------------------------------
    Private Sub frmVersion_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        'フォームの透過度
        Dim frmCont As ControlScrean = New ControlScrean
        ' This runs on every repaint of the dialog, not only the first one.
        frmCont.FormOpacity(Me)
        frmCont = Nothing
    End Sub

    Private Sub lnkDBNurse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkDBNurse.Click
        'ホームページ表示

        Try
            ' The link label's text itself is passed to Process.Start, so the shell opens whatever
            ' that text names. Failures are shown as an Exclamation message, not a Critical one.
            System.Diagnostics.Process.Start(Me.lnkDBNurse.Text)
        Catch ex As Exception
            Dim tmpMassage As DBNMessage
            tmpMassage = New DBNMessage()
            tmpMassage.Exclamation(Err.Number, Err.Description, "HP表示")
            tmpMassage = Nothing
        End Try

    End Sub

End Class
