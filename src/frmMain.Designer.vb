<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents bar_pVersion As System.Windows.Forms.StatusBarPanel
    Friend WithEvents bar_pDBName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents bar_pUName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mniD02 As System.Windows.Forms.MenuItem
    Friend WithEvents mniU01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniU02 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbDiscon As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbExe As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCsv As System.Windows.Forms.ToolBarButton
    Friend WithEvents trvSql As System.Windows.Forms.TreeView
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents barTool As System.Windows.Forms.ToolBar
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents splTate As System.Windows.Forms.Splitter
    Friend WithEvents pnlkaisetsu As System.Windows.Forms.Panel
    Friend WithEvents txtKaisetsu As System.Windows.Forms.TextBox
    Friend WithEvents mniF00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniF01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniF02 As System.Windows.Forms.MenuItem
    Friend WithEvents mniF03 As System.Windows.Forms.MenuItem
    Friend WithEvents mniF04 As System.Windows.Forms.MenuItem
    Friend WithEvents mniV00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniV01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniV02 As System.Windows.Forms.MenuItem
    Friend WithEvents mniV03 As System.Windows.Forms.MenuItem
    Friend WithEvents mniD00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniD01 As System.Windows.Forms.MenuItem
    Friend WithEvents tabIchiran As System.Windows.Forms.TabPage
    Friend WithEvents tabObjects As System.Windows.Forms.TabPage
    Friend WithEvents lblIchiran As System.Windows.Forms.Label
    Friend WithEvents pnlSql As System.Windows.Forms.Panel
    Friend WithEvents pnlTab As System.Windows.Forms.Panel
    Friend WithEvents pnlTable As System.Windows.Forms.Panel
    Friend WithEvents lstTable As System.Windows.Forms.ListView
    Friend WithEvents lstColumn As System.Windows.Forms.ListView
    Friend WithEvents colTableName As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtSql As System.Windows.Forms.TextBox
    Friend WithEvents grdSql As System.Windows.Forms.DataGrid
    Friend WithEvents splSql As System.Windows.Forms.Splitter
    Friend WithEvents splKaisetsu As System.Windows.Forms.Splitter
    Friend WithEvents colColumnName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblKaisetsu As System.Windows.Forms.Label
    Friend WithEvents barStatus As System.Windows.Forms.StatusBar
    Friend WithEvents mniV04 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mniV05 As System.Windows.Forms.MenuItem
    Friend WithEvents mniT00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniT01 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnTree As System.Windows.Forms.ContextMenu
    Friend WithEvents mniH00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniH01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniH02 As System.Windows.Forms.MenuItem
    Friend WithEvents tabTool As System.Windows.Forms.TabControl
    Friend WithEvents mnsUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents splObject As System.Windows.Forms.Splitter
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbCon As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnsSep As System.Windows.Forms.MenuItem
    Friend WithEvents tbbRead As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnsRename As System.Windows.Forms.MenuItem
    Friend WithEvents tbbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents mniE00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniE01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniE011 As System.Windows.Forms.MenuItem
    Friend WithEvents mnsDel As System.Windows.Forms.MenuItem
    Friend WithEvents mniE012 As System.Windows.Forms.MenuItem
    Friend WithEvents mniE02 As System.Windows.Forms.MenuItem
    Friend WithEvents mniE03 As System.Windows.Forms.MenuItem
    Friend WithEvents mnsNewFile As System.Windows.Forms.MenuItem
    Friend WithEvents mniE04 As System.Windows.Forms.MenuItem
    Friend WithEvents mniE05 As System.Windows.Forms.MenuItem
    Friend WithEvents mniU00 As System.Windows.Forms.MenuItem
    Friend WithEvents mnsNewFld As System.Windows.Forms.MenuItem
    Friend WithEvents mniU03 As System.Windows.Forms.MenuItem
    Friend WithEvents mniU04 As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        'これらのリソースは、ここでインスタンスが生成されるためです。
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.barStatus = New System.Windows.Forms.StatusBar
        Me.bar_pVersion = New System.Windows.Forms.StatusBarPanel
        Me.bar_pDBName = New System.Windows.Forms.StatusBarPanel
        Me.bar_pUName = New System.Windows.Forms.StatusBarPanel
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mniF00 = New System.Windows.Forms.MenuItem
        Me.mniF01 = New System.Windows.Forms.MenuItem
        Me.mniF02 = New System.Windows.Forms.MenuItem
        Me.mniF03 = New System.Windows.Forms.MenuItem
        Me.mniF04 = New System.Windows.Forms.MenuItem
        Me.mniE00 = New System.Windows.Forms.MenuItem
        Me.mniE01 = New System.Windows.Forms.MenuItem
        Me.mniE011 = New System.Windows.Forms.MenuItem
        Me.mniE012 = New System.Windows.Forms.MenuItem
        Me.mniE02 = New System.Windows.Forms.MenuItem
        Me.mniE03 = New System.Windows.Forms.MenuItem
        Me.mniE04 = New System.Windows.Forms.MenuItem
        Me.mniE05 = New System.Windows.Forms.MenuItem
        Me.mniV00 = New System.Windows.Forms.MenuItem
        Me.mniV01 = New System.Windows.Forms.MenuItem
        Me.mniV02 = New System.Windows.Forms.MenuItem
        Me.mniV03 = New System.Windows.Forms.MenuItem
        Me.mniV04 = New System.Windows.Forms.MenuItem
        Me.mniV05 = New System.Windows.Forms.MenuItem
        Me.mniD00 = New System.Windows.Forms.MenuItem
        Me.mniD01 = New System.Windows.Forms.MenuItem
        Me.mniD02 = New System.Windows.Forms.MenuItem
        Me.mniU00 = New System.Windows.Forms.MenuItem
        Me.mniU01 = New System.Windows.Forms.MenuItem
        Me.mniU02 = New System.Windows.Forms.MenuItem
        Me.mniU03 = New System.Windows.Forms.MenuItem
        Me.mniU04 = New System.Windows.Forms.MenuItem
        Me.mniT00 = New System.Windows.Forms.MenuItem
        Me.mniT01 = New System.Windows.Forms.MenuItem
        Me.mniH00 = New System.Windows.Forms.MenuItem
        Me.mniH01 = New System.Windows.Forms.MenuItem
        Me.mniH02 = New System.Windows.Forms.MenuItem
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.barTool = New System.Windows.Forms.ToolBar
        Me.tbbCon = New System.Windows.Forms.ToolBarButton
        Me.tbbDiscon = New System.Windows.Forms.ToolBarButton
        Me.tbbSep1 = New System.Windows.Forms.ToolBarButton
        Me.tbbRead = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.tbbSep2 = New System.Windows.Forms.ToolBarButton
        Me.tbbExe = New System.Windows.Forms.ToolBarButton
        Me.tbbCsv = New System.Windows.Forms.ToolBarButton
        Me.tbbSep3 = New System.Windows.Forms.ToolBarButton
        Me.tbbHelp = New System.Windows.Forms.ToolBarButton
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlSql = New System.Windows.Forms.Panel
        Me.grdSql = New System.Windows.Forms.DataGrid
        Me.splSql = New System.Windows.Forms.Splitter
        Me.txtSql = New System.Windows.Forms.TextBox
        Me.splKaisetsu = New System.Windows.Forms.Splitter
        Me.pnlkaisetsu = New System.Windows.Forms.Panel
        Me.txtKaisetsu = New System.Windows.Forms.TextBox
        Me.lblKaisetsu = New System.Windows.Forms.Label
        Me.splTate = New System.Windows.Forms.Splitter
        Me.pnlTab = New System.Windows.Forms.Panel
        Me.tabTool = New System.Windows.Forms.TabControl
        Me.tabIchiran = New System.Windows.Forms.TabPage
        Me.trvSql = New System.Windows.Forms.TreeView
        Me.cmnTree = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnsNewFld = New System.Windows.Forms.MenuItem
        Me.mnsNewFile = New System.Windows.Forms.MenuItem
        Me.mnsDel = New System.Windows.Forms.MenuItem
        Me.mnsRename = New System.Windows.Forms.MenuItem
        Me.mnsSep = New System.Windows.Forms.MenuItem
        Me.mnsUpdate = New System.Windows.Forms.MenuItem
        Me.lblIchiran = New System.Windows.Forms.Label
        Me.tabObjects = New System.Windows.Forms.TabPage
        Me.lstColumn = New System.Windows.Forms.ListView
        Me.colColumnName = New System.Windows.Forms.ColumnHeader
        Me.splObject = New System.Windows.Forms.Splitter
        Me.pnlTable = New System.Windows.Forms.Panel
        Me.lstTable = New System.Windows.Forms.ListView
        Me.colTableName = New System.Windows.Forms.ColumnHeader
        CType(Me.bar_pVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bar_pDBName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bar_pUName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlSql.SuspendLayout()
        CType(Me.grdSql, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlkaisetsu.SuspendLayout()
        Me.pnlTab.SuspendLayout()
        Me.tabTool.SuspendLayout()
        Me.tabIchiran.SuspendLayout()
        Me.tabObjects.SuspendLayout()
        Me.pnlTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(0, 489)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.bar_pVersion, Me.bar_pDBName, Me.bar_pUName})
        Me.barStatus.ShowPanels = True
        Me.barStatus.Size = New System.Drawing.Size(640, 16)
        Me.barStatus.TabIndex = 0
        Me.barStatus.Text = "StatusBar1"
        '
        'bar_pVersion
        '
        '
        'bar_pDBName
        '
        '
        'bar_pUName
        '
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniF00, Me.mniE00, Me.mniV00, Me.mniD00, Me.mniU00, Me.mniT00, Me.mniH00})
        '
        'mniF00
        '
        Me.mniF00.Index = 0
        Me.mniF00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniF01, Me.mniF02, Me.mniF03, Me.mniF04})
        Me.mniF00.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        Me.mniF00.Text = "ファイル(&F)"
        '
        'mniF01
        '
        Me.mniF01.Index = 0
        Me.mniF01.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftO
        Me.mniF01.Text = "ファイルを開く(&O)..."
        '
        'mniF02
        '
        Me.mniF02.Index = 1
        Me.mniF02.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mniF02.Text = "名前をつけて保存(&A)..."
        '
        'mniF03
        '
        Me.mniF03.Index = 2
        Me.mniF03.Text = "-"
        '
        'mniF04
        '
        Me.mniF04.Index = 3
        Me.mniF04.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mniF04.Text = "終了(&X)"
        '
        'mniE00
        '
        Me.mniE00.Index = 1
        Me.mniE00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniE01, Me.mniE02, Me.mniE03, Me.mniE04, Me.mniE05})
        Me.mniE00.Text = "編集(&E)"
        '
        'mniE01
        '
        Me.mniE01.Index = 0
        Me.mniE01.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniE011, Me.mniE012})
        Me.mniE01.Text = "新規作成"
        '
        'mniE011
        '
        Me.mniE011.Index = 0
        Me.mniE011.Text = "フォルダ"
        '
        'mniE012
        '
        Me.mniE012.Index = 1
        Me.mniE012.Text = "ファイル"
        '
        'mniE02
        '
        Me.mniE02.Index = 1
        Me.mniE02.Text = "削除"
        '
        'mniE03
        '
        Me.mniE03.Index = 2
        Me.mniE03.Text = "名前変更"
        '
        'mniE04
        '
        Me.mniE04.Index = 3
        Me.mniE04.Text = "-"
        '
        'mniE05
        '
        Me.mniE05.Index = 4
        Me.mniE05.Text = "上書き"
        '
        'mniV00
        '
        Me.mniV00.Index = 2
        Me.mniV00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniV01, Me.mniV02, Me.mniV03, Me.mniV04, Me.mniV05})
        Me.mniV00.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftV
        Me.mniV00.Text = "表示(&V)"
        '
        'mniV01
        '
        Me.mniV01.Checked = True
        Me.mniV01.Index = 0
        Me.mniV01.Text = "ツールバー"
        '
        'mniV02
        '
        Me.mniV02.Checked = True
        Me.mniV02.Index = 1
        Me.mniV02.Text = "解説"
        '
        'mniV03
        '
        Me.mniV03.Checked = True
        Me.mniV03.Index = 2
        Me.mniV03.Text = "エクスプローラ"
        '
        'mniV04
        '
        Me.mniV04.Index = 3
        Me.mniV04.Text = "-"
        '
        'mniV05
        '
        Me.mniV05.Index = 4
        Me.mniV05.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mniV05.Text = "更新"
        '
        'mniD00
        '
        Me.mniD00.Index = 3
        Me.mniD00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniD01, Me.mniD02})
        Me.mniD00.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftD
        Me.mniD00.Text = "データベース(&D)"
        '
        'mniD01
        '
        Me.mniD01.Index = 0
        Me.mniD01.Text = "接続..."
        '
        'mniD02
        '
        Me.mniD02.Enabled = False
        Me.mniD02.Index = 1
        Me.mniD02.Text = "切断"
        '
        'mniU00
        '
        Me.mniU00.Index = 4
        Me.mniU00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniU01, Me.mniU02, Me.mniU03, Me.mniU04})
        Me.mniU00.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftU
        Me.mniU00.Text = "抽出(&U)"
        '
        'mniU01
        '
        Me.mniU01.Enabled = False
        Me.mniU01.Index = 0
        Me.mniU01.Shortcut = System.Windows.Forms.Shortcut.F8
        Me.mniU01.Text = "実行"
        '
        'mniU02
        '
        Me.mniU02.Enabled = False
        Me.mniU02.Index = 1
        Me.mniU02.Text = "CSV作成..."
        '
        'mniU03
        '
        Me.mniU03.Index = 2
        Me.mniU03.Text = "-"
        '
        'mniU04
        '
        Me.mniU04.Index = 3
        Me.mniU04.Text = "Excelに保存"
        '
        'mniT00
        '
        Me.mniT00.Index = 5
        Me.mniT00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniT01})
        Me.mniT00.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftT
        Me.mniT00.Text = "ツール(&T)"
        '
        'mniT01
        '
        Me.mniT01.Index = 0
        Me.mniT01.Text = "登録..."
        '
        'mniH00
        '
        Me.mniH00.Index = 6
        Me.mniH00.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniH01, Me.mniH02})
        Me.mniH00.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftH
        Me.mniH00.Text = "ヘルプ(&H)"
        '
        'mniH01
        '
        Me.mniH01.Index = 0
        Me.mniH01.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mniH01.Text = "オンライン・ヘルプ"
        '
        'mniH02
        '
        Me.mniH02.Index = 1
        Me.mniH02.Text = "バージョン情報..."
        '
        'imgList
        '
        Me.imgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'barTool
        '
        Me.barTool.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbCon, Me.tbbDiscon, Me.tbbSep1, Me.tbbRead, Me.tbbSave, Me.tbbSep2, Me.tbbExe, Me.tbbCsv, Me.tbbSep3, Me.tbbHelp})
        Me.barTool.DropDownArrows = True
        Me.barTool.ImageList = Me.imgList
        Me.barTool.Name = "barTool"
        Me.barTool.ShowToolTips = True
        Me.barTool.Size = New System.Drawing.Size(640, 25)
        Me.barTool.TabIndex = 1
        '
        'tbbCon
        '
        Me.tbbCon.ImageIndex = 0
        Me.tbbCon.ToolTipText = "接続"
        '
        'tbbDiscon
        '
        Me.tbbDiscon.Enabled = False
        Me.tbbDiscon.ImageIndex = 1
        Me.tbbDiscon.ToolTipText = "切断"
        '
        'tbbSep1
        '
        Me.tbbSep1.Enabled = False
        Me.tbbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbRead
        '
        Me.tbbRead.ImageIndex = 3
        Me.tbbRead.ToolTipText = "開く"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 2
        Me.tbbSave.ToolTipText = "保存"
        '
        'tbbSep2
        '
        Me.tbbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbExe
        '
        Me.tbbExe.Enabled = False
        Me.tbbExe.ImageIndex = 4
        Me.tbbExe.ToolTipText = "SQL実行"
        '
        'tbbCsv
        '
        Me.tbbCsv.Enabled = False
        Me.tbbCsv.ImageIndex = 5
        Me.tbbCsv.ToolTipText = "CSV作成"
        '
        'tbbSep3
        '
        Me.tbbSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbHelp
        '
        Me.tbbHelp.ImageIndex = 6
        Me.tbbHelp.ToolTipText = "ヘルプ"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlSql, Me.splKaisetsu, Me.pnlkaisetsu, Me.splTate, Me.pnlTab})
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 25)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(640, 464)
        Me.pnlMain.TabIndex = 2
        '
        'pnlSql
        '
        Me.pnlSql.Controls.AddRange(New System.Windows.Forms.Control() {Me.grdSql, Me.splSql, Me.txtSql})
        Me.pnlSql.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSql.Location = New System.Drawing.Point(203, 159)
        Me.pnlSql.Name = "pnlSql"
        Me.pnlSql.Size = New System.Drawing.Size(437, 305)
        Me.pnlSql.TabIndex = 4
        '
        'grdSql
        '
        Me.grdSql.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSql.CaptionVisible = False
        Me.grdSql.DataMember = ""
        Me.grdSql.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSql.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdSql.Location = New System.Drawing.Point(0, 139)
        Me.grdSql.Name = "grdSql"
        Me.grdSql.Size = New System.Drawing.Size(437, 166)
        Me.grdSql.TabIndex = 2
        '
        'splSql
        '
        Me.splSql.Dock = System.Windows.Forms.DockStyle.Top
        Me.splSql.Location = New System.Drawing.Point(0, 136)
        Me.splSql.Name = "splSql"
        Me.splSql.Size = New System.Drawing.Size(437, 3)
        Me.splSql.TabIndex = 1
        Me.splSql.TabStop = False
        '
        'txtSql
        '
        Me.txtSql.AllowDrop = True
        Me.txtSql.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtSql.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSql.Multiline = True
        Me.txtSql.Name = "txtSql"
        Me.txtSql.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSql.Size = New System.Drawing.Size(437, 136)
        Me.txtSql.TabIndex = 0
        Me.txtSql.Text = ""
        Me.txtSql.WordWrap = False
        '
        'splKaisetsu
        '
        Me.splKaisetsu.Dock = System.Windows.Forms.DockStyle.Top
        Me.splKaisetsu.Location = New System.Drawing.Point(203, 156)
        Me.splKaisetsu.Name = "splKaisetsu"
        Me.splKaisetsu.Size = New System.Drawing.Size(437, 3)
        Me.splKaisetsu.TabIndex = 3
        Me.splKaisetsu.TabStop = False
        '
        'pnlkaisetsu
        '
        Me.pnlkaisetsu.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtKaisetsu, Me.lblKaisetsu})
        Me.pnlkaisetsu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlkaisetsu.Location = New System.Drawing.Point(203, 0)
        Me.pnlkaisetsu.Name = "pnlkaisetsu"
        Me.pnlkaisetsu.Size = New System.Drawing.Size(437, 156)
        Me.pnlkaisetsu.TabIndex = 2
        '
        'txtKaisetsu
        '
        Me.txtKaisetsu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKaisetsu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisetsu.Location = New System.Drawing.Point(0, 25)
        Me.txtKaisetsu.Multiline = True
        Me.txtKaisetsu.Name = "txtKaisetsu"
        Me.txtKaisetsu.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtKaisetsu.Size = New System.Drawing.Size(437, 131)
        Me.txtKaisetsu.TabIndex = 1
        Me.txtKaisetsu.Text = ""
        Me.txtKaisetsu.WordWrap = False
        '
        'lblKaisetsu
        '
        Me.lblKaisetsu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaisetsu.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKaisetsu.Name = "lblKaisetsu"
        Me.lblKaisetsu.Size = New System.Drawing.Size(437, 25)
        Me.lblKaisetsu.TabIndex = 0
        Me.lblKaisetsu.Text = "解説"
        Me.lblKaisetsu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'splTate
        '
        Me.splTate.Location = New System.Drawing.Point(200, 0)
        Me.splTate.Name = "splTate"
        Me.splTate.Size = New System.Drawing.Size(3, 464)
        Me.splTate.TabIndex = 1
        Me.splTate.TabStop = False
        '
        'pnlTab
        '
        Me.pnlTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabTool})
        Me.pnlTab.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTab.Name = "pnlTab"
        Me.pnlTab.Size = New System.Drawing.Size(200, 464)
        Me.pnlTab.TabIndex = 0
        '
        'tabTool
        '
        Me.tabTool.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabTool.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabIchiran, Me.tabObjects})
        Me.tabTool.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTool.Name = "tabTool"
        Me.tabTool.SelectedIndex = 0
        Me.tabTool.Size = New System.Drawing.Size(200, 464)
        Me.tabTool.TabIndex = 0
        '
        'tabIchiran
        '
        Me.tabIchiran.Controls.AddRange(New System.Windows.Forms.Control() {Me.trvSql, Me.lblIchiran})
        Me.tabIchiran.Location = New System.Drawing.Point(4, 4)
        Me.tabIchiran.Name = "tabIchiran"
        Me.tabIchiran.Size = New System.Drawing.Size(192, 439)
        Me.tabIchiran.TabIndex = 0
        Me.tabIchiran.Text = "SQL"
        '
        'trvSql
        '
        Me.trvSql.AllowDrop = True
        Me.trvSql.ContextMenu = Me.cmnTree
        Me.trvSql.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvSql.HideSelection = False
        Me.trvSql.ImageIndex = 7
        Me.trvSql.ImageList = Me.imgList
        Me.trvSql.ItemHeight = 16
        Me.trvSql.Location = New System.Drawing.Point(0, 20)
        Me.trvSql.Name = "trvSql"
        Me.trvSql.SelectedImageIndex = 7
        Me.trvSql.Size = New System.Drawing.Size(192, 419)
        Me.trvSql.TabIndex = 1
        '
        'cmnTree
        '
        Me.cmnTree.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.mnsDel, Me.mnsRename, Me.mnsSep, Me.mnsUpdate})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnsNewFld, Me.mnsNewFile})
        Me.MenuItem1.Text = "新規作成"
        '
        'mnsNewFld
        '
        Me.mnsNewFld.Index = 0
        Me.mnsNewFld.Text = "フォルダ"
        '
        'mnsNewFile
        '
        Me.mnsNewFile.Index = 1
        Me.mnsNewFile.Text = "ファイル"
        '
        'mnsDel
        '
        Me.mnsDel.Index = 1
        Me.mnsDel.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.mnsDel.Text = "削除"
        '
        'mnsRename
        '
        Me.mnsRename.Index = 2
        Me.mnsRename.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.mnsRename.Text = "名前変更"
        '
        'mnsSep
        '
        Me.mnsSep.Index = 3
        Me.mnsSep.Text = "-"
        '
        'mnsUpdate
        '
        Me.mnsUpdate.Index = 4
        Me.mnsUpdate.Text = "上書き"
        '
        'lblIchiran
        '
        Me.lblIchiran.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIchiran.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblIchiran.Name = "lblIchiran"
        Me.lblIchiran.Size = New System.Drawing.Size(192, 20)
        Me.lblIchiran.TabIndex = 0
        Me.lblIchiran.Text = "SQL一覧"
        Me.lblIchiran.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabObjects
        '
        Me.tabObjects.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstColumn, Me.splObject, Me.pnlTable})
        Me.tabObjects.Location = New System.Drawing.Point(4, 4)
        Me.tabObjects.Name = "tabObjects"
        Me.tabObjects.Size = New System.Drawing.Size(192, 439)
        Me.tabObjects.TabIndex = 1
        Me.tabObjects.Text = "オブジェクト"
        '
        'lstColumn
        '
        Me.lstColumn.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colColumnName})
        Me.lstColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstColumn.GridLines = True
        Me.lstColumn.Location = New System.Drawing.Point(0, 155)
        Me.lstColumn.MultiSelect = False
        Me.lstColumn.Name = "lstColumn"
        Me.lstColumn.Size = New System.Drawing.Size(192, 284)
        Me.lstColumn.TabIndex = 3
        Me.lstColumn.View = System.Windows.Forms.View.Details
        '
        'colColumnName
        '
        Me.colColumnName.Text = "カラム名"
        Me.colColumnName.Width = 192
        '
        'splObject
        '
        Me.splObject.Dock = System.Windows.Forms.DockStyle.Top
        Me.splObject.Location = New System.Drawing.Point(0, 152)
        Me.splObject.Name = "splObject"
        Me.splObject.Size = New System.Drawing.Size(192, 3)
        Me.splObject.TabIndex = 1
        Me.splObject.TabStop = False
        '
        'pnlTable
        '
        Me.pnlTable.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstTable})
        Me.pnlTable.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTable.Name = "pnlTable"
        Me.pnlTable.Size = New System.Drawing.Size(192, 152)
        Me.pnlTable.TabIndex = 0
        '
        'lstTable
        '
        Me.lstTable.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTableName})
        Me.lstTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTable.GridLines = True
        Me.lstTable.MultiSelect = False
        Me.lstTable.Name = "lstTable"
        Me.lstTable.Size = New System.Drawing.Size(192, 152)
        Me.lstTable.TabIndex = 1
        Me.lstTable.View = System.Windows.Forms.View.Details
        '
        'colTableName
        '
        Me.colTableName.Text = "テーブル名"
        Me.colTableName.Width = 192
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(640, 505)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlMain, Me.barTool, Me.barStatus})
        Me.KeyPreview = True
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DBナース - [メイン]"
        CType(Me.bar_pVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bar_pDBName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bar_pUName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlSql.ResumeLayout(False)
        CType(Me.grdSql, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlkaisetsu.ResumeLayout(False)
        Me.pnlTab.ResumeLayout(False)
        Me.tabTool.ResumeLayout(False)
        Me.tabIchiran.ResumeLayout(False)
        Me.tabObjects.ResumeLayout(False)
        Me.pnlTable.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
