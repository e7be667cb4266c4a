' Pastes master data into the detail and cover sheets, moves through the document list, assigns
' the next document number, prints or exports a PDF, rounds amounts, and rewrites unit prices in
' bulk. Several routines follow one pattern: seed shared state (BillingLoader.Master, TankTable,
' Selection), open a modal screen through ScreenRouter.ShowScreen, check that screen's entered
' flag, then write to a sheet and set AppStartup.Changed. Prompts are built in the shared
' q0Msg/q0Ttl and shown with n_MsgBox, and aZzc_Msg brackets slow work with a status text and wait
' cursor. Each method ends at a label that early exits reach through GoTo, so any code after that
' label runs on both the cancel and the success path.
Option Strict Off
Option Explicit On

Imports System.Web

Imports System.Text
Imports System.Data.OleDb

Imports GrapeCity.Win.ElTabelleSheet
Imports C1.C1Report

Partial Module AppConfig

#Region "＜参照変数＞ (値をセットしてから参照する)"

    '*****************
    '* 参照変数 *
    '*****************

#End Region

    '********************
    '* 明細マスタの処理 *
    '********************
    Public Sub PasteMasterAam(ByVal nPrc As Integer _
                        , ByVal nRow As Integer)

        '***********************************
        '* nPrc : 処理区分 (1:登録, 2:取消) *
        '* nRow : 行位置                   *
        '***********************************

        Dim nRowMax As Integer = 0
        ' qClpPst gets the current row's text; qClpCopAll stays empty except in cancel mode, where
        ' it gets columns 2 to 16 of the same row. ConfigureMaster receives both.
        Dim qClpPst As String = ""
        Dim qClpCopAll As String = ""

        ' Master.Price carries the processing mode (1 register, 2 cancel) into ConfigureMaster and
        ' is read again after it returns.
        BillingLoader.Master.Price = nPrc

        'クリップボードの文字列を退避
        If BillingLoader.Master.Price = 2 Then

            With ScreenRouter.DetailForm
                qClpCopAll = .DataSheet.qXta_Clp(2, nRow, 16, nRow, 1)
            End With

        End If

        'クリップボードにデータをコピー
        With ScreenRouter.DetailForm
            qClpPst = .DataSheet.qXta_Get(2, nRow, 1, False)
        End With

        ' When ConfigureMaster comes back with bEnt False, the jump skips both the paste and the
        ' change flag, so the document is not marked as modified.
        ConfigureMaster("aam1", 0, nRow, 0, qClpPst, qClpCopAll)
        If BillingLoader.Master.bEnt = False Then GoTo aZzc_MasAam_Exit

        ' Only register mode pastes anything; a confirmed cancel falls straight through to setting
        ' the change flag.
        If BillingLoader.Master.Price = 1 Then

            If CustomerName = "ハヤテ商店" Then

                '※顧客固有処理

                nRowMax = nZzc_AamRowS(False)
                ' Inserting rows pushes the trailing rows down, so the used row count plus the
                ' rows to insert is checked against the maximum. Example: 95 used rows, ZSelStart
                ' 8, maximum 100 gives 103 > 100, and the user is asked before rows are lost.
                If nRowMax + BillingLoader.Master.ZSelStart > o1Max.nAamRowS Then

                    q0Msg = "マスタデータを貼り付けると、最後の方の行が最大明細行数をオーバーして消失します。" & vbNewLine & vbNewLine & "マスタデータ貼り付けを実行しますか？"
                    q0Ttl = "■ マスタ ■"
                    If n_MsgBox(2, q0Msg, q0Ttl, 30, False) <> vbOK Then GoTo aZzc_MasAam_Exit
                End If

                ' The kind is offset by 3000 and anything outside 1 to 9 falls back to 1. Example:
                ' 3004 gives 4, while 2500 gives -500 and becomes 1.
                Dim nKnd As Integer = BillingLoader.Master.nKnd - 3000

                Select Case nKnd
                    Case 1 To 9
                    Case Else : nKnd = 1
                End Select

                ' Inserts ZSelStart - 1 rows below nRow, so the pasted block fills nRow plus the new
                ' rows instead of overwriting the rows that follow.
                aZzc_AamRowIns2(nKnd, nRow, BillingLoader.Master.ZSelStart - 1, False)

                With ScreenRouter.DetailForm
                    .DataSheet.Redraw = False '再描画OFF
                    ' The paste target runs from column 2 to 16 and from row nRow to nRow +
                    ' ZSelStart - 1, matching the rows just inserted. Redraw stays off until the
                    ' amounts are recalculated, so the sheet is repainted once.
                    .DataSheet.aXta_SetClpFlx(2, nRow, 16, nRow + BillingLoader.Master.ZSelStart - 1 _
                                                   , BillingLoader.Master.qSel, 1 _
                                                   , True)

                    CalculateRowAmounts(True, True, -1, True)
                    .DataSheet.Redraw = True '再描画ON
                End With
            Else

                '各社固有処理(共通処理)
                With ScreenRouter.DetailForm

                    ' In this branch the paste range is limited to the single row nRow.
                    .DataSheet.aXta_SetClpFlx(2, nRow, 16, nRow, BillingLoader.Master.qSel, 1, True)
                    ' ActivePosition is zero-based, so adding 1 gives the sheet row number that
                    ' CalculateRowAmounts is given here, instead of the -1 used after a multi-row
                    ' paste.
                    CalculateRowAmounts(True, True, .DataSheet.ActivePosition.Row + 1, True)

                End With
            End If

        End If

        AppStartup.Changed = True 'データ変更フラグON

