''' <summary>
''' Splash form that starts fully transparent and sets its icon from DBN_ICON.ico beside the
''' executable when Check_File returns 1. Each Paint event reloads DBN_STARTUP.bmp, draws it with
''' white made transparent, and hands the form to ControlScrean.FormOpacity. It then asks
''' LicenceChk.NijuKido whether another instance is running and ends the whole process if it is.
''' Otherwise it starts timStartup, whose first tick closes the form. Any exception in the
''' constructor or Paint is reported through DBNMessage.Critical with Err.Number and
''' Err.Description.
''' </summary>
Public Class frmStartup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        Dim tmpOutFile As OutFile = Nothing 'OutFileクラス
        Dim tmpMsg As DBNMessage 'メッセージ

        Try
            '透過度を0にする
            Me.Opacity = 0

            'フォーム・アイコン作成
            tmpOutFile = New OutFile
            Dim intRet As Integer
            Dim strFileName As String = System.Windows.Forms.Application.StartupPath & "\DBN_ICON.ico"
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
        Catch ex As Exception
            'エラーが発生した場合

            tmpMsg = New DBNMessage
            tmpMsg.Critical(Err.Number, Err.Description, "起動画面の初期化")
            tmpMsg = Nothing
        End Try
    End Sub

    Private Sub frmStartup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        '起動画像の表示

        Dim ImageStartup As Bitmap = Nothing
        Dim tmpMsg As DBNMessage 'メッセージ

        Try
            '出力OBJ
            Dim objOutFile As OutFile = Nothing
            Dim intRet As Integer

            Dim strImageFile As String = System.Windows.Forms.Application.StartupPath & "\DBN_STARTUP.bmp" '画像ファイル

            '画像の存在を確認
            objOutFile = New OutFile
            intRet = objOutFile.Check_File(strImageFile)
            objOutFile = Nothing

            ' Any other return from Check_File leaves ImageStartup as Nothing, so nothing is drawn
            ' and TransparencyKey and BackColor keep their designer values.
            If intRet = 1 Then
                '存在した場合

                'ビットマップを作成
                ImageStartup = New Bitmap(strImageFile)

                '白色を透過色に設定
                ImageStartup.MakeTransparent(Color.White)

                'TransparencyKeyに同じ色を設定すると透過色にできる
                Me.TransparencyKey = Color.White
                '色を設定すると更に見た目が良くなる
                Me.BackColor = Color.White
            End If

            If Not ImageStartup Is Nothing Then
                'フォームに直接描画
                e.Graphics.DrawImage(ImageStartup, 0, 0)
                ' The bitmap is disposed right after drawing, so every repaint reads the file from
                ' disk again.
                ImageStartup.Dispose()
            End If

            ImageStartup = Nothing

            'フォームの透過度
            Dim frmCont As ControlScrean = New ControlScrean
            ' Because this runs inside Paint, the opacity call and the duplicate-start check below
            ' run again on every repaint until the timer closes the form.
            frmCont.FormOpacity(Me)
            frmCont = Nothing

            Dim objLicense As LicenceChk = New LicenceChk
            ' When NijuKido returns False, message 8004 is shown and End stops the application at
            ' once, so the timer is never enabled and later code does not run.
            If objLicense.NijuKido = False Then
                'TRUEでOKなのにFALSEと言う事は２重起動
                'メッセージ
                tmpMsg = New DBNMessage
                tmpMsg.Critical(8004, "DBナースの複数起動はできません。", "起動")
                tmpMsg = Nothing

                'アプリケーション強制終了
                End
            End If

            '起動時間設定
            timStartup.Enabled = True
            ' Enabled is set before Interval. With a 1 ms interval, the first tick comes as soon
            ' as the message loop handles timer messages after this paint.
            timStartup.Interval = 1
        Catch ex As Exception
            'エラーが発生した場合

            tmpMsg = New DBNMessage
            tmpMsg.Critical(Err.Number, Err.Description, "起動")
            tmpMsg = Nothing
        End Try
    End Sub

    Private Sub timStartup_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timStartup.Tick
        'タイマーの最後
        Me.BackgroundImage = Nothing
        ' Closing from the first tick keeps the splash on screen only for the paint and the checks
        ' above.
        Me.Close()
    End Sub

End Class
