' Main window of a query tool that runs SELECT statements over an OLE DB connection and keeps a
' tree of saved SQL entries. Menu, toolbar and context-menu handlers funnel into a few shared
' routines (CreateSession, ExitSession, ExeSql, ExeCsv, ShowTableList, ReadText, SaveFile). State
' is shared through two globals: gclsDBSession holds the connection and its P_DbStatus flag, and
' gclsXMLTree holds the saved-SQL tree helper, created in the Load handler. Every database routine
' checks P_DbStatus before or after its work. SQL text flows from txtSql through validation into
' ExeOLE, with results landing in grdSql, lstTable/lstColumn or a CSV file via frmCsv.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data.oledb

''' <summary>
''' Part of the window state lives in the controls themselves: the check marks on the View menu
''' items follow whether the toolbar, outline panel and explorer panel are shown.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Long, ByVal pszFile As String, ByVal uCommand As Long, ByVal dwData As Long) As Long

    ''' <summary>
    ''' InitializeComponent must run before anything touches the controls, because the Load handler
    ''' wires events on trvSql and expects it to exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region
#Region "event"
    '=========================================================================
    '= 名  称 : frmMain_Load
    '= 機  能 : SQL一覧ツリーの読み込みとイベントの接続
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tree helper is created once per form load and kept in the shared gclsXMLTree. The
        ' menu, context menu and AfterSelect handlers below all use it and assume this line has
        ' already run.
        gclsXMLTree = New clsCooperationXMLTree(SQLFILENAME, trvSql)
        ' Expand and collapse, label edit, key and drag events of the tree go straight to the
        ' helper rather than to this form, so tree behaviour is changed in that class.
        AddHandler trvSql.AfterExpand, AddressOf gclsXMLTree.TreeView_AfterExpand
        AddHandler trvSql.AfterCollapse, AddressOf gclsXMLTree.TreeView_AfterCollapse
        ' Before and after label edit both go to the helper. The rename menu items only start an
        ' edit and rely on the AfterLabelEdit handler to commit the new name.
        AddHandler trvSql.BeforeLabelEdit, AddressOf gclsXMLTree.TreeView_BeforeNodeLabelEdit
        AddHandler trvSql.AfterLabelEdit, AddressOf gclsXMLTree.TreeView_AfterNodeLabelEdit
        AddHandler trvSql.KeyUp, AddressOf gclsXMLTree.TreeView_KeyUp
        ' ItemDrag, DragOver and DragDrop together move nodes inside the tree. This is separate
        ' from txtSql's file-drop handling further down.
        AddHandler trvSql.ItemDrag, AddressOf gclsXMLTree.TreeView_ItemDrag
        AddHandler trvSql.DragOver, AddressOf gclsXMLTree.TreeView_DragOver
        AddHandler trvSql.DragDrop, AddressOf gclsXMLTree.TreeView_DragDrop
    End Sub

    '=========================================================================
    '= 名  称 : frmMain_Closing
    '= 機  能 : フォーム終了処理
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The session is closed only when the status flag says it is open, so closing the form
        ' while disconnected does no database work.
        If gclsDBSession.P_DbStatus Then
            gclsDBSession.ExitSession()
        End If
    End Sub
    '=========================================================================
    '= 名  称 : barTool_ButtonClick
    '= 機  能 : ツールバーボタンのクリックイベント
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub barTool_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles barTool.ButtonClick
        ' The case is chosen by the button's position in barTool.Buttons, so inserting or
        ' reordering buttons shifts which action runs. Positions without a case, such as 2, 5 and
        ' 8, do nothing. For example, the button at index 6 runs ExeSql.
        Select Case barTool.Buttons.IndexOf(e.Button)
            'データベース接続
            Case 0
                ' Connect, then refresh. ShowTableList runs even if the login failed; in that case
                ' it only clears both lists, because its own status check exits early.
                CreateSession()
                ShowTableList()
                'データベース切断
            Case 1
                ExitSession()
            Case 3 '開く
                ' Same open path as mniF01_Click: the dialog result is turned into a string, and
                ' an empty name makes ReadText return without touching the editor.
                Dim objDBN As New DBNDialog
                Dim strFileName As String = CStr(objDBN.OpenFile())
                objDBN = Nothing
                ReadText(strFileName)
            Case 4 '保存
                SaveFile()
            Case 6 'SQL実行
                ExeSql()
            Case 7 'CSV作成
                ExeCsv()
            Case 9 'ヘルプ
                OPEN_HELP(Me)
        End Select

    End Sub
    '=========================================================================
    '= 名  称 : mniF01_Click
    '= 機  能 : 開く
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniF01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniF01.Click
        ' The open dialog's result goes straight to ReadText, which handles cancel (an empty name)
        ' and reports read errors itself.
        Dim objDBN As New DBNDialog
        Dim strFileName As String = CStr(objDBN.OpenFile())
        objDBN = Nothing
        ReadText(strFileName)
    End Sub

    '=========================================================================
    '= 名  称 : mniF02_Click
    '= 機  能 : ファイル保存
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniF02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniF02.Click
        ' Saving is shared with toolbar button 4, so both paths write only the SQL text box.
        SaveFile()
    End Sub

    '=========================================================================
    '= 名  称 : mniF04_Click
    '= 機  能 : 終了
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniF04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniF04.Click
        End
    End Sub

    '=========================================================================
    '= 名  称 : mniV01_Click
    '= 機  能 : ツールバーの表示・非表示
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniV01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniV01.Click
        ' The check mark and the toolbar's visibility are flipped together so they stay in step.
        If mniV01.Checked Then
            mniV01.Checked = False
            barTool.Visible = False
        Else
            mniV01.Checked = True
            barTool.Visible = True
        End If
    End Sub

    '=========================================================================
    '= 名  称 : mniV02_Click
    '= 機  能 : 解説の表示・非表示
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniV02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniV02.Click
        If mniV02.Checked Then
            mniV02.Checked = False
            ' Hiding sets the panel height to 0 and showing restores a fixed 180, so any other
            ' height the panel had is not kept across a hide and show.
            pnlkaisetsu.Height = 0
        Else
            mniV02.Checked = True
            pnlkaisetsu.Height = 180
        End If
    End Sub

    '=========================================================================
    '= 名  称 : mniV03_Click
    '= 機  能 : エクスフォーラの表示・非表示
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniV03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniV03.Click
        If mniV03.Checked Then
            mniV03.Checked = False
            ' Width 0 hides the panel and 200 shows it again; as with the outline panel, the
            ' earlier width is not remembered.
            pnlTab.Width = 0
        Else
            mniV03.Checked = True
            pnlTab.Width = 200
        End If
    End Sub

    '=========================================================================
    '= 名  称 : mniV05_Click
    '= 機  能 : 更新
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniV05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniV05.Click
        ' Refresh re-reads the table list from the database and resets the column list to the
        ' first table's columns.
        ShowTableList()
    End Sub

    '=========================================================================
    '= 名  称 : mniE00_Popup
    '= 機  能 : 編集
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniE00_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniE00.Popup
        ' The edit items act on the SQL tree, so they are enabled only while tabIchiran is
        ' visible. The state is recomputed each time the menu opens.
        If tabIchiran.Visible Then
            mniE01.Enabled = True
            mniE02.Enabled = True
            mniE03.Enabled = True
            mniE04.Enabled = True
            mniE05.Enabled = True
        Else
            mniE01.Enabled = False
            mniE02.Enabled = False
            mniE03.Enabled = False
            mniE04.Enabled = False
            mniE05.Enabled = False
        End If

    End Sub

    '=========================================================================
    '= 名  称 : mniE011_Click
    '= 機  能 : 新規フォルダ作成
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniE011_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniE011.Click
        ' Main menu and context menu create nodes through the same helper call. The type-name
        ' constant passed decides whether a folder or an SQL entry is made.
        gclsXMLTree.CreateNode(trvSql, ATTRIBUTEFOLDERTYPENAME)
    End Sub

    '=========================================================================
    '= 名  称 : mniE012_Click
    '= 機  能 : 新規SQLファイルの作成
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniE012_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniE012.Click
        gclsXMLTree.CreateNode(trvSql, ATTRIBUTESQLTYPENAME)
    End Sub

    '=========================================================================
    '= 名  称 : mniE02_Click
    '= 機  能 : 編集削除機能
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniE02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniE02.Click
        ' After the node is removed, both text boxes are cleared so they no longer show the
        ' outline and SQL of the deleted entry.
        gclsXMLTree.DeleteNode(trvSql)
        txtKaisetsu.Text = ""
        txtSql.Text = ""
    End Sub

    '=========================================================================
    '= 名  称 : mniE03_Click
    '= 機  能 : SQLオブジェクトの名変更
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniE03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniE03.Click
        Dim objmsg As DBNMessage
        ' Renaming needs a selected node; otherwise a warning is shown and no edit starts.
        If trvSql.SelectedNode IsNot Nothing Then
            'AfterLabelEditイベント
            trvSql.LabelEdit = True
            ' LabelEdit has to be on before BeginEdit, because TreeView refuses to start an edit
            ' while LabelEdit is False. The new name is committed by the helper's AfterLabelEdit
            ' handler wired in frmMain_Load.
            trvSql.SelectedNode.BeginEdit()
        Else
            objmsg = New DBNMessage()
            objmsg.Exclamation(9034, "ノードを選択してください。", "名前変更")
            objmsg = Nothing
        End If
    End Sub
    '=========================================================================
    '= 名  称 : mniE05_Click
    '= 機  能 : SQLオブジェクトの上書き処理
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniE05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniE05.Click
        ' Writes the current outline and SQL text boxes back into the selected tree entry,
        ' including anything typed since that entry was selected.
        gclsXMLTree.UpdateNode(trvSql, txtKaisetsu, txtSql)
    End Sub

    '=========================================================================
    '= 名  称 : mniD01_Click
    '= 機  能 : 接続
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniD01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniD01.Click
        ' Connecting from the menu does not refresh the table list; only toolbar button 0 and the
        ' refresh item call ShowTableList.
        CreateSession()
    End Sub

    '=========================================================================
    '= 名  称 : mniD02_Click
    '= 機  能 : 切断 
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mniD02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniD02.Click
        ExitSession()
    End Sub

    '=========================================================================
    '= 名  称 : mniU00_Popup
    '= 機  能 : 抽出のポップアップ
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniU00_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniU00.Popup
        ' The Excel item starts disabled. It is enabled only if reading grid cell (0, 0) does not
        ' fail with error number 5; under Resume Next, any other error, or none at all, enables
        ' it.
        Dim strTmp As String
        mniU04.Enabled = False
        On Error Resume Next
        strTmp = CStr(grdSql.Item(0, 0))
        If Err().Number = 5 Then
            Err().Clear()
        Else
            mniU04.Enabled = True
        End If
    End Sub

    '=========================================================================
    '= 名  称 : mniU01_Click
    '= 機  能 : SQL実行
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniU01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniU01.Click
        ' Menu and toolbar run the same ExeSql, so its validation applies to both.
        ExeSql()
    End Sub

    '=========================================================================
    '= 名  称 : mniU02_Click
    '= 機  能 : CSV作成
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniU02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniU02.Click
        ExeCsv()
    End Sub

    '=========================================================================
    '= 名  称 : mniU04_Click
    '= 機  能 : Excelに保存
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniU04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniU04.Click
        ' Resume Next lets execution continue past any failure in the export, so the form is
        ' re-enabled and the cursor reset even if CreateBook raises.
        On Error Resume Next
        Dim objExcel As MicrosoftExcel
        Me.Cursor = Cursors.WaitCursor
        ' The form is disabled during the export so no other command can run or change grdSql
        ' while the workbook is being built.
        Me.Enabled = False
        objExcel = New MicrosoftExcel
        objExcel.CreateBook(grdSql)
        objExcel = Nothing
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
    '=========================================================================
    '= 名  称 : mniT01_Click_1
    '= 機  能 : 登録
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniT01_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniT01.Click

        ' The registration form is modal and is disposed as soon as ShowDialog returns, because a
        ' form shown with ShowDialog is not disposed when it closes.
        Dim ChildForm As New frmControl
        ChildForm.ShowDialog()
        ChildForm.Dispose()

    End Sub

    '=========================================================================
    '= 名  称 : mniH01_Click
    '= 機  能 : Help
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniH01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniH01.Click
        ' Menu and toolbar both pass this form as the owner control for the help window.
        OPEN_HELP(Me)
    End Sub
    '=========================================================================
    '= 名  称 : mniH02_Click_1
    '= 機  能 : バージョン情報
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub mniH02_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniH02.Click
        '画面表示
        Dim ChildForm As New frmVersion
        ' As with frmControl, the modal version form is disposed explicitly once it closes.
        ChildForm.ShowDialog()
        ChildForm.Dispose()
    End Sub

    '=========================================================================
    '= 名  称 : trvSql_AfterSelect
    '= 機  能 : SQL一覧クリック機能実装
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub trvSql_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvSql.AfterSelect
        ' The helper is told about the new node first. Its outline and SQL members are then copied
        ' into the two text boxes, replacing any unsaved edits there.
        gclsXMLTree.SelectNode(e.Node)
        txtKaisetsu.Text = gclsXMLTree.memSQLOutline
        txtSql.Text = gclsXMLTree.memSQLText
    End Sub

    '=========================================================================
    '= 名  称 : lstTable_SelectedIndexChange
    '= 機  能 : 選択したテーブルのカラム一覧を表示する
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub lstTable_SelectedIndexChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTable.SelectedIndexChanged
        Dim objExcOLE As ExeOLE
        Dim strSql As String
        Dim strTName As String
        Dim objdr As OleDbDataReader
        ' Without an open session the handler returns before building a query, and the column list
        ' stays as it was.
        If Not gclsDBSession.P_DbStatus Then
            Exit Sub
        Else
            objExcOLE = New ExeOLE()
            ' The event also fires when the selection is cleared, so an empty selection is
            ' skipped. With several items selected, only the first one's columns are listed. The
            ' name goes into an Oracle user_tab_columns query with each single quote doubled, so
            ' O'X becomes 'O''X' inside the literal, and columns come back in column_id order.
            If lstTable.SelectedIndices.Count > 0 Then
                '選択したテーブル名を取得
                strTName = lstTable.SelectedItems.Item(0).Text
                'レコード検索SQL文生成
                strSql = "SELECT column_name from user_tab_columns where table_name = '" & strTName.Replace("'", "''") & "' order by column_id"
                'SQLを実行
                objdr = CType(objExcOLE.ExeSql(strSql, gclsDBSession.oraConn), OleDbDataReader)
                ' A Nothing reader leaves the column list as it was.
                If objdr Is Nothing Then
                    Exit Sub
                End If
                '実行結果をListView(表示一覧)に追加
                objExcOLE.ToListview(objdr, lstColumn)
                ' The reader is closed after ToListview has consumed it. The early exit for a
                ' Nothing reader skips this, since there is nothing to close.
                objdr.Close()
                objdr = Nothing
                objExcOLE = Nothing
            End If
        End If

    End Sub
