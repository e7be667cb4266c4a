Option Explicit On

''' <summary>
''' Startup module for the whole program. Main calls aZza_Ini, aZza_RegGet, aZza_Set and aZza_RegSet
''' in a fixed order. The public fields below hold the shared state that those steps fill and that
''' later screens read.
''' </summary>
Module AppStartup

#Region "Const"

    Public Const ApnHeader As String = "516"

#Region "ValOfCst"

    '基本プログラム
    Public Const z1AppId As String = "mib6"                                     'アプリケーションＩＤ
    ''' <summary>
    ''' The single-line title. z1AppTtl2 below holds the same words split by vbCrLf, so a change of
    ''' wording has to be made in both constants.
    ''' </summary>
    Public Const z1AppTtl1 As String = "快適！見積書／請求書作成ソフト"           '文書タイトルバーの表示文字（改行なし）
    ''' <summary>
    ''' vbCrLf is itself a constant, which is why a line break can sit inside a Const.
    ''' </summary>
    Public Const z1AppTtl2 As String = "快適！" & vbCrLf &
                                       "見積書／請求書作成ソフト"               'スプラッシュ画面の表示文字（改行あり）
    ''' <summary>
    ''' Main passes this name to b_AppOne for the single-instance check and to the Windows version
    ''' check. aZza_Ini(1) uses it as the default qAppNme, but every branch of aZza_Set's edition
    ''' Select assigns qAppNme again, so only those two checks show this exact text.
    ''' </summary>
    Public Const z1AppNme As String = "『見積番 6.0』"                          '帳票等のアプリケーション表示名
    ''' <summary>
    ''' The full text is never passed on by this module. The updater calls and the registry "ver"
    ''' value both receive q_StrLft(z1AppVer, 8, 0), so changing the length or layout of this text
    ''' changes what is stored and what the updater receives.
    ''' </summary>
    Public Const z1AppVer As String = "6.0.7.01.a"                              'アプリケーションVer
    Public Const z1AppCpy1 As String = "Copyright(C) 1993-2022 Vendor Co."
    Public Const z1AppCpy2 As String = "Portion Copy-right＆Copy; 1987-2018 Microsoft Corporation."

    '文字数
    Public Const ItemBunchSize As Integer = 9                                   '文章部数

    '列定数

    'Aam列
    Public Const z1ColAamPrp As Integer = 2                                     '行属性
    ''' <summary>
    ''' Columns 2 to 20 run in the same order as the nineteen column lines that aZza_Ini writes into
    ''' Header.qClp after its three IME lines: row property, name 1, name 2, quantity, unit, and so
    ''' on up to gross-profit rate. Inserting a column here shifts every later number, so keep the
    ''' two sequences in step.
    ''' </summary>
    Public Const z1ColAamHin1 As Integer = 3                                    '品名１
    Public Const z1ColAamHin2 As Integer = 4                                    '品名２
    ''' <summary>
    ''' The header fields named for the first quantity default to nAamSuu1Kta 2, which qKtaA in
    ''' aZza_Ini shows as one decimal place, with the comma flag on.
    ''' </summary>
    Public Const z1ColAamSuu1 As Integer = 5                                    '数量
    ''' <summary>
    ''' The first unit starts switched on, with bAamTni1Use True. Its qClp line therefore begins
    ''' with "True" instead of an empty field, and IME is on for it.
    ''' </summary>
    Public Const z1ColAamTni1 As Integer = 6                                    '単位
    ''' <summary>
    ''' The unit-price header default is nAamTnkKta 1, which qKtaA labels as zero decimal places.
    ''' Price, amount, standard price, cost and gross-profit amounts all share that setting.
    ''' </summary>
    Public Const z1ColAamTnk As Integer = 7                                     '単価
    ''' <summary>
    ''' The amount column's header line has no Use flag, so it begins with an empty field, the same
    ''' as quantity, unit price and tax rate.
    ''' </summary>
    Public Const z1ColAamKin As Integer = 8                                     '金額
    ''' <summary>
    ''' The note column is on by default with IME on. Like every switchable text column, its qClp
    ''' line begins with the Use flag and ends with the IME flag.
    ''' </summary>
    Public Const z1ColAamTek As Integer = 9                                     '摘要
    ''' <summary>
    ''' The spare quantity is the one numeric column that starts switched off: bAamSuu2Use is False.
    ''' Its decimal setting of 2, one place, matches the first quantity, so switching it on needs no
    ''' other change.
    ''' </summary>
    Public Const z1ColAamSuu2 As Integer = 10                                   '数量予備
    ''' <summary>
    ''' The spare unit also starts off, with bAamTni2Use False. Its IME flag is on, so it behaves
    ''' like the first unit once it is switched on.
    ''' </summary>
    Public Const z1ColAamTni2 As Integer = 11                                   '単位予備
    ''' <summary>
    ''' The row memo starts on, with IME on. Its qClp line has the three-field text shape: Use,
    ''' label, IME.
    ''' </summary>
    Public Const z1ColAamOboe As Integer = 12                                   '行覚書
    ''' <summary>
    ''' The individual-tax column is the only one whose qClp line holds just a Use flag and a label,
    ''' with no IME, decimal or comma fields after it.
    ''' </summary>
    Public Const z1ColAamTax1 As Integer = 13                                   '個別税
    ''' <summary>
    ''' The tax rate has no Use flag, so its qClp line starts with a tab like the always-present
    ''' columns. nAamTax2Kta 2 gives one decimal place, and its comma flag is off, unlike the money
    ''' columns.
    ''' </summary>
    Public Const z1ColAamTax2 As Integer = 14                                   '個別税率(％)
    ''' <summary>
    ''' The standard price starts on, with zero decimal places and the comma flag on.
    ''' </summary>
    Public Const z1ColAamHyo As Integer = 15                                    '標準価格
    ''' <summary>
    ''' Cost unit price and cost amount start on, both with zero decimal places and commas on.
    ''' </summary>
    Public Const z1ColAamGenTnk As Integer = 16                                 '原価単価
    Public Const z1ColAamGenKin As Integer = 17                                 '原価金額
    ''' <summary>
    ''' Gross-profit unit price and amount follow the same defaults as the cost columns: on, zero
    ''' decimal places, commas on.
    ''' </summary>
    Public Const z1ColAamAraTnk As Integer = 18                                 '粗利単価
    Public Const z1ColAamAraKin As Integer = 19                                 '粗利金額
    ''' <summary>
    ''' The gross-profit rate uses nAamAraRKta 3, two decimal places, which is the largest default.
    ''' Its comma flag is off, as it is for the tax rate.
    ''' </summary>
    Public Const z1ColAamAraRte As Integer = 20                                 '粗利率(％)
    ''' <summary>
    ''' Three spare columns lie between the gross-profit rate and the master columns. aZza_Ini sets
    ''' no header defaults for them, so nothing in Header.qClp stands for columns 21 to 23.
    ''' </summary>
    Public Const z1ColAamExt1 As Integer = 21                                   '（予備）
    Public Const z1ColAamExt2 As Integer = 22                                   '（予備）
    Public Const z1ColAamExt3 As Integer = 23                                   '（予備）
    ''' <summary>
    ''' z1ColAamMasEdt (26) is the column count used for the Aam width string: 26 entries of "80".
    ''' </summary>
    Public Const z1ColAamMasCll As Integer = 24                                 'マスター呼出
    Public Const z1ColAamMasReg As Integer = 25                                 'マスター参照
    Public Const z1ColAamMasEdt As Integer = 26                                 'マスター編集
    ''' <summary>
    ''' These values restart at 2 and 3, so they are not positions in the Aam column sequence above,
    ''' and they must not be mixed with those numbers.
    ''' </summary>
    Public Const z1ColAarInp As Integer = 2                                     '備考入力欄
    Public Const z1ColAasLft As Integer = 3                                     '備考一覧左
    Public Const z1ColAasUpd As Integer = 19                                    '備考一覧更新者
    Public Const z1Col20Cst As Integer = 20
    ''' <summary>
    ''' The frame column sits between the updater column (19) and the right edge (23). Column 20 is
    ''' reachable only as z1Col20Cst, and column 21 has no name of its own.
    ''' </summary>
    Public Const z1ColAasFra As Integer = 22                                    '備考一覧枠
    ''' <summary>
    ''' z1ColAasRit (23) fixes the number of entries in the Aas width string built in aZza_Ini.
    ''' </summary>
    Public Const z1ColAasRit As Integer = 23                                    '備考一覧右
    ''' <summary>
    ''' These two right-edge columns, 13 and 17, set the lengths of the two master width strings.
    ''' </summary>
    Public Const z1ColMasAaoRit As Integer = 13                                 '見積書マスター右
    Public Const z1ColMasAamRit As Integer = 17                                 '見本書マスター右

    'ブック格納パス（末尾\記号含む）
    Public Const DkoFolderPath As String = "\DokoMib6\"

    '呼出アプリケーション
    Public Const DkoExeName As String = "usbm.exe"
    Public Const EsbExeName As String = "esb1.exe"
    Public Const z1ExeExp As String = "mib6exp.exe"                             '見積番データエクスポートツール
    Public Const DbxExeName As String = "dbx1.exe"                              '見積番データベース更新ソフト
    Public Const UpxExeName As String = "upx1.exe"                              'アップデート取得ソフト

    Public Const z1ExpLic1 As String = "cmpio3wjco8qjufopj1khso0cjnp7iqijw6ew2jmk4pop5kckp"

    Public Const z1ExpLic2 As String = "oqk9wko3ql1ljwo8jzpnam4ljfoj6qk0kpojco8ijqwqi7qjfp"

    Public Const z1ExpLic3 As String = "bkn7j8qiajd3whluwo5cljbidj2qucnkq3dhe6nkfp4rztxnaw"

    Public Const z1ExpLic4 As String = "j3mjr9hbwl8remhke9jkbmudc0h6hs4awqkj3oxuk3f7qjj5xt"

    Public Const z1ExpLic5 As String = "uce3wcq7ju2rop0jfopq8jfqo7jcodl3qojp0zpqxl7zmks7dh"

    'ファイル拡張子
    Public Const BakExtension As String = ".bak"                                'バックアップ
    ''' <summary>
    ''' Each extension includes its dot. LclExtension and MalExtension are appended straight after
    ''' the machine name.
    ''' </summary>
    Public Const BkdExtension As String = ".bkd"                                'バックデータベース
    ''' <summary>
    ''' The fallback paths in bZza_Pre write "mib6x.lcl" and "mib6x.mal" as literals, so renaming
    ''' DataFileName or changing these extensions does not change those fallback names.
    ''' </summary>
    Public Const LclExtension As String = ".lcl"                                'ローカルファイル
    Public Const MalExtension As String = ".mal"                                'マルチファイル
    Public Const MdbExtension As String = ".mdb"                                'データベース
    Public Const MsxExtension As String = ".msx"

    '固定ファイル
    Public Const DataFileName As String = "mib6x"                                   'データベース
    Public Const MsxFileName As String = "mib6xm"                                   'データベース（ライセンス）
    ''' <summary>
    ''' Read by b_Cst in bZza_Pre to fill CustomerName. A content of "rst" clears the name again.
    ''' </summary>
    Public Const CstFileName As String = "mib6x.cst"
    Public Const LicenseFileName As String = "wsl5.lic"                             'ライセンスファイル（その他ファイル）
    Public Const DkoLicenseFileName As String = "dko1.lic"                          'ライセンスファイル（その他ファイル）
    Public Const HelpFileName As String = "mib6.chm"                                'ヘルプファイル（その他ファイル）
    ''' <summary>
    ''' Main copies this file from the app folder into the JaFolderName subfolder, and only when no
    ''' copy is found there yet.
    ''' </summary>
    Public Const JaResourceFileName As String = "GrapeCity.Win.ElTabelleSheet.v41.resources.dll" '日本語用レソースファイル
    ''' <summary>
    ''' The trailing "\" lets Main append JaResourceFileName directly.
    ''' </summary>
    Public Const JaFolderName As String = "ja\"                                     '日本語フォルダ

    '書式
    Public Const FormMagnification As Double = 0.95                             '画面サイズの倍率
    Public Const z1FrmMinHei As Integer = 600                                   'フォーム最小高さ
    Public Const z1FrmMinWid As Integer = 910                                   'フォームの最少幅
    Public Const z1LenLng As Integer = 480                                      '長印字桁
    Public Const z1LenMmo As Integer = 100                                      '中印字桁
    Public Const z1LenNor As Integer = 60                                       '通常印字桁
    Public Const z1MasDiv As Integer = 1000                                     'マスタ分割単位
    Public Const MdbPassword As String = "YOUR_MDB_PASSWORD"                    'データベースパスワード
    Public Const SortHeadCount As Integer = 19                                  '並べ替えダイアログ見出数

    ''' <summary>
    ''' aZza_Set sets o1Max.nAarOneRowS to 4, or to 10 for one customer name. Both values stay under
    ''' this constant of 12.
    ''' </summary>
    Public Const z1UltAarOneRowS As Integer = 12                                '見積書一覧表示行数

    '上限値
    Public Const UltCopLimit As Integer = 99                                    '控写し上限
    ''' <summary>
    ''' The category limit that aZza_Set sets is at most 40 (hyp and the trial of hyp), far below
    ''' 999. The basic edition drops to 1.
    ''' </summary>
    Public Const UltCtgLimit As Integer = 999                                   '一覧カテゴリ上限
    ''' <summary>
    ''' aZza_Set sets at most 80 groups, and aZza_Ini's customer override sets 5. Both stay within
    ''' 999. FileNames and GroupNames are sized from the edition value, not from this constant.
    ''' </summary>
    Public Const UltGrpLimit As Integer = 999                                   'グループ上限
    ''' <summary>
    ''' aZza_Set sets o1Max.nJmpAas to 500 and aZza_Ini sets Local.JumpTargetAas to 10. Both sit
    ''' inside 999.
    ''' </summary>
    Public Const UltJmpAasLimit As Integer = 999                                '帳票一覧行飛び数上限
    ''' <summary>
    ''' o1Max.nJmpPrv is 50 and Local.JumpTargetPrev defaults to 5. Both are under 99.
    ''' </summary>
    Public Const UltJmpPrvLimit As Integer = 99                                 'リスト＆帳票行飛び数上限
    ''' <summary>
    ''' 200000 still fits in the six digits the comment allows; the largest six-digit value is
    ''' 999999.
    ''' </summary>
    Public Const UltMasLimit As Integer = 200000                                'マスタ数上限（６桁）
    ''' <summary>
    ''' Matches the 20 layout slots, qNme01/qClp01 to qNme20/qClp20, filled in aZza_Ini. A format
    ''' number above 20 gets no slot.
    ''' </summary>
    Public Const UltPrfLimit As Integer = 20                                    '書式上限
    ''' <summary>
    ''' aZza_Set's style count treats any user count above 100 like 0 or below and gives 30 styles,
    ''' so counts up to 999 all land in that last bracket.
    ''' </summary>
    Public Const UltUsrLimit As Integer = 999                                   'ユーザ数上限
    ''' <summary>
    ''' Matches the twelve logo fields, PrintLogoFile01 to PrintLogoFile12.
    ''' </summary>
    Public Const UltLgoLimit As Integer = 12                                    'ロゴファイル定義

    'ＵＲＬ
    Public Const z1UrlTop As String = "https://www.vendor.example/"               'トップページ
    Public Const BasBuyUrl As String = "https://www.vendor.example/bas/BasBuy.html" '見積番購入ページ
    ''' <summary>
    ''' Main passes this as the last argument to bSrt_WinVer, together with the version and build
    ''' bounds and q1WinOsx.
    ''' </summary>
    Public Const QuestionUrl As String = "https://www.vendor.example/qfrm/SslUsr.html" '問い合わせページＵＲＬ
    Public Const z1UrlReg As String = "https://www.vendor.example/qfrm/SslReg.html" 'ユーザー登録ページ
    Public Const DkoManualUrl As String = "https://www.vendor.example/mib6/MibDko.html"
    Public Const z1UrlPrc As String = "https://www.vendor.example/mib6/MibPrc.html"
    Public Const z1UrlSpe As String = "https://www.vendor.example/mib6/MibSpe.html"
    Public Const z1UrlUpd As String = "https://www.vendor.example/mib6/Mib6Upd.html" '修正版／最新版情報ページＵＲＬ

    'アップデータファイル
    Public Const UpxBaseUrl As String = "https://www.vendor.example/upx/mib6/"  'アップデータソフト格納場所
    ''' <summary>
    ''' UpxBaseUrl and this name go into the mode 1 and mode 2 b_Upx calls in Main. The mode 4 call
    ''' after the main screen passes empty strings instead.
    ''' </summary>
    Public Const UpxFileName As String = "mib6.upx"                             'アップデータバッチファイル名
    ''' <summary>
    ''' nZza_ZipAdrUpd reads UpyFileName under this base, then downloads the named dictionary file
    ''' from the same base.
    ''' </summary>
    Public Const UpyBaseUrl As String = "https://www.vendor.example/upy/"       'アップデータWebファイルパス
    ''' <summary>
    ''' nZza_ZipAdrUpd appends this name to UpyBaseUrl and reads it as text. The reply must be
    ''' exactly 9 characters, or no download is offered.
    ''' </summary>
    Public Const UpyFileName As String = "zip.upy"                              'アップデータWebファイル名

    Public Const z1Cst11SumNum As String = "【数量合計】"

    'テーブル名
    Public Const AaxTableName As String = "TblAax"                              '備考
    Public Const BilTableName As String = "TblBil"                              '見積書請求書見出し
    Public Const HedTableName As String = "TblHed"                              '見出し
    Public Const IniTableName As String = "TblIni"                              '初期値設定
    Public Const MasTableName As String = "TblMas"                              '見積マスター
    Public Const PrsTableName As String = "TblPrs"                              '印刷書式
    Public Const PwdTableName As String = "TblPwd"                              'パスワード
    Public Const UniTableName As String = "TblUni"                              '単位

#End Region
#End Region

#Region "Shared"

#Region "Arr"

    ''' <summary>
    ''' Sized by ReDim in aZza_Set and Nothing until then. Index 0 is never set, and neither are 7
    ''' or 10 in the ten-slot tables.
    ''' </summary>
    Public AamBackColorTable() As Color                                         '行種類毎の色
    ''' <summary>
    ''' aZza_Set fills the same slots, 1 to 6, 8 and 9, in this table, AamBackColorTable and
    ''' AamPropTexts. One row-property code therefore indexes all three.
    ''' </summary>
    Public AamPropColorTable() As Color                                         '行属性毎の色
    ''' <summary>
    ''' aZza_Set sizes this to upper bound 4 and fills only slots 1 to 3.
    ''' </summary>
    Public XtaColorTable() As Color
    ''' <summary>
    ''' One-character marks at the same slots as the two color tables. Slot 7 stays Nothing, like
    ''' the Color.Empty gaps there.
    ''' </summary>
    Public AamPropTexts() As String
    ''' <summary>
    ''' aZza_Set sizes this to nCtgS + 1, e.g. upper bound 41 with 40 categories. This module leaves
    ''' every entry Nothing.
    ''' </summary>
    Public CategoryNames() As String
    ''' <summary>
    ''' aZza_Set sizes this to nGrpS + 1 before the customer override in aZza_Ini(2), so a later
    ''' nGrpS change leaves this size as it is.
    ''' </summary>
    Public FileNames() As String
    ''' <summary>
    ''' Sized exactly like FileNames, so one group index is valid in both arrays.
    ''' </summary>
    Public GroupNames() As String
    ''' <summary>
    ''' aZza_Set sizes this to upper bound 7 and fills slots 1 to 6 with one-character marks.
    ''' </summary>
    Public MarkTexts() As String

