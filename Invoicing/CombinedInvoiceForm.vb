' Drives a four-tab wizard that builds a combined invoice from the documents listed on
' ScreenRouter.ListForm.DataSheet, or records payments received against one, depending on
' BillingLoader.CurrentBill.nKnd (2 means the payment tab only). Load formats the sheets while
' they are hidden, and Shown fills them from CurrentBill and opens either the selection tab or the
' payment tab. On the selection tab, the checked rows are gathered into CurrentBill. The header
' tab captures the cover data, and the amount tab edits and totals the amounts. CurrentBill is the
' shared state that the tab transitions, the save routine and the print routines read and write.
' The b2Chg flag ties edits to the save prompts shown before closing or printing.
Imports GrapeCity.Win.ElTabelleSheet

Public Class CombinedInvoiceForm

#Region "定数部宣言(Prefix:z2...)"
    '-- 表書タブ
    Private Const z2Aao2Col As Integer = 4                      '-- シート列数（表書入力）

    '-- 選択タブ - 絞り込みリスト
    Private Const z2FltNon As String = "＜しない＞"               '-- 「しない」項目

    '-- フォーム
    Private Const z2FrmTtl As String = "合計請求書"             '-- フォーム キャプション
    Private Const z2FrmMinHei As Integer = 600                '-- フォーム 最小高さ
    Private Const z2FrmMinWid As Integer = 800                '-- フォーム 最小幅
#End Region

#Region "変数部宣言(Prefix:b2...)"
    ''' <summary>
    ''' Unsaved-changes flag: passed to the sheet helpers on editable sheets, set when the header
    ''' tab is entered, and cleared after a successful save or once closing is allowed.
    ''' </summary>
    Private b2Chg As Boolean = False                           '-- データ変更フラグ
#End Region

#Region "フォームイベント処理(Prefix:bil_...)"

    '-- フォーム CLOSING時
    Private Sub bil1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' n_UnloadCnf gets the change flag and returns -1 to save first or 0 to stay open; any
        ' other result lets the form close without saving.
        With My.Forms.ErrorDialogs
            '-- 未保存のときは、保存確認を行う
            Select Case .n_UnloadCnf(b2Chg, "保存")
                ' A failed save cancels the close, so edits are never dropped silently after the
                ' user chose to save.
                Case -1                                         '-- 保存する
                    If Not bBil_Sve() Then                      '-- 保存失敗のときは、終了を中止
                        e.Cancel = True
                        Exit Sub
                    End If
                ' Cancelling here keeps the form open with b2Chg untouched, so the next close
                ' attempt prompts again.
                Case 0                                          '-- 終了しない
                    e.Cancel = True
                    Exit Sub
            End Select
        End With

        '-- データ変更フラグをクリア
        b2Chg = False
    End Sub

    '-- フォーム LOAD時
    Private Sub bil_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The sheets stay hidden while aBil_Prp formats them and aBil_SetCon fills them; bil_Shown
        ' makes them visible only after the data is in place.
        SelectionSheet.Visible = False                      '-- 表示をFALSEにする
        CustomerSheet.Visible = False
        DocumentTextSheet.Visible = False
        AmountSheet.Visible = False
        ReceiptSheet.Visible = False
        a_FrmHid(Me)                                        '-- ウインドウ非表示

        ' Property setup must run before Shown, because aBil_SetCon relies on the row counts and
        ' cell formats set here.
        aBil_Prp()                                          '-- コントロールのプロパティー設定
    End Sub

    '-- フォーム SHOWN時
    Private Sub bil_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' Fills the controls first, then shows the sheets, so the user never sees half-pasted
        ' data.
        aBil_SetCon()                                       '-- 今回のデータをコントロールに設定
        ReceiptSheet.Visible = True                         '-- 表示をTRUEにする
        AmountSheet.Visible = True
        DocumentTextSheet.Visible = True
        CustomerSheet.Visible = True
        SelectionSheet.Visible = True

        '-- 起動タブ設定
        Select Case BillingLoader.CurrentBill.nKnd
            ' Kind 2 is the payment workflow, which uses only the fourth tab; every other kind
            ' starts the selection wizard on the first tab.
            Case 2
                aBil_TabChg(4)
                ReceiptSheet.Focus()                        '-- フォーカス移動
            Case Else
                aBil_TabChg(1)
                SelectionSheet.Focus()                      '-- フォーカス移動
        End Select

        a_FrmCtr(Me, False)
        ' Clears the wait message that was shown while the form opened.
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")  '-- メッセージ「しばらくお待ちください…」をクリア
    End Sub
#End Region

#Region "ボタンイベント処理(Prefix:bil_Btn...)"

#Region "タブ操作ボタンイベント処理"

    '-- [選択]タブ 次へ ボタン CLICK時
    Private Sub BtnNxt1_Click(sender As Object, e As System.EventArgs) Handles SelectionNextButton.Click
        ' True tells aBil_TabOmo to collect the checked rows and verify that at least one was
        ' chosen before leaving the selection tab.
        aBil_TabOmo(True)
    End Sub

    '-- [表書]タブ 次へ ボタン CLICK時
    Private Sub BtnNxt2_Click(sender As System.Object, e As System.EventArgs) Handles HeaderNextButton.Click
        aBil_TabMny()                                       '-- [金額]タブに変更
    End Sub

#End Region