#End Region

#Region "Sub"
    '=========================================================================
    '= 名  称 : mnsNewFld_Click
    '= 機  能 : 新規フォルダ作成
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mnsNewFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnsNewFld.Click

        ' Context-menu twin of mniE011_Click, with the same helper call and folder type.
        gclsXMLTree.CreateNode(trvSql, ATTRIBUTEFOLDERTYPENAME)

    End Sub

    '=========================================================================
    '= 名  称 : mnsNewFile_Click
    '= 機  能 : 新規SQLファイルの作成
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mnsNewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnsNewFile.Click

        gclsXMLTree.CreateNode(trvSql, ATTRIBUTESQLTYPENAME)

    End Sub

    '=========================================================================
    '= 名  称 : mnsRename_Click
    '= 機  能 : SQLオブジェクトの名変更
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mnsRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnsRename.Click
        Dim objMsg As DBNMessage

        If trvSql.SelectedNode IsNot Nothing Then
            'AfterLabelEditイベント
            trvSql.LabelEdit = True
            trvSql.SelectedNode.BeginEdit()
        Else
            objMsg = New DBNMessage()
            ' Same warning as the edit menu's rename when no node is selected.
            objMsg.Exclamation(9034, "ノードを選択してください。", "名前変更")
            objMsg = Nothing
        End If
    End Sub

    '=========================================================================
    '= 名  称 : mnsDel_Click
    '= 機  能 : SQLオブジェクト削除機能
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mnsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnsDel.Click
        ' Context-menu twin of mniE02_Click; it clears both text boxes in the same way after the
        ' delete.
        gclsXMLTree.DeleteNode(trvSql)
        txtKaisetsu.Text = ""
        txtSql.Text = ""

    End Sub

    '=========================================================================
    '= 名  称 : mnsUpdate_Click
    '= 機  能 : SQLオブジェクトの上書き処理
    '= 注  意 : -
    '= 履  歴 : -
    '=========================================================================
    Private Sub mnsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnsUpdate.Click
        ' Context-menu twin of mniE05_Click, writing the current text boxes into the selected
        ' entry.
        gclsXMLTree.UpdateNode(trvSql, txtKaisetsu, txtSql)
    End Sub

    '=========================================================================
    '= 名  称 : ReadText
    '= 機  能 : テキストを読む
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub ReadText(ByVal strFileName As String)
        ' Any error from here on, including one inside ExtFile's constructor or Load, jumps to L0
        ' and is shown as a critical message instead of being raised to the caller.
        On Error GoTo L0
        ' An empty name, as returned when the open dialog is cancelled, leaves both text boxes
        ' untouched.
        If strFileName = "" Then Exit Sub

        Dim objExt As ExtFile
        objExt = New ExtFile(strFileName)

        'ファイルを読み込む
        objExt.Load()
        ' The file replaces the whole SQL text and the outline box is cleared, since a plain file
        ' carries no outline. The tree selection is not changed.
        txtSql.Text = objExt.strContents
        txtKaisetsu.Text = ""

        objExt = Nothing

        Exit Sub