#End Region

#Region "Clr"

    ''' <summary>
    ''' These are fields rather than constants because Const cannot hold a structure type such as
    ''' Color. Each starts as a named system color.
    ''' </summary>
    Public AamBackNeutral As Color = Color.AliceBlue
    Public AamBackBeige As Color = Color.Beige
    Public AamBackIvory As Color = Color.Ivory
    Public BackColorCornflower As Color = Color.CornflowerBlue
    Public BackColorRoyal As Color = Color.RoyalBlue
    Public BackColorMidnight As Color = Color.MidnightBlue
    Public BackColorSilver As Color = Color.Silver
    Public BackColorGray As Color = Color.Gray
    Public EditColorSmoke As Color = Color.WhiteSmoke
    Public EditColorIvory As Color = Color.Ivory
    Public SelectColorGhost As Color = Color.GhostWhite
    Public SelectColorAlice As Color = Color.AliceBlue

#End Region

#Region "Gen"

    '制御
    Public ApnEnabled As Boolean = False
    Public Changed As Boolean = False                                           '変更の有無
    Public n1ActRowAam As Integer = 0                                           'Aam最終入力行
    Public n1ActRowAar As Integer = 0                                           'Aar最終入力行
    Public n1BakAuto As Integer = 0
    ''' <summary>
    ''' 14 integer digits for amounts and 10 for quantities. Both are set in aZza_Set together with
    ''' the matching Decimal limits.
    ''' </summary>
    Public KetaAmount As Integer = 0                                            '金額桁
    Public KetaQuantity As Integer = 0                                          '数量桁
    Public n1MasDivS As Integer = 0                                             'マスタパック単位数

#End Region

#Region "Win"

    ''' <summary>
    ''' The build range and version range below are set in aZza_Set and read by the Windows version
    ''' check in Main.
    ''' </summary>
    Public n1WinBldH As Integer = 0                                             'Windowsビルド（大）
    ''' <summary>
    ''' aZza_Set sets 2211 here and 19999 in n1WinBldH. Main passes both to bSrt_WinVer as the
    ''' lowest and highest build accepted.
    ''' </summary>
    Public WinBuildLow As Integer = 0                                           'Windowsビルド（小）

#End Region

#Region "Sgen"

    '価格
    Public KetaAmountLimit As Decimal = 0                                       '金額桁
    ''' <summary>
    ''' Set in aZza_Set to ten nines, a decimal point and four nines, which matches KetaQuantity =
    ''' 10 integer digits.
    ''' </summary>
    Public KetaQuantityLimit As Decimal = 0                                     '数量桁

    ''' <summary>
    ''' aZza_Set sets the lower bound to 5.1 and the upper bound to 10.0. Decimal holds both values
    ''' exactly.
    ''' </summary>
    Public j1WinVerH As Decimal = 0                                             'Windowsバージョン（大）
    Public j1WinVerL As Decimal = 0                                             'Windowsバージョン（小）

    '共通
    Public AaaKind As String = ""                                               '種別
    ''' <summary>
    ''' bZza_Pre fills this from the customer file, and a non-empty registry "cst" value replaces it
    ''' in aZza_RegGet. Main, aZza_Ini and aZza_Set compare it against fixed names to apply
    ''' per-customer changes.
    ''' </summary>
    Public CustomerName As String = ""                                          '顧客名
    ''' <summary>
    ''' Set in bZza_Pre as the app folder plus the machine name plus the extension, or the mib6x
    ''' fallback.
    ''' </summary>
    Public LclFilePath As String = ""                                           'ローカルファイル
    ''' <summary>
    ''' Built like LclFilePath, from the app folder, the machine name and MalExtension, with
    ''' "mib6x.mal" as the fallback.
    ''' </summary>
    Public MalFilePath As String = ""                                           'マルチファイル
    ''' <summary>
    ''' Main ends after fst1 or fst2 when this is "end", and skips all saving when the main screen
    ''' leaves "abt".
    ''' </summary>
    Public FlowState As String = ""                                             '処理終了時次処理
    ''' <summary>
    ''' aZza_Ini sets this on each call to a line break followed by a reminder that points the user
    ''' to the mailer tab of the initial-settings screen.
    ''' </summary>
    Public q1MlxBody As String = ""                                             'メール本文

    'タイトル
    Public q1TtlBar As String = ""                                              '文書タイトルバー
    ''' <summary>
    ''' aZza_Set fills this with the list of supported Windows releases. Main passes it to the
    ''' version check together with the bounds above.
    ''' </summary>
    Public q1WinOsx As String = ""                                              'Windows OS

#End Region

#End Region

#Region "Main"

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread for dialogs, the clipboard
    ''' and other COM-based parts.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        ' Receives the existence result from b_Dir1 for the resource file. The copy is guarded by
        ' b_Dir1's own return value, so bExist is read only after a successful check.
        Dim bExist As Boolean = False
        ' Stays False until bZza_Pre fills it. Every b_Upx call and the dictionary check in Main
        ' are gated on it, so a run that found no local settings file does no updater work at all.
        Dim bUpx As Boolean
        ' Filled by CheckAnywhereLicense and read only when that call returns True. In that case a
        ' False value ends startup.
        Dim bDko As Boolean = False
        bUpx = False
        ' Extra text for the mode 2 updater prompt. The mode 1 and mode 4 calls pass an empty
        ' string in this position instead.
        Dim qAdd As String = ""
        ' The app folder plus JaFolderName. It is built just before the folder is created and used
        ' for both the existence check and the copy target.
        Dim qFolJa As String = ""

        ' Runs before the single-instance check, so every launch does this, including one that
        ' then leaves at once.
        MessageDialogs.a_DelIst("C:\ProgramTmp")

        ' When b_Dev is True, both the "stt" and the "end" calls are skipped, so several copies
        ' can run side by side.
        If Not MessageDialogs.b_Dev() Then
            ' A refused start still passes LblEnd, which makes the matching "end" call unless
            ' b_Dev is True.
            If Not MessageDialogs.b_AppOne("stt", z1AppId, z1AppNme) Then GoTo LblEnd
        End If

        ' bZza_Pre always returns True, so this block always runs. It fills CustomerName and sets
        ' bUpx only when the local settings file already exists and nKndApp is not 3. aZza_Ini(1)
        ' has not run yet, so that nKndApp check sees whatever AppConfig held before.
        If bZza_Pre(CustomerName, bUpx) Then
            ' Mode 1 runs before aZza_Ini(1) and the registry read, so the AppConfig defaults are
            ' not set yet. It receives only constants and the shortened version text that
            ' aZza_RegSet(41) later stores as "ver". Its result is discarded into b0Dmy.
            If bUpx Then MessageDialogs.b0Dmy = MessageDialogs.b_Upx(1, z1AppId, MessageDialogs.q_StrLft(z1AppVer, 8, 0), "mib6.exe", "『見積番』", UpxBaseUrl, UpxFileName, "")
            ' Sets the app-level defaults before the registry read. Only registry values that are
            ' not empty override them.
            aZza_Ini(1)
            ' When a pack license is loaded, kind, edition and user count are written first. The
            ' read on the next line then reads these values back instead of older stored ones.
            If AppConfig.LoadPackLicense() Then aZza_RegSet(21)
            ' Must follow aZza_Ini(1). Each value read here replaces a default, and an empty value
            ' leaves the default in place.
            aZza_RegGet()
            ' Stops startup only when the check returns True and bDko comes back False. A False
            ' return goes on regardless of bDko.
            If AppConfig.CheckAnywhereLicense(bDko) Then
                If Not bDko Then GoTo LblEnd
            End If
            ' Runs after the registry read, so this one customer name always starts as kind 0,
            ' whatever kind is stored.
            Select Case CustomerName
                Case "見本堂テスト"
                    AppConfig.o1App.nKndApp = 0
            End Select
            ' Kinds 1 to 3 skip the fst1 screen. Any other kind, kind 0 included, goes through it,
            ' and fst1 may set FlowState to "end".
            Select Case AppConfig.o1App.nKndApp
                Case 1, 2, 3
                    ' ApnEnabled is set only on this branch. When fst1 turns a kind 0 start into
                    ' kind 1, this Select has already taken the Else path, so Main itself leaves
                    ' the flag False for that run.
                    ApnEnabled = True
                Case Else
                    ScreenRouter.ShowScreen("fst1", "")
                    If FlowState = "end" Then GoTo LblEnd
                    ' Reached only when fst1 has changed the kind to 1. This stores the new kind,
                    ' edition and user count at once, before any later exit.
                    If AppConfig.o1App.nKndApp = 1 Then aZza_RegSet(21)
            End Select
            ' Every kind but 2 points DbNotice back to the app folder, which drops the "ntf" value
            ' read from the registry.
            Select Case AppConfig.o1App.nKndApp
                ' The empty Case keeps the "ntf" location read from the registry for kind 2. The
                ' user-count test just below can still reset it.
                Case 2
                Case Else
                    AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
            End Select
            ' Kind 2 with fewer than two users also resets DbNotice. The stored "ntf" value
            ' therefore survives only for kind 2 with UserCount of 2 or more, the same rule
            ' aZza_RegSet(31) uses when writing it.
            If AppConfig.o1App.UserCount < 2 Then AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
            ' Must come after kind, edition and user count are final. It derives the feature flags
            ' and limits from them and sizes the shared arrays.
            aZza_Set()
            ' Uses the Windows version and build bounds set in aZza_Set, so it cannot move above
            ' that call.
            If Not WindowsVersionChecker.bSrt_WinVer(j1WinVerL, j1WinVerH, WinBuildLow, n1WinBldH, z1AppNme, q1WinOsx, True, QuestionUrl) Then GoTo LblEnd
            ' Builds defaults from o1Max.nGrpS, nCopS, nCtgS and nPrfS, so it needs aZza_Set
            ' first. Its customer overrides of nAamRowS and nGrpS land after aZza_Set has sized
            ' FileNames and GroupNames and checked nGrpNow against the earlier nGrpS.
            aZza_Ini(2)
            ' The local file and the mal file are loaded before fst2. The z06 file is loaded only
            ' after fst2 returns.
            MessageDialogs.b0Dmy = BillingLoader.LoadFile("lcl", "")
            MessageDialogs.b0Dmy = BillingLoader.LoadFile("mal", "")
            ScreenRouter.ShowScreen("fst2", "")
            MessageDialogs.b0Dmy = BillingLoader.LoadFile("z06", "")
            ' Writes "ntf" and the Dko values after fst2 but before the FlowState check. What fst2
            ' set is stored even when the user ends here.
            aZza_RegSet(31)
            If FlowState = "end" Then GoTo LblEnd
            ' This check comes after aZza_RegSet(31), so the notice and Dko values are already
            ' stored when a failed password check ends the run.
            If Not AppConfig.HandlePassword("chk") Then GoTo LblEnd

            ' JaFolderName ends in "\", so the resource file name can be appended directly.
            qFolJa = MessageDialogs.q_AppPth(True) & JaFolderName
            ' The result of b_FolMak goes into b0Dmy and is not tested. b_Dir1 on the next step
            ' decides whether a copy is tried.
            MessageDialogs.b0Dmy = MessageDialogs.b_FolMak(qFolJa, 0, "")
            ' Copies the resource file only when it is missing, so an existing copy is never
            ' replaced. When b_Dir1 returns False, no copy is tried.
            If MessageDialogs.b_Dir1(qFolJa & JaResourceFileName, bExist, 0, "") Then
                If Not bExist Then
                    ' The source is the resource file directly in the app folder, and the target
                    ' is the same name inside the ja subfolder. Both paths come from
                    ' q_AppPth(True), so they stay in the same install.
                    MessageDialogs.b0Dmy = MessageDialogs.b_FilCpy(True, MessageDialogs.q_AppPth(True) & JaResourceFileName, qFolJa & JaResourceFileName, 0, "")
                End If
            End If

            If bUpx Then
                ' The two leading line breaks set this sentence apart as its own paragraph after
                ' the updater's own message in the mode 2 prompt.
                qAdd = vbCrLf & vbCrLf & "なお、ヘルプメニュバーに修正版／最新版情報ページ表示がありますので、更新内容を確認することができます。"
                ' A True result ends startup before the main screen, and nothing is saved on the
                ' way out.
                If MessageDialogs.b_Upx(2, z1AppId, MessageDialogs.q_StrLft(z1AppVer, 8, 0), "mib6.exe", "『見積番』", UpxBaseUrl, UpxFileName, qAdd) Then GoTo LblEnd
                ' The dictionary check runs only with bUpx set, meaning the settings file existed
                ' and the kind is not 3, and only for editions with bZipAdr.
                If AppConfig.Features.bZipAdr Then
                    If nZza_ZipAdrUpd(UpyBaseUrl, UpyFileName, MessageDialogs.q_AppPth(True), 0, "") = 21 Then
                        If BillingLoader.Local.DialogFinished Then
                            MessageDialogs.q0Msg = "郵便番号辞書ファイルを更新しました。"
                            MessageDialogs.q0Ttl = "■ 郵便番号辞書ファイル更新 ■"
                            ' Reached only when the download returned 21 and DialogFinished is
                            ' True. DialogFinished defaults to True in aZza_Ini(2), and this reads
                            ' whatever value it holds after the file loads.
                            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
                        End If
                    End If
                End If
            End If

            ' "abt" from the main screen skips everything below: no backup, no file saves and no
            ' registry writes for group or window state.
            ScreenRouter.ShowScreen("aaa1", "")
            If FlowState = "abt" Then GoTo LblEnd
            ' Mode 4 runs only when the main screen returns without "abt" and bUpx is set. It
            ' passes empty strings for everything but the mode and the app ID.
            If bUpx Then MessageDialogs.b0Dmy = MessageDialogs.b_Upx(4, z1AppId, "", "", "", "", "", "")
            ' The backup step comes before the three saves, and the window and group state are
            ' written last.
            AppConfig.aZzc_BakResA("bak")
            MessageDialogs.b0Dmy = BillingLoader.SaveFile("lcl", "")
            MessageDialogs.b0Dmy = BillingLoader.SaveFile("mal", "")
            MessageDialogs.b0Dmy = BillingLoader.SaveFile("z06", "")
            ' Step 41 stores the shortened version, the current group, and the window mode,
            ' position, size and update level. For kind 3, aZza_RegSet stores only the group.
            aZza_RegSet(41)
        End If

