''' <summary>
''' 暗号化クラス
''' </summary>
''' <remarks></remarks>
Public Class clsEncryption

#Region "メンバー"

    ''' <summary>
    '''  暗号化クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private memRijndael As System.Security.Cryptography.RijndaelManaged

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The key and IV come from fixed UTF-8 constants, so every instance produces the same
        ' ciphertext for the same text, and values saved in one run decrypt in the next. Their
        ' byte lengths must be sizes Rijndael accepts, or these setters throw.
        memRijndael = New System.Security.Cryptography.RijndaelManaged()
        '初期化ベクトルの設定
        memRijndael.IV() = System.Text.Encoding.UTF8.GetBytes(DBN_Const.COMMONIV)
        '共通鍵の設定
        memRijndael.Key() = System.Text.Encoding.UTF8.GetBytes(DBN_Const.COMMONKEY)

    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' LTRMを暗号化する
    ''' </summary>
    ''' <param name="strEncrypt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EncryptString(ByVal strEncrypt As String) As String
        'バイト変換
        Dim encryptBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(strEncrypt)
        Dim encryptedBytes As Byte()
        Dim ms As New System.IO.MemoryStream()
        Dim cs As System.Security.Cryptography.CryptoStream
        ' Text is converted to UTF-8, passed through a CryptoStream into memory, and returned as
        ' Base64. With the default 16-byte block and padding, a 5-byte input becomes one 16-byte
        ' block and 24 Base64 characters.
        Dim enc As System.Security.Cryptography.ICryptoTransform = memRijndael.CreateEncryptor()
        cs = New System.Security.Cryptography.CryptoStream( _
                 ms, enc, System.Security.Cryptography.CryptoStreamMode.Write)
        cs.Write(encryptBytes, 0, encryptBytes.Length)
        ' FlushFinalBlock writes the padded last block, so ToArray must come after it or the
        ' output would be incomplete.
        cs.FlushFinalBlock()

        encryptedBytes = ms.ToArray()
        cs.Close()
        ms.Close()

        Return System.Convert.ToBase64String(encryptedBytes)

    End Function

    ''' <summary>
    ''' LTRMを復号化する
    ''' </summary>
    ''' <param name="strDecrypt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DecryptString(ByVal strDecrypt As String) As String
        'バイト変換
        Dim encryptedBytes As Byte() = System.Convert.FromBase64String(strDecrypt)
        ' Non-Base64 input throws here, and a wrong key or broken padding throws while reading;
        ' the caller is left to catch either.
        Dim ms As New System.IO.MemoryStream(encryptedBytes)
        Dim cs As System.Security.Cryptography.CryptoStream
        Dim dec As System.Security.Cryptography.ICryptoTransform = memRijndael.CreateDecryptor()
        cs = New System.Security.Cryptography.CryptoStream(ms, _
                 dec, System.Security.Cryptography.CryptoStreamMode.Read)
        ' UTF-8 here matches the encoding EncryptString used.
        Dim sr As New System.IO.StreamReader(cs, System.Text.Encoding.UTF8)
        Dim strDecrypted As String = sr.ReadToEnd()

        sr.Close()
        cs.Close()
        ms.Close()

        Return strDecrypted

    End Function

#End Region

End Class