L0:
        ' The message shows Err's number and description as they stood at the jump, under the
        ' open-file caption.
        Dim objMsg As New DBNMessage
        objMsg.Critical(Err().Number, Err().Description, "「ファイルを開く」")
        objMsg = Nothing
    End Sub

    '=========================================================================
    '= 名  称 : SaveFile()
    '= 機  能 : SQLをファイルに保存
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Private Sub SaveFile()
        ' Errors from the dialog or from ExtFile's Save jump to L0 and are shown as a critical
        ' message.
        On Error GoTo L0
        Dim objDBN As DBNDialog

        Dim objExt As ExtFile
        Dim objMsg As DBNMessage
        Dim strFilter As String
        Dim strFileName As String
        Dim strTitle As String
        ' The filter offers .sql files first, then all files, and DB-Nurse.sql is proposed as the
        ' name.
        strFilter = "SQLファイル(*.sql)|*.sql|すべてのファイル(*.*)|*.*"
        strFileName = "DB-Nurse.sql"
        strTitle = "[DBナース] - 名前をつけて保存"

        objDBN = New DBNDialog

        ' The dialog returns the chosen path, or an empty string on cancel; in that case nothing
        ' is written.
        strFileName = objDBN.SaveFile(strFileName, strTitle, strFilter)
        objDBN = Nothing
        'キャンセルの場合
        If strFileName = "" Then Exit Sub

        'クラスを生成
        objExt = New ExtFile(strFileName)
        ' Only the SQL text is saved; the outline box is not part of the file, which matches
        ' ReadText clearing it on load.
        objExt.strContents = txtSql.Text
        'ファイルを書き込む
        objExt.Save()
        objExt = Nothing

        Exit Sub