' Every path out of Main passes here, including a refused start.
LblEnd:
        If Not MessageDialogs.b_Dev() Then MessageDialogs.b0Dmy = MessageDialogs.b_AppOne("end", z1AppId, z1AppNme)
        ' Application.Exit closes the forms. End then stops the process, so code after Main never
        ' runs.
        Application.Exit()
        End
    End Sub

#End Region

#Region "Prs"

    ''' <summary>
    ''' Builds one default print layout as text: lines split by vbCrLf and fields by vbTab. Kinds 2,
    ''' 3 and 4 give fixed layouts and ignore nPrf. Any other kind chooses by nPrf: 2 to 6 are named
    ''' layouts, and all others share the A4 portrait integrated layout. The name is returned apart
    ''' and is also repeated as the second line of the text.
    ''' </summary>
    Public Sub InitPrinterSettings(ByVal nKnd As Integer, ByVal nPrf As Integer, ByRef qRetNme As String, ByRef qRetClp As String)
        Dim qFnt As String = ""
        Dim qNon As String = ""
        Dim qEmp As String = ""
        Dim qPos As String = ""
        Dim qPos2 As String = ""
        ' Loop counter used only to build the twelve qNon lines.
        Dim n As Integer

        ' Nothing labels the fields, so only the count of tabs before a value and the count of
        ' lines before an entry place it. "\t\t\t5.0" puts 5.0 in the fourth field.
        qPos = "0.0" & vbTab & "0.0"
        qPos2 = qPos & vbTab & qPos
        ' Three fields: the nine-digit code, an empty field and "10". Lines that end in qFnt carry
        ' this tail. Lines that need another last value, such as "14" or "9", spell all three
        ' fields out instead.
        qFnt = "000000000" & vbTab & vbTab & "10"
        ' Twelve identical "do not print" lines. Each one already ends in vbCrLf, so qNon is
        ' joined without an extra line break.
        For n = 1 To 12
            ' Each line has seven fields: the word for "do not print", two empty fields and the
            ' four "0.0" values of qPos2. Twelve iterations add twelve text lines, so every entry
            ' counted after qNon sits twelve lines further down.
            qNon = qNon & "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf
        Next
        ' qEmp has no line break of its own; each use adds vbCrLf.
        qEmp = vbTab & vbTab & vbTab & qPos & vbTab & vbTab & vbTab & vbTab & qFnt

        ' The three fixed kinds have a different header shape from the nPrf layouts: no
        ' layout-type line and no blank line followed by "1". Lines cannot be moved between the
        ' two groups unless that shape is matched.
        Select Case nKnd
            ' Kind 2 is an A4 landscape layout. Its fourth text line is the paper text and its
            ' fifth is a lone "10", a line no other layout has in that place, so the line-weight
            ' words come one line later than in kinds 3 and 4.
            Case 2
                qRetNme = "＜印刷一覧＞"
                ' The layout ends with six lines that each hold one value in the eighth field: 30,
                ' 80, 30, 60, 30 and 30, which add up to 260. The title text "常に印字する" sits at 250
                ' across.
                qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                          qRetNme & vbCrLf &
                          vbCrLf &
                          "Ａ４横" & vbCrLf &
                          "10" & vbCrLf &
                          "少し太い" & vbCrLf &
                          "少し細い" & vbCrLf &
                          vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                          "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "16" & vbCrLf &
                          "常に印字する" & vbTab & vbTab & vbTab & "250.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          vbTab & vbTab & vbTab & "0.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & "000000240" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "210210210" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "80.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf

            ' Kind 3 is A4 portrait. Its sixth text line reads "細い" where kinds 2 and 4 use
            ' "少し細い", so the second line weight differs from every other layout.
            Case 3
                qRetNme = "＜印刷実行予算書＞"
                ' Its middle block holds ten eighth-field values, 15, 40, 15, 15, 20, 30, 15, 15,
                ' 15 and 15, which add up to 195, then 4.5 before the next font line. The text
                ' closes with three lines of 60, 180 in all.
                qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                          qRetNme & vbCrLf &
                          vbCrLf &
                          "Ａ４縦" & vbCrLf &
                          "少し太い" & vbCrLf &
                          "細い" & vbCrLf &
                          vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                          "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "16" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240240" & vbCrLf &
                          "常に印字する" & vbTab & vbTab & vbTab & "170.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          vbTab & vbTab & vbTab & "45.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & "000000240" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbCrLf &
                          "1" & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "8" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "80.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                          vbTab & vbTab & vbTab & "0.0" & vbTab & "40.0" & vbTab & vbTab & vbTab & vbTab & "000000240" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "4.3" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "8" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "220220220" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "8" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "40.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "20.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "4.5" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "8" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "230230230" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240240" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60.0" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60.0" & vbCrLf

            ' Kind 4 reuses qNon and qEmp like the numbered layouts, but its header has no
            ' layout-type line and no blank line before "1". Its qNon block therefore starts on
            ' the tenth text line instead of the thirteenth, and no "常に印字する" line follows it.
            Case 4
                qRetNme = "＜印刷合計請求書＞"
                ' Its lines at 120 across, from 33 down to 71, match the A4 portrait layouts in
                ' position. Those layouts put "1" in the second field, and here that field is
                ' empty.
                qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                          qRetNme & vbCrLf &
                          vbCrLf &
                          "Ａ４縦" & vbCrLf &
                          "少し太い" & vbCrLf &
                          "少し細い" & vbCrLf &
                          vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                          "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                          vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                          qNon &
                          qEmp & vbCrLf &
                          qEmp & vbCrLf &
                          qEmp & vbCrLf &
                          qEmp & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "0.0" & vbTab & "30.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "0.0" & vbTab & "36.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "0.0" & vbTab & "42.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "33.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "39.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "43.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "47.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "51.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "55.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "59.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "63.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "67.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "71.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "120.0" & vbTab & "78.0" & vbTab & "185.0" & vbTab & "100.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "160.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & "70.0" & vbTab & "5.0" & vbTab & "120.0" & vbTab & "20.0" & vbTab & vbTab & "200200255" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "0.0" & vbTab & "65.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "71.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "76.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "81.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "86.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "91.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "96.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "101.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                          "1" & vbTab & vbTab & vbTab & "0.0" & vbTab & "120.0" & vbTab & "110.0" & vbTab & "135.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "12" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & "000000000" & vbTab & vbTab & "12" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                          vbTab & vbTab & vbTab & "20.0" & vbTab & "160.0" & vbTab & vbTab & vbTab & "9.5" & vbTab & "000000000" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "80" & vbTab & "000000000" & vbTab & vbTab & "12" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60" & vbTab & "000000000" & vbTab & vbTab & "12" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "250250250" & vbCrLf &
                          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                          vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240240" & vbCrLf

            Case Else
                Select Case nPrf
                    ' Formats 2 and 4 are address variants of the plain A4 portrait and A4
                    ' landscape layouts. They swap one block of the header section and move the
                    ' boxed line; the rest of the text is the same.
                    Case 2
                        qRetNme = "＜Ａ４縦一体型宛名＞"
                        ' Where the plain layout has "1 5.0 5.0", four qEmp lines, three lines at
                        ' 25, 31 and 37, and four more qEmp, this one has "1 110.0 0.0", seven
                        ' lines at 0 across from 0 to 37, and four qEmp. Both blocks are eleven
                        ' lines, so every later entry keeps its line position.
                        qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                                  qRetNme & vbCrLf &
                                  vbCrLf &
                                  "Ａ４縦" & vbCrLf &
                                  "一体型" & vbCrLf &
                                  "少し太い" & vbCrLf &
                                  "少し細い" & vbCrLf &
                                  vbCrLf &
                                  "1" & vbCrLf &
                                  vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                                  vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                                  qNon &
                                  "常に印字する" & vbTab & vbTab & vbTab & "170.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "110.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "6.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "12.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "18.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "25.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "31.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "37.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "33.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "39.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "43.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "47.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "51.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "55.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "59.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "63.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "67.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "71.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "78.0" & vbTab & "180.0" & vbTab & "100.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "160.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & "110.0" & vbTab & "10.0" & vbTab & "150.0" & vbTab & "25.0" & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "55.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "60.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "64.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "68.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "72.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "76.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "80.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "84.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "95.0" & vbTab & "90.0" & vbTab & "107.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "12" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.0" & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & "0.0" & vbTab & "115.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.5" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.5" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & vbTab & "000100000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000100" & vbTab & vbTab & "9" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "10.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "10.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "17.5" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "22.5" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "255.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "260.0" & vbTab & vbTab & vbTab & "3.5" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf

                    ' A4 landscape, separated. The title is at 250, three lines sit at 10 across
                    ' and 40, 46 and 52 down, ten item lines at 200 across run from 93 to 140 in
                    ' steps of 5, and the footer lines are at 175 and 180.
                    Case 3
                        qRetNme = "＜Ａ４横分離型＞"
                        ' Its seven printed column widths, 100, 40, 15, 15, 20, 25 and 40, add up
                        ' to 255. The last three column entries are "印字しない" with width 0.
                        qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                                  qRetNme & vbCrLf &
                                  vbCrLf &
                                  "Ａ４横" & vbCrLf &
                                  "分離型" & vbCrLf &
                                  "少し太い" & vbCrLf &
                                  "少し細い" & vbCrLf &
                                  vbCrLf &
                                  "1" & vbCrLf &
                                  vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                                  vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                                  qNon &
                                  "常に印字する" & vbTab & vbTab & vbTab & "250.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "40.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "46.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "52.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "93.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "105.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "110.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "115.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "120.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "125.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "130.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "135.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "140.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "148.0" & vbTab & "265.0" & vbTab & "170.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "240.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & "120.0" & vbTab & "5.0" & vbTab & "160.0" & vbTab & "20.0" & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "75.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "80.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "84.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "88.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "92.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "96.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "104.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "115.0" & vbTab & "140.0" & vbTab & "135.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "14" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "8.0" & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & "0.0" & vbTab & "20.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.5" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.5" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & vbTab & "000100000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000100" & vbTab & vbTab & "9" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "40.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "20.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "25.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "40.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "160.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "175.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "180.0" & vbTab & vbTab & vbTab & "3.5" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf

                    ' The address variant of format 3. "1 150.0 0.0" replaces "1 5.0 5.0", seven
                    ' lines at 10 across run from 0 to 37 down, and the boxed line moves from 120,
                    ' 5, 160, 20 to 150, 10, 190, 25.
                    Case 4
                        qRetNme = "＜Ａ４横分離型宛名＞"
                        ' From the item lines at 200 across to the end, this text matches format 3
                        ' except for that one boxed line. A change to the shared part has to be
                        ' made in both cases.
                        qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                                  qRetNme & vbCrLf &
                                  vbCrLf &
                                  "Ａ４横" & vbCrLf &
                                  "分離型" & vbCrLf &
                                  "少し太い" & vbCrLf &
                                  "少し細い" & vbCrLf &
                                  vbCrLf &
                                  "1" & vbCrLf &
                                  vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                                  vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                                  qNon &
                                  "常に印字する" & vbTab & vbTab & vbTab & "250.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "150.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "0.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "6.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "12.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "18.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "25.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "31.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "37.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "93.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "105.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "110.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "115.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "120.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "125.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "130.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "135.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "140.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "200.0" & vbTab & "148.0" & vbTab & "265.0" & vbTab & "170.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "240.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & "150.0" & vbTab & "10.0" & vbTab & "190.0" & vbTab & "25.0" & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "75.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "80.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "84.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "88.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "92.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "96.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "104.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "15.0" & vbTab & "115.0" & vbTab & "140.0" & vbTab & "135.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "14" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "8.0" & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & "0.0" & vbTab & "20.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.5" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.5" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & vbTab & "000100000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000100" & vbTab & vbTab & "9" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "40.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "20.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "25.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "40.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "160.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "175.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "180.0" & vbTab & vbTab & vbTab & "3.5" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf

                    ' B5 portrait, integrated. The title is at 135, three lines at 0 across step 5
                    ' from 25 to 35, ten item lines at 90 across run from 28 to 66, and the footer
                    ' is at 214 and 218. The seven printed widths add up to 155.
                    Case 5
                        qRetNme = "＜Ｂ５縦一体型＞"
                        ' After the lower-left block, its two font lines end in "11" and "10",
                        ' where the A4 portrait layouts use "12" and "11". The boxed line is "0.0
                        ' 80.0 80.0 92.0".
                        qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                                  qRetNme & vbCrLf &
                                  vbCrLf &
                                  "Ｂ５縦" & vbCrLf &
                                  "一体型" & vbCrLf &
                                  "少し太い" & vbCrLf &
                                  "少し細い" & vbCrLf &
                                  vbCrLf &
                                  "1" & vbCrLf &
                                  vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                                  vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                                  qNon &
                                  "常に印字する" & vbTab & vbTab & vbTab & "135.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "25.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "30.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "35.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "28.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "34.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "38.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "42.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "46.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "50.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "54.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "58.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "62.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "66.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "90.0" & vbTab & "73.0" & vbTab & "155.0" & vbTab & "92.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "125.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & "60.0" & vbTab & "5.0" & vbTab & "100.0" & vbTab & "20.0" & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "45.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "50.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "54.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "58.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "62.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "66.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "70.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "74.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "80.0" & vbTab & "80.0" & vbTab & "92.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.0" & vbTab & "000000000" & vbTab & vbTab & "10" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & "0.0" & vbTab & "95.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.5" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "4.7" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & vbTab & "000100000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000100" & vbTab & vbTab & "9" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "45.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "25.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "10.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "10.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "17.5" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "22.5" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "25.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & "5.5" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "85.0" & vbTab & vbTab & vbTab & vbTab & "5.5" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "214.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "218.0" & vbTab & vbTab & vbTab & "3.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf

                    ' B5 landscape, separated. The title is at 200, three lines at 10 across run
                    ' 30, 36 and 42, ten item lines at 150 across run from 63 to 110 in steps of
                    ' 5, and the footer is at 135 and 139.
                    Case 6
                        qRetNme = "＜Ｂ５横分離型＞"
                        ' Its seven printed column widths, 80, 30, 15, 15, 20, 25 and 30, add up
                        ' to 215. Its header box is 90, 5, 130, 20.
                        qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                                  qRetNme & vbCrLf &
                                  vbCrLf &
                                  "Ｂ５横" & vbCrLf &
                                  "分離型" & vbCrLf &
                                  "少し太い" & vbCrLf &
                                  "少し細い" & vbCrLf &
                                  vbCrLf &
                                  "1" & vbCrLf &
                                  vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                                  vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                                  qNon &
                                  "常に印字する" & vbTab & vbTab & vbTab & "200.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "30.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "36.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "42.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "63.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "70.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "75.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "80.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "85.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "90.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "95.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "105.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "110.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "150.0" & vbTab & "118.0" & vbTab & "215.0" & vbTab & "140.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "190.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & "90.0" & vbTab & "5.0" & vbTab & "130.0" & vbTab & "20.0" & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "65.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "70.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "74.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "78.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "82.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "86.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "90.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "94.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "10.0" & vbTab & "105.0" & vbTab & "110.0" & vbTab & "125.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "14" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & "0.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "4.8" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & vbTab & "000100000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000100" & vbTab & vbTab & "9" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "80.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "15.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "20.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "25.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & "6.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "125.0" & vbTab & vbTab & vbTab & vbTab & "6.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "135.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "139.0" & vbTab & vbTab & vbTab & "3.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf

                    ' Format 1 gets its own name. Others get a numbered name in full-width digits,
                    ' e.g. 7 gives "＜印刷書式－７＞". All of them share the A4 portrait integrated
                    ' layout.
                    Case Else
                        ' nPrf 1 and every value outside 2 to 6 land here, including 0 and numbers
                        ' above 20. Only 1 gets the fixed A4 name; 0, for example, gives
                        ' "＜印刷書式－０＞".
                        If nPrf = 1 Then
                            qRetNme = "＜Ａ４縦一体型＞"
                        Else
                            qRetNme = "＜印刷書式－" & StrConv(CStr(nPrf), VbStrConv.Wide) & "＞"
                        End If
                        ' Apart from the name line, the text is the same for every nPrf on this
                        ' branch. Formats 7 and up therefore start as copies of format 1 under
                        ' their numbered names.
                        qRetClp = "ＭＳ Ｐゴシック" & vbCrLf &
                                  qRetNme & vbCrLf &
                                  vbCrLf &
                                  "Ａ４縦" & vbCrLf &
                                  "一体型" & vbCrLf &
                                  "少し太い" & vbCrLf &
                                  "少し細い" & vbCrLf &
                                  vbCrLf &
                                  "1" & vbCrLf &
                                  vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & qPos2 & vbCrLf &
                                  vbTab & vbTab & vbTab & qPos2 & vbTab & "0.0" & vbTab & "000000000" & vbCrLf &
                                  qNon &
                                  "常に印字する" & vbTab & vbTab & vbTab & "170.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "25.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "31.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "37.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  qEmp & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "33.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "14" & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "39.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "43.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "47.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "51.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "55.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "59.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "63.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "67.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "71.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "120.0" & vbTab & "78.0" & vbTab & "180.0" & vbTab & "100.0" & vbTab & "0.5" & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "160.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "040040255" & vbTab & vbTab & "20.0" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & "70.0" & vbTab & "5.0" & vbTab & "110.0" & vbTab & "20.0" & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "0.0" & vbTab & "55.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "60.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "64.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "68.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "72.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "76.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "80.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "84.0" & vbTab & vbTab & vbTab & vbTab & qFnt & vbCrLf &
                                  "1" & vbTab & "1" & vbTab & vbTab & "5.0" & vbTab & "95.0" & vbTab & "90.0" & vbTab & "107.0" & vbTab & "0.5" & vbTab & "000000000" & vbTab & vbTab & "12" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.0" & vbTab & "000000000" & vbTab & vbTab & "11" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & "0.0" & vbTab & "115.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "6.5" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "5.5" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "240240255" & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "255255240" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & vbTab & "000100000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "100000100" & vbTab & vbTab & "9" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "60.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "10.0" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "10.0" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "17.5" & vbCrLf &
                                  "右寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "22.5" & vbCrLf &
                                  "左寄せ印字" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "30.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  "印字しない" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "0.0" & vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "100.0" & vbTab & vbTab & vbTab & vbTab & "7.0" & vbTab & qFnt & vbCrLf &
                                  vbTab & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "200200255" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & qFnt & vbTab & "1" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "255.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf &
                                  "1" & vbTab & vbTab & vbTab & "5.0" & vbTab & "260.0" & vbTab & vbTab & vbTab & "3.5" & vbTab & "000000000" & vbTab & vbTab & "9" & vbCrLf
                End Select
        End Select
    End Sub

