' Keeps a ListView of saved logins in step with an XML file whose document element holds one entry
' element per login. Each entry has alias, host string, user name and encrypted password children.
' The constructor creates the shared XmlDocument and calls Refresh, which loads the file (writing
' an empty one first if it is missing) and rebuilds the list. Each add, update, delete or move
' changes the in-memory document and the ListView together, then saves to DBN_Const.LISTFILENAME.
' Rows are matched to entries only by position, so row n must stay child n of the document
' element; SelectList copies the chosen entry into the public fields.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Text
Imports System.IO

Public Class clsCooperationXMLList

#Region "メンバー宣言"
    ''' <summary>
    ''' Loaded by Refresh and shared by every other method, so it must hold a loaded file before any
    ''' list method is called.
    ''' </summary>
    Public memXmlDoc As System.Xml.XmlDocument   'XMLデータドキュメント
    ''' <summary>
    ''' These four fields are filled by SelectList, and all become empty strings when the item has
    ''' no matching XML entry; the password is stored here after DecryptString.
    ''' </summary>
    Public memAlies As String                   'ログイン用ユーザーエイリアス
    Public memHostString As String                   'ログイン用ユーザーホストストリング
    Public memUserName As String                   'ログイン用ユーザーユーザーネーム
    Public memPassWord As String                   'ログイン用ユーザーパスワード
#End Region

#Region "クラスコンストラクタ"
    ''' <summary>
    ''' クラスコンストラクタ
    ''' </summary>
    ''' <param name="strXmlPath">XMLファイルパス</param>
    ''' <param name="lstLogin">読み込むリスト</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strXmlPath As String, ByVal lstLogin As ListView)
        MyBase.New()
        memXmlDoc = New XmlDocument             'XMLドキュメント作成
        memXmlDoc.XmlResolver = Nothing         '外部エンティティを解決しない
        ' Refresh loads into memXmlDoc, so the document has to be created before this call.
        Call Refresh(strXmlPath, lstLogin)    '更新
    End Sub
#End Region

#Region "リスト更新"
    ''' <summary>
    ''' エイリアスリスト更新
    ''' </summary>
    ''' <param name="lstLogin">読み込み対象のリスト</param>
    ''' <remarks></remarks>
    Public Sub Refresh(ByVal strXmlPath As String, ByVal lstLogin As ListView)
        ' Index counts the rows added in this call, and the list is cleared just before, so it
        ' always equals the new item's position when its subitems are added.
        Dim Index As Integer = 0
        'XMLファイル存在チェック
        lstLogin.Items.Clear()
        ' A missing file is first written as an empty root so Load always finds a document; a file
        ' with no entries gives an empty list.
        If System.IO.File.Exists(strXmlPath) = False Then  '存在しない場合
            Call CreateXMLFile(strXmlPath)        'XMLファイルの作成
        End If

        memXmlDoc.Load(strXmlPath)              'ファイルを読み込み

        '一番上のルートフォルダを記録
        Dim rootNode As XmlNode = memXmlDoc.DocumentElement

        ' The loop variable reuses rootNode, so each pass visits one entry element in document
        ' order; row n therefore maps to child n of the document element, which CreateXPath relies
        ' on.
        For Each rootNode In rootNode.ChildNodes
            ' Columns are filled by element name: alias as the item text, then host string and
            ' user name as subitems; the password is not shown.
            lstLogin.Items.Add(rootNode.SelectSingleNode(DBN_Const.ELEMENTALIES).InnerText)
            lstLogin.Items(Index).SubItems.Add(rootNode.SelectSingleNode(DBN_Const.ELEMENTHOSTSTRING).InnerText)
            lstLogin.Items(Index).SubItems.Add(rootNode.SelectSingleNode(DBN_Const.ELEMENTUSERNAME).InnerText)
            Index = Index + 1
        Next
    End Sub
#End Region

