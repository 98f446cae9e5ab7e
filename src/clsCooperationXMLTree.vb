' Mirrors an XML file of folders and SQL entries into a TreeView and keeps the two in step while
' the user edits. Refresh loads the shared XmlDocument (writing an empty root first if the file is
' missing), and RecursiveShowTree builds one tree node for each attributed element. Tree nodes are
' tied to XML elements only by position: CreateXPath turns a node's chain of indexes into an
' XPath, and SearchXMLForTree resolves it. Create, update, delete, rename and drag-and-drop change
' the document and the tree together, then save to DBN_Const.SQLFILENAME. SelectNode copies a
' chosen SQL entry's outline and text into the public fields.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Text
Imports System.IO

Public Class clsCooperationXMLTree

#Region "メンバー宣言"

#Region "public member"
    ''' <summary>
    ''' Loaded once in Refresh and then edited in place by every method, so its element structure
    ''' and the tree must keep the same shape.
    ''' </summary>
    Public memXmlDoc As System.Xml.XmlDocument   'XMLデータドキュメント
    ''' <summary>
    ''' Both are set by SelectNode: cleared first, then filled only when the selected element is an
    ''' SQL entry.
    ''' </summary>
    Public memSQLText As String                   'SQL文
    Public memSQLOutline As String                   'SQL概要
#End Region

#End Region

#Region "クラスコンストラクタ"
    ''' <summary>
    ''' クラスコンストラクタ
    ''' </summary>
    ''' <param name="strXmlPath">XMLファイルパス</param>
    ''' <param name="trvSQLNode">読み込む対象のツリービュー</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strXmlPath As String, ByVal trvSQLNode As TreeView)
        MyBase.New()
        memXmlDoc = New XmlDocument             'XMLドキュメント作成
        memXmlDoc.XmlResolver = Nothing         '外部エンティティを解決しない
        ' Refresh loads into memXmlDoc, so the document is created before this call.
        Call Refresh(strXmlPath, trvSQLNode)    '更新
    End Sub
#End Region

#Region " treeview iteration method "

#Region "ツリーを更新する"
    ''' <summary>
    ''' ツリーを更新する
    ''' </summary>
    ''' <param name="strXmlPath">XMLファイルパス</param>
    ''' <param name="trvSQLNode">読み込み先のツリービュー</param>
    ''' <remarks></remarks>
    Private Sub Refresh(ByVal strXmlPath As String, ByVal trvSQLNode As TreeView)
        'XMLファイル存在チェック
        trvSQLNode.Nodes.Clear()                 '一旦既存のフォルダを初期化
        ' Writing a missing file first means Load always finds a root element; a fresh file shows
        ' as a single root folder with no children.
        If System.IO.File.Exists(strXmlPath) = False Then  '存在しない場合
            Call CreateXMLFile(strXmlPath)        'XMLファイルの作成
        End If

        memXmlDoc.Load(strXmlPath)              'ファイルを読み込み
        Dim mElement As XmlElement              '一時的に格納するXMLエレメント

        '一番上のルートフォルダを記録
        Dim rootNode As XmlNode = memXmlDoc.DocumentElement
        mElement = CType(rootNode, XmlElement)
        Dim rootTreeNode As TreeNode = New TreeNode(mElement.GetAttribute(DBN_Const.ATTRIBUTETITLE))  'ルートのタイトル
        rootTreeNode.ImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE
        rootTreeNode.SelectedImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE
        trvSQLNode.Nodes.Add(rootTreeNode)       'ルートフォルダの追加

        '再帰的にツリーを読み込み
        Call RecursiveShowTree(rootNode, rootTreeNode)

        ' Collapsing leaves only the root visible after every reload.
        trvSQLNode.CollapseAll()               '閉じる
    End Sub
#End Region

#Region "ツリーを再帰的に接続する"
    ''' <summary>
    ''' ツリーを再帰的に接続する
    ''' </summary>
    ''' <param name="ParentNode">親ノード</param>
    ''' <param name="ParentTreeNode">親ツリーノード</param>
    ''' <remarks></remarks>
    Private Sub RecursiveShowTree(ByVal ParentNode As XmlNode, ByVal ParentTreeNode As TreeNode)
        Dim Node As XmlElement                                  'XMLエレメント
        Dim TreeNode As TreeNode                                'ツリーノード
        Dim XmlNode As XmlNode                               '親Xmlノード選択用
        Dim nodeType As String

        For Each XmlNode In ParentNode.ChildNodes
            Node = CType(XmlNode, XmlElement)

            If Node.HasAttributes = True Then
                TreeNode = ParentTreeNode.Nodes.Add(Node.GetAttribute(DBN_Const.ATTRIBUTETITLE)) 'ルートのタイトル
                nodeType = Node.GetAttribute(DBN_Const.ATTRIBUTETYPE)

                ' A type other than folder or SQL keeps the node's default image index.
                If nodeType = DBN_Const.ATTRIBUTEFOLDERTYPENAME Then
                    TreeNode.ImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE
                    TreeNode.SelectedImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE
                ElseIf nodeType = DBN_Const.ATTRIBUTESQLTYPENAME Then
                    TreeNode.ImageIndex = DBN_Const.IMAGETREESQL
                    TreeNode.SelectedImageIndex = DBN_Const.IMAGETREESQL
                End If
                ' Recursion continues below every attributed element, including SQL entries, whose
                ' attribute-free children add no nodes.
                RecursiveShowTree(XmlNode, TreeNode)  '再帰処理
            End If
        Next
    End Sub
#End Region

#Region "観ているフォルダのXPATHを検索"
    ''' <summary>
    ''' 観ているフォルダのXPATHを検索
    ''' </summary>
    ''' <param name="trnTreeNode"></param>
    ''' <param name="strXPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateXPath(ByVal trnTreeNode As TreeNode, Optional ByVal strXPath As String = "") As String
        Dim returnXPath As String = strXPath
        returnXPath = "/*[" & (trnTreeNode.Index + 1) & "]" & returnXPath
        If Not trnTreeNode.Parent Is Nothing Then
            returnXPath = CreateXPath(trnTreeNode.Parent, returnXPath)
        End If

        Return returnXPath
    End Function
