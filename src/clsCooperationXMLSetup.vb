Imports System.Xml
Public Class clsCooperationXMLSetup

#Region "メンバー"

    ''' <summary>
    ''' Loaded by Refresh and kept after construction.
    ''' </summary>
    Public memXmlDoc As System.Xml.XmlDocument

    ''' <summary>
    ''' Text of the connect-info child element; stays Nothing when the file has no such element.
    ''' </summary>
    Public memConnectInfo As String

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' New関数
    ''' </summary>
    ''' <param name="strXmlPath"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strXmlPath As String)
        'memXmlDocにXmlDocumentをインスタンス
        memXmlDoc = New XmlDocument()
        ' Construction does all the work: the file is created if absent, then loaded, and
        ' memConnectInfo is filled.
        Call Refresh(strXmlPath)

    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' 再読込を行う関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Refresh(ByVal strXmlPath As String)

        ' A missing file is first written as a root element with title and type attributes and no
        ' children, so a first run loads it and finds no connect info.
        If System.IO.File.Exists(strXmlPath) = False Then
            Call CreateXMLFile(strXmlPath)
        End If

        'XMLファイルの読込
        memXmlDoc.Load(strXmlPath)
        'ルート要素の取得
        Dim xmlnodRoot As XmlNode = memXmlDoc.DocumentElement
        Call SetupMember(xmlnodRoot)

    End Sub

    ''' <summary>
    ''' メンバーに値をセットする
    ''' </summary>
    ''' <param name="objXmlNode"></param>
    ''' <remarks></remarks>
    Private Sub SetupMember(ByVal objXmlNode As System.Xml.XmlNode)
        ' SelectNodes("*") yields only element children of the root, so the cast to XmlElement
        ' never meets text or comment nodes. If the connect-info element repeats, the last one
        ' wins.
        For Each xmlnodCurrent As XmlNode In objXmlNode.SelectNodes("*")
            Dim xmleCurrent As XmlElement = CType(xmlnodCurrent, XmlElement)
            ' 要素名の判断
            Select Case xmleCurrent.Name
                Case DBN_Const.ELEMENTCONNECTINFO
                    memConnectInfo = xmleCurrent.InnerText

            End Select
        Next

    End Sub

    ''' <summary>
    ''' XPath式を作成する。検索パスの深さはすべてobjekt.xmlの直下とする
    ''' </summary>
    ''' <param name="strSetupItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateXPath(ByVal strSetupItem As String) As String
        Return "/*[1]/" & strSetupItem
    End Function

    ''' <summary>
    ''' XML雛形を作成する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateXMLFile(ByVal strFileName As String)

        ' Writes the stub file in Shift-JIS with indented formatting.
        Dim objXmlTextWrite As New XmlTextWriter(strFileName, System.Text.Encoding.GetEncoding("Shift-Jis"))
        '改行とインデントを設定してボディを書式設定する
        objXmlTextWrite.Formatting = Formatting.Indented

        objXmlTextWrite.WriteStartDocument()
        objXmlTextWrite.WriteStartElement(DBN_Const.ELEMENTROOT)
        objXmlTextWrite.WriteAttributeString(DBN_Const.ATTRIBUTETITLE, DBN_Const.ATTRIBUTEROOTSETUPTITLENAME)
        objXmlTextWrite.WriteAttributeString(DBN_Const.ATTRIBUTETYPE, DBN_Const.ATTRIBUTEROOTTYPENAME)

        objXmlTextWrite.WriteEndElement()

        ' Close flushes the writer, so the Load in Refresh reads a finished file.
        objXmlTextWrite.Close()

    End Sub

#End Region

End Class
