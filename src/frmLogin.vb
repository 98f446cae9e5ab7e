' Runs a login dialog that takes a user name, password and host string, either typed or filled
' from a saved-login list, and opens a database session through the shared gclsDBSession object.
' The constructor starts the form fully transparent and binds lstLogin to gclsXMLListLogin. The
' Paint handler then passes the form to ControlScrean.FormOpacity. On OK, any open session is
' ended before a new one is created; success closes the dialog, and failure clears the owner
' frmMain's status bar and resets its menus and toolbar, so Owner must be a frmMain.
Option Strict On
Option Explicit On 

Public Class frmLogin

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Any exception while loading the list or the icon is reported through DBNMessage.Critical
        ' with the Err number and description, and construction still completes, so the form may
        ' open without the icon.
        Try
            ' Opacity starts at 0, and the Paint handler hands the form to FormOpacity on each
            ' repaint.
            Me.Opacity = 0 '透明
            'μ結果共通でXMLリスト′-----------------------------------------------------------------
            gclsXMLListLogin = New clsCooperationXMLList(LISTFILENAME, lstLogin)

            'μウィンドウのアイコン-------------------------------------------------------------------
            Dim strICO As String = Application.StartupPath & "\DBN_ICON.ico"
            Dim clsFile As New OutFile
            Dim lngFileRes As Integer = clsFile.Check_File(strICO)

            'μファイルの存在チェック-----------------------------------------------------------------
            If lngFileRes = 1 Then
                ' The icon is loaded only when Check_File returns 1; any other result keeps the
                ' designer's icon.
                Me.Icon = New System.Drawing.Icon(strICO)
            End If
            clsFile = Nothing
        Catch myException As Exception
            Dim clsMessage As New DBNMessage
            clsMessage.Critical(Err.Number, Err.Description, "ログオン画面の初期化")
            clsMessage = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each text box has a GotFocus/Leave pair that calls BackClolrText.CurrentTxt on entry and
    ''' NonCurrentTxt on exit.
    ''' </summary>
    Private Sub txtHName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthname.GotFocus
        'μカレントテキスト設定-----------------------------------------------------------------------
        Dim clsText As New DBN2.BackClolrText
        clsText.CurrentTxt(txthname)
        clsText = Nothing
    End Sub

    Private Sub txtHName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthname.Leave
        'μカレントテキスト設定--------------------------------------------------------------------
        Dim clsText As New DBN2.BackClolrText
        clsText.NonCurrentTxt(txthname)
        clsText = Nothing
    End Sub

    Private Sub txtPasswd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpasswd.GotFocus
        'μカレントテキスト設定-----------------------------------------------------------------------
        Dim clsText As New DBN2.BackClolrText
        clsText.CurrentTxt(txtpasswd)
        clsText = Nothing
    End Sub

    Private Sub txtPasswd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpasswd.Leave
        'μカレントテキスト設定------------------------------------------------------------------------
        Dim clsText As New DBN2.BackClolrText
        clsText.NonCurrentTxt(txtpasswd)
        clsText = Nothing
    End Sub

    Private Sub txtUname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtuname.GotFocus
        'μカレントテキスト設定------------------------------------------------------------------------
        Dim clsText As New DBN2.BackClolrText
        clsText.CurrentTxt(txtuname)
        clsText = Nothing
    End Sub

    Private Sub txtUname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtuname.Leave
        'μカレントテキスト設定-----------------------------------------------------------------------
        Dim clsText As New DBN2.BackClolrText
        clsText.NonCurrentTxt(txtuname)
        clsText = Nothing
    End Sub

    ''' <summary>
    ''' Paint fires on every repaint, not just the first, so FormOpacity runs each time the form is
    ''' redrawn.
    ''' </summary>
    Private Sub frmLogin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        'μ透明処理
        Dim clsControlScrean As New ControlScrean
        clsControlScrean.FormOpacity(Me)
        clsControlScrean = Nothing
    End Sub

    ''' <summary>
    ''' The settings dialog is modal, so the list reload below runs only after it closes and picks
    ''' up entries changed there.
    ''' </summary>
    Private Sub cobSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cobSet.Click
        'μ設定画面表示---------------------------------------------------------------------------
        Dim frmControl As New frmControl
        frmControl.ShowDialog()
        frmControl.Dispose()
        frmControl = Nothing

        'μリスト更新--------------------------------------------------------------------------------
        gclsXMLListLogin.Refresh(LISTFILENAME, lstLogin)

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim clsMessage As DBNMessage '共通メッセージクラス
        Dim blnResult As Boolean

        Try
            'μ入力チェック--------------------------------------------------------------------------
            If txtuname.Text = Nothing Or txtpasswd.Text = Nothing Or txthname.Text = Nothing Then
                ' Text is compared with Nothing, so an empty string in any of the three boxes
                ' counts as missing and shows warning 9011. The Exit Sub still passes through
                ' Finally, which restores the cursor.
                clsMessage = New DBNMessage
                'μ入力項目不足---------------------------------------------------------------------------
                clsMessage.Exclamation(9011, "入力されていない項目があります。", "ログオン")
                clsMessage = Nothing
                Exit Sub
            End If

            ' The wait cursor is reset in Finally on every path: early exit, success, failure or
            ' exception.
            Me.Cursor = Cursors.WaitCursor

            'μセッション確立済み---------------------------------------------------------------------
            If gclsDBSession.P_DbStatus = True Then
                'μセッションの切断-------------------------------------------------------------------
                gclsDBSession.ExitSession()
            End If

            'μセッション作成前ステータス-------------------------------------------------------------
            blnResult = gclsDBSession.CreateSession(txtuname.Text, txtpasswd.Text, txthname.Text)

            'μセッション作成成功ステータス-----------------------------------------------------------
            If blnResult = True Then
                'μセッション作成後ステータス---------------------------------------------------------------------------------

                '正常にログインすればTrue
                gclsDBSession.P_DbStatus = True
                'インスタンス名にを取得できない場合、ホスト文字列をインスタンス名とする
                If gclsDBSession.P_InstName = "" Then
                    ' When the session reports no instance name, the typed host string is used in
                    ' its place.
                    gclsDBSession.P_InstName = txthname.Text
                End If
                ' The dialog closes only after a successful login; on failure it stays open for
                ' another try.
                Me.Close()

                'μセッション作成失敗ステータス-----------------------------------------------------------
            Else
                ' The old session was ended before CreateSession, so a failed attempt leaves no
                ' connection. The owner's version, database name and user fields are therefore
                ' blanked. If Owner is not a frmMain, CType throws and the Catch below reports it.
                CType(Me.Owner, frmMain).bar_pVersion.Text = ""
                CType(Me.Owner, frmMain).bar_pDBName.Text = ""
                CType(Me.Owner, frmMain).bar_pUName.Text = ""

                'μメニューコントロールクラス
                Dim clsMenuControl As New MenuControl

                'μメニュー制御---------------------------------------------------------------------------
                clsMenuControl.setMenu(CType(Me.Owner, frmMain).mniD02, CType(Me.Owner, frmMain).mniU01, CType(Me.Owner, frmMain).mniU02)
                'μツールバー制御-------------------------------------------------------------------------
                clsMenuControl.SetToolBtn(CType(Me.Owner, frmMain).tbbDiscon, CType(Me.Owner, frmMain).tbbExe, CType(Me.Owner, frmMain).tbbCsv)
                clsMenuControl = Nothing

            End If
        Catch myException As Exception
            'μ異常処理-------------------------------------------------------------------------------
            clsMessage = New DBNMessage
            ' Errors from the session calls or the owner casts are shown as an exclamation and
            ' leave the form open.
            clsMessage.Exclamation(Err.Number, Err.Description, "セッションの確立")
            clsMessage = Nothing
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus, so the list is reloaded then as well as
    ''' after the settings dialog.
    ''' </summary>
    Private Sub frmLogin_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        'μリスト更新--------------------------------------------------------------------------------
        gclsXMLListLogin.Refresh(LISTFILENAME, lstLogin)

    End Sub

    Private Sub lstLogin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLogin.SelectedIndexChanged

        ' SelectedIndexChanged also fires when the selection is cleared, leaving no item to read.
        If lstLogin.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        'Notice: SelectedItemsから取得するキーは、データを追加した順番となります。
        'グローバル変数格納
        gclsXMLListLogin.SelectList(lstLogin.SelectedItems.Item(0))

        '変数格納
        Me.txtUname.Text = gclsXMLListLogin.memUserName
        ' The text boxes are overwritten with the user name, password and host that SelectList
        ' stored from the chosen item.
        Me.txtPasswd.Text = gclsXMLListLogin.memPassWord
        Me.txthname.Text = gclsXMLListLogin.memHostString
    End Sub
End Class
