Partial Class frmControl
	Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

	'フォームが dispose をオーバーライドし、コンポーネントの一覧をクリーンアップします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	Friend WithEvents lblUname As System.Windows.Forms.Label
	Friend WithEvents lblHName As System.Windows.Forms.Label
	Friend WithEvents txtUname As System.Windows.Forms.TextBox
	Friend WithEvents txtHName As System.Windows.Forms.TextBox
	Friend WithEvents clmUName As System.Windows.Forms.ColumnHeader
	Friend WithEvents lstUser As System.Windows.Forms.ListView
	Friend WithEvents clmHName As System.Windows.Forms.ColumnHeader
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents clmToroku As System.Windows.Forms.ColumnHeader
	Friend WithEvents btnUpdate As System.Windows.Forms.Button
	Friend WithEvents txtPasswd As System.Windows.Forms.TextBox
	Friend WithEvents btnSet As System.Windows.Forms.Button
	Friend WithEvents lblPasswd As System.Windows.Forms.Label
	Friend WithEvents btnDown As System.Windows.Forms.Button
	Friend WithEvents btnUp As System.Windows.Forms.Button
	Friend WithEvents btnUnset As System.Windows.Forms.Button
	Friend WithEvents txtTitle As System.Windows.Forms.TextBox
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.txtPasswd = New System.Windows.Forms.TextBox
        Me.lblPasswd = New System.Windows.Forms.Label
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnUnset = New System.Windows.Forms.Button
        Me.btnSet = New System.Windows.Forms.Button
        Me.lstUser = New System.Windows.Forms.ListView
        Me.clmToroku = New System.Windows.Forms.ColumnHeader
        Me.clmHName = New System.Windows.Forms.ColumnHeader
        Me.clmUName = New System.Windows.Forms.ColumnHeader
        Me.txtHName = New System.Windows.Forms.TextBox
        Me.txtUname = New System.Windows.Forms.TextBox
        Me.lblHName = New System.Windows.Forms.Label
        Me.lblUname = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(304, 400)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(60, 24)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "キャンセル"
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(157, 400)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(60, 24)
        Me.btnUpdate.TabIndex = 11
        Me.btnUpdate.Text = "更　新"
        '
        'txtPasswd
        '
        Me.txtPasswd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtPasswd.Location = New System.Drawing.Point(111, 75)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(248, 19)
        Me.txtPasswd.TabIndex = 5
        Me.txtPasswd.Text = ""
        '
        'lblPasswd
        '
        Me.lblPasswd.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPasswd.Location = New System.Drawing.Point(9, 75)
        Me.lblPasswd.Name = "lblPasswd"
        Me.lblPasswd.Size = New System.Drawing.Size(96, 19)
        Me.lblPasswd.TabIndex = 4
        Me.lblPasswd.Text = "パスワード(&P) ："
        Me.lblPasswd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(344, 179)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(20, 20)
        Me.btnDown.TabIndex = 9
        Me.btnDown.Text = "↓"
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(344, 155)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(20, 20)
        Me.btnUp.TabIndex = 8
        Me.btnUp.Text = "↑"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(109, 13)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(250, 19)
        Me.txtTitle.TabIndex = 1
        Me.txtTitle.Text = ""
        '
        'lblTitle
        '
        Me.lblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle.Location = New System.Drawing.Point(5, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(100, 19)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "登録名(&T) ："
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnUnset
        '
        Me.btnUnset.Location = New System.Drawing.Point(230, 400)
        Me.btnUnset.Name = "btnUnset"
        Me.btnUnset.Size = New System.Drawing.Size(60, 24)
        Me.btnUnset.TabIndex = 12
        Me.btnUnset.Text = "削　除"
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(84, 400)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(60, 24)
        Me.btnSet.TabIndex = 10
        Me.btnSet.Text = "登　録"
        '
        'lstUser
        '
        Me.lstUser.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmToroku, Me.clmHName, Me.clmUName})
        Me.lstUser.FullRowSelect = True
        Me.lstUser.GridLines = True
        Me.lstUser.HideSelection = False
        Me.lstUser.Location = New System.Drawing.Point(15, 139)
        Me.lstUser.MultiSelect = False
        Me.lstUser.Name = "lstUser"
        Me.lstUser.Size = New System.Drawing.Size(326, 248)
        Me.lstUser.TabIndex = 23
        Me.lstUser.TabStop = False
        Me.lstUser.View = System.Windows.Forms.View.Details
        '
        'clmToroku
        '
        Me.clmToroku.Text = "登録名"
        Me.clmToroku.Width = 100
        '
        'clmHName
        '
        Me.clmHName.Text = "ホスト文字列"
        Me.clmHName.Width = 100
        '
        'clmUName
        '
        Me.clmUName.Text = "ユーザー名"
        Me.clmUName.Width = 120
        '
        'txtHName
        '
        Me.txtHName.Location = New System.Drawing.Point(109, 106)
        Me.txtHName.Name = "txtHName"
        Me.txtHName.Size = New System.Drawing.Size(250, 19)
        Me.txtHName.TabIndex = 7
        Me.txtHName.Text = ""
        '
        'txtUname
        '
        Me.txtUname.Location = New System.Drawing.Point(109, 44)
        Me.txtUname.Name = "txtUname"
        Me.txtUname.Size = New System.Drawing.Size(250, 19)
        Me.txtUname.TabIndex = 3
        Me.txtUname.Text = ""
        '
        'lblHName
        '
        Me.lblHName.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHName.Location = New System.Drawing.Point(5, 106)
        Me.lblHName.Name = "lblHName"
        Me.lblHName.Size = New System.Drawing.Size(100, 19)
        Me.lblHName.TabIndex = 6
        Me.lblHName.Text = "ホスト文字列(&H) ："
        Me.lblHName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUname
        '
        Me.lblUname.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUname.Location = New System.Drawing.Point(5, 44)
        Me.lblUname.Name = "lblUname"
        Me.lblUname.Size = New System.Drawing.Size(100, 19)
        Me.lblUname.TabIndex = 2
        Me.lblUname.Text = "ユーザー名(&U) ："
        Me.lblUname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmControl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(376, 439)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnUpdate, Me.txtPasswd, Me.lblPasswd, Me.btnDown, Me.btnUp, Me.txtTitle, Me.lblTitle, Me.btnUnset, Me.btnSet, Me.lstUser, Me.txtHName, Me.txtUname, Me.lblHName, Me.lblUname, Me.btnClose})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmControl"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DBナース - [接続リスト登録]"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