aZzc_MasAam_Exit:

    End Sub

    '********************
    '* 名称マスタの処理 *
    '********************
    Public Sub PasteMasterAao(ByVal nPrc As Integer)

        '**************************************
        '* nPrc : 処理区分 (1:登録, 2:取消)   *
        '**************************************

        Dim nCol As Integer

        Dim nRow As Integer
        ' ConfigureMaster gets the fixed source row 6, and nRowPst works out to 6 in register mode
        ' (1 + 5) and 7 in cancel mode (2 + 5).
        nRow = 6                'マスタデータコピー対象行位置
        Dim nRowPst As Integer  'クリップボード貼り付け行位置
        nRowPst = nPrc + 5      '
        Dim qClpPst As String = ""  'クリップボードコピー文字列
        Dim qClpTxt(0) As String
        Dim nRowMax As Integer
        Dim nRow2 As Integer

        '登録処理時
        BillingLoader.Master.Price = nPrc

        '取消処理時にクリップボードの文字列を退避
        If BillingLoader.Master.Price = 2 Then

            ' In cancel mode, column 1 of every cover-sheet row is joined with tabs. Example: rows
            ' "A" and "B" give "A<tab>B<tab>", and TrimEnd then strips the trailing tab along with
            ' any trailing whitespace.
            With ScreenRouter.CoverForm
                nRowMax = .CustomerSheet.MaxRows
                For nRow2 = 1 To nRowMax
                    qClpPst = qClpPst & .CustomerSheet.qXta_Get(1, nRow2, 1, False) & vbTab
                Next
                qClpPst = qClpPst + ""
                qClpPst = qClpPst.TrimEnd()
            End With
        End If

        ConfigureMaster("aao1", nRow, nRowPst, 0, "", qClpPst)

        If BillingLoader.Master.bEnt = False Then GoTo aZzc_MasAao_Exit

        'クリップボードにコピーされている文字列を取得（配列へセット）
        If BillingLoader.Master.Price = 1 Then

            '登録処理時
            MessageDialogs.a_ClpAryCol(BillingLoader.Master.qSel, nCol, qClpTxt)

            ' a_ClpAryCol splits the selected text into qClpTxt and returns the value count in
            ' nCol. The count is clamped to the sheet's row count, so with 10 values and 8 rows
            ' only values 1 to 8 reach column 1 of rows 1 to 8.
            With ScreenRouter.CoverForm
                .CustomerSheet.Redraw = False '再描画OFF
                nRowMax = .CustomerSheet.MaxRows
                If nCol > nRowMax Then nCol = nRowMax
                For nRow2 = 1 To nCol
                    .CustomerSheet.aXta_SetTxt(1, nRow2, qClpTxt(nRow2), 1)
                Next
                .CustomerSheet.Redraw = True '再描画ON
            End With
        End If

        AppStartup.Changed = True 'データ変更フラグON