#Region "リストクリック後処理"
    ''' <summary>
    ''' リストクリック後処理
    ''' </summary>
    ''' <param name="objListItem"></param>
    ''' <remarks></remarks>
    Public Sub SelectList(ByVal objListItem As ListViewItem)
        Dim XmlNode As XmlNode

        ' Nothing comes back when the row's position has no XML child, which takes the Else branch
        ' and clears every field.
        XmlNode = SearchXMLForList(objListItem)
        If XmlNode IsNot Nothing Then
            ' Children are read by position, not by name, so this depends on the order
            ' CreateListItem appends them: alias, host string, user name, password.
            memAlies = XmlNode.ChildNodes(0).InnerText
            memHostString = XmlNode.ChildNodes(1).InnerText
            memUserName = XmlNode.ChildNodes(2).InnerText
            memPassWord = gclsCrypt.DecryptString(XmlNode.ChildNodes(3).InnerText)
        Else
            memAlies = ""
            memHostString = ""
            memUserName = ""
            memPassWord = ""
        End If
    End Sub
#End Region

#Region "リストアイテム作成"
    ''' <summary>
    ''' リスト追加処理
    ''' </summary>
    ''' <param name="lstUser">リストビュー</param>
    ''' <param name="strAlies">追加するエイリアス</param>
    ''' <param name="strUserName">追加するユーザーネーム</param>
    ''' <param name="strPassWord">追加するパスワード</param>
    ''' <remarks></remarks>
    Public Sub CreateListItem(ByVal lstUser As ListView, ByVal strAlies As String, ByVal strUserName As String, ByVal strPassWord As String, ByVal strHostString As String)
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        Dim newAliesElement As XmlElement 'エイリアス
        Dim newUserElement As XmlElement  'ユーザー名
        Dim newPassElement As XmlElement  'パスワード
        Dim newHostStringElement As XmlElement  'ホストストリング
        Dim newInfoElement As XmlElement 'インフォ
        Dim Index As Integer

        ' The entry element and its four children are built and filled before anything is attached
        ' to the document.
        newInfoElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTUSERINFO)       'XMLノード作成
        newAliesElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTALIES)
        newUserElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTUSERNAME)
        newPassElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTPASSWORD)
        newHostStringElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTHOSTSTRING)

        newAliesElement.InnerText = strAlies
        newUserElement.InnerText = strUserName
        ' Only the output of EncryptString is written into the XML.
        newPassElement.InnerText = gclsCrypt.EncryptString(strPassWord)
        newHostStringElement.InnerText = strHostString

        ' Append order fixes the child positions SelectList reads by index (0 alias, 1 host
        ' string, 2 user name, 3 password), which is not this method's parameter order.
        newInfoElement.AppendChild(newAliesElement)
        newInfoElement.AppendChild(newHostStringElement)
        newInfoElement.AppendChild(newUserElement)
        newInfoElement.AppendChild(newPassElement)

        ' The entry goes last under the document element and the row goes last in the ListView, so
        ' both end up at the same position.
        XmlNode.AppendChild(newInfoElement)

        lstUser.Items.Add(strAlies)

        '参照した要素を末尾に入れるようになっている為、一番下を更新する

        Index = lstUser.Items.Count - 1                       '追加したノードを選択
        lstUser.Items(Index).SubItems.Add(strHostString)
        lstUser.Items(Index).SubItems.Add(strUserName)

        ' Saved to the fixed list file name rather than to the path given to Refresh.
        memXmlDoc.Save(DBN_Const.LISTFILENAME)  '保存
    End Sub
#End Region

#Region "リスト更新処理"
    ''' <summary>
    ''' リスト更新処理
    ''' </summary>
    ''' <param name="lstUser">リストビュー</param>
    ''' <param name="strAlies">追加するエイリアス</param>
    ''' <param name="strUserName">追加するユーザーネーム</param>
    ''' <param name="strPassWord">追加するパスワード</param>
    ''' <remarks></remarks>
    Public Sub UpdateListItem(ByVal lstUser As ListView, ByVal strAlies As String, ByVal strUserName As String, ByVal strPassWord As String, ByVal strHostString As String)
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        ' With no row selected the user is warned and nothing changes.
        If lstUser.SelectedIndices.Count = 0 Then
            Call Message.Exclamation(9035, "リストを選択してください。", "リスト更新")
            Exit Sub
        End If

        ' Answering No returns before anything is written.
        If (Message.Question("選択中のユーザー情報を更新します。" & ControlChars.CrLf & "よろしいですか？", MsgBoxStyle.DefaultButton2) = MsgBoxResult.No) Then
            Exit Sub
        End If

        XmlNode = SearchXMLForList(lstUser.SelectedItems(0))

        ' Elements are found by name here, so their order inside the entry does not matter for
        ' this update.
        XmlNode.SelectSingleNode(DBN_Const.ELEMENTALIES).InnerText = strAlies
        XmlNode.SelectSingleNode(DBN_Const.ELEMENTHOSTSTRING).InnerText = strHostString
        XmlNode.SelectSingleNode(DBN_Const.ELEMENTUSERNAME).InnerText = strUserName
        XmlNode.SelectSingleNode(DBN_Const.ELEMENTPASSWORD).InnerText = gclsCrypt.EncryptString(strPassWord)

        ' Subitem 0 is the item text itself, so these three match the alias, host string and user
        ' name columns built by Refresh.
        lstUser.SelectedItems(0).SubItems(0).Text = strAlies
        lstUser.SelectedItems(0).SubItems(1).Text = strHostString
        lstUser.SelectedItems(0).SubItems(2).Text = strUserName
        memXmlDoc.Save(DBN_Const.LISTFILENAME)  '保存

    End Sub
#End Region

#Region "リスト削除処理"
    ''' <summary>
    ''' リスト削除処理
    ''' </summary>
    ''' <param name="lstUser">リストビュー</param>
    ''' <remarks></remarks>
    Public Sub DeleteListItem(ByVal lstUser As ListView)
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        If lstUser.SelectedIndices.Count = 0 Then
            Call Message.Exclamation(9035, "リストを選択してください。", "リスト削除")
            Exit Sub
        End If

        If (Message.Question("選択中のユーザー情報を削除します。" & ControlChars.CrLf & "よろしいですか？", MsgBoxStyle.DefaultButton2) = MsgBoxResult.No) Then
            Exit Sub
        End If
        ' Removing the entry and its row together shifts every later XML child and every later row
        ' up by one, so positions stay aligned.
        XmlNode = SearchXMLForList(lstUser.SelectedItems(0)) '選択中のノードのXmlノードを取得
        Dim ParentXmlNode As XmlNode = XmlNode.ParentNode

        ParentXmlNode.RemoveChild(XmlNode)
        lstUser.SelectedItems(0).Remove()  'リストから削除

        memXmlDoc.Save(DBN_Const.LISTFILENAME)  '保存

    End Sub

    ''' <summary>
    ''' ノードとリンクしているXMLノードを取得
    ''' </summary>
    ''' <param name="objListItem">選択するノード</param>
    ''' <returns>関連するXMLノード</returns>
    ''' <remarks></remarks>
    Private Function SearchXMLForList(ByVal objListItem As ListViewItem) As XmlNode
        Dim returnXmlNode As XmlNode
        Dim strXPath As String = CreateXPath(objListItem)
        ' Item(0) on an empty result gives Nothing, which is passed on so callers can tell that no
        ' entry matched.
        returnXmlNode = memXmlDoc.SelectNodes(strXPath).Item(0) 'XPATHをキーに検索

        If returnXmlNode Is Nothing Then
            Return Nothing
        Else
            Return returnXmlNode
        End If
    End Function

    ''' <summary>
    ''' ノードをパースする
    ''' </summary>
    ''' <param name="objListItem">選択するノード</param>
    ''' <returns>戻り値のXPath</returns>
    ''' <remarks></remarks>
    Private Function CreateXPath(ByVal objListItem As ListViewItem) As String
        'ルートは全ての親、また要素は1からの番号で指定
        Dim returnXPath As String = "/*[1]" & "/*[" & (objListItem.Index + 1) & "]" 'パラメータを設定
        Return returnXPath
    End Function