#End Region

#Region "Reg"

    ''' <summary>
    ''' Deletes each registry value that aZza_RegSet writes, except "ver". In memory, only DbNotice
    ''' and the Dko fields are cleared. Kind, edition and user count stay as they are until values
    ''' are read again.
    ''' </summary>
    Public Sub aZza_LicDel()
        ' Mode 4 on each key. "cst" sits under "zzz" and the rest under "app". The program folder
        ' value that bZza_Pre writes under "zzz" is not deleted here.
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "zzz", "cst", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "knd", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "edi", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "uss", "", 0, "")
        ' "apn" is written only by aZza_RegSet(61), and aZza_RegGet reads it back into AppTitle
        ' unencoded.
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "apn", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "ntf", "", 0, "")
        ' "grp" is also the one value that a kind 3 install writes, on every aZza_RegSet call.
        ' After this delete, the next start falls back to group 1.
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "grp", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "mdi", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "lft", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "top", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "wid", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "hei", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "upd", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "dke", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "dka", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "dkd", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "dku", "", 0, "")
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(4, z1AppId, "app", "dkp", "", 0, "")
        AppConfig.o1App.DbNotice = ""
        AppConfig.o1App.DkoExpanded = False
        AppConfig.o1App.DkoAppName = ""
        AppConfig.o1App.nDkoUse = 0
        AppConfig.o1App.DkoUserCount = 0
        AppConfig.o1App.DkoPath = ""
    End Sub

    ''' <summary>
    ''' Writes (mode 2) the values for one step: 11 the customer name, 21 kind, edition and users,
    ''' 31 notice and Dko values, 41 version, group and window, 61 the title. Any other code writes
    ''' nothing.
    ''' </summary>
    Public Sub aZza_RegSet(ByVal nKnd As Integer)
        ' For kind 3 the step code is ignored and only the current group is stored, so no other
        ' value is ever written for that kind here.
        If AppConfig.o1App.nKndApp = 3 Then
            ' This branch ignores nKnd, so Main's calls with 21, 31 and 41 each write this same
            ' group value again for kind 3.
            MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "grp", AppConfig.o1App.nGrpNow.ToString(), 0, "")
        Else
            ' Codes are exact values, not ranges: 12 or 40, for example, match no Case and write
            ' nothing.
            Select Case nKnd
                Case 11
                    ' Values encoded here with q_PwdEnc (cst, knd, edi, uss, dkd, dku) are the
                    ' same ones aZza_RegGet decodes. Encoding must change in both places together.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "zzz", "cst", MessageDialogs.q_PwdEnc(CustomerName, False), 0, "")
                Case 21
                    ' Kind and user count are turned into text, then encoded. aZza_RegGet decodes
                    ' them and converts them back with n_Cchg, so the text form has to stay a
                    ' plain integer.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "knd", MessageDialogs.q_PwdEnc(AppConfig.o1App.nKndApp.ToString(), False), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "edi", MessageDialogs.q_PwdEnc(AppConfig.o1App.Edition, False), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "uss", MessageDialogs.q_PwdEnc(AppConfig.o1App.UserCount.ToString(), False), 0, "")
                Case 31
                    ' "ntf" is stored only with two or more users. Main overwrites DbNotice for
                    ' fewer users anyway.
                    If AppConfig.o1App.UserCount >= 2 Then
                        ' With one user, a changed DbNotice is not stored. The next start takes
                        ' the app folder again from aZza_Ini(1) and Main's reset.
                        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "ntf", AppConfig.o1App.DbNotice, 0, "")
                    End If
                    ' DkoExpanded.ToString() gives "True" or "False", which b_Cchg reads back.
                    ' "dka" and "dkp" are stored as plain text, and "dkd" and "dku" are encoded.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "dke", AppConfig.o1App.DkoExpanded.ToString(), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "dka", AppConfig.o1App.DkoAppName, 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "dkd", MessageDialogs.q_PwdEnc(AppConfig.o1App.nDkoUse.ToString(), False), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "dku", MessageDialogs.q_PwdEnc(AppConfig.o1App.DkoUserCount.ToString(), False), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "dkp", AppConfig.o1App.DkoPath, 0, "")
                Case 41
                    ' Only this step writes "ver". aZza_RegGet reads it into Version, so the value
                    ' seen at startup is the one stored by the previous run that reached step 41.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "ver", MessageDialogs.q_StrLft(z1AppVer, 8, 0), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "grp", AppConfig.o1App.nGrpNow.ToString(), 0, "")
                    ' The window values come from AppConfig.o1App as the main screen left them. On
                    ' the next start aZza_RegGet keeps left and top only inside the primary
                    ' working area, and width and height only when positive.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "mdi", AppConfig.o1App.nMdiWin.ToString(), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "lft", AppConfig.o1App.MdiLeft.ToString(), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "top", AppConfig.o1App.nMdiTop.ToString(), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "wid", AppConfig.o1App.MdiWidth.ToString(), 0, "")
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "hei", AppConfig.o1App.MdiHeight.ToString(), 0, "")
                    ' The level is stored as typed. On the way back only a positive number
                    ' replaces the default of 0.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "upd", AppConfig.o1App.UpdateLevel.ToString(), 0, "")
                Case 61
                    ' Main never calls step 61. AppTitle is stored as plain text with no encoding.
                    MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "app", "apn", AppConfig.o1App.AppTitle, 0, "")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds a numeric password from the local date alone. It takes no input and returns the
    ''' product of year, month and day as plain digits, with no padding or separators.
    ''' </summary>
    Public Function GetSystemPassword() As String
        Dim qPwd As String = ""
        ' The product of local year, month and day. It changes when the local date changes and
        ' ranges from year × 1 × 1 up to year × 12 × 31 = year × 372. Different days in one year
        ' can give the same value, e.g. month 2 day 6 and month 3 day 4 both give year × 12.
        qPwd = (Now.Year * Now.Month * Now.Day).ToString()
        Return qPwd
    End Function