aZzc_MasAao_Exit:

    End Sub

    Public Sub aZzc_MasSetAry(ByVal nRowS As Integer _
                            , ByVal qClpAll As String _
                            )

        '****************************************
        ' クリップボードに退避する文字列を構成 *
        '****************************************

        Dim nRow As Integer
        Dim nRowWk As Integer
        Dim nRowAry As Integer
        Dim qClpWk() As String = Nothing
        Dim sbClp As New StringBuilder
        ' ReDim drops all chunks from an earlier call before the new ones are built.
        ReDim BillingLoader.Master.qClpDivA(o1Max.nMasDivS + 1)

        qClpWk = Split(qClpAll, vbCrLf)

        With sbClp
            For nRow = 1 To nRowS
                nRowWk = nRowWk + 1
                If nRowWk > 1000 Then
                    nRowAry = nRowAry + 1
                    BillingLoader.Master.qClpDivA(nRowAry) = .ToString()
                    .Remove(0, .Length)
                    nRowWk = 1
                End If
                .Append(qClpWk(nRow - 1) & vbCrLf)
                If nRow = nRowS Then
                    nRowAry = nRowAry + 1
                    BillingLoader.Master.qClpDivA(nRowAry) = .ToString()
                End If
            Next
        End With

    End Sub

    Public Sub LaunchMailer()

        ' When the PDF feature is on, the user may first produce a PDF through the print screen
        ' using flow kind 13. The mailer screen opens whatever the answer is.
        If Features.bPdf = True Then
            q0Msg = "現在の書類をメール添付するため、ＰＤＦ出力しますか？"
            q0Ttl = "■ 独自メーラ起動 ■"
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) = vbOK Then
                PrintComposer.Settings.nKndFlw = 13
                ScreenRouter.ShowScreen("pra1", "")
            End If
        End If

        Dim qIni As String = ""

        ScreenRouter.ShowScreen("mlx1", qIni)

    End Sub

    Public Sub aZzc_Msg(ByVal bMsg As Boolean _
                      , Optional ByVal qMsg As String = "しばらくお待ちください…" _
                      )

        '********************
        '* メッセージの出力 *
        '********************

        With ScreenRouter.StartForm

            ' Refresh forces the label and cursor to paint before the caller starts blocking work.
            ' Clearing does not refresh, because the form repaints normally once control returns.
            If bMsg = True Then
                CType(.StatusLabel, Label).Text = qMsg
                .Cursor = System.Windows.Forms.Cursors.WaitCursor
                .Refresh()
            Else
                CType(.StatusLabel, Label).Text = ""
                .Cursor = System.Windows.Forms.Cursors.Default
            End If

        End With
    End Sub

    '*******************************
    '* 表示位置/表示データ件数セット *
    '*******************************
    Public Sub aZzc_NavDsp()

        Dim nRow As Integer
        Dim nRowMax As Integer
        Dim qNav As String = ""

        With ScreenRouter.ListForm.DataSheet
            ' ActivePosition is zero-based, so adding 1 gives a 1-based position. With thousands
            ' separators this yields text such as "1,234/5,678", which goes to cell (4, 1) of the
            ' navigation sheet.
            nRow = .ActivePosition.Row + 1
            nRowMax = .MaxRows
        End With

        qNav = Format(nRow, "###,###,##0") & "/" & Format(nRowMax, "###,###,##0")

        With ScreenRouter.StartForm
            .XtaNav1.aXta_SetTxt(4, 1, qNav, 1)
        End With

    End Sub

    '*************************
    '* 表示位置移動処理1     *
    '* (書類データの表示)    *
    '*************************
    Public Sub aZzc_NavMov(ByVal nKnd As Integer _
                         )

        '****************
        '* パラメタ解説 *
        '****************
        'nKnd : 移動区分 (11:最初の書類, 12:10書類前, 13:1書類前, 21:1書類後, 22:10書類後, 23:最後の書類)

        Dim nCol As Integer
        Dim nRow As Integer
        Dim nRowDst As Integer
        Dim nRowMax As Integer

        '============================
        '= 移動先行位置を具体化する =
        '============================
        With ScreenRouter.ListForm.DataSheet
            nRow = .ActivePosition.Row + 1
            nCol = .ActivePosition.Column + 1
            nRowMax = .MaxRows
        End With

        ' Codes 12 and 22 step by BillingLoader.Local.JumpTargetAas rather than a fixed 10. Codes
        ' 31 and 32 leave without moving. Any unlisted code leaves nRowDst at 0, which the clamp
        ' below turns into row 1.
        Select Case nKnd
            Case 11 : nRowDst = 1                                  '最初の書類   へ移動
            Case 12 : nRowDst = nRow - BillingLoader.Local.JumpTargetAas '10書類前     へ移動
            Case 13 : nRowDst = nRow - 1                           '1書類前      へ移動
            Case 21 : nRowDst = nRow + 1                           '1書類後      へ移動
            Case 22 : nRowDst = nRow + BillingLoader.Local.JumpTargetAas '10書類後     へ移動
            Case 23 : nRowDst = nRowMax                            '最後の書類   へ移動
            Case 31 : GoTo aZzc_NavMov_End
            Case 32 : GoTo aZzc_NavMov_End
        End Select

        '範囲制限
        If nRowDst < 1 Then
            nRowDst = 1
        ElseIf nRowDst > nRowMax Then
            nRowDst = nRowMax
        End If

        ' When the target equals the current row, nothing happens, so the user is not asked about
        ' unsaved changes for a no-op.
        If nRowDst = nRow Then GoTo aZzc_NavMov_End

        '==============================
        '= 現在表示のデータチェック *
        '==============================

        If ConfirmDiscardChanges() = False Then GoTo aZzc_NavMov_End

        '======================
        '= 排他制御の解除処理 *
        '======================
        Dim nKst As Integer = 0
        ' The result of ProcessUnique is discarded here. The lock is released before the cursor
        ' moves, and only after the user has agreed to leave the current document.
        b0Dmy = BillingLoader.ProcessUnique(3, "aax", 0)

        With ScreenRouter.ListForm

            '一覧選択画面の移動位置(No.)を更新
            .DataSheet.aXta_Mve(nCol, nRowDst)

            '表示位置/表示データ件数セット
            aZzc_NavDsp()

            '書類情報更新
            If AaaKind = "aas" Then
                ' On the "aas" list screen the release is repeated and no new lock is taken.
                b0Dmy = BillingLoader.ProcessUnique(3, "aax", 0)
            Else
                '排他の設定
                If BillingLoader.ProcessUnique(1, "aax", nKst) = False Then nKst = 1
                ' A False return from ProcessUnique is treated like nKst 1, so a failed lock shows
                ' the conflict message and switches to the "aas" screen. Otherwise the document
                ' list is reloaded for the new position.
                Select Case nKst

                    Case 1
                        q0Msg = "書類情報の矛盾を回避するため、「一覧選択」画面に移ります。"
                        q0Ttl = "■ 排他警告 ■"
                        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)
                        ScreenRouter.StartForm.ChangeKindOrDefault("aas")

                    Case Else
                        If LoadDocumentList() = False Then GoTo aZzc_NavMov_End
                End Select

            End If

        End With

