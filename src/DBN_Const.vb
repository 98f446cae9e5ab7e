' Collects the program's shared names and settings in one module: names of the data, help, icon
' and program files, XML element and attribute names for the user list, settings and SQL tree
' files, tree image indexes, encryption values and license-check values. Only the entries marked
' Const are fixed when the program is compiled. The rest are Public module fields, so any code in
' the program can read or reassign them while it runs. Several entries share the same text but
' serve different roles, such as an element name and an attribute value.
Option Strict On
Option Explicit On
''  このモジュールを使用すると、システム定数の追加及び、
''  変更をする事ができます。
Module DBN_Const
#Region " ファイル情報定数 "
    ''=============================================================================
    ''   ファイル定数
    ''
    '   ファイルネームは、実行パスで必要になる為、
    '   パスを追加している。
    '   このファイル及び拡張子は、転換の対象ファイル
    '   になっている。
    Public Const NETFILENAME As String = "dbinfo.csv"   '   会社毎に変わります。
    '   FireExeがなくなったら、この定数はいりません。
    Public Const STARTUP_IMAGE As String = "DBN_STARTUP.bmp"
    ''' <summary>
    ''' These names carry no folder part, so the file they refer to depends on the base path the
    ''' calling code joins them to.
    ''' </summary>
    Public Const HELP_NAME As String = "DBN_HELP.chm"
    Public Const DBN_ICON As String = "DBN_ICON.ico"
    Public Const DBN_MARK As String = "DBN_MARK.ico"
    Public Const DBN_NAME As String = "DBN2.exe"  ''「自動アップデート」Ver1.0.1846.39999 追加
#End Region
#Region " XMLTree用定数 "
    '' ##########################################################################
    ''  XMLTree用定数テーブル
    ''
    Public ELEMENTROOT As String = "root"        '   Rootの要素名
    Public ATTRIBUTETITLE As String = "title"    '   Titleの属性
    Public ATTRIBUTETYPE As String = "type"     '   要素の属性
    ''' <summary>
    ''' This holds the same text as ELEMENTROOT but plays a different role: it is the value of the
    ''' root's type attribute, not the element name. Changing one does not require changing the
    ''' other.
    ''' </summary>
    Public ATTRIBUTEROOTTYPENAME As String = "root"  '   Rootの属性値
#Region " 設定関連"
    ''==============================================================================
    ''   設定関連
    ''
    '   Rootの属性値
    Public ATTRIBUTEROOTSETUPTITLENAME As String = "設定情報"
    '   設定関連の要素名
    Public ELEMENTCONNECTINFO As String = "ConnectInfo"
    '   ユーザーリストファイル拡張名
    Public LISTFILENAME As String = "UserInfo.xml"
    '   リストの属性(Titleの文字列)
    Public ATTRIBUTEROOTLISTTITLENAME As String = "ユーザー一覧"
#Region " ユーザー関連 "
    ''==============================================================================
    ''   ユーザー関連
    ''
    '   ユーザー情報要素名
    Public ELEMENTUSERINFO As String = "userinfo"
    '   別称要素名
    Public ELEMENTALIES As String = "alies"
    '   データソース要素名
    Public ELEMENTHOSTSTRING As String = "hoststring"
    '   ユーザー要素名
    Public ELEMENTUSERNAME As String = "username"
    'Passwordは暗号化して格納する
    Public ELEMENTPASSWORD As String = "password"
    '   ++++++関数配列番号(MainApl_Fnc.gstrFuncTbl()の実体は10桁あるが、ArrFuncNameを5桁しかもっていないので
    '       開き値「1」と閉じ値「2」で配列が重複する為）
    Public UPSTRING As String = "UP"            '   開き配列
    Public DOWNSTRING As String = "DOWN"        '   閉じ配列
#End Region
#End Region
#End Region
#Region " SQLTree用定数 "
    ''   ##################################################################################
    ''   ファイルが存在しない時の新規作成名
    ''
    '  SQL格納ファイル名
    Public SQLFILENAME As String = "SQLList.xml"
    '  新規SQL名
    Public NEWSQLNAME As String = "新規SQL"
    '   新規フォルダ名
    Public NEWFOLDERNAME As String = "新規フォルダ"
    '   ##################################################################################
    ''   このファイルで使用するXML要素名
    ''
    '   Rootの属性値
    Public ATTRIBUTEROOTSQLTITLENAME As String = "SQL一覧"
    '   SQL 属性名
    Public ATTRIBUTESQLTYPENAME As String = "sql"
    '   フォルダ 属性名
    Public ATTRIBUTEFOLDERTYPENAME As String = "folder"

    '  フォルダ要素名
    Public ELEMENTFOLDERTITLE As String = "folder"
    '   SQL名
    Public ELEMENTSQLTITLE As String = "sqltitle"
    'ＳＱＬ文の要素名
    Public ELEMENTSQLTEXT As String = "sqltext"
    'それに対する概要を記述することも選択で出来る
    Public ELEMENTOUTLINE As String = "sqloutline"

    '  使用するイメージリストインデックス
    Public IMAGETREEFOLDERCLOSE As Integer = 7   '  フォルダ閉じる(アイコン格納順番)
    ''' <summary>
    ''' The values 7, 8 and 9 are positions in an image list, so they stay correct only while the
    ''' icons keep that order. Inserting an image ahead of them shifts all three.
    ''' </summary>
    Public IMAGETREEFOLDEROPEN As Integer = 8    '   フォルダ開き(アイコン格納順番)
    Public IMAGETREESQL As Integer = 9         '   SQLファイル(アイコン格納順番)
#End Region
#Region " 暗号化 "
    ''' ***********************************************************************'
    ''   暗号化関連定数
    Public COMMONKEY As String = "PLACEHOLDER_KEY_0123456789ABCDEF"  'dbinfo.csv
    Public COMMONIV As String = "PLACEHOLDER_IV__"        'dbinfo.csv
