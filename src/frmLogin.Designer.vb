Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Formăオーバー ライドは コンポーネント一覧をクリーン アップするために使用されます。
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
    Friend WithEvents lstLogin As System.Windows.Forms.ListView
    Friend WithEvents clhHostString As System.Windows.Forms.ColumnHeader
    Friend WithEvents clhAlies As System.Windows.Forms.ColumnHeader
    Friend WithEvents cobSet As System.Windows.Forms.Button
    Friend WithEvents lblPasswd As System.Windows.Forms.Label
    Friend WithEvents lblUname As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblHName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents clhUserName As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtUname As System.Windows.Forms.TextBox
    Friend WithEvents txtHName As System.Windows.Forms.TextBox
    Friend WithEvents txtPasswd As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblUname = New System.Windows.Forms.Label()
        Me.lblPasswd = New System.Windows.Forms.Label()
        Me.lblHName = New System.Windows.Forms.Label()
        Me.txtUname = New System.Windows.Forms.TextBox()
        Me.txtPasswd = New System.Windows.Forms.TextBox()
        Me.txtHName = New System.Windows.Forms.TextBox()
        Me.lstLogin = New System.Windows.Forms.ListView()
        Me.clhAlies = New System.Windows.Forms.ColumnHeader()
        Me.clhHostString = New System.Windows.Forms.ColumnHeader()
        Me.clhUserName = New System.Windows.Forms.ColumnHeader()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cobSet = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblUname
        '
        Me.lblUname.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUname.Location = New System.Drawing.Point(10, 17)
        Me.lblUname.Name = "lblUname"
        Me.lblUname.Size = New System.Drawing.Size(100, 16)
        Me.lblUname.TabIndex = 1
        Me.lblUname.Text = "ユーザー名(&U) ："
        Me.lblUname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPasswd
        '
        Me.lblPasswd.Location = New System.Drawing.Point(10, 45)
        Me.lblPasswd.Name = "lblPasswd"
        Me.lblPasswd.Size = New System.Drawing.Size(100, 16)
        Me.lblPasswd.TabIndex = 3
        Me.lblPasswd.Text = "パスワード(&P) ："
        Me.lblPasswd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHName
        '
        Me.lblHName.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHName.Location = New System.Drawing.Point(10, 73)
        Me.lblHName.Name = "lblHName"
        Me.lblHName.Size = New System.Drawing.Size(100, 16)
        Me.lblHName.TabIndex = 5
        Me.lblHName.Text = "ホスト文字列(&H) ："
        Me.lblHName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUname
        '
        Me.txtUname.Location = New System.Drawing.Point(110, 16)
        Me.txtUname.Name = "txtUname"
        Me.txtUname.Size = New System.Drawing.Size(250, 19)
        Me.txtUname.TabIndex = 2
        Me.txtUname.Text = ""
        '
        'txtPasswd
        '
        Me.txtPasswd.Location = New System.Drawing.Point(110, 44)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(250, 19)
        Me.txtPasswd.TabIndex = 4
        Me.txtPasswd.Text = ""
        '
        'txtHName
        '
        Me.txtHName.Location = New System.Drawing.Point(110, 72)
        Me.txtHName.Name = "txtHName"
        Me.txtHName.Size = New System.Drawing.Size(250, 19)
        Me.txtHName.TabIndex = 6
        Me.txtHName.Text = ""
        '
        'lstLogin
        '
        Me.lstLogin.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clhAlies, Me.clhHostString, Me.clhUserName})
        Me.lstLogin.FullRowSelect = True
        Me.lstLogin.GridLines = True
        Me.lstLogin.Location = New System.Drawing.Point(8, 136)
        Me.lstLogin.MultiSelect = False
        Me.lstLogin.Name = "lstLogin"
        Me.lstLogin.Size = New System.Drawing.Size(352, 88)
        Me.lstLogin.TabIndex = 4
        Me.lstLogin.TabStop = False
        Me.lstLogin.View = System.Windows.Forms.View.Details
        '
        'clhAlies
        '
        Me.clhAlies.Text = "登録名"
        Me.clhAlies.Width = 100
        '
        'clhHostString
        '
        Me.clhHostString.Text = "ホスト文字列"
        Me.clhHostString.Width = 100
        '
        'clhUserName
        '
        Me.clhUserName.Text = "ユーザー名"
        Me.clhUserName.Width = 145
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(160, 104)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "接　続"
        '
        'cobSet
        '
        Me.cobSet.Location = New System.Drawing.Point(230, 104)
        Me.cobSet.Name = "cobSet"
        Me.cobSet.Size = New System.Drawing.Size(60, 24)
        Me.cobSet.TabIndex = 8
        Me.cobSet.Text = "登　録..."
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(300, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "キャンセル"
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(376, 237)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cobSet, Me.btnCancel, Me.btnOK, Me.lstLogin, Me.txtHName, Me.txtPasswd, Me.txtUname, Me.lblHName, Me.lblPasswd, Me.lblUname})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DBナース - [ログオン]"
        Me.ResumeLayout(False)

    End Sub

End Class