aZzc_NavMov_End:

        ' Because this sits after the exit label, the group label refresh for this one customer
        ' name runs on every path, early exits included.
        If CustomerName = "佐藤花子" Then
            Call UpdateGroupLabel(AaaKind)
        End If

    End Sub

    Public Sub AssignAutoNumber(ByVal nKnd As Integer)

        Dim bFind As Boolean = False
        Dim qNbr As String = ""

        ' nKnd 2 searches the saved data of every group; any other value searches only the current
        ' group.
        If nKnd = 2 Then
            q0Msg = "すべてのグループ内の保存データを検索し、その中から一番大きい番号（半角英数字）の次の番号を、No.データとして入力します。" & vbNewLine & vbNewLine & _
                    "（すべてのグループを検索しますので、少し時間を要します）" & _
                    vbNewLine & vbNewLine & "実行してよろしいですか？"
            q0Ttl = "■ 通し自動連番 ■"
        Else
            q0Msg = "現在のグループ内の保存データを検索し、その中から一番大きい番号（半角英数字）の次の番号をNo.データとして入力します。" & vbNewLine & vbNewLine & "実行してよろしいですか？"

            q0Ttl = "■ 簡易自動連番 ■"
        End If

        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then GoTo aZzc_Nbx_Exit

        aZzc_Msg(True, "ファイル処理中です・・・") '020

        With ScreenRouter.CoverForm

            ' The current No. is read from cell (1, 1) of the cover sheet and passed to ReadData.
            qNbr = .CustomerSheet.qXta_Get(1, 1, 1, False)

        End With

        If BillingLoader.ReadData("nbx", nKnd, bFind, 0, qNbr) = False Then GoTo aZzc_Nbx_Exit

        ' When ReadData reports no find, the number is derived from qNbr through q_NbrNxt. When it
        ' reports a find, qNbr is used as ReadData left it.
        If bFind = False Then
            qNbr = q_NbrNxt(qNbr)
        End If

        ' An empty result falls back to BillingLoader.Local.NbxIniPath. The cursor is then put
        ' back on the No. cell.
        If qNbr = "" Then qNbr = BillingLoader.Local.NbxIniPath

        With ScreenRouter.CoverForm
            .CustomerSheet.aXta_SetTxt(1, 1, qNbr, 1)
            .CustomerSheet.aXta_Mve(1, 1)
        End With

        AppStartup.Changed = True

