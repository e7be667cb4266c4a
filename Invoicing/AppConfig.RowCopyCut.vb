Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

Partial Module AppConfig
#Region "明細入力"
    ''' <summary>
    ''' Formats detail columns 2 to 23 of one 1-based row according to the row property code nPrp.
    ''' For each column it picks either an editable text or numeric editor, or a locked cell
    ''' coloured from AamBackColorTable. Codes 1, 2, 3, 4, 5, 6, 8 and 9 are named in the branches
    ''' below; any other code takes every Case Else branch. bMve runs the row move before any
    ''' formatting, and bPrp writes the property label into column 3 afterwards.
    ''' </summary>
    Public Sub aZzc_AamPrpSet(ByRef oXta As Sheet, ByVal nPrp As Integer, ByVal nRow As Integer, ByVal bPrp As Boolean, ByVal bMve As Boolean)
        '概　要：明細項目プロパティ設定
        '戻り値：なし
        Dim nCol As Integer
        ' Display format index for the numeric columns. Each numeric branch reloads it from the
        ' settings sheet just before calling aXta_FmtNum, so no value carries over from the
        ' previous column.
        Dim nFrmX As Integer
        ' Stays empty unless bPrp is set and nPrp has a matching label case at the end of the
        ' method.
        Dim qMem As String
        ' Negative-sign flag, reread in every numeric branch together with nFrmX, so each column
        ' uses only its own setting.
        Dim bNeg As Boolean

        bNeg = False '負符号は使用しない
        nFrmX = 0    '変換数
        qMem = ""    '値退避領域

        With oXta
            ' The move comes before any cell is formatted, so the formatting below applies to
            ' whatever row sits at nRow after the move.
            If bMve Then Call aXta_Mve(oXta, 3, nRow) '行移動
            nCol = 2
            ' Columns and rows are 1-based here. Each branch converts to the 0-based Position(nCol
            ' - 1, nRow - 1) before setting Cell properties, e.g. column 5 of row 10 becomes
            ' Position(4, 9).
            Do While nCol <= 23
                Select Case nCol
                    Case 2
                        ' Column 2 is set for every code, and both its text and its colour are
                        ' looked up by nPrp, so nPrp must be a valid index into AamPropTexts and
                        ' AamPropColorTable.
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        .CellText = AamPropTexts(nPrp)
                        .CellBackColor = AamPropColorTable(nPrp)
                    Case 3
                        ' Code 6 passes 100 instead of 60 to aXta_FmtTxt; all other codes pass 60.
                        ' The helper receives the column and row itself, so no CellPosition is set
                        ' in this branch.
                        Select Case nPrp
                            Case 6
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamHin1Ime, 100, False)
                            Case Else
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamHin1Ime, 60, False)
                        End Select
                    Case 4
                        ' Code 6 locks column 4; every other code edits it as text.
                        Select Case nPrp
                            Case 6
                                .CellPosition = New Position(nCol - 1, nRow - 1)
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                            Case Else
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamHin2Ime, 60, False)
                        End Select
                    Case 5
                        ' The position is set before the inner Select so that the numeric editor
                        ' and the locked-cell branch both act on the same cell.
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        Select Case nPrp
                            ' Only code 1 makes column 5 editable, as a quantity limited to the
                            ' range -KetaQuantityLimit to KetaQuantityLimit. It then takes the
                            ' neutral colour instead of the table colour.
                            Case 1
                                With ScreenRouter.FormatForm
                                    ' Settings come from FormatForm.DetailSheet: row 4 is a combo
                                    ' whose 1-based index is lowered by one, and row 5 holds the
                                    ' negative-sign flag. Each grid column reads the settings
                                    ' column two to its right, so column 5 reads column 7.
                                    nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 7) - 1
                                    bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 7)
                                End With
                                Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                .CellBackColor = AamBackNeutral
                            Case Else
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select
                    Case 6
                        Select Case nPrp
                            Case 1
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamTni1Ime, 60, False)
                            Case Else
                                .CellPosition = New Position(nCol - 1, nRow - 1)
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select
                    Case 7
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        Select Case nPrp
                            ' Codes 1, 2 and 8 all get an editable quantity here, with settings
                            ' read from column 9. This is the only numeric column that is editable
                            ' for more than one code.
                            Case 1, 2, 8
                                With ScreenRouter.FormatForm
                                    nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 9) - 1
                                    bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 9)
                                End With
                                Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                .CellBackColor = AamBackNeutral
                            Case Else
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select
                    Case 8
                        ' Column 8 is formatted as an amount and locked for every code, so it can
                        ' never be typed into; only its colour depends on nPrp.
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        With ScreenRouter.FormatForm
                            nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 10) - 1
                            bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 10)
                        End With
                        Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaAmount, nFrmX, KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                        .CellBackColor = AamBackColorTable(nPrp)
                        .CellLock = True
                    Case 9
                        Select Case nPrp
                            ' Codes 6 and 9 lock column 9; every other code edits it as text.
                            Case 6, 9
                                .CellPosition = New Position(nCol - 1, nRow - 1)
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                            Case Else
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamTekIme, 60, False) '摘　要－編集用
                        End Select
                    Case 10
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        ' Only code 1 gets an editable quantity in column 10, shown in beige; all
                        ' other codes lock the cell.
                        Select Case nPrp
                            Case 1
                                With ScreenRouter.FormatForm
                                    nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 12) - 1
                                    bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 12)
                                End With
                                Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                .CellBackColor = AamBackBeige
                            Case Else
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select
                    Case 11
                        ' Only code 1 edits column 11 as text, with beige set after the editor
                        ' call; other codes lock the cell with the table colour.
                        Select Case nPrp
                            Case 1
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamTni2Ime, 60, False)
                                .CellBackColor = AamBackBeige
                            Case Else
                                .CellPosition = New Position(nCol - 1, nRow - 1)
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select
                    Case 12
                        ' Code 6 locks column 12. Every other code gets a text editor with the
                        ' ivory colour, and the position is set explicitly before the helper call
                        ' so the colour targets this cell.
                        Select Case nPrp
                            Case 6
                                .CellPosition = New Position(nCol - 1, nRow - 1)
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                            Case Else
                                .CellPosition = New Position(nCol - 1, nRow - 1)
                                Call aXta_FmtTxt(oXta, nCol, nRow, BillingLoader.Header.bAamOboeIme, 60, False)
                                .CellBackColor = AamBackIvory
                        End Select
                    Case 13
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        ' Code 1 gets a combo from aXta_SetCbo. Any other code gets a LabelEditor
                        ' with empty text, and unlike the other fallback branches, CellLock is not
                        ' set here.
                        Select Case nPrp
                            Case 1
                                Call aXta_SetCbo(oXta, nCol, nRow, 1)
                                .CellBackColor = Color.Honeydew
                            Case Else
                                .CellEditor = New GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor("")
                                .CellBackColor = AamBackColorTable(nPrp)
                        End Select
                    Case 14
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        ' Columns 14 to 16 alternate quantity, amount, quantity for code 1,
                        ' reading settings from columns 16 to 18; other codes lock them.
                        Select Case nPrp
                            Case 1
                                With ScreenRouter.FormatForm
                                    nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 16) - 1
                                    bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 16)
                                End With
                                Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                .CellBackColor = AamBackBeige
                            Case Else
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select

                    Case 15
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        Select Case nPrp
                            Case 1
                                With ScreenRouter.FormatForm
                                    nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 17) - 1
                                    bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 17)
                                End With
                                Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaAmount, nFrmX, KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                                .CellBackColor = AamBackBeige
                            Case Else
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select

                    Case 16
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        Select Case nPrp
                            Case 1
                                With ScreenRouter.FormatForm
                                    nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 18) - 1
                                    bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 18)
                                End With
                                Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                .CellBackColor = AamBackBeige
                            Case Else
                                .CellBackColor = AamBackColorTable(nPrp)
                                .CellLock = True
                        End Select
                    Case 17
                        ' Columns 17 to 20 are formatted and locked for every code, alternating
                        ' amount and quantity, with settings read from columns 19 to 22.
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        With ScreenRouter.FormatForm
                            nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 19) - 1
                            bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 19)
                        End With
                        Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaAmount, nFrmX, KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                        .CellBackColor = AamBackColorTable(nPrp)
                        .CellLock = True

                    Case 18
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        With ScreenRouter.FormatForm
                            nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 20) - 1
                            bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 20)
                        End With
                        Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                        .CellBackColor = AamBackColorTable(nPrp)
                        .CellLock = True

                    Case 19
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        With ScreenRouter.FormatForm
                            nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 21) - 1
                            bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 21)
                        End With
                        Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaAmount, nFrmX, KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                        .CellBackColor = AamBackColorTable(nPrp)
                        .CellLock = True
                    Case 20
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        With ScreenRouter.FormatForm
                            nFrmX = SheetHelper.nXta_Cbo(.DetailSheet, 4, 22) - 1
                            bNeg = SheetHelper.bXta_Get(.DetailSheet, 5, 22)
                        End With
                        Call aXta_FmtNum(oXta, nCol, nRow, True, bNeg, KetaQuantity, nFrmX, KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                        .CellBackColor = AamBackColorTable(nPrp)
                        .CellLock = True
                    ' Columns 21 to 23 end up here and are left unchanged.
                    Case Else
                End Select
                nCol = nCol + 1
            Loop
        End With

        ' The label is written after the loop, so it goes into column 3 once that column is
        ' formatted. A code with no case below, such as 7, leaves qMem empty, and column 3 is then
        ' set to an empty string.
        If bPrp Then
            Select Case nPrp
                Case 1 : qMem = BillingLoader.Ini.qPrpNor
                Case 2 : qMem = BillingLoader.Ini.qPrpNeb
                Case 3 : qMem = BillingLoader.Ini.qPrpSumS
                Case 4 : qMem = BillingLoader.Ini.qPrpSumM
                Case 5 : qMem = BillingLoader.Ini.qPrpSumL
                Case 6 : qMem = BillingLoader.Ini.qPrpMmo
                Case 8 : qMem = BillingLoader.Ini.qPrpZap
                Case 9 : qMem = BillingLoader.Ini.qPrpKil
            End Select
            Call SheetHelper.aXta_SetTxt(oXta, 3, nRow, qMem, 1)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the active row with a blank row of the same property code, after an optional
    ''' confirmation.
    ''' </summary>
    Public Sub aZzc_AamRowCls1()
        '概　要：明細行クリア（一行）
        '戻り値：なし
        Dim nRow As Integer
        Dim nPrp As Integer

        With ScreenRouter.DetailForm.DataSheet
            Call aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)
            ' ActivePosition.Row is 0-based; adding 1 gives the 1-based row used in the message
            ' and by the helpers, e.g. active index 4 becomes row 5.
            nRow = .ActivePosition.Row + 1
            '処理確認（あり時）
            If ScreenRouter.StartForm.ConfirmRowDeleteCheckBox.Checked Then
                q0Msg = "現在の明細行（" & nRow.ToString & "行目）のデータをクリアします。" & vbCrLf
                q0Msg = q0Msg & vbCrLf & "明細行のデータをクリア（初期化）してよろしいですか？"
                q0Ttl = "■ 明細入力行クリア ■"
                ' Any result other than 1 from n_MsgBox returns before the sheet is touched, so
                ' nothing is removed and Redraw is never switched off.
                If Not n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1 Then Exit Sub
            End If
            .Redraw = False
            ' The code is read before RemoveRow, so it belongs to the row being cleared. The blank
            ' row inserted at the same index then receives it.
            nPrp = MapPropertyCode(nRow)
            ' Removing and reinserting at the same 0-based index keeps the row count and the
            ' positions of all other rows unchanged.
            .RemoveRow(nRow - 1)
            .InsertRow(nRow - 1)
            Call FormatLayout(False, False, True, False) '書式フロー
            ' bPrp False leaves column 3 without a label, and bMve False skips the row move.
            Call aZzc_AamPrpSet(ScreenRouter.DetailForm.DataSheet, nPrp, nRow, False, False)
            ' Totals are recomputed after formatting because the cleared row's old values no
            ' longer appear in the sheet.
            Call CalculateRowAmounts(False, True, 0, True) '合計値
            .Redraw = True
        End With
        Changed = True '更新フラグオン
    End Sub
    ''' <summary>
    ''' Clears several rows, reading nRowA from index 1 to nAryS; index 0 is never used. Each row
    ''' keeps its own property code. With nAryS 0 no row is touched, but layout, totals and the
    ''' Changed flag still run.
    ''' </summary>
    Public Sub aZzc_AamRowCls2(ByVal nAryS As Integer, ByRef nRowA() As Integer)
        '概　要：明細行クリア（複数行）
        '戻り値：なし
        Dim nRow As Integer
        Dim nPrp As Integer

        '処理確認（あり時）
        If ScreenRouter.StartForm.ConfirmRowDeleteCheckBox.Checked Then
            q0Msg = "指定の明細行（" & Format(nAryS, "###,###,##0") & "行分）をクリアします。" & vbCrLf
            q0Msg = q0Msg & vbCrLf & "明細行をクリア（初期化）してよろしいですか？"
            q0Ttl = "■ 明細入力行クリア ■"
            If Not n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1 Then Exit Sub
        End If
        With ScreenRouter.DetailForm.DataSheet
            Call aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)
            .Redraw = False
            For nRow = 1 To nAryS
                ' The code is read before the row is replaced, as in the one-row clear.
                nPrp = MapPropertyCode(nRowA(nRow))
                ' Each row is removed and reinserted at the same index, so the row count never
                ' changes and the remaining entries of nRowA stay valid whatever their order.
                .RemoveRow(nRowA(nRow) - 1)
                .InsertRow(nRowA(nRow) - 1)
                ' Rows are formatted one by one inside the loop, and the layout and totals run
                ' once after it.
                Call aZzc_AamPrpSet(ScreenRouter.DetailForm.DataSheet, nPrp, nRowA(nRow), False, False)
            Next nRow
            Call FormatLayout(False, False, True, False) '行移動行クリア処理を入れると、書式フロー処理をしないと正常動作しない
            Call CalculateRowAmounts(False, True, 0, True) '行移動行クリア処理を入れると、行移動後に正しいセル位置に合計値表示されない
            .Redraw = True
        End With
        Changed = True '更新フラグオン
    End Sub
    ''' <summary>
    ''' Copies columns 2 to 23 of the active row into o1Row.ClipText and records a row count of 1.
    ''' The sheet is not changed, so there is no confirmation, Redraw toggling or Changed flag.
    ''' </summary>
    Public Sub CopyActiveRow()
        '概　要：明細行コピー（一行）
        '戻り値：なし
        Dim nRow As Integer

        With ScreenRouter.DetailForm.DataSheet
            Call aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)
            nRow = .ActivePosition.Row + 1
            o1Row.nClpRowS = 1
            o1Row.ClipText = SheetHelper.qXta_Clp(ScreenRouter.DetailForm.DataSheet, 2, nRow, 23, nRow, 1)
        End With
    End Sub
    Public Sub CopySelectedRows(ByVal nAryS As Integer, ByRef nRowA() As Integer)
        '概　要：明細行コピー（複数行）
        '戻り値：なし
        Dim nRow As Integer
        Call aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)
        ' The count is stored with the text so a later paste can tell how many rows ClipText
        ' holds.
        o1Row.nClpRowS = nAryS
        ' Resetting before appending replaces any earlier clipboard content instead of adding to
        ' it.
        o1Row.ClipText = ""
        ' Rows are appended in nRowA order, not sheet order: with nRowA(1) = 7 and nRowA(2) = 3,
        ' row 7's text comes before row 3's. nAryS 0 leaves empty text and a count of 0.
        For nRow = 1 To nAryS
            o1Row.ClipText = o1Row.ClipText & SheetHelper.qXta_Clp(ScreenRouter.DetailForm.DataSheet, 2, nRowA(nRow), 23, nRowA(nRow), 1)
        Next nRow
    End Sub
    ''' <summary>
    ''' Cuts the active row: copies it to the row clipboard, removes it, then rebuilds layout,
    ''' formatting and totals.
    ''' </summary>
    Public Sub aZzc_AamRowCut1()
        '概　要：明細行カット（一行）
        '戻り値：なし
        Dim nRow As Integer

        With ScreenRouter.DetailForm.DataSheet
            Call aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)
            nRow = .ActivePosition.Row + 1
            '処理確認（あり時）
            If ScreenRouter.StartForm.ConfirmRowDeleteCheckBox.Checked Then
                q0Msg = "現在の明細行（" & nRow.ToString & "行目）を切り取り、行クリップボードにコピーします。" & vbCrLf
                q0Msg = q0Msg & vbCrLf & "明細行を切り取ってよろしいですか？"
                q0Ttl = "■ 明細入力行切り取り ■"
                If Not n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1 Then Exit Sub
            End If
            .Redraw = False
            ' The text is copied before RemoveRow, while nRow still addresses the row being cut.
            o1Row.nClpRowS = 1
            o1Row.ClipText = SheetHelper.qXta_Clp(ScreenRouter.DetailForm.DataSheet, 2, nRow, 23, nRow, 1)
            .RemoveRow(nRow - 1)
            Call FormatLayout(False, False, True, False) '書式フロー
            ' Property 1 formatting goes to row o1Max.nAamRowS, not to the cut position, and it
            ' runs after FormatLayout.
            Call aZzc_AamPrpSet(ScreenRouter.DetailForm.DataSheet, 1, o1Max.nAamRowS, False, False)
            Call CalculateRowAmounts(False, True, 0, True) '合計値
            .Redraw = True
        End With
        Changed = True '更新フラグオン
    End Sub
    ''' <summary>
    ''' Cuts the rows listed in nRowA(1 To nAryS): copies them all, removes them, then formats the
    ''' last nAryS rows with property 1.
    ''' </summary>
    Public Sub aZzc_AamRowCut2(ByVal nAryS As Integer, ByRef nRowA() As Integer)
        '概　要：明細行カット（複数行）
        '戻り値：なし
        Dim nRow As Integer
        Dim nPt0 As Integer
        '処理確認（あり時）
        If ScreenRouter.StartForm.ConfirmRowDeleteCheckBox.Checked Then
            q0Msg = "指定の明細行（" & Format(nAryS, "###,###,##0") & "行分）を切り取り、行クリップボードにコピーします。" & vbCrLf
            q0Msg = q0Msg & vbCrLf & "明細行を切り取ってよろしいですか？"
            q0Ttl = "■ 明細入力行切り取り ■"
            If Not n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1 Then Exit Sub
        End If
        With ScreenRouter.DetailForm.DataSheet
            Call aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)
            .Redraw = False
            o1Row.nClpRowS = nAryS
            o1Row.ClipText = ""
            ' All rows are copied before any removal, because each removal shifts the rows below
            ' it up.
            For nRow = 1 To nAryS
                o1Row.ClipText = o1Row.ClipText & SheetHelper.qXta_Clp(ScreenRouter.DetailForm.DataSheet, 2, nRowA(nRow), 23, nRowA(nRow), 1)
            Next nRow
            ' Removing from the last array entry to the first keeps the earlier indices valid when
            ' nRowA is ascending. For rows 3 and 5, row 5 goes first and row 3 is still at 3; in
            ' the other order, row 5 would have moved to 4 before its turn.
            For nRow = nAryS To 1 Step -1
                .RemoveRow(nRowA(nRow) - 1)
            Next nRow
            Call FormatLayout(False, False, True, False) '書式フロー
            ' MaxRows is read after FormatLayout, and rows nPt0 + 1 to MaxRows get property 1. For
            ' example, MaxRows 100 and nAryS 2 give nPt0 98, so rows 99 and 100 are formatted.
            nPt0 = .MaxRows - nAryS
            For nRow = 1 To nAryS
                Call aZzc_AamPrpSet(ScreenRouter.DetailForm.DataSheet, 1, nPt0 + nRow, False, False)
            Next nRow
            ' Totals are recomputed last, after the trailing rows are formatted.
            Call CalculateRowAmounts(False, True, 0, True) '合計値
            .Redraw = True
        End With
        Changed = True '更新フラグオン
    End Sub
#End Region
End Module