#End Region

#Region "ツリーノードとリンクしているXMLノードを取得"
    ''' <summary>
    ''' ツリーノードとリンクしているXMLノードを取得
    ''' </summary>
    ''' <param name="trnSelectNode">選択ツリーノード</param>
    ''' <returns>関連するXMLノード</returns>
    ''' <remarks></remarks>
    Private Function SearchXMLForTree(ByVal trnSelectNode As TreeNode) As XmlNode
        Dim returnXmlNode As XmlNode
        Dim strXPath As String = CreateXPath(trnSelectNode)
        ' Item(0) yields Nothing when the path matches no element, and that Nothing is returned
        ' unchanged.
        returnXmlNode = memXmlDoc.SelectNodes(strXPath).Item(0) 'XPATHをキーに検索

        If returnXmlNode Is Nothing Then
            Return Nothing
        Else
            Return returnXmlNode
        End If
    End Function
#End Region

#End Region

#Region " method "

#Region "ノードをクリックした時に発生"
    ''' <summary>
    ''' ノードをクリックした時に発生
    ''' </summary>
    ''' <param name="trnSelectNode">選択するノード</param>
    ''' <remarks></remarks>
    Public Sub SelectNode(ByVal trnSelectNode As TreeNode)
        Dim XmlNode As XmlNode

        'SQL内容を抽出
        memSQLText = ""
        memSQLOutline = ""
        XmlNode = SearchXMLForTree(trnSelectNode)

        If XmlNode Is Nothing Then
            Exit Sub
        End If

        ' The test uses the element name rather than the type attribute; CreateNode sets both
        ' together for SQL entries.
        If XmlNode.Name = DBN_Const.ELEMENTSQLTITLE Then
            '選択されたノードがSQLの時
            memSQLOutline = XmlNode.SelectSingleNode(DBN_Const.ELEMENTOUTLINE).InnerText  'SQL概要格納
            memSQLText = XmlNode.SelectSingleNode(DBN_Const.ELEMENTSQLTEXT).InnerText     'SQL文格納
        End If
    End Sub
#End Region

#Region "ノードが対象を含むノードか含まないノードか判定する"
    ''' <summary>
    ''' ノードが対象を含むノードか含まないノードか判定する
    ''' </summary>
    ''' <param name="trnParentNode">判定するノード</param>
    ''' <param name="trnChildNode">含まれているか判断したいツリーノード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckRelationNode(ByVal trnParentNode As TreeNode, ByVal trnChildNode As TreeNode) As Boolean
        ' Walks up from trnChildNode through its ancestors and is true only when trnParentNode is
        ' a strict ancestor. Example: for root > A > B, asking whether A contains B finds B's
        ' parent A and returns True; asking whether B contains A climbs to the root, whose parent
        ' is Nothing, and returns False.
        If trnChildNode.Parent Is trnParentNode Then
            Return True
        ElseIf Not trnChildNode.Parent Is Nothing Then
            Return CheckRelationNode(trnParentNode, trnChildNode.Parent)
        Else
            Return False
        End If
    End Function