aZzc_Nbx_Exit:

        ' Because this follows the exit label, the wait message is cleared on every path,
        ' including the cancel path, where it was never shown.
        aZzc_Msg(False, "しばらくお待ちください…") '020

    End Sub

    Public Sub aZzc_PrnPdf(ByRef oXpv As C1.Win.C1Preview.C1PrintPreviewControl _
                         , ByRef oXpd As C1.C1Preview.C1PrintDocument _
                         , ByVal nKnd As Integer _
                         )

        '******************
        '* プレビューの行 *
        '******************
        Const nXpv As Integer = 1  '印刷
        Const nXpd As Integer = 2  'PDF出力

        Dim bPdfDetail As Boolean = False
        Dim bPrnChg As Boolean = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""
        Dim qDio As String = ""
        Dim dOsVer As Decimal = 0

        ' nKnd 1 prints and nKnd 2 writes a PDF; any other value does nothing.
        Select Case nKnd

            Case nXpv

                Try

                    ' When a printer change is configured, ChangePrinter(1) must succeed or
                    ' printing is abandoned. ChangePrinter(2) is called after printing and again
                    ' in Catch, so the earlier setting is restored on both success and error.
                    If BillingLoader.Local.PrintChanged = True Then
                        bPrnChg = ChangePrinter(1)
                        If bPrnChg = False Then Exit Sub
                    End If

                    '標準プリンタを設定
                    Dim ps As New Printing.PrinterSettings
                    ps = oXpv.PreviewPane.PrinterSettings
                    ' The printer picked by ChangePrinter (kept in q0PrtNme, as the system default
                    ' can't be switched here) is the one printed on.
                    If MessageDialogs.q0PrtNme <> "" Then ps.PrinterName = MessageDialogs.q0PrtNme
                    ' The document's PaperKind is matched against the printer's paper list. If
                    ' nothing matches, the default size is left as it is; if several match, the
                    ' last one wins.
                    Dim pk As Printing.PaperKind = oXpd.PageLayout.PageSettings.PaperKind
                    With ps
                        'PageSettingsのPaperSizeを取得
                        For Each p As Printing.PaperSize In .PaperSizes
                            If p.Kind = pk Then
                                '起動時にデフォルトプリンタのPageSettingsを設定する
                                .DefaultPageSettings.PaperSize = p
                            End If
                        Next p
                        .DefaultPageSettings.Landscape = oXpd.PageLayout.PageSettings.Landscape
                        ' Colour output is the inverse of the monochrome setting.
                        .DefaultPageSettings.Color = Not BillingLoader.Local.bPrnMono
                    End With
                    ' PrinterSettings.Copies is a Short, so CopyCount must fit in that range.
                    ps.Copies = CType(PrintComposer.Settings.CopyCount, Short)

                    Call oXpd.Print(ps, True)

                    If BillingLoader.Local.PrintChanged = True Then
                        If bPrnChg = True Then bPrnChg = ChangePrinter(2)
                    End If

                Catch ex As Exception

                    If bPrnChg = True Then bPrnChg = ChangePrinter(2)
                    q0Msg = "印刷中にエラーがありました。" & vbNewLine & vbNewLine & _
                        "エラー内容： " & ex.Message
                    q0Ttl = "■ 印刷エラー ■"
                    n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)

                End Try

            Case nXpd

                q0Dmy = q_OsVer(dOsVer)

                ' Detailed PDF output is used only while the PDF feature is enabled; otherwise
                ' bPdfDetail stays False.
                If Features.bPdf = True Then
                    bPdfDetail = BillingLoader.Local.bChkPdfDetail
                End If

                'PDF-ファイル保存１
                If MessageDialogs.b_DiaFilSve(31, BillingLoader.Local.FolderPath, "書類.pdf", "", qDio) = False Then Exit Sub

                'PDF-ファイル作成
                Do
                    ' Writing the PDF is retried until it succeeds or the user declines the retry,
                    ' and declining skips storing the path.
                    If bXpv_Pdf(oXpd, bPdfDetail, qDio, nErr, qErr) = True Then
                        Exit Do
                    Else
                        If ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then
                            Exit Sub
                        End If
                    End If
                Loop

                ' The saved file path is put into the cover form's PDF attachment box.
                ScreenRouter.CoverForm.PdfAttachmentBox.Text = qDio

                q0Msg = "処理を終了いたしました。"
                q0Ttl = "■ ＰＤＦ出力 ■"
                n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        End Select

    End Sub

    Public Sub aZzc_PutFra(ByVal nTaxKnd As Integer _
                         , ByVal nFraKnd As Integer _
                         , ByVal nFraMny As Integer _
                         , ByVal dRteTax As Double _
                         , ByRef jRetInc As Decimal _
                         , ByRef jRetNon As Decimal _
                         , ByRef jRetTax As Decimal _
                         )

        '****************
        '* 端数計算処理 *
        '****************

        Dim jFraMny As Decimal = 0
        Dim jFraUse As Decimal = 0
        Dim jKetAft1 As Decimal = 0
        Dim qCst As String = CustomerName

        '特定顧客のみ1円未満も扱う
        If jRetInc <= 0 Then
            Exit Sub
        ElseIf qCst = "コスモ工業" Then
        ElseIf nFraKnd = 1 Then
            Exit Sub
        End If

        jKetAft1 = jRetInc

        ' Unit code 1 (1 yen) is accepted only for that customer and first truncates the amount to
        ' whole yen. Code 2 and any unlisted code fall to the 10-yen unit.
        Select Case nFraMny
            Case 1  '   1 円
                If qCst = "コスモ工業" Then
                    jKetAft1 = Int(jKetAft1)
                    jFraMny = 1
                Else
                    Exit Sub
                End If
            Case 3  ' 100 円
                jFraMny = 100
            Case 4  '1000 円
                jFraMny = 1000
            Case 5  '   1 万
                jFraMny = 10000
            Case 6  '  10 万
                jFraMny = 100000
            Case 7  ' 100 万
                jFraMny = 1000000
            Case 8  '   1 千万
                jFraMny = 10000000
            Case 9  '  10 千万
                jFraMny = 100000000
            Case 10 '  10 億
                jFraMny = 1000000000
            Case Else  '  10 円
                jFraMny = 10
        End Select

        ' jFraUse is the digit just below the rounding unit, and jKetAft1 is the amount truncated
        ' to that unit. Example: 12,345 with unit 100 gives 45 / 10 = 4.5, truncated to 4, and a
        ' base of 12,300.
        jFraUse = Int((jKetAft1 Mod jFraMny) / (jFraMny / 10))
        jKetAft1 = Int(jKetAft1 / jFraMny) * jFraMny

        ' For 12,345 with unit 100: kind 3 keeps 12,300. Kind 4 gives 12,400, because the base is
        ' below the original amount. Other kinds give 12,300, because the digit 4 is below 5. With
        ' the 1-yen unit, 12.3 under kind 4 becomes 13, since the comparison uses the untruncated
        ' jRetInc.
        Select Case nFraKnd

            Case 3  '切り捨てる
            Case 4  '切り上げる
                If jKetAft1 < jRetInc Then jKetAft1 = jKetAft1 + jFraMny
            Case Else '5以上なら切り上げ、1~4なら捨てる
                Select Case jFraUse
                    Case 5 To 9
                        jKetAft1 = jKetAft1 + jFraMny
                End Select
        End Select

        ' Tax kind 3 treats the rounded amount as tax-free. Other kinds treat it as tax-inclusive
        ' and back the tax out. Example: at a rate of 10, 11,000 gives 11,000 / 1.1 = 10,000 net
        ' and 1,000 tax. The tax is not rounded here.
        Select Case nTaxKnd
            Case 3
                jRetInc = jKetAft1
                jRetNon = jKetAft1
                jRetTax = 0
            Case Else
                jRetInc = jKetAft1
                jRetTax = jRetInc - (jRetInc / (MessageDialogs.j_Cchg(dRteTax.ToString()) / 100 + 1))
                jRetNon = jRetInc - jRetTax
        End Select
    End Sub

    Public Sub RefreshDocuments()

        q0Msg = "「一覧選択」画面の書類を、最新の情報に更新します。" & vbNewLine & _
         vbNewLine & "よろしいですか？"
        q0Ttl = "■ 最新の情報に更新 ■"
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then GoTo aZzc_Rfl_Exit

        ' If the reload fails, FlowState "abt" is set and the start form is closed, so the
        ' application shuts down instead of showing a stale list.
        If LoadGroupDocuments() = False Then
            FlowState = "abt"
            ScreenRouter.StartForm.Close()
            Exit Sub
        End If