L0:     objMsg = New DBNMessage
        objMsg.Critical(Err().Number, Err().Description, "「名前をつけて保存」")
        objMsg = Nothing
    End Sub

    '=========================================================================
    '= 名  称 : OPEN_HELP
    '= 機  能 : 
    '= 注  意 : -
    '= 履  歴 : 20031202 HTML Help型に変更
    '=========================================================================
    Public Sub OPEN_HELP(ByVal objTarget As Object)

        Dim objHelp As System.Windows.Forms.HelpProvider
        Dim strHelpFileName As String
        Dim intCheck_file As Integer
        Dim objFile As OutFile
        Dim objMsg As DBNMessage

        objHelp = New System.Windows.Forms.HelpProvider

        'ファイル名を設定
        strHelpFileName = System.Windows.Forms.Application.StartupPath + "\DBN_HELP.chm"

        'ファイル存在チェック
        objFile = New OutFile()
        ' Check_File's result is compared with 1. Any other value is treated as a missing file,
        ' and help is not opened.
        intCheck_file = objFile.Check_File(strHelpFileName)
        objFile = Nothing

        'ファイル無
        If intCheck_file <> 1 Then
            '異常とする
            objMsg = New DBNMessage()
            objMsg.Exclamation(9001, strHelpFileName & "がありません。", "ヘルプ表示")
            objMsg = Nothing
            objFile = Nothing
            Exit Sub
        End If

        ' The HelpProvider only holds the file path for ShowHelp and is disposed right afterwards,
        ' so it is never attached to a control.
        objHelp.HelpNamespace = strHelpFileName

        ' objTarget is cast to Control, so a non-control argument raises an invalid cast here. The
        ' topic navigator is used with 0 as its parameter.
        Help.ShowHelp(CType(objTarget, Control), objHelp.HelpNamespace, HelpNavigator.Topic, 0)

        'HTML Helpの解放
        objHelp.Dispose()

        Exit Sub

    End Sub

    '=========================================================================
    '= 名  称 : ExeSql()
    '= 機  能 : 　SQLを実行
    '= 注  意 :     
    '= 履  歴 :20031205 実行できないSQLに対する処理を追加
    '==========================================================================
    Public Sub ExeSql()
        Dim strSql As String
        Dim objExcOLE As ExeOLE
        Dim rstResult As OleDbDataReader
        Dim objMenu As MenuControl
        Dim objMSG As DBNMessage

        Try
            'SQLを専用変数に格納する。
            If (txtSql.Text = "") Then
                'SQL文を入力してください。
                objMSG = New DBNMessage
                objMSG.Exclamation(9011, "SQL文を入力してください。", "SQL")
                objMSG = Nothing
                Exit Sub
            End If
            ' The checks below work on a normalized copy: upper-cased, each line break turned into
            ' a space, and leading spaces removed. For example, "  select *" followed by a new
            ' line and "from dual" becomes "SELECT * FROM DUAL" and passes.
            strSql = txtSql.Text
            '大文字に変換
            strSql = strSql.ToUpper()
            '改行文字をスペースに変換
            strSql = strSql.Replace(System.Environment.NewLine, " ")
            '先頭のスペースを取り除く
            strSql = strSql.TrimStart(" "c)

            'SELECTから始まるSQL文であること。
            If Not strSql.StartsWith("SELECT") Then
                ' Text that does not start with SELECT after normalization is refused before any
                ' database call, so statements starting with another keyword never reach ExeOLE.
                objMSG = New DBNMessage
                objMSG.Exclamation(9021, "SELECT文のみサポートしています。", "SQL")
                objMSG = Nothing
                Exit Sub
            End If

            'FOR～のオプション付きであるSQL文で無いこと。

            If strSql.LastIndexOf("FOR UPDATE") <> -1 Then
                ' FOR UPDATE anywhere in the normalized text rejects the statement. This includes
                ' a FOR and an UPDATE split across lines, because line breaks have already become
                ' spaces.
                objMSG = New DBNMessage
                objMSG.Exclamation(9021, "SELECT文のみサポートしています。", "SQL")
                objMSG = Nothing
                Exit Sub
            End If
            ' The wait cursor set here is reset in Finally, so it is restored on every exit from
            ' this point, including the early returns below.
            Me.Cursor = Cursors.WaitCursor
            '指定したSQLを実行する
            objExcOLE = New ExeOLE()
            ' The statement sent is the original text box contents, not the upper-cased copy, so
            ' literals keep their case and the line breaks stay in.
            rstResult = CType(objExcOLE.ExeSql(txtSql.Text, gclsDBSession.oraConn), OleDbDataReader)
            'ステータスチェック
            If gclsDBSession.P_DbStatus = False Then
                '切断ボタン無効
                objMenu = New MenuControl()
                ' If execution left the session marked closed, the toolbar and menu go through the
                ' same MenuControl calls as ExitSession and the status-bar fields are cleared, but
                ' without the disconnect message.
                objMenu.SetToolBtn(tbbDiscon, tbbExe, tbbCsv)
                '切断ボタン無効
                objMenu.setMenu(mniD02, mniU01, mniU02)

                objMenu = Nothing
                bar_pDBName.Text = Nothing
                bar_pUName.Text = Nothing
                bar_pVersion.Text = Nothing
                Exit Sub
            Else
                ''SQL実行後の後処理

                If rstResult Is Nothing Then
                    '処理終了
                    Exit Sub
                End If

                '実行結果をDataGrid(表示一覧)に追加
                objExcOLE.ToGrid(grdSql, rstResult)
                ' The reader is closed once ToGrid has filled grdSql. A Nothing reader returns
                ' earlier and leaves the grid as it was.
                rstResult.Close()

            End If

        Catch exc As Exception
            ' VB fills Err from the caught exception, so its number and description are what gets
            ' shown. Finally then resets the cursor.
            objMSG = New DBNMessage
            objMSG.Exclamation(Err().Number, Err().Description, "SQL")
            objMSG = Nothing
        Finally
            rstResult = Nothing
            objExcOLE = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '=========================================================================
    '= 名  称 : ExeCsv()
    '= 機  能 : SQL実行結果をCSVファイルに出力
    '= 注  意 :
    '= 履  歴 :20031205 実行できないSQLに対する処理を追加
    '=========================================================================
    Public Sub ExeCsv()
        Dim strSql As String
        Dim objMenu As MenuControl
        Dim objMSG As DBNMessage

        Try
            ' ExeCsv repeats ExeSql's checks: the text must not be empty, and the normalized copy
            ' must start with SELECT and contain no FOR UPDATE.
            If (txtSql.Text = "") Then
                'SQL文を入力してください。
                objMSG = New DBNMessage
                objMSG.Exclamation(9011, "SQL文を入力してください。", "CSVファイル作成")
                objMSG = Nothing
                Exit Sub
            End If
            strSql = txtSql.Text

            '大文字に変換
            strSql = strSql.ToUpper()
            '改行文字をスペースに変換
            strSql = strSql.Replace(System.Environment.NewLine, " ")
            '先頭のスペースを取り除く
            strSql = strSql.TrimStart(" "c)

            If Not strSql.StartsWith("SELECT") Then
                objMSG = New DBNMessage
                objMSG.Exclamation(9021, "SELECT文のみサポートしています。", "CSVファイル作成")
                objMSG = Nothing
                Exit Sub
            End If

            If strSql.LastIndexOf("FOR UPDATE") <> -1 Then
                objMSG = New DBNMessage
                objMSG.Exclamation(9021, "SELECT文のみサポートしています。", "CSVファイル作成")
                objMSG = Nothing
                Exit Sub
            End If

            ' Running the query and writing the file are left to frmCsv. It receives the original
            ' SQL text and a default output path of DBN.csv in the startup folder.
            Dim frmChildForm As New frmCsv
            'フォームのプロパティに代入
            frmChildForm.mstrSql = txtSql.Text
            frmChildForm.txtFileName.Text = Application.StartupPath + "\DBN.csv"
            '別フォームを表示
            frmChildForm.ShowDialog()
            ' The modal form is disposed once it closes, before the session status is inspected.
            frmChildForm.Dispose()
            frmChildForm = Nothing
            'ステータスチェック
            If gclsDBSession.P_DbStatus = False Then
                '切断ボタン無効
                objMenu = New MenuControl()
                ' The session status is checked only after the dialog closes, because the export
                ' may have lost the connection. The same MenuControl and status-bar reset as in
                ' ExeSql follows.
                objMenu.SetToolBtn(tbbDiscon, tbbExe, tbbCsv)
                '切断ボタン無効
                objMenu.setMenu(mniD02, mniU01, mniU02)
                objMenu = Nothing
                bar_pDBName.Text = Nothing
                bar_pUName.Text = Nothing
                bar_pVersion.Text = Nothing
                Exit Sub
            End If
        Catch exc As Exception
            objMSG = New DBNMessage
            objMSG.Exclamation(Err().Number, Err().Description, "CSVファイル作成")
            objMSG = Nothing
        End Try
    End Sub

    '=========================================================================
    '= 名  称 : CreateSession
    '= 機  能 : データベース接続処理
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Public Sub CreateSession()
        Dim objDB As DBControl
        Dim objMSG As DBNMessage
        Dim objMenu As MenuControl

        Try

            Dim objLogin As frmLogin
            ' Login happens entirely inside the modal frmLogin. This method learns the outcome
            ' only from gclsDBSession.P_DbStatus afterwards.
            objLogin = New frmLogin
            'フォームを表示する
            objLogin.ShowDialog(Me)
            objLogin.Dispose()
            objLogin = Nothing


            'ステータスチェック
            'ログイン成功の場合
            If gclsDBSession.P_DbStatus Then
                ' On success, DBControl fills the version, database and user panels of the status
                ' bar.
                objDB = New DBControl
                '情報を表示
                objDB.DbLogin(bar_pVersion, bar_pDBName, bar_pUName)
                objDB = Nothing
                'ログイン失敗の場合
                'DB情報を消す
            ElseIf gclsDBSession.P_DbStatus = False Then
                ' On failure the three panels are emptied so no earlier connection's details
                ' remain.
                bar_pVersion.Text = ""
                bar_pDBName.Text = ""
                bar_pUName.Text = ""
            End If
            ' These MenuControl calls run after success and failure alike, with the same controls
            ' either way.
            objMenu = New MenuControl
            '切断、実行ボタン、CSVボタン成功
            objMenu.setMenu(mniD02, mniU01, mniU02)
            objMenu.SetToolBtn(tbbDiscon, tbbExe, tbbCsv)
            objMenu = Nothing

        Catch exc As Exception
            objMSG = New DBNMessage
            objMSG.Exclamation(Err().Number, Err().Description, "接続")
            objMSG = Nothing
            Exit Sub
        End Try

    End Sub

    '=========================================================================
    '= 名  称 : ExitSession
    '= 機  能 : 切断処理
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Public Sub ExitSession()
        Dim objMenu As MenuControl
        Dim objMSG As DBNMessage
        Try


            ' The session is closed first and the confirmation shown before the menus and status
            ' bar are reset. If ExitSession throws, the catch reports it and the menus and status
            ' bar stay as they were.
            gclsDBSession.ExitSession()
            objMSG = New DBNMessage
            objMSG.Information("切断しました。")
            objMSG = Nothing

            objMenu = New MenuControl()

            '切断、実行ボタン、CSVボタン無効
            objMenu.SetToolBtn(tbbDiscon, tbbExe, tbbCsv)
            '切断、実行ボタン、CSVメニュー無効
            objMenu.setMenu(mniD02, mniU01, mniU02)
            objMenu = Nothing

            ' Clearing the three panels matches what ExeSql and ExeCsv do when they find the
            ' session closed.
            bar_pDBName.Text = Nothing
            bar_pUName.Text = Nothing
            bar_pVersion.Text = Nothing


        Catch exc As Exception
            objMSG = New DBNMessage
            objMSG.Exclamation(Err().Number, Err().Description, "切断")
            objMSG = Nothing
            Exit Sub
        End Try
    End Sub

    '=========================================================================
    '= 名  称 : ShowTableList
    '= 機  能 : 対象データーベース内のテーブル検索を行い一覧表示する
    '= 注  意 :
    '= 履  歴 :
    '=========================================================================
    Public Sub ShowTableList()
        Dim strSql As String
        Dim strTName As String
        Dim objExcOle As ExeOLE
        Dim objdr As OleDbDataReader

        'テーブル一覧の表示
        lstTable.Items.Clear()
        ' Both lists are cleared before the status check, so without a connection this method
        ' leaves them empty rather than showing a stale schema.
        lstColumn.Items.Clear()
        'ステータスチェック
        If Not gclsDBSession.P_DbStatus Then
            Exit Sub
        End If

        'レコード検索SQL文生成
        strSql = "SELECT distinct(table_name) from user_tab_columns order by table_name"

        'OLE作成
        objExcOle = New ExeOLE

        'SQLを実行
        objdr = CType(objExcOle.ExeSql(strSql, gclsDBSession.oraConn), OleDbDataReader)

        ' The first query asks user_tab_columns for each table name once, sorted by name. A
        ' Nothing reader ends the refresh with both lists empty.
        If objdr Is Nothing Then
            Exit Sub
        End If

        '実行結果をListViewに追加
        objExcOle.ToListview(objdr, lstTable)

        objdr.Close()
        objdr = Nothing

        ' With no tables the column query is skipped and lstColumn stays empty.
        If lstTable.Items.Count = 0 Then
            Exit Sub
        End If

        ' The column list is filled for the first table in the sorted list without selecting it in
        ' lstTable. The name is quoted with doubled single quotes, as in
        ' lstTable_SelectedIndexChange.
        strTName = lstTable.Items(0).Text
        'レコード検索SQL文生成
        strSql = "SELECT column_name from user_tab_columns where table_name = '" & strTName.Replace("'", "''") & "' order by column_id"

        'SQLを実行
        objdr = CType(objExcOle.ExeSql(strSql, gclsDBSession.oraConn), OleDbDataReader)

        ' A Nothing reader leaves the column list empty.
        If objdr Is Nothing Then
            Exit Sub
        End If

        '実行結果をListViewに追加
        objExcOle.ToListview(objdr, lstColumn)

        objdr.Close()
        objdr = Nothing
        objExcOle = Nothing


    End Sub

