Imports System.IO
Public Class License

#Region "プロパティー（Public）"

    ' ################
    ' #  ライセンス  #
    ' ################

    ''' <summary>
    ''' プロダクトID
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property LicenseKey() As String
        Get
            ' Holds the text as stored, still encrypted, whether read from the file or passed to
            ' Regist; Check empties it when the key is invalid.
            Return strLicenseKey
        End Get
    End Property

    ''' <summary>
    ''' プロダクトID
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property LicenseType() As String
        Get
            ' Set only by Check: a corporate or personal label for a valid key, otherwise the
            ' trial text with the days left or the expiry wording.
            Return strLicenseType
        End Get
    End Property

#End Region

#Region "プロパティー（Private）"

    'ライセンスキー
    Private strLicenseKey As String
    'ライセンス種別
    Private strLicenseType As String
    'トライアル開始日
    Private datBeginDate As DateTime
    'トライアルの日数が残り何日か
    Private intLimit As Integer

#End Region

#Region "スタータス"

    ''' <summary>
    ''' Reads the license XML into the private fields. The key element is kept as stored, and the
    ''' trial-start element is decrypted into datBeginDate. If the file is missing, or the date
    ''' cannot be decrypted and parsed, a critical message is shown and the constructor returns
    ''' early with the fields unset. LicenseType stays empty until Check runs.
    ''' </summary>
    Public Sub New()
        Dim blnChk As Boolean = True

        Dim xdcDoc As New System.Xml.XmlDocument()

        'ライセンスファイルがぶっ壊れている場合
        If System.IO.File.Exists(DBN_Const.LICENSE_FILE_NAME) <> blnChk Then

            '不正な改変をされた場合の対処で

            Dim objMsg As New DBNMessage
            '致命的エラーの処理
            objMsg.Critical(8001, "重大なエラーが発生しました。", "起動")
            objMsg = Nothing
            Exit Sub

        End If

        'ファイルを開く
        xdcDoc.Load(DBN_Const.LICENSE_FILE_NAME)
        '最上位ノードを取得
        Dim xndRoot As System.Xml.XmlNode = xdcDoc.DocumentElement
        '子ノードを取得
        Dim xndChildNode As System.Xml.XmlElement

        '子ノードからそれぞれの要素を読み込む
        For Each xndChildNode In xndRoot.ChildNodes

            ' 要素
            Dim xdeCurrent As System.Xml.XmlElement = xndChildNode
            Select Case xdeCurrent.Name

                Case DBN_Const.ELEMENT_LICENSEKEY
                    strLicenseKey = xdeCurrent.InnerText

                Case DBN_Const.ELEMENT_TRIALBEGINDATE

                    'トライアルの開休日が改変されていた場合
                    Try
                        ' A Base64 or decryption failure in myDecrypt and a CDate failure both end
                        ' in this Catch.
                        datBeginDate = CDate(myDecrypt(xdeCurrent.InnerText))
                    Catch ex As Exception
                        '不正な改変をされた場合の対処で

                        Dim objMsg As New DBNMessage
                        '致命的エラーの処理
                        objMsg.Critical(8002, "重大なエラーが発生しました。", "起動")
                        objMsg = Nothing
                        Exit Sub
                    End Try

                    ' 初期日付であれば、トライアル期間のカウントを開始する。
                    If datBeginDate = CDate(DBN_Const.TRIAL_INITIAL_DATE) Then
                        ' トライアル開始日を今日の日付に変更し、暗号化して書き込む。
                        datBeginDate = Today.Date
                        ' The placeholder start date means the trial has not begun. Today's date
                        ' replaces it, is encrypted into the same element, and the whole file is
                        ' saved at once, so later runs count from this saved date.
                        xdeCurrent.InnerText = myEncrypt(CStr(datBeginDate))
                        xdcDoc.Save(DBN_Const.LICENSE_FILE_NAME)
                    End If

            End Select

            xdeCurrent = Nothing
        Next

        xndChildNode = Nothing
        xndRoot = Nothing
        xdcDoc = Nothing

    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' ライセンスキーの正当性チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Check() As Boolean
        Dim blnChk As Boolean = True
        Dim blnReturn As Boolean

        ' パースした結果で、登録済みのキーとの合致を試みる。
        ' ProductId と同じ操作
        Dim strDecryptedKey As String
        ' Decryption errors, and keys too short for Substring(0, 4) or Substring(6, 1), throw into
        ' the Catch and count as invalid.
        Try
            strDecryptedKey = myDecrypt(strLicenseKey)
            Dim strTemp As String = strDecryptedKey

            ' キーの４バイトが不適合な場合（"PSNL", "CORP"以外）
            If strTemp.Substring(0, 4) <> DBN_Const.LICENSE_KEY Then
                blnReturn = False
            ElseIf strTemp.Substring(0, 4) = DBN_Const.LICENSE_KEY Then

                Dim strLicenseKeyLicenseType As String
                ' The first four characters must match LICENSE_KEY, and the seventh character
                ' (index 6) picks the corporate or personal type; any other character is rejected.
                strLicenseKeyLicenseType = strTemp.Substring(6, 1)

                ' キーの２バイトが"Ｃ"の場合
                If strLicenseKeyLicenseType = DBN_Const.LICENSE_TYPE_KEY_CORP Then
                    strLicenseType = DBN_Const.LICENSE_TYPE_CORP
                    blnReturn = True

                    ' キーの２バイトが"Ｐ"の場合
                ElseIf strLicenseKeyLicenseType = DBN_Const.LICENSE_TYPE_KEY_PSNL Then
                    strLicenseType = DBN_Const.LICENSE_TYPE_PSNL
                    blnReturn = True
                Else
                    blnReturn = False
                End If


            End If

        Catch ex As Exception
            'ここにキーでない長すぎるライセンスキーの場合の処理
            blnReturn = False
        End Try

        ' 合致しない場合はトライアル期間までの残り日数を計算する。
        ' トライアル期間内なら単に期間をセットする。
        ' それでも期間外なら、期間外であることを示す文字をセットする。

        If blnReturn <> blnChk Then
            ' An invalid key is cleared here, so after a rejected Regist the field is empty.
            strLicenseKey = ""

            ' With a trial period of P days, a trial begun 10 days ago gives P - 10. Today has no
            ' time part, so the count is in whole days. Zero still shows as days left; only
            ' negative values mark the trial expired.
            intLimit = (datBeginDate.AddDays(DBN_Const.TRIAL_PERIOD).Subtract(Today)).Days
            If intLimit < 0 Then
                strLicenseType = DBN_Const.LICENSE_TYPE_TRIL.Replace("%s", "期限切れ")
            Else
                strLicenseType = DBN_Const.LICENSE_TYPE_TRIL.Replace("%s", "残り" & intLimit & "日")
            End If
        End If

        Check = blnReturn
    End Function

    ''' <summary>
    ''' ライセンスファイルに登録
    ''' </summary>
    ''' <param name="strRegistedKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Regist(ByVal strRegistedKey As String) As Boolean
        ' Check reads strLicenseKey, so the candidate is stored there first. On success the file
        ' is reloaded from disk and the candidate text is written into the license key element.
        Dim blnChk As Boolean = True
        Dim xdcDoc As New System.Xml.XmlDocument()

        Dim blnReturn As Boolean = True

        ' 情報の収拾
        strLicenseKey = strRegistedKey

        ' キーの検証

        If Check() = blnChk Then
            ' キーの保存
            xdcDoc.Load(DBN_Const.LICENSE_FILE_NAME)
            '最上位ノードを取得
            Dim xndRoot As System.Xml.XmlNode = xdcDoc.DocumentElement
            '子ノードを取得
            Dim xndChildNode As System.Xml.XmlElement

            '子ノードからそれぞれの要素を読み込む
            For Each xndChildNode In xndRoot.ChildNodes

                ' 要素名の判断
                If xndChildNode.Name = DBN_Const.ELEMENT_LICENSEKEY Then
                    xndChildNode.InnerText = strLicenseKey
                    xdcDoc.Save(DBN_Const.LICENSE_FILE_NAME)
                    ' Only the first key element is updated, and the file is saved once.
                    Exit For
                End If

            Next

            xndChildNode = Nothing
            xndRoot = Nothing
            xdcDoc = Nothing

        Else
            ' 正当なキーでない場合。
            ' 元のトライアル状態にキーの値を戻す。
            ' 正当なキーでないのに残り日数が正でない場合は登録を受け付けない。
            If intLimit < 0 Then
                ' An invalid key returns False only when the intLimit just set by Check is
                ' negative; otherwise the result stays True and nothing is written.
                blnReturn = False
                Regist = blnReturn
                Exit Function
            Else

            End If
        End If

        Regist = blnReturn

    End Function

    ''' <summary>
    ''' ライセンスキー登録を解除する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UnRegist() As Boolean
        UnRegist = True
    End Function


#Region "暗号化"

    ''' <summary>
    ''' 暗号化処理。末尾の２連続イコールを削除する。
    ''' </summary>
    ''' <param name="strPlainText">暗号化する文字列</param>
    ''' <returns>暗号化された文字列</returns>
    ''' <remarks></remarks>
    Private Function myEncrypt(ByVal strPlainText As String) As String
        ' Empty input returns Nothing without encrypting.
        If strPlainText = "" Then
            Exit Function
        End If

        Dim strRet As String = gclsCrypt.EncryptString(strPlainText)
        ' The last two characters of the Base64 text are dropped before storing. A one-block
        ' result is 24 characters ending in "==", and this trimming removes those two characters.
        Return strRet.Substring(0, strRet.Length - 2)

    End Function

    ''' <summary>
    ''' 暗号を日付表示用に復号する。
    ''' </summary>
    ''' <param name="strEncryptedText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function myDecrypt(ByVal strEncryptedText As String) As String
        If strEncryptedText = "" Then
            Exit Function
        End If

        ' "==" is appended back before decoding, so both the trial date and the license key are
        ' expected in the trimmed form that myEncrypt produces.
        Return gclsCrypt.DecryptString(strEncryptedText & "==")

    End Function

#End Region

#End Region

End Class
