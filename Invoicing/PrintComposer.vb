' Lays out every printed form of the program on a C1PrintDocument: a record list, an execution
' budget, a bill and the per-case document, chosen by Settings.nKndDoc in RenderDocument. Each
' renderer fetches named layout settings with bXta_PrfGet and reads them from the shared record
' o0PrfT. It sets the module-level paper size, line widths, start offset and fallback font, then
' draws page by page between StartDoc and EndDoc using the aZzp_Out* helpers and the bXpv_*
' drawing calls. The helpers read o0PrfT as the most recent bXta_PrfGet left it, so a setting must
' be fetched just before the helper that uses it.
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports GrapeCity.Win.ElTabelleSheet
Imports System.Math

Module PrintComposer

    ''' <summary>
    ''' Shared print request. The renderers read the document kind and the range from here, and they
    ''' clamp StartPage and nEnd in place. A caller therefore sees the corrected range after a
    ''' render.
    ''' </summary>
    Public Settings As PrnStr                                               '印刷

    ''' <summary>
    ''' Request fields. In this module only nKndDoc, StartPage and nEnd are read.
    ''' </summary>
    Public Structure PrnStr

        Public IsExecuted As Boolean                                            '印刷フラグ

        Public nKndFlw As Integer                                               '流れ番号
        Public nKndDoc As Integer                                               '書類番号

        ''' <summary>
        ''' For the list this is the first data row to print. For the case and budget forms it is
        ''' the first page number. In the separated case form that page number may be 0, which is
        ''' the cover.
        ''' </summary>
        Public StartPage As Integer                                             '開始データ番号
        ''' <summary>
        ''' Last data row for the list, which is clamped to the sheet's row count. Last page for the
        ''' case and budget forms, whose loops also stop at the computed last page, so a larger
        ''' value ends there.
        ''' </summary>
        Public nEnd As Integer                                                  '終了データ番号

        Public CopyCount As Integer                                             'コピー数
        Public qClp As String                                                   'クリップボードデータ

    End Structure

    ''' <summary>
    ''' These module fields keep their values between renders. The line widths and the start offset
    ''' are overwritten only when the matching setting exists, so without it the values from the
    ''' previous render stay in effect.
    ''' </summary>
    Private s2LinInn As Single = 0.4!                                           '内罫線の太さ
    Private s2LinOut As Single = 0.4!                                           '外罫線の太さ

    ''' <summary>
    ''' Paper size in the page-layout units, parsed after StartDoc. It is set to 999 when parsing
    ''' yields nothing positive. aZzp_OutTxt passes the width to bXpv_Txt.
    ''' </summary>
    Private s2PprWid As Single = 0!                                             '用紙幅
    Private s2PprHei As Single = 0!                                             '用紙高さ

    ''' <summary>
    ''' Offset added to every x and y drawn in this module. It is the page margin from aXpv_Margin
    ''' plus the 印刷開始座標 setting.
    ''' </summary>
    Private s2SttLft As Single = 0!                                             '開始座標左
    Private s2SttTop As Single = 0!                                             '開始座標上

    ''' <summary>
    ''' Fallback font for any setting whose font name is blank. RenderDocument resets it, and each
    ''' renderer replaces it with 共通フォント名 when that setting is non-blank.
    ''' </summary>
    Private q2FntNme As String = ""                                             'フォント名

    ''' <summary>
    ''' Entry point. Any nKndDoc other than -1, -2 or -3 goes to the case-document renderer. The
    ''' renderer reports in nPgeS the pages it laid out, and the document's real page count is
    ''' compared with that figure afterwards.
    ''' </summary>
    Public Sub RenderDocument(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument)

        Dim nPgeS As Integer = 0                                                '全ページ数

        Dim qKndDoc As String = ""                                              '書類名

        Select Case Settings.nKndDoc
            Case -1 : qKndDoc = "iti"                                               '一覧
            Case -2 : qKndDoc = "zik"                                               '実行予算書
            Case -3 : qKndDoc = "bil"                                               '請求書
            Case Else : qKndDoc = "prf"                                             '社内チェック書類
        End Select

        ' Resets the fallback font so a font from an earlier render does not carry over. Each
        ' renderer may still override it from 共通フォント名.
        q2FntNme = "ＭＳ Ｐゴシック"

        Call ShowScreen("xxp1", qKndDoc)

        Select Case Settings.nKndDoc
            Case -1 : Call aZzp_Iti(oXpv, oXpd, nPgeS)                              '一覧
            Case -2 : Call aZzp_Zik(oXpv, oXpd, nPgeS)                              '実行予算書
            Case -3 : Call aZzp_Bil(oXpv, oXpd, nPgeS)                              '請求書
            Case Else : Call aZzp_Prf(oXpv, oXpd, nPgeS)                            '社内チェック書類
        End Select

        ' More pages in oXpd than the renderer counted means some drawing ran past a page
        ' boundary. Example: the case form lays out 3 pages, but oXpd holds 4, so 4 > 3 and the
        ' warning appears. The message box result is discarded into n0Dmy.
        If oXpd.Pages.Count > nPgeS Then
            q0Msg = "「印刷値設定」の座標設定値等がページの許容範囲より大きいため、複数ページにまたがっている可能性があります。" & vbCrLf & vbCrLf & _
                    "「印刷値設定」や「Windows」プリンタドライバの設定等をご確認ください。"
            q0Ttl = "■ 印刷／プレビュ ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
        End If

    End Sub

    '案件明細行ページ数等
    Private Sub aZzp_AamRowPges(ByRef nRetAamRowS As Integer, ByRef nRetAamAddS As Integer, ByRef nRetAllRowS As Integer, ByRef nRetAllPgeS As Integer)

        ' Reads the detail rows per page (general sheet row 14) and the extra rows later pages may
        ' hold (row 15). It gets the page count from CalcPageCount using those two numbers, and
        ' the total detail row count from nZzc_AamRowS. aZzp_PrfAam and aZzp_ZikAam derive each
        ' page's row range from these values.
        With FormatForm

            nRetAamRowS = nXta_Get(.GeneralSheet, 1, 14)                            'ページ行数
            nRetAamAddS = nXta_Get(.GeneralSheet, 1, 15)                            '追加行数

            nRetAllPgeS = CalcPageCount(nRetAamRowS, nRetAamAddS)                   '全ページ数

        End With

        nRetAllRowS = nZzc_AamRowS(False)                                       '合計行数

    End Sub

    '請求書類の印刷
    Private Sub aZzp_Bil(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Renders the single-page bill in this order: shared settings, an optional cover picture
        ' on its own page, the surround box, logos, the addressee and company block with the
        ' amount line, the breakdown table and the trial stamp. Everything is drawn between
        ' StartDoc and EndDoc.
        Dim bPrn As Boolean = False                                             '印刷フラグ
        Dim bFmt2 As Boolean                                                    '書式２

        Dim nWrk As Integer = 0
        Dim nLen As Integer = 0

        Dim qPprSiz As String
        Dim qWrk As String

        Dim sCoL As Single = 0!                                                 '印刷位置座標左
        Dim sCoT As Single = 0!                                                 '印刷位置座標上

        qPprSiz = ""
        qWrk = ""
        bFmt2 = False

        ' The margin comes back in sCoL and sCoT. It is folded into the module start offset a few
        ' lines below, and only when 印刷開始座標 exists.
        Call aXpv_Margin(oXpv, sCoL, sCoT, 0!, 0!, 0!, 0!)                      'マージンの取得

        If bXta_PrfGet("共通フォント名") Then q2FntNme = o0PrfT.qDat            '共通フォント名の取得
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        ' Setting code 3 and any unknown code fall into Case Else, which is portrait A4. When the
        ' setting is absent the string stays empty, and the next line applies the same default.
        If bXta_PrfGet("用紙") Then                                             '用紙の取得
            Select Case n_Cchg(o0PrfT.qDat)
                Case 1 : qPprSiz = "Ａ５縦"
                Case 2 : qPprSiz = "Ａ５横"
                Case 4 : qPprSiz = "Ａ４横"
                Case 5 : qPprSiz = "Ａ３縦"
                Case 6 : qPprSiz = "Ａ３横"
                Case 7 : qPprSiz = "Ｂ５縦"
                Case 8 : qPprSiz = "Ｂ５横"
                Case 9 : qPprSiz = "Ｂ４縦"
                Case 10 : qPprSiz = "Ｂ４横"
                Case Else : qPprSiz = "Ａ４縦"
            End Select
        End If
        If qPprSiz = "" Then qPprSiz = "Ａ４縦"

        ' sZzp_PenWid turns the stored code into a line width. When the setting is missing, the
        ' module keeps its current width.
        If bXta_PrfGet("内訳外枠罫線") Then s2LinOut = sZzp_PenWid(o0PrfT.qDat)               '罫線太さの取得
        If bXta_PrfGet("内訳内枠罫線") Then
            s2LinInn = sZzp_PenWid(o0PrfT.qDat)
            q0Dmy = o0PrfT.qDat
        End If

        ' Offset = margin + configured start, set only when the setting exists. Otherwise s2SttLft
        ' and s2SttTop keep the values of the last render.
        If bXta_PrfGet("印刷開始座標") Then                                     '印刷開始座標の取得（座標設定値がある場合のみ）
            s2SttLft = sCoL + o0PrfT.sCoL
            s2SttTop = sCoT + o0PrfT.sCoT
        End If

        bPrn = True
        ' Runs before StartDoc with the chosen paper name. The width and height read just below
        ' come from the page layout after this call.
        Call aXpv_Ini(oXpd, bPrn, LocalWorkState.bChkPaper, qPprSiz)            '帳票の初期化

        With oXpd
            .StartDoc()

            'ページサイズ
            s2PprWid = 0!                                                       '用紙幅
            ' The width is turned into text and its last two bytes are dropped before conversion,
            ' because n_LenB and q_MidB count bytes. For a 7-byte text, bytes 1 to 5 are
            ' converted. Text of 2 bytes or fewer, or a non-positive result, leaves the width at
            ' 999.
            qWrk = .PageLayout.PageSettings.Width.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprWid = s_Cchg(qWrk)
            End If
            If s2PprWid <= 0! Then s2PprWid = 999

            s2PprHei = 0!                                                       '用紙高さ
            qWrk = .PageLayout.PageSettings.Height.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprHei = s_Cchg(qWrk)
            End If
            If s2PprHei <= 0! Then s2PprHei = 999

            '表紙出力
            If bXta_PrfGet("表紙画像") Then

                nWrk = n_Cchg(o0PrfT.qDat)
                Select Case nWrk
                    Case 1 To 2
                        ' qZzp_LclFil turns a bare file name into an application-folder path when
                        ' that file exists. The result is written back, so later renders start
                        ' from the resolved path.
                        LocalWorkState.qPrnFilHyousi = qZzp_LclFil(LocalWorkState.qPrnFilHyousi)            '印刷ファイル
                        Call aZzp_OutImg(oXpd, bFmt2, nWrk, 0, LocalWorkState.qPrnFilHyousi)
                        nRetPgeS += 1
                        ' The bill body must start on a fresh page after the cover. The cover page
                        ' is also counted in nRetPgeS.
                        oXpd.NewPage()
                End Select

            End If

            '囲み罫線
            If bXta_PrfGet("囲み罫線") Then
                Call aZzp_OutBox(oXpd, bFmt2, 0, "")
            End If

            Call aZzp_OutLgo(oXpd, bFmt2, 0)                                    'ロゴ

            Call aZzp_BilAao(oXpd)                                              '書類共通情報
            Call aZzp_BilUti(oXpd)                                              '内訳金額

            ' aZzp_Exp overwrites fields of the shared o0PrfT, so it comes after every other
            ' drawing step on the page.
            Call aZzp_Exp(oXpd)                                                 '体験版の刻印

            ' RenderDocument compares this count with oXpd.Pages.Count to decide whether to warn.
            nRetPgeS = 1                                                        'ページ数

            .EndDoc()

        End With

    End Sub

    ''' <summary>
    ''' Prints the bill's header block. Addressee lines and document texts come from clipboard-style
    ''' strings on CurrentBill, company lines from CompanyStyles. It also draws the stamp boxes, the
    ''' date and the document name, and ends with the amount line computed from CurrentBill.jMnySum.
    ''' </summary>
    Private Sub aZzp_BilAao(ByRef oXpd As C1PrintDocument)

        Dim bEra As Boolean = False                                             '和暦
        Dim bFmt2 As Boolean                                                    '書式２
        Dim bSirCop As Boolean = False                                          '会社名「御中」フラグ

        Dim nInc As Decimal                                                     '内税額
        Dim nNon As Decimal                                                     '外税額
        Dim nTax As Decimal                                                     '消費税額

        Dim nCopRow As Integer = 0                                              '会社行
        Dim nRowS As Integer = 0                                                '行数
        Dim nInt As Integer = 0

        nInc = 0
        nNon = 0
        nTax = 0

        ' Index 0 is never filled. Clipboard rows 1 and up map to the same indexes, and rows past
        ' UBound (9 here, 11 for qAao2) are dropped.
        Dim qAao1(9) As String                                                  '請求宛先
        Dim qAao2(11) As String                                                 '書類情報

        Dim qDte As String = ""                                                 '日付

        bFmt2 = False

        Dim qFlw13(0) As String

        bEra = LocalWorkState.EraseEnabled
        bSirCop = LocalWorkState.SirCopyEnabled                                     '会社名「御中」フラグ

        'クリップボード情報
        Call a_ClpAryRow(CurrentBill.qClpAao1, nRowS, qFlw13)
        If nRowS <> -1 Then
            For nInt = 1 To nRowS
                If nInt > UBound(qAao1) Then
                    Exit For
                Else
                    qAao1(nInt) = qFlw13(nInt)
                End If
            Next
        End If

        Call a_ClpAryRow(CurrentBill.qClpAao2, nRowS, qFlw13)
        If nRowS <> -1 Then
            For nInt = 1 To nRowS
                If nInt > UBound(qAao2) Then
                    Exit For
                Else
                    qAao2(nInt) = qFlw13(nInt)
                End If
            Next
        End If

        '請求宛先
        If bXta_PrfGet("郵便番号") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(2))        '郵便番号
        If bXta_PrfGet("住所１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(3))           '住所１
        If bXta_PrfGet("住所２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(4))           '住所２
        If bXta_PrfGet("住所３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(5))           '住所３

        ' With Features.bSir on, each non-blank name line gets a suffix. The PrintCopy texts are
        ' used when SirCopyEnabled is set, and the PrintPerson texts otherwise. RTrim makes a line
        ' of only spaces count as blank, so it gets no suffix.
        If Features.bSir Then
            If bSirCop Then
                If RTrim(qAao1(6)) <> "" Then qAao1(6) += LocalWorkState.PrintCopy1                 '御中その１
                If RTrim(qAao1(7)) <> "" Then qAao1(7) += LocalWorkState.PrintCopy2                 '御中その２
                If RTrim(qAao1(8)) <> "" Then qAao1(8) += LocalWorkState.PrintCopy3                 '御中その３
            Else
                If RTrim(qAao1(6)) <> "" Then qAao1(6) += LocalWorkState.PrintPerson1                 '殿その１
                If RTrim(qAao1(7)) <> "" Then qAao1(7) += LocalWorkState.PrintPerson2                 '殿その２
                If RTrim(qAao1(8)) <> "" Then qAao1(8) += LocalWorkState.PrintPerson3                 '殿その３
            End If
        End If

        If bXta_PrfGet("名前１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(6))           '名前１
        If bXta_PrfGet("名前２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(7))           '名前２
        If bXta_PrfGet("名前３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao1(8))           '名前３

        '自社情報
        nCopRow = CurrentBill.nSelCop                                           '選択された会社名の行
        Select Case nCopRow
            Case 1 To o1Max.nCopS
            Case Else : nCopRow = 1
        End Select
        If bXta_PrfGet("自社情報１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue01)
        If bXta_PrfGet("自社情報２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue02)
        If bXta_PrfGet("自社情報３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue03)
        If bXta_PrfGet("自社情報４") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue04)
        If bXta_PrfGet("自社情報５") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue05)
        If bXta_PrfGet("自社情報６") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue06)
        If bXta_PrfGet("自社情報７") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue07)
        If bXta_PrfGet("自社情報８") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue08)
        If bXta_PrfGet("自社情報９") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue09)
        If bXta_PrfGet("自社情報１０") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , CompanyStyles(nCopRow).CopyValue10)

        ' Page 0 is passed. A first-page-only flag therefore never suppresses the stamp boxes on
        ' the bill.
        Call aZzp_OutAaoStamp(oXpd, bFmt2, 0)                                                           '印鑑枠

        If bXta_PrfGet("日付") Then
            ' The bill date is first formatted with q_Dte code 11. qZzp_Era then reformats it by
            ' DateFormatIndex and the era flag. A text that is not 10 bytes long prints as
            ' PrintDateNone.
            qDte = qZzp_Era(bEra, q_Dte(CurrentBill.nDteBil, False, 11))
            Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qDte)
        End If

        Call aZzp_OutAaoNme(oXpd, bFmt2, 0, qAao2(2))                                                    '書類名

        If bXta_PrfGet("印刷書類文１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(3))        '印刷書類文１
        If bXta_PrfGet("印刷書類文２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(4))        '印刷書類文２
        If bXta_PrfGet("印刷書類文３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(5))        '印刷書類文３
        If bXta_PrfGet("印刷書類文４") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(6))        '印刷書類文４
        If bXta_PrfGet("印刷書類文５") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(7))        '印刷書類文５
        If bXta_PrfGet("印刷書類文６") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(8))        '印刷書類文６
        If bXta_PrfGet("印刷書類文７") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(9))        '印刷書類文７
        If bXta_PrfGet("印刷書類文８") Then Call aZzp_OutTxt(oXpd, bFmt2, True, 0, , qAao2(10))       '印刷書類文８

        '項目金額合計額
        Dim dRteTax As Decimal = Decimal.Divide(j_Cchg(LocalWorkState.TaxRate.ToString()), 100D)        '消費税率（小数）

        Call a_MnyTax(LocalWorkState.TaxFractionIndex, 0, dRteTax, CurrentBill.jMnySum, nInc, nNon, nTax)

        ' aZzp_OutAaoPut receives the rate as the plain TaxRate percentage, not the fraction
        ' above. Its tax-figure branch divides by 100 itself. Tax kind 1 is passed as a fixed
        ' value here.
        Call aZzp_OutAaoPut(oXpd, bFmt2, 0, 1, _
                            LocalWorkState.FractionKindIndex, LocalWorkState.FractionMoneyIndex, _
                            LocalWorkState.TaxRate, nInc, nNon, nTax)

    End Sub

    ''' <summary>
    ''' Draws the bill's breakdown table. The left column holds up to 8 heading lines from
    ''' CurrentBill.qClpMnyHed, the right column 7 amounts, the bill total overlays the right
    ''' column's last row, and an outer box surrounds both. Style arrays use index 1 for the
    ''' breakdown, 2 for the amounts and 3 for the total.
    ''' </summary>
    Private Sub aZzp_BilUti(ByRef oXpd As C1PrintDocument)

        Dim nClrLin As Integer = 0                                              '罫線色
        Dim nRow As Integer = 0                                                 '行
        Dim nRowS As Integer = 0                                                '行数
        Dim nHedMax As Integer                                                  '見出し行数

        Dim q As String                                                         '文字列
        Dim qHedHei As String                                                   '見出し文字列
        Dim qMinus As String                                                    'マイナス記号
        Dim qAddBack As String                                                  '後加算記号
        Dim qAddFront As String                                                 '前加算記号

        Dim sCoL As Single = 0!                                                 '座標左
        Dim sCoT As Single = 0!                                                 '座標上
        Dim sSizTtl As Single = 0!                                              '行の高さ

        q = ""
        qHedHei = ""
        qMinus = ""
        qAddBack = ""
        qAddFront = ""
        ' Both columns are tables of exactly nHedMax rows. The amount column relies on row 8
        ' staying free for the total.
        nHedMax = 8

        Dim qFlw13(0) As String
        ' Lines missing from the clipboard text stay Nothing and concatenate as empty text, so
        ' short headings still give 8 rows.
        Dim qTxtRow(nHedMax + 1) As String                                      '行ごと文字

        Dim bBld(4) As Boolean                                                  '太字（内訳、金額、請求金額）
        Dim bIta(4) As Boolean                                                  '斜体（　〃　）
        Dim bUnd(4) As Boolean                                                  '下線（　〃　）

        Dim nBakClr(4) As Integer                                               '背景色（　〃　）
        Dim nTxtClr(4) As Integer                                               '文字色（　〃　）

        Dim sSizRow(3) As Single                                                '列幅
        Dim sFntSiz(4) As Single                                                'フォントサイズ
        Dim qKnd3(4) As String                                                  'フォント名

        Call a_ClpAryRow(CurrentBill.qClpMnyHed, nRowS, qFlw13)                 '金額欄見出し
        If nRowS <> -1 Then
            For i As Integer = 1 To nRowS
                If i > nHedMax Then
                    Exit For
                Else
                    qTxtRow(i) = qFlw13(i)
                End If
            Next
        End If

        '枠
        If bXta_PrfGet("枠") Then
            sCoL = o0PrfT.sCoL
            sCoT = o0PrfT.sCoT
            sSizTtl = o0PrfT.sSiz
            nClrLin = nXpv_Clr(o0PrfT.qClr)
        End If

        '内訳文字
        If bXta_PrfGet("内訳文字") Then
            ' The column width comes from the setting's sSiz. The right column's left edge is
            ' placed at this width below.
            sSizRow(1) = o0PrfT.sSiz
            nTxtClr(1) = nXpv_Clr(o0PrfT.qClr)
            qKnd3(1) = o0PrfT.qFntNme
            If qKnd3(1) = "" Then qKnd3(1) = q2FntNme
            sFntSiz(1) = o0PrfT.sFntSiz
            bBld(1) = o0PrfT.bFntB
            bUnd(1) = o0PrfT.bFntU
            bIta(1) = o0PrfT.bFntI
        End If

        '金額文字
        If bXta_PrfGet("金額文字") Then
            sSizRow(2) = o0PrfT.sSiz
            nTxtClr(2) = nXpv_Clr(o0PrfT.qClr)
            qKnd3(2) = o0PrfT.qFntNme
            If qKnd3(2) = "" Then qKnd3(2) = q2FntNme
            sFntSiz(2) = o0PrfT.sFntSiz
            bBld(2) = o0PrfT.bFntB
            bUnd(2) = o0PrfT.bFntU
            bIta(2) = o0PrfT.bFntI
        End If

        '請求金額文字
        If bXta_PrfGet("請求金額文字") Then
            ' The total has no width setting of its own. It is drawn with the amount column's
            ' width sSizRow(2).
            nTxtClr(3) = nXpv_Clr(o0PrfT.qClr)
            qKnd3(3) = o0PrfT.qFntNme
            If qKnd3(3) = "" Then qKnd3(3) = q2FntNme
            sFntSiz(3) = o0PrfT.sFntSiz
            bBld(3) = o0PrfT.bFntB
            bUnd(3) = o0PrfT.bFntU
            bIta(3) = o0PrfT.bFntI
        End If

        ' -1 means no background. A configured colour replaces it only when the setting's bNet
        ' flag is set.
        nBakClr(1) = -1
        nBakClr(2) = -1
        nBakClr(3) = -1

        '内訳背景色
        If bXta_PrfGet("内訳背景") Then
            If o0PrfT.bNet Then nBakClr(1) = nXpv_Clr(o0PrfT.qClr)
        End If

        '金額背景色
        If bXta_PrfGet("金額背景") Then
            If o0PrfT.bNet Then nBakClr(2) = nXpv_Clr(o0PrfT.qClr)
        End If

        '請求金額背景色
        If bXta_PrfGet("請求金額背景") Then
            If o0PrfT.bNet Then nBakClr(3) = nXpv_Clr(o0PrfT.qClr)
        End If

        For nRow = 1 To nHedMax
            qHedHei = "5:" & qTxtRow(nRow)

            Select Case nRow
                Case 2
                    qHedHei &= "  " & CurrentBill.qMnyNum                                           '数値文字列
                    q += qHedHei & vbCrLf
                Case nHedMax
                    q += qHedHei
                Case Else
                    q += qHedHei & vbCrLf
            End Select
        Next

        ' One column of 8 rows, total height sSizTtl × 8, with the column width passed as text.
        b0Dmy = bXpv_TblFraTxt(oXpd, 1, nHedMax, _
                               s2SttLft + sCoL, s2SttTop + sCoT, _
                               sSizTtl * nHedMax, _
                               sSizRow(1).ToString(), q, _
                               qKnd3(1), sFntSiz(1), nTxtClr(1), _
                               bBld(1), bUnd(1), bIta(1), _
                               nBakClr(1), nClrLin, s2LinInn, _
                               0, "")        '内訳

        qMinus = LocalWorkState.qPrnMinus
        qAddFront = LocalWorkState.qPrnPutFront
        qAddBack = LocalWorkState.qPrnPutBack

        ' Seven right-aligned amounts, each with a trailing space. The 項目金額合計請求書 format turns a
        ' zero into an empty cell (see qZzp_MnyFmt), so unused breakdown amounts print blank.
        q = "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMnyZan, qMinus, qAddFront, qAddBack) & " " & vbCrLf
        q += "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMnyOth, qMinus, qAddFront, qAddBack) & " " & vbCrLf
        q += "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMny3, qMinus, qAddFront, qAddBack) & " " & vbCrLf
        q += "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMny4, qMinus, qAddFront, qAddBack) & " " & vbCrLf
        q += "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMny5, qMinus, qAddFront, qAddBack) & " " & vbCrLf
        q += "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMny6, qMinus, qAddFront, qAddBack) & " " & vbCrLf
        q += "6:" & qZzp_MnyFmt("項目金額合計請求書", CurrentBill.jMny7, qMinus, qAddFront, qAddBack) & " "

        b0Dmy = bXpv_TblFraTxt(oXpd, 1, nHedMax, _
                               s2SttLft + sCoL + sSizRow(1), s2SttTop + sCoT, _
                               sSizTtl * nHedMax, _
                               sSizRow(2).ToString(), q, _
                               qKnd3(2), sFntSiz(2), nTxtClr(2), _
                               bBld(2), bUnd(2), bIta(2), _
                               nBakClr(2), nClrLin, s2LinInn, _
                               0, "")        '金額

        q = "6:" & qZzp_MnyFmt("項目金額", CurrentBill.jMnySum, qMinus, qAddFront, qAddBack) & " "

        ' Overlays row 8 of the amount column at top + sSizTtl × 7. With sSizTtl 6 the total spans
        ' 42 to 48 below the table top. The 項目金額 format prints a zero total as a formatted number
        ' rather than blank.
        b0Dmy = bXpv_TblFraTxt(oXpd, 1, 1, _
                               s2SttLft + sCoL + sSizRow(1), s2SttTop + sCoT + sSizTtl * (nHedMax - 1), _
                               sSizTtl, _
                               sSizRow(2).ToString(), q, _
                               qKnd3(3), sFntSiz(3), nTxtClr(3), _
                               bBld(3), bUnd(3), bIta(3), _
                               nBakClr(3), nClrLin, s2LinInn, _
                               0, "")        '請求金額

        ' The outer box spans both column widths and all 8 rows, drawn with the outer line width.
        b0Dmy = bXpv_Box(oXpd, _
                         s2SttLft + sCoL, s2SttTop + sCoT, _
                         sSizRow(1) + sSizRow(2), sSizTtl * nHedMax, _
                         nClrLin, -1, _
                         s2LinOut, _
                         0, "")            '外枠

    End Sub

    '体験版の刻印
    Private Sub aZzp_Exp(ByRef oXpd As C1PrintDocument)

        Dim q As String = ""

        ' Prints only when o1App.nKndApp is 0. It fills o0PrfT directly instead of fetching a
        ' setting, so whatever reads o0PrfT afterwards sees these values. qDat is set to the text
        ' of True for the data-flag check in aZzp_OutTxt, and bPge1 is cleared so every page it is
        ' called for gets the stamp.
        If o1App.nKndApp <> 0 Then Exit Sub

        o0PrfT.qDat = True.ToString()                                           'データ
        o0PrfT.bPge1 = False                                                    '１頁目対象

        o0PrfT.sCoL = 40!                                                       '座標左
        o0PrfT.sCoT = 40!                                                       '座標上

        o0PrfT.qClr = "255000255"                                               '文字色（設定値）
        o0PrfT.sFntSiz = 20!                                                    'フォントサイズ
        o0PrfT.bFntB = True                                                     '太字
        o0PrfT.bFntU = True                                                     '下線
        o0PrfT.bFntI = True                                                     '斜体

        q = "★ 『見積番』体験版 印字サンプル ★ "

        Call aZzp_OutTxt(oXpd, False, True, 0, False, q)

    End Sub

    '一覧の印刷
    Private Sub aZzp_Iti(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Prints the record list from ListForm.DataSheet, nDocS1 records per page. Each record
        ' takes three table lines of six cells, under an optional title, page number and heading
        ' block.
        Dim bPrn As Boolean = False                                             '印刷フラグ

        Dim nClmS As Integer = 0                                                '列数
        Dim nAllRowS As Integer = 0                                             '全データ数
        Dim nBakClr() As Integer                                                '背景色
        Dim nClr As Integer = 0                                                 '色
        Dim nCol As Integer = 0
        Dim nDocS1 As Integer = 0                                               '１頁に表示する書類数
        Dim nPge As Integer = 0                                                 '頁
        Dim nPgeS As Integer = 0                                                '全頁数
        Dim nInt As Integer = 0
        Dim nLen As Integer = 0

        Dim qClpCol As String                                                   'クリップボードデータ列
        Dim qHedA() As String                                                   '見出し
        Dim qPgeS As String
        Dim qPprSiz As String
        Dim qWrk As String

        Dim sCoWkLft As Single = 0!
        Dim sCoWkTop As Single = 0!
        Dim sCoL As Single = 0!                                                 '座標左
        Dim sCoT As Single = 0!                                                 '座標上
        Dim sPit As Single = 0!                                                 'ピッチ
        Dim sLwc As Single = 0!                                                 '全体幅
        Dim sRetY As Single = 0!                                                '座標（縦）

        qClpCol = ""
        qPgeS = ""
        qPprSiz = ""
        qWrk = ""

        ReDim nBakClr(3)

        With ListForm.DataSheet

            ' qHedA is indexed by spreadsheet column: captions for columns 3 to 19 come from
            ' zero-based header index nCol - 1. With Features.bBil off, column 6 is blanked here,
            ' and aZzp_ItiDat does the same for the data.
            nClmS = .MaxColumns

            nAllRowS = .MaxRows
            ReDim qHedA(nClmS + 1)                                              '配列数追加

            For nCol = 3 To 19
                qHedA(nCol) = .ColumnHeaders.Item(nCol - 1).Caption             '見出し
            Next

            If Features.bBil = False Then qHedA(6) = ""

        End With

        Call aXpv_Margin(oXpv, sCoL, sCoT, 0!, 0!, 0!, 0!)                      'マージンの取得

        If bXta_PrfGet("共通フォント名") Then q2FntNme = o0PrfT.qDat            '共通フォント名の取得
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        If bXta_PrfGet("用紙") Then                                             '用紙の取得
            Select Case n_Cchg(o0PrfT.qDat)
                Case 1 : qPprSiz = "Ａ５縦"
                Case 2 : qPprSiz = "Ａ５横"
                Case 4 : qPprSiz = "Ａ４横"
                Case 5 : qPprSiz = "Ａ３縦"
                Case 6 : qPprSiz = "Ａ３横"
                Case 7 : qPprSiz = "Ｂ５縦"
                Case 8 : qPprSiz = "Ｂ５横"
                Case 9 : qPprSiz = "Ｂ４縦"
                Case 10 : qPprSiz = "Ｂ４横"
                Case Else : qPprSiz = "Ａ４縦"
            End Select
        End If
        If qPprSiz = "" Then qPprSiz = "Ａ４縦"

        ' A missing, zero or negative records-per-page value becomes 10. This keeps the page count
        ' below from dividing by zero.
        If bXta_PrfGet("１ページ書類数") Then nDocS1 = n_Cchg(o0PrfT.qDat)
        If nDocS1 <= 0 Then nDocS1 = 10

        If bXta_PrfGet("明細外枠罫線") Then s2LinOut = sZzp_PenWid(o0PrfT.qDat)             '罫線太さの取得
        If bXta_PrfGet("明細内枠罫線") Then
            s2LinInn = sZzp_PenWid(o0PrfT.qDat)
            q0Dmy = o0PrfT.qDat
        End If

        If bXta_PrfGet("印刷開始座標") Then                                     '印刷開始座標の取得（座標設定値がある場合のみ）
            s2SttLft = sCoL + o0PrfT.sCoL
            s2SttTop = sCoT + o0PrfT.sCoT
        End If

        ' The first-line setting gives the table origin relative to the start offset, and the line
        ' colour for all boxes.
        If bXta_PrfGet("最初の行") Then                                         '行の座標
            sCoWkLft = o0PrfT.sCoL
            sCoWkTop = o0PrfT.sCoT
            nClr = nXpv_Clr(o0PrfT.qClr)
        End If

        ' sPit is one line's height. Each record and the heading block use three lines.
        If bXta_PrfGet("行間") Then sPit = o0PrfT.sSiz                          'ピッチの取得

        ' Index 1 is the odd-row background, index 2 the even-row one, and -1 means none.
        nBakClr(1) = -1
        nBakClr(2) = -1
        If bXta_PrfGet("奇数行背景") Then                                       '背景色の取得（奇数行）
            If o0PrfT.bNet Then nBakClr(1) = nXpv_Clr(o0PrfT.qClr)
        End If
        If bXta_PrfGet("偶数行背景") Then                                       '　〃（偶数行）
            If o0PrfT.bNet Then nBakClr(2) = nXpv_Clr(o0PrfT.qClr)
        End If

        '列幅
        If bXta_PrfGet("１列目") Then                                           '１列目
            qClpCol = o0PrfT.sSiz & vbTab
            sLwc = o0PrfT.sSiz
        End If

        If bXta_PrfGet("２列目") Then                                           '２列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sLwc += o0PrfT.sSiz
        End If

        If bXta_PrfGet("３列目") Then                                           '３列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sLwc += o0PrfT.sSiz
        End If

        If bXta_PrfGet("４列目") Then                                           '４列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sLwc += o0PrfT.sSiz
        End If

        If bXta_PrfGet("５列目") Then                                           '５列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sLwc += o0PrfT.sSiz
        End If

        If bXta_PrfGet("６列目") Then                                           '６列目
            qClpCol &= o0PrfT.sSiz
            sLwc += o0PrfT.sSiz
        End If

        ' StartPage is clamped to 1 through the row count and nEnd down to the row count, written
        ' back to Settings. With an empty sheet StartPage ends at 0.
        If Settings.StartPage < 1 Then Settings.StartPage = 1                   '開始データ
        If Settings.StartPage > nAllRowS Then Settings.StartPage = nAllRowS

        If Settings.nEnd > nAllRowS Then Settings.nEnd = nAllRowS               '終了データ

        ' Example: StartPage 3, nEnd 25, nDocS1 10 gives 23 records. 23 \ 10 = 2 and the remainder
        ' 3 adds a page, so nPgeS is 3 and the page suffix is /3. If nEnd is below StartPage the
        ' count is 0 or less and no page is drawn.
        nPgeS = (Settings.nEnd - Settings.StartPage + 1) \ nDocS1               '全頁数
        If (Settings.nEnd - Settings.StartPage + 1) Mod nDocS1 > 0 Then nPgeS += 1     '端数処理

        qPgeS = "/" & nPgeS.ToString()

        bPrn = True
        Call aXpv_Ini(oXpd, bPrn, LocalWorkState.bChkPaper, qPprSiz)                                '帳票の初期化

        With oXpd
            .StartDoc()

            '用紙幅
            s2PprWid = 0!
            qWrk = .PageLayout.PageSettings.Width.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprWid = s_Cchg(qWrk)
            End If
            If s2PprWid <= 0 Then s2PprWid = 999

            '用紙高さ
            s2PprHei = 0!
            qWrk = .PageLayout.PageSettings.Height.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprHei = s_Cchg(qWrk)
            End If
            If s2PprHei <= 0 Then s2PprHei = 999

            nInt = Settings.StartPage - 1

            '印刷データの取得
            For nPge = 1 To nPgeS                                                                   '印刷頁

                ' Each page starts at the first-line top. aZzp_ItiTtl and aZzp_ItiDat move sRetY
                ' down as they draw, and the outer box then spans from that top to the final
                ' sRetY.
                sRetY = sCoWkTop

                Call aZzp_ItiTtl(oXpd, nClr, sCoWkLft, sLwc, sPit, _
                                 nPge, nPgeS, qPgeS, qClpCol, _
                                 qHedA, sRetY)                                                      '見出し行

                Call aZzp_ItiDat(oXpd, nDocS1, nClr, sCoWkLft, sLwc, sPit, _
                                 nPge, qClpCol, nBakClr, sRetY)                                     'データ行

                b0Dmy = bXpv_Box(oXpd, _
                                 s2SttLft + sCoWkLft, s2SttTop + sCoWkTop, _
                                 sLwc, sRetY - sCoWkTop, _
                                 nClr, -1, s2LinOut, 0, "")                                         '外枠

                Call aZzp_Exp(oXpd)                                                                 '体験版の刻印

                ' No NewPage follows the last page, so the document holds nPgeS pages unless
                ' drawing overflows.
                If nPge >= nPgeS Then Exit For                                                      'データ終了

                '改頁処理
                oXpd.NewPage()

            Next nPge

            nRetPgeS = nPgeS                                                                        '頁数

            .EndDoc()

        End With

    End Sub

    '一覧 行
    Private Sub aZzp_ItiDat(ByRef oXpd As C1PrintDocument, _
                            ByVal nDocS1 As Integer, _
                            ByVal nClrLin As Integer, _
                            ByVal sCoL As Single, _
                            ByVal sWid As Single, _
                            ByVal sPit As Single, _
                            ByVal nPge As Integer, _
                            ByVal qClpCol As String, _
                            ByVal nBakClrA() As Integer, _
                            ByRef sRetY As Single)

        ' Draws the records of one list page. Page p shows rows StartPage + nDocS1 × (p - 1) and
        ' the next nDocS1 - 1 rows, cut at Settings.nEnd. Example: StartPage 3, nDocS1 10: page 2
        ' shows rows 13 to 22, and page 3 shows 23 to 32 cut to 25.
        Dim bChg As Boolean = False                                             'YN

        Dim nBakClr As Integer = 0                                              '背景色

        Dim nClm As Integer = 0

        Dim nDsp As Integer = 0                                                 '行番号
        Dim nDsp2 As Integer = 0                                                '行終了
        Dim nDsp1 As Integer = 0                                                '行開始
        Dim nInt As Integer

        Dim qTxt As String = ""                                                 '文字列
        Dim qHedA() As String
        Dim qFntNme As String = ""                                              'フォント名

        nDsp1 = Settings.StartPage + nDocS1 * (nPge - 1)                        '開始行
        nDsp2 = nDsp1 + nDocS1 - 1                                              '終了行

        If nDsp2 > Settings.nEnd Then nDsp2 = Settings.nEnd

        ' Every row uses the font, size, colour and flags of the データ setting held in o0PrfT.
        ' Nothing inside the loop fetches another setting, so the record stays the same for all
        ' rows. Without the setting no rows are drawn and sRetY stays put.
        If bXta_PrfGet("データ") Then
            For nDsp = nDsp1 To nDsp2

                With ListForm.DataSheet

                    ' Each cell is read by moving the sheet's CellPosition to zero-based column
                    ' nClm - 1 and row nDsp - 1, then taking CellText. The sheet's current cell is
                    ' left on the last cell read.
                    ReDim qHedA(.MaxColumns + 1)
                    For nClm = 3 To 19
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nClm - 1, nDsp - 1)
                        qHedA(nClm) = .CellText
                    Next

                    If Features.bBil = False Then qHedA(6) = ""

                End With

                '１行目
                qTxt = "4:【 " & nDsp.ToString() & " 】" & vbTab & _
                       "4:" & qHedA(3) & vbTab & _
                       "5:" & qHedA(9) & vbTab & _
                       "4:" & qHedA(10) & vbTab & _
                       "5:" & qHedA(13) & vbTab & _
                       "6:" & qHedA(16) & vbCrLf

                '２行目
                qTxt &= "4:" & qHedA(6) & vbTab & _
                        "4:" & qHedA(4) & vbTab & _
                        "5:" & qHedA(7) & vbTab & _
                        "4:" & qHedA(11) & vbTab & _
                        "5:" & qHedA(14) & vbTab & _
                        "6:" & qHedA(17) & vbCrLf

                '３行目
                qTxt &= "5:" & qHedA(19) & vbTab & _
                        "4:" & qHedA(5) & vbTab & _
                        "5:" & qHedA(8) & vbTab & _
                        "4:" & qHedA(12) & vbTab & _
                        "6:" & qHedA(15) & vbTab & _
                        "6:" & qHedA(18) & vbCrLf

                ' The parity of the absolute row number picks the background, so shading stays
                ' consistent across pages. Odd rows use index 1.
                nInt = nDsp Mod 2
                If nInt = 1 Then                                                '背景色の取得
                    nBakClr = nBakClrA(1)
                Else
                    nBakClr = nBakClrA(2)
                End If

                qFntNme = o0PrfT.qFntNme
                If qFntNme = "" Then qFntNme = q2FntNme

                ' Six columns by three lines, with total height sPit × 3 and the shared column
                ' width list. sRetY then moves down by the same amount.
                b0Dmy = bXpv_TblFraTxt(oXpd, 6, 3, _
                                       s2SttLft + sCoL, s2SttTop + sRetY, _
                                       sPit * 3!, _
                                       qClpCol, qTxt, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                       o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                       nBakClr, nClrLin, s2LinInn, _
                                       0, "")

                sRetY = sRetY + sPit * 3!

            Next nDsp

        End If

    End Sub

    ''' <summary>
    ''' Prints the per-page title, the page number and the three-line column heading. It moves sRetY
    ''' down by three lines only when the heading block is drawn.
    ''' </summary>
    Private Sub aZzp_ItiTtl(ByRef oXpd As C1PrintDocument, _
                            ByVal nClrLin As Integer, _
                            ByVal sCoL As Single, _
                            ByVal sWid As Single, _
                            ByVal sPit As Single, _
                            ByVal nPge As Integer, _
                            ByVal nPgeS As Integer, _
                            ByVal qPgeS As String, _
                            ByVal qClpCol As String, _
                            ByVal qHedA() As String, _
                            ByRef sRetY As Single)

        Dim bFmt2 As Boolean = False                                            '書式２
        Dim nBakClr As Integer = 0                                              '背景色

        Dim q1 As String = ""                                                   '見出し
        Dim q2 As String = ""                                                   'フォント名
        Dim q As String = ""

        If bXta_PrfGet("タイトル文字") Then
            ' The title names the current group number and its entry in GroupNames.
            q = "【 一 覧 （グループ(" & o1App.nGrpNow.ToString() & _
                ")：" & GroupNames(o1App.nGrpNow) & "） 】"
            Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , q)        '標題
        End If

        ' Page text: value 1 always prints Page: p/n, value 2 only when there is more than one
        ' page, and other values print an empty string. bCtl stays False, so only the setting's
        ' existence matters.
        If bXta_PrfGet("ページ") Then                    '頁
            q = ""
            Select Case n_Cchg(o0PrfT.qDat)
                Case 1
                    q = "Page: " & nPge.ToString() & qPgeS
                Case 2
                    If nPgeS > 1 Then q = "Page: " & nPge.ToString() & qPgeS
            End Select
            Call aZzp_OutTxt(oXpd, bFmt2, , , , q)          '頁
        End If

        nBakClr = -1
        If bXta_PrfGet("見出し背景") Then                  '見出し背景色
            If o0PrfT.bNet Then nBakClr = nXpv_Clr(o0PrfT.qClr)
        End If

        If bXta_PrfGet("見出し") Then                    '見出し
            ' A false data flag on 見出し skips the heading block entirely and leaves sRetY
            ' unchanged. The GoTo lands at the end of the method.
            If b_Cchg(o0PrfT.qDat) = False Then GoTo TTL_RTN

            ' The cells follow aZzp_ItiDat's order with every caption centred, so each caption
            ' sits above its value. Changing one layout needs the same change in the other.
            q1 = "5:【行】" & vbTab & _
                 "5:" & qHedA(3) & vbTab & _
                 "5:" & qHedA(9) & vbTab & _
                 "5:" & qHedA(10) & vbTab & _
                 "5:" & qHedA(13) & vbTab & _
                 "5:" & qHedA(16) & vbCrLf
            q1 &= "5:" & qHedA(6) & vbTab & _
                  "5:" & qHedA(4) & vbTab & _
                  "5:" & qHedA(7) & vbTab & _
                  "5:" & qHedA(11) & vbTab & _
                  "5:" & qHedA(14) & vbTab & _
                  "5:" & qHedA(17) & vbCrLf
            q1 &= "5:" & qHedA(19) & vbTab & _
                  "5:" & qHedA(5) & vbTab & _
                  "5:" & qHedA(8) & vbTab & _
                  "5:" & qHedA(12) & vbTab & _
                  "5:" & qHedA(15) & vbTab & _
                  "5:" & qHedA(18) & vbCrLf

            q2 = o0PrfT.qFntNme
            If q2 = "" Then q2 = q2FntNme

            b0Dmy = bXpv_TblFraTxt(oXpd, 6, 3, _
                                   s2SttLft + sCoL, s2SttTop + sRetY, _
                                   sPit * 3!, _
                                   qClpCol, q1, q2, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                   o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                   nBakClr, nClrLin, s2LinInn, _
                                   0, "")

            ' A box in the outer line width around the heading block. Its width is the sum of the
            ' column widths.
            b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, s2SttTop + sRetY, sWid, sPit * 3!, nClrLin, _
                             -1, s2LinOut, 0, "")

            sRetY = sRetY + sPit * 3!

        End If

TTL_RTN:

    End Sub

    '書類名
    Private Sub aZzp_OutAaoNme(ByRef oXpd As C1PrintDocument, _
                               ByVal bFmt2 As Boolean, _
                               ByVal nPge As Integer, _
                               ByVal qNme As String)

        ' Prints the document name inside the rectangle of the 印刷書類名背景 setting, with font and
        ' flags from 印刷書類名文字. The background setting is fetched first because it supplies the
        ' rectangle, then the text setting replaces o0PrfT.
        Dim nBakClr As Integer = 0                                              '背景色
        Dim nTxtClr As Integer = 0                                              '文字色

        Dim nFrom As Integer = 0

        Dim qFntNme As String                                                   'フォント名

        Dim sCoB As Single = 0!                                                 '座標下
        Dim sCoL As Single = 0!                                                 '座標左
        Dim sCoR As Single = 0!                                                 '座標右
        Dim sCoT As Single = 0!                                                 '座標上
        Dim sFntSiz As Single = 0!                                              'フォントサイズ

        qFntNme = ""

        ' nFrom is the number of the first page: 0 in the separated form (bFmt2), whose page 0 is
        ' the cover, and 1 otherwise. A first-page-only setting prints only while nPge is at most
        ' nFrom.
        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        '印刷書類名背景色の取得
        If bXta_PrfGet("印刷書類名背景") Then
            ' Without 印刷書類名背景 the rectangle is 0 wide and tall and the colour stays 0.
            If o0PrfT.bNet Then nBakClr = nXpv_Clr(o0PrfT.qClr)
            sCoL = o0PrfT.sCoL
            sCoT = o0PrfT.sCoT
            sCoR = o0PrfT.sCoR
            sCoB = o0PrfT.sCoB
        End If

        '印刷書類名文字の取得
        If bXta_PrfGet("印刷書類名文字") Then
            If b_Cchg(o0PrfT.qDat) = False Then GoTo TTL_RTN
            If o0PrfT.bPge1 And nPge > nFrom Then GoTo TTL_RTN
            If o0PrfT.qFntNme <> "" Then
                qFntNme = o0PrfT.qFntNme
            Else
                qFntNme = q2FntNme
            End If

            ' A font size of zero or less in the setting falls back to 10.
            If o0PrfT.sFntSiz > 0 Then
                sFntSiz = o0PrfT.sFntSiz
            Else
                sFntSiz = 10
            End If

            nTxtClr = nXpv_Clr(o0PrfT.qClr)

            ' One cell sized to the background rectangle. Example: sCoL 20, sCoR 120, sCoT 10,
            ' sCoB 22 give a 100 × 12 cell. The line colour equals the background colour and the
            ' line width is 0.
            b0Dmy = bXpv_TblFraTxt(oXpd, 1, 1, _
                                   s2SttLft + sCoL, s2SttTop + sCoT, _
                                   sCoB - sCoT, _
                                   (sCoR - sCoL).ToString(), _
                                   "5:" & qNme, qFntNme, sFntSiz, nTxtClr, _
                                   o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                   nBakClr, nBakClr, 0!, _
                                   0, "")

        End If

TTL_RTN:

    End Sub

    '金額欄
    Private Sub aZzp_OutAaoPut(ByRef oXpd As C1PrintDocument, _
                               ByVal bFmt2 As Boolean, _
                               ByVal nPge As Integer, _
                               ByVal nTaxKnd As Integer, _
                               ByVal nFraKnd As Integer, _
                               ByVal nFraMny As Integer, _
                               ByVal dRteTax As Double, _
                               ByVal jSumInc As Decimal, _
                               ByVal jSumNon As Decimal, _
                               ByVal jSumTax As Decimal)

        ' Prints the document's amount line from the included, excluded and tax sums. Styles 1 to
        ' 15 and 22 to 27 build one text line, and styles 16 to 21 and 28 to 31 draw a small
        ' bordered table. Other style values print nothing. The label depends on the document
        ' kind, and some CustomerName values take paths of their own.
        Dim bFnt_B As Boolean = False
        Dim bFnt_I As Boolean = False
        Dim bFnt_U As Boolean = False

        Dim nBakClr As Integer = 0                                              '背景色
        Dim nTxtClr As Integer = 0                                              '文字色
        Dim nClrLin As Integer = 0                                              '罫線色
        Dim nClmS As Integer = 0                                                '列数
        Dim nFrom As Integer = 0
        Dim nPutStyle As Integer = 0
        Dim nInt As Integer = 0

        Dim qClpRow As String                                                   '列幅
        Dim qClpCol As String                                                   '文字列
        Dim qFntNme As String
        Dim qHedFnt As String                                                   '見出しフォント名
        Dim qKnd As String                                                      '書類種類
        Dim qMinus As String
        Dim qMnyInc As String
        Dim qMnyNon As String
        Dim qMnyTax As String
        Dim qPut As String
        Dim qAddBack As String                                                  '後加算記号
        Dim qAddFront As String                                                 '前加算記号
        Dim qTxt1 As String
        Dim qTxt2 As String
        Dim qTxt3 As String

        Dim sFntSiz As Single = 0!                                              'フォントサイズ
        Dim sCoWk As Single = 0!                                                '見出し高さ
        Dim sSizClm As Single = 0!                                              '１列あたりのサイズ

        qClpRow = ""
        qClpCol = ""
        qFntNme = ""
        qHedFnt = ""
        qKnd = ""
        qMinus = ""
        qMnyInc = ""
        qMnyNon = ""
        qMnyTax = ""
        qPut = ""
        qAddBack = ""
        qAddFront = ""
        qTxt1 = ""
        qTxt2 = ""
        qTxt3 = ""

        qMinus = LocalWorkState.qPrnMinus                                       'マイナス
        qAddFront = LocalWorkState.qPrnPutFront
        qAddBack = LocalWorkState.qPrnPutBack
        nPutStyle = LocalWorkState.nCboPutStyle                                 '金額出力形式

        qTxt3 = LocalWorkState.qPrnSumInc
        qTxt1 = LocalWorkState.qPrnSumNon
        qTxt2 = LocalWorkState.qPrnSumTax

        ' The bill (-3) formats amounts as 項目金額, which uses Header's digits and comma flag. Other
        ' kinds use 書類金額 from the detail format sheet, except one CustomerName value that has its
        ' own format.
        Select Case Settings.nKndDoc
            Case -3
                qKnd = "項目金額"
            Case Else
                Select Case CustomerName
                    Case "zallatro" : qKnd = "カスタマイズ開発"
                    Case Else : qKnd = "書類金額"
                End Select
        End Select

        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        ' For one CustomerName, an estimate (kind 1) whose excluded sum is 0 prints a fixed text
        ' at the amount position instead of amounts, then stops. The setting's data and first-page
        ' flags are checked only when the setting exists.
        Select Case CustomerName
            Case "miteno"
                If Settings.nKndDoc = 1 And jSumNon = 0 Then
                    If bXta_PrfGet("提示金額") Then
                        If b_Cchg(o0PrfT.qDat) = False Then GoTo BLK_RTN
                        If o0PrfT.bPge1 And nPge > nFrom Then GoTo BLK_RTN
                    End If

                    qPut = "単価見積"
                    Call aZzp_OutTxt(oXpd, bFmt2, , , , qPut)

                    GoTo BLK_RTN

                End If
        End Select

        Call aZzc_PutFra(nTaxKnd, nFraKnd, nFraMny, dRteTax, jSumInc, jSumNon, jSumTax)

        ' The heading height sCoWk and the heading style come from 提示金額見出し文字. Only the table
        ' styles use them.
        If bXta_PrfGet("提示金額見出し文字") Then                               '提示金額見出し文字
            sCoWk = o0PrfT.sSiz
            nTxtClr = nXpv_Clr(o0PrfT.qClr)
            qHedFnt = o0PrfT.qFntNme
            If qHedFnt = "" Then qHedFnt = q2FntNme
            sFntSiz = o0PrfT.sFntSiz
            bFnt_B = o0PrfT.bFntB
            bFnt_U = o0PrfT.bFntU
            bFnt_I = o0PrfT.bFntI
        End If

        nBakClr = -1
        If bXta_PrfGet("提示金額見出し背景") Then                               '提示金額見出し背景
            If o0PrfT.bNet Then nBakClr = nXpv_Clr(o0PrfT.qClr)
        End If

        ' From here o0PrfT holds 提示金額. The table branch reads its rectangle, line width (sSiz) and
        ' colours from it, and no other setting is fetched in between.
        If bXta_PrfGet("提示金額") Then

            ' Kinds 1 to 9 and -3 pick their label. Any other kind leaves qPut empty, and the
            ' blank check below ends the method.
            Select Case Settings.nKndDoc
                Case 1 : qPut = LocalWorkState.qPrnPutMit
                Case 2 : qPut = LocalWorkState.qPrnPutUke
                Case 3 : qPut = LocalWorkState.PrintPutNou
                Case 4 : qPut = LocalWorkState.qPrnPutSei
                Case 5 : qPut = LocalWorkState.qPrnPutRyo
                Case 6 : qPut = LocalWorkState.qPrnPutTyu
                Case 7 : qPut = LocalWorkState.PrintPutZyu
                Case 8 : qPut = LocalWorkState.qPrnPutKen
                Case 9 : qPut = LocalWorkState.qPrnPutSta
                Case -3 : qPut = LocalWorkState.qPrnPutSei                          '請求
            End Select

            If b_Cchg(o0PrfT.qDat) = False Then GoTo BLK_RTN
            If o0PrfT.bPge1 And nPge > nFrom Then GoTo BLK_RTN
            ' A label made only of trailing spaces counts as blank and prints nothing.
            If qPut.TrimEnd = "" Then GoTo BLK_RTN

            Select Case CustomerName
                ' For one CustomerName, an estimate shows only the excluded amount followed by
                ' （税抜）, then stops.
                Case "mimeza"
                    If Settings.nKndDoc = 1 Then
                        qMnyNon = qZzp_MnyFmt(qKnd, jSumNon, qMinus, qAddFront, qAddBack)
                        qPut = qPut & qMnyNon & "（税抜）"
                        Call aZzp_OutTxt(oXpd, bFmt2, , , , qPut)
                        GoTo BLK_RTN
                    End If

                ' For another CustomerName, the figures from CalculateTaxFigures are added to the
                ' sums: nZ(1) to included, nZ(2) to excluded, nZ(3) to tax. The rate is divided by
                ' 100 first. The sums are ByVal, so only the printed values change.
                Case "長内重機サービス"
                    Dim nZ(4) As Decimal

                    Call CalculateTaxFigures(nTaxKnd, nXta_Cbo(FormatForm.GeneralSheet, 1, 7), j_Cchg((dRteTax / 100).ToString()), nZ)        '消費税計算

                    jSumInc += nZ(1)
                    jSumNon += nZ(2)
                    jSumTax += nZ(3)

            End Select

            '金額書式
            Select Case nPutStyle

                ' All three sums are formatted with the same kind and symbols, and the style
                ' decides what follows the label. Example: style 10 with label L gives L, the
                ' included amount, then （本体価格 excluded、税 tax）. Styles 22 to 27 lead with the
                ' excluded amount instead.
                Case 1 To 15, 22 To 27                                                     '基本形

                    qMnyInc = qZzp_MnyFmt(qKnd, jSumInc, qMinus, qAddFront, qAddBack)
                    qMnyNon = qZzp_MnyFmt(qKnd, jSumNon, qMinus, qAddFront, qAddBack)
                    qMnyTax = qZzp_MnyFmt(qKnd, jSumTax, qMinus, qAddFront, qAddBack)

                    Select Case nPutStyle
                        Case 1 : qPut = qPut & qMnyInc
                        Case 2 : qPut = qPut & qMnyInc & "（税込）"
                        Case 3 : qPut = qPut & qMnyInc & "（消費税込）"
                        Case 4 : qPut = qPut & qMnyInc & "（消費税等込）"
                        Case 5 : qPut = qPut & qMnyInc & "（本体価格 " & qMnyNon & "）"
                        Case 6 : qPut = qPut & qMnyInc & "（税抜価格 " & qMnyNon & "）"
                        Case 7 : qPut = qPut & qMnyInc & "（うち税 " & qMnyTax & "）"
                        Case 8 : qPut = qPut & qMnyInc & "（うち消費税 " & qMnyTax & "）"
                        Case 9 : qPut = qPut & qMnyInc & "（うち消費税等 " & qMnyTax & "）"
                        Case 10 : qPut = qPut & qMnyInc & "（本体価格 " & qMnyNon & "、税 " & qMnyTax & "）"
                        Case 11 : qPut = qPut & qMnyInc & "（本体価格 " & qMnyNon & "、消費税 " & qMnyTax & "）"
                        Case 12 : qPut = qPut & qMnyInc & "（本体価格 " & qMnyNon & "、消費税等 " & qMnyTax & "）"
                        Case 13 : qPut = qPut & qMnyInc & "（税抜価格 " & qMnyNon & "、税 " & qMnyTax & "）"
                        Case 14 : qPut = qPut & qMnyInc & "（税抜価格 " & qMnyNon & "、消費税 " & qMnyTax & "）"
                        Case 15 : qPut = qPut & qMnyInc & "（税抜価格 " & qMnyNon & "、消費税等 " & qMnyTax & "）"
                        Case 22 : qPut = qPut & qMnyNon
                        Case 23 : qPut = qPut & qMnyNon & "（税抜）"
                        Case 24 : qPut = qPut & qMnyNon & "（税込価格 " & qMnyInc & "）"
                        Case 25 : qPut = qPut & qMnyNon & "（税込価格 " & qMnyInc & "、税 " & qMnyTax & "）"
                        Case 26 : qPut = qPut & qMnyNon & "（税込価格 " & qMnyInc & "、消費税 " & qMnyTax & "）"
                        Case 27 : qPut = qPut & qMnyNon & "（税込価格 " & qMnyInc & "、消費税等 " & qMnyTax & "）"
                    End Select

                    ' Printed with bCtl False because the data and first-page flags were already
                    ' checked above.
                    Call aZzp_OutTxt(oXpd, bFmt2, , , , qPut)        '提示行

                Case 16 To 21, 28 To 31                                                    '表形式

                    ' The table's line colour is the 提示金額 setting's colour, which the amount text
                    ' below also uses.
                    nClrLin = nXpv_Clr(o0PrfT.qClr)

                    Select Case nPutStyle
                        ' Every style that reaches this branch sets nClmS to 1, 2 or 3, so the
                        ' division below never uses 0.
                        Case 16, 17, 28, 29 : nClmS = 3
                        Case 18, 19, 30, 31 : nClmS = 2
                        Case 20, 21 : nClmS = 1
                    End Select

                    '列幅
                    sSizClm = (o0PrfT.sCoR - o0PrfT.sCoL) / nClmS                       '１列あたりのサイズ
                    For nInt = 1 To nClmS
                        qClpRow &= sSizClm.ToString() & vbTab
                    Next

                    '見出し行
                    Select Case nPutStyle
                        ' The caption order of each style matches the amount order built further
                        ' down, so each caption heads its amount.
                        Case 16 : qClpCol = "5:" & LocalWorkState.qPrnSumInc & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumNon & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumTax

                        Case 17 : qClpCol = "5:" & LocalWorkState.qPrnSumInc & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumTax & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumNon

                        Case 18 : qClpCol = "5:" & LocalWorkState.qPrnSumInc & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumNon

                        Case 19 : qClpCol = "5:" & LocalWorkState.qPrnSumInc & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumTax

                        Case 20 : qClpCol = "5:" & LocalWorkState.qPrnSumInc

                        Case 21 : qClpCol = "5:" & LocalWorkState.qPrnSumNon

                        Case 28 : qClpCol = "5:" & LocalWorkState.qPrnSumNon & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumTax & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumInc

                        Case 29 : qClpCol = "5:" & LocalWorkState.qPrnSumNon & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumInc & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumTax

                        Case 30 : qClpCol = "5:" & LocalWorkState.qPrnSumNon & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumInc

                        Case 31 : qClpCol = "5:" & LocalWorkState.qPrnSumNon & vbTab & _
                                            "5:" & LocalWorkState.qPrnSumTax
                    End Select

                    '枠
                    b0Dmy = bXpv_TblFraTxt(oXpd, nClmS, 1, _
                                           s2SttLft + o0PrfT.sCoL, s2SttTop + o0PrfT.sCoT, _
                                           o0PrfT.sCoB - o0PrfT.sCoT, _
                                           qClpRow, "", _
                                           "ＭＳ Ｐゴシック", 10!, 0, _
                                           False, False, False, _
                                           -1, nClrLin, o0PrfT.sSiz, _
                                           0, "")

                    '見出し
                    b0Dmy = bXpv_TblFraTxt(oXpd, nClmS, 1, _
                                           s2SttLft + o0PrfT.sCoL, s2SttTop + o0PrfT.sCoT, _
                                           sCoWk, _
                                           qClpRow, qClpCol, qHedFnt, sFntSiz, nTxtClr, _
                                           bFnt_B, bFnt_U, bFnt_I, _
                                           nBakClr, nClrLin, o0PrfT.sSiz, _
                                           0, "")

                    '金額
                    qMnyInc = qZzp_MnyFmt(qKnd, jSumInc, qMinus, qAddFront, qAddBack)
                    qMnyNon = qZzp_MnyFmt(qKnd, jSumNon, qMinus, qAddFront, qAddBack)
                    qMnyTax = qZzp_MnyFmt(qKnd, jSumTax, qMinus, qAddFront, qAddBack)
                    Select Case nPutStyle
                        ' The same cell order as the captions above, with every amount
                        ' right-aligned.
                        Case 16 : qClpCol = "6:" & qMnyInc & vbTab & _
                                            "6:" & qMnyNon & vbTab & _
                                            "6:" & qMnyTax

                        Case 17 : qClpCol = "6:" & qMnyInc & vbTab & _
                                            "6:" & qMnyTax & vbTab & _
                                            "6:" & qMnyNon

                        Case 18 : qClpCol = "6:" & qMnyInc & vbTab & _
                                            "6:" & qMnyNon

                        Case 19 : qClpCol = "6:" & qMnyInc & vbTab & _
                                            "6:" & qMnyTax

                        Case 20 : qClpCol = "6:" & qMnyInc

                        Case 21 : qClpCol = "6:" & qMnyNon

                        Case 28 : qClpCol = "6:" & qMnyNon & vbTab & _
                                            "6:" & qMnyTax & vbTab & _
                                            "6:" & qMnyInc

                        Case 29 : qClpCol = "6:" & qMnyNon & vbTab & _
                                            "6:" & qMnyInc & vbTab & _
                                            "6:" & qMnyTax

                        Case 30 : qClpCol = "6:" & qMnyNon & vbTab & _
                                            "6:" & qMnyInc

                        Case 31 : qClpCol = "6:" & qMnyNon & vbTab & _
                                            "6:" & qMnyTax
                    End Select

                    qFntNme = o0PrfT.qFntNme
                    If qFntNme = "" Then qFntNme = q2FntNme
                    b0Dmy = bXpv_TblFraTxt(oXpd, nClmS, 1, _
                                           s2SttLft + o0PrfT.sCoL, s2SttTop + sCoWk + o0PrfT.sCoT, _
                                           o0PrfT.sCoB - o0PrfT.sCoT - sCoWk, _
                                           qClpRow, qClpCol, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                           o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                           -1, nClrLin, 0!, _
                                           0, "")

            End Select

        End If

BLK_RTN:

    End Sub

    '印鑑枠
    Private Sub aZzp_OutAaoStamp(ByRef oXpd As C1PrintDocument, _
                                 ByVal bFmt2 As Boolean, _
                                 ByVal nPge As Integer)

        ' Draws the row of stamp boxes: nCboStampS equal columns over the 印鑑枠 rectangle, an empty
        ' bordered frame of full height, then an optional heading row across the top. Five
        ' captions are always built, while the column count passed is nCboStampS.
        Dim nColClr As Integer = 0                                              '見出し背景色
        Dim nFntClr As Integer = 0                                              '文字色
        Dim nTxtClr As Integer = 0                                              '罫線色
        Dim nFrom As Integer = 0                                                '頁開始
        Dim nInt As Integer = 0

        Dim qClpRow As String                                                   '列幅
        Dim qTxt As String                                                      '見出し
        Dim qClr As String                                                      '色（設定値）
        Dim qFntNme As String                                                   'フォント名

        Dim sCoB As Single = 0!                                                 '座標下
        Dim sCoL As Single = 0!                                                 '座標左
        Dim sCoR As Single = 0!                                                 '座標右
        Dim sCoT As Single = 0!                                                 '座標上
        Dim sFntSiz As Single = 0!                                              'フォントサイズ
        Dim sLin As Single = 0!                                                 '罫線の太さ
        Dim sPit As Single = 0!                                                 '列幅

        qClr = ""
        qClpRow = ""
        qTxt = ""
        qFntNme = ""

        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        ' The heading background is -1 (none) unless 印鑑枠見出し背景 sets bNet.
        nColClr = -1
        If bXta_PrfGet("印鑑枠見出し背景") Then                                 '印鑑枠見出し背景
            If o0PrfT.bNet Then nColClr = nXpv_Clr(o0PrfT.qClr)
        End If

        ' A false data flag, or a first-page-only setting on a later page, ends the method before
        ' anything is drawn. Without the 印鑑枠 setting, the rectangle, line width and colour text
        ' stay 0 or empty.
        If bXta_PrfGet("印鑑枠") Then                                           '印鑑枠
            If b_Cchg(o0PrfT.qDat) = False Then GoTo STP_RTN
            If o0PrfT.bPge1 And nPge > nFrom Then GoTo STP_RTN

            sCoL = o0PrfT.sCoL
            sCoT = o0PrfT.sCoT
            sCoR = o0PrfT.sCoR
            sCoB = o0PrfT.sCoB

            sLin = o0PrfT.sSiz
            qClr = o0PrfT.qClr

        End If

        nTxtClr = nXpv_Clr(qClr)

        '列幅
        sPit = (sCoR - sCoL) / LocalWorkState.nCboStampS

        For nInt = 1 To LocalWorkState.nCboStampS
            qClpRow &= sPit.ToString() & vbTab
        Next

        '見出し
        qTxt = "5:" & LocalWorkState.qPrnStampHed1 & vbTab & _
               "5:" & LocalWorkState.qPrnStampHed2 & vbTab & _
               "5:" & LocalWorkState.qPrnStampHed3 & vbTab & _
               "5:" & LocalWorkState.qPrnStampHed4 & vbTab & _
               "5:" & LocalWorkState.qPrnStampHed5

        ' The frame has no text, so its font arguments only satisfy the call. Its height is the
        ' full rectangle height.
        b0Dmy = bXpv_TblFraTxt(oXpd, LocalWorkState.nCboStampS, 1, _
                               s2SttLft + sCoL, s2SttTop + sCoT, _
                               sCoB - sCoT, _
                               qClpRow, "", "ＭＳ Ｐゴシック", 10!, 0, False, False, False, -1, nTxtClr, sLin, 0, "")

        If bXta_PrfGet("印鑑枠見出し文字") Then                                 '印鑑枠見出し文字
            If b_Cchg(o0PrfT.qDat) = False Then GoTo STP_RTN

            If o0PrfT.qFntNme <> "" Then
                qFntNme = o0PrfT.qFntNme
            Else
                qFntNme = q2FntNme
            End If

            If o0PrfT.sFntSiz > 0 Then
                sFntSiz = o0PrfT.sFntSiz
            Else
                sFntSiz = 10
            End If

            nFntClr = nXpv_Clr(o0PrfT.qClr)

            ' The heading row is as tall as the heading setting's sSiz and uses the same column
            ' widths. Line colour and width come from 印鑑枠, captured before o0PrfT was replaced.
            b0Dmy = bXpv_TblFraTxt(oXpd, LocalWorkState.nCboStampS, 1, _
                                   s2SttLft + sCoL, s2SttTop + sCoT, _
                                   o0PrfT.sSiz, _
                                   qClpRow, qTxt, qFntNme, sFntSiz, nFntClr, o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                   nColClr, nTxtClr, sLin, 0, "")

        End If

STP_RTN:

    End Sub

    '外枠
    Private Sub aZzp_OutBox(ByRef oXpd As C1PrintDocument, _
                            ByVal bFmt2 As Boolean, _
                            ByVal nPge As Integer, _
                            ByVal qClrBak As String)

        ' Draws one rectangle from the caller's current o0PrfT and honours its data and first-page
        ' flags; callers fetch 囲み罫線 just before. Only a 9-character qClrBak fills the box.
        ' Anything else, including the empty string every caller passes, leaves it unfilled (-1).
        Dim nBakClr As Integer = 0
        Dim nTxtClr As Integer = 0

        Dim nFrom As Integer = 0

        Dim sHei As Single = 0!
        Dim sLin As Single = 0!
        Dim sWid As Single = 0!

        Dim sCoX As Single = 0!
        Dim sCoY As Single = 0!

        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        If b_Cchg(o0PrfT.qDat) = False Then GoTo BOX_RTN
        If o0PrfT.bPge1 And nPge > nFrom Then GoTo BOX_RTN

        ' Example: sCoL 10, sCoR 200, sCoT 5, sCoB 280 give a 190 × 275 box, shifted by the start
        ' offset.
        sCoX = s2SttLft + o0PrfT.sCoL
        sCoY = s2SttTop + o0PrfT.sCoT
        sWid = o0PrfT.sCoR - o0PrfT.sCoL
        sHei = o0PrfT.sCoB - o0PrfT.sCoT

        sLin = o0PrfT.sSiz
        nTxtClr = nXpv_Clr(o0PrfT.qClr)

        If qClrBak.Length = 9 Then
            nBakClr = nXpv_Clr(qClrBak)
        Else
            nBakClr = -1
        End If

        b0Dmy = bXpv_Box(oXpd, sCoX, sCoY, sWid, sHei, nTxtClr, nBakClr, sLin, 0, "")

BOX_RTN:

    End Sub

    '画像
    Private Sub aZzp_OutImg(ByRef oXpd As C1PrintDocument, _
                            ByVal bFmt2 As Boolean, _
                            ByVal nKnd As Integer, _
                            ByVal nPge As Integer, _
                            ByVal qImg As String)

        ' Draws a picture at the top-left of the caller's current o0PrfT rectangle. nKnd 2
        ' stretches it to the rectangle's width and height. Any other value passes size 0 with
        ' bStr False. Only the first-page flag is checked here, because callers already limit nKnd
        ' to 1 or 2.
        Dim bStr As Boolean = False                                             '伸縮フラグ
        Dim nFrom As Integer = 0
        Dim sHei As Single = 0!
        Dim sLen As Single = 0!

        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        If o0PrfT.bPge1 And nPge > nFrom Then GoTo IMG_RTN

        If nKnd = 2 Then bStr = True

        If bStr Then
            sLen = o0PrfT.sCoR - o0PrfT.sCoL
            sHei = o0PrfT.sCoB - o0PrfT.sCoT
        Else
            sLen = 0!
            sHei = 0!
        End If

        b0Dmy = bXpv_Img(oXpd, s2SttLft + o0PrfT.sCoL, s2SttTop + o0PrfT.sCoT, sLen, sHei, qImg, bStr, 0, "")       '画像

IMG_RTN:

    End Sub

    'ロゴ
    Private Sub aZzp_OutLgo(ByRef oXpd As C1PrintDocument, _
                            ByVal bFmt2 As Boolean, _
                            ByVal nPge As Integer)

        ' Prints up to o1Max.nLgoS logos. Each setting key ends in a full-width digit, so nInt 3
        ' looks up ロゴ画像３. A value of 1 or 2 prints the matching PrintLogoFile slot (slots 1 to
        ' 12), stretched when 2. aZzp_OutImg reads the rectangle of the logo setting just fetched.
        Dim nLgoS As Integer = 0
        Dim nInt As Integer = 0
        Dim qImg As String = ""

        For nInt = 1 To o1Max.nLgoS
            If bXta_PrfGet("ロゴ画像" & StrConv(nInt.ToString(), VbStrConv.Wide)) Then           'ロゴ画像１～
                nLgoS = n_Cchg(o0PrfT.qDat)
                Select Case nLgoS
                    Case 1 To 2
                        Select Case nInt
                            Case 1 : qImg = LocalWorkState.PrintLogoFile01
                            Case 2 : qImg = LocalWorkState.PrintLogoFile02
                            Case 3 : qImg = LocalWorkState.PrintLogoFile03
                            Case 4 : qImg = LocalWorkState.PrintLogoFile04
                            Case 5 : qImg = LocalWorkState.PrintLogoFile05
                            Case 6 : qImg = LocalWorkState.PrintLogoFile06
                            Case 7 : qImg = LocalWorkState.PrintLogoFile07
                            Case 8 : qImg = LocalWorkState.PrintLogoFile08
                            Case 9 : qImg = LocalWorkState.PrintLogoFile09
                            Case 10 : qImg = LocalWorkState.PrintLogoFile10
                            Case 11 : qImg = LocalWorkState.PrintLogoFile11
                            Case 12 : qImg = LocalWorkState.PrintLogoFile12
                        End Select

                        qImg = qZzp_LclFil(qImg)

                        Call aZzp_OutImg(oXpd, bFmt2, nLgoS, nPge, qImg)
                End Select
            End If

        Next nInt

    End Sub

    'テキスト
    Private Sub aZzp_OutTxt(ByRef oXpd As C1PrintDocument, _
                            ByVal bFmt2 As Boolean, _
                            Optional ByVal bCtl As Boolean = False, _
                            Optional ByVal nPge As Integer = 0, _
                            Optional ByVal bRit As Boolean = False, _
                            Optional ByVal qTxt As String = "")

        ' Prints one text at the position, font, size, colour and style of o0PrfT as the caller
        ' left it. The y origin is sCoT. The x origin is sCoR when bRit is True and sCoL
        ' otherwise, and both are shifted by the module start offset.
        Dim nTxtClr As Integer = 0
        Dim nFrom As Integer = 0

        Dim qFntNme As String

        Dim sFntSiz As Single = 0!
        Dim sCoX As Single = 0!
        Dim sCoY As Single = 0!

        qFntNme = ""

        ' Example for a first-page-only setting: in the joined form nPge 1 prints and nPge 2 is
        ' skipped. In the separated form nPge 0 (the cover) prints and nPge 1 is skipped.
        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        'データがあるときのみ座標設定する
        If bCtl Then
            If b_Cchg(o0PrfT.qDat) = False Then GoTo TXT_RTN
            If o0PrfT.bPge1 And nPge > nFrom Then GoTo TXT_RTN
        End If

        sCoY = s2SttTop + o0PrfT.sCoT
        If bRit Then                                    '右寄せフラグがある場合
            sCoX = s2SttLft + o0PrfT.sCoR
        Else
            sCoX = s2SttLft + o0PrfT.sCoL
        End If

        If o0PrfT.qFntNme <> "" Then
            qFntNme = o0PrfT.qFntNme
        Else
            qFntNme = q2FntNme
        End If

        ' Size 0 or less in the setting becomes 10.
        If o0PrfT.sFntSiz > 0 Then                      'フォントサイズが設定されているとき
            sFntSiz = o0PrfT.sFntSiz
        Else
            sFntSiz = 10
        End If

        nTxtClr = nXpv_Clr(o0PrfT.qClr)

        ' The paper width is passed with the text; the drawing routine uses it together with bRit.
        b0Dmy = bXpv_Txt(oXpd, bRit, sCoX, sCoY, s2PprWid, qTxt, qFntNme, sFntSiz, nTxtClr, o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, 0, "")

TXT_RTN:

    End Sub

    '案件印刷
    Private Sub aZzp_Prf(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Prints the case document. It reads the shared settings, picks the joined (一体型) or
        ' separated (分離型) form from 型式, may add a cover picture page, and hands page drawing to
        ' aZzp_Prf1 or aZzp_Prf2. Those add their drawn pages to nRetPgeS.
        Dim bPrn As Boolean = False                                             '印刷フラグ
        Dim bFmt2 As Boolean = False                                            '書式２

        Dim nWrk As Integer = 0
        Dim nLen As Integer = 0

        Dim qTyp As String                                                      '型式
        Dim qPprSiz As String
        Dim qWrk As String

        Dim sCoL As Single = 0!                                                 '印刷位置座標左
        Dim sCoT As Single = 0!                                                 '印刷位置座標上

        qTyp = ""
        qPprSiz = ""
        qWrk = ""

        Call aXpv_Margin(oXpv, sCoL, sCoT, 0!, 0!, 0!, 0!)                      'マージンの取得

        If bXta_PrfGet("共通フォント名") Then q2FntNme = o0PrfT.qDat            '共通フォント名の取得
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        If bXta_PrfGet("用紙") Then                                             '用紙の取得
            Select Case n_Cchg(o0PrfT.qDat)
                Case 1 : qPprSiz = "Ａ５縦"
                Case 2 : qPprSiz = "Ａ５横"
                Case 4 : qPprSiz = "Ａ４横"
                Case 5 : qPprSiz = "Ａ３縦"
                Case 6 : qPprSiz = "Ａ３横"
                Case 7 : qPprSiz = "Ｂ５縦"
                Case 8 : qPprSiz = "Ｂ５横"
                Case 9 : qPprSiz = "Ｂ４縦"
                Case 10 : qPprSiz = "Ｂ４横"
                Case Else : qPprSiz = "Ａ４縦"
            End Select
        End If
        If qPprSiz = "" Then qPprSiz = "Ａ４縦"

        ' 型式 value 2 selects the separated form and sets bFmt2 for the cover picture. Any other
        ' value, or no setting, gives the joined form.
        If bXta_PrfGet("型式") Then
            nWrk = n_Cchg(o0PrfT.qDat)
            If nWrk = 2 Then '分離型
                qTyp = "分離型"
                bFmt2 = True
            Else '一体型
                qTyp = "一体型"
            End If
        End If
        If qTyp = "" Then qTyp = "一体型"

        If bXta_PrfGet("明細外枠罫線") Then s2LinOut = sZzp_PenWid(o0PrfT.qDat)             '罫線太さの取得
        If bXta_PrfGet("明細内枠罫線") Then
            s2LinInn = sZzp_PenWid(o0PrfT.qDat)
            q0Dmy = o0PrfT.qDat
        End If

        If bXta_PrfGet("印刷開始座標") Then                                     '印刷開始座標の取得（座標設定値がある場合のみ）
            s2SttLft = sCoL + o0PrfT.sCoL
            s2SttTop = sCoT + o0PrfT.sCoT
        End If

        '***** 印刷 *****
        bPrn = True
        Call aXpv_Ini(oXpd, bPrn, LocalWorkState.bChkPaper, qPprSiz)    '帳票の初期化

        With oXpd
            .StartDoc()

            'ページサイズ
            s2PprWid = 0!                               '用紙幅
            qWrk = .PageLayout.PageSettings.Width.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprWid = s_Cchg(qWrk)
            End If
            If s2PprWid <= 0! Then s2PprWid = 999

            s2PprHei = 0!                               '用紙高さ
            qWrk = .PageLayout.PageSettings.Height.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprHei = s_Cchg(qWrk)
            End If
            If s2PprHei <= 0! Then s2PprHei = 999

            '表紙出力
            If bXta_PrfGet("表紙画像") Then

                nWrk = n_Cchg(o0PrfT.qDat)
                Select Case nWrk
                    Case 1 To 2

                        LocalWorkState.qPrnFilHyousi = qZzp_LclFil(LocalWorkState.qPrnFilHyousi)            '印刷ファイル
                        Call aZzp_OutImg(oXpd, bFmt2, nWrk, 0, LocalWorkState.qPrnFilHyousi)

                        ' The cover picture's page is counted here. aZzp_Prf1 and aZzp_Prf2 add to
                        ' nRetPgeS rather than overwrite it.
                        nRetPgeS += 1
                        oXpd.NewPage()                          '頁追加

                End Select

            End If

            Select Case qTyp
                Case "分離型"
                    Call aZzp_Prf2(oXpd, nRetPgeS)                              '分離
                Case Else
                    Call aZzp_Prf1(oXpd, nRetPgeS)                              '一体
            End Select

            Call .EndDoc()

        End With

    End Sub

    '案件印刷（一体型）
    Private Sub aZzp_Prf1(ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Joined form: every page carries the addressee block, a slice of detail rows and the
        ' remarks. Pages run from Settings.StartPage and stop at the computed last page. nPgeWxt
        ' counts the pages drawn and is added to nRetPgeS.
        Dim bFmt2 As Boolean                                                    '書式２

        Dim nAamAddS As Integer = 0                                             '追加行数
        Dim nAamRowS As Integer = 0                                             '行数
        Dim nAllPgeS As Integer = 0                                             '全頁数
        Dim nAllRowS As Integer = 0
        Dim nPgeWxt As Integer = 0                                              '印刷頁数
        Dim nPge As Integer = 0
        Dim nWrk As Integer

        Dim qPge As String                                                      '頁文字列
        Dim qPgeNo As String                                                    '頁番号
        Dim qPgeS As String                                                     '全頁数

        Dim sRetY As Single = 0!

        qPge = ""
        qPgeNo = ""
        qPgeS = ""

        bFmt2 = False

        '行数・追加行数等の取得
        Call aZzp_AamRowPges(nAamRowS, nAamAddS, nAllRowS, nAllPgeS)

        '開始頁が全頁数より大きく設定されているときは補正する
        If Settings.StartPage > nAllPgeS Then Settings.StartPage = nAllPgeS
        ' Order matters. StartPage is first cut to the page count, which may be 0. Then the page
        ' count is raised to at least 1, and StartPage to at least 1, so an empty case still
        ' prints page 1.
        If nAllPgeS < 1 Then nAllPgeS = 1               '最小頁数
        If Settings.StartPage < 1 Then Settings.StartPage = 1     '１件もない時

        qPgeS = "/" & nAllPgeS.ToString()               '全頁数

        '-----------------------------
        ' 各頁の印刷
        '-----------------------------
        For nPge = Settings.StartPage To Settings.nEnd

            ' The exit at nAllPgeS below caps the loop even when nEnd is larger. When nEnd is
            ' below StartPage no page is drawn and nothing is added.
            nPgeWxt += 1                                                'ページ数
            If bXta_PrfGet("囲み罫線") Then
                Call aZzp_OutBox(oXpd, bFmt2, nPge, "")          '枠
            End If
            Call aZzp_OutLgo(oXpd, bFmt2, nPge)     'ロゴ

            If bXta_PrfGet("ページ") Then                                     '頁
                qPge = ""
                qPgeNo = nPge.ToString()

                Select Case CustomerName
                    Case "obmetec"
                        ' For one CustomerName with Zone161Table.bEnt set, that table's total
                        ' replaces the page total and nPgeStt shifts the printed number. With
                        ' nPgeStt 3, page 1 prints as 2 and page 2 as 3; nPgeStt 1 keeps the
                        ' numbering.
                        If Zone161Table.bEnt Then
                            qPgeS = "/" & Zone161Table.nPgeS.ToString()
                            Select Case Zone161Table.nPgeStt
                                Case 1
                                    '一頁目から通し
                                Case Else
                                    nWrk = nPge + Zone161Table.nPgeStt - 2
                                    qPgeNo = nWrk.ToString()
                            End Select
                        End If
                End Select

                ' Value 1 always prints the page text. Value 2 prints it only when there is more
                ' than one page, and other values print an empty string.
                Select Case n_Cchg(o0PrfT.qDat)      '頁（1:あり、2:複数の時）
                    Case 1
                        qPge = "Page: " & qPgeNo & qPgeS
                    Case 2
                        If nAllPgeS > 1 Then qPge = "Page: " & qPgeNo & qPgeS
                End Select
                ' bCtl False: the page text prints whenever the 'ページ' setting exists, because its
                ' data value chooses the mode instead of acting as an on/off flag.
                Call aZzp_OutTxt(oXpd, bFmt2, False, , , qPge)          '頁
            End If

            ' The addressee block is drawn on every page. Items flagged first-page-only appear on
            ' page 1 alone, through the nPge checks inside.
            Call aZzp_PrfAao(oXpd, bFmt2, nPge)                             '宛先頭書

            Select Case CustomerName
                Case "長内重機サービス"
                    ' One CustomerName also gets the fixed maintenance-form block drawn after the
                    ' header on each page.
                    Call PrintHeavyMachineForm(oXpd)
            End Select

            ' Draws this page's detail rows. sRetY comes back as the absolute Y below the table,
            ' and the remarks use it as their anchor.
            Call aZzp_PrfAam(oXpd, nAamRowS, nAamAddS, nAllRowS, nAllPgeS, nPge, sRetY)               '案件明細

            Call aZzp_PrfAar(oXpd, bFmt2, nPge, sRetY)                          '備考

            Call aZzp_Exp(oXpd)                                                 '体験版の刻印

            ' No NewPage after the last page, so no empty trailing page is produced.
            If nPge >= nAllPgeS Then Exit For                              'データ終了

            oXpd.NewPage()

        Next nPge

        nRetPgeS += nPgeWxt                                                 'ページ数

    End Sub

    '案件印刷（分離型）
    Private Sub aZzp_Prf2(ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Separated form: page 0 is the cover with the addressee block, and pages 1 and up carry
        ' detail rows and remarks. Printed numbers are shifted by one and the total includes the
        ' cover. With 3 detail pages the cover reads Page: 1/4 and the last page 4/4.
        Dim bFmt2 As Boolean                                                    '書式２

        Dim nAamAddS As Integer = 0                                             '追加行数
        Dim nAamRowS As Integer = 0                                             '行数
        Dim nAllPgeS As Integer = 0                                             '全頁数
        Dim nAllRowS As Integer = 0
        Dim nPgeWxt As Integer = 0                                              '印刷頁数
        Dim nPge As Integer = 0

        Dim qPge As String                                                      '頁文字列
        Dim qPgeS As String                                                     '全頁数

        Dim sRetY As Single = 0!

        qPge = ""
        qPgeS = ""

        bFmt2 = True                                                            '１頁目は表紙

        '行数・追加行数等の取得
        Call aZzp_AamRowPges(nAamRowS, nAamAddS, nAllRowS, nAllPgeS)

        ' StartPage is clamped into 0 through the detail page count. 0 starts at the cover, and 1
        ' skips it.
        If Settings.StartPage < 0 Then Settings.StartPage = 0
        If Settings.StartPage > nAllPgeS Then Settings.StartPage = nAllPgeS           '開始頁が全頁数より大きく設定されているときは補正する

        qPgeS = "/" & (nAllPgeS + 1).ToString()                         '全頁数

        '-----------------------------
        ' 各頁の印刷
        '-----------------------------
        For nPge = Settings.StartPage To Settings.nEnd

            nPgeWxt += 1                                                         'ページ数
            If bXta_PrfGet("囲み罫線") Then
                Call aZzp_OutBox(oXpd, bFmt2, nPge, "")          '枠
            End If
            Call aZzp_OutLgo(oXpd, bFmt2, nPge)     'ロゴ

            If bXta_PrfGet("ページ") Then                                     '頁
                qPge = ""
                Select Case n_Cchg(o0PrfT.qDat)                                 '頁（1:あり、2:複数の時）
                    Case 1
                        qPge = "Page: " & (nPge + 1).ToString() & qPgeS
                    Case 2
                        ' Mode 2 tests nAllPgeS, the detail pages only. With one detail page and a
                        ' cover, no page text is printed.
                        If nAllPgeS > 1 Then qPge = "Page: " & (nPge + 1).ToString() & qPgeS
                End Select
                Call aZzp_OutTxt(oXpd, bFmt2, False, , , qPge)          '頁
            End If

            Select Case nPge
                Case 0
                    Call aZzp_PrfAao(oXpd, bFmt2, nPge)                             '宛先頭書

                    Call aZzp_Exp(oXpd)                                             '体験版の刻印
                Case Else
                    Select Case CustomerName
                        Case "miteno"
                            ' For one CustomerName's estimates, detail pages also repeat the
                            ' number from CustomerSheet row 1 and document text 6 from
                            ' DocumentTextSheet row 8.
                            If Settings.nKndDoc = 1 Then
                                If bXta_PrfGet("No.") Then
                                    Call aZzp_OutTxt(oXpd, bFmt2, True, , , qXta_Get(CoverForm.CustomerSheet, 1, 1, 1, False))
                                End If

                                If bXta_PrfGet("印刷書類文６") Then
                                    Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qXta_Get(CoverForm.DocumentTextSheet, 1, 8, 1, False))
                                End If

                            End If
                    End Select

                    ' Detail page 1 here matches page 1 of the joined form, so aZzp_PrfAam's row
                    ' ranges are the same in both forms.
                    Call aZzp_PrfAam(oXpd, nAamRowS, nAamAddS, nAllRowS, nAllPgeS, nPge, sRetY)               '案件明細

                    Call aZzp_PrfAar(oXpd, bFmt2, nPge, sRetY)                      '備考

                    Call aZzp_Exp(oXpd)                                             '体験版の刻印

            End Select

            If nPge >= nAllPgeS Then Exit For                                   'データ終了

            oXpd.NewPage()

        Next nPge

        nRetPgeS += nPgeWxt                                                     'ページ数

    End Sub

    '案件明細行
    Private Sub aZzp_PrfAam(ByRef oXpd As C1PrintDocument, _
                            ByVal nAamRowS As Integer, _
                            ByVal nAamAddS As Integer, _
                            ByVal nAllRowS As Integer, _
                            ByVal nAllPgeS As Integer, _
                            ByVal nPge As Integer, _
                            ByRef sRetY As Single)

        ' Draws one page of detail rows from DetailForm.DataSheet. It draws the heading row, the
        ' data rows styled by row type, then the total rows on the last page or a next-page row
        ' otherwise, and an outer box. Ten column settings decide visibility, alignment and width.
        ' sRetY returns the absolute Y below everything drawn.
        Dim bMinus As Boolean = False                                           'マイナス金額あり
        Dim bHedPrn As Boolean = False                                          '見出し印刷
        Dim bMemoWide As Boolean = False                                        'メモ行を全幅で描く

        Dim jMny As Decimal                                                     '金額
        Dim jSumInc As Decimal                                                  '税込額
        Dim jSumNon As Decimal                                                  '税抜額
        Dim jSumTax As Decimal                                                  '税額

        Dim nBakClr As Integer = 0                                              '行背景色
        Dim nClrLin As Integer = 0                                              '罫線色
        Dim nCol As Integer = 0
        Dim nClmS As Integer                                                    '明細列数
        Dim nFntClr As Integer = 0                                              '文字色
        Dim nColS As Integer = 0                                                '印刷列数
        Dim nSumS As Integer = 0                                                '合計行数
        Dim nRow As Integer = 0
        Dim nRowEnd As Integer = 0                                              'データ終了行番号
        Dim nRowStt As Integer = 0                                              'データ開始行番号
        Dim nPrp As Integer = 0                                                 '行属性

        Dim qClpRow As String                                                   '列幅
        Dim qTxt As String                                                      '行文字列
        Dim qCell As String                                                     'セル文字列
        Dim qFntNme As String                                                   'フォント名
        Dim qPrp As String                                                      '行属性名

        Dim sCoL As Single                                                      '座標左
        Dim sCoT As Single                                                      '座標上
        Dim sHedHei As Single = 0!                                              '見出し高さ
        Dim sBoxHei As Single = 0!                                              '枠の高さ
        Dim sWidAmt As Single = 0!                                              '金額列までの幅
        Dim sWidKin As Single = 0!                                              '金額列右端
        Dim sMemoLft As Single = 0!                                             'メモ行の開始位置
        Dim sCoY As Single = 0!                                                 '行座標
        Dim sRowHei As Single = 0!                                              '行の高さ
        Dim sWidAll As Single = 0!                                              '全体幅
        Dim sSumY As Single = 0!                                                '合計行座標

        sCoL = 0!
        sCoT = 0!
        jMny = 0
        jSumInc = 0
        jSumNon = 0
        jSumTax = 0
        qClpRow = ""
        qTxt = ""
        qCell = ""
        qFntNme = ""
        qPrp = ""
        ' Ten detail columns. Style arrays run 0 to 11: 0 is the heading, 1 to 9 the row types,
        ' and 10 the blank-below marker row.
        nClmS = 10

        Dim bPrn(nClmS + 1) As Boolean                                          '列の印刷
        Dim sWid(nClmS + 1) As Single                                           '列幅
        Dim qPos(nClmS + 1) As String                                           '列の位置

        Dim bBld(11) As Boolean                                                 '太字
        Dim bIta(11) As Boolean                                                 '斜体
        Dim bUnd(11) As Boolean                                                 '下線
        Dim nBakClrA(3) As Integer                                              '背景色（見出し、奇数行、偶数行）
        Dim nTxtClr(11) As Integer                                              '文字色
        Dim sFntSiz(11) As Single                                               'フォントサイズ
        Dim qFnt(11) As String                                                  'フォント名
        Dim qSum(4) As String                                                   '合計行の並び

        ' The page-1 frame setting gives the table origin and the line colour for all boxes and
        ' grid lines.
        If bXta_PrfGet("１頁目明細枠") Then
            sCoL = o0PrfT.sCoL
            sCoT = o0PrfT.sCoT
            nClrLin = nXpv_Clr(o0PrfT.qClr)
        End If

        '見出し
        If bXta_PrfGet("明細見出し文字") Then
            bHedPrn = b_Cchg(o0PrfT.qDat)
            sHedHei = o0PrfT.sSiz
            nTxtClr(0) = nXpv_Clr(o0PrfT.qClr)
            qFnt(0) = o0PrfT.qFntNme
            If qFnt(0) = "" Then qFnt(0) = q2FntNme
            sFntSiz(0) = o0PrfT.sFntSiz
            bBld(0) = o0PrfT.bFntB
            bUnd(0) = o0PrfT.bFntU
            bIta(0) = o0PrfT.bFntI
        End If

        nBakClrA(0) = -1
        nBakClrA(1) = -1
        nBakClrA(2) = -1

        '見出し背景色
        If bXta_PrfGet("明細見出し背景") Then
            If o0PrfT.bNet Then nBakClrA(0) = nXpv_Clr(o0PrfT.qClr)
        End If

        '奇数行背景色
        If bXta_PrfGet("明細奇数行背景") Then
            If o0PrfT.bNet Then nBakClrA(1) = nXpv_Clr(o0PrfT.qClr)
        End If

        '偶数行背景色
        If bXta_PrfGet("明細偶数行背景") Then
            If o0PrfT.bNet Then nBakClrA(2) = nXpv_Clr(o0PrfT.qClr)
        End If

        '本文の行の高さ
        If bXta_PrfGet("明細本文") Then sRowHei = o0PrfT.sSiz

        '１列目：品名１
        If bXta_PrfGet("品名１") Then
            ' qZzp_PosTxt turns the setting value into the cell's alignment prefix and sets bPrn.
            ' Value 4 hides the column, and a missing setting also leaves it hidden because bPrn
            ' starts False.
            qPos(1) = qZzp_PosTxt(o0PrfT.qDat, bPrn(1))
            sWid(1) = o0PrfT.sSiz
        End If
        '２列目：品名２
        If bXta_PrfGet("品名２") Then
            qPos(2) = qZzp_PosTxt(o0PrfT.qDat, bPrn(2))
            sWid(2) = o0PrfT.sSiz
        End If
        '３列目：数量
        If bXta_PrfGet("数量") Then
            qPos(3) = qZzp_PosTxt(o0PrfT.qDat, bPrn(3))
            sWid(3) = o0PrfT.sSiz
        End If
        '４列目：単位
        If bXta_PrfGet("単位") Then
            qPos(4) = qZzp_PosTxt(o0PrfT.qDat, bPrn(4))
            sWid(4) = o0PrfT.sSiz
        End If
        '５列目：単価
        If bXta_PrfGet("単価") Then
            qPos(5) = qZzp_PosTxt(o0PrfT.qDat, bPrn(5))
            sWid(5) = o0PrfT.sSiz
        End If
        '６列目：金額
        If bXta_PrfGet("金額") Then
            qPos(6) = qZzp_PosTxt(o0PrfT.qDat, bPrn(6))
            sWid(6) = o0PrfT.sSiz
        End If
        '７列目：摘要
        If bXta_PrfGet("摘要") Then
            qPos(7) = qZzp_PosTxt(o0PrfT.qDat, bPrn(7))
            sWid(7) = o0PrfT.sSiz
        End If
        '８列目：数量２
        If bXta_PrfGet("数量２") Then
            qPos(8) = qZzp_PosTxt(o0PrfT.qDat, bPrn(8))
            sWid(8) = o0PrfT.sSiz
        End If
        '９列目：単位２
        If bXta_PrfGet("単位２") Then
            qPos(9) = qZzp_PosTxt(o0PrfT.qDat, bPrn(9))
            sWid(9) = o0PrfT.sSiz
        End If
        '１０列目：行覚書
        If bXta_PrfGet("行覚書") Then
            qPos(10) = qZzp_PosTxt(o0PrfT.qDat, bPrn(10))
            sWid(10) = o0PrfT.sSiz
        End If

        '行属性
        For nPrp = 1 To 9
            Select Case nPrp
                Case 1 : qPrp = "通常行"
                Case 2 : qPrp = "値引行"
                Case 3 : qPrp = "小計行"
                Case 4 : qPrp = "中計行"
                Case 5 : qPrp = "大計行"
                Case 6 : qPrp = "メモ行"
                Case 7 : qPrp = ""
                Case 8 : qPrp = "雑費行"
                Case 9 : qPrp = "相殺行"
            End Select
            If bXta_PrfGet(qPrp) Then
                nTxtClr(nPrp) = nXpv_Clr(o0PrfT.qClr)
                qFnt(nPrp) = o0PrfT.qFntNme
                If qFnt(nPrp) = "" Then qFnt(nPrp) = q2FntNme
                sFntSiz(nPrp) = o0PrfT.sFntSiz
                bBld(nPrp) = o0PrfT.bFntB
                bUnd(nPrp) = o0PrfT.bFntU
                bIta(nPrp) = o0PrfT.bFntI
                If nPrp = 6 Then
                    bMemoWide = b_Cchg(o0PrfT.qDat)
                    sMemoLft = o0PrfT.sCoL
                End If
            End If
        Next nPrp

        '列幅と見出し文字列
        For nCol = 1 To nClmS
            If bPrn(nCol) Then
                nColS += 1
                sWidAll += sWid(nCol)
                Select Case nCol
                    Case 1 To 5 : sWidAmt += sWid(nCol)
                    Case 6 : sWidKin = sWidAmt + sWid(nCol)
                End Select
                qClpRow &= sWid(nCol).ToString() & vbTab
                Select Case nCol
                    Case 1 : qTxt &= "5:" & Header.qAamHin1 & vbTab
                    Case 2 : qTxt &= "5:" & Header.qAamHin2 & vbTab
                    Case 3 : qTxt &= "5:" & Header.qAamSuu1 & vbTab
                    Case 4 : qTxt &= "5:" & Header.qAamTni1 & vbTab
                    Case 5 : qTxt &= "5:" & Header.qAamTnk & vbTab
                    Case 6 : qTxt &= "5:" & Header.qAamKin & vbTab
                    Case 7 : qTxt &= "5:" & Header.qAamTek & vbTab
                    Case 8 : qTxt &= "5:" & Header.qAamSuu2 & vbTab
                    Case 9 : qTxt &= "5:" & Header.qAamTni2 & vbTab
                    ' Column 10's caption is qAamHyo for one CustomerName and qAamOboe otherwise.
                    Case 10
                        Select Case CustomerName
                            Case "miteno" : qTxt &= "5:" & Header.qAamHyo & vbTab
                            Case Else : qTxt &= "5:" & Header.qAamOboe & vbTab
                        End Select
                End Select
            End If
        Next nCol

        '頁ごとの開始行・終了行
        Select Case nPge
            ' Example with nAamRowS 20 and nAamAddS 5: page 1 holds rows 1 to 20, page 2 rows 21
            ' to 45, page 3 rows 46 to 70. Later pages start 5 rows higher (sCoT minus sRowHei ×
            ' 5), so 25 rows end at the same Y as page 1's 20.
            Case 1
                nRowStt = 1
                nRowEnd = nAamRowS
            Case Else
                sCoT -= sRowHei * nAamAddS
                nRowStt = nAamRowS + (nAamRowS + nAamAddS) * (nPge - 2) + 1
                nRowEnd = nRowStt + nAamRowS + nAamAddS - 1
        End Select

        ' A box around the heading row in the outer line width; the grid drawn next adds the inner
        ' lines.
        b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sWidAll, sHedHei, nClrLin, -1, s2LinOut, 0, "")

        '見出し行
        b0Dmy = bXpv_TblFraTxt(oXpd, nColS, 1, _
                               s2SttLft + sCoL, s2SttTop + sCoT, _
                               sHedHei, _
                               qClpRow, qTxt, qFnt(0), sFntSiz(0), nTxtClr(0), _
                               bBld(0), bUnd(0), bIta(0), _
                               nBakClrA(0), nClrLin, s2LinInn, _
                               0, "")

        With DetailForm.DataSheet

            ' sCoY is absolute (it includes s2SttTop), unlike sCoT. Rows start right under the
            ' heading.
            sCoY = s2SttTop + sCoT + sHedHei
            For nRow = nRowStt To nRowEnd

                qTxt = ""
                nPrp = 1

                ' Rows up to nAllRowS are data. The row right after the last data row may carry
                ' the blank-below text. Any later row stays empty in the normal style, so the page
                ' keeps its full row count.
                Select Case nRow
                    Case Is <= nAllRowS
                        bMinus = False
                        For nCol = 1 To nClmS
                            If bPrn(nCol) Then
                                nPrp = MapPropertyCode(nRow)
                                ' Detail column nCol reads zero-based sheet column nCol + 1.
                                ' Example: column 6, the amount, reads sheet column 7.
                                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol + 2 - 1, nRow - 1)
                                qCell = .CellText

                                Select Case CustomerName
                                    Case "miteno"
                                        If nCol = 10 Then
                                            ' For one CustomerName, column 10 reads zero-based
                                            ' column 14 and is printed as an amount below.
                                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(14, nRow - 1)
                                            qCell = .CellText
                                        End If
                                End Select

                                ' Unit price and amount: zero prints an empty cell, anything else
                                ' prints the alignment prefix and the formatted value. A negative
                                ' value sets bMinus for the row.
                                Select Case nCol + 2
                                    Case 7                                      '単価
                                        jMny = j_Cchg(.CellText)
                                        If jMny = 0 Then
                                            qCell = ""
                                        Else
                                            qCell = qPos(nCol) & qZzp_MnyFmt("書類単価", j_Cchg(.CellText), LocalWorkState.qPrnMinus, LocalWorkState.qPrnMnyFront, "")
                                        End If
                                        If jMny < 0 Then bMinus = True

                                    Case 8                                      '金額
                                        jMny = j_Cchg(.CellText)
                                        If jMny = 0 Then
                                            qCell = ""
                                        Else
                                            qCell = qPos(nCol) & qZzp_MnyFmt("書類金額", j_Cchg(.CellText), LocalWorkState.qPrnMinus, LocalWorkState.qPrnMnyFront, "")
                                        End If
                                        If jMny < 0 Then bMinus = True

                                    Case Else
                                        qCell = qPos(nCol) & qCell
                                End Select

                                Select Case CustomerName
                                    Case "miteno"
                                        If nCol = 10 Then
                                            jMny = j_Cchg(.CellText)
                                            If jMny = 0 Then
                                                qCell = ""
                                            Else
                                                qCell = qPos(nCol) & qZzp_MnyFmt("書類金額", j_Cchg(.CellText), LocalWorkState.qPrnMinus, LocalWorkState.qPrnMnyFront, "")
                                            End If
                                        End If
                                End Select

                                qTxt &= qCell & vbTab
                            End If
                        Next nCol

                    ' The blank-below marker uses style slot 10 and prints PrintBottomIka
                    ' left-aligned in the first cell. It appears only when the setting and its
                    ' data flag are on.
                    Case nAllRowS + 1
                        If bXta_PrfGet("以下余白") Then
                            If b_Cchg(o0PrfT.qDat) Then
                                nPrp = 10
                                nTxtClr(nPrp) = nXpv_Clr(o0PrfT.qClr)
                                qFnt(nPrp) = o0PrfT.qFntNme
                                If qFnt(nPrp) = "" Then qFnt(nPrp) = q2FntNme
                                sFntSiz(nPrp) = o0PrfT.sFntSiz
                                bBld(nPrp) = o0PrfT.bFntB
                                bUnd(nPrp) = o0PrfT.bFntU
                                bIta(nPrp) = o0PrfT.bFntI
                                qTxt = "4:" & LocalWorkState.PrintBottomIka
                            End If
                        End If
                End Select

                '行背景色
                Select Case nRow Mod 2
                    Case 1 : nBakClr = nBakClrA(1)
                    Case Else : nBakClr = nBakClrA(2)
                End Select

                Select Case nPrp
                    ' A memo row ignores the column texts. It draws an empty row, as separate
                    ' columns when bMemoWide is set or as one cell otherwise, then writes the
                    ' sheet's zero-based column 2 text across it from the sMemoLft inset.
                    Case 6                                                      'メモ行
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(2, nRow - 1)
                        qCell = .CellText
                        If bMemoWide Then
                            b0Dmy = bXpv_TblFraTxt(oXpd, nColS, 1, _
                                                   s2SttLft + sCoL, sCoY, _
                                                   sRowHei, _
                                                   qClpRow, "", qFnt(nPrp), sFntSiz(nPrp), nTxtClr(nPrp), _
                                                   bBld(nPrp), bUnd(nPrp), bIta(nPrp), _
                                                   nBakClr, nClrLin, s2LinInn, _
                                                   0, "")
                        Else
                            b0Dmy = bXpv_TblFraTxt(oXpd, 1, 1, _
                                                   s2SttLft + sCoL, sCoY, _
                                                   sRowHei, _
                                                   sWidAll.ToString(), "", qFnt(nPrp), sFntSiz(nPrp), nTxtClr(nPrp), _
                                                   bBld(nPrp), bUnd(nPrp), bIta(nPrp), _
                                                   nBakClr, nClrLin, s2LinInn, _
                                                   0, "")
                        End If
                        b0Dmy = bXpv_TblTxt(oXpd, 4, _
                                            s2SttLft + sCoL + sMemoLft, sCoY, _
                                            s2SttLft + sWidAll - sMemoLft, sCoY + sRowHei, _
                                            qCell, qFnt(nPrp), sFntSiz(nPrp), nTxtClr(nPrp), _
                                            bBld(nPrp), bUnd(nPrp), bIta(nPrp), _
                                            -1, nClrLin, 0!, _
                                            0, "")
                    Case Else
                        nFntClr = nTxtClr(nPrp)
                        Select Case CustomerName
                            Case "miteno"
                                Select Case nPrp
                                    Case 1
                                        ' For one CustomerName, a normal row containing a negative
                                        ' price or amount uses a fixed alternative text colour.
                                        If bMinus Then nFntClr = nXpv_Clr("255000000")
                                End Select
                        End Select
                        b0Dmy = bXpv_TblFraTxt(oXpd, nColS, 1, _
                                               s2SttLft + sCoL, sCoY, _
                                               sRowHei, _
                                               qClpRow, qTxt, qFnt(nPrp), sFntSiz(nPrp), nFntClr, _
                                               bBld(nPrp), bUnd(nPrp), bIta(nPrp), _
                                               nBakClr, nClrLin, s2LinInn, _
                                               0, "")
                End Select

                '次行の開始座標
                sCoY += sRowHei

            Next nRow

        End With

        ' sBoxHei is the height from the heading top to the last row drawn. It grows below if
        ' total or next-page rows are added, and sizes the final outer box.
        sBoxHei = sCoY - (s2SttTop + sCoT)

        Select Case nPge
            Case nAllPgeS                                                       '最終頁：合計行

                ' Sum order settings 2 to 6 pick permutations, and any other value uses included,
                ' excluded, tax. Example: 3 gives excluded, tax, included.
                Select Case LocalWorkState.nCboSumOrder
                    Case 2
                        qSum(1) = "税込額"
                        qSum(2) = "税額"
                        qSum(3) = "税抜額"
                    Case 3
                        qSum(1) = "税抜額"
                        qSum(2) = "税額"
                        qSum(3) = "税込額"
                    Case 4
                        qSum(1) = "税抜額"
                        qSum(2) = "税込額"
                        qSum(3) = "税額"
                    Case 5
                        qSum(1) = "税額"
                        qSum(2) = "税抜額"
                        qSum(3) = "税込額"
                    Case 6
                        qSum(1) = "税額"
                        qSum(2) = "税込額"
                        qSum(3) = "税抜額"
                    Case Else
                        qSum(1) = "税込額"
                        qSum(2) = "税抜額"
                        qSum(3) = "税額"
                End Select

                ' Without this setting, or without bNet, nBakClr keeps the last data row's
                ' background.
                If bXta_PrfGet("明細合計見出し背景") Then
                    If o0PrfT.bNet Then nBakClr = nXpv_Clr(o0PrfT.qClr)
                End If

                qTxt = ""
                ' Counts the enabled total lines and builds their labels in the chosen order. A
                ' total whose setting or data flag is off is skipped and leaves no gap.
                For nPrp = 1 To 3
                    If bXta_PrfGet(qSum(nPrp)) Then
                        If b_Cchg(o0PrfT.qDat) Then
                            nSumS += 1
                            Select Case qSum(nPrp)
                                Case "税込額" : qTxt &= "5:" & LocalWorkState.qPrnSumInc & vbCrLf
                                Case "税抜額" : qTxt &= "5:" & LocalWorkState.qPrnSumNon & vbCrLf
                                Case "税額" : qTxt &= "5:" & LocalWorkState.qPrnSumTax & vbCrLf
                            End Select
                        End If
                    End If
                Next nPrp

                If nSumS > 0 Then

                    ' -1 asks aZzc_AamSumTtl for the sums of all detail rows.
                    Call aZzc_AamSumTtl(-1, jSumInc, jSumNon, jSumTax)

                    ' sRowHei becomes the label setting's height even when its flag is off. The
                    ' amount cells and boxes below use this height. The label cell ends 0.2 right
                    ' of sWidAmt: with sWidAmt 115 and an inset of 10 it is 105.3 wide and starts
                    ' at 9.9.
                    If bXta_PrfGet("明細合計見出し文字") Then
                        sRowHei = o0PrfT.sSiz
                        If b_Cchg(o0PrfT.qDat) Then
                            qClpRow = (sWidAmt - o0PrfT.sCoL + 0.3!).ToString()
                            qFntNme = o0PrfT.qFntNme
                            If qFntNme = "" Then qFntNme = q2FntNme
                            b0Dmy = bXpv_TblFraTxt(oXpd, 1, nSumS, _
                                                   s2SttLft + sCoL + o0PrfT.sCoL - 0.1!, sCoY, _
                                                   sRowHei * nSumS, _
                                                   qClpRow, qTxt, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                                   o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                                   nBakClr, nClrLin, s2LinInn, _
                                                   0, "")
                        End If
                    End If

                    ' The amounts sit in the amount column. Example: sWidKin 140 and sWidAmt 115
                    ' give a 25.1-wide grid.
                    qClpRow = (sWidKin - sWidAmt + 0.1!).ToString()
                    sSumY = sCoY
                    ' o0PrfT is re-fetched for each total, so each amount uses its own total's
                    ' font, size and colour.
                    For nPrp = 1 To 3
                        If bXta_PrfGet(qSum(nPrp)) Then
                            If b_Cchg(o0PrfT.qDat) Then
                                Select Case qSum(nPrp)
                                    Case "税込額" : qCell = qZzp_MnyFmt("書類金額", jSumInc, LocalWorkState.qPrnMinus, LocalWorkState.qPrnMnyFront, "")
                                    Case "税抜額" : qCell = qZzp_MnyFmt("書類金額", jSumNon, LocalWorkState.qPrnMinus, LocalWorkState.qPrnMnyFront, "")
                                    Case "税額" : qCell = qZzp_MnyFmt("書類金額", jSumTax, LocalWorkState.qPrnMinus, LocalWorkState.qPrnMnyFront, "")
                                End Select
                                qFntNme = o0PrfT.qFntNme
                                If qFntNme = "" Then qFntNme = q2FntNme
                                b0Dmy = bXpv_TblTxt(oXpd, 6, _
                                                    s2SttLft + sCoL + sWidAmt - 0.1!, sSumY, _
                                                    s2SttLft + sCoL + sWidKin, sSumY + sRowHei, _
                                                    qCell, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                                    o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                                    -1, nClrLin, 0!, _
                                                    0, "")
                                sSumY += sRowHei
                            End If
                        End If
                    Next nPrp

                    ' An empty grid over the amount column supplies the inner lines between the
                    ' total amounts.
                    b0Dmy = bXpv_TblFraTxt(oXpd, 1, nSumS, _
                                           s2SttLft + sCoL + sWidAmt, sCoY, _
                                           sRowHei * nSumS, _
                                           qClpRow, "", "ＭＳ Ｐゴシック", 10!, 0, _
                                           False, False, False, _
                                           -1, nClrLin, s2LinInn, _
                                           0, "")

                    sBoxHei += sRowHei * nSumS

                    ' A box across the full table width around the totals block.
                    b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, sCoY, sWidAll, sRowHei * nSumS, nClrLin, -1, s2LinOut, 0, "")

                    sCoY += sRowHei * nSumS

                End If

            Case Else                                                           '次頁へ

                ' On pages before the last, an optional full-width row printing PrintBottomNext
                ' from the 次頁へ inset, with height from that setting.
                If bXta_PrfGet("次頁へ") Then
                    If b_Cchg(o0PrfT.qDat) Then
                        qFntNme = o0PrfT.qFntNme
                        If qFntNme = "" Then qFntNme = q2FntNme
                        b0Dmy = bXpv_TblFraTxt(oXpd, 1, 1, _
                                               s2SttLft + sCoL, sCoY, _
                                               o0PrfT.sSiz, _
                                               sWidAll.ToString(), "", qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                               o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                               -1, nClrLin, s2LinOut, _
                                               0, "")
                        b0Dmy = bXpv_TblTxt(oXpd, 4, _
                                            s2SttLft + sCoL + o0PrfT.sCoL, sCoY, _
                                            s2SttLft + sWidAll - o0PrfT.sCoL, sCoY + o0PrfT.sSiz, _
                                            LocalWorkState.PrintBottomNext, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                            o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                            -1, nClrLin, 0!, _
                                            0, "")
                        sBoxHei += o0PrfT.sSiz
                        sCoY += o0PrfT.sSiz
                    End If
                End If

        End Select

        '外枠
        b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sWidAll, sBoxHei, nClrLin, -1, s2LinOut, 0, "")

        ' This absolute Y is the anchor aZzp_PrfAar uses to place the remarks under the table.
        sRetY = sCoY                                                            '次データの開始座標Ｙ

    End Sub

    ''' <summary>
    ''' Prints the case document's header block. It reads document fields, tax settings and the
    ''' company row from FormatForm, addressee lines from CoverForm.CustomerSheet, and this document
    ''' kind's texts from DocumentTextSheet. The block ends with the amount line built from all
    ''' detail rows' sums.
    ''' </summary>
    Private Sub aZzp_PrfAao(ByRef oXpd As C1PrintDocument, ByVal bFmt2 As Boolean, ByVal nPge As Integer)

        Dim bEra As Boolean = False                                             '和暦

        Dim dRteTax As Double                                                   '消費税率

        Dim jSumInc As Decimal                                                  '内税額
        Dim jSumNon As Decimal                                                  '外税額
        Dim jSumTax As Decimal                                                  '消費税額

        Dim nKndDoc As Integer = 0                                              '書類種類番号
        Dim nCopRow As Integer = 0                                              '会社行
        Dim nFraKnd As Integer = 0                                              '端数区分
        Dim nFraMny As Integer = 0                                              '金額新旧区分
        Dim nInt As Integer = 0
        Dim nTaxKnd As Integer = 0                                              '消費税種類

        dRteTax = 0
        jSumInc = 0
        jSumNon = 0
        jSumTax = 0

        Dim qFlw(4) As String                                                   '書類共通
        Dim qFlw13(13) As String                                                '宛先
        Dim qFlw99(11) As String                                                '書類文
        Dim qDte As String = ""                                                 '日付

        With FormatForm
            ' General-sheet rows 1 to 4 fill qFlw(1..4), detail-sheet rows 1 to 12 fill qFlw13,
            ' and item-sheet column nKndDoc rows 1 to 10 fill qFlw99.
            For nInt = 1 To UBound(qFlw)
                qFlw(nInt) = qXta_Get(.GeneralSheet, 1, nInt, 1, False)
            Next

            ' General sheet row 5 is the era flag, row 6 the tax kind, row 8 the rate in percent,
            ' rows 9 and 10 the fraction choices, and row 13's tag the company row.
            bEra = bXta_Get(.GeneralSheet, 1, 5)
            nTaxKnd = nXta_Cbo(.GeneralSheet, 1, 6)
            dRteTax = dXta_Get(.GeneralSheet, 1, 8)
            nFraKnd = nXta_Cbo(.GeneralSheet, 1, 9)
            nFraMny = nXta_Cbo(.GeneralSheet, 1, 10)
            nCopRow = nXta_Tag(.GeneralSheet, 1, 13)

            ' A company row outside 1 to o1Max.nCopS falls back to 1, so the CompanyStyles lookups
            ' stay in range.
            Select Case nCopRow
                Case 1 To o1Max.nCopS
                Case Else : nCopRow = 1
            End Select
        End With

        With CoverForm
            For nInt = 1 To UBound(qFlw13) - 1
                qFlw13(nInt) = qXta_Get(.CustomerSheet, 1, nInt, 1, False)
            Next

            nKndDoc = Settings.nKndDoc
            For nInt = 1 To UBound(qFlw99) - 1
                qFlw99(nInt) = qXta_Get(.DocumentTextSheet, nKndDoc, nInt, 1, False)
            Next
        End With

        '書類共通
        If bXta_PrfGet("書類案件名") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw(1))      '書類案件名
        If bXta_PrfGet("書類覚書１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw(2))      '書類覚書１
        If bXta_PrfGet("書類覚書２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw(3))      '書類覚書２
        If bXta_PrfGet("合計請求書ＩＤ") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw(4))

        If bXta_PrfGet("No.") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(1))               '見積番号
        If bXta_PrfGet("郵便番号") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(2))          '郵便番号
        If bXta_PrfGet("住所１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(3))            '住所１
        If bXta_PrfGet("住所２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(4))            '住所２
        If bXta_PrfGet("住所３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(5))            '住所３

        '御中・殿
        If Features.bSir Then
            ' With Features.bSir on, general sheet row 12 chooses the PrintCopy suffixes over the
            ' PrintPerson ones. Only non-blank name lines get a suffix.
            If bXta_Get(FormatForm.GeneralSheet, 1, 12) Then
                If qFlw13(6).TrimEnd() <> "" Then qFlw13(6) += LocalWorkState.PrintCopy1       '御中その１
                If qFlw13(7).TrimEnd() <> "" Then qFlw13(7) += LocalWorkState.PrintCopy2       '御中その２
                If qFlw13(8).TrimEnd() <> "" Then qFlw13(8) += LocalWorkState.PrintCopy3       '御中その３
            Else
                If qFlw13(6).TrimEnd() <> "" Then qFlw13(6) += LocalWorkState.PrintPerson1       '殿その１
                If qFlw13(7).TrimEnd() <> "" Then qFlw13(7) += LocalWorkState.PrintPerson2       '殿その２
                If qFlw13(8).TrimEnd() <> "" Then qFlw13(8) += LocalWorkState.PrintPerson3       '殿その３
            End If
        End If

        If bXta_PrfGet("名前１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(6))        '名前１
        If bXta_PrfGet("名前２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(7))        '名前２
        If bXta_PrfGet("名前３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(8))        '名前３

        If bXta_PrfGet("電話番号") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(9))      '電話番号
        If bXta_PrfGet("メールアドレス") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(10))      'メールアドレス
        If bXta_PrfGet("ＵＲＬ") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(11))      'ＵＲＬ

        If bXta_PrfGet("表書入力覚書") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw13(12))      '表書入力覚書

        '自社情報
        If bXta_PrfGet("自社情報１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue01)
        If bXta_PrfGet("自社情報２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue02)
        If bXta_PrfGet("自社情報３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue03)
        If bXta_PrfGet("自社情報４") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue04)
        If bXta_PrfGet("自社情報５") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue05)
        If bXta_PrfGet("自社情報６") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue06)
        If bXta_PrfGet("自社情報７") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue07)
        If bXta_PrfGet("自社情報８") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue08)
        If bXta_PrfGet("自社情報９") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue09)
        If bXta_PrfGet("自社情報１０") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , CompanyStyles(nCopRow).CopyValue10)

        Call aZzp_OutAaoStamp(oXpd, bFmt2, nPge)                            '印鑑

        If bXta_PrfGet("日付") Then                   '日付
            ' The date is document text row 1. qZzp_Era prints PrintDateNone when it is not a
            ' 10-byte date.
            qDte = qZzp_Era(bEra, qFlw99(1))
            Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qDte)
        End If

        Call aZzp_OutAaoNme(oXpd, bFmt2, nPge, qFlw99(2))     '書類名

        If bXta_PrfGet("印刷書類文１") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(3))    '書類文１
        If bXta_PrfGet("印刷書類文２") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(4))    '書類文２
        If bXta_PrfGet("印刷書類文３") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(5))    '書類文３
        If bXta_PrfGet("印刷書類文４") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(6))    '書類文４
        If bXta_PrfGet("印刷書類文５") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(7))    '書類文５
        If bXta_PrfGet("印刷書類文６") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(8))    '書類文６
        If bXta_PrfGet("印刷書類文７") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(9))    '書類文７
        If bXta_PrfGet("印刷書類文８") Then Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qFlw99(10))   '書類文８

        ' -1 totals all detail rows, so every page shows the whole document's amount.
        Call aZzc_AamSumTtl(-1, jSumInc, jSumNon, jSumTax)                     '明細全行の合計

        '提示金額
        Call aZzp_OutAaoPut(oXpd, bFmt2, nPge, nTaxKnd, nFraKnd, nFraMny, dRteTax, jSumInc, jSumNon, jSumTax)

    End Sub

    '備考行データ
    Private Sub aZzp_PrfAar(ByRef oXpd As C1PrintDocument, _
                            ByVal bFmt2 As Boolean, _
                            ByVal nPge As Integer, _
                            ByVal sY As Single)

        ' Prints this page's slice of remarks from RemarksForm.RemarksSheet: a heading line and
        ' o1Max.nAarOneRowS body lines. When 備考座標 is on, they are placed under the detail table at
        ' sY instead of at their fixed positions.
        Dim bGetY As Boolean = False                                            '表示座標取得

        Dim nRow As Integer = 0
        Dim nRowS As Integer = 0                                                '開始行
        Dim nRowE As Integer = 0                                                '終了行

        Dim nCnt As Integer = 0

        Dim qAar(o1Max.nAarOneRowS + 1) As String                               '備考行

        ' Example: five remark rows per page give rows 1 to 5 on page 1 and rows 6 to 10 on page
        ' 2.
        nRowS = (nPge - 1) * o1Max.nAarOneRowS + 1                              '開始行
        nRowE = nRowS + o1Max.nAarOneRowS - 1                                   '終了行

        With RemarksForm.RemarksSheet
            For nRow = nRowS To nRowE
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, nRow - 1)

                nCnt += 1
                qAar(nCnt) = .CellText

            Next nRow
        End With

        ' 備考座標 decides whether the heading and body follow the table bottom sY or keep their
        ' configured tops.
        If bXta_PrfGet("備考座標") Then bGetY = b_Cchg(o0PrfT.qDat)             '表示座標取得

        If bXta_PrfGet("備考見出し") Then
            If b_Cchg(o0PrfT.qDat) Then
                If bGetY Then
                    ' sY is absolute, while aZzp_OutTxt adds s2SttTop back, so it is subtracted
                    ' here with a 2-unit gap. Example: s2SttTop 10, sY 180 give sCoT 172, drawn at
                    ' 182.
                    sY = sY - s2SttTop + 2
                    o0PrfT.sCoT = sY
                End If
                Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , LocalWorkState.PrintAarHead)    '備考
            End If
        End If

        If bXta_PrfGet("備考本文") Then
            If b_Cchg(o0PrfT.qDat) Then
                If bGetY Then
                    ' The body starts one heading height plus 1 below the heading. sY is ByVal, so
                    ' the caller's value is unchanged.
                    sY = sY + o0PrfT.sSiz + 1
                    o0PrfT.sCoT = sY
                End If

                ' All nAarOneRowS lines are printed, blank ones included. sCoT moves down by the
                ' body setting's sSiz each time, so the lines stay evenly spaced.
                For nCnt = 1 To o1Max.nAarOneRowS
                    Call aZzp_OutTxt(oXpd, bFmt2, True, nPge, , qAar(nCnt))
                    o0PrfT.sCoT = o0PrfT.sCoT + o0PrfT.sSiz
                Next nCnt
            End If
        End If

    End Sub

    '実行予算書類
    Private Sub aZzp_Zik(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Prints the execution budget for the row selected in ListForm.DataSheet. A two-column
        ' summary of that row sits on each page, followed by detail rows two lines each with
        ' per-page sums, and the grand totals on the last page.
        Dim bPrn As Boolean = False                                             '印刷フラグ
        Dim bSur As Boolean = False                                             'カンマ表示
        Dim bFmt2 As Boolean                                                    '書式２

        Dim jSum01() As Decimal                                                 '集計（頁別）
        Dim jSum02() As Decimal
        Dim jSum03() As Decimal
        Dim jSum04() As Decimal
        Dim jSum05() As Decimal
        Dim jSum06() As Decimal
        Dim jSum07() As Decimal
        Dim jSum08() As Decimal
        Dim jSum09() As Decimal
        Dim jSum10() As Decimal

        Dim nAamAddS As Integer = 0                                             '追加行数
        Dim nAamRowS As Integer = 0                                             '行数
        Dim nClmS As Integer                                                    '列数
        Dim nAllPgeS As Integer = 0                                             '全頁数
        Dim nAllRowS As Integer = 0                                             '合計行数
        Dim nPgeWxt As Integer = 0                                              '印刷頁数
        Dim nKta As Integer = 0                                                 '小数桁
        Dim nPge As Integer = 0                                                 '頁
        Dim nRowS As Integer = 0                                                '選択行
        Dim nLen As Integer = 0
        Dim nRow As Integer

        Dim qAao As String                                                      '表書データ
        Dim qDatA() As String                                                   'データ
        Dim qHedA() As String                                                   '見出し
        Dim qTtl As String                                                      '頁文字列
        Dim qPge As String                                                      '全頁数
        Dim qPprSiz As String
        Dim qFlw13() As String                                                  '合計
        Dim qSumPge() As String                                                 '頁計
        Dim qWrk As String

        Dim sCoL As Single = 0!                                                 '印刷位置座標左
        Dim sCoT As Single = 0!                                                 '印刷位置座標上

        nClmS = 0
        qAao = ""
        qTtl = ""
        qPge = ""
        qPprSiz = ""
        qWrk = ""
        bFmt2 = False

        ReDim jSum01(0)
        ReDim jSum02(0)
        ReDim jSum03(0)
        ReDim jSum04(0)
        ReDim jSum05(0)
        ReDim jSum06(0)
        ReDim jSum07(0)
        ReDim jSum08(0)
        ReDim jSum09(0)
        ReDim jSum10(0)
        ReDim qFlw13(4)

        With ListForm.DataSheet

            nClmS = .MaxColumns

            ' The selected record is the sheet's active row. Captions and values are read for
            ' columns 3 to 19, so qHedA and qDatA are indexed by spreadsheet column.
            Dim tR As GrapeCity.Win.ElTabelleSheet.Position = .ActivePosition
            nRowS = tR.Row + 1

            ReDim qHedA(nClmS + 1)
            ReDim qDatA(nClmS + 1)
            For nRow = 3 To 19
                qHedA(nRow) = .ColumnHeaders.Item(nRow - 1).Caption                '見出し

                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nRow - 1, nRowS - 1)
                qDatA(nRow) = .CellText                                             '選択行データ
            Next nRow

        End With

        ' Five lines of two cells, each cell showing a caption, a colon and the value. aZzp_ZikAao
        ' draws them as a 2 × 5 grid.
        qAao = "4:" & qHedA(3) & "： " & qDatA(3) & vbTab & "5:" & qHedA(7) & "： " & qDatA(7) & vbCrLf
        qAao &= "4:" & qHedA(9) & "： " & qDatA(9) & vbTab & "5:" & qHedA(8) & "： " & qDatA(8) & vbCrLf
        qAao &= "4:" & qHedA(10) & "： " & qDatA(10) & vbTab & "5:" & qHedA(15) & "： " & qDatA(15) & vbCrLf
        qAao &= "4:" & qHedA(11) & "： " & qDatA(11) & vbTab & "5:" & qHedA(13) & "： " & qDatA(13) & vbCrLf
        qAao &= "4:" & qHedA(12) & "： " & qDatA(12) & vbTab & "5:" & qHedA(14) & "： " & qDatA(14) & vbCrLf

        Call aXpv_Margin(oXpv, sCoL, sCoT, 0!, 0!, 0!, 0!)                      'マージンの取得

        If bXta_PrfGet("共通フォント名") Then q2FntNme = o0PrfT.qDat            '共通フォント名の取得
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        If bXta_PrfGet("用紙") Then                                             '用紙の取得
            Select Case n_Cchg(o0PrfT.qDat)
                Case 1 : qPprSiz = "Ａ５縦"
                Case 2 : qPprSiz = "Ａ５横"
                Case 4 : qPprSiz = "Ａ４横"
                Case 5 : qPprSiz = "Ａ３縦"
                Case 6 : qPprSiz = "Ａ３横"
                Case 7 : qPprSiz = "Ｂ５縦"
                Case 8 : qPprSiz = "Ｂ５横"
                Case 9 : qPprSiz = "Ｂ４縦"
                Case 10 : qPprSiz = "Ｂ４横"
                Case Else : qPprSiz = "Ａ４縦"
            End Select
        End If
        If qPprSiz = "" Then qPprSiz = "Ａ４縦"

        If bXta_PrfGet("明細外枠罫線") Then s2LinOut = sZzp_PenWid(o0PrfT.qDat)             '罫線太さの取得
        If bXta_PrfGet("明細内枠罫線") Then
            s2LinInn = sZzp_PenWid(o0PrfT.qDat)
            q0Dmy = o0PrfT.qDat
        End If

        If bXta_PrfGet("印刷開始座標") Then                                     '印刷開始座標の取得（座標設定値がある場合のみ）
            s2SttLft = sCoL + o0PrfT.sCoL
            s2SttTop = sCoT + o0PrfT.sCoT
        End If

        '***** 印刷 *****
        bPrn = True
        Call aXpv_Ini(oXpd, bPrn, LocalWorkState.bChkPaper, qPprSiz)            '帳票の初期化

        With oXpd
            .StartDoc()

            'ページサイズ
            s2PprWid = 0!                                                       '用紙幅
            qWrk = .PageLayout.PageSettings.Width.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprWid = s_Cchg(qWrk)
            End If
            If s2PprWid <= 0! Then s2PprWid = 999

            s2PprHei = 0!                                                       '用紙高さ
            qWrk = .PageLayout.PageSettings.Height.ToString()
            nLen = n_LenB(qWrk) - 2
            If nLen > 0 Then
                qWrk = q_MidB(qWrk, 1, nLen)
                s2PprHei = s_Cchg(qWrk)
            End If
            If s2PprHei <= 0! Then s2PprHei = 999

            ' Page counts and sums must exist before the loop. The sum arrays are indexed by page,
            ' and index nAllPgeS + 1 holds the totals.
            Call aZzp_AamRowPges(nAamRowS, nAamAddS, nAllRowS, nAllPgeS)                    '全項目数の取得

            Call aZzc_AamSumPgeTax(nAllPgeS, nKta, bSur, jSum01, jSum02, jSum03, jSum04, _
                                   jSum05, jSum06, jSum07, jSum08, jSum09, jSum10)          '頁計、総合計の計算

            ' Grand totals from the first three sum arrays at the totals index. They feed the last
            ' page's total row.
            qFlw13(1) = q_NumFmt(bSur, True, KetaAmount, nKta, jSum01(nAllPgeS + 1))
            qFlw13(2) = q_NumFmt(bSur, True, KetaAmount, nKta, jSum02(nAllPgeS + 1))
            qFlw13(3) = q_NumFmt(bSur, True, KetaAmount, nKta, jSum03(nAllPgeS + 1))

            ' Clamped after the sums are built. StartPage ends in 1 through the page count, or 0
            ' when there are no pages.
            If Settings.StartPage < 1 Then Settings.StartPage = 1                   '開始頁
            If Settings.StartPage > nAllPgeS Then Settings.StartPage = nAllPgeS

            qPge = "/" & nAllPgeS.ToString()                                    '全頁数
            For nPge = Settings.StartPage To Settings.nEnd

                nPgeWxt += 1                                                    'ページ数
                If bXta_PrfGet("ページ") Then                                     '頁
                    qTtl = ""
                    Select Case n_Cchg(o0PrfT.qDat)                                 '頁（1:あり、2:複数の時）
                        Case 1
                            qTtl = "Page: " & nPge.ToString() & qPge
                        Case 2
                            If nAllPgeS > 1 Then qTtl = "Page: " & nPge.ToString() & qPge
                    End Select
                    Call aZzp_OutTxt(oXpd, bFmt2, False, , , qTtl)          '頁
                End If

                Call aZzp_ZikAao(oXpd, bFmt2, nPge, qAao)                           '表書

                ReDim qSumPge(4)
                ' This page's sums of the first, fourth and seventh arrays. They appear in the
                ' page-sum row under the labels 金額, 原価金額 and 粗利金額.
                qSumPge(1) = q_NumFmt(bSur, True, KetaAmount, nKta, jSum01(nPge))
                qSumPge(2) = q_NumFmt(bSur, True, KetaAmount, nKta, jSum04(nPge))
                qSumPge(3) = q_NumFmt(bSur, True, KetaAmount, nKta, jSum07(nPge))

                ' The last flag is nPge = nAllPgeS. Only that page gets the grand-total row.
                Call aZzp_ZikAam(oXpd, nAamRowS, nAamAddS, nAllRowS, nAllPgeS, nPge, (nPge = nAllPgeS), qSumPge, qFlw13)               '明細

                Call aZzp_Exp(oXpd)                                                 '体験版の刻印

                If nPge >= nAllPgeS Then Exit For                              'データ終了

                oXpd.NewPage()

            Next nPge

            nRetPgeS += nPgeWxt                                                     'ページ数

            Call .EndDoc()

        End With

    End Sub

    '実行予算書 明細行
    Private Sub aZzp_ZikAam(ByRef oXpd As C1PrintDocument, _
                            ByVal nAamRowS As Integer, _
                            ByVal nAamAddS As Integer, _
                            ByVal nAllRowS As Integer, _
                            ByVal nAllPgeS As Integer, _
                            ByVal nPge As Integer, _
                            ByVal bPgeLast As Boolean, _
                            ByVal qSumPge() As String, _
                            ByVal qSumAll() As String)

        ' Draws one budget page's detail rows from DetailForm.DataSheet: an optional two-line
        ' heading, two lines per row, the page-sum row and on the last page the total row, each
        ' with its own box. Coordinates here are relative, and s2SttTop is added at every draw.
        Dim nBakClr As Integer = 0                                              '行背景色
        Dim nBakClrA(3) As Integer                                              '背景色（奇数行、偶数行）
        Dim nHedBak As Integer = 0                                              '見出し背景色
        Dim nClrLin As Integer = 0                                              '罫線色
        Dim nCol As Integer = 0
        Dim nColS As Integer = 0                                                '列数
        Dim nRow As Integer = 0
        Dim nRowEnd As Integer = 0                                              'データ終了行番号
        Dim nRowStt As Integer = 0                                              'データ開始行番号

        Dim qClpCol As String = ""                                              '列幅
        Dim qTxt As String = ""                                                 '文字列
        Dim qCell() As String                                                   'セル文字列
        Dim qFntNme As String = ""
        Dim qSuu2 As String = ""                                                '数量２
        Dim qTni2 As String = ""                                                '単位２

        Dim sCoL As Single = 0!
        Dim sCoT As Single = 0!
        Dim sPit As Single = 0!                                                 'ピッチ
        Dim sWid As Single = 0!                                                 '全体幅
        Dim sCoY As Single = 0!                                                 '行座標

        If bXta_PrfGet("最初の明細行") Then
            sCoL = o0PrfT.sCoL
            sCoT = o0PrfT.sCoT
            nClrLin = nXpv_Clr(o0PrfT.qClr)
        End If

        ' sCoY runs relative to the start offset, unlike aZzp_PrfAam, where it is absolute.
        sCoY = sCoT

        If bXta_PrfGet("明細行間") Then sPit = o0PrfT.sSiz                      'ピッチの取得

        '列幅
        If bXta_PrfGet("明細１列目") Then                                       '１列目
            qClpCol = o0PrfT.sSiz & vbTab
            sWid = o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細２列目") Then                                       '２列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細３列目") Then                                       '３列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細４列目") Then                                       '４列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細５列目") Then                                       '５列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細６列目") Then                                       '６列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細７列目") Then                                       '７列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細８目") Then                                         '８列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("明細９列目") Then                                       '９列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If Features.bTax Then
            If bXta_PrfGet("明細１０列目") Then                                 '10列目
                qClpCol &= o0PrfT.sSiz & vbTab
                sWid += o0PrfT.sSiz
            End If
        Else
        End If

        nHedBak = -1
        If bXta_PrfGet("明細見出し背景") Then                                   '見出し背景色
            If o0PrfT.bNet Then nHedBak = nXpv_Clr(o0PrfT.qClr)
        End If

        '見出し行
        If bXta_PrfGet("明細見出し") Then

            ' The heading's first line matches the first data line, and the second line starts
            ' with the row type caption. The tax captions are added only when Features.bTax is on.
            qTxt = "5:【 行 】" & vbTab & _
                   "5:" & Header.qAamHin1 & vbTab & _
                   "5:" & Header.qAamSuu1 & vbTab & _
                   "5:" & Header.qAamTni1 & vbTab & _
                   "5:" & Header.qAamTnk & vbTab & _
                   "5:" & Header.qAamTek & vbTab & _
                   "5:" & Header.qAamGenT & vbTab & _
                   "5:" & Header.qAamAraT & vbTab & _
                   "5:" & Header.qAamHyo
            If Features.bTax Then
                nColS = 10
                qTxt = qTxt & vbTab & "5:" & Header.qAamTax1 & vbCrLf
            Else
                nColS = 9
                qTxt &= vbCrLf
            End If

            If Features.bSuuS Then
                qSuu2 = "5:" & Header.qAamSuu2
                qTni2 = "5:" & Header.qAamTni2
            End If

            qTxt = qTxt & "5:行属性" & vbTab & _
                   "5:" & Header.qAamHin2 & vbTab & _
                   qSuu2 & vbTab & _
                   qTni2 & vbTab & _
                   "5:" & Header.qAamKin & vbTab & _
                   "5:" & Header.qAamOboe & vbTab & _
                   "5:" & Header.qAamGenK & vbTab & _
                   "5:" & Header.qAamAraK & vbTab & _
                   "5:" & Header.qAamAraR
            If Features.bTax Then
                qTxt = qTxt & vbTab & "5:" & Header.qAamTax2 & vbCrLf
            Else
                qTxt &= vbCrLf
            End If

            If b_Cchg(o0PrfT.qDat) Then
                ' The heading appears on page 1, and on later pages only when it is not flagged
                ' first-page-only.
                If nPge = 1 Or Not o0PrfT.bPge1 Then
                    qFntNme = o0PrfT.qFntNme
                    If qFntNme = "" Then qFntNme = q2FntNme

                    b0Dmy = bXpv_TblFraTxt(oXpd, nColS, 2, _
                                           s2SttLft + sCoL, s2SttTop + sCoY, _
                                           sPit * 2!, _
                                           qClpCol, qTxt, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                           o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                           nHedBak, nClrLin, s2LinInn, _
                                           0, "")

                    b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, s2SttTop + sCoY, sWid, sPit * 2!, nClrLin, -1, s2LinOut, 0, "")

                    sCoY += sPit * 2!
                End If
            End If

        End If

        nBakClrA(1) = -1
        nBakClrA(2) = -1
        If bXta_PrfGet("奇数行背景") Then                                       '背景色の取得（奇数行）
            If o0PrfT.bNet Then nBakClrA(1) = nXpv_Clr(o0PrfT.qClr)
        End If
        If bXta_PrfGet("偶数行背景") Then                                       '　〃（偶数行）
            If o0PrfT.bNet Then nBakClrA(2) = nXpv_Clr(o0PrfT.qClr)
        End If

        ' Same row ranges as aZzp_PrfAam. Each row is two lines tall, so later pages start 2 ×
        ' sPit × nAamAddS higher.
        Select Case nPge
            Case 1
                nRowStt = 1
                nRowEnd = nAamRowS
            Case Else
                sCoY -= sPit * 2! * nAamAddS
                nRowStt = nAamRowS + (nAamRowS + nAamAddS) * (nPge - 2) + 1
                nRowEnd = nRowStt + nAamRowS + nAamAddS - 1
        End Select

        'データ行
        If bXta_PrfGet("明細データ") Then

            For nRow = nRowStt To nRowEnd

                qTxt = ""
                ReDim qCell(21)

                Select Case nRow
                    ' Only rows up to nAllRowS get text. Later rows draw empty two-line cells,
                    ' keeping the page's row count.
                    Case Is <= nAllRowS

                        With DetailForm.DataSheet
                            ' Reads 20 cells, zero-based columns 0 to 19, into qCell(1) to
                            ' qCell(20) by moving the sheet's CellPosition.
                            For nCol = 1 To 20
                                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                                qCell(nCol) = .CellText
                            Next nCol
                        End With

                        qTxt = "4:【 " & nRow.ToString() & " 】" & vbTab & _
                               "4:" & qCell(3) & vbTab & _
                               "6:" & qCell(5) & vbTab & _
                               "4:" & qCell(6) & vbTab & _
                               "6:" & qCell(7) & vbTab & _
                               "4:" & qCell(9) & vbTab & _
                               "6:" & qCell(16) & vbTab & _
                               "6:" & qCell(18) & vbTab & _
                               "6:" & qCell(15)
                        If Features.bTax Then
                            qTxt = qTxt & vbTab & "5:" & qCell(13) & vbCrLf
                        Else
                            qTxt &= vbCrLf
                        End If

                        If Features.bSuuS Then
                            qSuu2 = "6:" & qCell(10)
                            qTni2 = "4:" & qCell(11)
                        Else
                            qSuu2 = ""
                            qTni2 = ""
                        End If

                        qTxt = qTxt & "5:" & qCell(2) & vbTab & _
                               "4:" & qCell(4) & vbTab & _
                               qSuu2 & vbTab & _
                               qTni2 & vbTab & _
                               "6:" & qCell(8) & vbTab & _
                               "4:" & qCell(12) & vbTab & _
                               "6:" & qCell(17) & vbTab & _
                               "6:" & qCell(19) & vbTab & _
                               "6:" & qCell(20)
                        If Features.bTax Then
                            qTxt = qTxt & vbTab & "5:" & qCell(14) & vbCrLf
                        Else
                            qTxt &= vbCrLf
                        End If

                End Select

                Select Case nRow Mod 2                                          '背景色の取得
                    Case 1 : nBakClr = nBakClrA(1)
                    Case Else : nBakClr = nBakClrA(2)
                End Select

                qFntNme = o0PrfT.qFntNme
                If qFntNme = "" Then qFntNme = q2FntNme

                b0Dmy = bXpv_TblFraTxt(oXpd, nColS, 2, _
                                       s2SttLft + sCoL, s2SttTop + sCoY, _
                                       sPit * 2!, _
                                       qClpCol, qTxt, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                       o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                       nBakClr, nClrLin, s2LinInn, _
                                       0, "")

                sCoY += sPit * 2!

            Next nRow

            ' A box from the first row's top to the last row's bottom, drawn only when data rows
            ' were drawn.
            b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sWid, sCoY - sCoT, nClrLin, -1, s2LinOut, 0, "")

        End If

        '頁計、総合計行
        If bXta_PrfGet("計行間") Then sPit = o0PrfT.sSiz
        If bXta_PrfGet("計１列目") Then                                         '１列目
            qClpCol = o0PrfT.sSiz & vbTab
            sWid = o0PrfT.sSiz
        End If

        If bXta_PrfGet("計２列目") Then                                         '２列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        If bXta_PrfGet("計３列目") Then                                         '３列目
            qClpCol &= o0PrfT.sSiz & vbTab
            sWid += o0PrfT.sSiz
        End If

        sCoT = sCoY

        nHedBak = -1
        If bXta_PrfGet("頁計背景") Then                                         '頁計背景色
            If o0PrfT.bNet Then nHedBak = nXpv_Clr(o0PrfT.qClr)
        End If

        If bXta_PrfGet("頁計文字") Then
            If b_Cchg(o0PrfT.qDat) Then
                qTxt = "6:頁計－金額： " & qSumPge(1) & vbTab & _
                       "6:頁計－原価金額： " & qSumPge(2) & vbTab & _
                       "6:頁計－粗利金額： " & qSumPge(3) & vbCrLf

                qFntNme = o0PrfT.qFntNme
                If qFntNme = "" Then qFntNme = q2FntNme

                b0Dmy = bXpv_TblFraTxt(oXpd, 3, 1, _
                                       s2SttLft + sCoL, s2SttTop + sCoY, _
                                       sPit, _
                                       qClpCol, qTxt, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                       o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                       nHedBak, nClrLin, s2LinInn, _
                                       0, "")
                sCoY += sPit
            End If
        End If

        ' Only the last page gets the total row, with the grand totals labelled by the sum
        ' captions.
        If bPgeLast Then                                                        '合計行
            nHedBak = -1
            If bXta_PrfGet("合計背景") Then                                     '合計背景色
                If o0PrfT.bNet Then nHedBak = nXpv_Clr(o0PrfT.qClr)
            End If

            If bXta_PrfGet("合計文字") Then
                If b_Cchg(o0PrfT.qDat) Then
                    qTxt = "6:" & LocalWorkState.qPrnSumInc & "： " & qSumAll(1) & vbTab & _
                           "6:" & LocalWorkState.qPrnSumNon & "： " & qSumAll(2) & vbTab & _
                           "6:" & LocalWorkState.qPrnSumTax & "： " & qSumAll(3) & vbCrLf

                    qFntNme = o0PrfT.qFntNme
                    If qFntNme = "" Then qFntNme = q2FntNme

                    b0Dmy = bXpv_TblFraTxt(oXpd, 3, 1, _
                                           s2SttLft + sCoL, s2SttTop + sCoY, _
                                           sPit, _
                                           qClpCol, qTxt, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), _
                                           o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, _
                                           nHedBak, nClrLin, s2LinInn, _
                                           0, "")
                    sCoY += sPit
                End If
            End If
        End If

        b0Dmy = bXpv_Box(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sWid, sCoY - sCoT, nClrLin, -1, s2LinOut, 0, "")

    End Sub

    '実行予算書 表書
    Private Sub aZzp_ZikAao(ByRef oXpd As C1PrintDocument, _
                            ByVal bFmt2 As Boolean, _
                            ByVal nPge As Integer, _
                            ByVal qClpTxtAao As String)

        ' Draws the budget's title and the two-column summary block built in aZzp_Zik. The block's
        ' origin, line height, widths and background come from their settings, and its data
        ' setting's flags decide whether it prints on this page.
        Dim nClrHan As Integer = 0                                              '背景色
        Dim nClr As Integer = 0                                                 '罫線色
        Dim nFrom As Integer = 0

        Dim qClpTxt As String                                                   '列幅
        Dim qFntNme As String
        Dim qTtl As String

        Dim sCoL As Single = 0!
        Dim sCoT As Single = 0!
        Dim sSiz As Single = 0!

        qClpTxt = ""
        qFntNme = ""
        qTtl = ""

        If bFmt2 Then
            nFrom = 0
        Else
            nFrom = 1
        End If

        If bXta_PrfGet("タイトル文字") Then
            qTtl = "【 実行予算書 】"
            Call aZzp_OutTxt(oXpd, bFmt2, True, , , qTtl)
        End If

        nClrHan = -1
        If bXta_PrfGet("タイトル背景") Then                               'タイトル背景色
            If o0PrfT.bNet Then nClrHan = nXpv_Clr(o0PrfT.qClr)
        End If

        If bXta_PrfGet("最初の表書行") Then
            sCoL = o0PrfT.sCoL
            sCoT = o0PrfT.sCoT
            nClr = nXpv_Clr(o0PrfT.qClr)
        End If

        If bXta_PrfGet("表書行間") Then sSiz = o0PrfT.sSiz                    '行の高さ

        ' Two widths, one for each summary column.
        If bXta_PrfGet("表書１列目") Then qClpTxt = o0PrfT.sSiz & vbTab       '列幅

        If bXta_PrfGet("表書２列目") Then qClpTxt &= o0PrfT.sSiz & vbTab

        If bXta_PrfGet("表書データ") Then
            If b_Cchg(o0PrfT.qDat) = False Then GoTo AAO_RTN
            If o0PrfT.bPge1 And nPge > nFrom Then GoTo AAO_RTN

            qFntNme = o0PrfT.qFntNme
            If qFntNme = "" Then qFntNme = q2FntNme

            ' Two columns by five lines, total height sSiz × 5.
            b0Dmy = bXpv_TblFraTxt(oXpd, 2, 5, s2SttLft + sCoL, s2SttTop + sCoT, sSiz * 5!, qClpTxt, qClpTxtAao, qFntNme, o0PrfT.sFntSiz, nXpv_Clr(o0PrfT.qClr), o0PrfT.bFntB, o0PrfT.bFntU, o0PrfT.bFntI, nClrHan, nClr, s2LinInn, 0, "")

        End If

AAO_RTN:

    End Sub

    '外罫線の太さ（標準：0.4）
    Private Function sZzp_PenWid(ByVal qKnd As String) As Single

        ' Maps the stored line-width code, compared as text, to a width. Codes 1 to 3 and 5 to 9
        ' have their own width, and every other code gives 0.4.
        Dim sRet As Single = 0.4!                                      '罫線太さ

        Select Case qKnd
            Case "1" : sRet = 0.1!
            Case "2" : sRet = 0.2!
            Case "3" : sRet = 0.3!
            Case "5" : sRet = 0.5!
            Case "6" : sRet = 0.6!
            Case "7" : sRet = 0.7!
            Case "8" : sRet = 0.18!
            Case "9" : sRet = 0.25!
            Case Else : sRet = 0.4!
        End Select

        Return sRet

    End Function

    Private Function qZzp_Era(ByVal bEra As Boolean, _
                              ByVal qDte As String) As String

        Dim nFmt As Integer = 0                                                 '書式

        Dim qRet As String = ""
        Dim qWrk As String

        ' Only 10-position date text is formatted. Anything else, including the unfilled mask
        ' ____/__/__, prints LocalWorkState.PrintDateNone.
        If n_LenB(qDte) <> 10 Then qDte = ""
        If qDte = "____/__/__" Then qDte = ""

        qWrk = qDte.TrimEnd

        If qWrk = "" Then
            qRet = LocalWorkState.PrintDateNone
        Else
            ' DateFormatIndex 1 to 3 select q_Dte codes 11, 12 and 21, and anything else 22. n_Dte
            ' converts the checked date text before reformatting.
            Select Case LocalWorkState.DateFormatIndex
                Case 1 : nFmt = 11
                Case 2 : nFmt = 12
                Case 3 : nFmt = 21
                Case Else : nFmt = 22
            End Select
            qRet = q_Dte(n_Dte(qDte), bEra, nFmt)
        End If

        Return qRet

    End Function

    Private Function qZzp_LclFil(ByVal qPthFil As String) As String

        ' Resolves a bare file name against the application folder. When b_FilDiv succeeds and
        ' finds no directory part, the name is prefixed with q_AppPth(True), and that path is used
        ' only if b_Dir1 reports the file exists. Every other case returns the input unchanged.
        Dim bPrn As Boolean = False                                             'ファイル有無

        Dim qRet As String = ""

        Dim qPth As String = ""
        Dim qFil As String = qPthFil
        Dim qFlw As String = qPthFil
        Dim qNme As String = ""
        Dim qExt As String = ""
        Dim qWrk As String = ""

        Dim nErr As Integer = 0
        Dim qMsg As String = ""

        If b_FilDiv(qFlw, qPth, qNme, qExt, qWrk, nErr, qMsg) Then
            If qPth = "" Then
                qRet = q_AppPth(True) & qPthFil
                If b_Dir1(qRet, bPrn, 0, "") Then
                    If bPrn Then qFil = qRet
                End If
            End If
        End If

        Return qFil

    End Function

    Private Function qZzp_MnyFmt(ByVal qKnd As String, _
                                 ByVal jMny As Decimal, _
                                 ByVal qMinus As String, _
                                 ByVal qAddFront As String, _
                                 ByVal qAddBack As String) As String

        ' Formats an amount by kind. The kind picks the digit setting and the comma flag, from
        ' Header or from the detail format sheet's rows 4 and 5 in the matching column. An unknown
        ' kind keeps 0 digits with commas on. q_NumFmt then gets digits minus 1.
        Dim bChg As Boolean = True                                              'カンマ表示
        Dim nKna As Integer = 0                                                 '金額書式

        Dim qRet As String = ""

        Select Case qKnd
            Case "項目金額"
                nKna = Header.nAamKinKta
                bChg = Header.bAamKinCma
            Case "書類単価"
                With FormatForm
                    nKna = nXta_Cbo(.DetailSheet, 4, 9)       '単価_書式
                    bChg = bXta_Get(.DetailSheet, 5, 9)       '単価_カンマ表示
                End With
            Case "書類金額"
                With FormatForm
                    nKna = nXta_Cbo(.DetailSheet, 4, 10)      '金額_書式
                    bChg = bXta_Get(.DetailSheet, 5, 10)      '金額_カンマ表示
                End With
            Case "原価金額"
                With FormatForm
                    nKna = nXta_Cbo(.DetailSheet, 4, 19)      '原価金額_書式
                    bChg = bXta_Get(.DetailSheet, 5, 19)      '原価金額_カンマ表示
                End With
            Case "粗利金額"
                With FormatForm
                    nKna = nXta_Cbo(.DetailSheet, 4, 21)      '粗利金額_書式
                    bChg = bXta_Get(.DetailSheet, 5, 21)      '粗利金額_カンマ表示
                End With

            Case "項目金額合計請求書"
                nKna = Header.nAamKinKta
                bChg = Header.bAamKinCma
            Case "カスタマイズ開発"
                Select Case CustomerName
                    Case "zallatro"
                        With FormatForm
                            nKna = 1
                            bChg = bXta_Get(.DetailSheet, 5, 10)       '金額_カンマ表示
                        End With
                End Select
        End Select

        ' Negative amounts are formatted from their absolute value with the minus text before the
        ' front symbol. Example: -1500 with minus M, front F and back B gives M F 1,500 B when
        ' commas are on. Zero is blank only for 項目金額合計請求書.
        Select Case jMny
            Case Is < 0D
                qRet = q_NumFmt(bChg, True, KetaAmount, nKna - 1, Abs(jMny))
                qRet = qMinus & qAddFront & qRet & qAddBack
            Case 0D
                Select Case qKnd
                    Case "項目金額合計請求書"
                        qRet = ""
                    Case Else
                        qRet = qAddFront & q_NumFmt(bChg, True, KetaAmount, nKna - 1, jMny) & qAddBack
                End Select
            Case Else
                qRet = qAddFront & q_NumFmt(bChg, True, KetaAmount, nKna - 1, jMny) & qAddBack
        End Select

        Return qRet

    End Function

    Private Function qZzp_PosTxt(ByVal qPos As String, _
                                 ByRef bRetPrn As Boolean) As String

        ' Maps a column position setting to its cell alignment prefix and visibility: 2 centre, 3
        ' right, 4 hidden with an empty prefix, anything else left.
        Dim bRet As Boolean = False

        Dim qRet As String = ""

        Select Case qPos
            Case "2" : qRet = "5:" : bRet = True                           '位置：中
            Case "3" : qRet = "6:" : bRet = True                           '位置：右
            Case "4" : qRet = "" : bRet = False                            '非表示
            Case Else : qRet = "4:" : bRet = True                          '位置：左
        End Select

        bRetPrn = bRet

        Return qRet

    End Function

#Region "整備帳票"
    ''' <summary>
    ''' Draws a fixed maintenance block for one customer form. It places a machine row of five
    ''' 36-wide cells, ten lines of work content and two amount lines at set offsets from the start
    ''' offset, reading StartForm.Z141Sheet. Only the amount lines depend on a setting.
    ''' </summary>
    Public Sub PrintHeavyMachineForm(ByRef oXpd As C1PrintDocument)

        Dim jMny As Decimal                                                     '金額

        Dim nBakClr As Integer = 0                                              '見出し背景色
        Dim nRow As Integer = 0

        Dim qClpCol As String                                                   '列幅
        Dim qTxt As String                                                      'データ行
        Dim qHed As String                                                      '見出し行
        Dim qMinus As String                                                    'マイナス記号
        Dim qMny As String                                                      '金額文字列
        Dim qPut As String                                                      '出力文字列
        Dim qAddBack As String                                                  '後加算記号
        Dim qAddFront As String                                                 '前加算記号

        Dim sY As Single = 0!

        jMny = 0
        qClpCol = ""
        qTxt = ""
        qHed = ""
        qMinus = ""
        qMny = ""
        qPut = ""
        qAddBack = ""
        qAddFront = ""

        qMinus = LocalWorkState.qPrnMinus
        qAddFront = LocalWorkState.qPrnPutFront
        qAddBack = LocalWorkState.qPrnPutBack

        If bXta_PrfGet("明細合計見出し背景") Then
            If o0PrfT.bNet Then nBakClr = nXpv_Clr(o0PrfT.qClr)
        End If

        'ヘッダー
        qClpCol = "36" & vbTab & "36" & vbTab & "36" & vbTab & "36" & vbTab & "36"
        qHed = "5:整備機械名" & vbTab & "5:メーカー" & vbTab & "5:型式" & vbTab & "5:アワーメータ" & vbTab & "5:製造番号"

        With StartForm
            qTxt = "4:" & qXta_Get(.Z141Sheet, 1, 1, 1, False) & vbTab & _
                   "4:" & qXta_Get(.Z141Sheet, 1, 2, 1, False) & vbTab & _
                   "4:" & qXta_Get(.Z141Sheet, 1, 3, 1, False) & vbTab & _
                   "4:" & qXta_Get(.Z141Sheet, 1, 4, 1, False) & vbTab & _
                   "4:" & qXta_Get(.Z141Sheet, 1, 5, 1, False) & vbTab
        End With

        ' Heading row at 90 and values at 95, each 5 tall, inside a 10-tall box.
        b0Dmy = bXpv_Box(oXpd, s2SttLft + 0!, s2SttTop + 90!, 180!, 10!, 0, -1, s2LinOut, 0, "")

        b0Dmy = bXpv_TblFraTxt(oXpd, 5, 1, _
                               s2SttLft + 0!, s2SttTop + 90!, 5!, qClpCol, qHed, q2FntNme, 9!, 0, True, False, False, nBakClr, 0, s2LinInn, 0, "")

        b0Dmy = bXpv_TblFraTxt(oXpd, 5, 1, _
                               s2SttLft + 0!, s2SttTop + 95!, 5!, qClpCol, qTxt, q2FntNme, 9!, 0, True, False, False, -1, 0, s2LinInn, 0, "")

        '整備内容
        sY = 105!
        b0Dmy = bXpv_Box(oXpd, s2SttLft + 0!, s2SttTop + sY, 180!, 45!, 0, -1, s2LinOut, 0, "")

        b0Dmy = bXpv_TblFraTxt(oXpd, 5, 1, _
                               s2SttLft + 0!, s2SttTop + sY, 5!, "180", "5:整備内容", q2FntNme, 9!, 0, True, False, False, nBakClr, 0, s2LinInn, 0, "")

        ' Ten work lines from sheet rows 6 to 15, each 4 tall from 110. The last ends at 150,
        ' matching the 45-tall box that starts at 105.
        sY = 110!
        With StartForm
            For nRow = 6 To 15
                b0Dmy = bXpv_TblFraTxt(oXpd, 5, 1, _
                                       s2SttLft + 0!, s2SttTop + sY, 4!, "180", "4:" & qXta_Get(.Z141Sheet, 1, nRow, 1, False), q2FntNme, 9!, 0, True, False, False, -1, 0, s2LinInn, 0, "")
                sY += 4
            Next
        End With

        '金額
        If bXta_PrfGet("提示金額") Then
            ' o0PrfT.sCoT is overwritten so that aZzp_OutTxt places the labour line at 155. The
            ' other style values stay those of the 提示金額 setting.
            o0PrfT.sCoT = 155!

            jMny = jXta_Get(StartForm.Z141Sheet, 1, 16)
            qMny = qZzp_MnyFmt("書類金額", jMny, qMinus, qAddFront, qAddBack)
            qPut = "工 賃：" & qMny
            Call aZzp_OutTxt(oXpd, False, False, 0, False, qPut)

            o0PrfT.sCoT = 265!

            ' jMny is passed in the excluded-sum position. The parts total printed below is
            ' whatever aZzc_AamSumTtl leaves there, and the line is moved to 265.
            Call aZzc_AamSumTtl(-1, 0, jMny, 0)
            qMny = qZzp_MnyFmt("書類金額", jMny, qMinus, qAddFront, qAddBack)
            qPut = "部品合計金額：" & qMny
            Call aZzp_OutTxt(oXpd, False, False, 0, False, qPut)
        End If

    End Sub
#End Region

End Module
