' Edits a list of connection entries, each a registered name, user name, password and host string,
' shown in lstUser and managed by a clsCooperationXMLList built from DBN_Const.LISTFILENAME.
' Selecting a row loads that entry into the four text boxes. The Set, Update, Delete, Up and Down
' buttons pass lstUser and the text box values to the list object, which does the list work
' itself. The form starts at zero opacity, and each Paint event hands the form to
' ControlScrean.FormOpacity.
Option Strict On
Option Explicit On 

Public Class frmControl

	Public Sub New()
		MyBase.New()

		' この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		
		' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim mobjOutFile As OutFile
        Dim mclsErrorMessage As DBNMessage

		' Any exception raised during setup, including one from building the list object, is
		' reported as critical and then swallowed. The form is still created, but
		' mclsXMLListSetting stays Nothing if its constructor failed.
		Try
			' Opacity is set to 0 before the form is first shown; any later change comes from the
			' FormOpacity call in the Paint handler.
			Me.Opacity = 0
			' The list object receives lstUser as well as the file name, so every later list
			' operation goes through this one instance.
			Me.mclsXMLListSetting = New clsCooperationXMLList(DBN_Const.LISTFILENAME, Me.lstUser)
			Dim mintCheck As Integer
			Dim mstrIconPath As String = System.Windows.Forms.Application.StartupPath & "\DBN_ICON.ico"
			mobjOutFile = New OutFile
			' The icon is loaded only when Check_File returns 1; any other result leaves the
			' form's default icon in place.
			mintCheck = mobjOutFile.Check_File(mstrIconPath)
			If mintCheck = 1 Then Me.Icon = New System.Drawing.Icon(mstrIconPath)
			mobjOutFile = Nothing
		Catch oExcept As Exception
            mclsErrorMessage = New DBNMessage
            ' Err.Number and Err.Description still describe the exception caught above, because
            ' Visual Basic fills Err when a Catch block runs.
            mclsErrorMessage.Critical(Err.Number, Err.Description, "設定画面の初期化")
            mclsErrorMessage = Nothing
		End Try
	End Sub

    ' ===================================================================================
    ' Begin Insert Function 
    ' ===================================================================================
    Private Sub frmControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim mobjControlScrean As ControlScrean

        ' A new ControlScrean is created on every paint, and paints can happen many times, so
        ' FormOpacity must tolerate repeated calls.
        mobjControlScrean = New ControlScrean
        mobjControlScrean.FormOpacity(Me)
        mobjControlScrean = Nothing
	End Sub

	' ===================================================================================
	' End Insert Function 
	' ===================================================================================

	Private Sub txtTitle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.GotFocus
		' Each of the four text boxes uses the same pair of handlers: CurrentTxt when it gains
		' focus and NonCurrentTxt when it loses it.
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.CurrentTxt(Me.txtTitle)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtTitle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.Leave
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.NonCurrentTxt(Me.txtTitle)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtHName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHName.GotFocus
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.CurrentTxt(Me.txtHName)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtHName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHName.Leave
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.NonCurrentTxt(Me.txtHName)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtPasswd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPasswd.GotFocus
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.CurrentTxt(Me.txtPasswd)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtPasswd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPasswd.Leave
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.NonCurrentTxt(Me.txtPasswd)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtUname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUname.GotFocus
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.CurrentTxt(Me.txtUname)
		mobjBackClor = Nothing
	End Sub

	Private Sub txtUname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUname.Leave
		Dim mobjBackClor As BackClolrText

		mobjBackClor = New BackClolrText
		Call mobjBackClor.NonCurrentTxt(Me.txtUname)
		mobjBackClor = Nothing
    End Sub

#Region "Original Class member" '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    'メンバー変数宣言
	Private mclsXMLListSetting As clsCooperationXMLList

#End Region