aZzc_Rfl_Exit:
    End Sub

    Public Sub aZzc_RowLastMove()

        Dim nRowNow As Integer
        Dim nRow As Integer

        '汎用メッセージ
        aZzc_Msg(True, "しばらくお待ちください…") '001

        ' For the detail sheet the cursor moves to the row after the last used row, capped at
        ' o1Max.nAamRowS. Example: 12 used rows move to 13, but 100 used rows with a maximum of
        ' 100 stay on 100. For the remarks sheet the cap is its MaxRows and the column is 2. Other
        ' kinds only flash the message.
        Select Case AaaKind
            Case "aam"
                nRowNow = nZzc_AamRowS(False)
                Select Case nRowNow
                    Case Is < o1Max.nAamRowS
                        nRow = nRowNow + 1
                    Case Else
                        nRow = o1Max.nAamRowS
                End Select
                With ScreenRouter.DetailForm
                    .DataSheet.aXta_Mve(3, nRow)
                End With
            Case "aar"

                nRowNow = nZzc_AarRowS()

                With ScreenRouter.RemarksForm
                    nRow = .RemarksSheet.MaxRows
                    Select Case nRowNow
                        Case Is < nRow
                            nRow = nRowNow + 1
                    End Select
                    .RemarksSheet.aXta_Mve(2, nRow)
                End With

        End Select

        aZzc_Msg(False, "しばらくお待ちください…") '001

    End Sub

    Public Sub SelectGroup()

        ' The selection screen is seeded with the current group. The group changes only if the
        ' user confirms, and it is changed before the reload, so a failed reload aborts the
        ' application with the new group already set.
        ResetSelection()
        Selection.Kind = "grp"
        Selection.Selection = o1App.nGrpNow
        ScreenRouter.ShowScreen("sel1", "")

        If Selection.IsEntered = False Then GoTo aZzc_SelGrp_End

        o1App.nGrpNow = Selection.Selection

        If LoadGroupDocuments() = False Then
            FlowState = "abt"
            ScreenRouter.StartForm.Close()
            Exit Sub
        End If