#End Region

#Region "XMLノードの配置を変更"
    ''' <summary>
    ''' XMLノードの配置を変更する
    ''' </summary>
    ''' <param name="trnCopiedTreeNode">コピーされたツリーノード</param>
    ''' <param name="trnCopyTreeNode">コピーされたツリーノード</param>
    ''' <param name="strDropNodeType">ドロップノード状態</param>
    ''' <remarks></remarks>
    Private Function MoveXMLNode(ByVal trnCopiedTreeNode As TreeNode, ByVal trnCopyTreeNode As TreeNode, ByVal strDropNodeType As String) As Object
        Dim XmlNode As XmlNode
        Dim ParentNode As XmlNode

        '戻り値に格納したまま返す
        XmlNode = SearchXMLForTree(trnCopiedTreeNode)
        If XmlNode Is Nothing Then   '中身が存在しない（デフォルトのSQLファイルが異常）時
            MoveXMLNode = Nothing
            Exit Function
        End If
        ParentNode = SearchXMLForTree(trnCopyTreeNode)
        If ParentNode Is Nothing Then  '中身が存在しない（デフォルトのSQLファイルが異常）時
            MoveXMLNode = Nothing
            Exit Function
        End If
        If ParentNode Is Nothing Then
            MoveXMLNode = Nothing
            Exit Function
        End If

        ' A folder target receives the element as its last child, and an SQL target gets it as its
        ' next sibling. Both calls take the element out of its old place first, so it is moved
        ' rather than copied. Any other type leaves the document as it was but still saves.
        Select Case strDropNodeType
            Case DBN_Const.ATTRIBUTEFOLDERTYPENAME
                ParentNode.AppendChild(XmlNode)
            Case DBN_Const.ATTRIBUTESQLTYPENAME
                ParentNode.ParentNode.InsertAfter(XmlNode, ParentNode)
        End Select
        memXmlDoc.Save(DBN_Const.SQLFILENAME)
    End Function
#End Region

#Region "ノード追加処理"
    ''' <summary>
    ''' ノード追加処理
    ''' </summary>
    ''' <param name="trvSql">ツリービュー</param>
    ''' <param name="strNodeType">追加するノードのタイプ（フォルダorSQL）</param>
    ''' <remarks>引数によってテキストとイメージを切り替える</remarks>
    Public Sub CreateNode(ByVal trvSql As TreeView, ByVal strNodeType As String)
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        Dim XmlElement As XmlElement
        Dim xmlAttr_Title As XmlAttribute
        Dim xmlAttr_Type As XmlAttribute
        Dim newElement As XmlElement
        Dim newOutlineElement As XmlElement
        Dim newSQLElement As XmlElement
        Dim newTreeNode As New TreeNode
        Dim parentAttr As String

        ' With no node selected there is only a warning; the document and the tree are untouched.
        If trvSql.SelectedNode Is Nothing Then   'ノードが選択されていない時
            Message.Exclamation(9034, "ノードを選択してください。", "ノード選択")
        Else
            XmlNode = SearchXMLForTree(trvSql.SelectedNode)  '選択中のXMLノード取得
            XmlElement = CType(XmlNode, XmlElement)
            xmlAttr_Title = memXmlDoc.CreateAttribute(DBN_Const.ATTRIBUTETITLE)  '選択中のツリーノードとリレーションがあるXMLノードをセット
            xmlAttr_Type = memXmlDoc.CreateAttribute(DBN_Const.ATTRIBUTETYPE)

            Select Case strNodeType    'フォルダかSQL文かで、設定値を変更
                Case DBN_Const.ATTRIBUTESQLTYPENAME
                    newTreeNode.ImageIndex = DBN_Const.IMAGETREESQL        'イメージインデックス
                    newTreeNode.SelectedImageIndex = DBN_Const.IMAGETREESQL
                    newTreeNode.Text = DBN_Const.NEWSQLNAME                'テキスト

                    ' An SQL entry gets outline and SQL text children with no attributes, so
                    ' RecursiveShowTree shows it as a leaf and SelectNode finds both children by
                    ' name.
                    newElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTSQLTITLE) 'XMLノード作成
                    newSQLElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTSQLTEXT)
                    newOutlineElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTOUTLINE)
                    newElement.InnerText = ""
                    newSQLElement.InnerText = ""
                    newOutlineElement.InnerText = ""
                    xmlAttr_Title.Value = DBN_Const.NEWSQLNAME
                    xmlAttr_Type.Value = DBN_Const.ATTRIBUTESQLTYPENAME
                    newElement.Attributes.Append(xmlAttr_Title)
                    newElement.Attributes.Append(xmlAttr_Type)
                    newElement.AppendChild(newOutlineElement)
                    newElement.AppendChild(newSQLElement)

                Case DBN_Const.ATTRIBUTEFOLDERTYPENAME
                    newTreeNode.ImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE       'イメージインデックス
                    newTreeNode.SelectedImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE
                    newTreeNode.Text = DBN_Const.NEWFOLDERNAME                    'テキスト

                    newElement = memXmlDoc.CreateElement(DBN_Const.ELEMENTFOLDERTITLE)   'XMLノード作成
                    newElement.InnerText = ""
                    xmlAttr_Title.Value = DBN_Const.NEWFOLDERNAME
                    xmlAttr_Type.Value = DBN_Const.ATTRIBUTEFOLDERTYPENAME

                    newElement.Attributes.Append(xmlAttr_Title)
                    newElement.Attributes.Append(xmlAttr_Type)
            End Select

            ' Placement follows the selected node's type. Under the root or a folder, the new
            ' element and the new tree node both go last, so they share the same index. Under an
            ' SQL entry, both are inserted just after it in its parent, which keeps positions
            ' aligned.
            parentAttr = XmlElement.GetAttribute(DBN_Const.ATTRIBUTETYPE)
            Select Case parentAttr
                Case DBN_Const.ATTRIBUTEROOTTYPENAME       'ルートフォルダが選択されている時
                    XmlNode.AppendChild(newElement)        '選択されたノードの最下層に追加
                    trvSql.SelectedNode.Nodes.Add(newTreeNode)
                    trvSql.SelectedNode.Expand()           '閉じているノードの時、開く

                Case DBN_Const.ATTRIBUTEFOLDERTYPENAME     'フォルダが選択されている時
                    XmlNode.AppendChild(newElement)        '選択されたノードの最下層に追加
                    trvSql.SelectedNode.Nodes.Add(newTreeNode)
                    trvSql.SelectedNode.Expand()           '閉じているノードの時、開く

                Case DBN_Const.ATTRIBUTESQLTYPENAME        'SQL文章が選択されている時
                    XmlNode.ParentNode.InsertAfter(newElement, XmlNode) '選択されたノードの次の位置にノードを追加
                    trvSql.SelectedNode.Parent.Nodes.Insert(trvSql.SelectedNode.Index + 1, newTreeNode)

            End Select
            memXmlDoc.Save(DBN_Const.SQLFILENAME)          'ファイル保存
        End If
    End Sub
#End Region

#Region "ノード更新処理"
    ''' <summary>
    ''' ノード更新処理
    ''' </summary>
    ''' <param name="trvSql">ツリーノード</param>
    ''' <param name="txtSQLOutline">SQL概要</param>
    ''' <param name="txtSQLText">SQL文</param>
    ''' <remarks>選択中のノードと関連するXMLノードを、XML上で更新する</remarks>
    Public Sub UpdateNode(ByVal trvSql As TreeView, ByVal txtSQLOutline As TextBox, ByVal txtSQLText As TextBox)
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        Dim XmlElement As XmlElement

        If trvSql.SelectedNode Is Nothing Then            'ノードが選択されていない時
            Message.Exclamation(9034, "ノードを選択してください。", "ノード選択")
        Else
            XmlNode = SearchXMLForTree(trvSql.SelectedNode)  '選択中のXMLノード取得
            XmlElement = CType(XmlNode, XmlElement)

            ' Only SQL entries can be updated; root and folder selections warn and return before
            ' the save.
            Select Case XmlElement.GetAttribute(DBN_Const.ATTRIBUTETYPE)    'タイプによっての分岐
                Case DBN_Const.ATTRIBUTEROOTTYPENAME          'ルートフォルダが選択されている時
                    Call Message.Exclamation(9031, "フォルダに対して更新を行うことはできません。", "SQL更新")
                    Exit Sub

                Case DBN_Const.ATTRIBUTEFOLDERTYPENAME        'フォルダが選択されている時
                    Call Message.Exclamation(9031, "フォルダに対して更新を行うことはできません。", "SQL更新")
                    Exit Sub

                Case DBN_Const.ATTRIBUTESQLTYPENAME           'SQL文章が選択されている時
                    ' Outline and SQL text are taken straight from the two text boxes and replace
                    ' the stored content; answering No returns before the save.
                    If (Message.Question("SQL文を更新します。" & ControlChars.CrLf & "よろしいですか？", MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes) Then
                        XmlNode.SelectSingleNode(DBN_Const.ELEMENTOUTLINE).InnerText = txtSQLOutline.Text
                        XmlNode.SelectSingleNode(DBN_Const.ELEMENTSQLTEXT).InnerText = txtSQLText.Text
                    Else        'Noが選択された
                        Exit Sub
                    End If
            End Select

            memXmlDoc.Save(DBN_Const.SQLFILENAME)          'ファイル保存
        End If
    End Sub
#End Region

#Region "ノードのタイトル変更"
    ''' <summary>
    ''' ノードのタイトル変更
    ''' </summary>
    ''' <param name="trvSql"></param>
    ''' <param name="strNodeTitle"></param>
    ''' <remarks></remarks>
    Private Function UpdateNodeTitle(ByVal trvSql As TreeView, ByVal strNodeTitle As String) As Boolean
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        Dim XmlElement As XmlElement
        Dim newTitleAttribute As XmlAttribute

        ' The element is found from the current selection, which matches the edited node because
        ' TreeView_KeyUp starts the edit on the selected node.
        XmlNode = SearchXMLForTree(trvSql.SelectedNode)  '選択中のXMLノード取得
        XmlElement = CType(XmlNode, XmlElement)
        newTitleAttribute = CType(XmlElement.Attributes.GetNamedItem(DBN_Const.ATTRIBUTETITLE), XmlAttribute)

        ' TreeView_AfterNodeLabelEdit passes e.Label, which is Nothing when the edit is cancelled.
        ' In Visual Basic, Nothing compares equal to an empty string, so that case also returns
        ' False.
        If strNodeTitle = "" Then '空の時は偽を返します
            Return False
        End If
        ' Backslash and slash are both refused with the same message, and either one returns False
        ' so the old label stays.
        If strNodeTitle.IndexOf("\") <> -1 Then
            '記号が入っている時はエラーを返します
            Call Message.Exclamation(9032, "タイトルに「\」と「/」を含めることはできません。", "タイトル更新")
            Return False
        End If
        If strNodeTitle.IndexOf("/") <> -1 Then
            '記号が入っている時はエラーを返します
            Call Message.Exclamation(9032, "タイトルに「\」と「/」を含めることはできません。", "タイトル更新")
            Return False
        End If

        ' The element's existing title attribute is updated and appended again, and the file is
        ' saved before True lets the new label stand.
        newTitleAttribute.Value = strNodeTitle
        XmlNode.Attributes.Append(newTitleAttribute)
        memXmlDoc.Save(DBN_Const.SQLFILENAME)          'ファイル保存
        Return True
    End Function
#End Region

#Region "ノード削除処理"
    ''' <summary>
    ''' ノード削除処理
    ''' </summary>
    ''' <param name="trvSql">ツリーノード</param>
    ''' <remarks>選択中のノードと関連するXMLノードを、XML上で削除する</remarks>
    Public Sub DeleteNode(ByVal trvSql As TreeView)
        Dim Message As New DBNMessage
        Dim XmlNode As XmlNode = memXmlDoc.DocumentElement
        Dim XmlElement As XmlElement
        Dim ParentXmlNode As XmlNode


        If trvSql.SelectedNode Is Nothing Then   'ノードが選択されていない時
            Message.Exclamation(9034, "ノードを選択してください。", "ノード選択")
        Else
            XmlNode = SearchXMLForTree(trvSql.SelectedNode)  '選択中のXMLノード取得
            XmlElement = CType(XmlNode, XmlElement)
            ParentXmlNode = XmlNode.ParentNode           '親ノードの宣言

            ' The root is never deleted. For a folder or SQL entry, confirming removes the element
            ' with its whole subtree from the document and the matching node with its children
            ' from the tree, so later siblings shift together in both.
            Select Case XmlElement.GetAttribute(DBN_Const.ATTRIBUTETYPE)
                Case DBN_Const.ATTRIBUTEROOTTYPENAME     'ルートフォルダが選択されている時
                    Call Message.Exclamation(9033, "ルートノードを削除することはできません。", "ツリーノード削除")
                    Exit Sub
                Case DBN_Const.ATTRIBUTEFOLDERTYPENAME   'folder
                    If (Message.Question("フォルダ及び下位ノードのオブジェクトを全て削除します。" & ControlChars.CrLf & "よろしいですか？", MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes) Then
                        ParentXmlNode.RemoveChild(XmlNode)
                        trvSql.SelectedNode.Remove()
                    Else 'Noが選択された
                        Exit Sub
                    End If
                Case DBN_Const.ATTRIBUTESQLTYPENAME  'sql
                    If (Message.Question("SQL文を削除します。" & ControlChars.CrLf & "よろしいですか？", MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes) Then
                        ParentXmlNode.RemoveChild(XmlNode)
                        trvSql.SelectedNode.Remove()
                    Else 'Noが選択された
                        Exit Sub
                    End If
            End Select

            memXmlDoc.Save(DBN_Const.SQLFILENAME)          'ファイル保存
        End If
    End Sub
#End Region

#End Region

#Region " event "

#Region "AfterExpand"
    ''' <summary>
    ''' ノードのExpand後に発生
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub TreeView_AfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        ' The node's images switch to the open folder icon; TreeView_DragDrop still treats this
        ' image as a folder target.
        e.Node.SelectedImageIndex = DBN_Const.IMAGETREEFOLDEROPEN    'クリックノードの時
        e.Node.ImageIndex = DBN_Const.IMAGETREEFOLDEROPEN            'クリックされたノード以外の時
    End Sub
#End Region

#Region "AfterCollapse"
    ''' <summary>
    ''' ノードのCollapse後に発生
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub TreeView_AfterCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        ' Back to the closed folder image, which Refresh and CreateNode also use for folders.
        e.Node.SelectedImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE   'クリックノードの時
        e.Node.ImageIndex = DBN_Const.IMAGETREEFOLDERCLOSE           'クリックされたノード以外の時
    End Sub
#End Region

#Region "BeforeLabelEdit"
    ''' <summary>
    ''' ノードラベル編集前に発生
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub TreeView_BeforeNodeLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs)
        ' The root is the only node without a parent, so its label can never be edited.
        If e.Node.Parent Is Nothing Then             'ルートノードの時は編集を禁ずる
            e.CancelEdit = True                      'キャンセルフラグを立てる
        End If
    End Sub
#End Region

#Region "AfterLableEdit"
    ''' <summary>
    ''' ノードラベル編集後に発生
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub TreeView_AfterNodeLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs)
        Dim thisTree As TreeView = CType(sender, TreeView)

        ' Cancelling whenever UpdateNodeTitle rejects the label keeps the tree showing the title
        ' that is still in the file.
        If UpdateNodeTitle(thisTree, e.Label) = False Then
            e.CancelEdit = True     'キャンセルフラグを立てる
        End If
        ' Label editing is switched off again after each edit, so the next edit needs F2, which
        ' turns it back on in TreeView_KeyUp.
        thisTree.LabelEdit = False
    End Sub
#End Region

#Region "KeyUp"
    ''' <summary>
    ''' KeyUp時に発生
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">発生したイベントを特定する情報</param>
    ''' <remarks></remarks>
    Public Sub TreeView_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim thisTree As TreeView = CType(sender, TreeView)

        ' BeginEdit needs LabelEdit switched on, so the flag is set first;
        ' TreeView_AfterNodeLabelEdit turns it off again.
        If e.KeyCode = Keys.F2 And Not thisTree.SelectedNode Is Nothing Then  'F2キーが押されていた場合
            thisTree.LabelEdit = True                             'ラベル編集を可能にするフラグをセット
            thisTree.SelectedNode.BeginEdit()                     'ノード編集を可能にする
        End If
        ' Delete goes through DeleteNode, which refuses the root and asks for confirmation.
        If e.KeyCode = Keys.Delete And Not thisTree.SelectedNode Is Nothing Then  'deleteキーが押されていた場合
            Call DeleteNode(thisTree)

        End If

    End Sub
#End Region

#Region "ItemDrag"
    ''' <summary>
    ''' ノードのドラッグ開始時に発生
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">発生したイベントを特定する情報</param>
    ''' <remarks></remarks>
    Public Sub TreeView_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs)
        Dim thisTree As TreeView = CType(sender, TreeView)
        Dim dragDropEffect As DragDropEffects

        ' The dragged node is selected first and passed as the drag data, which DragOver and
        ' DragDrop read back as a TreeNode.
        thisTree.SelectedNode = CType(e.Item, TreeNode)   'ドラッグするノードを選択状態にする
        thisTree.Focus()                                  'TreeViewにフォーカスをあてる

        'マウスの左ボタンのドラッグならば、DragDrop処理
        'Copy、Move、Linkを許可する場合はDragDropEffects.Allを指定
        dragDropEffect = thisTree.DoDragDrop(e.Item, DragDropEffects.Scroll Or DragDropEffects.Copy Or DragDropEffects.Move)
    End Sub
#End Region

#Region "DragOver"
    ''' <summary>
    ''' アイテムのドラッグ中に発生
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">発生したイベントを特定する情報</param>
    ''' <remarks></remarks>
    Public Sub TreeView_DragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        'ドラッグされているデータがTreeNodeか調べる
        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            'ドラッグされているものが移動可能かどうか調べる
            If (e.AllowedEffect And DragDropEffects.Move) = DragDropEffects.Move Then
                'Moveならば、ドラッグ中のマウスカーソルを変更する
                'ここで変更しているマウスカーソルは、Copy（Ctrlキー）やMove(Shiftキー)のマウスカーソルではないので、
                'いつも変わらない"Move"のマウスカーソルになる
                e.Effect = DragDropEffects.Move
            Else
                '移動でないならば、マウスカーソルを"ドラッグ中"のカーソルにする
                e.Effect = DragDropEffects.None
            End If
        Else
            'TreeNodeでないならば、"ドラッグ中"のカーソルにする
            e.Effect = DragDropEffects.None
        End If

        'ドラッグしているデータがTreeNodeで、移動可能な時、
        'ドラッグされたデータを受け入れているコントロールは何かを調べる
        If e.Effect <> DragDropEffects.None Then
            Dim dropTarget As TreeView = CType(sender, TreeView)            'ドロップ先のTreeView
            Dim dropTargetNode As TreeNode                                  'マウスポインタの下にあるノードを調べる
            Dim dragNode As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)  'ドラッグされたデータ
            ' The event's screen coordinates are converted to the tree's client area before
            ' finding the node under the pointer.
            dropTargetNode = dropTarget.GetNodeAt(dropTarget.PointToClient(New Point(e.X, e.Y)))

            'ドロップ先がなく、ドラッグされているものと同じか調べる
            If Not dropTargetNode Is Nothing _
            AndAlso dropTargetNode Is dragNode = False _
            AndAlso CheckRelationNode(dragNode, dropTargetNode) = False Then
                'マウスポインタの下のノードを選択する
                If dropTargetNode.IsSelected = False Then
                    ' Selecting the node under the pointer shows the current drop target while
                    ' dragging.
                    dropTarget.SelectedNode = dropTargetNode
                End If
            Else
                ' A drop is refused with no node under the pointer, on the dragged node itself, or
                ' on any of its descendants, since a node cannot be moved inside its own subtree.
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub
#End Region

#Region "DragDrop"
    ''' <summary>
    ''' アイテムのドロップ時に発生
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">発生したイベントを特定する情報</param>
    ''' <remarks></remarks>
    Public Sub TreeView_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        'ドラッグされているデータがTreeNodeか調べる
        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            Dim dropTarget As TreeView = CType(sender, TreeView)            'ドロップ先のTreeView
            Dim dropTargetNode As TreeNode                                  'マウスポインタの下にあるノードを調べる
            Dim dragNode As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)  'ドラッグされたデータ
            dropTargetNode = dropTarget.GetNodeAt(dropTarget.PointToClient(New Point(e.X, e.Y)))

            'ドロップ先がなく、ドラッグされているものと同じか調べる
            If Not dropTargetNode Is Nothing _
            AndAlso dropTargetNode Is dragNode = False _
            AndAlso CheckRelationNode(dragNode, dropTargetNode) = False Then
                'ドラッグされたノードのコピーを作成する
                Dim copiedNode As TreeNode = CType(dragNode.Clone(), TreeNode)

                'ドロップ先がファイルならば、その上のディレクトリにコピーする
                Select Case dropTargetNode.ImageIndex
                    ' The drop target's kind is read from its image: either folder image makes the
                    ' dragged node its last child, and the SQL image makes it the next sibling.
                    Case DBN_Const.IMAGETREEFOLDERCLOSE
                        ' The XML is moved before the tree changes, because MoveXMLNode finds both
                        ' nodes by their current tree positions.
                        Call MoveXMLNode(dragNode, dropTargetNode, DBN_Const.ATTRIBUTEFOLDERTYPENAME)  'Xmlノードを並び替え
                        dropTargetNode.Nodes.Add(copiedNode)
                    Case DBN_Const.IMAGETREEFOLDEROPEN
                        Call MoveXMLNode(dragNode, dropTargetNode, DBN_Const.ATTRIBUTEFOLDERTYPENAME)  'Xmlノードを並び替え
                        dropTargetNode.Nodes.Add(copiedNode)
                    Case DBN_Const.IMAGETREESQL
                        Call MoveXMLNode(dragNode, dropTargetNode, DBN_Const.ATTRIBUTESQLTYPENAME)  'Xmlノードを並び替え
                        ' Example: with siblings A, B, C and A dropped on B, the XML becomes B, A,
                        ' C. The tree gets the copy at index 2 (A, B, A', C), and removing A
                        ' leaves B, A', C, which matches the document.
                        dropTargetNode.Parent.Nodes.Insert(dropTargetNode.Index + 1, copiedNode)
                End Select
                ' Clone copies the node with its children, and the copy is already placed, so
                ' removing the original completes the move.
                dragNode.Remove()
                dropTarget.SelectedNode = copiedNode
                dropTarget.SelectedNode.ExpandAll()
                ' Reselecting the copy and calling SelectNode reloads the public SQL fields for
                ' the moved node.
                Call SelectNode(dropTarget.SelectedNode)      '配置変え後に内容を再表示して欲しい

            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            'TreeNodeでないならばドロップを禁止する
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

#End Region

#Region " others "

#Region "ファイル作成処理"
    ''' <summary>
    ''' ファイル作成処理
    ''' </summary>
    ''' <param name="strFileName">作成するファイル名</param>
    ''' <remarks></remarks>
    Private Sub CreateXMLFile(ByVal strFileName As String)
        ' Writes a Shift-JIS file with only the declaration and an empty root element. The root's
        ' type is the value that CreateNode, UpdateNode and DeleteNode recognise as the root.
        Dim writer As New XmlTextWriter(strFileName, Encoding.GetEncoding("Shift-Jis"))

        writer.Formatting = Formatting.Indented
        'ドキュメント開始
        writer.WriteStartDocument()
        'ルート要素の書き込み
        writer.WriteStartElement(DBN_Const.ELEMENTROOT)
        writer.WriteAttributeString(DBN_Const.ATTRIBUTETITLE, DBN_Const.ATTRIBUTEROOTSQLTITLENAME)
        writer.WriteAttributeString(DBN_Const.ATTRIBUTETYPE, DBN_Const.ATTRIBUTEROOTTYPENAME)
        writer.WriteEndElement()

        writer.Close()
    End Sub
#End Region
#End Region
End Class