#End Region

#Region "リストノード移動処理"
    ''' <summary>
    ''' リストノード移動処理
    ''' </summary>
    ''' <param name="lstUser">リストビュー</param>
    ''' <remarks></remarks>
    Public Sub MoveListItem(ByVal lstUser As ListView, ByVal strMove As String)
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode


        If lstUser.SelectedIndices.Count = 0 Then
            Call Message.Exclamation(9035, "リストを選択してください。", "リスト移動")
            Exit Sub
        End If
        Dim Index As Integer
        ' Index is kept so the moved row can be reselected after Refresh rebuilds the list.
        Index = lstUser.SelectedItems(0).Index

        Select Case strMove
            Case DBN_Const.UPSTRING
                ' Moving up from the first row or down from the last has nowhere to go, so these
                ' cases return before touching the XML.
                If Index = 0 Then
                    Exit Sub
                End If
            Case DBN_Const.DOWNSTRING
                If Index + 1 >= lstUser.Items.Count Then
                    Exit Sub
                End If
        End Select

        XmlNode = SearchXMLForList(lstUser.SelectedItems(0)) 'Xmlノードを取得

        '該当頂点がない時、終了
        If XmlNode Is Nothing Then
            Exit Sub
        End If

        '要素の並び順を更新

        Select Case strMove
            Case DBN_Const.UPSTRING
                ' InsertBefore takes the node out of its current place before inserting it, so
                ' this swaps it with its previous sibling; InsertAfter below swaps it with the
                ' next one.
                XmlNode.ParentNode.InsertBefore(XmlNode, XmlNode.PreviousSibling)
            Case DBN_Const.DOWNSTRING
                XmlNode.ParentNode.InsertAfter(XmlNode, XmlNode.NextSibling)
        End Select
        ' Rows are not moved by hand: the document is saved, the whole list is rebuilt from the
        ' file, and then the row at Index - 1 or Index + 1 is selected.
        memXmlDoc.Save(DBN_Const.LISTFILENAME)  '保存
        'リストを更新する
        Refresh(DBN_Const.LISTFILENAME, lstUser)
        '元々選択されていたアイテムを再選択
        Select Case strMove
            Case DBN_Const.UPSTRING
                lstUser.Items(Index - 1).Selected = True
            Case DBN_Const.DOWNSTRING
                lstUser.Items(Index + 1).Selected = True
        End Select
    End Sub
#End Region

#Region "ファイルを作成する"
    ''' <summary>
    ''' ファイル作成処理
    ''' </summary>
    ''' <param name="strFileName">作成するファイル名</param>
    ''' <remarks></remarks>
    Private Sub CreateXMLFile(ByVal strFileName As String)
        ' Writes a Shift-JIS file holding only the XML declaration and an empty root element whose
        ' title and type attributes come from constants.
        Dim writer As New XmlTextWriter(strFileName, Encoding.GetEncoding("Shift-Jis"))

        writer.Formatting = Formatting.Indented
        'ドキュメント開始
        writer.WriteStartDocument()
        'ルート要素の書き込み
        writer.WriteStartElement(DBN_Const.ELEMENTROOT)

        writer.WriteAttributeString(DBN_Const.ATTRIBUTETITLE, DBN_Const.ATTRIBUTEROOTLISTTITLENAME)
        writer.WriteAttributeString(DBN_Const.ATTRIBUTETYPE, DBN_Const.ATTRIBUTEROOTTYPENAME)
        writer.WriteEndElement()

        ' Close flushes the writer and releases the file so Load in Refresh can read it next.
        writer.Close()
    End Sub
#End Region
End Class