aZzc_SelGrp_End:
    End Sub

    '*************************************
    '* MDBファイルの設定 (アプリ起動時)  *
    '*************************************
    Public Sub aZzc_SetMdb()

        Dim nGrp As Integer
        Dim qNum As String = ""
        Dim qFil As String
        qFil = q_AddYen(o1App.DbNotice)

        'メイングループ分の MDB ファイルを設定
        For nGrp = 0 To o1Max.nGrpS
            ' The group number is prefixed with "000" and passed through q_StrRit with width 3 to
            ' form the numbered part of each file name. One path is built for every group from 0
            ' to o1Max.nGrpS.
            qNum = q_StrRit("000" + nGrp.ToString(), 3, 0)
            AppStartup.FileNames(nGrp) = qFil & "mib6x" & qNum & ".mdb"
        Next

    End Sub

    Public Sub OpenSiteInBrowser(ByVal bMsg As Boolean _
                      , ByVal qUrl As String _
                      )

        '**********************
        ' 弊社Webサイト表示  *
        '**********************

        If bMsg = True Then
            q0Msg = "弊社サイトを表示するため、ブラウザを起動します。" & vbNewLine & vbNewLine & "ブラウザを起動してよろしいですか？"
            q0Ttl = "■ サイト表示 ■"

            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                Exit Sub
            End If
        End If

        Try
            ' Process.Start hands the URL to the shell. Any failure lands in Catch, where Err()
            ' reflects the caught exception, so its Number and Description describe it.
            System.Diagnostics.Process.Start(qUrl)
        Catch ex As Exception
            With Err()
                q0Msg = "ブラウザ起動中にエラーがありました。" & vbNewLine & vbNewLine & _
                    "エラー内容(" & .Number & ")： " & .Description & vbNewLine & vbNewLine & _
                    "インターネット接続環境等をご確認ください。"
                q0Ttl = "■ ブラウザ起動エラー ■"
                n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            End With
        End Try

    End Sub


    '************
    '* 単価処理 *
    '************
    Public Sub ApplyTaxToRows()

        Dim bCal As Boolean = False

        Dim jTnk As Decimal = 0
        Dim nRowMax As Integer = 0
        Dim nColDst As Integer = 0
        Dim nRowNow As Integer = 0
        Dim nRow As Integer

        '単価処理用変数
        TankTable.IsEntered = False   '処理キャンセル(True:実行, False:キャンセル)
        ' TankTable is reset before the price screen opens, so a closed or cancelled screen leaves
        ' IsEntered False and the method exits without marking a change.
        TankTable.Kind = 11           '11:通常の明細行, 21～23:指定列を基準に計算
        TankTable.jNum = 0            '単価

        ScreenRouter.ShowScreen("tnk1", "")

        If TankTable.IsEntered = False Then GoTo aZzc_Tnk_Exit

        Dim nHable As Integer = 0

        With ScreenRouter.FormatForm
            nHable = .DetailSheet.nXta_Cbo(4, 9) - 1                '倍率
            bCal = .DetailSheet.bXta_Get(5, 9)                      '定率計算区分
        End With


        Select Case TankTable.Kind

            Case 11 '通常の明細行(個別マスタの定率作業区分の単価)

                ' Kind 11 writes the entered price to column 7 of the active row and recalculates
                ' only that row.
                With ScreenRouter.DetailForm.DataSheet
                    .Redraw = False '再描画OFF
                    nRowNow = .ActivePosition.Row + 1
                    With ScreenRouter.DetailForm
                        .DataSheet.aXta_SetNum(7, nRowNow, TankTable.jNum.ToString())
                        CalculateRowAmounts(True, True, nRowNow, True)
                    End With
                    .Redraw = True '再描画ON
                End With

                GoTo aZzc_Tnk_Save

            ' Kinds 21 to 23 choose the source column, 15, 16 or 18, that the bulk loop below
            ' reads. Any other kind exits without marking a change.
            Case 21 '定率作業区分
                nColDst = 15
            Case 22 '除外消費税の算出
                nColDst = 16
            Case 23 '給油課税品の詳細
                nColDst = 18
            Case Else
                GoTo aZzc_Tnk_Exit
        End Select

        '対象行検索
        With ScreenRouter.DetailForm.DataSheet
            .Redraw = False '再描画OFF
            nRowMax = nZzc_AamRowS(False)
            For nRow = 1 To nRowMax
                ' CellPosition is zero-based, hence the -1 on both indices. Each nonzero source
                ' value is scaled by the entered percentage into column 7. Example: 2,000 at 80
                ' gives 1,600.
                .CellPosition = New Position((nColDst - 1), (nRow - 1))
                ' A cell whose value cannot be read as Decimal is skipped by the empty Catch. Zero
                ' values are also left untouched, and after the loop every row is recalculated
                ' once.
                Try
                    jTnk = .CellValue
                    If jTnk <> 0 Then
                        jTnk = jTnk * TankTable.jNum / 100
                        With ScreenRouter.DetailForm
                            .DataSheet.aXta_SetNum(7, nRow, jTnk.ToString())
                        End With
                    End If
                Catch ex As Exception

                End Try
            Next
            CalculateRowAmounts(False, True, -1, True)
            .Redraw = True '再描画ON
        End With

' The single-row path jumps here so that it also sets the change flag, which the bulk path reaches
' by falling through.
aZzc_Tnk_Save:

        AppStartup.Changed = True

aZzc_Tnk_Exit:
    End Sub

End Module
