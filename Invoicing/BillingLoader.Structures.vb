''' <summary>
''' Declares value-type record layouts for master rows, initial settings, name lists, billing
''' records, input-header settings and local options, together with a private builder that returns a
''' column-definition list for each named table kind. Several structures follow one table's columns
''' in the same order: IniStr follows "ini", PrsStr follows "prs", HedStr follows "hed", and BilStr
''' follows "bil" apart from its extra nKnd. The tables also carry qIdz, qExt, qExtX and
''' update-stamp columns that have no matching structure field. Adding or reordering a field in one
''' of these pairs therefore needs the matching change in qZzf_Sql. A second function returns a clip
''' string read from a grid on the start form, but only for one hard-coded customer name, and an
''' empty string otherwise.
''' </summary>
Module BillingLoader
#Region "Str"
    ''' <summary>
    ''' MasStr
    ''' </summary>
    Public Structure MasStr
        ''' <summary>
        ''' Shares its name and Integer type with the nKnd column of the "mas" table definition.
        ''' </summary>
        Public nKnd As Integer
        ''' <summary>
        ''' Matches the "mas" column nCtg, which carries the same note as LclStr.Category: it is set
        ''' within the same processing pass.
        ''' </summary>
        Public nCtg As Integer
        ''' <summary>
        ''' Matches the "mas" column nRowS, which is declared int and not null.
        ''' </summary>
        Public nRowS As Integer
        ''' <summary>
        ''' Holds the whole clip as one string, next to the per-division array below. The "mas"
        ''' table stores only the divided form, in the qClpDiv column.
        ''' </summary>
        Public qClpAll As String
        ''' <summary>
        ''' Declared with no bounds, so the array is Nothing until it is assigned or ReDim'd, and
        ''' indexing it before then throws. Arrays are reference types, so copying a MasStr copies
        ''' only the reference, and both copies then share the same elements.
        ''' </summary>
        Public qClpDivA() As String         '[n32Ctg]
        Public Price As Integer
        Public Header As String
        Public ImeEnabled As Boolean
        Public nLen As Integer
        Public bEnt As Boolean
        Public qSel As String
        Public ZSelStart As Integer
    End Structure
    ''' <summary>
    ''' IniStr
    ''' </summary>
    Public Structure IniStr
        ''' <summary>
        ''' The fields from here to qClpCtg follow the "ini" columns in the same order. The table's
        ''' qIdz, qExt, qExtX, nUpdDte and nUpdTme columns have no field here.
        ''' </summary>
        Public qClpGrp As String
        Public qClpCop As String
        Public qClpBun As String
        Public qPrpNor As String
        Public qPrpNeb As String
        Public qPrpSumS As String
        Public qPrpSumM As String
        Public qPrpSumL As String
        Public qPrpMmo As String
        Public qPrpZap As String
        Public qPrpKil As String
        ''' <summary>
        ''' A Double, matching the "ini" column dRteZap, which is also declared double. It is the
        ''' only non-string field in this structure.
        ''' </summary>
        Public dRteZap As Double
        Public qClpCtg As String
    End Structure
    ''' <summary>
    ''' PrsStr
    ''' </summary>
    Public Structure PrsStr
        ''' <summary>
        ''' Twenty numbered name fields come first, then twenty numbered clip fields. In the "prs"
        ''' table the names are nchar(60) and the clips are ntext, so only the names have a fixed
        ''' declared length.
        ''' </summary>
        Public qNme01 As String
        Public qNme02 As String
        Public qNme03 As String
        Public qNme04 As String
        Public qNme05 As String
        Public qNme06 As String
        Public qNme07 As String
        Public qNme08 As String
        Public qNme09 As String
        Public qNme10 As String
        Public qNme11 As String
        Public qNme12 As String
        Public qNme13 As String
        Public qNme14 As String
        Public qNme15 As String
        Public qNme16 As String
        Public qNme17 As String
        Public qNme18 As String
        Public qNme19 As String
        Public qNme20 As String
        ''' <summary>
        ''' The clip fields pair with the name fields by number: qClp01 goes with qNme01, and so on
        ''' up to qClp20 with qNme20.
        ''' </summary>
        Public qClp01 As String
        Public qClp02 As String
        Public qClp03 As String
        Public qClp04 As String
        Public qClp05 As String
        Public qClp06 As String
        Public qClp07 As String
        Public qClp08 As String
        Public qClp09 As String
        Public qClp10 As String
        Public qClp11 As String
        Public qClp12 As String
        Public qClp13 As String
        Public qClp14 As String
        Public qClp15 As String
        Public qClp16 As String
        Public qClp17 As String
        Public qClp18 As String
        Public qClp19 As String
        Public qClp20 As String
        ''' <summary>
        ''' Three more name/clip pairs sit outside the numbered series and have their own columns,
        ''' qNmeIti/qClpIti, qNmeZik/qClpZik and qNmeBil/qClpBil. Code that loops over 01 to 20 does
        ''' not reach them.
        ''' </summary>
        Public qNmeIti As String
        Public qClpIti As String
        Public qNmeZik As String
        Public qClpZik As String
        Public qNmeBil As String
        Public qClpBil As String
    End Structure
    ''' <summary>
    ''' Z06Str
    ''' </summary>
    Public Structure Z06Str
        ''' <summary>
        ''' A text and rate pair. No table definition in this module has matching columns.
        ''' </summary>
        Public UnknownProperty As String
        Public UnknownRate As Double
    End Structure
    ''' <summary>
    ''' BilStr
    ''' </summary>
    Public Structure BilStr
        ''' <summary>
        ''' Per its comment, 0 means valid and 1 means cancelled. The "bil" column list has no nKnd
        ''' column, so this value is not carried by that table definition.
        ''' </summary>
        Public nKnd As Integer              '0-有効 1-キャンセル
        ''' <summary>
        ''' Matches the first column of every table definition, nchar(16). It is the only column
        ''' built without the not-null suffix.
        ''' </summary>
        Public qIdz As String
        ''' <summary>
        ''' The fields from here to qInnOboe follow the "bil" columns in the same order.
        ''' </summary>
        Public qBilId As String             '請求書ID
        Public qClpSel As String            'クリップ(選択)
        Public qClpAao1 As String           'クリップ(宛先)1
        Public nSelCop As Integer           '印鑑選択
        ''' <summary>
        ''' Held as an Integer, like the int column nDteBil. The date encoding is not visible here.
        ''' </summary>
        Public nDteBil As Integer           '請求日付
        Public qClpAao2 As String           'クリップ(宛先)2
        Public qClpMnyHed As String         '金額書式ヘッダー
        ''' <summary>
        ''' Kept as a String because the column qMnyNum is nchar(80), not decimal. Any arithmetic on
        ''' it needs a conversion first.
        ''' </summary>
        Public qMnyNum As String            '合計金額数字
        ''' <summary>
        ''' The money fields are Decimal and map to decimal columns. Values therefore stay base-10
        ''' on the .NET side instead of passing through Double.
        ''' </summary>
        Public jMnyZan As Decimal           '前月繰越
        Public jMnyOth As Decimal           '調整金額
        Public jMny3 As Decimal             '内税金額
        Public jMny4 As Decimal             '内(外)税額
        Public jMny5 As Decimal             '外税額
        Public jMny6 As Decimal             '税率g別課税対象額
        Public jMny7 As Decimal             '非課税額
        Public jMnySum As Decimal           '小計
        Public nDtePrc As Integer           '請求処理日付
        ''' <summary>
        ''' An Integer count that sits among the Decimal amounts. It maps to the int column nSelS.
        ''' </summary>
        Public nSelS As Integer             '税率g別件数
        Public jInnMny As Decimal           '内)謝金相当額
        Public jInnAdj As Decimal           '内)調整対象消費税額
        Public jInnNxt As Decimal           '内)次回通知額
        Public qInnOboe As String           '内)覚
    End Structure
    ''' <summary>
    ''' HedStr
    ''' </summary>
    Public Structure HedStr
        ''' <summary>
        ''' Field order and types follow the "hed" columns from bAaoNbrIme through qClp. Each column
        ''' item is a text field (qAam...), optionally with Use and Ime Booleans, and numeric items
        ''' add a ...Kta Integer and a ...Cma Boolean.
        ''' </summary>
        Public bAaoNbrIme As Boolean
        Public bAaoZipIme As Boolean
        Public bAaoTelIme As Boolean
        Public qAamPrp As String                '[aamPrp]
        Public qAamHin1 As String               '[aamHin1]
        Public bAamHin1Ime As Boolean
        Public bAamHin2Use As Boolean
        Public qAamHin2 As String               '[aamHin2]
        Public bAamHin2Ime As Boolean
        ''' <summary>
        ''' Hin1, Suu1, Tnk and Kin have no ...Use flag, unlike the later items. Each of them has a
        ''' text field in every case.
        ''' </summary>
        Public qAamSuu1 As String               '[aamSuu1]
        Public nAamSuu1Kta As Integer
        Public bAamSuu1Cma As Boolean
        Public bAamTni1Use As Boolean
        Public qAamTni1 As String               '[aamTni1]
        Public bAamTni1Ime As Boolean
        Public qAamTnk As String                '[aamTnk]
        Public nAamTnkKta As Integer
        Public bAamTnkCma As Boolean
        Public qAamKin As String                '[aamKin]
        Public nAamKinKta As Integer
        Public bAamKinCma As Boolean
        Public bAamTekUse As Boolean
        Public qAamTek As String                '[aamTek]
        Public bAamTekIme As Boolean
        Public bAamSuu2Use As Boolean
        Public qAamSuu2 As String               '[aamSuu2]
        Public nAamSuu2Kta As Integer
        Public bAamSuu2Cma As Boolean
        Public bAamTni2Use As Boolean
        Public qAamTni2 As String               '[aamTni2]
        Public bAamTni2Ime As Boolean
        Public bAamOboeUse As Boolean
        Public qAamOboe As String               '[aamOboe]
        Public bAamOboeIme As Boolean
        ''' <summary>
        ''' One flag, bAamTax1Use, precedes both qAamTax1 and qAamTax2. Tax2 has no Use flag of its
        ''' own, but it does have Kta and Cma settings.
        ''' </summary>
        Public bAamTax1Use As Boolean
        Public qAamTax1 As String               '[aamTax1]
        Public qAamTax2 As String               '[aamTax2]
        Public nAamTax2Kta As Integer
        Public bAamTax2Cma As Boolean
        Public bAamHyoUse As Boolean
        Public qAamHyo As String                '[aamHyo]
        Public nAamHyoKta As Integer
        Public bAamHyoCma As Boolean
        Public bAamGenTUse As Boolean
        Public qAamGenT As String               '[aamGenT]
        Public nAamGenTKta As Integer
        Public bAamGenTCma As Boolean
        Public bAamGenKUse As Boolean
        Public qAamGenK As String               '[aamGenK]
        Public nAamGenKKta As Integer
        Public bAamGenKCma As Boolean
        Public bAamAraTUse As Boolean
        Public qAamAraT As String               '[aamAraT]
        Public nAamAraTKta As Integer
        Public bAamAraTCma As Boolean
        Public bAamAraKUse As Boolean
        Public qAamAraK As String               '[aamAraK]
        Public nAamAraKKta As Integer
        Public bAamAraKCma As Boolean
        Public bAamAraRUse As Boolean
        Public qAamAraR As String               '[aamAraR]
        Public nAamAraRKta As Integer
        Public bAamAraRCma As Boolean
        ''' <summary>
        ''' Matches the trailing "hed" column qClp, which is ntext, while the other text columns in
        ''' that table are nchar(80).
        ''' </summary>
        Public qClp As String
    End Structure
    ''' <summary>
    ''' LclStr
    ''' </summary>
    Public Structure LclStr
        ''' <summary>
        ''' Per its comment, this holds a combo code scaled by 10000 rather than a raw combo index.
        ''' The previous value is kept in the next field.
        ''' </summary>
        Public JumpTargetAas As Integer                   'aas       ※コンボコードｘ10000
        Public JumpTargetPrev As Integer                  'aas前回値　※コンボコードｘ10000
        ''' <summary>
        ''' Per its comment, this is a combo index, unlike the scaled code fields above.
        ''' </summary>
        Public StartAaxIndex As Integer                   'aax状態　　※コンボIndex
        Public FindImeEnabled As Boolean                  '検索語　　※チェックボックス値 
        ''' <summary>
        ''' The fields from here down to NebAraEnabled carry the same comments as aax columns:
        ''' bChkEra, nCboTaxKnd, nCboTaxFra, dRteTax, nCboFraKnd, nCboFraMny, nSelPrf, bChkSirCop,
        ''' nSelCop, nAamRowS, nAamAddS, bChkNebGen and bChkNebAra. Their types line up with those
        ''' columns.
        ''' </summary>
        Public EraseEnabled As Boolean                    '消しチェックボックス
        Public TaxKindIndex As Integer                    '税区分
        Public TaxFractionIndex As Integer                '税端数
        ''' <summary>
        ''' A Double, matching dRteTax, which is declared double in the aax table. A rate held here
        ''' keeps its fractional part.
        ''' </summary>
        Public TaxRate As Double                          '税率
        Public FractionKindIndex As Integer               '端数区分
        Public FractionMoneyIndex As Integer              '端数金額
        Public SelectedProfileIndex As Integer            '敬称選択
        Public SirCopyEnabled As Boolean                  '御中消しチェックボックス
        Public SelectedCopyIndex As Integer               '印鑑選択
        Public nAamRowS As Integer                  'aam行数
        Public nAamAddS As Integer                  '追加行数
        Public bChkNebGen As Boolean                '値引有	現在のみ
        Public NebAraEnabled As Boolean             '値引有	あ　らか	
        ''' <summary>
        ''' Holds a path as text. How it is read or written is not visible in this module.
        ''' </summary>
        Public NbxIniPath As String
        Public bChkZipPrf As Boolean                '郵便都道府県自動
        Public bChkZipWid As Boolean                '郵便住所フルサイズ
        Public bChkAamTab As Boolean                'タブ
        Public AamEntryEnabled As Boolean           'エンター
        Public FolderPath As String             'フォルダ
        Public bChkUnique As Boolean            'パスワード費
        ''' <summary>
        ''' Per its comment, this marks whether a dialog should close. It is runtime state and does
        ''' not match any table column.
        ''' </summary>
        Public DialogFinished As Boolean        'ダイヤログを閉じるか
        Public nCboCptFra As Integer            'フォント種別
        Public nCboBakAuto As Integer           '自動バックアップ
        ''' <summary>
        ''' Per its comment, this is the periodic-backup selection, which sits beside nCboBakAuto
        ''' for automatic backup. Both are Integer combo values.
        ''' </summary>
        Public ConnectionBackupIndex As Integer '定期バックアップ
        Public MailAddress As String            'メール
        Public MailName As String               'メールアドレス
        Public MailTitle As String              'メールタイトル
        Public MailNameEnabled As Boolean       '既定  名前　省略
        Public MailSmtpHost As String           'SMTPサーバー
        ''' <summary>
        ''' The port is held as a String rather than an Integer. Code that needs a number must
        ''' convert it and handle text that does not parse.
        ''' </summary>
        Public qMlxPort As String               'ポート番号
        Public MailUser As String               'ログインユーザー
        Public MailPassword As String           'パスワード
        Public MailBccEnabled As Boolean        'メール送信時に自分にもＢＣ
        ''' <summary>
        ''' The four clip-width fields are strings and cover two aas/aam targets plus customer and
        ''' estimate masters, per their comments.
        ''' </summary>
        Public qClpAasCW As String              'クリップ項目幅	対象aas
        Public qClpAamCW As String              'クリップ項目幅	対象aam
        Public MasAaoClipWide As String         'クリップ項目幅	顧客マスタ
        Public MasAamClipWide As String         'クリップ項目幅	見積マスタ
        Public DlsEnabled As Boolean            '削除時確認
        Public DlmEnabled As Boolean            '削除時マーク
        Public MasFuzzy As Boolean              'マスファン検索
        Public MasLearn As Boolean              'マス学習
        Public bMasDel As Boolean               'マス削除表示
        ''' <summary>
        ''' Shares its comment with the "mas" column nCtg: it is set within the same processing
        ''' pass.
        ''' </summary>
        Public Category As Integer              'ctg      ※同じ処理内でセット
        Public FilePath As String               'フォルダ
        Public MarkFieldIndex As Integer        'マークフィールド
        Public MarkDataIndex As Integer         'マークデータ
        Public bDelCma As Boolean               '削除マーク表示	
        Public bFndFzy As Boolean               'ファンクションキーからaam検索時の曖昧検索（半)
        ''' <summary>
        ''' Three sort levels, each a field index plus an order index, numbered 1 to 3. They are
        ''' separate fields, not an array.
        ''' </summary>
        Public SortField1 As Integer                  'ソートフィールド(1)
        Public SortOrder1 As Integer                  'ソート方法(1)
        Public SortField2 As Integer                  'ソートフィールド(2)
        Public SortOrder2 As Integer                  'ソート方法(2)
        Public SortField3 As Integer                  'ソートフィールド(3)
        Public SortOrder3 As Integer                  'ソート方法(3)
        Public qPrnFilHyousi As String          '印刷設定　表紙	
        ''' <summary>
        ''' Twelve logo slots are separate fields, 01 to 12, so no code can loop over them by index.
        ''' Adding a slot means adding a field.
        ''' </summary>
        Public PrintLogoFile01 As String        '印刷設定　ロゴ1
        Public PrintLogoFile02 As String        '印刷設定　ロゴ2
        Public PrintLogoFile03 As String        '印刷設定　ロゴ3
        Public PrintLogoFile04 As String        '印刷設定　ロゴ4
        Public PrintLogoFile05 As String        '印刷設定　ロゴ5
        Public PrintLogoFile06 As String        '印刷設定　ロゴ6
        Public PrintLogoFile07 As String        '印刷設定　ロゴ7
        Public PrintLogoFile08 As String        '印刷設定　ロゴ8
        Public PrintLogoFile09 As String        '印刷設定　ロゴ9
        Public PrintLogoFile10 As String        '印刷設定　ロゴ10
        Public PrintLogoFile11 As String        '印刷設定　ロゴ11
        Public PrintLogoFile12 As String        '印刷設定　ロゴ12
        ''' <summary>
        ''' Company lines and representative lines come in sets of three. The third entry of each
        ''' set carries no label in its comment.
        ''' </summary>
        Public PrintCopy1 As String             '印刷設定　社名
        Public PrintCopy2 As String             '印刷設定　社名2
        Public PrintCopy3 As String             '印刷設定　
        Public PrintPerson1 As String           '印刷設定　代表者	
        Public PrintPerson2 As String           '印刷設定　代表者	
        Public PrintPerson3 As String           '印刷設定　
        ''' <summary>
        ''' An Integer count beside five separate stamp-header strings. The five qPrnStampHed fields
        ''' are fixed, whatever count is chosen.
        ''' </summary>
        Public nCboStampS As Integer            '印刷設定　	請求書印鑑数
        Public qPrnStampHed1 As String          '印刷設定　	請求書印鑑
        Public qPrnStampHed2 As String          '印刷設定　	請求書印鑑
        Public qPrnStampHed3 As String          '印刷設定　	請求書印鑑
        Public qPrnStampHed4 As String          '印刷設定　	請求書印鑑
        Public qPrnStampHed5 As String          '印刷設定　	請求書印鑑
        Public qPrnMinus As String              '印刷設定　マイナス記号
        Public qPrnMnyFront As String           '印刷設定　金額
        Public qPrnPutFront As String           '印刷設定　文字の前
        Public qPrnPutBack As String            '印刷設定　文字の後
        ''' <summary>
        ''' Per its comment, this is a combo selection for text decoration. It sits with the before
        ''' and after strings qPrnPutFront and qPrnPutBack.
        ''' </summary>
        Public nCboPutStyle As Integer          '印刷設定　	文字修飾選択					Combo
        Public qPrnSumInc As String             '印刷設定　計	(内)	
        Public qPrnSumNon As String             '印刷設定　計	（外)	
        Public qPrnSumTax As String             '印刷設定　計	税額	
        ''' <summary>
        ''' A combo selection for the order in which the amounts above (included, excluded, tax) are
        ''' shown.
        ''' </summary>
        Public nCboSumOrder As Integer          '印刷設定　	金額表示順序				Combo
        Public PrintBottomIka As String         '印刷設定　	但書1列目					
        Public PrintBottomNext As String        '印刷設定　	但書2列目以降				
        Public PrintAarHead As String           '印刷設定　	但書1列目を項目名	
        Public bChkPaper As Boolean             '用紙　	A4
        ''' <summary>
        ''' The qPrnPut... and PrintPut... fields from here to qPrnPutSta are plain strings, one for
        ''' each document kind. Only qPrnPutSta carries a comment.
        ''' </summary>
        Public qPrnPutMit As String
        Public qPrnPutUke As String
        Public PrintPutNou As String
        Public qPrnPutSei As String
        Public qPrnPutRyo As String
        Public qPrnPutTyu As String
        Public PrintPutZyu As String
        Public qPrnPutKen As String
        Public qPrnPutSta As String             '表紙印鑑
        ''' <summary>
        ''' A combo index for the date format. PrintDateNone holds the text to show when no date is
        ''' entered.
        ''' </summary>
        Public DateFormatIndex As Integer       '日付書式				Combo
        Public PrintDateNone As String          '	（未入力時）					
        Public bChkPdfDetail As Boolean         '	（高品質印刷）				Chk
        Public bPrnMono As Boolean              'モノクロ印刷
        ''' <summary>
        ''' Per its comment, True means the user chose the zoom. In that case dPrvZoom holds the
        ''' factor; when it is False, sizing is automatic.
        ''' </summary>
        Public bPrvCustom As Boolean            'プレビューズーム(True-ユーザー指定　False-自動)
        Public dPrvZoom As Double               'プレビュー倍率
        Public bExpHed As Boolean               '寸法移出ヘッダーあり
        Public PrintChanged As Boolean          '印刷枚数の変更
        Public AraRateEnabled As Boolean        '値引き行(売)にレートを表示する
    End Structure
