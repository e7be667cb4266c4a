Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' Editing a document: detail rows, special rows, amounts, tax and totals, memo lines,
' pages, postcodes, run from the main window's toolbar buttons and menus as a user would.
Public Class EditingTests

    ' The main window of a hyper-edition trial on the 明細入力 screen of a document whose detail
    ' rows are empty, with the amount rounding of the trial's initial values (1 = 切上げ).
    Private Shared Function OpenDetail() As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        oMf.ScreenDetailMenuItem.PerformClick()                                  '明細入力
        Application.DoEvents()
        Assert.Equal("aam", AppStartup.AaaKind)
        oMf.ConfirmRowDeleteCheckBox.Checked = False
        For i = 1 To AppConfig.nZzc_AamRowS(False)
            RowAt(1) : AppConfig.aZzc_AamRowDel1()
        Next
        BillingLoader.Local.nCboCptFra = 1
        Return oMf
    End Function

    Private Shared ReadOnly Property Aam As Sheet
        Get
            Return ScreenRouter.DetailForm.DataSheet
        End Get
    End Property

    Private Shared Function Cel(nCol As Integer, nRow As Integer) As String
        Return SheetHelper.qXta_Get(Aam, nCol, nRow, 1, True)
    End Function

    ' Types a value into a detail cell as the sheet tells the program of an edit.
    Private Shared Sub Typ(nCol As Integer, nRow As Integer, qVal As String)
        SheetHelper.aXta_SetTxt(Aam, nCol, nRow, qVal, 1)
        Application.DoEvents()
    End Sub

    Private Shared Sub RowAt(nRow As Integer)
        SheetHelper.aXta_Mve(Aam, 3, nRow)
    End Sub

    ' Quantity × price, cost and gross profit per row; a discount row turns
    ' its price negative; the subtotal adds them; the document tax follows the sales method
    ' (外税 / 内税) and the rounding kind (1 切上げ, 2 四捨五入, 3 切捨て) of 書式入力.
    <Fact>
    Public Sub TypedRowsGiveAmountsProfitSubtotalAndTax()
        Dim oMf = OpenDetail()
        Typ(3, 1, "ねじ") : Typ(5, 1, "10") : Typ(7, 1, "105") : Typ(16, 1, "80")
        Assert.Equal({"1050", "800", "25", "250"}, {Cel(8, 1), Cel(17, 1), Cel(18, 1), Cel(19, 1)})

        RowAt(2) : oMf.ToolbarRowInsertDiscountButton.PerformClick()                    '値引
        Typ(3, 2, "お値引き") : Typ(7, 2, "45")
        Assert.Equal({"-45", "-45"}, {Cel(7, 2), Cel(8, 2)})
        RowAt(3) : oMf.ToolbarRowInsertSubtotalButton.PerformClick()                        '小計
        Assert.Equal(AppStartup.AamPropTexts(3), Cel(2, 3))
        Assert.Equal("1005", Cel(8, 3))

        Dim oAaf = ScreenRouter.FormatForm.GeneralSheet
        SheetHelper.aXta_SetNum(oAaf, 1, 8, "10")                              '消費税率
        Dim jInc, jNon, jTax As Decimal
        For Each o In {New With {.Sls = 2, .Fra = 1, .Tax = 101D}, New With {.Sls = 2, .Fra = 2, .Tax = 101D},
                       New With {.Sls = 2, .Fra = 3, .Tax = 100D}, New With {.Sls = 1, .Fra = 1, .Tax = 92D},
                       New With {.Sls = 1, .Fra = 2, .Tax = 91D}, New With {.Sls = 1, .Fra = 3, .Tax = 91D}}
            SheetHelper.aXta_SetCbo(oAaf, 1, 6, o.Sls) : SheetHelper.aXta_SetCbo(oAaf, 1, 7, o.Fra)
            AppConfig.aZzc_AamSumTtl(-1, jInc, jNon, jTax)
            Assert.Equal(o.Tax, jTax)
            ' 外税: 1005 + tax; 内税: 1005 holds the tax.
            Assert.Equal(If(o.Sls = 2, 1005D + o.Tax, 1005D), jInc)
            Assert.Equal(jInc - jTax, jNon)
        Next

        ' Saved and loaded again, the rows and their amounts come back.
        Assert.True(BillingLoader.SaveFile("aax", ""))
        Assert.True(AppConfig.LoadDocumentList())
        Assert.Equal({"ねじ", "1050", "-45", "1005"}, {Cel(3, 1), Cel(8, 1), Cel(8, 2), Cel(8, 3)})
    End Sub

    ' 中計 adds all rows since the last 中計 or 大計 (subtotals not twice), 大計 all rows
    ' since the last 大計; below a 相殺 row the totals and the document total start again from
    ' zero; an edited quantity is carried into every total row; the rows come back after reload.
    <Fact>
    Public Sub MiddleGrandTotalAndOffsetRows()
        Dim oMf = OpenDetail()
        Typ(3, 1, "Ａ") : Typ(5, 1, "10") : Typ(7, 1, "100")
        RowAt(2) : oMf.RowInsertSubtotalMenuItem.PerformClick()                   '小計
        Typ(3, 3, "Ｂ") : Typ(5, 3, "2") : Typ(7, 3, "100")
        RowAt(4) : oMf.RowInsertMiddleTotalMenuItem.PerformClick()                           '中計
        Typ(3, 5, "Ｃ") : Typ(5, 5, "1") : Typ(7, 5, "50")
        RowAt(6) : oMf.RowInsertLargeTotalMenuItem.PerformClick()                     '大計
        RowAt(7) : oMf.RowInsertOffsetMenuItem.PerformClick()                       '相殺
        Typ(3, 8, "Ｄ") : Typ(5, 8, "3") : Typ(7, 8, "10")
        RowAt(9) : oMf.RowInsertSubtotalMenuItem.PerformClick()
        Dim Tot = Function() {Cel(8, 2), Cel(8, 4), Cel(8, 6), Cel(8, 9)}
        Assert.Equal({"1000", "1200", "1250", "30"}, Tot())
        Typ(5, 1, "20")
        Assert.Equal({"2000", "2200", "2250", "30"}, Tot())
        SheetHelper.aXta_SetCbo(ScreenRouter.FormatForm.GeneralSheet, 1, 6, 1)  '内税
        Dim jInc, jNon, jTax As Decimal
        AppConfig.aZzc_AamSumTtl(-1, jInc, jNon, jTax)
        Assert.Equal(30D, jInc)

        Assert.True(BillingLoader.SaveFile("aax", ""))
        Assert.True(AppConfig.LoadDocumentList())
        Assert.Equal({"M", "L", "0", "2250"}, {Cel(2, 4), Cel(2, 6), Cel(2, 7), Cel(8, 6)})
    End Sub

    ' A sundry row needs a total row above it; elsewhere the code's message says so and
    ' nothing is inserted. Below a subtotal it takes the sundry rate of the initial values.
    <Fact>
    Public Sub SundryRowOnlyBelowATotalRow()
        Dim oMf = OpenDetail()
        Typ(3, 1, "ねじ") : Typ(5, 1, "10") : Typ(7, 1, "100")
        RowAt(2) : oMf.ToolbarRowInsertSubtotalButton.PerformClick()                        '小計
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        RowAt(2) : oMf.ToolbarRowInsertSundriesButton.PerformClick()                        '雑費 below a normal row
        Assert.Contains("雑費行の前に合計行がありません", String.Join("", DialogAnswerer.Seen))
        Assert.Equal(AppStartup.AamPropTexts(3), Cel(2, 2))
        BillingLoader.Ini.dRteZap = 5
        RowAt(3) : oMf.ToolbarRowInsertSundriesButton.PerformClick()                        '雑費 below the subtotal
        Assert.Equal(AppStartup.AamPropTexts(8), Cel(2, 3))
        Assert.Equal("50", Cel(8, 3))
    End Sub

    ' Delete asks first when 明細行入力削除確認 is ticked (キャンセル keeps the row), and not
    ' when it is clear; copy and paste put a copy above the active row; cut takes the row out;
    ' clear empties it in place.
    <Fact>
    Public Sub RowDeleteCopyPasteCutClear()
        Dim oMf = OpenDetail()
        Typ(3, 1, "Ａ") : Typ(3, 2, "Ｂ") : Typ(3, 3, "Ｃ")
        oMf.ConfirmRowDeleteCheckBox.Checked = True
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("キャンセル")
        RowAt(1) : oMf.ToolbarRowDeleteButton.PerformClick()                          '行削
        Assert.Equal(1, DialogAnswerer.Seen.Count)
        Assert.Equal("Ａ", Cel(3, 1))
        DialogAnswerer.Answer("ＯＫ")
        RowAt(1) : oMf.ToolbarRowDeleteButton.PerformClick()
        Assert.Equal({"Ｂ", "Ｃ"}, {Cel(3, 1), Cel(3, 2)})

        oMf.ConfirmRowDeleteCheckBox.Checked = False
        RowAt(2) : oMf.ToolbarRowCopyButton.PerformClick()                              '行複 Ｃ
        RowAt(1) : oMf.ToolbarRowPasteButton.PerformClick()                             '行貼
        Assert.Equal({"Ｃ", "Ｂ", "Ｃ"}, {Cel(3, 1), Cel(3, 2), Cel(3, 3)})
        RowAt(2) : oMf.ToolbarRowCutButton.PerformClick()                          '行切 Ｂ
        Assert.Equal({"Ｃ", "Ｃ"}, {Cel(3, 1), Cel(3, 2)})
        RowAt(3) : oMf.ToolbarRowPasteButton.PerformClick()
        Assert.Equal("Ｂ", Cel(3, 3))
        RowAt(1) : oMf.ToolbarRowClearButton.PerformClick()                       '行ク
        Assert.Equal({"", "Ｃ"}, {Cel(3, 1), Cel(3, 2)})
        Assert.Equal(0, DialogAnswerer.Pending)
    End Sub

    ' メモ行編集 writes the editor's text back as memo rows of at most 100 bytes, one or more
    ' a line whether it ends in LF (Return in Mono's TextBox) or CR LF, adding the rows it needs
    ' (130 half-width letters take two rows).
    <Fact>
    Public Sub MemoEditorSplitsTextIntoMemoRowsByBytes()
        Dim oMf = OpenDetail()
        RowAt(1) : oMf.ToolbarRowInsertMemoButton.PerformClick()                        'メモ
        Assert.Equal(AppStartup.AamPropTexts(6), Cel(2, 1))
        Dim qMmo = Cel(3, 1)
        ' Shown has put the memo row's text in the editor.
        WhenShown(Of MemoLineEditorForm)(Function(f) f.TxtRmx1.Text.Trim() = qMmo,
            Sub(oRmx)
                oRmx.TxtRmx1.Text = New String("a"c, 130) & vbLf & "ＢＢ" & vbCrLf & "ＣＣ"
                ' 決定 is pressed here, so the answerer's timer is free for the confirmation.
                DialogAnswerer.Answer("ＯＫ")
                oRmx.BtnEnt1.PerformClick()
            End Sub)
        DialogAnswerer.Reset()
        RowAt(1) : oMf.ToolbarRowEditMemoButton.PerformClick()                   'メ編
        Assert.Contains("4行のメモ行を反映します", DialogAnswerer.Seen.Single())
        Assert.Equal({New String("a"c, 100), New String("a"c, 30), "ＢＢ", "ＣＣ"}, {Cel(3, 1), Cel(3, 2), Cel(3, 3), Cel(3, 4)})
        Assert.All({Cel(2, 1), Cel(2, 2), Cel(2, 3), Cel(2, 4)}, Sub(q) Assert.Equal(AppStartup.AamPropTexts(6), q))
    End Sub

    ' 改ページ at row 2 pushes that row to the top of the next page with blank rows (after
    ' asking), and 最後の次行に移動 goes to the row after the last one in use.
    <Fact>
    Public Sub PageBreakAndPastTheLastRow()
        Dim oMf = OpenDetail()
        Typ(3, 1, "Ａ") : Typ(3, 2, "Ｂ") : Typ(3, 3, "Ｃ")
        Dim nPge = MessageDialogs.n_Cchg(SheetHelper.qXta_Get(ScreenRouter.FormatForm.GeneralSheet, 1, 14, 1, True))  '縦行数
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        RowAt(2) : oMf.RowPageBreakMenuItem.PerformClick()
        Assert.Contains("改ページします", String.Join("", DialogAnswerer.Seen))
        Assert.Equal({"Ａ", "", "Ｂ", "Ｃ"}, {Cel(3, 1), Cel(3, 2), Cel(3, nPge + 1), Cel(3, nPge + 2)})
        Assert.Equal(nPge, Aam.ActivePosition.Row)
        oMf.RowMoveAfterLastMenuItem.PerformClick()
        Assert.Equal(nPge + 2, Aam.ActivePosition.Row)
    End Sub

    ' 「備考入力」ページコピー copies the page of the active row, ページ貼り付け writes it over
    ' the page of the active row (after asking), ページクリア empties a page (after asking).
    <Fact>
    Public Sub RemarksPageCopyPasteClear()
        Dim oMf = OpenDetail()
        oMf.ScreenRemarksMenuItem.PerformClick()                                  '備考入力
        Application.DoEvents()
        Dim oAar = ScreenRouter.RemarksForm.RemarksSheet
        Dim nRowS = AppConfig.o1Max.nAarOneRowS
        SheetHelper.aXta_SetTxt(oAar, 2, 1, "備考１", 1) : SheetHelper.aXta_SetTxt(oAar, 2, 2, "備考２", 1)
        SheetHelper.aXta_SetTxt(oAar, 2, nRowS + 1, "", 1) : SheetHelper.aXta_SetTxt(oAar, 2, nRowS + 2, "古い", 1)
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ", "ＯＫ", "ＯＫ")
        SheetHelper.aXta_Mve(oAar, 2, 2) : oMf.EditCopyPageMenu.PerformClick()
        SheetHelper.aXta_Mve(oAar, 2, nRowS + 1) : oMf.EditPastePageMenu.PerformClick()
        Assert.Equal({"備考１", "備考２"}, {SheetHelper.qXta_Get(oAar, 2, nRowS + 1, 1, True), SheetHelper.qXta_Get(oAar, 2, nRowS + 2, 1, True)})
        SheetHelper.aXta_Mve(oAar, 2, 1) : oMf.EditClearPageMenu.PerformClick()
        Assert.Equal({"", "", "備考１"}, {SheetHelper.qXta_Get(oAar, 2, 1, 1, True), SheetHelper.qXta_Get(oAar, 2, 2, 1, True), SheetHelper.qXta_Get(oAar, 2, nRowS + 1, 1, True)})
        Assert.Equal(3, DialogAnswerer.Seen.Count)
    End Sub

    ' 日付全設定 copies the date of the document tab shown to all nine documents (with no
    ' date there it says so), 日付全消去 clears them all (after asking).
    <Fact>
    Public Sub SetAndClearAllDocumentDates()
        Dim oMf = OpenDetail()
        oMf.ScreenCoverMenuItem.PerformClick()                                  '表書入力
        Application.DoEvents()
        Dim oAao = ScreenRouter.CoverForm
        Dim nTab = oAao.DocumentTabs.SelectedIndex + 1
        Dim Dts = Function() Enumerable.Range(1, oAao.DocumentTabs.TabCount).Select(Function(c) SheetHelper.qXta_Get(oAao.DocumentTextSheet, c, 1, 1, True)).ToArray()
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ", "ＯＫ", "ＯＫ", "ＯＫ")
        oMf.UtilityClearAllDatesMenuItem.PerformClick()                             '日付全消去
        oMf.UtilitySetAllDatesMenuItem.PerformClick()                              '日付全設定 without a date
        Assert.Contains("設定する日付がありません", DialogAnswerer.Seen.Last())
        SheetHelper.aXta_SetTxt(oAao.DocumentTextSheet, nTab, 1, "2026/12/15", 1)
        Dim qDte = SheetHelper.qXta_Get(oAao.DocumentTextSheet, nTab, 1, 1, True)
        Assert.NotEqual("", qDte)
        oMf.UtilitySetAllDatesMenuItem.PerformClick()
        Assert.Equal(9, oAao.DocumentTabs.TabCount)
        Assert.All(Dts(), Sub(q) Assert.Equal(qDte, q))
        oMf.UtilityClearAllDatesMenuItem.PerformClick()
        Assert.All(Dts(), Sub(q) Assert.Equal("", q))
        Assert.Equal(0, DialogAnswerer.Pending)
    End Sub

    ' 簡易自動連番 (this group) and 通し自動連番 (all groups) put the number after the largest
    ' saved No. into this document's No. (after asking).
    <Fact>
    Public Sub AutoNumberTakesTheNextOfTheLargestSavedNumber()
        Dim oMf = OpenDetail()
        oMf.ScreenCoverMenuItem.PerformClick()                                  '表書入力
        Application.DoEvents()
        Dim oAao = ScreenRouter.CoverForm.CustomerSheet
        SheetHelper.aXta_SetTxt(oAao, 1, 1, "ｚｚ-0099", 1)
        Assert.True(BillingLoader.SaveFile("aax", ""))
        SheetHelper.aXta_SetTxt(oAao, 1, 1, "", 1)
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        oMf.UtilitySimpleNumberingMenuItem.PerformClick()
        Assert.Equal("ｚｚ-0100", SheetHelper.qXta_Get(oAao, 1, 1, 1, True))
        SheetHelper.aXta_SetTxt(oAao, 1, 1, "", 1)
        DialogAnswerer.Answer("ＯＫ")
        oMf.UtilitySerialNumberingMenuItem.PerformClick()
        Assert.Equal("ｚｚ-0100", SheetHelper.qXta_Get(oAao, 1, 1, 1, True))
        Assert.Equal(2, DialogAnswerer.Seen.Count)
    End Sub

    ' 単価反映 on all rows (全行 tab, 標準価格 × rate) writes each row's unit price and the
    ' amounts follow; on the current row (現在行 tab) it writes the unit price computed there.
    <Fact>
    Public Sub UnitPriceReflectOnAllRowsAndTheCurrentRow()
        Dim oMf = OpenDetail()
        Typ(3, 1, "ねじ") : Typ(5, 1, "2") : Typ(15, 1, "2000")
        Typ(3, 2, "座金") : Typ(5, 2, "3") : Typ(15, 2, "1000")
        Dim oStp As Action(Of UnitPriceForm) = Nothing
        Dim Ready As Func(Of UnitPriceForm, Boolean) = Function(f) f.XtaTnk1.Visible
        oStp = Sub(oTnk)
                   SheetHelper.aXta_SetNum(oTnk.XtaTnk2, 2, 1, "80")          '標準価格 × 80 %
                   DialogAnswerer.Answer("ＯＫ")
                   Press(oTnk.XtaTnk2, 4, 1)
               End Sub
        DialogAnswerer.Reset()
        WhenShown(Ready, oStp)
        oMf.ToolbarApplyUnitPriceButton.PerformClick()                                   '単価
        Assert.Equal({"1600", "3200", "800", "2400"}, {Cel(7, 1), Cel(8, 1), Cel(7, 2), Cel(8, 2)})

        oStp = Sub(oTnk)
                   Dim nRow = Enumerable.Range(1, oTnk.XtaTnk1.MaxRows).First(Function(r) SheetHelper.jXta_Get(oTnk.XtaTnk1, 1, r) <> 0)
                   SheetHelper.aXta_SetNum(oTnk.XtaTnk1, 3, nRow, "50")       '定価 × 50 %
                   Press(oTnk.XtaTnk1, 5, nRow)
                   Press(oTnk.XtaTnk1, 8, nRow)
               End Sub
        WhenShown(Ready, oStp)
        RowAt(2) : oMf.ToolbarApplyUnitPriceButton.PerformClick()
        Assert.Equal({"1600", "500", "1500"}, {Cel(7, 1), Cel(7, 2), Cel(8, 2)})
    End Sub

    ' Several rows: 複数明細行削除 and 複数明細行クリア act on the rows picked in
    ' MultiDetailSelectForm (each asks first when 明細行入力削除確認 is ticked).
    <Fact>
    Public Sub SeveralRowsDeleteAndClearThroughTheRowPicker()
        Dim oMf = OpenDetail()
        Typ(3, 1, "Ａ") : Typ(3, 2, "Ｂ") : Typ(3, 3, "Ｃ") : Typ(3, 4, "Ｄ")
        Dim Pick = Sub(nPck As Integer())
                       WhenShown(Of MultiDetailSelectForm)(Function(f) f.DetailSheet.Visible,
                           Sub(oAmx)
                               Dim oDgv As DataGridView = oAmx.DetailSheet
                               oDgv.ClearSelection()
                               For Each n In nPck
                                   oDgv.Rows(n - 1).Selected = True
                               Next
                               oAmx.BtnEnt1.PerformClick()
                           End Sub)
                   End Sub
        oMf.ConfirmRowDeleteCheckBox.Checked = True
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        Pick({1, 3})
        oMf.RowMultiDeleteMenuItem.PerformClick()                                 '複数明細行削除
        Assert.Equal({"Ｂ", "Ｄ", ""}, {Cel(3, 1), Cel(3, 2), Cel(3, 3)})
        Assert.Equal(1, DialogAnswerer.Seen.Count)
        DialogAnswerer.Answer("ＯＫ")
        Pick({2})
        oMf.RowMultiClearMenuItem.PerformClick()                               '複数明細行クリア
        Assert.Equal({"Ｂ", ""}, {Cel(3, 1), Cel(3, 2)})
        Assert.Equal(2, DialogAnswerer.Seen.Count)
    End Sub

    ' Freight: for the customer named in mib6x.cst that has the freight toolbar, 運設 sets
    ' the freight row's label and rate, and 運交 below a total row inserts a sundry row of
    ' total × rate %.
    <Fact>
    Public Sub FreightRowTakesItsRateFromTheFreightSettings()
        Dim oMf = OpenDetail()
        Typ(3, 1, "ねじ") : Typ(5, 1, "10") : Typ(7, 1, "100")
        RowAt(2) : oMf.ToolbarRowInsertSubtotalButton.PerformClick()                        '小計
        AppStartup.CustomerName = "株式会社ひかり工業"
        Try
            oMf.ScreenDetailMenuItem.PerformClick()                              'the customer's buttons
            Assert.True(oMf.ToolbarRowInsertTransportZButton.Enabled AndAlso oMf.ToolbarTransportRowSettingsZButton.Enabled)
            WhenShown(Of BankTransferSettingsForm)(Function(f) f.XtaRow1.Visible,
                Sub(f)
                    SheetHelper.aXta_SetTxt(f.XtaRow1, 2, 1, "運送費", 1)
                    SheetHelper.aXta_SetNum(f.XtaRow1, 4, 1, "5")
                    f.BtnClo1.PerformClick()
                End Sub)
            oMf.ToolbarTransportRowSettingsZButton.PerformClick()                                   '運設
            Assert.Equal(5.0, BillingLoader.ActiveZ06Settings.UnknownRate)
            RowAt(3) : oMf.ToolbarRowInsertTransportZButton.PerformClick()                              '運交
            Assert.Equal({AppStartup.AamPropTexts(8), "運送費", "50"}, {Cel(2, 3), Cel(3, 3), Cel(8, 3)})
        Finally
            AppStartup.CustomerName = ""
            oMf.ScreenDetailMenuItem.PerformClick()
        End Try
    End Sub

    ' Special input: for the customer named in mib6x.cst that has 特殊処理, the values of
    ' the special input form go with the document, are saved and loaded with it, and the PDF shows
    ' them in the machine block with the labour amount (3,000 and its 10 % tax added to the 1,000
    ' presented).
    <Fact>
    Public Sub SpecialInputIsSavedLoadedAndPrinted()
        Dim oMf = OpenDetail()
        Typ(3, 1, "ねじ") : Typ(5, 1, "10") : Typ(7, 1, "100")
        AppStartup.CustomerName = "長内重機サービス"
        Try
            ' The button is laid out for the customer when the main window starts.
            GetType(MainForm).GetMethod("ConfigureLayout", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMf, Nothing)
            oMf.ScreenDetailMenuItem.PerformClick()
            Assert.True(oMf.BtnCst1.Visible AndAlso oMf.BtnCst1.Enabled)
            WhenShown(Of SpecialInputForm)(Function(f) f.EditSheet.Visible,
                Sub(f)
                    SheetHelper.aXta_SetTxt(f.EditSheet, 1, 1, "油圧ショベル", 1)
                    SheetHelper.aXta_SetTxt(f.EditSheet, 1, 6, "オイル交換", 1)
                    SheetHelper.aXta_SetNum(f.EditSheet, 1, 16, "3000")
                    DialogAnswerer.Answer("ＯＫ")                             '決定処理しました
                    f.BtnEnt1.PerformClick()
                End Sub)
            DialogAnswerer.Reset()
            oMf.BtnCst1.PerformClick()                                         '特殊処理
            Dim Z14 = Function() {SheetHelper.qXta_Get(oMf.Z141Sheet, 1, 1, 1, False), SheetHelper.qXta_Get(oMf.Z141Sheet, 1, 6, 1, False), SheetHelper.jXta_Get(oMf.Z141Sheet, 1, 16).ToString()}
            Assert.Equal({"油圧ショベル", "オイル交換", "3000"}, Z14())
            Assert.True(BillingLoader.SaveFile("aax", ""))
            SheetHelper.aXta_Cls(oMf.Z141Sheet, 1, 1, 1, 16, False)
            Assert.True(AppConfig.LoadDocumentList())
            Assert.Equal({"油圧ショベル", "オイル交換", "3000"}, Z14())

            SheetHelper.aXta_SetCbo(ScreenRouter.FormatForm.GeneralSheet, 1, 6, 1)  '内税
            SheetHelper.aXta_SetNum(ScreenRouter.FormatForm.GeneralSheet, 1, 8, "10")
            Dim qDir = Path.Combine(Path.GetTempPath(), "z14-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(qDir)
            BillingLoader.Local.FolderPath = qDir
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＰＤＦ出力", "Save", "ＯＫ")
            oMf.FileExportPdfMenuItem.PerformClick()
            Dim oInf As New ProcessStartInfo("pdftotext", "-layout """ & Path.Combine(qDir, "書類.pdf") & """ -") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8}
            Dim qTxt = Process.Start(oInf).StandardOutput.ReadToEnd()
            For Each q In {"整備機械名", "油圧ショベル", "オイル交換", "工 賃：3,000円", "4,300円"}
                Assert.True(qTxt.Contains(q), "missing """ & q & """ in:" & vbLf & qTxt)
            Next
        Finally
            AppStartup.CustomerName = ""
            oMf.ScreenDetailMenuItem.PerformClick()
        End Try
    End Sub

    ' Assembly fee: for the customer named in mib6x.cst that has the 組込費 buttons, a row's
    ' amount adds quantity × fee (column 15); 除去再計算 takes the fees out of all rows, 付加再計算
    ' puts them back (キャンセル changes nothing), 一括削除 clears the fees.
    <Fact>
    Public Sub AssemblyFeeRecalculation()
        Dim oMf = OpenDetail()
        Dim oAam = ScreenRouter.DetailForm
        AppStartup.CustomerName = "obmetec"
        Try
            ' The buttons are laid out for the customer when the detail screen loads.
            GetType(EstimateForm).GetMethod("aAam_Prp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oAam, Nothing)
            Assert.True(oAam.BottomPanel.Visible)
            Typ(3, 1, "架台") : Typ(5, 1, "2") : Typ(7, 1, "100") : Typ(15, 1, "30")
            Typ(3, 2, "配管") : Typ(5, 2, "3") : Typ(7, 2, "50") : Typ(15, 2, "10")
            Dim Amt = Function() {Cel(8, 1), Cel(8, 2)}
            Assert.Equal({"260", "180"}, Amt())
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ", "キャンセル", "ＯＫ", "ＯＫ")
            oAam.RemoveRecalcButton.PerformClick()
            Assert.Equal({"200", "150"}, Amt())
            oAam.BtnCptA.PerformClick()
            Assert.Equal({"200", "150"}, Amt())
            oAam.BtnCptA.PerformClick()
            Assert.Equal({"260", "180"}, Amt())
            oAam.BtnDelK.PerformClick()
            Assert.Equal({"200", "150", "", ""}, {Cel(8, 1), Cel(8, 2), Cel(15, 1), Cel(15, 2)})
            Assert.Equal(4, DialogAnswerer.Seen.Count)
        Finally
            AppStartup.CustomerName = ""
            oAam.BottomPanel.Visible = False
        End Try
    End Sub

    ' With no postcode dictionary (zip21.mde to zip99.mde) beside the program, 郵便番号→住所変換
    ' on 表書入力 ends with the code's own message and changes nothing.
    <Fact>
    Public Sub PostcodeToAddressWithoutDictionaryTellsSo()
        Dim oMf = OpenDetail()
        oMf.ScreenCoverMenuItem.PerformClick()                                  '表書入力
        Application.DoEvents()
        Dim qAdr = SheetHelper.qXta_Get(ScreenRouter.CoverForm.CustomerSheet, 1, 3, 1, False)
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        oMf.UtilityZipToAddressMenuItem.PerformClick()
        Assert.Contains("郵便番号辞書ファイルがないか", String.Join("", DialogAnswerer.Seen))
        Assert.Equal(qAdr, SheetHelper.qXta_Get(ScreenRouter.CoverForm.CustomerSheet, 1, 3, 1, False))
    End Sub

    ' With the margin rate from the gross profit: a row whose amount is zero but whose cost
    ' is not clears its rate, and its subtotal is written and leaves the next one to start afresh.
    <Fact>
    Public Sub ZeroAmountRowWithCostKeepsRateAndSubtotalsRight()
        Dim oMf = OpenDetail()
        BillingLoader.Local.AraRateEnabled = True
        Typ(3, 1, "ねじ") : Typ(5, 1, "10") : Typ(7, 1, "105") : Typ(16, 1, "80")
        Assert.NotEqual("", Cel(20, 1))
        Typ(7, 1, "0")
        Assert.Equal({"", "800", "-800", ""}, {Cel(8, 1), Cel(17, 1), Cel(19, 1), Cel(20, 1)})
        RowAt(2) : oMf.ToolbarRowInsertSubtotalButton.PerformClick()                        '小計
        Typ(3, 3, "Ｂ") : Typ(5, 3, "1") : Typ(7, 3, "100")
        RowAt(4) : oMf.ToolbarRowInsertSubtotalButton.PerformClick()                        '小計
        Assert.Equal({"100", "100", "100"}, {Cel(8, 4), Cel(19, 4), Cel(20, 4)})
    End Sub

    ' 合計端数処理 切上げ leaves a total that is already a multiple of the unit as it is and
    ' raises any other total to the next unit.
    <Fact>
    Public Sub RoundingUpKeepsAnExactTotal()
        For Each o In {New With {.Amt = 1200D, .Ret = 1200D}, New With {.Amt = 1201D, .Ret = 1300D}}
            Dim jInc As Decimal = o.Amt, jNon, jTax As Decimal
            AppConfig.aZzc_PutFra(3, 4, 3, 10, jInc, jNon, jTax)                '非課税, 切上げ, 100 円
            Assert.Equal(o.Ret, jInc)
        Next
    End Sub

    ' 検索 on a detail screen without rows ends with nothing found.
    <Fact>
    Public Sub FindOnADetailScreenWithoutRowsEnds()
        OpenDetail()
        Dim oFnd = GetType(AppConfig).GetMethod("FindInAamSheet", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim oRet As Object = Nothing
        AppConfig.Find.FindText1 = "ねじ"
        Try
            Dim oThr As New Threading.Thread(Sub() oRet = oFnd.Invoke(Nothing, Nothing)) With {.IsBackground = True}
            oThr.Start()
            Assert.True(oThr.Join(20000), "the search did not end")
            Assert.Equal(False, oRet)
        Finally
            AppConfig.Find.FindText1 = ""
        End Try
    End Sub

    ' 北星物産's quantity total: a second 【数量合計】 row adds the item rows above it, not the
    ' first total again.
    <Fact>
    Public Sub SecondQuantityTotalCountsTheItemsOnce()
        OpenDetail()
        AppStartup.CustomerName = "北星物産"
        Try
            Typ(3, 1, "ねじ") : Typ(5, 1, "2")
            Typ(3, 2, "ボルト") : Typ(5, 2, "3")
            Typ(3, 3, "【数量合計】")
            Typ(3, 4, "ナット") : Typ(5, 4, "4")
            Typ(3, 5, "【数量合計】")
            Assert.Equal({"5", "9"}, {Cel(5, 3), Cel(5, 5)})
        Finally
            AppStartup.CustomerName = ""
        End Try
    End Sub

End Class
