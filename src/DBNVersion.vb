' Holds version, license type, license key and restriction text as plain public fields with no
' behaviour.
Option Explicit On 

Public Class DBNVersion
    Public strVersion As String                                 'バージョン
    Public strLicenseType As String                             'ライセンス(トライアル・アカデミック・商用)
    Public strLicenseKey As String                              'シリアル
    Public strWorning As String                                 '制限等
End Class