#End Region

#Region " 追加 2010/09/16 "

    'Ver2013からライセンスファイルの変更　Run.dllへ
#Region "ライセンス・フアイル・チェック"
    ''' <summary>
    ''' The license data comes from a file with a .dll extension. Its name is kept here next to the
    ''' licensekey and trialbegin element names.
    ''' </summary>
    Public LICENSE_FILE_NAME As String = "DBN_Run.dll"   'ライセンスファイル名

    Public ELEMENT_LICENSEKEY As String = "licensekey"             'ライセンス・キーの要素名称
    Public ELEMENT_TRIALBEGINDATE As String = "trialbegin"         'トライアルの開始日の開始名称
    Public TRIAL_INITIAL_DATE As String = "2004/01/01"             'トライアル開始日
    ''' <summary>
    ''' The trial length is counted in whole days.
    ''' </summary>
    Public TRIAL_PERIOD As Integer = 60                            'トライアル期間（日数）

    'ライセンス・キー
    Public LICENSE_KEY As String = "DBN2"               'ライセンス・キーの値
    'ライセンス区分
    Public LICENSE_TYPE_KEY_CORP As String = "C"    'コーポレート・エディション(ライセンス・ファイルの判定用)
    ''' <summary>
    ''' The one-letter codes C and P are the values license data is judged by. The longer names that
    ''' follow are the display text for each edition.
    ''' </summary>
    Public LICENSE_TYPE_KEY_PSNL As String = "P"    'パーソナル・エディション(ライセンス・ファイルの判定用)
    Public LICENSE_TYPE_CORP As String = "コーポレート・エディション"          'ライセンス区分（コーポレート・エディション）
    Public LICENSE_TYPE_PSNL As String = "パーソナル・エディション"          'ライセンス区分（パーソナル・エディション）
    ''' <summary>
    ''' %s is not a .NET composite format item, so String.Format leaves it unchanged. The text
    ''' inside the parentheses has to be put in by replacing %s directly.
    ''' </summary>
    Public LICENSE_TYPE_TRIL As String = "トライアル版(%s)"             'ライセンス区分（トライアル版）
#End Region

#End Region

End Module