#Region "[選択]タブ"

    '-- 全選択/全解除 ボタン Click時
    Private Sub BtnAll1_Click(sender As System.Object, e As System.EventArgs) Handles BtnAll1.Click
        aBil_All(1)
    End Sub
    Private Sub BtnAll2_Click(sender As System.Object, e As System.EventArgs) Handles BtnAll2.Click
        aBil_All(2)
    End Sub

    '-- ［選択］タブ   ［閉じる］ ボタン Click
    Private Sub BtnClo1_Click(sender As Object, e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()                                          '-- フォームClose
    End Sub

    '-- ヘルプ ボタン Click時
    Private Sub BtnHlp1_Click(sender As Object, e As System.EventArgs) Handles SelectionHelpButton.Click
        AppConfig.ShowHelpTopic(Me, "bil1")
    End Sub

#End Region

#Region "[表書]タブ"

    '-- ［表書］タブ   ［戻る］ ボタン Click
    Private Sub BtnBak2_Click(sender As Object, e As System.EventArgs) Handles BtnBak2.Click
        aBil_TabChg(1)                                      '-- [選択]タブに変更
    End Sub
    '-- ［表書］タブ   ［閉じる］ ボタン Click
    Private Sub BtnClo2_Click(sender As Object, e As System.EventArgs) Handles BtnClo2.Click
        Me.Close()                                          '-- フォームClose
    End Sub

    '-- ヘルプ ボタン Click時
    Private Sub BtnHlp2_Click(sender As Object, e As System.EventArgs) Handles HeaderHelpButton.Click
        AppConfig.ShowHelpTopic(Me, "bil1")
    End Sub

    '-- ヘルプ ボタン Click時
    Private Sub BtnHlp3_Click(sender As Object, e As System.EventArgs) Handles AmountHelpButton.Click
        AppConfig.ShowHelpTopic(Me, "bil1")
    End Sub

#End Region

#Region "[金額]タブ"

    '-- ［金額］タブ   ［戻る］ボタン Click
    Private Sub BtnBak3_Click(sender As System.Object, e As System.EventArgs) Handles BtnBak3.Click
        ' False skips recollecting the selection when stepping back from the amount tab, so the
        ' counts gathered earlier are kept.
        aBil_TabOmo(False)
    End Sub

    '-- ［金額］タブ   ［保存］ボタン Click
    Private Sub BtnSve1_Click(sender As System.Object, e As System.EventArgs) Handles BtnSve1.Click
        b0Dmy = bBil_Sve()
    End Sub

    '-- ［金額］タブ   ［閉じる］ボタン Click
    Private Sub BtnClo3_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo3.Click
        Me.Close()
    End Sub

#End Region
#Region "[入金]タブ"

    '-- ［入金］タブ   ［保存］ボタン Click
    Private Sub BtnSve2_Click(sender As System.Object, e As System.EventArgs) Handles BtnSve2.Click
        b0Dmy = bBil_Sve()
    End Sub

    '-- ［入金］タブ   ［閉じる］ボタン Click
    Private Sub BtnClo4_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    '-- ヘルプ ボタン Click時
    Private Sub BtnHlp4_Click(sender As Object, e As System.EventArgs) Handles ReceiptHelpButton.Click
        AppConfig.ShowHelpTopic(Me, "bil1")
    End Sub

#End Region
#End Region

#Region "コントロールイベント処理(Prefix:bil_...)"

#Region "[出力]ボタン(Prefix:...Prv Prt Pdf)"

    '-- [金額]タブ - [プレビュー]ボタン CLICK時 - 単独プレビュー
    Private Sub BtnPrv1_Click(sender As Object, e As EventArgs) Handles AmountPreviewButton.Click
        ' Print kind codes: the tens digit is the tab (1 amount, 2 payment) and the units digit is
        ' the action (1 preview, 2 print, 3 PDF, 6 print all); aBil_Prn maps them to an output
        ' flow.
        aBil_Prn(11)
    End Sub

    '-- [金額]タブ - [印刷]ボタン CLICK時 - 単独印刷
    Private Sub BtnPrt1_Click(sender As Object, e As EventArgs) Handles BtnPrt1.Click
        aBil_Prn(12)
    End Sub

    '-- [金額]タブ - [全印刷]ボタン CLICK時 - 全印刷
    Private Sub BtnPrx1_Click(sender As Object, e As EventArgs) Handles AmountPrintAllButton.Click
        aBil_Prn(16)
    End Sub

    '-- [金額]タブ - [PDF出力]ボタン CLICK時 - 単独ＰＤＦ出力
    Private Sub BtnPdf1_Click(sender As Object, e As EventArgs) Handles AmountPdfButton.Click
        aBil_Prn(13)
    End Sub

    '-- [入金]タブ - [プレビュー]ボタン CLICK時 - 単独プレビュー
    Private Sub BtnPrv2_Click(sender As Object, e As EventArgs) Handles ReceiptPreviewButton.Click
        aBil_Prn(21)
    End Sub

    '-- [入金]タブ - [印刷]ボタン CLICK時 - 単独印刷
    Private Sub BtnPrt2_Click(sender As Object, e As EventArgs) Handles BtnPrt2.Click
        aBil_Prn(22)
    End Sub

    '-- [入金]タブ - [全印刷]ボタン CLICK時 - 全印刷
    Private Sub BtnPrx2_Click(sender As Object, e As EventArgs) Handles ReceiptPrintAllButton.Click
        aBil_Prn(26)
    End Sub

    '-- [入金]タブ - [PDF出力]ボタン CLICK時 - 単独ＰＤＦ出力
    Private Sub BtnPdf2_Click(sender As Object, e As EventArgs) Handles ReceiptPdfButton.Click
        aBil_Prn(23)
    End Sub

#End Region

#Region "[表書]タブのシート(prefix:XtaAao1..., XtaAao2...)"

    ''' <summary>
    ''' aXta_CelNtf may set bBtn; when it does, the click came from a button cell and is routed to
    ''' aBil_Btn with this sheet's key.
    ''' </summary>
    Private Sub XtaAao1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CustomerSheet.CellNotify
        Dim bBtn As Boolean = False
        '-- セル操作に伴うイベントの処理
        aXta_CelNtf(CustomerSheet, e, 1, b2Chg, bBtn, False)
        If bBtn Then aBil_Btn("aao1", e)
    End Sub

    '-- 列幅変更時
    Private Sub XtaAao1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CustomerSheet.ColumnWidthChanged
        aXta_ColWid(CustomerSheet)
    End Sub

    '-- シートフォーカス取得時
    Private Sub XtaAao1_GotFocus(sender As Object, e As System.EventArgs) Handles CustomerSheet.GotFocus
        aXta_GotFoc(CustomerSheet)
    End Sub

    '-- キー押し時
    Private Sub XtaAao1_KeyDown(sender As Object, e As KeyEventArgs) Handles CustomerSheet.KeyDown
        aXta_KeyDwn(CustomerSheet, e, 11, False, False)
    End Sub

    '-- キーイベント：ASCII文字押下されたとき  '-- データ変更フラグを立てる
    Private Sub XtaAao1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CustomerSheet.KeyPress
        ' Passing b2Chg lets typing on this sheet mark the form as changed.
        aXta_KeyPrs(e, b2Chg)
    End Sub

    '-- キー開放時
    Private Sub XtaAao1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CustomerSheet.KeyUp
        aXta_KeyUpp(CustomerSheet, e)
    End Sub

    '-- セル移動時
    Private Sub XtaAao1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CustomerSheet.LeaveCell
        aXta_LeaveCel(CustomerSheet)
    End Sub

    ''' <summary>
    ''' Same routing as the upper header sheet, with key "aao2" so aBil_Btn picks the lower-sheet
    ''' handler.
    ''' </summary>
    Private Sub XtaAao2_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DocumentTextSheet.CellNotify
        Dim bBtn As Boolean = False
        '-- セル操作に伴うイベントの処理
        aXta_CelNtf(DocumentTextSheet, e, 1, b2Chg, bBtn, False)
        If bBtn Then aBil_Btn("aao2", e)
    End Sub

    '-- 列幅変更時
    Private Sub XtaAao2_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DocumentTextSheet.ColumnWidthChanged
        aXta_ColWid(DocumentTextSheet)
    End Sub

    '-- シートフォーカス取得時
    Private Sub XtaAao2_GotFocus(sender As Object, e As System.EventArgs) Handles DocumentTextSheet.GotFocus
        aXta_GotFoc(DocumentTextSheet)
    End Sub

    '-- キー押し時
    Private Sub XtaAao2_KeyDown(sender As Object, e As KeyEventArgs) Handles DocumentTextSheet.KeyDown
        aXta_KeyDwn(DocumentTextSheet, e, 11, False, False)
    End Sub

    '-- キーイベント：ASCII文字押下されたとき  '-- データ変更フラグを立てる
    Private Sub XtaAao2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DocumentTextSheet.KeyPress
        aXta_KeyPrs(e, b2Chg)
    End Sub

    '-- キー開放時
    Private Sub XtaAao2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DocumentTextSheet.KeyUp
        aXta_KeyUpp(DocumentTextSheet, e)
    End Sub

    '-- セル移動時
    Private Sub XtaAao2_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DocumentTextSheet.LeaveCell
        aXta_LeaveCel(DocumentTextSheet)
    End Sub

#End Region

#Region "[選択]タブの絞り込みシート(prefix:XtaFlt1...)"

    Private Sub XtaFlt1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles FilterSheet.CellNotify
        Dim bBtn As Boolean = False
        '-- セル操作に伴うイベントの処理
        aXta_CelNtf(FilterSheet, e, 1, False, bBtn, False)
        If bBtn Then aBil_BtnFlt(e)
    End Sub

    '-- 列幅変更時
    Private Sub XtaFlt1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles FilterSheet.ColumnWidthChanged
        aXta_ColWid(FilterSheet)
    End Sub

    '-- シートフォーカス取得時
    Private Sub XtaFlt1_GotFocus(sender As Object, e As System.EventArgs) Handles FilterSheet.GotFocus
        aXta_GotFoc(FilterSheet)
    End Sub

    '-- キー押し時
    Private Sub XtaFlt1_KeyDown(sender As Object, e As KeyEventArgs) Handles FilterSheet.KeyDown
        aXta_KeyDwn(FilterSheet, e, 11, False, False)
    End Sub

    '-- キーイベント：ASCII文字押下されたとき
    Private Sub XtaFlt1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FilterSheet.KeyPress
        ' The filter sheet never raises the change flag.
        aXta_KeyPrs(e, False)
    End Sub

    '-- キー開放時
    Private Sub XtaFlt1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles FilterSheet.KeyUp
        aXta_KeyUpp(FilterSheet, e)
    End Sub

    '-- セル移動時
    Private Sub XtaFlt1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles FilterSheet.LeaveCell
        aXta_LeaveCel(FilterSheet)
    End Sub

#End Region

#Region "[金額]タブのシート(prefix:XtaMny1_...)"

    Private Sub XtaMny1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles AmountSheet.CellNotify
        Dim bBtn As Boolean = False
        '-- セル操作に伴うイベントの処理
        aXta_CelNtf(AmountSheet, e, 1, b2Chg, bBtn, False)
    End Sub

    '-- 列幅変更時
    Private Sub XtaMny1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles AmountSheet.ColumnWidthChanged
        aXta_ColWid(AmountSheet)
    End Sub

    '-- シートフォーカス取得時
    Private Sub XtaMny1_GotFocus(sender As Object, e As System.EventArgs) Handles AmountSheet.GotFocus
        aXta_GotFoc(AmountSheet)
    End Sub

    '-- キー押し時
    Private Sub XtaMny1_KeyDown(sender As Object, e As KeyEventArgs) Handles AmountSheet.KeyDown
        aXta_KeyDwn(AmountSheet, e, 11, False, False)
    End Sub

    '-- キーイベント：ASCII文字押下されたとき  '-- データ変更フラグを立てる
    Private Sub XtaMny1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles AmountSheet.KeyPress
        aXta_KeyPrs(e, b2Chg)
    End Sub

    '-- キー開放時
    Private Sub XtaMny1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles AmountSheet.KeyUp
        aXta_KeyUpp(AmountSheet, e)
    End Sub

    '-- セル移動時
    Private Sub XtaMny1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles AmountSheet.LeaveCell
        aXta_LeaveCel(AmountSheet)
    End Sub

    '-- セルの値が変更されたとき
    Private Sub XtaMny1_ValueChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles AmountSheet.ValueChanged
        '-- イベント処理をすり抜ける場合
        If Not b0Evt Then Return

        ' ElTabelle positions are zero-based, while the aXta_/qXta_ helpers use one-based columns
        ' and rows, hence the +1; only edits to column 3 (the amounts) trigger a new total.
        Select Case e.Position.Column + 1
            Case 3
                '-- セルの内容で集計
                aBil_SumMny()
        End Select
    End Sub

#End Region
#Region "[入金]タブのシート(prefix:XtaInn1...)"

    Private Sub XtaInn1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ReceiptSheet.CellNotify
        Dim bBtn As Boolean = False
        '-- セル操作に伴うイベントの処理
        aXta_CelNtf(ReceiptSheet, e, 1, b2Chg, bBtn, False)
    End Sub

    '-- 列幅変更時
    Private Sub XtaInn1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ReceiptSheet.ColumnWidthChanged
        aXta_ColWid(ReceiptSheet)
    End Sub

    '-- シートフォーカス取得時
    Private Sub XtaInn1_GotFocus(sender As Object, e As System.EventArgs) Handles ReceiptSheet.GotFocus
        aXta_GotFoc(ReceiptSheet)
    End Sub

    '-- キー押し時
    Private Sub XtaInn1_KeyDown(sender As Object, e As KeyEventArgs) Handles ReceiptSheet.KeyDown
        aXta_KeyDwn(ReceiptSheet, e, 11, False, False)
    End Sub

    '-- キーイベント：ASCII文字押下されたとき  '-- データ変更フラグを立てる
    Private Sub XtaInn1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ReceiptSheet.KeyPress
        aXta_KeyPrs(e, b2Chg)
    End Sub

    '-- キー開放時
    Private Sub XtaInn1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ReceiptSheet.KeyUp
        aXta_KeyUpp(ReceiptSheet, e)
    End Sub

    '-- セル移動時
    Private Sub XtaInn1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ReceiptSheet.LeaveCell
        aXta_LeaveCel(ReceiptSheet)
    End Sub

    '-- セルの値が変更されたとき
    Private Sub XtaInn1_ValueChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles ReceiptSheet.ValueChanged
        '-- イベント処理をすり抜ける場合
        If Not b0Evt Then Return

        ' Only rows 5 and 6 are editable inputs to the proposed amount; row 4 is locked, and row 7
        ' is the result written by aBil_CptNxt.
        Select Case e.Position.Row + 1
            Case 5, 6
                '-- セルの内容で集計
                aBil_CptNxt()
        End Select
    End Sub
#End Region

#Region "[選択]シート(prefix:XtaSel1...)"

    Private Sub XtaSel1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles SelectionSheet.CellNotify
        Dim bBtn As Boolean = False
        '-- セル操作に伴うイベントの処理
        aXta_CelNtf(SelectionSheet, e, 1, b2Chg, bBtn, False)
    End Sub

    '-- 列幅変更時
    Private Sub XtaSel1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles SelectionSheet.ColumnWidthChanged
        aXta_ColWid(SelectionSheet)
    End Sub

    '-- シートフォーカス取得時
    Private Sub XtaSel1_GotFocus(sender As Object, e As System.EventArgs) Handles SelectionSheet.GotFocus
        aXta_GotFoc(SelectionSheet)
    End Sub

    '-- キー押し時
    Private Sub XtaSel1_KeyDown(sender As Object, e As KeyEventArgs) Handles SelectionSheet.KeyDown
        aXta_KeyDwn(SelectionSheet, e, 11, False, False)
    End Sub

    '-- キーイベント：ASCII文字押下されたとき
    Private Sub XtaSel1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SelectionSheet.KeyPress
        ' Typing on the selection sheet does not raise the change flag; the check column is set by
        ' clicks or the all/none buttons.
        aXta_KeyPrs(e, False)
    End Sub

    '-- キー開放時
    Private Sub XtaSel1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SelectionSheet.KeyUp
        aXta_KeyUpp(SelectionSheet, e)
    End Sub

    '-- セル移動時
    Private Sub XtaSel1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SelectionSheet.LeaveCell
        aXta_LeaveCel(SelectionSheet)
    End Sub

#End Region

#End Region

#Region "コントロール操作処理(Prefix:aBil_...)"
#Region "[選択]タブ"

    '-- コントロール操作処理：[選択]シート   全選択/全解除 ボタン クリック時
    Private Sub aBil_All(ByVal nKnd As Integer)                          '(In)   1:全選択 2:全解除
        Dim bOnOf As Boolean = False
        Dim nRow As Integer = 0

        ' Kind 1 checks every row and kind 2 clears them; any other value leaves bOnOf False,
        ' which clears them too.
        Select Case nKnd
            Case 1
                bOnOf = True
            Case 2
                bOnOf = False
        End Select

        With SelectionSheet
            ' A range covering the first column from row 0 to the last row, so one CellValue
            ' assignment sets every check box at once.
            .CellRange = New Range(0, 0, 0, .MaxRows - 1)
            .CellValue = bOnOf.ToString()
        End With
    End Sub

    '-- コントロール操作処理：[表書]シート ボタン イベント処理
    Private Sub aBil_Btn(ByVal qKnd As String, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        '-- 変数宣言、初期化，準備処理
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        '-- 対象列、行取得
        With e.Position
            ' Converts the zero-based event position into the one-based numbering used by the
            ' branch routines.
            nCol = .Column + 1
            nRow = .Row + 1
        End With
        '-- 処理目的別に小ルーチンを分岐
        Select Case qKnd
            '-- [表書]シート（上）
            Case "aao1"
                ' "aao1" is the upper header sheet (CustomerSheet) and "aao2" the lower one
                ' (DocumentTextSheet); any other key is ignored.
                aBil_BtnAao1(nCol, nRow)

            '-- [表書]シート（下）
            Case "aao2"
                aBil_BtnAao2(nCol, nRow)
        End Select
    End Sub

    '-- 内部処理：[表書]シート（上）  ボタンセル押下時処理
    Private Sub aBil_BtnAao1(ByVal nCol As Integer, ByVal nRow As Integer)
        Dim nRow1 As Integer = 0
        Dim nRow2 As Integer = 0
        Dim qColA(0 To 0) As String
        Dim qSel As String = ""

        '-- 対象列で分岐
        Select Case nCol
            ' Only button cells in column 6 act here; rows 6 to 8 open the master picker and row 9
            ' opens the cover style selection.
            Case 6
                Select Case nRow
                    Case 6, 7, 8
                        '-- マスター選択情報設定
                        BillingLoader.Master.Price = nRow - 5
                        If BillingLoader.Master.Price = 2 Then
                            With ScreenRouter.CoverForm
                                ' In mode 2 the current column-1 values of every row are joined
                                ' with tabs and passed to the picker as its current selection.
                                For nRow2 = 1 To CustomerSheet.MaxRows
                                    qSel &= qXta_Get(CustomerSheet, 1, nRow2, 1, False) & vbTab
                                Next nRow2
                                qSel &= ""
                                ' TrimEnd drops the trailing tab left by the loop, along with any
                                ' trailing spaces of the last value.
                                qSel = qSel.TrimEnd()
                            End With
                        End If
                        '-- マスター共通処理
                        AppConfig.ConfigureMaster("aao1", nCol, nRow, 0, "", qSel)
                        ' bEnt is False when the picker was closed without a choice; the sheet is
                        ' then left unchanged.
                        If Not BillingLoader.Master.bEnt Then Exit Sub          'マスター選択無し

                        '-- 選択結果のセル（値）に反映
                        If BillingLoader.Master.Price = 1 Then
                            '--　クリップボードから列分配列を取得
                            a_ClpAryCol(BillingLoader.Master.qSel, nRow1, qColA)

                            With CustomerSheet
                                .Redraw = False

                                ' At most MaxRows-1 values are written; for example, 15 returned
                                ' values on a 12-row sheet fill rows 1 to 11 only.
                                If nRow1 > (.MaxRows - 1) Then nRow1 = .MaxRows - 1     '-- 選択した行数がシートの行数を超える場合はシートの行数にする
                                For nRow2 = 1 To nRow1
                                    aXta_SetTxt(CustomerSheet, 1, nRow2, qColA(nRow2), 1)
                                Next nRow2

                                .Redraw = True
                            End With
                        End If

                    Case 9
                        '-- 参照 - 選択情報設定
                        AppConfig.ResetSelection()
                        With AppConfig.Selection
                            .Kind = "cop"
                            ' Row 9 of column 1 holds the chosen cover style in its tag, and that
                            ' tag is passed as the current value of the "cop" selection screen.
                            .Selection = nXta_Tag(CustomerSheet, 1, nRow)
                        End With
                        ScreenRouter.ShowScreen("sel1", "")
                        ' When nothing was chosen, the tag and the text of row 9 stay as they
                        ' were.
                        If Not AppConfig.Selection.IsEntered Then            '-- 選択無し
                            Exit Sub
                        End If

                        '-- 選択結果
                        aXta_SetTag(CustomerSheet, 1, nRow, AppConfig.Selection.Selection, AppConfig.Selection.SelectionText)
                End Select
        End Select
    End Sub

    '-- 内部処理：[表書]シート（下）  ボタンセル押下時処理
    Private Sub aBil_BtnAao2(ByVal nCol As Integer, ByVal nRow As Integer)
        Dim qSel As String = ""

        '-- 対象行で分岐
        Select Case nRow
            Case 1
                '-- 対象列で分岐
                Select Case nCol
                    ' Row 1 holds the issue date; button column 10 fills it with the date q_Dte
                    ' gives for -1, and column 11 blanks it.
                    Case 10
                        '-- 発行日         - 今日
                        aXta_SetTxt(DocumentTextSheet, 4, nRow, q_Dte(-1, False, 11), 1)
                    Case 11
                        '-- 発行日         - 空白
                        aXta_SetTxt(DocumentTextSheet, 4, nRow, "", 1)
                End Select

            Case Else
                '-- マスター選択情報設定
                BillingLoader.Master.Price = nCol - (10 - 1)
                If BillingLoader.Master.Price = 2 Then
                    ' In mode 2 the row's current text in column 4 is handed to the picker.
                    qSel = qXta_Get(DocumentTextSheet, 4, nRow, 1, False)
                End If
                '-- マスター共通処理
                AppConfig.ConfigureMaster("bil1", nCol, nRow, 4, "", qSel)
                If Not BillingLoader.Master.bEnt Then Exit Sub                'マスター選択無し
                ' Only mode 1 copies the picked text into column 4; other modes change nothing on
                ' this sheet.
                Select Case BillingLoader.Master.Price

                    '-- 選択結果のセル（値）に反映
                    Case 1
                        aXta_SetTxt(DocumentTextSheet, 4, nRow, BillingLoader.Master.qSel, 1)
                End Select
        End Select
    End Sub

    '-- コントロール操作処理：[選択]シート   絞り込みドロップダウンリスト Click時
    Private Sub aBil_BtnFlt(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)                           '(In)   イベントパラメータ
        Dim nCol As Integer = 0                             '-- クリック時の列
        Dim nRow As Integer = 0                             '-- クリック時の行

        '-- PUSHされたセルの座標
        With e.Position
            nCol = .Column + 1
            nRow = .Row + 1
        End With

        ' Only the drop-down in column 2 of the filter sheet runs the filter.
        Select Case nCol
            Case 2
                aBil_Flt()
        End Select
    End Sub

    '-- コントロール操作処理：[入金]シート  [今回の提示額]行再計算
    Private Sub aBil_CptNxt()
        Dim nRow As Integer = 0
        Dim jRat As Decimal = 0

        '-- 計算処理の間、Redraw=Falseにする
        With ReceiptSheet
            .Redraw = False

            '-- 計算
            jRat = 0
            ' Rows 4 to 6 hold the billed amount, the received amount and the adjustment; for
            ' example, 50000, 20000 and -1000 put 69000 in row 7.
            For nRow = 4 To 6
                jRat += jXta_Get(ReceiptSheet, 1, nRow)
            Next
            '-- セル値にセット
            aXta_SetNum(ReceiptSheet, 1, 7, jRat.ToString)

            '-- Redraw=Falseを解除する
            .Redraw = True
        End With
    End Sub

    '-- コントロール操作処理：[選択]シート   絞り込み処理
    Private Sub aBil_Flt()
        Dim nRow As Integer = 0                                             '-- 行ループカウンタ
        Dim qIdx As String = ""                                             '-- 選択欄に設定する値
        Dim qHenI As String, qHenO As String
        Dim qFlt As String = ""                                             '-- 絞り込み項目名
        qHenI = False.ToString                                              '-- 一致しないときの値
        qHenO = True.ToString                                               '-- 一致するときの値

        '-- 準備処理
        With SelectionSheet
            ' Reads the chosen filter item; the ＜しない＞ entry leaves every check box as it is.
            qFlt = qXta_Get(FilterSheet, 1, 1, 1, False)                   '-- 絞り込み項目
            If qFlt = z2FltNon Then Exit Sub                                '-- 「しない」が選択されていれば処理をせず戻る

            ' Each row's check is replaced by the comparison result, so rows checked earlier that
            ' don't match are unchecked.
            For nRow = .MaxRows To 1 Step -1
                qIdx = qHenI
                Try
                    ' Zero-based column 7 holds the value compared with the filter; a read that
                    ' throws leaves qIdx at "False", so that row ends up unchecked.
                    .CellPosition = New Position(7, nRow - 1)
                    If .CellText = qFlt Then                                '-- 一致するときは選択
                        qIdx = qHenO
                    Else
                        qIdx = qHenI                                        '-- 一致しないときは選択解除
                    End If
                Catch ex As Exception
                End Try

                ' Writes "True" or "False" into the check column (zero-based column 0).
                .CellPosition = New Position(0, nRow - 1)
                .CellText = qIdx

            Next nRow

        End With
    End Sub


#End Region

#Region "出力"
    '-- 印刷・出力処理
    Private Sub aBil_Prn(ByVal nKnd As Integer)
        Dim nFlw As Integer = 0

        '-- 未保存のときは保存確認
        Select Case nKnd
            ' Only the amount-tab kinds (11 to 16) require saving first; declining the prompt or a
            ' failed save aborts the output.
            Case 11 To 16
                If b2Chg Then
                    MessageDialogs.q0Msg = "印刷・出力には、必ず保存する必要があります。" & vbCrLf & vbCrLf _
                          & "保存しますか？"
                    MessageDialogs.q0Ttl = "■ 保存 ■"
                    If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
                    If Not bBil_Sve() Then Exit Sub
                End If
        End Select

        '-- 処理目的
        Select Case nKnd
            ' 12, 16, 22 and 26 use flow 11, 13 and 23 use flow 13, and the remaining kinds 11 and
            ' 21 use flow 12; for example, kind 21 gives flow 12 and opens "prv1".
            Case 12, 22
                nFlw = 11
            Case 13, 23
                nFlw = 13
            Case 16, 26
                nFlw = 11
            Case Else
                nFlw = 12
        End Select

        ' These settings describe the combined invoice itself: document kind -3 with the layout
        ' held in PersonState.qClpBil.
        BillingLoader.LocalWorkState = BillingLoader.Local
        AppConfig.ResetPrint()
        PrintComposer.Settings.nKndFlw = nFlw
        PrintComposer.Settings.nKndDoc = -3
        PrintComposer.Settings.qClp = BillingLoader.PersonState.qClpBil

        ' Print-all goes through aBil_Prx; otherwise flow 12 opens the "prv1" screen and flows 11
        ' and 13 open "pri1".
        If nKnd = 16 OrElse nKnd = 26 Then
            aBil_Prx()
        ElseIf PrintComposer.Settings.nKndFlw = 12 Then
            ScreenRouter.ShowScreen("prv1", "")
        Else
            ScreenRouter.ShowScreen("pri1", "")
        End If
    End Sub

    '-- [選択]シートで選択されている書類を全て印刷する
    Private Sub aBil_Prx()
        Dim bOut As Boolean = False                                             '-- 出力成否
        Dim nRow1 As Integer = 0                                                '-- 行ループカウンタ
        Dim nRow2 As Integer = 0                                                '-- 行数
        Dim nSel As Integer = 0                                                 '-- 選択行ループカウンタ
        Dim nSelMax As Integer = 0
        Dim qQA As String = ""                                                  '-- 書類ID

        ' nSelS was counted by aBil_SelMak when the user left the selection tab.
        nSelMax = BillingLoader.CurrentBill.nSelS                               '-- 上限

        MessageDialogs.q0Msg = "一度にすべての請求書書類（書類数：" & StrConv(nSelMax.ToString, VbStrConv.Wide) & "）を印刷します。" & vbCrLf & vbCrLf _
              & "よろしいですか？"
        MessageDialogs.q0Ttl = "■ 全印刷 ■"
        ' Only a result of 1 from the confirmation dialog continues.
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
        ' The combined invoice is printed first, with the settings aBil_Prn has just made; each
        ' selected document follows.
        ScreenRouter.ShowScreen("pri1", "")

        ' The selection sheet is cut down to the selected rows and refilled from qClpSel, so row n
        ' now holds the n-th selected document.
        SelectionSheet.MaxRows = nSelMax                                        '-- 選択されている行数にする。
        aXta_SetClpFlx(SelectionSheet, 1, 1, SelectionSheet.MaxColumns, nSelMax, BillingLoader.CurrentBill.qClpSel, 1, False)     '-- 選択されているデータを貼り付け

        With ScreenRouter.ListForm.DataSheet
            .Redraw = False

            nRow2 = .MaxRows                                                        '-- 行数
            '-- [選択]シートで繰り返し、選択されているデータだけを印刷する
            For nSel = 1 To nSelMax
                qQA = qXta_Idz(SelectionSheet, nSel)
                ' Scans the document list for the row whose zero-based column 22 equals the
                ' selected document's ID; the first match is printed and the scan stops.
                For nRow1 = 1 To nRow2
                    .CellPosition = New Position(22, nRow1 - 1)

                    '-- 一致したときのみ処理
                    If .CellText = qQA Then
                        bOut = bBil_PrxDoc(nRow1)
                        Exit For                                                        '-- 次の処理
                    End If
                Next nRow1
                ' bOut keeps its value from the last match, so if no list row matches the first ID
                ' the loop ends without printing any document.
                If Not bOut Then Exit For                                               '-- 出力失敗のときは中止
            Next nSel

            '-- データ再表示
            .Redraw = True
        End With

    End Sub

    '-- 印刷シート用に選択されたデータをセット
    Private Sub aBil_SelMak()
        Dim nCol As Integer = 22
        Dim nRow As Integer = 0                                                     '-- 行ループカウンタ

        ' Adds each checked row to the current CurrentBill totals: the count, the clipboard text
        ' for columns 1 to 23, and the amount in column 22.
        For nRow = 1 To SelectionSheet.MaxRows                                      '-- 行数

            '-- 選択されたときのみ → 中間クリップボードに書き込み
            If bXta_Get(SelectionSheet, 1, nRow) Then
                BillingLoader.CurrentBill.nSelS = BillingLoader.CurrentBill.nSelS + 1                                 '-- 選択行数

                BillingLoader.CurrentBill.qClpSel = q_StrAdd(BillingLoader.CurrentBill.qClpSel, qXta_Clp(SelectionSheet, 1, nRow, 23, nRow, 1), 0)          '-- 印刷シートへの貼付

                ' Column 22 is the document amount; the sum is shown on the amount tab as the
                ' other documents' total.
                BillingLoader.CurrentBill.jMnyOth = BillingLoader.CurrentBill.jMnyOth + jXta_Get(SelectionSheet, nCol, nRow) '-- 他文書金額
            End If
        Next nRow
    End Sub

#End Region

#Region "その他"
    '-- 処理種別にしたがってコントロールの表示を設定
    Private Sub aBil_SetCon()

        ' Kind 2 fills the payment tab; every other kind fills the selection, header and amount
        ' tabs.
        Select Case BillingLoader.CurrentBill.nKnd
            Case 2                                                                  '-- 入金
                aBil_SetCon2()

            Case Else                                                               '-- 明細
                aBil_SetCon1()
        End Select
    End Sub

    '-- ［選択］［表書］［金額］に今回の対象を表示
    Private Sub aBil_SetCon1()
        '-- 変数宣言、初期化、準備処理
        Dim nCol As Integer = 0                                 '-- ループカウンタ
        Dim nRow As Integer = 0                                 '-- ループカウンタ
        Dim nRowS As Integer = 0                                '-- 行数
        Dim nClm(0 To 24) As Integer                            '-- 列幅
        Dim qColH(0 To 24) As String                            '-- 列見出し
        Dim qClp As String = ""                                 '-- クリップボード

        '-- 書類シートのレイアウトを記憶し、クリップボードに書き込み
        With ScreenRouter.ListForm.DataSheet
            ' Remembers the widths and captions of columns 2 to 23 of the document list so the
            ' selection sheet looks the same.
            For nCol = 2 To 23                                  '-- 列幅と列見出しを記憶
                nClm(nCol) = .Columns(nCol - 1).Width
                qColH(nCol) = .ColumnHeaders(nCol - 1).Caption
            Next nCol

            nRowS = .MaxRows
            ' Copies columns 1 to 23 of every list row as clipboard text.
            qClp = qXta_Clp(ScreenRouter.ListForm.DataSheet, 1, 1, 23, nRowS, 1)
        End With

        '-- 選択シートにデータを表示
        With SelectionSheet
            ' Pastes the list into the selection sheet, then applies the remembered layout.
            aXta_SetClpFlx(SelectionSheet, 1, 1, 23, nRowS, qClp, 1, False)
            For nCol = 2 To 23
                .Columns(nCol - 1).Width = nClm(nCol)           '-- 列幅設定
                .ColumnHeaders(nCol - 1).Caption = qColH(nCol) '-- 列見出し設定
            Next nCol
            ' Column 0 is the check column, given its own background colour.
            .Columns(0).BackColor = Color.Brown               '-- チェックボックス列の背景色をブラウンに

            '-- 請求書ID　が一致しない行は削除する
            For nRow = nRowS To 1 Step -1
                ' Rows whose zero-based column 5, trimmed, differs from qBilId are removed,
                ' bottom-up so the remaining indexes stay valid; for example, 10 rows with 3
                ' matching leave MaxRows at 3.
                .CellPosition = New Position(5, nRow - 1)
                If .CellText.TrimEnd() <> BillingLoader.CurrentBill.qBilId Then
                    .RemoveRow(nRow - 1)
                    nRowS = nRowS - 1
                End If
            Next
            .MaxRows = nRowS
        End With
        '-- 表書シート
        With CustomerSheet
            ' Restores the saved upper header values into column 1, then sets row 9's style tag
            ' and text from CompanyStyles.
            aXta_SetClpFlx(CustomerSheet, 1, 1, 1, .MaxRows, BillingLoader.CurrentBill.qClpAao1, 1, False)
            Try
                ' Any exception here, such as an SelectedCopyIndex outside CompanyStyles, is swallowed and
                ' leaves row 9 as pasted.
                aXta_SetTag(CustomerSheet, 1, 9, BillingLoader.CurrentBill.nSelCop, AppConfig.CompanyStyles(BillingLoader.CurrentBill.nSelCop).qStl)
            Catch ex As Exception
            End Try
        End With
        '-- 表書シート
        With DocumentTextSheet
            ' The lower header values live in column 4; row 1 is then overwritten with the stored
            ' bill date.
            aXta_SetClpFlx(DocumentTextSheet, 4, 1, 4, .MaxRows, BillingLoader.CurrentBill.qClpAao2, 1, False)
            aXta_SetTxt(DocumentTextSheet, 4, 1, q_Dte(BillingLoader.CurrentBill.nDteBil, False, 11), 1)       '-- 日付
        End With
        '-- 金額シート
        With AmountSheet
            ' Restores the saved labels in column 1 and puts the remaining invoice amount jMnyZan
            ' in column 3, row 1.
            aXta_SetClpFlx(AmountSheet, 1, 1, 1, .MaxRows, BillingLoader.CurrentBill.qClpMnyHed, 1, False)
            aXta_SetNum(AmountSheet, 3, 1, BillingLoader.CurrentBill.jMnyZan.ToString)     '-- 請求書金額（残り）
        End With
    End Sub

    '-- ［入金］タブに表示
    Private Sub aBil_SetCon2()
        With ReceiptSheet
            ' A date of 0 or less leaves row 1 as formatted, and row 3 works the same way.
            If BillingLoader.CurrentBill.nDtePrc > 0 Then
                aXta_SetTxt(ReceiptSheet, 1, 1, q_Dte(BillingLoader.CurrentBill.nDtePrc, False, 11), 1)
            End If
            aXta_SetNum(ReceiptSheet, 1, 2, BillingLoader.CurrentBill.nSelS.ToString)
            If BillingLoader.CurrentBill.nDteBil > 0 Then
                aXta_SetTxt(ReceiptSheet, 1, 3, q_Dte(BillingLoader.CurrentBill.nDteBil, False, 11), 1)
            End If
            ' Rows 4 to 6 feed aBil_CptNxt, which is called at the end so row 7 is filled when the
            ' tab opens.
            aXta_SetNum(ReceiptSheet, 1, 4, BillingLoader.CurrentBill.jMnySum.ToString)
            aXta_SetNum(ReceiptSheet, 1, 5, BillingLoader.CurrentBill.jInnMny.ToString)
            aXta_SetNum(ReceiptSheet, 1, 6, BillingLoader.CurrentBill.jInnAdj.ToString)
        End With

        '-- 今回の提示額計算
        aBil_CptNxt()
    End Sub

    '-- コントロール操作処理 [金額]シート   [合計]行再計算
    Private Sub aBil_SumMny()
        Dim nRow As Integer = 0
        Dim jRat As Decimal = 0

        '-- 計算処理の間、Redraw=Falseにする
        With AmountSheet
            .Redraw = False

            '-- 計算
            jRat = 0
            ' Sums column 3 from row 1 to MaxRows-1, which includes the locked rows 1 and 2, and
            ' writes the total to the last row. bBil_Sve reads jMnySum from row 8; for example,
            ' 50000, 20000 and 10000 give 80000.
            For nRow = 1 To (.MaxRows - 1)
                jRat += jXta_Get(AmountSheet, 3, nRow)
            Next
            '-- セル値にセット
            aXta_SetNum(AmountSheet, 3, .MaxRows, jRat.ToString)

            '-- Redraw=Falseを解除する
            .Redraw = True
        End With
    End Sub

    '-- タブ遷移時
    Private Sub aBil_TabChg(ByVal nTabIdx As Integer)               '(In)   遷移先タブ番号

        Dim qTxt As String = ""
        '-- タブ状態変更、表示グループ、ボタン表示設定
        With InvoiceTabs
            ' Only the target page is enabled, so the user moves between tabs with the buttons and
            ' not by clicking tab headers; indexes 1 to 4 select pages 0 to 3.
            Select Case nTabIdx
                Case 1
                    GcTabPage1.Enabled = True
                    GcTabPage2.Enabled = False
                    GcTabPage3.Enabled = False
                    GcTabPage4.Enabled = False
                    .SelectedIndex = 0
                    qTxt = "合計請求書に必要な書類を、表の選択欄にチェックを入れて選んでください。"
                Case 2
                    GcTabPage1.Enabled = False
                    GcTabPage2.Enabled = True
                    GcTabPage3.Enabled = False
                    GcTabPage4.Enabled = False
                    .SelectedIndex = 1
                    qTxt = "合計請求書の表書に必要なデータを入力してください。"
                Case 3
                    GcTabPage1.Enabled = False
                    GcTabPage2.Enabled = False
                    GcTabPage3.Enabled = True
                    GcTabPage4.Enabled = False
                    .SelectedIndex = 2
                    qTxt = "合計請求書の金額を編集し、印刷してください。"
                Case 4
                    GcTabPage1.Enabled = False
                    GcTabPage2.Enabled = False
                    GcTabPage3.Enabled = False
                    GcTabPage4.Enabled = True
                    .SelectedIndex = 3
                    qTxt = "請求した金額に対し、実際の入金額を入力し、［保存］をクリックしてください。"
            End Select
        End With
        ' An index outside 1 to 4 leaves qTxt empty and clears the guide label.
        BottomLabel.Text = qTxt
    End Sub

    '-- [金額]タブに遷移
    Private Sub aBil_TabMny()
        Dim qStr As String = ""
        ' Stores the header tab's content in CurrentBill before leaving it: the column-1 clip, the
        ' style tag from row 9, the parsed bill date and the column-4 clip.
        With BillingLoader.CurrentBill
            '-- 表書（上）
            .qClpAao1 = qXta_Clp(CustomerSheet, 1, 1, 1, CustomerSheet.MaxRows, 1)
            '-- 表書スタイル選択
            .nSelCop = nXta_Tag(CustomerSheet, 1, 9)

            '-- 請求日
            .nDteBil = n_Dte(qXta_Get(DocumentTextSheet, 4, 1, 2, False))
            .qClpAao2 = qXta_Clp(DocumentTextSheet, 4, 1, 4, DocumentTextSheet.MaxRows, 1)
        End With

        '-- 他の請求書表示
        qStr = StrConv(BillingLoader.CurrentBill.nSelS.ToString, VbStrConv.Wide) & "通"
        ' The count is written in full-width digits followed by 通; for example, nSelS 3 shows ３通.
        aXta_SetTxt(AmountSheet, 2, 2, qStr, 1)
        aXta_SetNum(AmountSheet, 3, 2, BillingLoader.CurrentBill.jMnyOth.ToString)

        '-- タブ遷移　－　[金額]タブ
        aBil_TabChg(3)
        ' The tab is switched before the cursor is placed on the amount sheet.
        aXta_Mve(AmountSheet, 1, 3)                                 '-- 請求書金額（今回）に移動
        AmountSheet.Focus()                                         '-- フォーカス移動
    End Sub

    '-- タブ遷移 - [表書]タブ
    Private Sub aBil_TabOmo(ByVal bFromSel As Boolean)              '(In)   [選択]タブから来たときTrue

        If bFromSel Then                                            '-- [選択]から来たとき
            '-- 印刷シートに選択されたデータをセット
            aBil_SelMak()
            ' A count of zero keeps the user on the selection tab with a warning.
            If BillingLoader.CurrentBill.nSelS = 0 Then
                MessageDialogs.q0Msg = "書類が選択されていません。" & vbCrLf & vbCrLf _
                      & "表の選択欄で、（必要な書類に）チェックを入れてください。"
                MessageDialogs.q0Ttl = "■ 未選択 ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                SelectionSheet.Focus()                              '-- フォーカス移動
                Exit Sub
            End If
        End If

        aBil_TabChg(2)                                              '-- [表書]タブに変更
        CustomerSheet.Focus()                                         '-- フォーカス移動
        ' Entering the header tab marks the form as changed, so closing or printing from here on
        ' prompts for a save.
        b2Chg = True                                                '-- データ変更フラグ設定
    End Sub

#End Region
#Region "印刷他、共通内部処理"

    '-- 書類を１文書印刷 --
    Private Function bBil_PrxDoc(ByVal nRowAas As Integer) As Boolean                   '(I)    対象文書行
        Dim bOut As Boolean = False                                 '-- 印刷出力されたときTrue

        '-- 書類を選択
        With ScreenRouter.ListForm
            ' Selects the document's row on the list sheet; LoadDocumentList then loads that
            ' document.
            aXta_Mve(.DataSheet, 3, nRowAas)
        End With

        '-- 書類データ読込
        If Not AppConfig.LoadDocumentList() Then Return bOut

        '-- ステータスに処理目的を設定
        AppConfig.ResetPrint()
        ' Flow 11 with document kind 4 replaces the combined-invoice settings aBil_Prn made, so
        ' each document prints with its own layout.
        PrintComposer.Settings.nKndFlw = 11
        PrintComposer.Settings.nKndDoc = 4

        '-- 書類の種類で書式を選択
        With ScreenRouter.FormatForm
            ' The tag in column 1, row 11 of the format sheet picks layouts qClp02 to qClp20; any
            ' other value uses qClp01.
            Select Case nXta_Tag(.GeneralSheet, 1, 11)
                Case 2
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp02
                Case 3
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp03
                Case 4
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp04
                Case 5
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp05
                Case 6
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp06
                Case 7
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp07
                Case 8
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp08
                Case 9
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp09
                Case 10
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp10
                Case 11
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp11
                Case 12
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp12
                Case 13
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp13
                Case 14
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp14
                Case 15
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp15
                Case 16
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp16
                Case 17
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp17
                Case 18
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp18
                Case 19
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp19
                Case 20
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp20
                Case Else                                   '-- 標準の書式
                    PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp01
            End Select
        End With

        '-- 文書作成・印刷
        ScreenRouter.ShowScreen("pri1", "")
        ' Returns True whenever loading succeeded, whatever happened on the print screen.
        bOut = True

        Return bOut
    End Function

    '-- 保存処理
    Private Function bBil_Sve() As Boolean
        Dim bOut As Boolean = False                                 '-- 保存できたときTrue

        ' The wait message is cleared at the end on both the success and the failure path.
        AppConfig.aZzc_Msg(True, "しばらくお待ちください…")

        ' Kind 2 saves the payment rows 5 to 8; other kinds save the amount sheet, with rows 3 to
        ' 7 as the individual amounts and row 8 as the total.
        Select Case BillingLoader.CurrentBill.nKnd
            Case 2                                                  '-- 入金
                With BillingLoader.CurrentBill
                    .jInnMny = jXta_Get(ReceiptSheet, 1, 5)
                    .jInnAdj = jXta_Get(ReceiptSheet, 1, 6)
                    .jInnNxt = jXta_Get(ReceiptSheet, 1, 7)
                    .qInnOboe = qXta_Get(ReceiptSheet, 1, 8, 1, False)
                End With
            Case Else                                               '-- 明細
                With BillingLoader.CurrentBill
                    .qClpMnyHed = qXta_Clp(AmountSheet, 1, 1, 1, AmountSheet.MaxRows, 1)
                    .qMnyNum = qXta_Get(AmountSheet, 2, 2, 1, False)
                    .jMny3 = jXta_Get(AmountSheet, 3, 3)
                    .jMny4 = jXta_Get(AmountSheet, 3, 4)
                    .jMny5 = jXta_Get(AmountSheet, 3, 5)
                    .jMny6 = jXta_Get(AmountSheet, 3, 6)
                    .jMny7 = jXta_Get(AmountSheet, 3, 7)
                    .jMnySum = jXta_Get(AmountSheet, 3, 8)
                End With
        End Select

        ' The change flag is cleared only after SaveFile reports success; on failure it stays set
        ' and the function returns False.
        If BillingLoader.SaveFile("bil", "") Then
            b2Chg = False                                           '-- データ変更フラグをクリア
            ' The confirmation box appears only when DialogFinished is set in the local settings.
            If BillingLoader.Local.DialogFinished Then
                MessageDialogs.q0Msg = "合計請求書データを保存しました。"
                MessageDialogs.q0Ttl = "■ 合計請求書 ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
            End If
            bOut = True
        End If

        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
        Return bOut
    End Function

    '-- [プロパティー]コントロールのプロパティー設定
    Private Sub aBil_Prp()
        Dim jCol As Color = Nothing                                 '-- タブの背景色設定用

        '-- タブ 背景色設定
        Select Case BillingLoader.CurrentBill.nKnd
            ' Each workflow formats only its own sheets, and the backup colour is applied only to
            ' that workflow's tab pages.
            Case 2
                aBil_Prp2()
                If AppConfig.TryGetBackupColor(jCol) Then
                    With GcTabPage4
                        ' GradientEffect is cleared first so the plain BackColor shows.
                        .GradientEffect = Nothing
                        .BackColor = jCol
                    End With

                End If
            Case Else
                aBil_Prp1()
                If AppConfig.TryGetBackupColor(jCol) Then
                    With GcTabPage1
                        .GradientEffect = Nothing
                        .BackColor = jCol
                    End With
                    With GcTabPage2
                        .GradientEffect = Nothing
                        .BackColor = jCol
                    End With
                    With GcTabPage3
                        .GradientEffect = Nothing
                        .BackColor = jCol
                    End With
                End If
        End Select

    End Sub

    '-- [プロパティー]コントロールのプロパティー設定（明細）
    Private Sub aBil_Prp1()
        ' nFlt is one less than the upper bound of MarkTexts, and entries 1 to nFlt are copied;
        ' for example, an upper bound of 5 copies entries 1 to 4 and puts ＜しない＞ at index 5.
        Dim nFlt As Integer = 0
        Dim nRow As Integer = 0

        '-- 絞り込みリスト初期設定
        nFlt = UBound(MarkTexts) - 1
        Dim qFlt(nFlt + 1 + 1) As String
        For nRow = 1 To nFlt
            qFlt(nRow) = MarkTexts(nRow)
        Next
        qFlt(nFlt + 1) = z2FltNon

        '-- フォームキャプション
        AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
        '-- [TabControl]
        InvoiceTabs.Dock = DockStyle.Fill


        '-- [絞込項目シート]フォーマット設定
        With FilterSheet
            '-- 書式設定
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            ' Each sheet repeats this pattern: aXta_IniStr, then its own values in the shared
            ' o0XtaT, then aXta_Ini with that sheet.
            With o0XtaT
                .nOprMod = 11
                .bCelEdt = True
                .bResizeCol = False
                .nScrBar = 0
                .nBdrSty = 0
                .nRowHei = -1
            End With
            Call aXta_Ini(FilterSheet)

            Call aXta_SetCboA(FilterSheet, 1, 1, 1, 1, qFlt, 0, False)
            ' nFlt+1 is the index of the ＜しない＞ entry in qFlt.
            Call aXta_SetCbo(FilterSheet, 1, 1, nFlt + 1)
        End With

        '-- [選択]シート
        With SelectionSheet
            '-- 書式設定
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            With o0XtaT
                .nOprMod = 21
                .bCelEdt = False
                .bResizeCol = True
                .nScrBar = 5
                .nBdrSty = 5
                ' The selection sheet starts with as many rows as the document list, so the paste
                ' in aBil_SetCon1 fits before rows are removed.
                .nRowS = ScreenRouter.ListForm.DataSheet.MaxRows
            End With

            Call aXta_Ini(SelectionSheet)                       '-- 初期設定

            '-- 表示設定
            .ViewMode = CType(0, ViewMode)
            ' Column 1 is left unlocked by the following lock (columns 2 to MaxColumns) so only
            ' the check boxes can be changed.
            .EditType = CType(1, EditType)
            .ExitOnArrows = True
            .KeepHighlighted = False
            .ImeMode = System.Windows.Forms.ImeMode.Off
            .MouseWheelAction = CType(0, MouseWheelAction)
            '-- ロック
            Call aXta_Lock(SelectionSheet, 2, 1, .MaxColumns, .MaxRows)

            '-- 背景色設定
            Call aXta_RowClr(SelectionSheet, SelectColorGhost, SelectColorAlice)     '-- 偶数行の背景色を設定
            '-- 全体設定
            .Dock = DockStyle.Fill

            '-- デバッグ
            If b_Dev() Then
                ' Zero-based columns 21 and 22 are the amount column summed in aBil_SelMak and the
                ' ID column matched in aBil_Prx; in developer mode they are made visible.
                .Columns(21).Hidden = False
                .Columns(22).Hidden = False
            End If

        End With

        '-- [表書]シート（上）
        With CustomerSheet
            '-- 書式設定
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11
                .bCelEdt = True
                .bResizeCol = False
                .nScrBar = 0
                .nBdrSty = 0
            End With
            Call aXta_Ini(CustomerSheet)

            ' Rows 3 to 12 of the upper header get text formats; row 9, the style row, takes its
            ' IME setting from Header.bAaoTelIme.
            For nRow = 3 To 8
                Call aXta_FmtTxt(CustomerSheet, 1, nRow, True, 60, False)
            Next
            Call aXta_FmtTxt(CustomerSheet, 1, 9, BillingLoader.Header.bAaoTelIme, 60, False)
            Call aXta_FmtTxt(CustomerSheet, 1, 10, False, 60, False)
            Call aXta_FmtTxt(CustomerSheet, 1, 11, False, 60, False)
            Call aXta_FmtTxt(CustomerSheet, 1, 12, True, 60, False)
        End With

        '-- [表書]シート（下）
        With DocumentTextSheet
            '-- 書式設定
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11
                .bCelEdt = True
                .bResizeCol = False
                .nScrBar = 0
                .nBdrSty = 0
            End With
            Call aXta_Ini(DocumentTextSheet)

            ' Row 1 of column 4 is the issue-date cell that aBil_BtnAao2 sets or blanks; the
            ' remaining rows are text.
            Call aXta_FmtDte(DocumentTextSheet, 4, 1, True, True)

            For nRow = 2 To .MaxRows
                Call aXta_FmtTxt(DocumentTextSheet, 4, nRow, True, 60, False)
            Next
            '-- 背景色設定
            Call aXta_RowClr(DocumentTextSheet, EditColorSmoke, EditColorIvory)     '-- 偶数行の背景色を設定
            ' Row 2 of column 4 gets its own background colour after the alternating row colours.
            Call aXta_Clr(DocumentTextSheet, 4, 2, Color.Black, Color.Lavender)
        End With

        '-- [金額]シート
        With AmountSheet
            '-- 書式設定
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11
                .bCelEdt = True
                .bResizeCol = False
                .nScrBar = 0
                .nBdrSty = 0
                .nRowHei = -1
            End With
            Call aXta_Ini(AmountSheet)

            For nRow = 1 To .MaxRows
                Call aXta_FmtTxt(AmountSheet, 1, nRow, True, 60, False)
            Next

            Call aXta_FmtTxt(AmountSheet, 2, 2, True, 60, False)
            For nRow = 1 To .MaxRows
                ' Every column-3 cell accepts amounts between -KetaAmountLimit and
                ' +KetaAmountLimit.
                Call aXta_FmtNum(AmountSheet, 3, nRow, False, True, KetaAmount, 0, KetaAmountLimit * (-1), KetaAmountLimit, False, True, False, 1)
            Next
            ' Rows 1 and 2 show the carried remaining amount and the other documents' total, and
            ' row 8 shows the computed total, so users cannot edit them.
            Call aXta_Lock(AmountSheet, 3, 1, 3, 2)                     '-- 1～2行目をロック
            Call aXta_Lock(AmountSheet, 3, 8, 3, 8)                     '-- [計]の行をロック
            Call aXta_Clr(AmountSheet, 3, 1, Color.Black, Color.Silver)
            Call aXta_Clr(AmountSheet, 3, 2, Color.Black, Color.Silver)
            Call aXta_Clr(AmountSheet, 1, 8, Color.Black, Color.Beige)
            Call aXta_Clr(AmountSheet, 3, 8, Color.Black, Color.Silver)
        End With

        '-- ツールチップ設定
        Call a_TolTip(SelectionHelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        Call a_TolTip(HeaderHelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        Call a_TolTip(AmountHelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        '-- フォーム―最小値設定
        With Me
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
        End With

    End Sub

    '-- [プロパティー]コントロールのプロパティー設定（入金）
    Private Sub aBil_Prp2()
        Dim nRow As Integer = 0

        '-- フォーム
        Call AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
        '-- [TabControl]
        InvoiceTabs.Dock = DockStyle.Fill

        '-- [入金]シート
        With ReceiptSheet
            '-- 書式設定
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11
                .bCelEdt = True
                .bResizeCol = False
                .nScrBar = 0
                .nBdrSty = 0
            End With
            Call aXta_Ini(ReceiptSheet)

            '-- 外観
            Call aXta_FmtTxt(ReceiptSheet, 1, 8, True, 60, False)
            ' Row 2 is the document count, limited to 0 to KetaQuantityLimit; rows 4 to 7 are
            ' amounts, with rows 1 and 3 as dates.
            Call aXta_FmtNum(ReceiptSheet, 1, 2, False, True, KetaQuantity, 0, 0, KetaQuantityLimit, False, False, False, 1)
            For nRow = 4 To 7
                Call aXta_FmtNum(ReceiptSheet, 1, nRow, False, True, KetaAmount, 0, KetaAmountLimit * (-1), KetaAmountLimit, False, True, False, 1)
            Next
            Call aXta_FmtDte(ReceiptSheet, 1, 1, False, False)
            Call aXta_FmtDte(ReceiptSheet, 1, 3, False, False)

            ' Locking rows 1 to 4 and row 7 leaves rows 5, 6 and 8 editable, matching the rows
            ' that the value-changed handler and the save routine read.
            Call aXta_Lock(ReceiptSheet, 1, 1, 1, 4) '--  提示日 計数 請求日 提示金額をロック
            Call aXta_Lock(ReceiptSheet, 1, 7, 1, 7)
            '-- 背景色設定
            For nRow = 1 To 4
                Call aXta_Clr(ReceiptSheet, 1, nRow, Color.Black, Color.Silver)
            Next nRow
            Call aXta_Clr(ReceiptSheet, 1, 7, Color.Black, Color.Silver)

        End With

        '-- ツールチップ設定
        Call a_TolTip(ReceiptHelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        '-- フォーム―最小値設定
        With Me
            ' Both workflows set the same minimum size from the constants.
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
        End With
    End Sub

#End Region
#End Region

End Class