#Region "Original Event Functins" '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	'=========================================================
	' Name      :lstUser_SelectedIndexChanged
	' Function  :接続先一覧の行が選択されたとき設定を読み込む
	' Arg1      :不要だがデフォルトトリガなので定義
	' Arg2      :不要だがデフォルトトリガなので定義
	' Return    :なし
	' Udpate    :2004/10/05 新規作成
	'=========================================================
    Private Sub lstUser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUser.SelectedIndexChanged

        ' SelectedIndexChanged can fire while nothing is selected, for example as a selection is
        ' cleared, and SelectedItems(0) would then fail, so such events are skipped.
        If Me.lstUser.SelectedItems.Count = 0 Then

            Exit Sub

        End If

		' SelectList fills the mem properties for the chosen row, so it must run before they are
		' copied into the text boxes.
		Call Me.mclsXMLListSetting.SelectList(Me.lstUser.SelectedItems(0))

		' The registered name shown in txtTitle comes from memAlies.
		Me.txtTitle.Text = Me.mclsXMLListSetting.memAlies
		Me.txtUname.Text = Me.mclsXMLListSetting.memUserName
		Me.txtPasswd.Text = Me.mclsXMLListSetting.memPassWord
		Me.txtHName.Text = Me.mclsXMLListSetting.memHostString
	End Sub

	'=========================================================
	' Name      :btnSet_Click
	' Function  :接続先一覧にリストを追加する
	' Arg1      :不要だがデフォルトトリガなので定義
	' Arg2      :不要だがデフォルトトリガなので定義
	' Return    :なし
	' Udpate    :2004/10/05 新規作成
	'=========================================================
	Private Sub btnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSet.Click
		Dim mclsErrorMessage As DBNMessage

		mclsErrorMessage = New DBNMessage

		' Title, user name and host string are checked in that order, and only the first empty
		' field is reported. The password may be left empty, and every message shares code 9011.
		If Me.txtTitle.Text = "" Then

			Call mclsErrorMessage.Exclamation(9011, "「登録名」を設定してください。", "ユーザー情報登録")

		ElseIf Me.txtUname.Text = "" Then

			Call mclsErrorMessage.Exclamation(9011, "「ユーザー名」を設定してください。", "ユーザー情報登録")

		ElseIf Me.txtHName.Text = "" Then

			Call mclsErrorMessage.Exclamation(9011, "「ホスト文字列」を設定してください。", "ユーザー情報登録")
		Else

			' Runs only once all required fields are filled. The list object takes lstUser, so it
			' can add the new entry to the visible list itself.
			Call Me.mclsXMLListSetting.CreateListItem(Me.lstUser, Me.txtTitle.Text, Me.txtUname.Text, Me.txtPasswd.Text, Me.txtHName.Text)
		End If

	End Sub

	'=========================================================
	' Name      :btnUnset_Click
	' Function  :接続先一覧のリストを削除する
	' Arg1      :不要だがデフォルトトリガなので定義
	' Arg2      :不要だがデフォルトトリガなので定義
	' Return    :なし
	' Udpate    :2004/10/05 新規作成
	'=========================================================
	Private Sub btnUnset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnset.Click

		' No selection check happens here, so which entry is removed, and what happens with no
		' selection, depends only on DeleteListItem and lstUser's state.
		Call Me.mclsXMLListSetting.DeleteListItem(Me.lstUser)
	End Sub

	'=========================================================
	' Name      :btnUpdate_Click
	' Function  :接続先一覧のリストを更新する
	' Arg1      :不要だがデフォルトトリガなので定義
	' Arg2      :不要だがデフォルトトリガなので定義
	' Return    :なし
	' Udpate    :2004/10/05 新規作成
	'=========================================================
	Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
		Dim mclsErrorMessage As DBNMessage

		mclsErrorMessage = New DBNMessage

		If Me.txtTitle.Text = "" Then

			Call mclsErrorMessage.Exclamation(9011, "「登録名」を設定してください。", "ユーザー情報登録")

		ElseIf Me.txtUname.Text = "" Then

			Call mclsErrorMessage.Exclamation(9011, "「ユーザー名」を設定してください。", "ユーザー情報登録")

		ElseIf Me.txtHName.Text = "" Then

			Call mclsErrorMessage.Exclamation(9011, "「ホスト文字列」を設定してください。", "ユーザー情報登録")
		Else

			' Uses the same validation as btnSet_Click; only the final call differs, updating the
			' entry in lstUser instead of adding one.
			Call Me.mclsXMLListSetting.UpdateListItem(Me.lstUser, Me.txtTitle.Text, Me.txtUname.Text, Me.txtPasswd.Text, Me.txtHName.Text)
		End If

	End Sub

	'=========================================================
	' Name      :btnUp_Click
	' Function  :接続先一覧のリストの表示位置をひとつ上へ動かす
	' Arg1      :不要だがデフォルトトリガなので定義
	' Arg2      :不要だがデフォルトトリガなので定義
	' Return    :なし
	' Udpate    :2004/10/05 新規作成
	'=========================================================
	Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click

		' The direction is passed as the DBN_Const.UPSTRING constant; MoveListItem reads lstUser
		' to find the row to move.
		Call Me.mclsXMLListSetting.MoveListItem(Me.lstUser, DBN_Const.UPSTRING)
    End Sub

    '=========================================================
    ' Name      :btnDown_Click
    ' Function  :接続先一覧のリストの表示位置をひとつ下へ動かす
    ' Arg1      :不要だがデフォルトトリガなので定義
    ' Arg2      :不要だがデフォルトトリガなので定義
    ' Return    :なし
    ' Udpate    :2004/10/05 新規作成
    '=========================================================
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click

        ' Same as btnUp_Click, but passes DBN_Const.DOWNSTRING.
        Call Me.mclsXMLListSetting.MoveListItem(Me.lstUser, DBN_Const.DOWNSTRING)
    End Sub

	Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

		' The handler only releases the reference to the list object. After this, any other list
		' handler would find the field Nothing.
		Me.mclsXMLListSetting = Nothing
	End Sub

#End Region ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

End Class