#End Region

#Region "Ini"

    ''' <summary>
    ''' nKnd 1 resets the app-level state. Any other value sets the document defaults and builds the
    ''' default texts. The tail from the Find reset on, the layouts and the customer overrides, runs
    ''' for every nKnd.
    ''' </summary>
    Private Sub aZza_Ini(ByVal nKnd As Integer)
        Dim nCol As Integer = 0
        Dim nIdx As Integer = 0
        Dim qClp As String = ""
        Dim qKtaA() As String
        Dim qNme As String = ""

        ' Indexes 1 to 5 name 0 to 4 decimal places, so a *Kta value of 2 shows as one decimal
        ' place. Index 0 and index 6 are never set, and a value above 6 is out of range.
        ReDim qKtaA(6)
        qKtaA(1) = "小数桁０"
        qKtaA(2) = "小数桁１"
        qKtaA(3) = "小数桁２"
        qKtaA(4) = "小数桁３"
        qKtaA(5) = "小数桁４"
        ' Reset on every call, so a mail body set before a second call is replaced.
        q1MlxBody = vbCrLf & "≪この本文：「初期値設定」のメーラタブで設定≫"

        Select Case nKnd
            ' App-level defaults. aZza_RegGet runs next in Main and replaces each one for which a
            ' non-empty value is stored.
            Case 1
                ' aZza_Set names kind 0 with "体験版" and cuts its limits, so an install with no
                ' stored "knd" starts with the trial limits.
                AppConfig.o1App.nKndApp = 0
                AppConfig.o1App.Edition = ""
                ' With one user, aZza_Set gives 3 styles unless the edition changes that, adds no
                ' pack suffix and leaves bUnique off. Main also resets DbNotice because the count
                ' is below 2.
                AppConfig.o1App.UserCount = 1
                ' A placeholder only. Every branch of aZza_Set's edition Select assigns qAppNme
                ' again.
                AppConfig.o1App.qAppNme = z1AppNme
                AppConfig.o1App.AppTitle = ""
                ' The app folder is the default notice location. Main sets the same value again
                ' for most kinds after the registry read.
                AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
                ' Group 1 is valid under every limit, since the smallest nGrpS any path in
                ' aZza_Set gives is 1.
                AppConfig.o1App.nGrpNow = 1
                ' 2 is also the value aZza_RegGet falls back to when a stored "mdi" is not 1 or 2.
                AppConfig.o1App.nMdiWin = 2
                ' Position and size start at zero. aZza_RegGet leaves these zeros in place when a
                ' stored value is missing or outside its accepted range.
                AppConfig.o1App.MdiLeft = 0
                AppConfig.o1App.nMdiTop = 0
                AppConfig.o1App.MdiWidth = 0
                AppConfig.o1App.MdiHeight = 0
                AppConfig.o1App.UpdateLevel = 0
                ' The Dko fields start empty here. They are the same set that aZza_LicDel clears
                ' in memory and aZza_RegSet(31) writes.
                AppConfig.o1App.DkoExpanded = False
                AppConfig.o1App.DkoAppName = ""
                AppConfig.o1App.nDkoUse = 0
                AppConfig.o1App.DkoUserCount = 0
                AppConfig.o1App.DkoPath = ""

            ' Document-level defaults, reached from Main with 2. Each header label and flag set
            ' below also feeds the qClp text built after them.
            Case Else
                ' The three IME flags become the first three qClp lines, each behind two empty
                ' fields.
                BillingLoader.Header.bAaoNbrIme = False
                BillingLoader.Header.bAaoZipIme = False
                BillingLoader.Header.bAaoTelIme = False
                ' The default labels are the same Japanese words as the column comments at the top
                ' of the module.
                BillingLoader.Header.qAamPrp = "行属性"
                BillingLoader.Header.qAamHin1 = "品名１"
                BillingLoader.Header.bAamHin1Ime = True
                BillingLoader.Header.bAamHin2Use = True
                BillingLoader.Header.qAamHin2 = "品名２"
                BillingLoader.Header.bAamHin2Ime = True
                BillingLoader.Header.qAamSuu1 = "数量"
                ' nAamSuu1Kta 2 selects qKtaA(2), "小数桁１", one decimal place.
                BillingLoader.Header.nAamSuu1Kta = 2
                BillingLoader.Header.bAamSuu1Cma = True
                BillingLoader.Header.bAamTni1Use = True
                BillingLoader.Header.qAamTni1 = "単位"
                BillingLoader.Header.bAamTni1Ime = True
                BillingLoader.Header.qAamTnk = "単価"
                ' 1 selects "小数桁０", no decimal places. The money columns below all use the same
                ' setting.
                BillingLoader.Header.nAamTnkKta = 1
                BillingLoader.Header.bAamTnkCma = True
                BillingLoader.Header.qAamKin = "金額"
                BillingLoader.Header.nAamKinKta = 1
                BillingLoader.Header.bAamKinCma = True
                BillingLoader.Header.bAamTekUse = True
                BillingLoader.Header.qAamTek = "摘要"
                BillingLoader.Header.bAamTekIme = True
                BillingLoader.Header.bAamSuu2Use = False
                BillingLoader.Header.qAamSuu2 = "数量予備"
                BillingLoader.Header.nAamSuu2Kta = 2
                BillingLoader.Header.bAamSuu2Cma = True
                BillingLoader.Header.bAamTni2Use = False
                BillingLoader.Header.qAamTni2 = "単位予備"
                BillingLoader.Header.bAamTni2Ime = True
                BillingLoader.Header.bAamOboeUse = True
                BillingLoader.Header.qAamOboe = "行覚書"
                BillingLoader.Header.bAamOboeIme = True
                BillingLoader.Header.bAamTax1Use = True
                BillingLoader.Header.qAamTax1 = "個別税"
                BillingLoader.Header.qAamTax2 = "個別税率(%)"
                BillingLoader.Header.nAamTax2Kta = 2
                BillingLoader.Header.bAamTax2Cma = False
                BillingLoader.Header.bAamHyoUse = True
                BillingLoader.Header.qAamHyo = "標準価格"
                BillingLoader.Header.nAamHyoKta = 1
                BillingLoader.Header.bAamHyoCma = True
                BillingLoader.Header.bAamGenTUse = True
                BillingLoader.Header.qAamGenT = "原価単価"
                BillingLoader.Header.nAamGenTKta = 1
                BillingLoader.Header.bAamGenTCma = True
                BillingLoader.Header.bAamGenKUse = True
                BillingLoader.Header.qAamGenK = "原価金額"
                BillingLoader.Header.nAamGenKKta = 1
                BillingLoader.Header.bAamGenKCma = True
                BillingLoader.Header.bAamAraTUse = True
                BillingLoader.Header.qAamAraT = "粗利単価"
                BillingLoader.Header.nAamAraTKta = 1
                BillingLoader.Header.bAamAraTCma = True
                BillingLoader.Header.bAamAraKUse = True
                BillingLoader.Header.qAamAraK = "粗利金額"
                BillingLoader.Header.nAamAraKKta = 1
                BillingLoader.Header.bAamAraKCma = True
                BillingLoader.Header.bAamAraRUse = True
                BillingLoader.Header.qAamAraR = "粗利率(%)"
                ' 3 selects "小数桁２", two decimal places, the largest decimal setting among these
                ' defaults.
                BillingLoader.Header.nAamAraRKta = 3
                BillingLoader.Header.bAamAraRCma = False
                ' Built from the fields just set, so changing a default above changes this text
                ' too. Lines that start with a tab leave the first field empty for columns that
                ' cannot be switched off.
                BillingLoader.Header.qClp = vbTab & vbTab & BillingLoader.Header.bAaoNbrIme.ToString() & vbCrLf &
                                            vbTab & vbTab & BillingLoader.Header.bAaoZipIme.ToString() & vbCrLf &
                                            vbTab & vbTab & BillingLoader.Header.bAaoTelIme.ToString() & vbCrLf
                ' Column lines take one of three shapes. Text columns are Use, label, IME. Numeric
                ' columns are Use, label, an empty field, the decimal label and the comma flag.
                ' The individual-tax line is Use and label only. The last line has no closing
                ' vbCrLf.
                BillingLoader.Header.qClp = BillingLoader.Header.qClp &
                                            vbTab & BillingLoader.Header.qAamPrp & vbCrLf &
                                            vbTab & BillingLoader.Header.qAamHin1 & vbTab & BillingLoader.Header.bAamHin1Ime.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamHin2Use.ToString() & vbTab & BillingLoader.Header.qAamHin2 & vbTab & BillingLoader.Header.bAamHin2Ime.ToString() & vbCrLf &
                                            vbTab & BillingLoader.Header.qAamSuu1 & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamSuu1Kta) & vbTab & BillingLoader.Header.bAamSuu1Cma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamTni1Use.ToString() & vbTab & BillingLoader.Header.qAamTni1 & vbTab & BillingLoader.Header.bAamTni1Ime.ToString() & vbCrLf &
                                            vbTab & BillingLoader.Header.qAamTnk & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamTnkKta) & vbTab & BillingLoader.Header.bAamTnkCma.ToString() & vbCrLf &
                                            vbTab & BillingLoader.Header.qAamKin & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamKinKta) & vbTab & BillingLoader.Header.bAamKinCma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamTekUse.ToString() & vbTab & BillingLoader.Header.qAamTek & vbTab & BillingLoader.Header.bAamTekIme.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamSuu2Use.ToString() & vbTab & BillingLoader.Header.qAamSuu2 & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamSuu2Kta) & vbTab & BillingLoader.Header.bAamSuu2Cma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamTni2Use.ToString() & vbTab & BillingLoader.Header.qAamTni2 & vbTab & BillingLoader.Header.bAamTni2Ime.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamOboeUse.ToString() & vbTab & BillingLoader.Header.qAamOboe & vbTab & BillingLoader.Header.bAamOboeIme.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamTax1Use.ToString() & vbTab & BillingLoader.Header.qAamTax1 & vbCrLf &
                                            vbTab & BillingLoader.Header.qAamTax2 & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamTax2Kta) & vbTab & BillingLoader.Header.bAamTax2Cma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamHyoUse.ToString() & vbTab & BillingLoader.Header.qAamHyo & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamHyoKta) & vbTab & BillingLoader.Header.bAamHyoCma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamGenTUse.ToString() & vbTab & BillingLoader.Header.qAamGenT & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamGenTKta) & vbTab & BillingLoader.Header.bAamGenTCma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamGenKUse.ToString() & vbTab & BillingLoader.Header.qAamGenK & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamGenKKta) & vbTab & BillingLoader.Header.bAamGenKCma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamAraTUse.ToString() & vbTab & BillingLoader.Header.qAamAraT & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamAraTKta) & vbTab & BillingLoader.Header.bAamAraTCma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamAraKUse.ToString() & vbTab & BillingLoader.Header.qAamAraK & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamAraKKta) & vbTab & BillingLoader.Header.bAamAraKCma.ToString() & vbCrLf &
                                            BillingLoader.Header.bAamAraRUse.ToString() & vbTab & BillingLoader.Header.qAamAraR & vbTab & vbTab & qKtaA(BillingLoader.Header.nAamAraRKta) & vbTab & BillingLoader.Header.bAamAraRCma.ToString()

                ' Appends without clearing first, so the text is only right when it starts empty.
                ' Main reaches this branch once.
                For nIdx = 1 To AppConfig.o1Max.nGrpS
                    ' For nGrpS 3 this appends three lines, "＜グループ－１＞" to "＜グループ－３＞", each with
                    ' its own vbCrLf, so the text ends in a line break.
                    BillingLoader.Ini.qClpGrp = BillingLoader.Ini.qClpGrp & "＜グループ－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞" & vbCrLf
                Next
                ' Style 1 is always the sample style, and styles 2 to nCopS get numbered names.
                ' With nCopS = 1 only the sample style is listed. Every name ends in a tab.
                BillingLoader.Ini.qClpCop = BillingLoader.Ini.qClpCop & "＜見本スタイル＞" & vbTab
                ' For nCopS 3 the names line reads the sample style, then the names numbered ２ and
                ' ３, each followed by a tab. The loop body does not run when nCopS is 1.
                For nIdx = 2 To AppConfig.o1Max.nCopS
                    BillingLoader.Ini.qClpCop = BillingLoader.Ini.qClpCop & "＜自社情報スタイル－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞" & vbTab
                Next
                ' The leading vbCrLf ends the names line. Ten lines of sample company details
                ' follow, and the last one has no line break.
                BillingLoader.Ini.qClpCop = BillingLoader.Ini.qClpCop & vbCrLf &
                                            "見本株式会社" & vbCrLf &
                                            "０００－００００" & vbCrLf &
                                            "見本県見本市見本町１－２－３" & vbCrLf &
                                            "見本ビル１Ｆ" & vbCrLf &
                                            "TEL：00-0000-0001" & vbCrLf &
                                            "FAX：00-0000-0002" & vbCrLf &
                                            "www.mihon-sample.example" & vbCrLf &
                                            "tarou@mihon-sample.example" & vbCrLf &
                                            "担当：見本太郎" & vbCrLf &
                                            "携帯：090-0000-0000"
                ' Eight document titles, then eight opening sentences in the same order, each
                ' followed by a tab, so entry n of both lines belongs to the same document.
                BillingLoader.Ini.qClpBun = "御見積書" & vbTab & "注文請書" & vbTab & "納品書" & vbTab & "請求書" & vbTab & "領収書" & vbTab & "注文書" & vbTab & "受領書" & vbTab & "検収書" & vbTab & vbCrLf &
                                            "下記のとおり御見積申しあげます。" & vbTab & "下記のとおりご注文をお請けいたしました。" & vbTab & "下記のとおり納品いたしました。" & vbTab & "下記のとおりご請求申しあげます。" & vbTab & "下記正に領収いたしました。" & vbTab & "下記のとおりご注文申しあげます。" & vbTab & "下記のとおり受領いたしました。" & vbTab & "下記のとおり検収を完了いたしました。" & vbTab & vbCrLf &
                                            "受渡期日：" & vbTab & vbTab & vbTab & "見本銀行 見本支店" & vbCrLf &
                                            "受渡場所：" & vbTab & vbTab & vbTab & "普通 No.12345678" & vbCrLf &
                                            "取引方法：" & vbCrLf &
                                            "有効期限："
                ' Eight row-property labels. qPrpNor is empty, so the plain row kind shows no
                ' label while the others show a bracketed word.
                BillingLoader.Ini.qPrpNor = ""
                BillingLoader.Ini.qPrpNeb = "【 値引 】"
                BillingLoader.Ini.qPrpSumS = "【 小計 】"
                BillingLoader.Ini.qPrpSumM = "【 中計 】"
                BillingLoader.Ini.qPrpSumL = "【 大計 】"
                BillingLoader.Ini.qPrpMmo = "【 メモ 】"
                BillingLoader.Ini.qPrpZap = "【 雑費 】"
                BillingLoader.Ini.qPrpKil = "【 相殺 】"
                ' 10 is the same rate that the shared tail of this method gives
                ' ActiveZ06Settings.UnknownRate.
                BillingLoader.Ini.dRteZap = 10
                ' Same shape as the group text: one full-width numbered line per category. That is
                ' 40 lines with the hyp limits, 20 for ace, 10 for lit and 1 for the basic
                ' edition.
                For nIdx = 1 To AppConfig.o1Max.nCtgS
                    BillingLoader.Ini.qClpCtg = BillingLoader.Ini.qClpCtg & "＜カテゴリ－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞" & vbCrLf
                Next
                ' Needs the category, group and style texts above already built.
                AppConfig.aZzc_ClpDiv()

                ' The two jump steps, 10 and 5, sit well inside UltJmpAasLimit 999 and
                ' UltJmpPrvLimit 99.
                BillingLoader.Local.JumpTargetAas = 10
                BillingLoader.Local.JumpTargetPrev = 5
                BillingLoader.Local.StartAaxIndex = 1
                BillingLoader.Local.FindImeEnabled = True
                BillingLoader.Local.EraseEnabled = False
                BillingLoader.Local.TaxKindIndex = 1
                BillingLoader.Local.TaxFractionIndex = 1
                ' 8 is the default rate. The tax and fraction indexes around it start at 1, except
                ' TaxKindIndex for one customer name, which the override at the end of this method
                ' sets to 2.
                BillingLoader.Local.TaxRate = 8
                BillingLoader.Local.FractionKindIndex = 1
                BillingLoader.Local.FractionMoneyIndex = 1
                BillingLoader.Local.SelectedProfileIndex = 1
                BillingLoader.Local.SirCopyEnabled = True
                BillingLoader.Local.SelectedCopyIndex = 1
                ' The local row count of 20 is separate from o1Max.nAamRowS. The customer override
                ' at the end of this method changes only o1Max.
                BillingLoader.Local.nAamRowS = 20
                BillingLoader.Local.nAamAddS = 0
                BillingLoader.Local.bChkNebGen = False
                BillingLoader.Local.NebAraEnabled = True
                BillingLoader.Local.NbxIniPath = "No.000000"
                BillingLoader.Local.bChkZipPrf = True
                BillingLoader.Local.bChkZipWid = False
                BillingLoader.Local.bChkAamTab = False
                BillingLoader.Local.AamEntryEnabled = False
                ' FilePath below copies this folder, so both start at the user's Documents folder.
                BillingLoader.Local.FolderPath = MessageDialogs.q_AddYen(Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                BillingLoader.Local.bChkUnique = False
                BillingLoader.Local.DialogFinished = True
                BillingLoader.Local.nCboCptFra = 1
                BillingLoader.Local.nCboBakAuto = 2
                BillingLoader.Local.ConnectionBackupIndex = 1
                BillingLoader.Local.MailAddress = ""
                BillingLoader.Local.MailName = ""
                ' MailTitle and q1MlxBody both start as reminders that point the user to the
                ' mailer tab of the initial-settings screen.
                BillingLoader.Local.MailTitle = "≪このタイトル：「初期値設定」のメーラタブで設定≫"
                BillingLoader.Local.MailNameEnabled = True
                BillingLoader.Local.MailSmtpHost = ""
                BillingLoader.Local.qMlxPort = ""
                BillingLoader.Local.MailUser = ""
                BillingLoader.Local.MailPassword = ""
                BillingLoader.Local.MailBccEnabled = True
                ' Cleared before its loop, unlike the group, style and category texts, so a repeat
                ' call rebuilds each width string instead of making it longer.
                BillingLoader.Local.qClpAasCW = ""
                ' One "80\t" per column, trailing tab included: 23 entries here, then 26, 13 and
                ' 17. Each count follows its column constant.
                For nCol = 1 To z1ColAasRit
                    ' Each entry is "80" plus a tab, three characters, so 23 columns give 69
                    ' characters.
                    BillingLoader.Local.qClpAasCW = BillingLoader.Local.qClpAasCW & "80" & vbTab
                Next
                BillingLoader.Local.qClpAamCW = ""
                ' 26 entries give 78 characters. Adding a master column constant after
                ' z1ColAamMasEdt would not add an entry unless this bound changes too.
                For nCol = 1 To z1ColAamMasEdt
                    BillingLoader.Local.qClpAamCW = BillingLoader.Local.qClpAamCW & "80" & vbTab
                Next
                BillingLoader.Local.MasAaoClipWide = ""
                ' 13 entries give 39 characters. The Aam master string below gets 17 entries, 51
                ' characters.
                For nCol = 1 To z1ColMasAaoRit
                    BillingLoader.Local.MasAaoClipWide = BillingLoader.Local.MasAaoClipWide & "80" & vbTab
                Next
                BillingLoader.Local.MasAamClipWide = ""
                For nCol = 1 To z1ColMasAamRit
                    BillingLoader.Local.MasAamClipWide = BillingLoader.Local.MasAamClipWide & "80" & vbTab
                Next
                BillingLoader.Local.DlsEnabled = True
                BillingLoader.Local.DlmEnabled = True
                BillingLoader.Local.MasFuzzy = True
                BillingLoader.Local.MasLearn = True
                BillingLoader.Local.bMasDel = True
                BillingLoader.Local.Category = 1
                BillingLoader.Local.FilePath = BillingLoader.Local.FolderPath
                BillingLoader.Local.MarkFieldIndex = 1
                BillingLoader.Local.MarkDataIndex = 1
                BillingLoader.Local.bDelCma = True
                BillingLoader.Local.bFndFzy = True
                ' Three sort keys: field 1, then field 2 twice, all with order 1.
                BillingLoader.Local.SortField1 = 1
                BillingLoader.Local.SortOrder1 = 1
                BillingLoader.Local.SortField2 = 2
                BillingLoader.Local.SortOrder2 = 1
                BillingLoader.Local.SortField3 = 2
                BillingLoader.Local.SortOrder3 = 1
                BillingLoader.Local.qPrnFilHyousi = ""
                ' Twelve logo slots, matching UltLgoLimit. aZza_Set's nLgoS allows at most 6 of
                ' them in any edition: 6 for hyp, 4 for ace, 2 for lit and 1 for the basic
                ' edition.
                BillingLoader.Local.PrintLogoFile01 = ""
                BillingLoader.Local.PrintLogoFile02 = ""
                BillingLoader.Local.PrintLogoFile03 = ""
                BillingLoader.Local.PrintLogoFile04 = ""
                BillingLoader.Local.PrintLogoFile05 = ""
                BillingLoader.Local.PrintLogoFile06 = ""
                BillingLoader.Local.PrintLogoFile07 = ""
                BillingLoader.Local.PrintLogoFile08 = ""
                BillingLoader.Local.PrintLogoFile09 = ""
                BillingLoader.Local.PrintLogoFile10 = ""
                BillingLoader.Local.PrintLogoFile11 = ""
                BillingLoader.Local.PrintLogoFile12 = ""
                BillingLoader.Local.PrintCopy1 = ""
                BillingLoader.Local.PrintCopy2 = ""
                ' The honorific "様" starts on the third copy line and the first person line. The
                ' other four lines start empty.
                BillingLoader.Local.PrintCopy3 = "様"
                BillingLoader.Local.PrintPerson1 = "様"
                BillingLoader.Local.PrintPerson2 = ""
                BillingLoader.Local.PrintPerson3 = ""
                ' Three stamp boxes, and only the first three headings have text. Headings 4 and 5
                ' start empty.
                BillingLoader.Local.nCboStampS = 3
                BillingLoader.Local.qPrnStampHed1 = "責任者"
                BillingLoader.Local.qPrnStampHed2 = "責任者"
                BillingLoader.Local.qPrnStampHed3 = "担 当"
                BillingLoader.Local.qPrnStampHed4 = ""
                BillingLoader.Local.qPrnStampHed5 = ""
                BillingLoader.Local.qPrnMinus = "-"
                BillingLoader.Local.qPrnMnyFront = "\"
                BillingLoader.Local.qPrnPutFront = ""
                BillingLoader.Local.qPrnPutBack = "円"
                BillingLoader.Local.nCboPutStyle = 16
                BillingLoader.Local.qPrnSumInc = "税込額"
                BillingLoader.Local.qPrnSumNon = "税抜額"
                BillingLoader.Local.qPrnSumTax = "消費税額"
                BillingLoader.Local.nCboSumOrder = 1
                ' Two bottom notes: "以下余白" marks the end of the content and "次頁へ続く" marks a page
                ' that continues.
                BillingLoader.Local.PrintBottomIka = "【 以下余白 】"
                BillingLoader.Local.PrintBottomNext = "【 次頁へ続く 】"
                BillingLoader.Local.PrintAarHead = "【 備 考 】"
                BillingLoader.Local.bChkPaper = False
                ' Only the quotation, invoice and receipt captions have default text. The other
                ' document kinds start with an empty amount caption.
                BillingLoader.Local.qPrnPutMit = "御見積金額： "
                BillingLoader.Local.qPrnPutUke = ""
                BillingLoader.Local.PrintPutNou = ""
                BillingLoader.Local.qPrnPutSei = "御請求金額： "
                BillingLoader.Local.qPrnPutRyo = "領収金額： "
                BillingLoader.Local.qPrnPutTyu = ""
                BillingLoader.Local.PrintPutZyu = ""
                BillingLoader.Local.qPrnPutKen = ""
                BillingLoader.Local.qPrnPutSta = ""
                BillingLoader.Local.DateFormatIndex = 4
                ' The blank-date template keeps runs of spaces in front of the year, month and day
                ' characters.
                BillingLoader.Local.PrintDateNone = "        年    月    日"
                BillingLoader.Local.bChkPdfDetail = False
                BillingLoader.Local.bPrnMono = False
                BillingLoader.Local.bPrvCustom = False
                ' The preview zoom starts at 1, with custom preview off.
                BillingLoader.Local.dPrvZoom = 1
                BillingLoader.Local.bExpHed = False
                BillingLoader.Local.PrintChanged = False
                BillingLoader.Local.AraRateEnabled = True
        End Select

        ' Runs for every nKnd, so these two values are set even on the app-level call.
        BillingLoader.ActiveZ06Settings.UnknownProperty = "【 運交 】"
        ' The rate of 10 matches dRteZap from the document-level branch. It is set on every call,
        ' so the app-level call sets it too.
        BillingLoader.ActiveZ06Settings.UnknownRate = 10

        ' Search, clipboard-row, password and unit-table state are cleared on every call,
        ' including the app-level call before the registry read.
        AppConfig.Find.IsEntered = False
        AppConfig.Find.Kind = ""
        AppConfig.Find.FindText1 = ""
        AppConfig.Find.FindText2 = ""
        AppConfig.Find.FindText3 = ""
        AppConfig.Find.FindText4 = ""
        AppConfig.Find.FindText5 = ""
        AppConfig.Find.FindText6 = ""
        AppConfig.Find.FindText7 = ""
        AppConfig.Find.FindText8 = ""
        AppConfig.o1Row.nClpRowS = 0
        AppConfig.o1Row.ClipText = ""
        AppConfig.Password.qKnd = ""
        AppConfig.Password.qPwdSve = ""
        AppConfig.Password.SameAsPrevious = False
        AppConfig.TankTable.IsEntered = False
        AppConfig.TankTable.Kind = 11
        AppConfig.TankTable.jNum = 0

        ' Layouts use kind 1, which chooses by format number. Only formats 1 to 20 have a slot,
        ' and a higher nPrfS leaves the rest unfilled. On the nKnd 1 call aZza_Set has not run
        ' yet, so the loop uses whatever nPrfS holds then.
        For nIdx = 1 To AppConfig.o1Max.nPrfS
            ' Format numbers follow InitPrinterSettings: nIdx 3, for example, gives the A4
            ' landscape separated layout, and nIdx 7 gives a numbered name with the A4 portrait
            ' text. With the basic edition's nPrfS of 1, only slot 01 is filled.
            InitPrinterSettings(1, nIdx, qNme, qClp)
            ' The index is mapped through a Select, not an array, so a twenty-first slot would
            ' need another Case and its own pair of fields.
            Select Case nIdx
                Case 1
                    BillingLoader.PersonState.qNme01 = qNme
                    BillingLoader.PersonState.qClp01 = qClp
                Case 2
                    BillingLoader.PersonState.qNme02 = qNme
                    BillingLoader.PersonState.qClp02 = qClp
                Case 3
                    BillingLoader.PersonState.qNme03 = qNme
                    BillingLoader.PersonState.qClp03 = qClp
                Case 4
                    BillingLoader.PersonState.qNme04 = qNme
                    BillingLoader.PersonState.qClp04 = qClp
                Case 5
                    BillingLoader.PersonState.qNme05 = qNme
                    BillingLoader.PersonState.qClp05 = qClp
                Case 6
                    BillingLoader.PersonState.qNme06 = qNme
                    BillingLoader.PersonState.qClp06 = qClp
                Case 7
                    BillingLoader.PersonState.qNme07 = qNme
                    BillingLoader.PersonState.qClp07 = qClp
                Case 8
                    BillingLoader.PersonState.qNme08 = qNme
                    BillingLoader.PersonState.qClp08 = qClp
                Case 9
                    BillingLoader.PersonState.qNme09 = qNme
                    BillingLoader.PersonState.qClp09 = qClp
                Case 10
                    BillingLoader.PersonState.qNme10 = qNme
                    BillingLoader.PersonState.qClp10 = qClp
                Case 11
                    BillingLoader.PersonState.qNme11 = qNme
                    BillingLoader.PersonState.qClp11 = qClp
                Case 12
                    BillingLoader.PersonState.qNme12 = qNme
                    BillingLoader.PersonState.qClp12 = qClp
                Case 13
                    BillingLoader.PersonState.qNme13 = qNme
                    BillingLoader.PersonState.qClp13 = qClp
                Case 14
                    BillingLoader.PersonState.qNme14 = qNme
                    BillingLoader.PersonState.qClp14 = qClp
                Case 15
                    BillingLoader.PersonState.qNme15 = qNme
                    BillingLoader.PersonState.qClp15 = qClp
                Case 16
                    BillingLoader.PersonState.qNme16 = qNme
                    BillingLoader.PersonState.qClp16 = qClp
                Case 17
                    BillingLoader.PersonState.qNme17 = qNme
                    BillingLoader.PersonState.qClp17 = qClp
                Case 18
                    BillingLoader.PersonState.qNme18 = qNme
                    BillingLoader.PersonState.qClp18 = qClp
                Case 19
                    BillingLoader.PersonState.qNme19 = qNme
                    BillingLoader.PersonState.qClp19 = qClp
                Case 20
                    BillingLoader.PersonState.qNme20 = qNme
                    BillingLoader.PersonState.qClp20 = qClp
            End Select
        Next
        ' The three fixed layouts are built on every call, whatever nPrfS is.
        InitPrinterSettings(2, 0, BillingLoader.PersonState.qNmeIti, BillingLoader.PersonState.qClpIti)
        InitPrinterSettings(3, 0, BillingLoader.PersonState.qNmeZik, BillingLoader.PersonState.qClpZik)
        InitPrinterSettings(4, 0, BillingLoader.PersonState.qNmeBil, BillingLoader.PersonState.qClpBil)

        ' Applied on every call. After the nKnd 1 call, aZza_Set sets nAamRowS and nGrpS again, so
        ' only the later call leaves these overrides in force.
        Select Case CustomerName
            ' TaxKindIndex 2 survives the document-level call because the defaults above set it to
            ' 1 first and this line runs after them.
            Case "見本物産"
                BillingLoader.Local.TaxKindIndex = 2
            Case "見本工務店"
                AppConfig.o1Max.nAamRowS = 1800
                AppConfig.o1Max.nGrpS = 5
        End Select
    End Sub

    ''' <summary>
    ''' Reads (mode 1) each stored value. An empty result keeps the default from aZza_Ini(1). Values
    ''' encoded by aZza_RegSet are decoded here, and the others are taken as stored.
    ''' </summary>
    Private Sub aZza_RegGet()
        ' Holds the converted width, height or level so that the positive test runs before the
        ' field is changed.
        Dim nNum As Integer = 0
        Dim oRect As Rectangle
        Dim qVal As String = ""

        ' Only the primary screen's working area is used to check the saved position.
        oRect = Screen.PrimaryScreen.WorkingArea

        ' "zzz" holds the customer name; every other value read here is under "app".
        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "zzz", "cst", qVal, 0, "")
        ' A stored name replaces the one bZza_Pre took from the customer file. Once a "cst" value
        ' exists, "rst" in that file no longer clears the name.
        If Not qVal = "" Then CustomerName = MessageDialogs.q_PwdDec(qVal, False)

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "knd", qVal, 0, "")
        ' The decoded text passes through n_Cchg before it becomes the kind.
        If Not qVal = "" Then AppConfig.o1App.nKndApp = MessageDialogs.n_Cchg(MessageDialogs.q_PwdDec(qVal, False))

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "edi", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.Edition = MessageDialogs.q_PwdDec(qVal, False)

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "uss", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.UserCount = MessageDialogs.n_Cchg(MessageDialogs.q_PwdDec(qVal, False))

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "apn", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.AppTitle = qVal

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "ver", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.Version = qVal

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "ntf", qVal, 0, "")
        ' Read here, then replaced in Main for every kind except 2, and for fewer than two users.
        If Not qVal = "" Then AppConfig.o1App.DbNotice = qVal

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "grp", qVal, 0, "")
        ' Not range-checked here. aZza_Set resets it to 1 when it falls outside 1 to nGrpS.
        If Not qVal = "" Then AppConfig.o1App.nGrpNow = MessageDialogs.n_Cchg(qVal)

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "mdi", qVal, 0, "")
        If Not qVal = "" Then
            AppConfig.o1App.nMdiWin = MessageDialogs.n_Cchg(qVal)
            ' Only 1 and 2 are accepted. Any other stored number becomes 2, the default.
            Select Case AppConfig.o1App.nMdiWin
                Case 1, 2
                Case Else
                    AppConfig.o1App.nMdiWin = 2
            End Select
        End If

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "lft", qVal, 0, "")
        If Not qVal = "" Then
            AppConfig.o1App.MdiLeft = MessageDialogs.n_Cchg(qVal)
            Select Case AppConfig.o1App.MdiLeft
                ' Keeps a left edge from 1 to the working width minus 30, e.g. 1 to 1890 on a
                ' 1920-wide area. 0, negatives and larger values become 0, so a window saved on a
                ' screen left of the primary one comes back at 0.
                Case 1 To oRect.Width - 30
                Case Else
                    AppConfig.o1App.MdiLeft = 0
            End Select
        End If

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "top", qVal, 0, "")
        If Not qVal = "" Then
            AppConfig.o1App.nMdiTop = MessageDialogs.n_Cchg(qVal)
            Select Case AppConfig.o1App.nMdiTop
                ' The same rule for the top edge, e.g. 1 to 1010 on a 1040-high area; anything
                ' else becomes 0.
                Case 1 To oRect.Height - 30
                Case Else
                    AppConfig.o1App.nMdiTop = 0
            End Select
        End If

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "wid", qVal, 0, "")
        If Not qVal = "" Then
            nNum = MessageDialogs.n_Cchg(qVal)
            ' Only positive values are kept, with no upper limit. Zero or a value that does not
            ' convert leaves the default of 0.
            If nNum > 0 Then AppConfig.o1App.MdiWidth = MessageDialogs.n_Cchg(qVal)
        End If

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "hei", qVal, 0, "")
        If Not qVal = "" Then
            ' Height follows the width rule: only a positive value is kept, with no upper bound.
            nNum = MessageDialogs.n_Cchg(qVal)
            If nNum > 0 Then AppConfig.o1App.MdiHeight = MessageDialogs.n_Cchg(qVal)
        End If

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "upd", qVal, 0, "")
        If Not qVal = "" Then
            nNum = MessageDialogs.n_Cchg(qVal)
            ' Only a positive level replaces the default, so a stored 0 or a negative value has
            ' the same effect as no value.
            If nNum > 0 Then AppConfig.o1App.UpdateLevel = MessageDialogs.n_Cchg(qVal)
        End If

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "dke", qVal, 0, "")
        ' b_Cchg reads back the "True" or "False" text that step 31 wrote.
        If Not qVal = "" Then AppConfig.o1App.DkoExpanded = MessageDialogs.b_Cchg(qVal)

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "dka", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.DkoAppName = qVal

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "dkd", qVal, 0, "")
        ' Encoded like kind and user count, so this decode has to stay in step with aZza_RegSet.
        If Not qVal = "" Then AppConfig.o1App.nDkoUse = MessageDialogs.n_Cchg(MessageDialogs.q_PwdDec(qVal, False))

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "dku", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.DkoUserCount = MessageDialogs.n_Cchg(MessageDialogs.q_PwdDec(qVal, False))

        MessageDialogs.b0Dmy = MessageDialogs.b_Reg(1, z1AppId, "app", "dkp", qVal, 0, "")
        If Not qVal = "" Then AppConfig.o1App.DkoPath = qVal
    End Sub

    ''' <summary>
    ''' Works in a fixed order: all features off, base limits, edition, trial kind, kind 3, group
    ''' check, customer overrides, then array sizing. Each step may override the earlier ones, and
    ''' the arrays take the final sizes.
    ''' </summary>
    Private Sub aZza_Set()
        ' The pack suffix for the product name. It stays empty for one user.
        Dim qPak As String = ""

        ' All flags start False, so each edition below only needs to switch on what it includes.
        AppConfig.Features.bAamAdd = False
        AppConfig.Features.bAarPge = False
        AppConfig.Features.bBakAuto = False
        AppConfig.Features.bBil = False
        AppConfig.Features.bCost = False
        AppConfig.Features.bFra = False
        AppConfig.Features.bMal = False
        AppConfig.Features.bMlx = False
        AppConfig.Features.bNbx = False
        AppConfig.Features.bPdf = False
        AppConfig.Features.bPwd = False
        AppConfig.Features.bRowKil = False
        AppConfig.Features.bRowZap = False
        AppConfig.Features.bSch = False
        AppConfig.Features.bSir = False
        AppConfig.Features.bSumS = False
        AppConfig.Features.bSuuS = False
        AppConfig.Features.bTax = False
        AppConfig.Features.bTnk = False
        AppConfig.Features.bUnique = False
        AppConfig.Features.bZipAdr = False

        ' These base limits are the largest edition's: hyp keeps all of them, and the other
        ' branches lower some.
        AppConfig.o1Max.nAamRowS = 500
        AppConfig.o1Max.nAamMin = 10
        AppConfig.o1Max.nAamMax = 30
        AppConfig.o1Max.nAamAdd = 15
        AppConfig.o1Max.nAarOneRowS = 4
        AppConfig.o1Max.nAasRowS = 1800
        ' 1 user gets 3 styles, 2 to 50 get 10, 51 to 100 get 20, and any other count, 0 or below
        ' included, gets 30. The basic edition later forces 1.
        Select Case AppConfig.o1App.UserCount
            Case 1
                AppConfig.o1Max.nCopS = 3
            Case 2 To 50
                AppConfig.o1Max.nCopS = 10
            Case 51 To 100
                AppConfig.o1Max.nCopS = 20
            Case Else
                AppConfig.o1Max.nCopS = 30
        End Select
        AppConfig.o1Max.nCtgS = 40
        AppConfig.o1Max.nGrpS = 80
        ' 50000 master entries for the three named editions. The basic edition lowers this to
        ' 10000 and a trial to 50, all within UltMasLimit 200000.
        AppConfig.o1Max.nMasS = 50000
        AppConfig.o1Max.nMasDivS = 200
        ' 8 formats fill layout slots 1 to 8 in aZza_Ini. The basic edition sets 1 and one
        ' customer name sets 12.
        AppConfig.o1Max.nPrfS = 8
        AppConfig.o1Max.nLgoS = 6
        AppConfig.o1Max.nJmpAas = 500
        AppConfig.o1Max.nJmpPrv = 50

        KetaAmount = 14
        KetaQuantity = 10
        ' 14 digits and 4 decimals, in step with KetaAmount = 14. CDec reads the text with the
        ' current culture's decimal separator.
        KetaAmountLimit = CDec("99999999999999.9999")
        KetaQuantityLimit = CDec("9999999999.9999")

        ' The bounds read by the version check in Main: version 5.1 to 10.0, build 2211 to 19999.
        j1WinVerL = CDec("5.1")
        j1WinVerH = CDec("10.0")
        WinBuildLow = 2211
        n1WinBldH = 19999
        ' Message text for the version check, passed together with the version and build bounds.
        q1WinOsx = "日本語 Windows 10/8.1/8/7/Vista/XP"

        ' Adds the user count in full-width digits for packs, e.g. 5 users gives "・５ユーザパック". A
        ' single user adds nothing.
        Select Case AppConfig.o1App.UserCount
            Case Is > 1
                ' ToString gives "5" and StrConv widens it to "５". A two-digit count widens each
                ' digit, e.g. 12 becomes "１２".
                qPak = "・" & StrConv(AppConfig.o1App.UserCount.ToString(), VbStrConv.Wide) & "ユーザパック"
            Case Else
                qPak = ""
        End Select

        ' "hyp", "ace" and "lit" are the known editions. Any other value, the empty default
        ' included, gets the basic edition with the smallest limits.
        Select Case AppConfig.o1App.Edition
            ' hyp turns on every flag except two: bSch, which no edition here turns on, and
            ' bUnique, which also needs more than one user.
            Case "hyp"
                AppConfig.Features.bAamAdd = True
                AppConfig.Features.bAarPge = True
                AppConfig.Features.bBakAuto = True
                AppConfig.Features.bBil = True
                AppConfig.Features.bCost = True
                AppConfig.Features.bFra = True
                AppConfig.Features.bMal = True
                AppConfig.Features.bMlx = True
                AppConfig.Features.bNbx = True
                AppConfig.Features.bPdf = True
                AppConfig.Features.bPwd = True
                AppConfig.Features.bRowKil = True
                AppConfig.Features.bRowZap = True
                AppConfig.Features.bSir = True
                AppConfig.Features.bSumS = True
                AppConfig.Features.bSuuS = True
                AppConfig.Features.bTax = True
                AppConfig.Features.bTnk = True
                ' The unique-number feature needs both this edition and more than one user.
                If AppConfig.o1App.UserCount > 1 Then AppConfig.Features.bUnique = True
                AppConfig.Features.bZipAdr = True
                Select Case AppConfig.o1App.nKndApp
                    ' Trial kind 0 gets a name with "体験版" and no pack suffix. Every other kind
                    ' gets the suffix built above, placed after the edition word.
                    Case 0
                        AppConfig.o1App.qAppNme = "『見積番ハイパ 6.0・体験版』"
                    Case Else
                        AppConfig.o1App.qAppNme = "『見積番ハイパ" & qPak & " 6.0』"
                End Select
            ' ace turns on thirteen flags and leaves out bBil, bMlx, bNbx, bRowKil, bSuuS, bTax
            ' and bUnique.
            Case "ace"
                AppConfig.Features.bAamAdd = True
                AppConfig.Features.bAarPge = True
                AppConfig.Features.bBakAuto = True
                AppConfig.Features.bCost = True
                AppConfig.Features.bFra = True
                AppConfig.Features.bMal = True
                AppConfig.Features.bPdf = True
                AppConfig.Features.bPwd = True
                AppConfig.Features.bRowZap = True
                AppConfig.Features.bSir = True
                AppConfig.Features.bSumS = True
                AppConfig.Features.bTnk = True
                AppConfig.Features.bZipAdr = True
                ' ace limits: 400 rows, 1200 list rows, 20 categories, 40 groups and 4 logos.
                ' Formats stay at 8 and masters at 50000.
                AppConfig.o1Max.nAamRowS = 400
                AppConfig.o1Max.nAasRowS = 1200
                AppConfig.o1Max.nCtgS = 20
                AppConfig.o1Max.nGrpS = 40
                AppConfig.o1Max.nLgoS = 4
                Select Case AppConfig.o1App.nKndApp
                    Case 0
                        AppConfig.o1App.qAppNme = "『見積番エース 6.0・体験版』"
                    Case Else
                        AppConfig.o1App.qAppNme = "『見積番エース" & qPak & " 6.0』"
                End Select
            ' lit turns on only bBakAuto, bFra and bSir. Without bZipAdr, Main skips the
            ' dictionary check for it.
            Case "lit"
                AppConfig.Features.bBakAuto = True
                AppConfig.Features.bFra = True
                AppConfig.Features.bSir = True
                ' lit limits: 300 rows, 800 list rows, 10 categories, 20 groups and 2 logos.
                AppConfig.o1Max.nAamRowS = 300
                AppConfig.o1Max.nAasRowS = 800
                AppConfig.o1Max.nCtgS = 10
                AppConfig.o1Max.nGrpS = 20
                AppConfig.o1Max.nLgoS = 2
                Select Case AppConfig.o1App.nKndApp
                    Case 0
                        AppConfig.o1App.qAppNme = "『見積番ライト 6.0・体験版』"
                    Case Else
                        AppConfig.o1App.qAppNme = "『見積番ライト" & qPak & " 6.0』"
                End Select
            ' The basic edition sets a single style, category, group, logo and format, and 10000
            ' master entries.
            Case Else
                ' The basic edition turns on no flags, so every feature stays off.
                AppConfig.o1Max.nAamRowS = 300
                AppConfig.o1Max.nAasRowS = 500
                ' nCopS 1 overrides the user-count choice above, so a pack in this edition still
                ' gets one style.
                AppConfig.o1Max.nCopS = 1
                AppConfig.o1Max.nCtgS = 1
                AppConfig.o1Max.nGrpS = 1
                AppConfig.o1Max.nLgoS = 1
                AppConfig.o1Max.nMasS = 10000
                AppConfig.o1Max.nPrfS = 1
                Select Case AppConfig.o1App.nKndApp
                    Case 0
                        AppConfig.o1App.qAppNme = "『見積番ビギン 6.0・体験版』"
                    Case Else
                        AppConfig.o1App.qAppNme = "『見積番ビギン 6.0』"
                End Select
        End Select

        ' Trial (kind 0) limits override the edition's: 40 rows, 20 list rows and 50 master
        ' entries. Paid editions keep 3 groups, and the basic edition stays at 1.
        Select Case AppConfig.o1App.nKndApp
            ' The trial cuts apply on top of any edition. A lit trial, for example, ends with 40
            ' rows, 20 list rows, 50 masters, 3 groups and lit's own 10 categories and 2 logos.
            Case 0
                AppConfig.o1Max.nAamRowS = 40
                AppConfig.o1Max.nAasRowS = 20
                AppConfig.o1Max.nMasS = 50
                Select Case AppConfig.o1App.Edition
                    Case "hyp", "ace", "lit"
                        AppConfig.o1Max.nGrpS = 3
                    Case Else
                End Select
            Case 3
                ' Kind 3 never gets automatic backup, even in editions that include it.
                AppConfig.Features.bBakAuto = False
        End Select

        ' A stored group outside 1 to nGrpS falls back to 1. It is checked here against the final
        ' edition and trial limit, before the arrays are sized.
        Select Case AppConfig.o1App.nGrpNow
            Case 1 To AppConfig.o1Max.nGrpS
            Case Else
                AppConfig.o1App.nGrpNow = 1
        End Select

        ' Runs after the trial limits, so these customer overrides apply even to a trial.
        Select Case CustomerName
            ' nCopS 8 and nPrfS 12 are set before the ReDim below, so CompanyStyles gets upper
            ' bound 9 and aZza_Ini(2) fills layout slots 1 to 12.
            Case "見本堂"
                AppConfig.o1Max.nCopS = 8
                AppConfig.o1Max.nPrfS = 12
            Case "見本映像"
                ' 10 rows, still within z1UltAarOneRowS 12.
                AppConfig.o1Max.nAarOneRowS = 10
        End Select

        ' ReDim without Preserve discards earlier contents. The upper bound is count + 1, so
        ' indexes 1 to count are valid with one spare.
        ReDim AamBackColorTable(10)
        ReDim AamPropColorTable(10)
        ReDim XtaColorTable(4)
        ' With the hyp defaults and 5 users, nCopS is 10, so CompanyStyles gets upper bound 11,
        ' twelve elements.
        ReDim AppConfig.CompanyStyles(AppConfig.o1Max.nCopS + 1)
        ReDim AamPropTexts(10)
        ' 40 categories give upper bound 41.
        ReDim CategoryNames(AppConfig.o1Max.nCtgS + 1)
        ' FileNames and GroupNames get the same bound. With nGrpS 80 both run from 0 to 81.
        ReDim FileNames(AppConfig.o1Max.nGrpS + 1)
        ReDim GroupNames(AppConfig.o1Max.nGrpS + 1)
        ReDim MarkTexts(7)

        ' Row-property codes use slots 1 to 6, 8 and 9. Slots 0, 7 and 10 stay Color.Empty. The
        ' back colors and texts below use the same slots.
        AamPropColorTable(1) = Color.FromArgb(208, 208, 255)
        AamPropColorTable(2) = Color.FromArgb(255, 208, 208)
        AamPropColorTable(3) = Color.FromArgb(240, 240, 216)
        AamPropColorTable(4) = Color.FromArgb(248, 248, 216)
        AamPropColorTable(5) = Color.FromArgb(255, 255, 216)
        AamPropColorTable(6) = Color.FromArgb(208, 255, 208)
        AamPropColorTable(8) = Color.FromArgb(208, 255, 255)
        AamPropColorTable(9) = Color.FromArgb(255, 208, 255)

        AamBackColorTable(1) = Color.FromArgb(192, 192, 208)
        AamBackColorTable(2) = Color.FromArgb(216, 184, 184)
        AamBackColorTable(3) = Color.FromArgb(208, 208, 184)
        AamBackColorTable(4) = Color.FromArgb(216, 216, 192)
        AamBackColorTable(5) = Color.FromArgb(224, 224, 200)
        AamBackColorTable(6) = Color.FromArgb(192, 216, 192)
        AamBackColorTable(8) = Color.FromArgb(192, 216, 216)
        AamBackColorTable(9) = Color.FromArgb(216, 192, 216)

        AamPropTexts(1) = "+"
        AamPropTexts(2) = "-"
        AamPropTexts(3) = "S"
        AamPropTexts(4) = "M"
        AamPropTexts(5) = "L"
        AamPropTexts(6) = "/"
        AamPropTexts(8) = "&"
        AamPropTexts(9) = "0"

        ' Slots 1 to 3 only; 0 and 4 stay Color.Empty.
        XtaColorTable(1) = Color.WhiteSmoke
        XtaColorTable(2) = Color.RoyalBlue
        XtaColorTable(3) = Color.Lavender

        ' Marks use slots 1 to 6; slots 0 and 7 stay Nothing.
        MarkTexts(1) = "－"
        MarkTexts(2) = "○"
        MarkTexts(3) = "△"
        MarkTexts(4) = "×"
        MarkTexts(5) = "※"
        MarkTexts(6) = "∞"
    End Sub

    ''' <summary>
    ''' Always returns True. Sets the local and mal file paths and CustomerName. bRetUpx becomes
    ''' True only when the local settings file exists and the kind is not 3.
    ''' </summary>
    Private Function bZza_Pre(ByRef qRetCst As String, ByRef bRetUpx As Boolean) As Boolean
        Dim bExist As Boolean = False
        Dim bRet As Boolean = False
        Dim qMachine As String = ""

        ' Must come before any form or control is created for the styles to apply. This is the
        ' first step in bZza_Pre, ahead of every screen shown from Main.
        Application.EnableVisualStyles()

        Select Case AppConfig.o1App.nKndApp
            Case 3
            Case Else
                ' Stores the program folder for every kind except 3. At this point nKndApp has not
                ' been set from the registry yet.
                MessageDialogs.b0Dmy = MessageDialogs.b_Reg(2, z1AppId, "zzz", "app", My.Application.Info.DirectoryPath, 0, "")
        End Select

        ' The machine name keeps the lcl and mal files apart, so machines that run from one shared
        ' program folder each get their own pair of files.
        qMachine = Environment.MachineName
        ' The per-machine name is the app folder plus machine name plus extension, e.g. machine
        ' "PC01" gives "PC01.lcl". If b_FilNme rejects it, the fixed name mib6x.lcl is used.
        LclFilePath = MessageDialogs.q_AppPth(True) & qMachine & LclExtension
        MalFilePath = MessageDialogs.q_AppPth(True) & qMachine & MalExtension
        ' b_FilNme decides whether the built path is accepted. The fallback names are literals and
        ' do not follow DataFileName or the extension constants.
        If Not MessageDialogs.b_FilNme(LclFilePath) Then LclFilePath = MessageDialogs.q_AppPth(True) & "mib6x.lcl"
        If Not MessageDialogs.b_FilNme(MalFilePath) Then MalFilePath = MessageDialogs.q_AppPth(True) & "mib6x.mal"

        ' b_Cst writes straight into CustomerName. qRetCst is never assigned in this body; Main
        ' passes CustomerName itself as that argument.
        If MessageDialogs.b_Cst(CstFileName, CustomerName, 0, "") Then
            Select Case CustomerName
                Case ""
                ' "rst" in the customer file clears the name, the same as an empty file.
                Case "rst"
                    CustomerName = ""
                Case Else
            End Select
        End If

        ' bRetUpx follows the existence of the local file, so a first run with no local file does
        ' no update checks. The result stays False when b_Dir1 fails.
        If MessageDialogs.b_Dir1(LclFilePath, bExist, 0, "") Then bRetUpx = bExist
        ' Applied after the existence test, so for kind 3 bRetUpx ends False even when a local
        ' file exists.
        If AppConfig.o1App.nKndApp = 3 Then bRetUpx = False

        bRet = True
        Return bRet
    End Function

    ''' <summary>
    ''' Returns 0 on a bad reply, a failed download or an error; 11 when nothing is newer; 21 when
    ''' downloaded; 22 when declined. The two error outputs are filled only on a failure path.
    ''' </summary>
    Private Function nZza_ZipAdrUpd(ByVal qUpyPth As String, ByVal qUpyFil As String, ByVal qFolDwl As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
        ' Counts from 199 down to 101 so that its right two digits give the file suffix.
        Dim nNo As Integer = 0
        Dim nRet As Integer = 0
        Dim qExt As String
        Dim qWeb As String = ""
        Dim qPre As String
        Dim nLen As Integer
        Dim qNow As String = ""
        Dim qPth As String
        Dim qFil As String = ""

        ' Dictionary files are named "zip", two digits and ".mde"; only that shape is scanned for
        ' and compared.
        qExt = ".mde"
        qPre = "zip"
        ' 9 is the length of a "zipNN.mde" name (3 + 2 + 4). Both the local name and the web reply
        ' are held to this length.
        nLen = 9
        ' The scan looks in the app folder. Main passes the same folder as qFolDwl, so a new
        ' download lands where the next scan looks.
        qPth = MessageDialogs.q_AppPth(True)

        Try
            ' Scans from zip99.mde down to zip01.mde. Counting 199 down to 101 and keeping only
            ' the right two digits keeps the leading zero: 105 gives "05", so the name is
            ' "zip05.mde". The first file found has the highest number present, and the loop stops
            ' there.
            For nNo = 199 To 101 Step -1
                ' For nNo 150 the right two digits are "50", so the path is the app folder plus
                ' "zip50.mde".
                qFil = qPth & qPre & MessageDialogs.q_StrRit(nNo.ToString(), 2, 0) & qExt
                If My.Computer.FileSystem.FileExists(qFil) Then
                    ' Keeps the last 9 characters of the full path, which is the bare "zipNN.mde"
                    ' name, so it compares directly with the web value. If no file matched, qNow
                    ' stays "".
                    qNow = MessageDialogs.q_StrRit(qFil, nLen, 0)
                    Exit For
                End If
            Next

            ' qWeb is used below as a file name under the same base URL, so the reply must be a
            ' bare name of the same 9-character shape.
            MessageDialogs.a_WebGet(qUpyPth & qUpyFil, qWeb)
            ' Any other length, including an empty reply, returns 0 without asking. Main acts only
            ' on 21, so this is treated the same as no update.
            If Not qWeb.Length = nLen Then Return nRet

            ' This is a plain string comparison. The fixed prefix and the zero-padded two digits
            ' make text order match number order, e.g. "zip10.mde" > "zip09.mde". With no local
            ' file, qNow is "" and any 9-character name counts as newer, so the download is
            ' offered.
            If qWeb > qNow Then
                MessageDialogs.q0Msg = "弊社サイトに、最新の郵便番号辞書ファイルがあります。" & vbCrLf & vbCrLf &
                                       "ダウンロードして、更新しますか？" & vbCrLf & vbCrLf &
                                       "（ファイルサイズが大きいため、ダウンロードに時間を要する場合があります）"
                MessageDialogs.q0Ttl = "■ 郵便番号辞書ファイル更新 ■"
                ' Only result 1 downloads. Any other result returns 22 without touching the disk.
                Select Case MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                    ' Only answer 1 from n_MsgBox starts the download.
                    Case 1
                        ' Saves under the web name in qFolDwl, beside any older dictionary files.
                        ' The next scan takes the new file because its number is higher. A failed
                        ' download returns 0, with nRetErr and qRetErr as b_WebDwl left them.
                        If Not MessageDialogs.b_WebDwl(qUpyPth & qWeb, qFolDwl & qWeb, nRetErr, qRetErr) Then Return nRet
                        ' 21 is the only result Main reacts to. It shows the completion message
                        ' there when DialogFinished is set.
                        nRet = 21
                    ' Main does not act on 22, so declining the offer is silent.
                    Case Else
                        nRet = 22
                End Select
                Return nRet
            End If
        Catch ex As Exception
            ' Copies the number and text of the caught error into the ByRef outputs, then returns
            ' 0, the same code as a bad reply.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Return nRet
        End Try

        ' 11 means the local name compares equal to or greater than the web name, so nothing is
        ' offered.
        nRet = 11
        ' Reached when the web name is not greater than the local one. Main ignores 11 just as it
        ' ignores 0 and 22.
        Return nRet
    End Function

#End Region

End Module