#End Region

#Region "Drag&Drop"

    '=========================================================================
    '= 名  称 : txtSql_DragEnter
    '= 機  能 : ファイルDrag開始
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Private Sub txtSql_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSql.DragEnter
        'Drag＆Dropの値
        e.Effect = DragDropEffects.All

    End Sub

    '=========================================================================
    '= 名  称 : txtSql_DragDrop
    '= 機  能 : ファイルDrop
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Private Sub txtSql_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSql.DragDrop
        Dim strFileName() As String
        ' DragEnter accepts any drag, so non-file data also arrives here; GetData then returns
        ' Nothing and the method exits. Only the first of several dropped files is read: dropping
        ' a.sql and b.sql loads a.sql.
        strFileName = CType(e.Data.GetData(DataFormats.FileDrop, True), String())
        If strFileName Is Nothing OrElse strFileName.Length = 0 Then Exit Sub

        ReadText(strFileName(0))
    End Sub

    '=========================================================================
    '= 名  称 : lstTable_Resize
    '= 機  能 : リサイズ
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Private Sub lstTable_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTable.Resize
        ' The single column is kept as wide as the list itself, so table names use the full width
        ' after each resize.
        colTableName.Width = lstTable.Width
    End Sub

    '=========================================================================
    '= 名  称 : lstcolumn_Resize
    '= 機  能 : リサイズ
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Private Sub lstcolumn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColumn.Resize
        ' Same rule for the column list: its one column follows the list's width.
        colColumnName.Width = lstColumn.Width

    End Sub

    '=========================================================================
    '= 名  称 : txtSql_KeyDown
    '= 機  能 :
    '= 注  意 : 
    '= 
    '= 履  歴 : 
    '= 
    '=========================================================================
    Private Sub txtSql_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSql.KeyDown
        ' Pressing a modifier key alone is ignored. For other keys, only A with Control held
        ' selects the whole SQL text.
        Select Case e.KeyCode
            Case Keys.ControlKey, Keys.Menu, Keys.ShiftKey
                '何もしない
            Case Else
                ' KeyCode carries no modifier bits, so comparing its name with "A" matches
                ' whatever the Shift state is; Ctrl+Shift+A also selects all.
                If (e.KeyCode.ToString() = "A") And e.Control Then
                    ' ctrl + a で全選択  
                    txtSql.SelectAll()
                End If
        End Select
    End Sub
#End Region

End Class
