''' <summary>
''' Holds one file path and its whole text. The constructor sets the path, Load reads the file into
''' strContents in the system default encoding, and Save overwrites the file with strContents in
''' that same encoding.
''' </summary>
Public Class ExtFile

#Region "プロパティー（Public）"

    Public strName As String
    Public strContents As String

#End Region

#Region "スタータス"

    Public Sub New(ByVal strFileName As String)

        Me.strName = strFileName

    End Sub

#End Region

#Region "メソッド（Public）"

    Public Sub Load()

        Dim sr As New System.IO.StreamReader(strName, System.Text.Encoding.Default)
        Me.strContents = sr.ReadToEnd()


        sr.Close()
        sr = Nothing

    End Sub

    Public Sub Save()

        Dim sw As New System.IO.StreamWriter(strName, False, System.Text.Encoding.Default)
        sw.Write(strContents)

        sw.Close()
        sw = Nothing

    End Sub

#End Region

End Class