#End Region

#Region "Tbl"
    ''' <summary>
    ''' テーブル定義Sql
    ''' </summary>
    Private Function qZzf_Sql(ByVal qKnd As String) As String
        ' Builds a comma-separated column list for the table kind passed in. It starts with
        ' "[qIdz] nchar(16)" and appends each further column with a leading comma. The result has
        ' no table name and no surrounding parentheses. A kind that matches no Case leaves qSql at
        ' its initial "", so the function returns an empty string.
        Dim qSql As String = ""
        Dim qNoN As String
        ' Appended to every column except the first. For example, "ini" begins "[qIdz]
        ' nchar(16),[qClpGrp] ntext not null,...", so qIdz is the only nullable column in every
        ' table.
        qNoN = " not null"
        ' Select Case on a String compares by the module's Option Compare setting. Under the
        ' default binary comparison, "AAX" does not match "aax".
        Select Case qKnd
            ' The aax row holds totals, invoice and tax settings, own-company and customer
            ' details, nine date ints, then per-item clip columns. It ends with the shared ext and
            ' update-stamp columns.
            Case "aax"
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[nAamPgeS] int" & qNoN
                ' The four totals are declared decimal with no precision or scale given.
                qSql = qSql & ",[jSumInc] decimal" & qNoN      '　計	(内)	<=jSumNow
                qSql = qSql & ",[jSumNon] decimal" & qNoN      '　計	（外)	
                qSql = qSql & ",[jSumTax] decimal" & qNoN      '　計	税額	
                qSql = qSql & ",[jSumFra] decimal" & qNoN      '　消費税 端数区分
                qSql = qSql & ",[qClpAas] ntext" & qNoN      '請求書作成		クリップ
                qSql = qSql & ",[qAasX] ntext" & qNoN      '請求書作成		拡張
                qSql = qSql & ",[qAnken] nchar(80)" & qNoN      '件名
                qSql = qSql & ",[qOboe1] nchar(80)" & qNoN      'aaoOboe1
                qSql = qSql & ",[qOboe2] nchar(80)" & qNoN      'aaoOboe2
                qSql = qSql & ",[qBilId] nchar(80)" & qNoN      '請求書ID
                ' Boolean options are bit columns. On the structure side, the matching LclStr
                ' fields are Boolean.
                qSql = qSql & ",[bChkEra] bit" & qNoN
                qSql = qSql & ",[nCboTaxKnd] int" & qNoN      '税区分
                qSql = qSql & ",[nCboTaxFra] int" & qNoN      '税端数
                qSql = qSql & ",[dRteTax] double" & qNoN      '税率
                qSql = qSql & ",[nCboFraKnd] int" & qNoN      '端数区分
                qSql = qSql & ",[nCboFraMny] int" & qNoN      '端数金額
                qSql = qSql & ",[nSelPrf] int" & qNoN      '敬称選択
                qSql = qSql & ",[bChkSirCop] bit" & qNoN
                qSql = qSql & ",[nSelCop] int" & qNoN      '印鑑選択
                qSql = qSql & ",[nAamRowS] int" & qNoN      'aam行数
                qSql = qSql & ",[nAamAddS] int" & qNoN      '追加行数
                qSql = qSql & ",[bChkNebGen] bit" & qNoN      '値引有	現在のみ
                qSql = qSql & ",[bChkNebAra] bit" & qNoN      '値引有	あ　らか	
                qSql = qSql & ",[nCboRsl] int" & qNoN      '並び替え順
                qSql = qSql & ",[nCboInn] int" & qNoN      '内訳表示					
                qSql = qSql & ",[qClpAaf2] ntext" & qNoN      '自社情報　			
                qSql = qSql & ",[qAafX] ntext" & qNoN      '拡張
                qSql = qSql & ",[qNbr] nchar(80)" & qNoN      '社番
                qSql = qSql & ",[qZip] nchar(80)" & qNoN      '郵便番号
                qSql = qSql & ",[qAdr1] nchar(80)" & qNoN      '住所１
                qSql = qSql & ",[qAdr2] nchar(80)" & qNoN      '住所２
                qSql = qSql & ",[qAdr3] nchar(80)" & qNoN      '住所３
                qSql = qSql & ",[qNme1] nchar(80)" & qNoN      '名称1
                qSql = qSql & ",[qNme2] nchar(80)" & qNoN      '名称2
                qSql = qSql & ",[qNme3] nchar(80)" & qNoN      '名称3
                qSql = qSql & ",[qTel] nchar(80)" & qNoN      'TEL
                qSql = qSql & ",[qMal] nchar(80)" & qNoN      'E-mail
                qSql = qSql & ",[qUrl] nchar(80)" & qNoN      'URL
                qSql = qSql & ",[qOboeAao] nchar(80)" & qNoN      '覚え書き
                ' Each date here is an int column, so dates are stored as integers and not as a
                ' date type.
                qSql = qSql & ",[nDteAaoMit] int" & qNoN         '見積no日付
                qSql = qSql & ",[nDteAaoUke] int" & qNoN         '発注日限日付
                qSql = qSql & ",[nDteAaoNou] int" & qNoN         '納品日付
                qSql = qSql & ",[nDteAaoSei] int" & qNoN         '請求日付
                qSql = qSql & ",[nDteAaoRyo] int" & qNoN         '旧領収書日付
                qSql = qSql & ",[nDteAaoTyu] int" & qNoN         '旧注文書日付
                qSql = qSql & ",[nDteAaoZyu] int" & qNoN         '旧受領書日付
                qSql = qSql & ",[nDteAaoKen] int" & qNoN         '旧見積書日付
                qSql = qSql & ",[nDteAaoSta] int" & qNoN         '旧納品書日付
                qSql = qSql & ",[qClpAao2] ntext" & qNoN      'クリップ
                qSql = qSql & ",[qAaoX] ntext" & qNoN      '拡張
                ' The row count is its own int column, separate from the ntext clip columns that
                ' follow. Readers can know the count without parsing a clip.
                qSql = qSql & ",[nClpAamRowS] int" & qNoN      'aam行数
                qSql = qSql & ",[qClpAamPrp] ntext" & qNoN      'クリップ	件名 [aamPrp]
                qSql = qSql & ",[qClpAamHin1] ntext" & qNoN      'クリップ	品番 [aamHin1]
                qSql = qSql & ",[qClpAamHin2] ntext" & qNoN      'クリップ	数量 [aamHin2]
                qSql = qSql & ",[qClpAamSuu1] ntext" & qNoN      'クリップ	数量 [aamSuu1]
                qSql = qSql & ",[qClpAamTni1] ntext" & qNoN      'クリップ	単位 [aamTni1]
                qSql = qSql & ",[qClpAamTnk] ntext" & qNoN      'クリップ	単価 [aamTnk]
                qSql = qSql & ",[qClpAamKin] ntext" & qNoN      'クリップ	金額 [aamKin]
                qSql = qSql & ",[qClpAamTek] ntext" & qNoN      'クリップ	摘要 [aamTek]
                qSql = qSql & ",[qClpAamSuu2] ntext" & qNoN      'クリップ	数量 [aamSuu2]
                qSql = qSql & ",[qClpAamTni2] ntext" & qNoN      'クリップ	単位 [aamTni2]
                ' Each aam item has its own clip column, from Prp through AraRte. The bracketed
                ' names in the comments line up with HedStr's text fields such as qAamPrp and
                ' qAamAraR.
                qSql = qSql & ",[qClpAamOboe] ntext" & qNoN      'クリップ	覚え書き	[aamOboe]
                qSql = qSql & ",[qClpAamTax1] ntext" & qNoN      'クリップ	税区分 [aamTax1]
                qSql = qSql & ",[qClpAamTax2] ntext" & qNoN      'クリップ	税率 [aamTax2]
                qSql = qSql & ",[qClpAamHyo] ntext" & qNoN      'クリップ	表示区分 [aamHyo]
                qSql = qSql & ",[qClpAamGenTnk] ntext" & qNoN      'クリップ	現在側単価 [aamGenT]
                qSql = qSql & ",[qClpAamGenKin] ntext" & qNoN      'クリップ	現在側金額 [aamGenK]
                qSql = qSql & ",[qClpAamAraTnk] ntext" & qNoN      'クリップ	あらかじめ側単価 [aamAraT]
                qSql = qSql & ",[qClpAamAraKin] ntext" & qNoN      'クリップ	あらかじめ側金額 [aamAraK]
                qSql = qSql & ",[qClpAamAraRte] ntext" & qNoN      'クリップ	値引き    [aamAraR]
                ' Three spare clip columns, Ext1 to Ext3, close the aam group before its qAamX
                ' extension column.
                qSql = qSql & ",[qClpAamExt1] ntext" & qNoN      'クリップ	予備1 [cst]        	
                qSql = qSql & ",[qClpAamExt2] ntext" & qNoN      'クリップ	予備2 [EtrSu1]		
                qSql = qSql & ",[qClpAamExt3] ntext" & qNoN      'クリップ	予備3 [EtrSu2]	
                qSql = qSql & ",[qAamX] ntext" & qNoN      '拡張
                ' A separate row count and clip column for aar data, with its own extension column
                ' qAarX.
                qSql = qSql & ",[nClpAarRowS] int" & qNoN      '旧クリップ	aar 行数
                qSql = qSql & ",[qClpAar] ntext" & qNoN      '旧クリップ	旧aar行データ
                qSql = qSql & ",[qAarX] ntext" & qNoN      'aar	拡張
                ' Every kind except "uni" ends with qExt, qExtX, nUpdDte and nUpdTme. "uni" ends
                ' with qExt and qExtX and keeps its own nDte and nTme.
                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' Columns after qIdz follow BilStr's fields from qBilId through qInnOboe, in the same
            ' order and with matching types. A change on either side needs the same change on the
            ' other.
            Case "bil"      'aao(請求書からの作成処理にて255行目から使用)
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[qBilId] nchar(80)" & qNoN      '請求書ID
                qSql = qSql & ",[qClpSel] ntext" & qNoN      'クリップ(選択)
                qSql = qSql & ",[qClpAao1] ntext" & qNoN      'クリップ(宛先)1
                qSql = qSql & ",[nSelCop] int" & qNoN      '印鑑選択
                qSql = qSql & ",[nDteBil] int" & qNoN      '請求日付
                qSql = qSql & ",[qClpAao2] ntext" & qNoN      'クリップ(宛先)2
                qSql = qSql & ",[qClpMnyHed] ntext" & qNoN      '金額書式ヘッダー
                '2018/10/18
                qSql = qSql & ",[qMnyNum] nchar(80)" & qNoN      '合計金額数字
                ' Eight decimal amounts, then two ints, then three decimal breakdown amounts.
                ' BilStr declares Decimal and Integer fields in that same pattern.
                qSql = qSql & ",[jMnyZan] decimal" & qNoN      '前月繰越
                qSql = qSql & ",[jMnyOth] decimal" & qNoN      '調整金額
                qSql = qSql & ",[jMny3] decimal" & qNoN      '内税金額
                qSql = qSql & ",[jMny4] decimal" & qNoN      '内(外)税額
                qSql = qSql & ",[jMny5] decimal" & qNoN      '外税額
                qSql = qSql & ",[jMny6] decimal" & qNoN      '税率g別課税対象額
                qSql = qSql & ",[jMny7] decimal" & qNoN      '非課税額
                qSql = qSql & ",[jMnySum] decimal" & qNoN      '小計
                qSql = qSql & ",[nDtePrc] int" & qNoN      '請求処理日付
                qSql = qSql & ",[nSelS] int" & qNoN      '税率g別件数
                qSql = qSql & ",[jInnMny] decimal" & qNoN      '内)謝金相当額
                qSql = qSql & ",[jInnAdj] decimal" & qNoN      '内)調整対象消費税額
                qSql = qSql & ",[jInnNxt] decimal" & qNoN      '内)次回通知額
                qSql = qSql & ",[qInnOboe] nchar(80)" & qNoN      '内)覚え書き
                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' Columns after qIdz follow HedStr's fields from bAaoNbrIme through qClp, including
            ' every Use, Ime, Kta and Cma setting.
            Case "hed"      'InpHeadTemplate
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[bAaoNbrIme] bit" & qNoN      '見出し入力時 IME
                qSql = qSql & ",[bAaoZipIme] bit" & qNoN      '見出し入力時 IME
                qSql = qSql & ",[bAaoTelIme] bit" & qNoN      '見出し入力時 IME
                qSql = qSql & ",[qAamPrp] nchar(80)" & qNoN      '項目名
                qSql = qSql & ",[qAamHin1] nchar(80)" & qNoN      '品番/数量1
                qSql = qSql & ",[bAamHin1Ime] bit" & qNoN      '品番/数量1
                qSql = qSql & ",[bAamHin2Use] bit" & qNoN      ''品番/数量2
                qSql = qSql & ",[qAamHin2] nchar(80)" & qNoN      ''品番/数量2
                qSql = qSql & ",[bAamHin2Ime] bit" & qNoN      ''品番/数量2
                qSql = qSql & ",[qAamSuu1] nchar(80)" & qNoN      '数量1
                qSql = qSql & ",[nAamSuu1Kta] int" & qNoN         '数量1	点
                qSql = qSql & ",[bAamSuu1Cma] bit" & qNoN      '数量1	,
                qSql = qSql & ",[bAamTni1Use] bit" & qNoN      '単位1
                qSql = qSql & ",[qAamTni1] nchar(80)" & qNoN      '単位1
                qSql = qSql & ",[bAamTni1Ime] bit" & qNoN      '単位1
                qSql = qSql & ",[qAamTnk] nchar(80)" & qNoN      '単価	
                qSql = qSql & ",[nAamTnkKta] int" & qNoN         '単価	点
                qSql = qSql & ",[bAamTnkCma] bit" & qNoN      '単価	,
                qSql = qSql & ",[qAamKin] nchar(80)" & qNoN      '金額	
                qSql = qSql & ",[nAamKinKta] int" & qNoN         '金額	点
                qSql = qSql & ",[bAamKinCma] bit" & qNoN      '金額	,
                qSql = qSql & ",[bAamTekUse] bit" & qNoN      '摘要	
                qSql = qSql & ",[qAamTek] nchar(80)" & qNoN      '摘要	
                qSql = qSql & ",[bAamTekIme] bit" & qNoN      '摘要	
                qSql = qSql & ",[bAamSuu2Use] bit" & qNoN      '数量2	
                qSql = qSql & ",[qAamSuu2] nchar(80)" & qNoN      '数量2	
                qSql = qSql & ",[nAamSuu2Kta] int" & qNoN         '数量2	点
                qSql = qSql & ",[bAamSuu2Cma] bit" & qNoN      '数量2	,
                qSql = qSql & ",[bAamTni2Use] bit" & qNoN      '単位2	
                qSql = qSql & ",[qAamTni2] nchar(80)" & qNoN      '単位2	
                qSql = qSql & ",[bAamTni2Ime] bit" & qNoN      '単位2	
                qSql = qSql & ",[bAamOboeUse] bit" & qNoN      '覚え	
                qSql = qSql & ",[qAamOboe] nchar(80)" & qNoN      '覚え	
                qSql = qSql & ",[bAamOboeIme] bit" & qNoN      '覚え	
                qSql = qSql & ",[bAamTax1Use] bit" & qNoN      '税区分	
                qSql = qSql & ",[qAamTax1] nchar(80)" & qNoN      '税区分	
                qSql = qSql & ",[qAamTax2] nchar(80)" & qNoN      '税率	
                qSql = qSql & ",[nAamTax2Kta] int" & qNoN         '税率	点
                qSql = qSql & ",[bAamTax2Cma] bit" & qNoN      '税率	
                qSql = qSql & ",[bAamHyoUse] bit" & qNoN      '表示区分	
                qSql = qSql & ",[qAamHyo] nchar(80)" & qNoN      '表示区分	
                ' The display-type item also gets a Kta int and a Cma bit, like the numeric items.
                qSql = qSql & ",[nAamHyoKta] int" & qNoN         '表示区分	 点
                qSql = qSql & ",[bAamHyoCma] bit" & qNoN      '表示区分	' 
                qSql = qSql & ",[bAamGenTUse] bit" & qNoN      '現在色単価	x
                qSql = qSql & ",[qAamGenT] nchar(80)" & qNoN      '現在色単価	nezGenT
                qSql = qSql & ",[nAamGenTKta] int" & qNoN         '現在色単価	gKW
                qSql = qSql & ",[bAamGenTCma] bit" & qNoN      '現在色単価	,
                qSql = qSql & ",[bAamGenKUse] bit" & qNoN      '現在色金額	x
                qSql = qSql & ",[qAamGenK] nchar(80)" & qNoN      '現在色金額	nezGenK
                qSql = qSql & ",[nAamGenKKta] int" & qNoN         '現在色金額	gKW
                qSql = qSql & ",[bAamGenKCma] bit" & qNoN      '現在色金額	,
                qSql = qSql & ",[bAamAraTUse] bit" & qNoN      'あらかじめ色単価	x
                qSql = qSql & ",[qAamAraT] nchar(80)" & qNoN      'あらかじめ色単価	neaAraT
                qSql = qSql & ",[nAamAraTKta] int" & qNoN         'あらかじめ色単価	gKW
                qSql = qSql & ",[bAamAraTCma] bit" & qNoN      'あらかじめ色単価	,
                qSql = qSql & ",[bAamAraKUse] bit" & qNoN      'あらかじめ色金額	x
                qSql = qSql & ",[qAamAraK] nchar(80)" & qNoN      'あらかじめ色金額	neaAraK
                qSql = qSql & ",[nAamAraKKta] int" & qNoN         'あらかじめ色金額	gKW
                qSql = qSql & ",[bAamAraKCma] bit" & qNoN      'あらかじめ色金額	,
                qSql = qSql & ",[bAamAraRUse] bit" & qNoN      'あらかじめ値引	x
                qSql = qSql & ",[qAamAraR] nchar(80)" & qNoN      'あらかじめ値引	neaAraR
                qSql = qSql & ",[nAamAraRKta] int" & qNoN         'あらかじめ値引	gKW
                qSql = qSql & ",[bAamAraRCma] bit" & qNoN      'あらかじめ値引	,
                qSql = qSql & ",[qClp] ntext" & qNoN
                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' Columns after qIdz follow IniStr's fields in order, ending at qClpCtg.
            Case "ini"
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[qClpGrp] ntext" & qNoN      'クリップ	グループ
                qSql = qSql & ",[qClpCop] ntext" & qNoN      'クリップ	会社コード
                qSql = qSql & ",[qClpBun] ntext" & qNoN      'クリップ	分類コード
                qSql = qSql & ",[qPrpNor] nchar(80)" & qNoN      '項目名	通常
                qSql = qSql & ",[qPrpNeb] nchar(80)" & qNoN      '項目名	値引付
                qSql = qSql & ",[qPrpSumS] nchar(80)" & qNoN      '項目名	計(小)edPobi
                qSql = qSql & ",[qPrpSumM] nchar(80)" & qNoN      '項目名	計(中)edPnwi
                qSql = qSql & ",[qPrpSumL] nchar(80)" & qNoN      '項目名	計(大)edPouo
                qSql = qSql & ",[qPrpMmo] nchar(80)" & qNoN      '項目名	覚え書セパレータ
                qSql = qSql & ",[qPrpZap] nchar(80)" & qNoN      '項目名	座敷
                qSql = qSql & ",[qPrpKil] nchar(80)" & qNoN      '項目名	切捨
                ' One non-text column, declared double, matching IniStr.dRteZap.
                qSql = qSql & ",[dRteZap] double" & qNoN      '(座敷)率				
                qSql = qSql & ",[qClpCtg] ntext" & qNoN      'クリップ	国の選択
                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' Only nKnd, nCtg and nRowS have same-named MasStr fields. The divided clip is a
            ' single ntext column with its count in nMasDivSs, while MasStr holds it as the array
            ' qClpDivA.
            Case "mas"
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[nKnd] int" & qNoN
                qSql = qSql & ",[nCtg] int" & qNoN      'ctg      ※同じ処理内でセット
                qSql = qSql & ",[nRowS] int" & qNoN      '行数
                qSql = qSql & ",[nMasDivSs] int" & qNoN      'Div分割数
                qSql = qSql & ",[qClpDiv] ntext" & qNoN      'クリップDiv

                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' Names are nchar(60) and clips are ntext, matching PrsStr's twenty numbered pairs and
            ' its three named pairs.
            Case "prs"
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[qNme01] nchar(60)" & qNoN      '名前１
                qSql = qSql & ",[qNme02] nchar(60)" & qNoN      '名前２
                qSql = qSql & ",[qNme03] nchar(60)" & qNoN      '名前３
                qSql = qSql & ",[qNme04] nchar(60)" & qNoN      '名前４
                qSql = qSql & ",[qNme05] nchar(60)" & qNoN      '名前５
                qSql = qSql & ",[qNme06] nchar(60)" & qNoN      '名前６
                qSql = qSql & ",[qNme07] nchar(60)" & qNoN      '名前７
                qSql = qSql & ",[qNme08] nchar(60)" & qNoN      '名前８
                qSql = qSql & ",[qNme09] nchar(60)" & qNoN      '名前９
                qSql = qSql & ",[qNme10] nchar(60)" & qNoN      '名前10
                qSql = qSql & ",[qNme11] nchar(60)" & qNoN      '名前11
                qSql = qSql & ",[qNme12] nchar(60)" & qNoN      '名前12
                qSql = qSql & ",[qNme13] nchar(60)" & qNoN      '名前13
                qSql = qSql & ",[qNme14] nchar(60)" & qNoN      '名前14
                qSql = qSql & ",[qNme15] nchar(60)" & qNoN      '名前15
                qSql = qSql & ",[qNme16] nchar(60)" & qNoN      '名前16
                qSql = qSql & ",[qNme17] nchar(60)" & qNoN      '名前17
                qSql = qSql & ",[qNme18] nchar(60)" & qNoN      '名前18
                qSql = qSql & ",[qNme19] nchar(60)" & qNoN      '名前19
                qSql = qSql & ",[qNme20] nchar(60)" & qNoN      '名前20
                qSql = qSql & ",[qClp01] ntext" & qNoN      '1		クリップ
                qSql = qSql & ",[qClp02] ntext" & qNoN      '2		クリップ
                qSql = qSql & ",[qClp03] ntext" & qNoN      '3		クリップ
                qSql = qSql & ",[qClp04] ntext" & qNoN      '4		クリップ
                qSql = qSql & ",[qClp05] ntext" & qNoN      '5		クリップ
                qSql = qSql & ",[qClp06] ntext" & qNoN      '6		クリップ
                qSql = qSql & ",[qClp07] ntext" & qNoN      '7		クリップ
                qSql = qSql & ",[qClp08] ntext" & qNoN      '8		クリップ
                qSql = qSql & ",[qClp09] ntext" & qNoN      '9		クリップ
                qSql = qSql & ",[qClp10] ntext" & qNoN      '10		クリップ
                qSql = qSql & ",[qClp11] ntext" & qNoN      '11		クリップ
                qSql = qSql & ",[qClp12] ntext" & qNoN      '12		クリップ
                qSql = qSql & ",[qClp13] ntext" & qNoN      '13		クリップ
                qSql = qSql & ",[qClp14] ntext" & qNoN      '14		クリップ
                qSql = qSql & ",[qClp15] ntext" & qNoN      '15		クリップ
                qSql = qSql & ",[qClp16] ntext" & qNoN      '16		クリップ
                qSql = qSql & ",[qClp17] ntext" & qNoN      '17		クリップ
                qSql = qSql & ",[qClp18] ntext" & qNoN      '18		クリップ
                qSql = qSql & ",[qClp19] ntext" & qNoN      '19		クリップ
                qSql = qSql & ",[qClp20] ntext" & qNoN      '20		クリップ
                qSql = qSql & ",[qNmeIti] nchar(60)" & qNoN      '代表者1
                qSql = qSql & ",[qClpIti] ntext" & qNoN      '代表者1  [aam]
                qSql = qSql & ",[qNmeZik] nchar(60)" & qNoN      '代表者2
                qSql = qSql & ",[qClpZik] ntext" & qNoN      '代表者2  [aam]
                qSql = qSql & ",[qNmeBil] nchar(60)" & qNoN      '代表者3
                qSql = qSql & ",[qClpBil] ntext" & qNoN      '代表者3  [aam]
                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' No structure in this module has matching fields. The columns hold a kind, a computer
            ' name, a user id and a password.
            Case "pwd"
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[nKnd] int" & qNoN
                qSql = qSql & ",[qPcNme] ntext" & qNoN      'PC-NAME(コンピュータ名)
                qSql = qSql & ",[qUsrNme] nchar(80)" & qNoN      'ユーザーID
                qSql = qSql & ",[qPwd] nchar(80)" & qNoN      'パスワード

                qSql = qSql & ",[qExt] nchar(80)" & qNoN  'Ext
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
                qSql = qSql & ",[nUpdDte] int" & qNoN
                qSql = qSql & ",[nUpdTme] int" & qNoN
            ' Per its comments, this holds an operation kind, a target data name, a computer name
            ' and an int date and time. It has no nUpdDte or nUpdTme columns.
            Case "uni"
                qSql = "[qIdz] nchar(16)"
                qSql = qSql & ",[qKnd] nchar(80)" & qNoN      '操作種別
                qSql = qSql & ",[qDat] nchar(80)" & qNoN      '処理対象のデータ名等
                qSql = qSql & ",[qPcNme] ntext" & qNoN      'PC-NAME(コンピュータ名)
                qSql = qSql & ",[nDte] int" & qNoN      '日付
                qSql = qSql & ",[nTme] int" & qNoN      '時間
                qSql = qSql & ",[qExt] nchar(80)" & qNoN  '予備
                qSql = qSql & ",[qExtX] ntext" & qNoN  'Extend
        End Select
        ' The result is returned by assigning to the function name. The empty default from the
        ' first line stays in place when no Case matched.
        qZzf_Sql = qSql
        Exit Function
    End Function
    '移動中
    Private Function GetCustomerSheetClip() As String
        ' Starts empty. Callers receive "" whenever the name check below fails.
        Dim qClp As String
        qClp = ""
        ' An exact string comparison against one hard-coded customer name. Any other value,
        ' including the same name with different spacing or width, skips the read.
        If AppStartup.CustomerName = "長内重機サービス" Then
            ' The grid is reached through ScreenRouter.StartForm, so that form must exist whenever
            ' the customer name matches.
            With ScreenRouter.StartForm
                ' Passes the sheet's current MaxRows as one bound and fixes the other arguments at
                ' 1. The range read therefore grows and shrinks with the row count of Z141Sheet.
                qClp = SheetHelper.qXta_Clp(.Z141Sheet, 1, 1, 1, .Z141Sheet.MaxRows, 1)
            End With
        End If

        ' Returns the clip text, or the initial "" when the customer name did not match.
        GetCustomerSheetClip = qClp

        Exit Function
    End Function
#End Region

End Module
