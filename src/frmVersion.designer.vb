<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVersion
#Region " Windows フォーム デザイナーで生成されたコード "

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTypeTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents lblKeikoku As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pctImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents grpKeikoku As System.Windows.Forms.GroupBox
    Friend WithEvents lnkDBNurse As System.Windows.Forms.LinkLabel
    '注意: 以下のプロシージャは、Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblTypeTitle = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.grpKeikoku = New System.Windows.Forms.GroupBox
        Me.lblKeikoku = New System.Windows.Forms.Label
        Me.pctImage = New System.Windows.Forms.PictureBox
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.lblLicense = New System.Windows.Forms.Label
        Me.lnkDBNurse = New System.Windows.Forms.LinkLabel
        Me.grpKeikoku.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(304, 274)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "O K"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(55, 5)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(310, 35)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblTypeTitle
        '
        Me.lblTypeTitle.Location = New System.Drawing.Point(8, 74)
        Me.lblTypeTitle.Name = "lblTypeTitle"
        Me.lblTypeTitle.Size = New System.Drawing.Size(310, 19)
        Me.lblTypeTitle.TabIndex = 2
        Me.lblTypeTitle.Text = "ライセンス・タイプ："
        Me.lblTypeTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblType
        '
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblType.Location = New System.Drawing.Point(8, 94)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(360, 19)
        Me.lblType.TabIndex = 3
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpKeikoku
        '
        Me.grpKeikoku.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKeikoku})
        Me.grpKeikoku.Location = New System.Drawing.Point(5, 178)
        Me.grpKeikoku.Name = "grpKeikoku"
        Me.grpKeikoku.Size = New System.Drawing.Size(363, 80)
        Me.grpKeikoku.TabIndex = 6
        Me.grpKeikoku.TabStop = False
        Me.grpKeikoku.Text = "警告"
        '
        'lblKeikoku
        '
        Me.lblKeikoku.Location = New System.Drawing.Point(5, 15)
        Me.lblKeikoku.Name = "lblKeikoku"
        Me.lblKeikoku.Size = New System.Drawing.Size(355, 56)
        Me.lblKeikoku.TabIndex = 7
        '
        'pctImage
        '
        Me.pctImage.Location = New System.Drawing.Point(8, 17)
        Me.pctImage.Name = "pctImage"
        Me.pctImage.Size = New System.Drawing.Size(35, 35)
        Me.pctImage.TabIndex = 0
        Me.pctImage.TabStop = False
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(8, 145)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(360, 19)
        Me.txtLicense.TabIndex = 5
        Me.txtLicense.Text = ""
        '
        'lblLicense
        '
        Me.lblLicense.Location = New System.Drawing.Point(8, 123)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(96, 19)
        Me.lblLicense.TabIndex = 4
        Me.lblLicense.Text = "ライセンス・キー："
        Me.lblLicense.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lnkDBNurse
        '
        Me.lnkDBNurse.Location = New System.Drawing.Point(76, 46)
        Me.lnkDBNurse.Name = "lnkDBNurse"
        Me.lnkDBNurse.Size = New System.Drawing.Size(273, 19)
        Me.lnkDBNurse.TabIndex = 9
        Me.lnkDBNurse.TabStop = True
        Me.lnkDBNurse.Text = "http://www.dbnurse.example/dbnurse/"
        '
        'frmVersion
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(374, 303)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lnkDBNurse, Me.lblLicense, Me.txtLicense, Me.grpKeikoku, Me.lblType, Me.lblTypeTitle, Me.lblVersion, Me.pctImage, Me.btnOK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVersion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DBナース - [バージョン]"
        Me.grpKeikoku.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
