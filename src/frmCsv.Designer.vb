Partial Public Class frmCsv
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbSQuote As System.Windows.Forms.RadioButton
    Friend WithEvents rdbWQuote As System.Windows.Forms.RadioButton
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rdbNone As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCsv))
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.btnSansyo = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbNone = New System.Windows.Forms.RadioButton
        Me.rdbSQuote = New System.Windows.Forms.RadioButton
        Me.rdbWQuote = New System.Windows.Forms.RadioButton
        Me.lblFileName = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(5, 165)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(324, 19)
        Me.txtFileName.TabIndex = 1
        Me.txtFileName.Text = "TextBox1"
        '
        'btnSansyo
        '
        Me.btnSansyo.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSansyo.Location = New System.Drawing.Point(329, 164)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(40, 20)
        Me.btnSansyo.TabIndex = 2
        Me.btnSansyo.Text = "参照..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbNone, Me.rdbSQuote, Me.rdbWQuote})
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 131)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "データ・デリミタ"
        '
        'rdbNone
        '
        Me.rdbNone.Checked = True
        Me.rdbNone.Location = New System.Drawing.Point(12, 16)
        Me.rdbNone.Name = "rdbNone"
        Me.rdbNone.Size = New System.Drawing.Size(120, 20)
        Me.rdbNone.TabIndex = 3
        Me.rdbNone.TabStop = True
        Me.rdbNone.Text = "なし"
        '
        'rdbSQuote
        '
        Me.rdbSQuote.Location = New System.Drawing.Point(12, 88)
        Me.rdbSQuote.Name = "rdbSQuote"
        Me.rdbSQuote.Size = New System.Drawing.Size(120, 20)
        Me.rdbSQuote.TabIndex = 2
        Me.rdbSQuote.Text = "シングルクォート(')"
        '
        'rdbWQuote
        '
        Me.rdbWQuote.Location = New System.Drawing.Point(12, 52)
        Me.rdbWQuote.Name = "rdbWQuote"
        Me.rdbWQuote.Size = New System.Drawing.Size(120, 20)
        Me.rdbWQuote.TabIndex = 1
        Me.rdbWQuote.Text = "ダブルクォート("")"
        '
        'lblFileName
        '
        Me.lblFileName.Location = New System.Drawing.Point(5, 141)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(100, 20)
        Me.lblFileName.TabIndex = 4
        Me.lblFileName.Text = "ファイル名："
        Me.lblFileName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(240, 200)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "実　行"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(310, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "キャンセル"
        '
        'frmCsv
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(376, 237)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnOK, Me.lblFileName, Me.GroupBox1, Me.btnSansyo, Me.txtFileName})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCsv"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DBナース - [CSV作成]"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
