' A Windows Forms dialog that lists one master table on a spreadsheet-style sheet, so the user can
' either pick an entry or edit and save the whole table. Data comes in through
' BillingLoader.Master, where qClpAll holds the rows as clipboard text and nRowS gives their
' count. It goes out through qSel and bEnt on Enter, or back into qClpAll and nRowS followed by
' BillingLoader.SaveFile on save. Load runs aMas_Prp and aMas_Edi to build the sheets, Shown fills
' them through aMas_SetCon, and a one-shot timer then displays the form. MasterControlSheet
' carries the sort, filter, row and file commands, which aMas_Btn dispatches by caption, while the
' form-level n2ColS and b2Chg give every routine the active sheet's column count and the
' unsaved-changes state.
Option Explicit On

Imports GrapeCity.Win.Buttons                       'GcLabel
Imports GrapeCity.Win.ElTabelleSheet

Imports System.IO
Imports System.Text


''' <summary>
''' One form serves three kinds of master, chosen by BillingLoader.Master.nKnd. Kind 2000 uses
''' CustomerMasterSheet. Kinds 3001 to 3999 use DetailMasterSheet, with property number nKnd - 3000. Any other value
''' uses XtaGen1. Price 1 is reference (pick an entry and return it) and Price 3 is update (edit and
''' save). Only the sheet for the current kind is ever shown. Every branch below repeats this
''' three-way split, so a new kind must be added to each of them.
''' </summary>
Public Class MasterForm

    '=========================================================================================================
    ' [　モジュール初期設定　]
    '=========================================================================================================

    'フォームの定数定義
    Const z2FrmTtl As String = "マスタ"
    ''' <summary>
    ''' Minimum form height in pixels. aMas_Prp applies it together with the width below as
    ''' MinimumSize, so the 95% screen sizing there can never shrink the form under 760 by 600.
    ''' </summary>
    Const z2FrmMinHei As Integer = 600              'フォーム最小（基準塗分）高さ
    Const z2FrmMinWid As Integer = 760              'フォーム最小（基準塗分）幅

    ''' <summary>
    ''' Unsaved-changes flag shared by the whole form. Row commands, update-mode sorts, tidy and
    ''' import set it directly, and it is also handed to the sheet helpers on the detail sheets'
    ''' CellNotify and KeyPress. Only a successful aMas_Sve and the end of FormClosing clear it, and
    ''' FormClosing passes it to n_UnloadCnf to decide whether to ask about saving.
    ''' </summary>
    Dim b2Chg As Boolean = False                    '画面で変更・追加・アップされた場合True（未保存データあり）
    ''' <summary>
    ''' Last column number of the active detail sheet: 13 for customer, 17 for slip line, 2 for
    ''' general. It is set by aMas_PrpAao, aMas_PrpAam or aMas_PrpGen inside aMas_Prp and stays 0
    ''' before that, so aMas_SetCon, which sizes its caption array from it, must run after aMas_Prp.
    ''' Every clip range, swap, filter copy, export loop and row-count scan uses it as the right
    ''' edge.
    ''' </summary>
    Dim n2ColS As Integer = 0                       '見出し列数

    ''' <summary>
    ''' Closing runs for every exit path, because both buttons and aMas_Ent go through Me.Close. In
    ''' update mode it first settles unsaved data, and for the customer and slip-line kinds it then
    ''' writes the current column widths back to BillingLoader.Local.
    ''' </summary>
    Private Sub MasterForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Select Case BillingLoader.Master.Price      '処理区分
            Case 3                                  '更新の場合

                ' n_UnloadCnf receives b2Chg. Only the results -1 (save without a message) and 0
                ' (cancel) are handled; any other result lets the form close without saving.
                Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "保存")
                    Case -1                         '保存する場合
                        Call aMas_Sve(False)
                    Case 0                          '取消の場合
                        ' Cancelling also exits before the width save and the b2Chg reset, so the
                        ' form stays open with its unsaved state intact.
                        e.Cancel = True
                        Exit Sub
                End Select

        End Select

        ' Widths are stored with mode 2 into the same Local fields that aMas_PrpAao and
        ' aMas_PrpAam read with mode 1 at load. The general master has no stored widths, so it
        ' falls through without a case.
        Select Case BillingLoader.Master.nKnd       'マスタ
            Case 2000                               '顧客マスタ
                Call SheetHelper.aXta_ColFil(CustomerMasterSheet, 2, BillingLoader.Local.MasAaoClipWide)

            Case 3001 To 3999                       '伝票明細行
                Call SheetHelper.aXta_ColFil(DetailMasterSheet, 2, BillingLoader.Local.MasAamClipWide)

        End Select

        ' Reset once the save question has been settled and widths stored, so no later code sees
        ' the closing form as holding unsaved data.
        b2Chg = False

    End Sub

    ''' <summary>
    ''' Load only builds the layout, and no data is placed on the sheets yet. Filling waits for
    ''' Shown, so the sheets are fully configured and hidden before any rows are pasted.
    ''' </summary>
    Private Sub MasterForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' All sheets start hidden. Shown fills the data through aMas_SetCon first, and only then
        ' shows MasterControlSheet and the single detail sheet for this kind.
        MasterControlSheet.Visible = False                 'シート（明細部）非表示初期設定
        XtaGen1.Visible = False
        CustomerMasterSheet.Visible = False
        DetailMasterSheet.Visible = False

        Call MessageDialogs.a_FrmHid(Me)            'フォーム表示後非表示になっていることへの対応

        ' aMas_Edi must follow aMas_Prp. It hides edition-dependent columns on DetailMasterSheet after
        ' aMas_PrpAam has set that sheet up, and aMas_SetCon later only hides further columns,
        ' never shows them again.
        Call aMas_Prp()                             '（マスタ共通）フォーム初期設定
        Call aMas_Edi()                             '（マスタ共通）エディション対応

    End Sub

    ''' <summary>
    ''' Shown is the data step: aMas_SetCon pastes rows and builds the field lists while every sheet
    ''' is still hidden, and only then are the control sheet and the one detail sheet for this kind
    ''' made visible.
    ''' </summary>
    Private Sub MasterForm_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        '--------------------------------------------------------------------------------------------------------
        '　機能：フォーム表示後の初期設定など

        Call aMas_SetCon()                          '（マスタ共通）シートへのデータ設定

        MasterControlSheet.Visible = True                  'データ制御シート表示

        'シートの表示とフォーカス設定
        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]
                CustomerMasterSheet.Visible = True
                CustomerMasterSheet.Focus()

            Case 3001 To 3999                       '[伝票明細行]
                DetailMasterSheet.Visible = True
                DetailMasterSheet.Focus()

            Case Else                               '[一般マスタ]
                XtaGen1.Visible = True
                XtaGen1.Focus()

        End Select

        ' A wait message is put up before the timer fires, because the first display of a large
        ' list can take noticeable time.
        Call AppConfig.aZzc_Msg(False, "しばらくお待ちください…")

        ' Actual display is deferred to the first timer tick, so the form appears only after Shown
        ' has finished filling and showing the sheets.
        StartupTimer.Enabled = True                 '最初の初期処理用タイマー起動

    End Sub

    ''' <summary>
    ''' One-shot handler: the timer is disabled before anything else, so a_FrmCtr runs exactly once
    ''' per opening, even if the tick interval is short.
    ''' </summary>
    Private Sub StartupTimer_Tick(sender As Object, e As System.EventArgs) Handles StartupTimer.Tick
        '--------------------------------------------------------------------------------------------------------
        '　機能：フォーム表示を行う（チラつき防止）

        StartupTimer.Enabled = False

        Call MessageDialogs.a_FrmCtr(Me, False)     'フォーム表示

    End Sub

    ''' <summary>
    ''' Close and Esc both end in Me.Close, so both pass through FormClosing, which in update mode
    ''' may save or cancel.
    ''' </summary>
    Private Sub BtnClo1_Click(sender As Object, e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter stores the current selection through aMas_Ent and then closes; it is the same routine
    ''' that double-click and the Enter key reach in reference mode.
    ''' </summary>
    Private Sub BtnEnt1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnt1.Click
        Call aMas_Ent()
    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    Private Sub HelpButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click
        Call AppConfig.ShowHelpTopic(Me, "mas1")
    End Sub

    ''' <summary>
    ''' Saving here shows the completion message (bMsg True) and keeps the form open, unlike the
    ''' silent save made while closing or learning.
    ''' </summary>
    Private Sub BtnSve1_Click(sender As System.Object, e As System.EventArgs) Handles BtnSve1.Click
        Call aMas_Sve(True)
    End Sub

    ''' <summary>
    ''' In reference mode a double-click is the same as pressing Enter. In update mode the
    ''' double-click does nothing here, so a cell can be edited without closing the form.
    ''' </summary>
    Private Sub DetailMasterSheet_CellDoubleClick(ByVal sender As Object, ByVal e As ClickEventArgs) Handles DetailMasterSheet.CellDoubleClick
        Select Case BillingLoader.Master.Price
            Case 1                                  '参照の場合
                Call aMas_Ent()                     '決定処理
        End Select
    End Sub

    ''' <summary>
    ''' The slip-line sheet's CellNotify passes the form's b2Chg to aXta_CelNtf; the other two
    ''' returned flags are not read.
    ''' </summary>
    Private Sub DetailMasterSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles DetailMasterSheet.CellNotify

        Dim bRet As Boolean = False                 '（戻り）制御キー時True
        Dim bKeyChg As Boolean = False              '（戻り）データ変更時True
        Dim bKeyEnt As Boolean = False              '（戻り）決定キー時True

        ' Detail sheets pass the form's b2Chg here, whereas MasterControlSheet passes a local flag, so
        ' the control rows never reach b2Chg through this call.
        Call SheetHelper.aXta_CelNtf(DetailMasterSheet, e, 1, b2Chg, bRet, bKeyEnt)

    End Sub

    Private Sub DetailMasterSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles DetailMasterSheet.ColumnWidthChanged

        Call SheetHelper.aXta_ColWid(DetailMasterSheet)

    End Sub

    Private Sub DetailMasterSheet_GotFocus(sender As System.Object, e As System.EventArgs) Handles DetailMasterSheet.GotFocus

        Call SheetHelper.aXta_GotFoc(DetailMasterSheet)

    End Sub

    ''' <summary>
    ''' aXta_KeyDwn reports a control key through bRet and a quit key through bReEnd. Only in
    ''' reference mode are these turned into clicks on Enter and Esc; in update mode the keys stay
    ''' within the sheet.
    ''' </summary>
    Private Sub DetailMasterSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DetailMasterSheet.KeyDown

        Dim bRet As Boolean = False
        Dim bReEnd As Boolean = False

        Call SheetHelper.aXta_KeyDwn(DetailMasterSheet, e, 11, bRet, bReEnd)

        Select Case BillingLoader.Master.Price      '処理区分
            Case 1                                  '参照の場合

                If bRet Then BtnEnt1.PerformClick()
                If bReEnd Then BtnEsc1.PerformClick()

        End Select

    End Sub

    ''' <summary>
    ''' aXta_KeyPrs receives the form's b2Chg here, whereas MasterControlSheet_KeyPress hands it a
    ''' throwaway local.
    ''' </summary>
    Private Sub DetailMasterSheet_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DetailMasterSheet.KeyPress

        Dim bRet As Boolean = False

        Call SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub DetailMasterSheet_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DetailMasterSheet.KeyUp

        Call SheetHelper.aXta_KeyUpp(DetailMasterSheet, e)
    End Sub

    Private Sub DetailMasterSheet_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles DetailMasterSheet.LeaveCell

        Call SheetHelper.aXta_LeaveCel(DetailMasterSheet)

    End Sub

    ''' <summary>
    ''' Runs only for DetailMasterSheet. It is skipped while MessageDialogs.b0Evt is False, which
    ''' bMas_UtlImpAam sets for the length of an import, so imported values are not sign-adjusted.
    ''' </summary>
    Private Sub DetailMasterSheet_ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs) Handles DetailMasterSheet.ValueChanged
        '----------------------------------------------------------------------------------------------------------
        '　機能：数値列の符号調整（ゼロは未入力扱い）
        '----------------------------------------------------------------------------------------------------------

        Dim nVal As Decimal = 0                     '（変換用）

        ' b0Evt is a shared switch; when it is False the sheet values are being written in bulk
        ' and are kept exactly as given.
        If Not MessageDialogs.b0Evt Then Exit Sub

        Dim nColS As Integer = 0                    '現在位置（列）
        Dim nRowS As Integer = 0                    '     〃      （行）
        Dim nRet As Decimal = 0                     '（変換用）

        Try

            ' e.Position is zero-based, so one is added to match the one-based column and row
            ' numbers that SheetHelper expects.
            With e.Position                         '現在位置保存：
                nColS = .Column + 1
                nRowS = .Row + 1
            End With

            'シート（明細部）の現在位置が数値列の場合
            Select Case nColS

                ' These are the numeric columns: the same set is tinted yellow in aMas_AamBakClr
                ' and stripped of separator commas on export. Column 8, also numeric, is always
                ' hidden by aMas_SetConAam and so never edited.
                Case 5, 7, 10, 14, 15, 16

                    ' The cell value is read as a number; any read or conversion failure lands in
                    ' the empty Catch below and leaves the cell as typed.
                    nRet = SheetHelper.jXta_Get(DetailMasterSheet, nColS, nRowS)

                    '変換処理
                    Select Case BillingLoader.Master.nKnd - 3000
                        ' Property 2 forces a negative value: entering 150 or -150 both give -150.
                        Case 2                      '値引行：負数に
                            nRet = Math.Abs(nRet) * -1
                        ' Property 8 keeps the sign as entered, so -30 stays -30.
                        Case 8                      '雑費行：そのまま
                        Case Else                   'それ以外：負数を０に
                            ' Every other property clamps negatives to zero: -30 becomes 0, which
                            ' the next step turns into a blank cell, while 45 stays 45.
                            If nRet < 0 Then nRet = 0
                    End Select
                    nVal = nRet

                    ' A zero result is written back as empty text rather than as 0, so a zero is
                    ' shown and saved as no input at all.
                    If nVal = 0 Then                'ゼロの場合、未入力扱い
                        Call SheetHelper.aXta_SetTxt(DetailMasterSheet, nColS, nRowS, "", 1)
                    Else
                        Call SheetHelper.aXta_SetNum(DetailMasterSheet, nColS, nRowS, nVal.ToString)
                    End If

            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The customer and general sheets have the same double-click, notify, key and focus wiring as
    ''' the slip-line sheet, but neither has a ValueChanged handler, so their numbers are never
    ''' sign-adjusted.
    ''' </summary>
    Private Sub CustomerMasterSheet_CellDoubleClick(ByVal sender As Object, ByVal e As ClickEventArgs) Handles CustomerMasterSheet.CellDoubleClick

        Select Case BillingLoader.Master.Price
            Case 1                                  '参照の場合
                Call aMas_Ent()                     '決定処理
        End Select

    End Sub

    ''' <summary>
    ''' Customer-sheet notifications update b2Chg through aXta_CelNtf, the same way as the slip-line
    ''' sheet.
    ''' </summary>
    Private Sub CustomerMasterSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles CustomerMasterSheet.CellNotify

        Dim bRet As Boolean = False                 '（戻り）制御キー時True
        Dim bKeyChg As Boolean = False              '（戻り）データ変更時True
        Dim bKeyEnt As Boolean = False              '（戻り）決定キー時True

        Call SheetHelper.aXta_CelNtf(CustomerMasterSheet, e, 1, b2Chg, bRet, bKeyEnt)

    End Sub

    Private Sub CustomerMasterSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles CustomerMasterSheet.ColumnWidthChanged

        Call SheetHelper.aXta_ColWid(CustomerMasterSheet)

    End Sub

    Private Sub CustomerMasterSheet_GotFocus(sender As System.Object, e As System.EventArgs) Handles CustomerMasterSheet.GotFocus

        Call SheetHelper.aXta_GotFoc(CustomerMasterSheet)

    End Sub

    ''' <summary>
    ''' Mode 11 is passed to aXta_KeyDwn for every sheet on this form; only reference mode turns the
    ''' reported keys into button clicks.
    ''' </summary>
    Private Sub CustomerMasterSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CustomerMasterSheet.KeyDown

        Dim bRet As Boolean = False
        Dim bReEnd As Boolean = False

        Call SheetHelper.aXta_KeyDwn(CustomerMasterSheet, e, 11, bRet, bReEnd)

        Select Case BillingLoader.Master.Price      '処理区分
            Case 1                                  '参照の場合
                If bRet Then BtnEnt1.PerformClick()
                If bReEnd Then BtnEsc1.PerformClick()
        End Select

    End Sub

    Private Sub CustomerMasterSheet_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CustomerMasterSheet.KeyPress

        Dim bRet As Boolean = False

        Call SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub CustomerMasterSheet_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CustomerMasterSheet.KeyUp

        Call SheetHelper.aXta_KeyUpp(CustomerMasterSheet, e)
    End Sub

    Private Sub CustomerMasterSheet_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles CustomerMasterSheet.LeaveCell

        Call SheetHelper.aXta_LeaveCel(CustomerMasterSheet)

    End Sub

    Private Sub XtaGen1_CellDoubleClick(ByVal sender As Object, ByVal e As ClickEventArgs) Handles XtaGen1.CellDoubleClick
        Select Case BillingLoader.Master.Price
            Case 1                                  '参照の場合
                Call aMas_Ent()                     '決定処理
        End Select
    End Sub

    ''' <summary>
    ''' General-master notifications feed b2Chg the same way as the other two detail sheets.
    ''' </summary>
    Private Sub XtaGen1_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles XtaGen1.CellNotify

        Dim bRet As Boolean = False                 '（戻り）制御キー時True
        Dim bKeyChg As Boolean = False              '（戻り）データ変更時True
        Dim bKeyEnt As Boolean = False              '（戻り）決定キー時True

        Call SheetHelper.aXta_CelNtf(XtaGen1, e, 1, b2Chg, bRet, bKeyEnt)

    End Sub

    Private Sub XtaGen1_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles XtaGen1.ColumnWidthChanged

        Call SheetHelper.aXta_ColWid(XtaGen1)

    End Sub

    Private Sub XtaGen1_GotFocus(sender As System.Object, e As System.EventArgs) Handles XtaGen1.GotFocus

        Call SheetHelper.aXta_GotFoc(XtaGen1)

    End Sub

    ''' <summary>
    ''' Same key routing as the other detail sheets: in reference mode, Enter and quit keys become
    ''' clicks on Enter and Esc.
    ''' </summary>
    Private Sub XtaGen1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaGen1.KeyDown

        Dim bRet As Boolean = False
        Dim bReEnd As Boolean = False

        Call SheetHelper.aXta_KeyDwn(XtaGen1, e, 11, bRet, bReEnd)

        Select Case BillingLoader.Master.Price      '処理区分
            Case 1                                  '参照の場合

                If bRet Then BtnEnt1.PerformClick()
                If bReEnd Then BtnEsc1.PerformClick()

        End Select

    End Sub

    Private Sub XtaGen1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles XtaGen1.KeyPress

        Dim bRet As Boolean = False

        Call SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub XtaGen1_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaGen1.KeyUp

        Call SheetHelper.aXta_KeyUpp(XtaGen1, e)
    End Sub

    Private Sub XtaGen1_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles XtaGen1.LeaveCell

        Call SheetHelper.aXta_LeaveCel(XtaGen1)

    End Sub

    ''' <summary>
    ''' Only a control-key notification on a MasterControlSheet cell reaches aMas_Btn.
    ''' </summary>
    Private Sub MasterControlSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles MasterControlSheet.CellNotify

        Dim bRet As Boolean = False                 '（戻り）制御キー時True
        Dim bKeyChg As Boolean = False              '（戻り）データ変更時True
        Dim bKeyEnt As Boolean = False              '（戻り）決定キー時True

        ' bKeyChg is a local, so editing the sort or filter cells never marks the master data as
        ' changed.
        Call SheetHelper.aXta_CelNtf(MasterControlSheet, e, 1, bKeyChg, bRet, bKeyEnt)

        If bRet Then
            Call aMas_Btn(e)                        'ファンクションボタン処理
        End If

    End Sub

    Private Sub MasterControlSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles MasterControlSheet.ColumnWidthChanged

        Call SheetHelper.aXta_ColWid(MasterControlSheet)

    End Sub

    Private Sub MasterControlSheet_GotFocus(sender As System.Object, e As System.EventArgs) Handles MasterControlSheet.GotFocus

        Call SheetHelper.aXta_GotFoc(MasterControlSheet)

    End Sub

    ''' <summary>
    ''' The control sheet ignores bRet and bReEnd from aXta_KeyDwn, so pressing Enter or Escape in a
    ''' filter cell never selects or closes.
    ''' </summary>
    Private Sub MasterControlSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MasterControlSheet.KeyDown

        Dim bRet As Boolean = False
        Dim bReEnd As Boolean = False

        Call SheetHelper.aXta_KeyDwn(MasterControlSheet, e, 11, bRet, bReEnd)

    End Sub

    Private Sub MasterControlSheet_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MasterControlSheet.KeyPress

        Dim bRet As Boolean = False

        ' A throwaway local is passed instead of b2Chg, so typing search text leaves the unsaved
        ' flag alone.
        Call SheetHelper.aXta_KeyPrs(e, bRet)

    End Sub

    Private Sub MasterControlSheet_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MasterControlSheet.KeyUp

        Call SheetHelper.aXta_KeyUpp(MasterControlSheet, e)
    End Sub

    Private Sub MasterControlSheet_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles MasterControlSheet.LeaveCell

        Call SheetHelper.aXta_LeaveCel(MasterControlSheet)

    End Sub

    '=========================================================================================================
    ' [　共通処理群　]
    '=========================================================================================================

    Private Sub aMas_AamBakClr(ByVal nPrc As Integer, ByVal nPrp As Integer, ByVal nRow1 As Integer, ByVal nRow2 As Integer)
        '----------------------------------------------------------------------------------------------------------
        '　機能：伝票明細行マスタ：列の色塗り
        '　引数：nPrc = 処理区分
        '　　　：nPrp = [伝票明細行]のプロパティ
        '　　　：nRow1 = 範囲指定行
        '　　　：nRow2 = 範囲指定行
        '----------------------------------------------------------------------------------------------------------

        Dim n0Col As Integer = 0    '列サーチ用

        ' Colours slip-line rows nRow1 to nRow2 (one-based) column by column: column 1 steel blue,
        ' column 2 the colour for property nPrp, numeric columns yellow, column 13 honeydew and
        ' the last column alice blue. In reference mode (nPrc = 1) only columns 1 and 2 are
        ' coloured.
        With DetailMasterSheet

            ' Every column is visited so the column-number cases below can pick their colour;
            ' columns matching no case keep the sheet's default background.
            For n0Col = 1 To n2ColS

                Select Case n0Col

                    Case 1                          '先頭列
                        ' Range takes zero-based column, row, column, row. For column 1 and rows 1
                        ' to 3 this is Range(0, 0, 0, 2).
                        .CellRange = New Range(n0Col - 1, nRow1 - 1, n0Col - 1, nRow2 - 1)
                        .CellBackColor = Color.LightSteelBlue

                    Case 2                          '摘要列
                        .CellRange = New Range(n0Col - 1, nRow1 - 1, n0Col - 1, nRow2 - 1)
                        .CellBackColor = AppStartup.AamPropColorTable(nPrp)
                        ' In reference mode the loop ends here after column 2, so the numeric,
                        ' column-13 and last-column tints are never applied. The border below was
                        ' already drawn on the column-1 pass.
                        If nPrc = 1 Then Exit For   '参照の場合、摘要列のみ処理して終わり

                    Case 5, 7, 10, 14, 15, 16

                        .CellRange = New Range(n0Col - 1, nRow1 - 1, n0Col - 1, nRow2 - 1)
                        .CellBackColor = Color.LightYellow

                    Case 13
                        .CellRange = New Range(n0Col - 1, nRow1 - 1, n0Col - 1, nRow2 - 1)
                        .CellBackColor = Color.Honeydew

                    ' Case n2ColS is tested after the fixed numbers, so it only reaches the last
                    ' column because 17 does not appear in the lists above.
                    Case n2ColS                     '最終列
                        .CellRange = New Range(n0Col - 1, nRow1 - 1, n0Col - 1, nRow2 - 1)
                        .CellBackColor = Color.AliceBlue

                End Select

                ' The border spans every column of rows nRow1 to nRow2, not only column n0Col; the
                ' line style and edge set are passed as raw enum values.
                .SetBorder(New Range(0, nRow1 - 1, n2ColS - 1, nRow2 - 1), New BorderLine(Color.DarkGray, CType(7, BorderLineStyle)), CType(63, Borders))   '罫線再現

            Next

        End With

    End Sub

    ''' <summary>
    ''' Puts the defaults of a new slip-line row into row nRowFmt. Row insert, add, delete and
    ''' delete-all use it, and so does the blank-row template in aMas_UtlArg, so all these routines
    ''' agree on what an untouched row looks like.
    ''' </summary>
    Private Sub aMas_AamFmt(ByVal nRowFmt As Integer, ByVal bMve As Boolean)
        '----------------------------------------------------------------------------------------------------------
        '　機能：伝票明細行マスタ：追加行の文字列フォーマット
        '　引数：nRowFmt = 追加行位置
        '　　　：bMve = カーソル移動するか（True=する）
        '----------------------------------------------------------------------------------------------------------

        Dim nPrp As Integer = 0                     'プロパティ

        ' The property number is the master kind less 3000; for example nKnd 3002 gives property
        ' 2, which picks the caption text and the column-2 colour.
        nPrp = BillingLoader.Master.nKnd - 3000     'プロパティ番号をセット

        ' Column 1 gets the category code and column 2 the property name, matching the two leading
        ' fields that bMas_UtlImpAam prefixes to each imported line.
        Call SheetHelper.aXta_SetTxt(DetailMasterSheet, 1, nRowFmt, BillingLoader.Master.nCtg.ToString, 1)   '所属コードセット
        Call SheetHelper.aXta_SetTxt(DetailMasterSheet, 2, nRowFmt, AppStartup.AamPropTexts(nPrp), 1)        '摘要プロパティ名をセット
        ' Column 13 gets a dash placeholder. Because nMas_AamRowS reads column 13 as an integer
        ' and ignores values that fail to convert, a row holding only these defaults still counts
        ' as empty.
        Call SheetHelper.aXta_SetTxt(DetailMasterSheet, 13, nRowFmt, "－", 1)

        '塗分け設定
        Call aMas_AamBakClr(BillingLoader.Master.Price, nPrp, nRowFmt, nRowFmt)

        'カーソル移動
        If bMve Then
            ' The cursor lands on column 3, the first column after the fixed category and property
            ' columns.
            Call SheetHelper.aXta_Mve(DetailMasterSheet, 3, nRowFmt)
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the caption text of the clicked MasterControlSheet cell. The captions in the sheet
    ''' layout must match these strings, and those in aMas_Row and aMas_Utl, exactly.
    ''' </summary>
    Private Sub aMas_Btn(ByVal e As CellNotifyEventArgs)
        '--------------------------------------------------------------------------------------------------------
        '　機能：ファンクションボタン処理
        '---------------------------------------------------------------------------------------------------------

        Dim nCol_Btn As Integer = 0
        Dim nRow_Btn As Integer = 0
        Dim qBtn As String = ""

        ' e.Position is zero-based; the helpers take one-based column and row, so one is added to
        ' each.
        With e.Position
            nCol_Btn = .Column + 1                  'ファンクションボタン（セル領域）の位置情報取得
            nRow_Btn = .Row + 1
        End With

        ' The command is the caption text of the clicked control cell; a caption that matches none
        ' of the cases below is ignored.
        qBtn = SheetHelper.qXta_Btn(MasterControlSheet, nCol_Btn, nRow_Btn)    'ボタン名取得

        Select Case qBtn

            Case "昇順" : Call aMas_Srt(1)              '昇順
            Case "降順" : Call aMas_Srt(2)              '降順

            Case "抽出実行" : Call aMas_Flt(1)          '抽出実行
            Case "抽出クリア" : Call aMas_Flt(0)        '抽出クリア

            ' The tidy, import and export captions are passed on unchanged, so aMas_Utl must test
            ' the very same strings.
            Case "整理", "インポート", "エクスポート"    '外部機能
                Call aMas_Utl(qBtn)                     '外部

            ' Row-command captions go to aMas_Row, which sets b2Chg after any of them runs.
            Case "行挿入", "行削除", "行追加", "上移動", "下移動", "全行削除"   '行処理
                Call aMas_Row(qBtn)

        End Select

    End Sub

    ''' <summary>
    ''' Hides the optional slip-line columns by edition flag. It must run after aMas_PrpAam, and it
    ''' only ever hides columns; aMas_SetCon later hides further ones and never shows them again.
    ''' </summary>
    Private Sub aMas_Edi()
        '----------------------------------------------------------------------------------------------------------
        '　機能：エディション対応
        '　注意：伝票明細行マスタでエディション対応の場合
        '----------------------------------------------------------------------------------------------------------

        Select Case BillingLoader.Master.nKnd

            Case 3001 To 3999                       '[伝票明細行]

                With DetailMasterSheet
                    ' Columns here are zero-based, so index 9 is one-based column 10: bSuuS
                    ' controls columns 10 and 11, bTax columns 13 and 14, and bCost columns 15 and
                    ' 16.
                    .Columns(9).Hidden = Not AppConfig.Features.bSuuS
                    .Columns(10).Hidden = Not AppConfig.Features.bSuuS
                    .Columns(12).Hidden = Not AppConfig.Features.bTax
                    .Columns(13).Hidden = Not AppConfig.Features.bTax
                    .Columns(14).Hidden = Not AppConfig.Features.bCost
                    .Columns(15).Hidden = Not AppConfig.Features.bCost
                End With

        End Select

    End Sub

    ''' <summary>
    ''' Used by the Enter button, by double-clicks in reference mode and by the Enter key there. The
    ''' selection and bEnt are stored before Close, so the caller finds them in BillingLoader.Master
    ''' once the form is gone.
    ''' </summary>
    Private Sub aMas_Ent()
        '--------------------------------------------------------------------------------------------------------
        '　機能：決定処理
        '--------------------------------------------------------------------------------------------------------

        Call aMas_SetDat()                          '［画面→構造体］フォームのデータを構造体に退避

        Me.Close()                                  'フォーム終了

    End Sub

    ''' <summary>
    ''' Reads MasterControlSheet row 2: the field name from column 1, the search text from column 3, and
    ''' the fuzzy flag from column 7. A blank search text (trailing spaces ignored) just puts the
    ''' cursor in the text cell. A field name that matches no caption does nothing.
    ''' </summary>
    Private Sub aMas_Flt(ByVal nKnd As Integer)
        '---------------------------------------------------------------------------------------------------------
        '　機能：抽出処理
        '　引数：nKnd = (I)区分（0=クリア 1=実行）
        '---------------------------------------------------------------------------------------------------------

        Dim bFzy As Boolean = False                 'False=完全一致 True=あいまい一致
        Dim nFld As Integer = 0                     '（検索文字列がある）フィールド番号
        Dim qFld As String = ""                     '（検索文字列がある）フィールド名
        Dim qFlt As String = ""                     '検索文字列

        Select Case nKnd

            Case 1                                  '実行の場合

                '変数にセット
                qFld = SheetHelper.qXta_Get(MasterControlSheet, 1, 2, 1, False)
                qFlt = SheetHelper.qXta_Get(MasterControlSheet, 3, 2, 1, False)
                bFzy = SheetHelper.bXta_Get(MasterControlSheet, 7, 2)

                '検索文字列が無い場合の処理
                If (qFlt.TrimEnd = "") Then
                    Call SheetHelper.aXta_Mve(MasterControlSheet, 3, 2)        'カーソル位置を移動する
                    Exit Sub                                            '終了
                End If

                ' nMas_Fld turns the chosen caption into a column number of the active sheet; 0
                ' means no caption matched, and nothing is filtered.
                Select Case BillingLoader.Master.nKnd

                    Case 2000                               '[顧客マスタ]

                        nFld = nMas_Fld(CustomerMasterSheet, qFld)
                        If nFld = 0 Then Exit Sub
                        Call aMas_FltExe(CustomerMasterSheet, nFld, qFlt, bFzy)

                    Case 3001 To 3999                       '[伝票明細行]

                        nFld = nMas_Fld(DetailMasterSheet, qFld)
                        If nFld = 0 Then Exit Sub
                        Call aMas_FltExe(DetailMasterSheet, nFld, qFlt, bFzy)

                    Case Else                               '[一般マスタ]
                        nFld = nMas_Fld(XtaGen1, qFld)
                        If nFld = 0 Then Exit Sub
                        Call aMas_FltExe(XtaGen1, nFld, qFlt, bFzy)

                End Select

            Case Else                               'それ以外（クリア）

                ' Clearing empties the search text cell first, then rebuilds the full list from
                ' the stored master data.
                Call SheetHelper.aXta_SetTxt(MasterControlSheet, 3, 2, "", 1)        '【シート(フィルター)】文字列削除

                Select Case BillingLoader.Master.nKnd

                    Case 2000                               '[顧客マスタ]
                        Call aMas_FltCls(CustomerMasterSheet)

                    Case 3001 To 3999                       '[伝票明細行]
                        Call aMas_FltCls(DetailMasterSheet)

                    Case Else                               '[一般マスタ]
                        Call aMas_FltCls(XtaGen1)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the unfiltered list. Rows come from BillingLoader.Master.qClpAll, which holds the
    ''' data as loaded or as last written by aMas_Sve, so the sheet is refilled from that copy.
    ''' </summary>
    Private Sub aMas_FltCls(ByRef oXta As Sheet)
        '----------------------------------------------------------------------------------------------------------
        '　機能：抽出クリア処理
        '　引数：oXta = (I)シートコントロール
        '----------------------------------------------------------------------------------------------------------

        Dim nCtg As Integer = 0                     'カテゴリーコードを保持

        With oXta                                   '【シート（明細部）】
            .Redraw = False                         '再表示：しない
            ' Setting MaxRows to 0 first discards the filtered rows before the count is restored
            ' to the master row count.
            .MaxRows = 0                            '一旦すべてクリア
            .MaxRows = BillingLoader.Master.nRowS   'マスタ行数までを初期表示

            Select Case BillingLoader.Master.nKnd   'マスタ

                Case 3001 To 3999                   '伝票明細行

                    'フォーマット（行背景色）再設定
                    Call aMas_AamBakClr(BillingLoader.Master.Price, BillingLoader.Master.nKnd - 3000, 1, BillingLoader.Master.nRowS)

            End Select

            '再表示とフォーカス設定
            Call SheetHelper.aXta_SetClpSpd(oXta, BillingLoader.Master.qClpAll, False)     'データを表示する
            ' The sheet and the Enter button are re-enabled only when a no-match filter disabled
            ' them and the restored list has at least one row.
            If (Not BtnEnt1.Enabled) And (.MaxRows > 0) Then        '解除する場合(一覧行があれば)
                .Enabled = True                                     '使用可能に
                BtnEnt1.Enabled = True
            End If
            .Focus()                                'カーソル移動
            .Redraw = True                          '再表示

        End With

        nCtg = BillingLoader.Master.nCtg            '保持退避

        ' When nCtg is -1, aMas_Prp disabled the learning cell and it stays disabled. Otherwise
        ' the last aMas_FltExe disabled it, and it is enabled again here now that the full list is
        ' back.
        If nCtg <> -1 Then

            With MasterControlSheet

                ' Position(0, 2) is one-based column 1, row 3 of MasterControlSheet, the learning check
                ' box. aMas_SetDat moves the chosen row to the top and saves only while this cell
                ' is enabled.
                .CellPosition = New Position(0, 2)
                .CellEnabled = True

            End With
        End If

    End Sub

    ''' <summary>
    ''' Keeps only rows whose column nFld contains qFlt, compared by n_Instr with bFzy choosing
    ''' fuzzy or exact matching. For example, if rows 2 and 4 of 5 match, the sheet is cut to 2 rows
    ''' holding copies of them.
    ''' </summary>
    Private Sub aMas_FltExe(ByRef oXta As Sheet, ByVal nFld As Integer, ByVal qFlt As String, ByVal bFzy As Boolean)
        '----------------------------------------------------------------------------------------------------------
        '　機能：抽出実行
        '　引数：oXta = (I)シートコントロール
        '　　　：nFld = (I)（検索文字列がある）フィールド番号
        '　　　：qFlt = (I)検索文字列
        '　　　：bFzy = (I)検索方法（False=完全一致 True=あいまい一致）
        '----------------------------------------------------------------------------------------------------------

        Dim nRowF As Integer = 0                                            '抽出行数（フィルター）
        Dim nRowS As Integer = 0                                            'スキャン行数
        Dim sClp As New System.Text.StringBuilder                           '抽出クリップボード

        With oXta                                                           'シート（明細）

            ' Redraw stays off during the scan, because each row moves the cell position to read
            ' its text.
            .Redraw = False                                                 '再表示：しない

            'ループ：行数分
            For nRowS = 1 To .MaxRows

                ' Reading a cell needs CellPosition on it, so the active cell travels down column
                ' nFld and ends on the last row scanned.
                .CellPosition = New Position(nFld - 1, nRowS - 1)           '指定位置へカーソル移動
                '一致する場合
                If MessageDialogs.n_Instr(.CellText, qFlt, bFzy, 1) <> 0 Then

                    nRowF += 1                                              '抽出行カウント
                    ' A matching row is copied as clip text of columns 1 to n2ColS and appended in
                    ' sheet order, which becomes the paste text below.
                    sClp.Append(SheetHelper.qXta_Clp(oXta, 1, nRowS, n2ColS, nRowS, 1))
                End If
            Next

            Select Case nRowF                       '（結果に応じて）分岐

                Case Is > 0                         ' ●一致データが１件以上ある場合

                    ' Cutting to 0 rows and then to nRowF clears the old contents before the
                    ' matches are pasted into rows 1 to nRowF.
                    .MaxRows = 0                    'すべてクリア設定
                    .MaxRows = nRowF                '抽出件数行だけにする

                    '背景色フォーマット設定
                    Select Case BillingLoader.Master.nKnd
                        Case 3001 To 3999                       '伝票明細行
                            ' Slip-line colours are repainted because the row reset above
                            ' discarded them.
                            Call aMas_AamBakClr(BillingLoader.Master.Price, BillingLoader.Master.nKnd - 3000, 1, nRowF)
                    End Select

                    Call SheetHelper.aXta_SetClpSpd(oXta, sClp.ToString, False)
                    If Not .Enabled Then .Enabled = True
                    If Not BtnEnt1.Enabled Then BtnEnt1.Enabled = True  '解除
                    .Focus()                                            'カーソル移動

                Case Else                           ' ●一致データが無い場合

                    ' With no match, the sheet is emptied and disabled and Enter is greyed out, so
                    ' nothing can be selected until the filter is cleared.
                    .MaxRows = 0 : .Enabled = False '一覧クリア、シート（明細）使用不可
                    BtnEnt1.Enabled = False         '決定ボタン使用不可

            End Select

            .Redraw = True                          '再表示

        End With

        ' Every filter run, with or without matches, disables the learning cell. aMas_SetDat then
        ' skips moving the chosen row to the top and saving, so a filtered list is never written
        ' back by learning.
        With MasterControlSheet
            .CellPosition = New Position(0, 2)
            .CellEnabled = False
        End With

    End Sub

    ''' <summary>
    ''' SheetHelper.o0XtaT is a shared settings block. Each group of assignments below must come
    ''' before the aXta_Ini call for the sheet it is meant for: MasterControlSheet first, then the detail
    ''' sheet, with aXta_IniStr called again in between.
    ''' </summary>
    Private Sub aMas_Prp()
        '----------------------------------------------------------------------------------------------------------
        '　機能：フォームの初期設定
        '----------------------------------------------------------------------------------------------------------

        Dim nHeiS As Integer = 0                'スクリーン高さ
        Dim nWidS As Integer = 0                'スクリーン幅

        ' Applies the shared form styling and the window title before any sheet is configured.
        Call AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)   'フォーム初期設定

        '[保存]ボタン使用可能設定

        Select Case BillingLoader.Master.Price

            ' In update mode the Save button takes the Enter button's position and Close sits 18
            ' pixels right of Esc; in any other mode Enter and Esc are shown.
            Case 3                              '【３（更新）】の場合

                With BtnSve1
                    .Left = BtnEnt1.Left        '決定ボタンの位置
                    .Visible = True
                End With

                With BtnClo1
                    .Left = BtnEsc1.Left + 18
                    .Visible = True
                End With

            Case Else                           'それ以外

                BtnEnt1.Visible = True
                BtnEsc1.Visible = True

        End Select

        'シートの外部設定値を読み込み、初期設定
        Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

        'シート（マスタ）初期設定
        SheetHelper.o0XtaT.nOprMod = 11             '操作区分：制御なし
        SheetHelper.o0XtaT.bCelEdt = True           '書式：可
        SheetHelper.o0XtaT.bResizeCol = False       '列幅調整：なし
        SheetHelper.o0XtaT.nScrBar = 0              'スクロール設定
        SheetHelper.o0XtaT.nBdrSty = 2              '罫線調整

        SheetHelper.o0XtaT.nRowHei = 25             '行高さ
        Call SheetHelper.aXta_Ini(MasterControlSheet)      '【シート(マスタ)】構成の初期設定
        Call SheetHelper.aXta_FmtTxt(MasterControlSheet, 2, 2, True, 0, False)    'フォーマット設定

        With MasterControlSheet
            .Dock = DockStyle.Fill                  'ドッキング設定

            '処理区分に応じて表示
            Select Case BillingLoader.Master.Price
                ' Rows here are zero-based: update mode hides one-based rows 2 and 3, the filter
                ' row read by aMas_Flt and the learning row read by aMas_SetDat.
                Case 3                              '更新の場合
                    .Rows(1).Hidden = True
                    .Rows(2).Hidden = True

                Case Else                           'それ以外
                    Select Case BillingLoader.Master.nCtg
                        ' With category -1 the learning check box is disabled from the start.
                        ' aMas_SetDat then never moves the chosen row or saves, and aMas_FltCls
                        ' leaves the cell disabled.
                        Case -1
                            MasterControlSheet.CellPosition = New Position(0, 2)
                            MasterControlSheet.CellEnabled = False     '使用不可に
                    End Select
                    ' Reference mode hides one-based rows 4 and 5; row 5 holds the
                    ' delete-confirmation flag that aMas_RowDelOne reads.
                    .Rows(3).Hidden = True          'マスタ操作行を非表示
                    .Rows(4).Hidden = True
            End Select
        End With

        'シートの外部設定値を読み込み、再設定
        Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

        '●シート（一覧部）初期設定
        If BillingLoader.Master.Price = 3 Then
            SheetHelper.o0XtaT.nOprMod = 11         '操作区分：制御なし
        Else
            SheetHelper.o0XtaT.nOprMod = 21         '操作区分：シート単位
        End If

        ' Second block, for the detail sheet: cells not editable through this setting, columns
        ' resizable, a different scroll setting.
        SheetHelper.o0XtaT.bCelEdt = False          '書式：不可
        SheetHelper.o0XtaT.bResizeCol = True        '列幅調整：可
        SheetHelper.o0XtaT.nScrBar = 5              'スクロール設定

        SheetHelper.o0XtaT.nBdrSty = 2              '罫線調整

        'カテゴリー指定時は表示行数を上限までにする
        If Not BillingLoader.Master.nCtg = -1 Then

            If BillingLoader.Master.nRowS > AppConfig.o1Max.nMasS Then
                BillingLoader.Master.nRowS = AppConfig.o1Max.nMasS
            End If
        End If

        ' Must be set before the aXta_Ini calls below, which load the detail sheet defaults from
        ' o0XtaT.
        SheetHelper.o0XtaT.nRowS = BillingLoader.Master.nRowS  'シート表示行数を設定

        Select Case BillingLoader.Master.nKnd       'マスタ

            Case 2000                               '[顧客マスタ]

                Call SheetHelper.aXta_Ini(CustomerMasterSheet) 'シート(明細)のデフォルトをロード
                Call aMas_PrpAao()                  '[顧客マスタ]共通設定

            Case 3001 To 3999                       '[伝票明細行]
                ' For one particular customer name, the slip-line master hides control row 3 (the
                ' learning row) and uses a different operation mode. aMas_SetDat has a matching
                ' branch that returns every selected row.
                Dim qCst As String = AppStartup.CustomerName

                If qCst = "株式会社サンプル商店" Then
                    MasterControlSheet.Rows(2).Hidden = True
                    SheetHelper.o0XtaT.nOprMod = 23
                End If

                Call SheetHelper.aXta_Ini(DetailMasterSheet) 'シート(明細)のデフォルトをロード
                Call aMas_PrpAam()                  '[伝票明細行]共通設定

            Case Else                               '[一般マスタ]

                Call SheetHelper.aXta_Ini(XtaGen1)  'シート(明細)のデフォルトをロード
                Call aMas_PrpGen()                  '[一般マスタ]共通設定

        End Select

        If BillingLoader.Master.Price = 3 Then
            ' Update mode and reference mode get different footer prompts. aMas_Sve and the
            ' utility routines save this text and put it back when they finish.
            BottomLabel.Text = "マスタを編集してください。（データが多い場合、処理に長時間要する場合があります）"
        Else
            BottomLabel.Text = "呼び出すマスタを選択してください。（データが多い場合、処理に長時間要する場合があります）"
        End If

        '########################################################################################################
        '　◆　ヘルプ対応
        '########################################################################################################

        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        '########################################################################################################
        '　◆　サイズ変更
        '########################################################################################################

        Call MessageDialogs.a_SizScreen(1, nWidS, nHeiS)   'スクリーンサイズ取得

        With Me
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
        End With

        ' Customer and slip-line masters, which are wide, take 95% of both width and height; the
        ' two-column general master only takes 95% of the height.
        Select Case BillingLoader.Master.nKnd       'マスタ
            Case 2000, 3001 To 3999                 '[顧客マスタ][伝票明細行マスタ]
                With Me
                    .Width = nWidS * 0.95
                    .Height = nHeiS * 0.95
                End With
            Case Else
                Me.Height = nHeiS * 0.95
        End Select

    End Sub

    Private Sub aMas_PrpAam()
        '--------------------------------------------------------------------------------------------------------
        '　機能：[伝票明細行マスタ]共通設定
        '--------------------------------------------------------------------------------------------------------

        Dim nWork As Integer = 0                    '作業用変数
        Dim qTtl As String = ""
        ' Slip-line sheet width. Columns 2 to 16 take their captions from
        ' ScreenRouter.DetailForm.DataSheet, which aMas_SetCon reads again for hidden states. Columns
        ' 1 and 17 keep their own captions.
        n2ColS = 17                                 '列数初期設定
        Dim XtaTmp As Sheet = ScreenRouter.DetailForm.DataSheet

        '見出し名称を明細フォームから取得
        For nWork = 2 To n2ColS - 1
            ' Columns are zero-based here, so this copies the captions of one-based columns 2 to
            ' 16 from the same positions on the detail form's sheet.
            DetailMasterSheet.ColumnHeaders(nWork - 1).Caption = XtaTmp.ColumnHeaders(nWork - 1).Caption
        Next
        ' The local reference is only released; the detail form's sheet itself is left untouched.
        XtaTmp = Nothing

        '列幅復元
        With DetailMasterSheet                                       '【シート(明細)】
            ' The first two columns, category and property name, stay fixed while the rest scroll
            ' sideways.
            .FreezeColumns = 2                              '先頭２列を固定
            ' Mode 1 restores the widths that FormClosing saved with mode 2 into the same Local
            ' field.
            Call SheetHelper.aXta_ColFil(DetailMasterSheet, 1, BillingLoader.Local.MasAamClipWide)
            ' Only reference mode gets the selection row colours; in update mode the slip-line
            ' rows keep the colouring that aMas_AamBakClr gives them.
            If BillingLoader.Master.Price = 1 Then
                Call SheetHelper.aXta_RowClr(DetailMasterSheet, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice)   '行背景色の設定（参照時）
            End If
            ' These property numbers are the same nKnd - 3000 values that DetailMasterSheet_ValueChanged
            ' uses; 2 and 8 get their own sign handling there.
            Select Case BillingLoader.Master.nKnd - 3000    '伝票明細行の区分
                Case 2 : qTtl = "値引行"
                Case 3 : qTtl = "小計行"
                Case 4 : qTtl = "中計行"
                Case 5 : qTtl = "大計行"
                Case 6 : qTtl = "メモ行"
                Case 8 : qTtl = "雑費行"
                Case 9 : qTtl = "相殺行"
                Case Else : qTtl = "通常行"
            End Select

            'コーナーヘッダーに名称表示
            .CornerHeaders(0, 0).Caption = qTtl
            .CornerHeaders(0, 0).Font = New Font("MS UI Gothic", 10, FontStyle.Bold)
            .Dock = DockStyle.Fill
        End With
    End Sub

    Private Sub aMas_PrpAao()
        '--------------------------------------------------------------------------------------------------------
        '　機能：[顧客マスタ]共通設定
        '--------------------------------------------------------------------------------------------------------

        n2ColS = 13                                 '顧客マスタの場合、列数13で設定

        ' Customer master: widths are restored from Local, and the row colours depend on the mode,
        ' edit colours in update and selection colours in reference.
        With CustomerMasterSheet

            '列幅復元
            Call SheetHelper.aXta_ColFil(CustomerMasterSheet, 1, BillingLoader.Local.MasAaoClipWide)

            '【シート（明細）】行背景色の設定
            If BillingLoader.Master.Price = 3 Then
                Call SheetHelper.aXta_RowClr(CustomerMasterSheet, AppStartup.EditColorSmoke, AppStartup.EditColorIvory)     '編集行色をセット
            Else
                Call SheetHelper.aXta_RowClr(CustomerMasterSheet, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice) '選択行色をセット
            End If

            .Dock = DockStyle.Fill

        End With

    End Sub

    Private Sub aMas_PrpGen()
        '--------------------------------------------------------------------------------------------------------
        '　機能：[一般マスタ]共通設定
        '--------------------------------------------------------------------------------------------------------

        n2ColS = 2                                  '一般マスタの場合、列数2で設定

        '【シート（明細）】行背景色の設定
        If BillingLoader.Master.Price = 3 Then
            '更新の場合
            Call SheetHelper.aXta_RowClr(XtaGen1, AppStartup.EditColorSmoke, AppStartup.EditColorIvory)       '編集行色をセット
        Else
            '参照の場合
            Call SheetHelper.aXta_RowClr(XtaGen1, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice)   '選択行色をセット
        End If

        ' n2ColS was set to 2 just above, so the Case 2 branch applies: widths 500 and 100.
        With XtaGen1                            '【シート(明細)】

            Select Case n2ColS
                Case 2
                    .Columns(0).Width = 500
                    .Columns(1).Width = 100
                Case Else
                    .Columns(0).Width = z2FrmMinHei
                    .Columns(1).Hidden = True
            End Select
            .Dock = DockStyle.Fill

        End With

    End Sub

    Private Sub aMas_Row(ByVal qKnd As String)
        '----------------------------------------------------------------------------------------------------------
        '　機能：行処理
        '　引数：qKnd  = (I)区分
        '----------------------------------------------------------------------------------------------------------

        Select Case qKnd

            Case "行挿入" : Call aMas_RowIns()          '行挿入
            Case "行削除" : Call aMas_RowDelOne()       '行削除
            Case "行追加" : Call aMas_RowAdd()          '行追加
            Case "上移動" : Call aMas_RowMve(-1)        '上移動
            Case "下移動" : Call aMas_RowMve(1)         '下移動
            Case "全行削除" : Call aMas_RowDelAll()     '全行削除

        End Select

        ' Set after any row command, whatever its outcome, including a declined confirmation or an
        ' insert refused at the row limit.
        b2Chg = True                                '変更あり

    End Sub

    Private Sub aMas_RowAdd()
        '--------------------------------------------------------------------------------------------------------
        '　機能：行追加処理
        '--------------------------------------------------------------------------------------------------------

        Dim bErr As Boolean = False                             'True=エラー

        Select Case BillingLoader.Master.nKnd

            Case 2000                                           '[顧客マスタ]

                With CustomerMasterSheet
                    .Redraw = False                             '再表示：しない

                    Dim nMaxRows As Integer = .MaxRows          '（現在の）シート（明細）行数を保持

                    ' A row is added only while the count is below the master maximum; with a
                    ' maximum of 500, 499 rows become 500, and at 500 the limit message is shown
                    ' instead.
                    If nMaxRows < AppConfig.o1Max.nMasS Then
                        .MaxRows += 1                           '１行追加
                    Else
                        bErr = True                             'エラー
                    End If
                    .Focus()                                    'カーソル移動
                    .Redraw = True                              '再表示
                End With

            Case 3001 To 3999                                   '[伝票明細行マスタ]

                With DetailMasterSheet
                    .Redraw = False                             '再表示：しない

                    Dim nMaxRows As Integer = .MaxRows          '（現在の）シート（明細）行数を保持

                    If nMaxRows < AppConfig.o1Max.nMasS Then
                        .MaxRows += 1                           '１行追加
                        ' The new last row gets the slip-line defaults and the cursor moves to its
                        ' column 3.
                        Call aMas_AamFmt(.MaxRows, True)        '追加行の初期設定

                    Else
                        bErr = True                             'エラー
                    End If

                    .Focus()                                    'カーソル移動
                    .Redraw = True                              '再表示

                End With

            Case Else                                           '[一般マスタ]

                With XtaGen1

                    .Redraw = False                             '再表示：しない

                    Dim nMaxRows As Integer = .MaxRows          '（現在の）シート（明細）行数を保持

                    If nMaxRows < AppConfig.o1Max.nMasS Then
                        .MaxRows += 1                           '１行追加
                    Else
                        bErr = True                             'エラー
                    End If

                    .Focus()                                    'カーソル移動
                    .Redraw = True                              '再表示

                End With

        End Select

        If bErr Then
            ' The limit is formatted with thousands separators, so 1500 shows as 1,500.
            MessageDialogs.q0Msg = "すでに最大マスタ登録数（" & Format(AppConfig.o1Max.nMasS, "###,###,##0") & "）に達していますので、行追加できません。"
            MessageDialogs.q0Ttl = "■ 行処理 ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        End If

    End Sub

    Private Sub aMas_RowDelAll()
        '--------------------------------------------------------------------------------------------------------
        '　機能：全行削除処理
        '--------------------------------------------------------------------------------------------------------

        'メッセージ
        MessageDialogs.q0Msg = "マスタ全行（表示している全部のデータ）を削除します。" & vbCrLf & vbCrLf & _
                "マスタ全行を削除してよろしいですか？"
        MessageDialogs.q0Ttl = "■ 全行処理 ■"
        ' n_MsgBox type 2 returns 1 for confirmation; any other result leaves the sheet unchanged.
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub

        '行クリア
        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                With CustomerMasterSheet                       '【シート（明細）】
                    .Redraw = False                 '再表示：しない
                    ' Shrinking to 0 and back to 1 clears every row, leaving one empty row rather
                    ' than an empty sheet.
                    .MaxRows = 0 : .MaxRows = 1     '行クリア、１行に設定
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

            Case 3001 To 3999                       '[伝票明細行マスタ]

                With DetailMasterSheet

                    .Redraw = False                 '再表示：しない
                    .MaxRows = 0 : .MaxRows = 1     '行クリア、１行に設定
                    ' The single remaining slip-line row gets its category, property name and
                    ' placeholder again.
                    Call aMas_AamFmt(1, True)       '追加行の初期設定としてフォーマットする

                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

            Case Else                               '[一般マスタ]

                With XtaGen1
                    .Redraw = False                 '再表示：しない
                    .MaxRows = 0 : .MaxRows = 1     '行クリア、１行に設定
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

        End Select

    End Sub

    Private Sub aMas_RowDelOne()
        '--------------------------------------------------------------------------------------------------------
        '　機能：行削除処理（１行削除）
        '--------------------------------------------------------------------------------------------------------

        Dim bSub As Boolean = False                 '削除確認を行うか
        Dim nRow As Integer = 0                     '現在行番号を保持

        ' MasterControlSheet column 3, row 5 is the delete-confirmation flag. When it is off, the current
        ' row is deleted without asking.
        bSub = SheetHelper.bXta_Get(MasterControlSheet, 3, 5)  '変数にセット

        If bSub Then
            'メッセージ定義
            MessageDialogs.q0Msg = "現在のマスタ行を削除します。" & vbCrLf & vbCrLf & _
                    "マスタ行を削除してよろしいですか？"
            MessageDialogs.q0Ttl = "■ 行処理 ■"
            If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
        End If

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                With CustomerMasterSheet
                    .Redraw = False                 '再表示：しない
                    ' ActivePosition.Row is zero-based; it is converted to one-based and back
                    ' again for RemoveRow.
                    nRow = .ActivePosition.Row + 1  '現在行番号を保持
                    .RemoveRow(nRow - 1)            'シート（明細）データ行削除
                    ' MaxRows is reduced explicitly after RemoveRow, and a count that falls to 0
                    ' is raised back to 1 so the sheet always keeps a row.
                    .MaxRows -= 1                   '行数をデクリメント
                    If .MaxRows <= 0 Then .MaxRows = 1
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

            Case 3001 To 3999                       '[伝票明細行マスタ]

                With DetailMasterSheet
                    .Redraw = False                 '再表示：しない
                    nRow = .ActivePosition.Row + 1  '現在行番号を保持
                    .RemoveRow(nRow - 1)            'シート（明細）データ行削除
                    .MaxRows -= 1                   '行数をデクリメント
                    ' Only the slip-line master refills the single surviving row with defaults,
                    ' because its first columns must always hold the category and property.
                    If .MaxRows <= 0 Then           '伝票明細行では最低１行残す
                        .MaxRows = 1
                        Call aMas_AamFmt(.MaxRows, True)        '追加行の初期設定としてフォーマットする
                    End If
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

            Case Else                               '[一般マスタ]

                With XtaGen1
                    .Redraw = False                 '再表示：しない
                    nRow = .ActivePosition.Row + 1  '現在行番号を保持
                    .RemoveRow(nRow - 1)            'シート（明細）データ行削除
                    .MaxRows -= 1                   '行数をデクリメント
                    If .MaxRows <= 0 Then .MaxRows = 1
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

        End Select

    End Sub

    Private Sub aMas_RowIns()
        '--------------------------------------------------------------------------------------------------------
        '　機能：行挿入処理（現在行）
        '--------------------------------------------------------------------------------------------------------

        Dim bErr As Boolean = False                 'True=エラー
        Dim nRow As Integer = 0                     '現在行番号を保持

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                With CustomerMasterSheet

                    .Redraw = False                             '再表示：しない

                    Dim nMaxRows As Integer = .MaxRows          '（現在の）シート（明細）行数を保持

                    ' Inserting has the same limit as adding: a sheet already at the master
                    ' maximum refuses the insert.
                    If nMaxRows < AppConfig.o1Max.nMasS Then

                        ' The count grows first, then a row is inserted at the cursor; with the
                        ' cursor on row 4, the new empty row becomes row 4 and the old row 4 moves
                        ' to row 5.
                        nRow = .ActivePosition.Row + 1          '現在行番号を保持
                        .MaxRows += 1                           '行数をインクリメント
                        .InsertRow(nRow - 1)                    '１行挿入
                    Else
                        bErr = True                             'エラー
                    End If
                    .Focus()                                    'カーソル移動
                    .Redraw = True                              '再表示

                End With

            Case 3001 To 3999                                   '[伝票明細行マスタ]

                With DetailMasterSheet

                    .Redraw = False                             '再表示：しない

                    Dim nMaxRows As Integer = .MaxRows          '（現在の）シート（明細）行数を保持

                    If nMaxRows < AppConfig.o1Max.nMasS Then

                        nRow = .ActivePosition.Row + 1          '現在行番号を保持
                        .MaxRows += 1                           '行数をインクリメント
                        .InsertRow(nRow - 1)                    '１行挿入
                        ' The inserted slip-line row, now at the cursor's old row number, gets the
                        ' defaults.
                        Call aMas_AamFmt(nRow, True)            '追加行の初期設定

                    Else
                        bErr = True                             'エラー

                    End If

                    .Focus()                                    'カーソル移動
                    .Redraw = True                              '再表示

                End With

            Case Else                                           '[一般マスタ]

                With XtaGen1

                    .Redraw = False                             '再表示：しない

                    Dim nMaxRows As Integer = .MaxRows          '（現在の）シート（明細）行数を保持
                    If nMaxRows < AppConfig.o1Max.nMasS Then
                        nRow = .ActivePosition.Row + 1          '現在行番号を保持
                        .MaxRows += 1                           '行数をインクリメント
                        .InsertRow(nRow - 1)                    '１行挿入
                    Else
                        bErr = True                             'エラー
                    End If
                    .Focus()                                    'カーソル移動
                    .Redraw = True                              '再表示

                End With

        End Select


        If bErr Then
            MessageDialogs.q0Msg = "すでに最大マスタ登録数（" & Format(AppConfig.o1Max.nMasS, "###,###,##0") & "）に達していますので、行挿入できません。"
            MessageDialogs.q0Ttl = "■ 行処理 ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        End If

    End Sub

    ''' <summary>
    ''' Swaps the current row with its neighbour by exchanging their clip texts over columns 1 to
    ''' n2ColS. For example, up from row 3 swaps rows 2 and 3, and the cursor follows to row 2 in
    ''' the same column.
    ''' </summary>
    Private Sub aMas_RowMve(ByVal nKnd As Integer)
        '---------------------------------------------------------------------------------------------------------
        '　機能：行移動
        '　引数：nKnd = (I)区分（-1=上移動 1=下移動）
        '---------------------------------------------------------------------------------------------------------

        Dim bErr As Boolean = False                 'True=エラー
        Dim nRowNow As Integer = 0                  '現在行
        Dim nRowDst As Integer = 0                  '移動先行
        Dim qNow As String = ""                     '現在行クリップボード文字列
        Dim qDst As String = ""                     '移動先行クリップボード文字列

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                With CustomerMasterSheet
                    .Redraw = False                 '再表示：しない
                    nRowNow = .ActivePosition.Row + 1
                    nRowDst = nRowNow + nKnd

                    ' Moving up from row 1 or down from the last row gives a destination outside 1
                    ' to MaxRows; the rows stay as they are and the message below is shown.
                    If (nRowDst < 1) Or (nRowDst > .MaxRows) Then
                        bErr = True
                    Else
                        ' Both rows are captured before either is written, so the second paste
                        ' still has the original text of the first row.
                        qNow = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, nRowNow, n2ColS, nRowNow, 1)   '○現在行を保持
                        qDst = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, nRowDst, n2ColS, nRowDst, 1)   '○移動先行を保持

                        '入れ替え処理
                        Call SheetHelper.aXta_SetClpFlx(CustomerMasterSheet, 1, nRowNow, n2ColS, nRowNow, qDst, 1, False) '○現在行を上書き
                        Call SheetHelper.aXta_SetClpFlx(CustomerMasterSheet, 1, nRowDst, n2ColS, nRowDst, qNow, 1, False) '○移動先行を上書き
                        ' The column is converted to one-based so the cursor stays in the same
                        ' column on the destination row.
                        Call SheetHelper.aXta_Mve(CustomerMasterSheet, .ActivePosition.Column + 1, nRowDst)     'カレント位置

                    End If
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

            Case 3001 To 3999                       '[伝票明細行マスタ]

                With DetailMasterSheet
                    .Redraw = False                 '再表示：しない

                    nRowNow = .ActivePosition.Row + 1
                    nRowDst = nRowNow + nKnd
                    If (nRowDst < 1) Or (nRowDst > .MaxRows) Then
                        bErr = True
                    Else
                        qNow = SheetHelper.qXta_Clp(DetailMasterSheet, 1, nRowNow, n2ColS, nRowNow, 1)  '○現在行を保持
                        qDst = SheetHelper.qXta_Clp(DetailMasterSheet, 1, nRowDst, n2ColS, nRowDst, 1)  '○移動先行を保持
                        '入れ替え処理
                        Call SheetHelper.aXta_SetClpFlx(DetailMasterSheet, 1, nRowNow, n2ColS, nRowNow, qDst, 1, False)    '○現在行を上書き
                        Call SheetHelper.aXta_SetClpFlx(DetailMasterSheet, 1, nRowDst, n2ColS, nRowDst, qNow, 1, False)    '○移動先行を上書き

                        Call SheetHelper.aXta_Mve(DetailMasterSheet, .ActivePosition.Column + 1, nRowDst)   'カレント位置
                    End If
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

            Case Else                               '[一般マスタ]

                With XtaGen1
                    .Redraw = False                 '再表示：しない

                    nRowNow = .ActivePosition.Row + 1
                    nRowDst = nRowNow + nKnd
                    If (nRowDst < 1) Or (nRowDst > .MaxRows) Then
                        bErr = True
                    Else
                        qNow = SheetHelper.qXta_Clp(XtaGen1, 1, nRowNow, n2ColS, nRowNow, 1)  '○現在行を保持
                        qDst = SheetHelper.qXta_Clp(XtaGen1, 1, nRowDst, n2ColS, nRowDst, 1)  '○移動先行を保持
                        '入れ替え処理
                        Call SheetHelper.aXta_SetClpFlx(XtaGen1, 1, nRowNow, n2ColS, nRowNow, qDst, 1, False)    '○現在行を上書き
                        Call SheetHelper.aXta_SetClpFlx(XtaGen1, 1, nRowDst, n2ColS, nRowDst, qNow, 1, False)    '○移動先行を上書き

                        Call SheetHelper.aXta_Mve(XtaGen1, .ActivePosition.Column + 1, nRowDst)   'カレント位置
                    End If
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With
        End Select


        ' The message picks the top-row wording for -1 and the bottom-row wording for any other
        ' direction.
        If bErr Then
            Select Case nKnd
                Case -1 : MessageDialogs.q0Msg = "最上行"
                Case Else : MessageDialogs.q0Msg = "最下行"
            End Select
            MessageDialogs.q0Msg = "現在行が" & MessageDialogs.q0Msg & "ですので、行移動できません。"
            MessageDialogs.q0Ttl = "■ 行処理 ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        End If

    End Sub

    ''' <summary>
    ''' Fills the detail sheet through the per-kind routines and builds the list of field names for
    ''' the sort and filter combos in MasterControlSheet.
    ''' </summary>
    Private Sub aMas_SetCon()
        '---------------------------------------------------------------------------------------------------------
        '　機能：シート（明細）へのデータ設定
        '---------------------------------------------------------------------------------------------------------

        Dim nRowS As Integer = 0                     '見出し件数
        Dim nColS As Integer = 0                     '列カウンタ
        ' qTtl is sized from n2ColS, so aMas_Prp must already have set it; index 0 is never
        ' filled, and captions start at index 1.
        Dim qTtl() As String = New String(n2ColS + 1) {}

        '-----------------------------------------------------------------------------------------------
        '　▼　シート(マスタ)　（処理区分の設定）
        '-----------------------------------------------------------------------------------------------

        Call SheetHelper.aXta_SetBol(MasterControlSheet, 7, 2, BillingLoader.Local.MasFuzzy)  'あいまい検索
        Call SheetHelper.aXta_SetBol(MasterControlSheet, 1, 3, BillingLoader.Local.MasLearn)  'マスタ学習を行う
        Call SheetHelper.aXta_SetBol(MasterControlSheet, 3, 5, BillingLoader.Local.bMasDel)   'マスタの削除を行う

        '-------------------------------------------------------------------------------------------------
        '　見出し処理
        '-------------------------------------------------------------------------------------------------
        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]
                Call aMas_SetConAao()

                With CustomerMasterSheet                       '【シート(明細)】
                    For nColS = 1 To n2ColS
                        nRowS = nRowS + 1
                        qTtl(nRowS) = .ColumnHeaders(nColS - 1).Caption
                    Next
                End With

            Case 3001 To 3999                       '[伝票明細行]
                Call aMas_SetConAam()

                With DetailMasterSheet                       '【シート(明細)】

                    '見出し複写
                    For nColS = 1 To n2ColS         '列数分ループ
                        ' For slip lines, columns 3 to 16 that are still visible take the hidden
                        ' state of the same column on the detail form. For example, a column
                        ' hidden there is hidden here too and left out of the field list.
                        If (nColS >= 3) AndAlso (nColS <= n2ColS - 1) Then      '指定範囲内の列
                            If Not .Columns(nColS - 1).Hidden Then              '非表示列でない場合
                                .Columns(nColS - 1).Hidden = ScreenRouter.DetailForm.DataSheet.Columns(nColS - 1).Hidden  '明細フォームの状態を設定
                            End If
                        End If
                        ' Only visible columns add a caption, so the slip-line list can be shorter
                        ' than n2ColS, while customer and general lists always hold every column.
                        If Not .Columns(nColS - 1).Hidden Then                  '非表示列でない場合
                            nRowS = nRowS + 1
                            qTtl(nRowS) = .ColumnHeaders(nColS - 1).Caption
                        End If
                    Next
                End With

            Case Else                               '[一般マスタ]
                Call aMas_SetConGen()

                With XtaGen1                        '【シート(明細)】
                    For nColS = 1 To n2ColS
                        nRowS = nRowS + 1
                        qTtl(nRowS) = .ColumnHeaders(nColS - 1).Caption
                    Next
                End With

        End Select

        'タイトル設定
        Call SheetHelper.aXta_FmtTxt(MasterControlSheet, 3, 2, True, 0, False)   'フォーマット設定

        '見出し名一覧をセット
        ReDim Preserve qTtl(nRowS + 1)
        Call SheetHelper.aXta_SetCboA(MasterControlSheet, 1, 1, 1, 2, qTtl, nRowS, False)  '指定列設定

        ' For slip lines both field combos start on entry 3 of the list rather than the first
        ' entry.
        If BillingLoader.Master.nKnd >= 3001 AndAlso BillingLoader.Master.nKnd <= 3999 Then
            '[伝票明細行]で初期表示を第３列にする
            Call SheetHelper.aXta_SetCbo(MasterControlSheet, 1, 1, 3)          '指定行設定
            Call SheetHelper.aXta_SetCbo(MasterControlSheet, 1, 2, 3)          '指定行設定
        End If

    End Sub

    ''' <summary>
    ''' Configures the slip-line sheet for property nKnd - 3000: it hides the columns that property
    ''' does not use, sets number and text formats, pastes the stored rows and, in update mode, adds
    ''' an empty row for new input.
    ''' </summary>
    Private Sub aMas_SetConAam()
        '---------------------------------------------------------------------------------------------------------
        '　機能：［伝票明細行マスタ］シート（明細）へのデータ設定
        '---------------------------------------------------------------------------------------------------------

        Dim nColS As Integer = 0                    '列カウンタ
        Dim nKnd As Integer = 0                     '伝票明細行：区分
        Dim nRowS As Integer = 0                    '行数

        nKnd = BillingLoader.Master.nKnd - 3000     '伝票明細行：区分

        '【シート（明細）】区分に応じて列の非表示調整

        With DetailMasterSheet                               '【シート(明細)】
            .Redraw = False
            nRowS = BillingLoader.Master.nRowS      '行数確定

            ' Column 1 is outside this loop, and columns 2, 3 and 17 have no case, so their hidden
            ' state is left as it is. For property 2, for example, columns 2, 3, 4, 7, 9, 12 and
            ' 17 stay visible, unless aMas_Edi hid one of them.
            For nColS = 2 To n2ColS                 '列数分ループ

                Select Case nColS

                    Case 4
                        Select Case nKnd            '区分
                            Case 6
                                .Columns(nColS - 1).Hidden = True
                        End Select

                    Case 5, 6
                        Select Case nKnd            '区分
                            ' Columns 5 and 6 are shown only for property 1.
                            Case 1
                            Case Else
                                .Columns(nColS - 1).Hidden = True
                        End Select

                    Case 7
                        Select Case nKnd            '区分
                            ' Column 7 is shown for properties 1, 2 and 8, the same properties
                            ' with their own sign handling in the ValueChanged handler.
                            Case 1, 2, 8
                            Case Else
                                .Columns(nColS - 1).Hidden = True
                        End Select

                    Case 8

                        ' Column 8 is emptied over rows 1 to nRowS and then hidden for every
                        ' property; nothing is cleared when there are no rows.
                        If nRowS > 0 Then
                            Call SheetHelper.aXta_Cls(DetailMasterSheet, nColS, 1, nColS, nRowS, False)
                        End If

                        .Columns(nColS - 1).Hidden = True

                    Case 9
                        Select Case nKnd            '区分
                            Case 6, 9
                                .Columns(nColS - 1).Hidden = True
                        End Select

                    Case 12
                        Select Case nKnd            '区分
                            Case 6
                                .Columns(nColS - 1).Hidden = True
                        End Select

                    ' These columns are shown only for property 1; every other property hides all
                    ' six.
                    Case 10, 11, 13, 14, 15, 16
                        Select Case nKnd            '区分
                            Case 1
                            Case Else
                                .Columns(nColS - 1).Hidden = True
                        End Select

                End Select

            Next

            '行がある場合、背景色を設定
            If nRowS > 0 Then

                ' Row colours are applied only when rows exist, because a range from row 1 to row
                ' 0 has no rows.
                Call aMas_AamBakClr(BillingLoader.Master.Price, nKnd, 1, nRowS)

            End If

            '数値列のフォーマット設定
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 5, -1, True, BillingLoader.Header.bAamSuu1Cma, AppStartup.KetaQuantity, BillingLoader.Header.nAamSuu1Kta - 1, AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 7, -1, True, BillingLoader.Header.bAamTnkCma, AppStartup.KetaQuantity, BillingLoader.Header.nAamTnkKta - 1, AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 8, -1, True, BillingLoader.Header.bAamKinCma, AppStartup.KetaAmount, BillingLoader.Header.nAamKinKta - 1, AppStartup.KetaAmountLimit * -1, AppStartup.KetaAmountLimit, False, True, False, 1)
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 10, -1, True, BillingLoader.Header.bAamSuu2Cma, AppStartup.KetaQuantity, BillingLoader.Header.nAamSuu2Kta - 1, AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 14, -1, True, BillingLoader.Header.bAamTax2Cma, AppStartup.KetaQuantity, BillingLoader.Header.nAamTax2Kta - 1, AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 15, -1, True, BillingLoader.Header.bAamHyoCma, AppStartup.KetaQuantity, BillingLoader.Header.nAamHyoKta - 1, AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            Call SheetHelper.aXta_FmtNum(DetailMasterSheet, 16, -1, True, BillingLoader.Header.bAamGenTCma, AppStartup.KetaQuantity, BillingLoader.Header.nAamGenTKta - 1, AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)

            ' Text formats with their input-method flags are applied only in update mode, because
            ' reference mode does not edit.
            Select Case BillingLoader.Master.Price
                Case 3                          '更新の場合
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 3, -1, BillingLoader.Header.bAamHin1Ime, 60, False)
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 4, -1, BillingLoader.Header.bAamHin2Ime, 60, False)
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 6, -1, BillingLoader.Header.bAamTni1Ime, 60, False)
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 9, -1, BillingLoader.Header.bAamTekIme, 60, False)
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 11, -1, BillingLoader.Header.bAamTni2Ime, 60, False)
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 12, -1, BillingLoader.Header.bAamOboeIme, 60, False)
                    Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, n2ColS, -1, True, 60, False)              '最終列

                    ' Kind 3006 gives column 3 the value 100 instead of the 60 set just above.
                    If BillingLoader.Master.nKnd = 3006 Then
                        Call SheetHelper.aXta_FmtTxt(DetailMasterSheet, 3, -1, BillingLoader.Header.bAamHin1Ime, 100, False)
                    End If
            End Select

            ' The stored rows are pasted only after formats and hidden states are in place, so the
            ' pasted values take the column formats.
            Call SheetHelper.aXta_SetClpSpd(DetailMasterSheet, BillingLoader.Master.qClpAll, False)

            ' The extra empty row comes from aMas_RowAdd, which checks the limit on the sheet's
            ' own count, formats the row and moves to its column 3. Unlike aMas_Row, it does not
            ' set b2Chg, so this row alone never marks the form as changed.
            If BillingLoader.Master.Price = 3 Then
                If nRowS < AppConfig.o1Max.nMasS Then
                    nRowS += 1
                    Call aMas_RowAdd()
                End If
            End If
            .Redraw = True
        End With

    End Sub

    Private Sub aMas_SetConAao()
        '---------------------------------------------------------------------------------------------------------
        '　機能：［顧客マスタ］シート（明細）へのデータ設定
        '---------------------------------------------------------------------------------------------------------

        Dim bIme As Boolean = False                 '（引数）ＩＭＥ制御
        Dim nNum As Integer = 0                     '列カウンタ

        With CustomerMasterSheet                               '【シート(明細)】

            .Redraw = False

            ' In update mode, columns 1, 2 and 9 take their input-method flag from the header
            ' settings, columns 10 and 11 turn it off, and every other column turns it on.
            If BillingLoader.Master.Price = 3 Then
                For nNum = 1 To n2ColS

                    Select Case nNum

                        Case 1 : bIme = BillingLoader.Header.bAaoNbrIme     'ＩＭＥ
                        Case 9 : bIme = BillingLoader.Header.bAaoTelIme     'ＩＭＥ
                        Case 2 : bIme = BillingLoader.Header.bAaoZipIme     'ＩＭＥ
                        Case 10, 11 : bIme = False

                        Case Else : bIme = True

                    End Select

                    'シート（明細）列毎の文字列フォーマットを設定
                    Call SheetHelper.aXta_FmtTxt(CustomerMasterSheet, nNum, -1, bIme, 60, False)

                Next

            End If


            Call SheetHelper.aXta_SetClpSpd(CustomerMasterSheet, BillingLoader.Master.qClpAll, False)

            ' In update mode a blank row is appended while the stored count is below the maximum,
            ' and the cursor goes to column 1 of the last row, ready for a new entry.
            If BillingLoader.Master.Price = 3 Then
                If BillingLoader.Master.nRowS < AppConfig.o1Max.nMasS Then
                    .MaxRows += 1
                End If
                Call SheetHelper.aXta_Mve(CustomerMasterSheet, 1, .MaxRows)
            End If
            .Redraw = True
        End With

    End Sub

    Private Sub aMas_SetConGen()
        '---------------------------------------------------------------------------------------------------------
        '　機能：［一般マスタ］シート（明細）へのデータ設定
        '---------------------------------------------------------------------------------------------------------

        With XtaGen1                                '【シート(明細)】

            .Redraw = False
            ' The single data column's caption comes from the caller's Header text, so the general
            ' sheet has no fixed caption.
            .ColumnHeaders(0).Caption = BillingLoader.Master.Header

            If BillingLoader.Master.Price = 3 Then

                'シート（明細）列毎の文字列フォーマットを設定
                Call SheetHelper.aXta_FmtTxt(XtaGen1, 1, -1, BillingLoader.Master.ImeEnabled, BillingLoader.Master.nLen, False)  'ＩＭＥ
                Call SheetHelper.aXta_FmtTxt(XtaGen1, 2, -1, True, 60, False)

                Select Case BillingLoader.Master.nKnd
                    ' Kinds from 4000 to 4000 plus nAarOneRowS reformat column 1 with 100 in place
                    ' of nLen.
                    Case 4000 To 4000 + AppConfig.o1Max.nAarOneRowS
                        Call SheetHelper.aXta_FmtTxt(XtaGen1, 1, -1, BillingLoader.Master.ImeEnabled, 100, False)
                End Select
            End If

            Call SheetHelper.aXta_SetClpSpd(XtaGen1, BillingLoader.Master.qClpAll, False)

            ' Same trailing blank row and cursor placement as the customer master.
            If BillingLoader.Master.Price = 3 Then
                If BillingLoader.Master.nRowS < AppConfig.o1Max.nMasS Then
                    .MaxRows += 1
                End If
                Call SheetHelper.aXta_Mve(XtaGen1, 1, .MaxRows)
            End If

            .Redraw = True
        End With

    End Sub

    ''' <summary>
    ''' Stores the chosen entry in BillingLoader.Master.qSel: columns 1 to 12 for customer,
    ''' columns 2 to 16 for slip line, and column 1 text for general. When the learning flag is on
    ''' and its cell is enabled, the chosen row is also moved to the top and the list is saved
    ''' without a message.
    ''' </summary>
    Private Sub aMas_SetDat()
        '--------------------------------------------------------------------------------------------------------
        '　機能：決定処理（選択データの退避）
        '　引数：なし
        '--------------------------------------------------------------------------------------------------------

        Dim bFzy As Boolean = False                 'マスタ学習を行うか
        Dim nHitRow As Integer = 0                  '選択行
        Dim qSel As String = ""                     '選択行データ

        'マスタ学習する場合、選択行を先頭に移動して保存してから戻る

        bFzy = SheetHelper.bXta_Get(MasterControlSheet, 1, 3)     '学習OK？

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                With CustomerMasterSheet                       '【シート(明細)】

                    .Redraw = False
                    nHitRow = .ActivePosition.Row + 1
                    ' Customer selection returns columns 1 to 12, leaving out the last column.
                    BillingLoader.Master.qSel = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, nHitRow, n2ColS - 1, nHitRow, 1)    'クリップボード設定

                    '選択行を先頭に移動
                    If bFzy Then
                        ' The learning cell must also be enabled; it is disabled when the category
                        ' is -1 or after a filter run.
                        MasterControlSheet.CellPosition = New Position(0, 2)
                        If MasterControlSheet.CellEnabled Then
                            qSel = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, nHitRow, n2ColS, nHitRow, 1)   'クリップボード設定
                            ' The chosen row is removed and reinserted at the top with its full
                            ' text; choosing row 7 makes it row 1 and moves rows 1 to 6 down by
                            ' one.
                            .RemoveRow(nHitRow - 1)
                            .InsertRow(0)
                            Call SheetHelper.aXta_SetClpFlx(CustomerMasterSheet, 1, 1, n2ColS, 1, qSel, 1, False)     '画面更新
                            ' The reordered list is saved at once without a message, which also
                            ' rewrites BillingLoader.Master.qClpAll and nRowS.
                            Call aMas_Sve(False)                    '非表示にて保存処理実行
                        End If
                    End If

                End With

            Case 3001 To 3999                       '伝票明細行マスタ

                With DetailMasterSheet

                    .Redraw = False

                    '特定ユーザー：選択行をまとめて取得・設定
                    If AppStartup.CustomerName = "株式会社サンプル商店" Then
                        ' This branch returns every selected row. ZSelStart counts them, and
                        ' qSel holds their texts end to end in sheet order. No learning move
                        ' is done on this path.
                        BillingLoader.Master.ZSelStart = 0
                        BillingLoader.Master.qSel = ""
                        ' Every row is checked, so, for example, selected rows 2 and 5 give
                        ' ZSelStart 2 and qSel with row 2's text followed by row 5's. No selected
                        ' row leaves qSel empty and ZSelStart 0.
                        For nHitRow = 1 To DetailMasterSheet.MaxRows
                            If DetailMasterSheet.Rows(nHitRow - 1).Selected Then
                                BillingLoader.Master.ZSelStart = BillingLoader.Master.ZSelStart + 1
                                BillingLoader.Master.qSel = BillingLoader.Master.qSel & SheetHelper.qXta_Clp(DetailMasterSheet, 2, nHitRow, n2ColS - 1, nHitRow, 1)
                            End If
                        Next
                    Else
                        nHitRow = .ActivePosition.Row + 1
                        ' Slip-line selection returns columns 2 to 16, so the category column and
                        ' the last column are never part of qSel.
                        BillingLoader.Master.qSel = SheetHelper.qXta_Clp(DetailMasterSheet, 2, nHitRow, n2ColS - 1, nHitRow, 1)    'クリップボード設定

                        '選択行を先頭に移動
                        If bFzy Then
                            MasterControlSheet.CellPosition = New Position(0, 2)
                            If MasterControlSheet.CellEnabled Then
                                qSel = SheetHelper.qXta_Clp(DetailMasterSheet, 1, nHitRow, n2ColS, nHitRow, 1)   'クリップボード設定
                                .RemoveRow(nHitRow - 1)
                                .InsertRow(0)
                                Call SheetHelper.aXta_SetClpFlx(DetailMasterSheet, 1, 1, n2ColS, 1, qSel, 1, False)     '画面更新
                                Call aMas_Sve(False)                    '非表示にて保存処理実行
                            End If
                        End If
                    End If

                End With


            Case Else


                With XtaGen1                        '【シート(明細)】

                    .Redraw = False
                    nHitRow = .ActivePosition.Row + 1

                    'データ領域
                    BillingLoader.Master.qSel = SheetHelper.qXta_Get(XtaGen1, 1, nHitRow, 1, False)  'クリップボード設定

                    '選択行を先頭に移動
                    If bFzy Then
                        MasterControlSheet.CellPosition = New Position(0, 2)
                        If MasterControlSheet.CellEnabled Then
                            qSel = SheetHelper.qXta_Clp(XtaGen1, 1, nHitRow, n2ColS, nHitRow, 1)   'クリップボード設定
                            .RemoveRow(nHitRow - 1)
                            .InsertRow(0)
                            Call SheetHelper.aXta_SetClpFlx(XtaGen1, 1, 1, n2ColS, 1, qSel, 1, False)     '画面更新
                            Call aMas_Sve(False)                    '非表示にて保存処理実行
                        End If
                    End If

                End With

        End Select

        '----------------------------------------------------------------------------------------
        '　▼　入出力項目の退避
        '----------------------------------------------------------------------------------------

        BillingLoader.Master.bEnt = True                                     '決定フラグON
        ' The control-sheet flags are written back to the local settings only here, so changes to
        ' them are lost when the form is closed without Enter.
        BillingLoader.Local.MasFuzzy = SheetHelper.bXta_Get(MasterControlSheet, 7, 2)       'マスタあいまい検索
        BillingLoader.Local.MasLearn = SheetHelper.bXta_Get(MasterControlSheet, 1, 3)       'マスタ学習を行う
        BillingLoader.Local.bMasDel = SheetHelper.bXta_Get(MasterControlSheet, 3, 5)        'マスタの削除を行う

    End Sub

    Private Sub aMas_Srt(ByVal nOdr As Integer)
        '--------------------------------------------------------------------------------------------------------
        '　機能：並び替え実行処理
        '　引数：nOdr = (I)順（1=昇順 2=降順）
        '--------------------------------------------------------------------------------------------------------

        Dim nFld As Integer = 0                     'フィールド番号
        Dim qFld As String = ""                     'フィールド名

        ' The sort field is the name in MasterControlSheet row 1, column 1. A name that matches no
        ' caption does nothing.
        qFld = SheetHelper.qXta_Get(MasterControlSheet, 1, 1, 1, False)   'フィールド見出し

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                nFld = nMas_Fld(CustomerMasterSheet, qFld)     'フィールド番号を求める
                If nFld = 0 Then Exit Sub
                Call SheetHelper.aXta_Srt(CustomerMasterSheet, nFld, nOdr)
                CustomerMasterSheet.Focus()                    'フォーカスセット

            Case 3001 To 3999                       '[伝票明細行]

                nFld = nMas_Fld(DetailMasterSheet, qFld)     'フィールド番号を求める
                If nFld = 0 Then Exit Sub
                Call SheetHelper.aXta_Srt(DetailMasterSheet, nFld, nOdr)
                DetailMasterSheet.Focus()                    'フォーカスセット

            Case Else                               '[一般マスタ]

                nFld = nMas_Fld(XtaGen1, qFld)      'フィールド番号を求める
                If nFld = 0 Then Exit Sub
                Call SheetHelper.aXta_Srt(XtaGen1, nFld, nOdr)
                XtaGen1.Focus()                     'フォーカスセット

        End Select

        ' Only update mode marks the order as unsaved; in reference mode a sort just changes the
        ' view.
        If BillingLoader.Master.Price = 3 Then b2Chg = True

    End Sub

    Private Sub aMas_Sve(ByVal bMsg As Boolean)
        '----------------------------------------------------------------------------------------------------------
        '　機能：（マスタ）保存処理
        '　引数：bMsg = (I)完了メッセージを出す場合True
        '----------------------------------------------------------------------------------------------------------

        Dim qMsg As String = ""                     'メッセージ保持

        '-----------------------------------------------------------------------------------------------
        '　▼　メッセージ出力
        '-----------------------------------------------------------------------------------------------

        With BottomLabel
            ' The current footer text is kept and restored at the end, so the progress text never
            ' replaces the mode prompt for good.
            qMsg = .Text
            .Text = "現在、保存（マスタ学習）中です… （データ量により、長時間になる場合があります）"
        End With
        With Me
            .Cursor = Cursors.WaitCursor
            ' Refresh paints the new footer and wait cursor before the save work begins.
            .Refresh()
        End With

        '-------------------------------------------------------------------------------------------------
        '　▼　処理構造体へのセット処理
        '-------------------------------------------------------------------------------------------------

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]

                '行の調整を行う
                BillingLoader.Master.nRowS = CustomerMasterSheet.MaxRows

                If BillingLoader.Master.Price = 3 Then
                    BillingLoader.Master.nRowS = nMas_AaoRowS()
                End If

                ' The whole table, columns 1 to n2ColS over the counted rows, becomes the new
                ' qClpAll that SaveFile writes and that a later filter clear restores from.
                BillingLoader.Master.qClpAll = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, 1, n2ColS, BillingLoader.Master.nRowS, 1)

            Case 3001 To 3999                       '伝票明細行マスタ

                '行の調整を行う
                BillingLoader.Master.nRowS = DetailMasterSheet.MaxRows

                If BillingLoader.Master.Price = 3 Then
                    BillingLoader.Master.nRowS = nMas_AamRowS()
                End If

                BillingLoader.Master.qClpAll = SheetHelper.qXta_Clp(DetailMasterSheet, 1, 1, n2ColS, BillingLoader.Master.nRowS, 1)

            Case Else                               '[一般マスタ]

                BillingLoader.Master.nRowS = XtaGen1.MaxRows

                If BillingLoader.Master.Price = 3 Then
                    BillingLoader.Master.nRowS = nMas_GenRowS()

                End If
                BillingLoader.Master.qClpAll = SheetHelper.qXta_Clp(XtaGen1, 1, 1, n2ColS, BillingLoader.Master.nRowS, 1)

        End Select

        '-------------------------------------------------------------------------------------------------
        '　▼　保存処理・学習
        '-------------------------------------------------------------------------------------------------
        If BillingLoader.SaveFile("mas", "") Then   '保存処理成功の場合

            b2Chg = False
            If bMsg Then
                ' The completion message needs both the caller's bMsg and the local DialogFinished
                ' setting.
                If BillingLoader.Local.DialogFinished Then
                    MessageDialogs.q0Msg = "マスタ保存いたしました。"
                    MessageDialogs.q0Ttl = "■ マスタ保存 ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
                End If
            End If

        End If

        BottomLabel.Text = qMsg
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub aMas_Utl(ByVal qKnd As String)
        '----------------------------------------------------------------------------------------------------------
        '　機能：外部機能（整理・インポート・エクスポート）
        '　引数：qKnd  = (I)区分
        '----------------------------------------------------------------------------------------------------------

        Select Case qKnd
            Case "整理" : Call aMas_UtlArg()            '整理
            Case "インポート" : Call aMas_UtlImp()      'インポート
            Case "エクスポート" : Call aMas_UtlExp()    'エクスポート
        End Select

    End Sub

    ''' <summary>
    ''' Deletes blank rows and rows equal to the last kept row, in the current order. The
    ''' previous-row text is not updated by a blank row, so A, A, blank, A, B reduces to A, B, and
    ''' duplicates separated only by blanks merge as well.
    ''' </summary>
    Private Sub aMas_UtlArg()
        '----------------------------------------------------------------------------------------------------------
        '　機能：整理
        '　備考：連続する同一データは一つに、空白データは削除する
        '----------------------------------------------------------------------------------------------------------

        Dim bSlct() As Boolean                          '削除判定 True = 削除する
        Dim nCanD As Integer = 0                        '同一データ数
        Dim nCanZ As Integer = 0                        '空白データ数
        Dim nRowS As Integer = 0                        '行カウンタ
        Dim nMaxRow As Integer = 0                      'シートの最大行数を保持する
        Dim qCl00 As String = ""                        '現在行の文字列
        Dim qCl1 As String = ""                         '空白行の文字列
        Dim qCl0 As String = ""                         '前行の文字列
        Dim qMsg As String = ""                         '実行前メッセージ

        '-----------------------------------------------------------------------------------------------
        '　▼　メッセージ出力
        '-----------------------------------------------------------------------------------------------

        'メッセージ
        MessageDialogs.q0Msg = "現在の表示順で、連続する同一データを一つに整理し、空白データを削除します。" & vbCrLf & vbCrLf & _
                "整理を実行してよろしいですか？"
        MessageDialogs.q0Ttl = "■ 整理 ■"
        ' Nothing changes unless n_MsgBox returns 1.
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub

        With BottomLabel                            'メッセージ出力
            qMsg = .Text
            .Text = "現在、整理処理中です…"
        End With
        With Me
            .Cursor = Cursors.WaitCursor            'カーソルを待機中にする
            .Refresh()
        End With

        '-----------------------------------------------------------------------------------------------
        '　▼　対象行取得
        '-----------------------------------------------------------------------------------------------

        Select Case BillingLoader.Master.nKnd       'マスタ

            Case 2000                               '[顧客マスタ]

                With CustomerMasterSheet
                    .Redraw = False                             'データ取得用（再表示：しない）
                    nMaxRow = .MaxRows                          '行数を保持
                    ReDim bSlct(nMaxRow + 1)                    '削除判定（行数分を確保)

                    ' A temporary extra row gives the clip text of an empty row, used as the blank
                    ' template; the count is restored straight after.
                    .MaxRows += 1                               '行数を一行増やし、空白行のデータを取得する
                    qCl1 = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, nMaxRow + 1, n2ColS, nMaxRow + 1, 1)
                    .MaxRows -= 1                               '行数を戻す

                    For nRowS = 1 To nMaxRow
                        qCl00 = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, nRowS, n2ColS, nRowS, 1)      '現在行データを保持する
                        ' The blank test comes before the duplicate test, so a blank row is
                        ' counted as blank even when the row before it was blank too.
                        Select Case qCl00

                            Case qCl1                                               '空白行と一致している場合
                                nCanZ = nCanZ + 1                                   '空白データ件数をカウントアップ
                                bSlct(nRowS) = True

                            Case qCl0                                               '前行と一致している場合
                                nCanD = nCanD + 1                                   '同一データ件数をカウントアップ
                                bSlct(nRowS) = True

                            Case Else
                                qCl0 = qCl00                                        '前行文字列を更新

                        End Select
                    Next
                    ' Deletion runs from the bottom up, so removing a row never shifts the index
                    ' of a row still waiting to be removed.
                    For nRowS = nMaxRow To 1 Step -1                                '行数分ループ

                        If bSlct(nRowS) Then .RemoveRow(nRowS - 1)                  '行削除

                    Next
                    ' The count drops by the total removed, but never below one row.
                    .MaxRows -= (nCanD + nCanZ)                                     '行数の修正
                    If .MaxRows <= 0 Then .MaxRows = 1

                    .SetBorder(New Range(0, 0, n2ColS - 1, .MaxRows - 1), New BorderLine(Color.DarkGray, CType(7, BorderLineStyle)), CType(63, Borders))   '罫線再現
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With


            Case 3001 To 3999                       '[伝票明細行マスタ]

                With DetailMasterSheet
                    .Redraw = False                             'データ取得用（再表示：しない）
                    nMaxRow = .MaxRows                          '行数を保持
                    ReDim bSlct(nMaxRow + 1)                    '削除判定（行数分を確保)
                    .MaxRows += 1                               '行数を一行増やし、空白行のデータを取得する
                    ' The slip-line template row is given the defaults first, so rows that hold
                    ' only category, property and placeholder match it and are removed as blank.
                    Call aMas_AamFmt(nMaxRow + 1, False)        '追加行の初期設定
                    qCl1 = SheetHelper.qXta_Clp(DetailMasterSheet, 1, nMaxRow + 1, n2ColS, nMaxRow + 1, 1)
                    .MaxRows -= 1                               '行数を戻す

                    For nRowS = 1 To nMaxRow
                        qCl00 = SheetHelper.qXta_Clp(DetailMasterSheet, 1, nRowS, n2ColS, nRowS, 1)      '現在行データを保持する
                        Select Case qCl00
                            Case qCl1                                               '空白行と一致している場合
                                nCanZ = nCanZ + 1                                   '空白データ件数をカウントアップ
                                bSlct(nRowS) = True
                            Case qCl0                                               '前行と一致している場合
                                nCanD = nCanD + 1                                   '同一データ件数をカウントアップ
                                bSlct(nRowS) = True
                            Case Else
                                qCl0 = qCl00                                        '前行文字列を更新
                        End Select
                    Next
                    For nRowS = nMaxRow To 1 Step -1                                '行数分ループ

                        If bSlct(nRowS) Then .RemoveRow(nRowS - 1)                  '行削除

                    Next
                    .MaxRows -= (nCanD + nCanZ)                                     '行数の修正
                    ' An empty result leaves one slip-line row, which is refilled with defaults.
                    If .MaxRows <= 0 Then
                        .MaxRows = 1
                        Call aMas_AamFmt(1, False)  '追加行の初期設定
                    End If
                    .SetBorder(New Range(0, 0, n2ColS - 1, .MaxRows - 1), New BorderLine(Color.DarkGray, CType(7, BorderLineStyle)), CType(63, Borders))   '罫線再現
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With


            Case Else                               '[一般マスタ]

                With XtaGen1
                    .Redraw = False                             'データ取得用（再表示：しない）
                    nMaxRow = .MaxRows                          '行数を保持
                    ReDim bSlct(nMaxRow + 1)                    '削除判定（行数分を確保)

                    .MaxRows += 1                               '行数を一行増やし、空白行のデータを取得する
                    qCl1 = SheetHelper.qXta_Clp(XtaGen1, 1, nMaxRow + 1, n2ColS, nMaxRow + 1, 1)
                    .MaxRows -= 1                               '行数を戻す

                    For nRowS = 1 To nMaxRow
                        qCl00 = SheetHelper.qXta_Clp(XtaGen1, 1, nRowS, n2ColS, nRowS, 1)       '現在行データを保持する
                        Select Case qCl00
                            Case qCl1                                               '空白行と一致している場合
                                nCanZ = nCanZ + 1                                   '空白データ件数をカウントアップ
                                bSlct(nRowS) = True
                            Case qCl0                                               '前行と一致している場合
                                nCanD = nCanD + 1                                   '同一データ件数をカウントアップ
                                bSlct(nRowS) = True
                            Case Else
                                qCl0 = qCl00                                        '前行文字列を更新
                        End Select
                    Next
                    For nRowS = nMaxRow To 1 Step -1                                '行数分ループ

                        If bSlct(nRowS) Then .RemoveRow(nRowS - 1)                  '行削除

                    Next
                    .MaxRows -= (nCanD + nCanZ)                                     '行数の修正
                    If .MaxRows <= 0 Then .MaxRows = 1
                    .SetBorder(New Range(0, 0, n2ColS - 1, .MaxRows - 1), New BorderLine(Color.DarkGray, CType(7, BorderLineStyle)), CType(63, Borders))   '罫線再現
                    .Focus()                        'カーソル移動
                    .Redraw = True                  '再表示
                End With

        End Select
        BottomLabel.Text = qMsg
        Me.Cursor = Cursors.Default


        '----------------------------------------------------------------------------------------------------------
        '　▼　完了メッセージ
        '----------------------------------------------------------------------------------------------------------
        MessageDialogs.q0Msg = "整理処理を完了しました。" & vbCrLf & vbCrLf & _
                "●同一データ数： " & nCanD.ToString & vbCrLf & _
                "●空白データ数： " & nCanZ.ToString
        MessageDialogs.q0Ttl = "■ 整理 ■"
        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        ' The table counts as changed after a tidy even when no row was removed.
        b2Chg = True

    End Sub

    Private Sub aMas_UtlExp()
        '----------------------------------------------------------------------------------------------------------
        '　機能：エクスポート処理
        '　備考：現在表示されているシートの内容をテキストファイルに書き込む
        '----------------------------------------------------------------------------------------------------------

        Dim bExp As Boolean = False
        Dim nRet As Integer = 0                     'エラー番号保持
        Dim qClp As String = ""                     '出力文字列保持用
        Dim qRet As String = ""                     'エラー情報保持用
        Dim qMrkDat As String = ""                  'データの囲み文字指定
        Dim qMrkFld As String = ""                  'フィールドの区切文字指定
        Dim qMsg As String = ""                     'メッセージ保持

        ' The dialog settings are reset, then Kind selects the export variant for this master and
        ' nRowEnd defaults to the last sheet row. The dio1 screen reports back through IsEntered,
        ' the row range and the file path.
        Call AppConfig.ResetDialog()                'データ入出力項目の初期化

        Select Case BillingLoader.Master.nKnd       'マスタの種類の設定

            Case 2000                               '[顧客マスタ]

                AppConfig.DialogData.Kind = 64
                AppConfig.DialogData.nRowEnd = CustomerMasterSheet.MaxRows

            Case 3001 To 3999                       '伝票明細行

                AppConfig.DialogData.Kind = 66
                AppConfig.DialogData.nRowEnd = DetailMasterSheet.MaxRows

            Case Else                               '一般マスタ

                AppConfig.DialogData.Kind = 62
                AppConfig.DialogData.nRowEnd = XtaGen1.MaxRows

        End Select

        Call ScreenRouter.ShowScreen("dio1", "")    'ファイルを開く

        ' Leaving the dialog without entering exits before the footer or cursor has been changed,
        ' so nothing needs restoring.
        If Not AppConfig.DialogData.IsEntered Then
            Exit Sub
        End If

        '----------------------------------------------------------------------------------------------------------
        '　▼　出力文字列作成
        '----------------------------------------------------------------------------------------------------------

        With BottomLabel                            'メッセージ出力
            qMsg = .Text
            .Text = "現在、エクスポート処理中です…"
        End With
        With Me
            .Cursor = Cursors.WaitCursor            'カーソルを待機中にする
            .Refresh()
        End With

        'フィールドの区切文字
        Select Case BillingLoader.Local.MarkFieldIndex
            Case 2 : qMrkFld = ","                  'コンマ
            Case 3 : qMrkFld = ";"                  'セミコロン
            Case 4 : qMrkFld = " "                  '半角スペース
            Case 5 : qMrkFld = "　"                 '全角スペース
            Case Else : qMrkFld = vbTab.ToString    'それ以外（タブ＝初期値）
        End Select

        'データの囲み文字
        Select Case BillingLoader.Local.MarkDataIndex
            Case 2 : qMrkDat = """"                 'ダブルクォーテーション
            Case 3 : qMrkDat = "'"                  'シングルクォーテーション
            Case Else : qMrkDat = ""
        End Select

        Select Case BillingLoader.Master.nKnd

            Case 2000                               '[顧客マスタ]
                bExp = bMas_UtlExpAao(qMrkFld, qMrkDat, qClp, nRet, qRet)

            Case 3001 To 3999                       '[伝票明細行]

                bExp = bMas_UtlExpAam(qMrkFld, qMrkDat, qClp, nRet, qRet)

            Case Else                               '[一般マスタ]

                bExp = bMas_UtlExpGen(qMrkFld, qMrkDat, qClp, nRet, qRet)

        End Select

        ' If building the text fails, the builder's error number and description are shown, and
        ' nothing is written.
        If Not bExp Then
            '出力文字列の作成に失敗した場合
            My.Forms.ErrorDialogs.a_ErrDsp(nRet, "エクスポートエラー", qRet)
            GoTo aExp_Exit
        End If

        '----------------------------------------------------------------------------------------------------------
        '　▼　出力
        '----------------------------------------------------------------------------------------------------------

        While True
            Try
                Using cSysDio As New StreamWriter(BillingLoader.Local.FilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    cSysDio.Write(qClp)
                End Using
            Catch ex As Exception
                ' Inside a Catch block the Err object describes the caught exception, which
                ' supplies the number and text for the retry question.
                With Err()
                    If Not My.Forms.ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) Then
                        GoTo aExp_Exit
                    End If
                End With
                Continue While
            End Try
            Exit While
        End While

        MessageDialogs.q0Msg = "エクスポート処理を完了しました。"
        MessageDialogs.q0Ttl = "■ エクスポート ■"
        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)

' Every path after the dialog ends here, so the footer text and cursor are always restored.
aExp_Exit:
        BottomLabel.Text = qMsg
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub aMas_UtlImp()
        '----------------------------------------------------------------------------------------------------------
        '　機能：インポート処理
        '　備考：テキストファイルの内容を現在表示されているシートに読み込む
        '----------------------------------------------------------------------------------------------------------

        Dim qMsg As String = ""                     'メッセージ保持

        'データ入出力項目の初期化
        Call AppConfig.ResetDialog()
        ' Import uses its own Kind for each master, one less than the matching export Kind.
        Select Case BillingLoader.Master.nKnd       'マスタの種類の設定

            Case 2000                               '[顧客マスタ]

                AppConfig.DialogData.Kind = 63

            Case 3001 To 3999                       '伝票明細行

                AppConfig.DialogData.Kind = 65

            Case Else                               '一般マスタ

                AppConfig.DialogData.Kind = 61

        End Select

        Call ScreenRouter.ShowScreen("dio1", "")    'ファイルを開く

        If Not AppConfig.DialogData.IsEntered Then
            Exit Sub
        End If

        With BottomLabel                            'メッセージ出力
            qMsg = .Text
            .Text = "現在、インポート処理中です… （書式調整等がありますので、長時間になる場合があります）"
        End With
        With Me
            .Cursor = Cursors.WaitCursor            'カーソルを待機中にする
            .Refresh()
        End With

        Select Case BillingLoader.Master.nKnd       'マスタの種類

            Case 2000                               '[顧客マスタ]

                ' A failed import jumps past the change flag and the completion message, leaving
                ' b2Chg as it was.
                If Not bMas_UtlImpAao() Then GoTo aImp_Exit

            Case 3001 To 3999                       '伝票明細行

                If Not bMas_UtlImpAam() Then GoTo aImp_Exit

            Case Else                               '一般マスタ

                If Not bMas_UtlImpGen() Then GoTo aImp_Exit

        End Select

        b2Chg = True
        MessageDialogs.q0Msg = "インポート処理を完了しました。"
        MessageDialogs.q0Ttl = "■ インポート ■"
        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)

aImp_Exit:
        BottomLabel.Text = qMsg
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds slip-line export text from visible columns 3 to 17, one line per row from nRowStt to
    ''' nRowEnd, each field wrapped in qMrkdat and separated by qMrkFld. With bExpHed on, a caption
    ''' line comes first.
    ''' </summary>
    Private Function bMas_UtlExpAam(ByVal qMrkFld As String, ByVal qMrkdat As String, _
                                    ByRef qRetClp As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '-------------------------------------------------------------------------------------------------------------
        '  qMrkFld = (I)フィールドの区切文字
        '  qMrkdat = (I)データの囲み文字
        '  qRetClp = (O)出力データ
        '  nRetErr = (O)エラー番号
        '  qRetErr = (O)エラー情報
        '------------------------------------------------------------------------------------------------------------
        Dim bFst As Boolean = False                 '初回判定：True=先頭列
        Dim bHed As Boolean = False                 'True:見出しを出力する
        Dim bClm() As Boolean                       '出力対象列
        Dim bRet As Boolean = False                 '（戻り）True=出力データ作成成功
        Dim nCol As Integer = 0                     '列
        Dim nRow As Integer = 0                     '行

        Dim sClp As StringBuilder                   '出力データ保持

        Dim qClp0 As String = ""                    'データ行
        Dim qClp1 As String = ""                    '見出し行
        Dim qField As String = ""                   'セルデータ

        'ファイルを書き出すためのStringBuilderを生成
        sClp = New System.Text.StringBuilder()

        If BillingLoader.Local.bExpHed Then bHed = True

        '-----------------------------------------------------------------------------------------------------
        '　▼　出力項目チェック（シート）
        '-----------------------------------------------------------------------------------------------------
        With DetailMasterSheet                               '【シート(明細)】

            .Focus()

            ReDim bClm(n2ColS + 1)                  '出力対象列を確保

            ' Columns 1 and 2 are never exported; the import side rebuilds them from the category
            ' and property of the open master.
            For nCol = 3 To n2ColS                  '列数分ループ

                If Not .Columns(nCol - 1).Hidden Then
                    bClm(nCol) = True
                End If
            Next

            '----------------------------------------------------------------------------------------------------
            '　▼　出力（エクスポート）文字列を作成する。
            '----------------------------------------------------------------------------------------------------

            Try

                For nRow = AppConfig.DialogData.nRowStt To AppConfig.DialogData.nRowEnd
                    bFst = True
                    qClp0 = ""

                    For nCol = 3 To n2ColS
                        If bClm(nCol) Then
                            If bFst Then
                                bFst = False
                            Else
                                qClp1 += qMrkFld
                                qClp0 += qMrkFld
                            End If
                            '見出しを書き込む
                            If bHed Then qClp1 = qClp1 & qMrkdat & .ColumnHeaders(nCol - 1).Caption & qMrkdat

                            '列出力
                            .CellPosition = New Position(nCol - 1, nRow - 1)
                            qField = .CellText
                            Select Case nCol
                                Case 5, 7, 10, 14, 15, 16
                                    ' With comma removal on, a numeric field such as 1,200 is
                                    ' written as 1200.
                                    If BillingLoader.Local.bDelCma Then     '区切カンマ削除の場合
                                        qField = MessageDialogs.q_StrRpl(qField, ",", "", 0)
                                    End If
                            End Select
                            qClp0 = qClp0 & qMrkdat & qField & qMrkdat
                        End If
                    Next

                    ' The header line is appended once, before the first data line, and bHed is
                    ' then cleared so later rows add only data.
                    If bHed Then
                        qClp1 += vbCrLf
                        sClp.Append(qClp1)
                        bHed = False

                    End If
                    qClp0 += vbCrLf
                    sClp.Append(qClp0)
                Next
                qRetClp = sClp.ToString

            Catch ex As Exception
                ' On failure the error number and text are returned, bRet stays False and qRetClp
                ' is not assigned.
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                GoTo aErr
            End Try

        End With

        'エラーが無い場合はTRUE
        bRet = True

aErr:
        '-----------------------------------------------------------------------------------------------------
        '　▼　終了処理
        '-----------------------------------------------------------------------------------------------------

        bMas_UtlExpAam = bRet

    End Function

    ''' <summary>
    ''' Customer export: every column from 1 to n2ColS, hidden or not, with no comma stripping; the
    ''' layout otherwise matches the slip-line export.
    ''' </summary>
    Private Function bMas_UtlExpAao(ByVal qMrkFld As String, ByVal qMrkdat As String, _
                                    ByRef qRetClp As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '------------------------------------------------------------------------------------------------------------
        '  qMrkFld = (I)フィールドの区切文字
        '  qMrkdat = (I)データの囲み文字
        '  qRetClp = (O)出力データ
        '  nRetErr = (O)エラー番号
        '  qRetErr = (O)エラー情報
        '------------------------------------------------------------------------------------------------------------
        Dim bFst As Boolean = False                 '初回判定：True=先頭列
        Dim bHed As Boolean = False                 'True:見出しを出力する
        Dim bRet As Boolean = False                 '（戻り）True=出力データ作成成功
        Dim nCol As Integer = 0                     '列
        Dim nRow As Integer = 0                     '行

        Dim sClp As StringBuilder                   '出力データ保持

        Dim qClp0 As String = ""                    'データ行
        Dim qClp1 As String = ""                    '見出し行

        'ファイルを書き出すためのStringBuilderを生成
        sClp = New System.Text.StringBuilder()

        If BillingLoader.Local.bExpHed Then bHed = True

        '-----------------------------------------------------------------------------------------------------
        '　▼　出力文字列作成
        '-----------------------------------------------------------------------------------------------------

        With CustomerMasterSheet                               '【シート(明細)】

            .Focus()

            Try

                For nRow = AppConfig.DialogData.nRowStt To AppConfig.DialogData.nRowEnd
                    bFst = True
                    qClp0 = ""
                    For nCol = 1 To n2ColS

                        If bFst Then
                            bFst = False
                        Else
                            qClp1 += qMrkFld
                            qClp0 += qMrkFld
                        End If

                        '見出しを書き込む
                        If bHed Then qClp1 = qClp1 & qMrkdat & .ColumnHeaders(nCol - 1).Caption & qMrkdat

                        '列出力
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        qClp0 = qClp0 & qMrkdat & .CellText & qMrkdat
                    Next

                    If bHed Then
                        qClp1 += vbCrLf
                        sClp.Append(qClp1)
                        bHed = False
                    End If

                    qClp0 += vbCrLf
                    sClp.Append(qClp0)

                Next

                qRetClp = sClp.ToString

            Catch ex As Exception
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                GoTo aErr
            End Try

        End With

        'エラーが無い場合はTRUE
        bRet = True

aErr:
        '-----------------------------------------------------------------------------------------------------
        '　▼　終了処理
        '-----------------------------------------------------------------------------------------------------

        bMas_UtlExpAao = bRet

    End Function

    ''' <summary>
    ''' General export, built like the customer export over columns 1 to n2ColS.
    ''' </summary>
    Private Function bMas_UtlExpGen(ByVal qMrkFld As String, ByVal qMrkDat As String, _
                                    ByRef qRetClp As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '------------------------------------------------------------------------------------------------------------
        '  qMrkFld = (I)フィールドの区切文字
        '  qMrkDat = (I)データの囲み文字
        '  qRetClp = (O)出力データ
        '  nRetErr = (O)エラー番号
        '  qRetErr = (O)エラー情報
        '------------------------------------------------------------------------------------------------------------
        Dim bFst As Boolean = False                 '初回判定：True=先頭列
        Dim bHed As Boolean = False                 'True:見出しを出力する
        Dim bRet As Boolean = False                 '（戻り）True=出力データ作成成功
        Dim nCol As Integer = 0                     '列
        Dim nRow As Integer = 0                     '行

        Dim sClp As StringBuilder                   '出力データ保持

        Dim qClp0 As String = ""                    'データ行
        Dim qClp1 As String = ""                    '見出し行

        'ファイルを書き出すためのStringBuilderを生成
        sClp = New System.Text.StringBuilder()

        If BillingLoader.Local.bExpHed Then bHed = True

        '-----------------------------------------------------------------------------------------------------
        '　▼　出力文字列作成
        '-----------------------------------------------------------------------------------------------------

        With XtaGen1                                '【シート(明細)】

            .Focus()

            Try

                For nRow = AppConfig.DialogData.nRowStt To AppConfig.DialogData.nRowEnd
                    bFst = True
                    qClp0 = ""
                    For nCol = 1 To n2ColS

                        If bFst Then
                            bFst = False
                        Else
                            qClp1 += qMrkFld
                            qClp0 += qMrkFld
                        End If

                        '見出しを書き込む
                        If bHed Then qClp1 = qClp1 & qMrkDat & .ColumnHeaders(nCol - 1).Caption & qMrkDat

                        '列出力
                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        qClp0 = qClp0 & qMrkDat & .CellText & qMrkDat
                    Next

                    If bHed Then
                        qClp1 += vbCrLf
                        sClp.Append(qClp1)
                        bHed = False
                    End If

                    qClp0 += vbCrLf
                    sClp.Append(qClp0)

                Next

                qRetClp = sClp.ToString

            Catch ex As Exception
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                GoTo aErr
            End Try

        End With

        'エラーが無い場合はTRUE
        bRet = True

aErr:
        '-----------------------------------------------------------------------------------------------------
        '　▼　終了処理
        '-----------------------------------------------------------------------------------------------------

        bMas_UtlExpGen = bRet

    End Function

    ''' <summary>
    ''' Reads a text file and turns each line into a full slip-line row: category and property come
    ''' first, then file fields fill the visible columns 3 to 17 in order, with empty fields for
    ''' hidden ones. Value events are switched off for the whole import.
    ''' </summary>
    Private Function bMas_UtlImpAam() As Boolean
        '----------------------------------------------------------------------------------------------------------
        '　機能：インポート処理[伝票明細行マスタ]
        '　戻値：True=正常・False=エラー
        '----------------------------------------------------------------------------------------------------------
        MessageDialogs.b0Evt = False
        Dim bQhd() As Boolean                       '取込対象列の場合True
        Dim bRet As Boolean = False                 '戻値保持
        Dim nColInp As Integer = 0                  '入力中の列を判別用
        Dim nCol As Integer = 0                     'シート列数カウント用
        Dim nMaxCol As Integer = 0                  '取込データの列数
        Dim nTxtRowS As Integer = 0                 '改行区切で格納された行数
        Dim nQSel As Integer = 0                    '行数判定用
        Dim nLin As Integer = 0                     '既存行数
        Dim nRow As Integer = 0                     '取込行カウント用
        Dim sbTctClp As System.Text.StringBuilder   '貼付データ
        Dim qClpCol As String = ""                  'シートのコピー・ペースト対象
        Dim qDatTxt As String = ""                  'ファイルから読み込んだ文字列
        Dim qTmpArg As String = ""                  '先頭列（所属コード・摘要プロパティ名）
        Dim qClpRow As String = ""

        ReDim bQhd(0)
        Dim qAryCol(0) As String                    '列データ
        Dim qAryRow(0) As String                    '行データ
        sbTctClp = New System.Text.StringBuilder

        ' The prefix uses the same category code and property name that aMas_AamFmt puts in
        ' columns 1 and 2, so imported rows match rows made on screen.
        qTmpArg = BillingLoader.Master.nCtg.ToString + Chr(9) + AppStartup.AamPropTexts(BillingLoader.Master.nKnd - 3000)

        While True
            Try
                Using crFil As New StreamReader(BillingLoader.Local.FilePath, System.Text.Encoding.GetEncoding("shift_jis"))
                    qDatTxt = crFil.ReadToEnd
                    ' A final line break is removed before counting, so a file ending in a newline
                    ' does not add an empty row.
                    If MessageDialogs.q_StrRit(qDatTxt, 2, 0) = vbCrLf Then      '末尾の改行コードを除く
                        qDatTxt = MessageDialogs.q_StrLft(qDatTxt, Len(qDatTxt) - 2, 0)
                    End If
                    nTxtRowS = MessageDialogs.n_TxtRowS(qDatTxt)
                End Using
            Catch ex As Exception
                With Err()
                    If Not My.Forms.ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) Then
                        GoTo aErr
                    End If
                End With
                Continue While
            End Try
            Exit While
        End While


        '行ごとに分割
        Call MessageDialogs.a_ClpAryRow(qDatTxt, 0, qAryRow)

        With DetailMasterSheet
            If nTxtRowS > 0 Then
                .Redraw = False
                ' The visible columns from 3 to 17 are marked once, so each line is mapped against
                ' the same layout that bMas_UtlExpAam writes.
                ReDim bQhd(n2ColS + 1)                  '取込対象列を確保
                For nCol = 3 To n2ColS
                    If Not .Columns(nCol - 1).Hidden Then
                        bQhd(nCol) = True
                    End If
                Next

                Try
                    For nRow = 1 To nTxtRowS

                        ' nLin stays 0 here, so nQSel equals the file line number, and reading
                        ' stops after nMasS lines.
                        nQSel = nLin + nRow                 '行数決定
                        If nQSel > AppConfig.o1Max.nMasS Then Exit For

                        '列ごとに分割
                        Call MessageDialogs.a_ClpAryCol(qAryRow(nRow), nMaxCol, qAryCol)
                        sbTctClp.Append(qTmpArg)

                        nColInp = 0
                        ' File fields go into visible columns in turn. With visible columns 3, 4
                        ' and 7 and a line holding X and Y, the row becomes category, property, X,
                        ' Y, then two empty fields for hidden 5 and 6, and it ends there because
                        ' no third field exists.
                        For nCol = 3 To n2ColS
                            If bQhd(nCol) Then
                                nColInp += 1                        '入力中の列
                                If nColInp > nMaxCol Then Exit For  '次の行へ
                                sbTctClp.Append(Chr(9) & qAryCol(nColInp))
                            Else                                    '非表示列は空欄
                                sbTctClp.Append(Chr(9))
                            End If
                        Next
                        sbTctClp.Append(vbCrLf)
                    Next

                    ' The current sheet text is passed to aXta_SetClpPls together with the built
                    ' rows.
                    qClpCol = SheetHelper.qXta_Clp(DetailMasterSheet, 1, 1, .MaxColumns, .MaxRows, 1)

                    qDatTxt = sbTctClp.ToString
                    Call SheetHelper.aXta_SetClpPls(DetailMasterSheet, qClpCol, qDatTxt, False)

                    ' The row count is capped at the maximum, then the colours are repainted over
                    ' every row, and the cursor goes to column 3 of the last row.
                    If .MaxRows > AppConfig.o1Max.nMasS Then .MaxRows = AppConfig.o1Max.nMasS
                    Call aMas_AamBakClr(BillingLoader.Master.Price, BillingLoader.Master.nKnd - 3000, 1, .MaxRows)
                    Call SheetHelper.aXta_Mve(DetailMasterSheet, 3, .MaxRows)

                Catch ex As Exception
                    GoTo aErr
                End Try

                .Redraw = True
            End If
            .Focus()
        End With

        bRet = True

aErr:
        '終了処理
        MessageDialogs.b0Evt = True
        bMas_UtlImpAam = bRet

    End Function

    Private Function bMas_UtlImpAao() As Boolean
        '-----------------------------------------------------------------------------------------------
        '　機能：インポート処理[顧客マスタ]
        '　戻値：True=正常・False=エラー
        '----------------------------------------------------------------------------------------------

        Dim bRet As Boolean = False                             '戻値保持
        Dim qClpCol As String = ""                              'シートのコピー・ペースト対象
        Dim qDatTxt As String = ""                              'ファイル読込後の値保持

        While True
            Try
                Using crFil As New StreamReader(BillingLoader.Local.FilePath, System.Text.Encoding.GetEncoding("shift_jis"))
                    qDatTxt = crFil.ReadToEnd
                End Using
            Catch ex As Exception
                With Err()
                    If Not My.Forms.ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) Then
                        GoTo aErr
                    End If
                End With
                Continue While
            End Try
            Exit While
        End While

        With CustomerMasterSheet
            ' An empty file leaves the sheet unchanged, yet still counts as success, so the caller
            ' shows the completion message.
            If qDatTxt <> "" Then
                .Redraw = False
                ' The file text is handed to aXta_SetClpPls as it is, with the current sheet text;
                ' the row count is then capped at the maximum.
                qClpCol = SheetHelper.qXta_Clp(CustomerMasterSheet, 1, 1, .MaxColumns, .MaxRows, 1)
                Call SheetHelper.aXta_SetClpPls(CustomerMasterSheet, qClpCol, qDatTxt, False)
                If .MaxRows > AppConfig.o1Max.nMasS Then .MaxRows = AppConfig.o1Max.nMasS
                Call SheetHelper.aXta_Mve(CustomerMasterSheet, 1, .MaxRows)
                .Redraw = True
            End If
            .Focus()                                            'フォーカスセット
        End With

        bRet = True

aErr:
        '終了処理
        bMas_UtlImpAao = bRet

    End Function

    Private Function bMas_UtlImpGen() As Boolean
        '-----------------------------------------------------------------------------------------------
        '　機能：インポート処理[一般マスタ]
        '　戻値：True=正常・False=エラー
        '----------------------------------------------------------------------------------------------

        Dim bRet As Boolean = False                             '戻値保持
        Dim qClpCol As String = ""                              'シートのコピー・ペースト対象
        Dim qDatTxt As String = ""                              'ファイル読込後の値保持

        While True
            Try
                Using crFil As New StreamReader(BillingLoader.Local.FilePath, System.Text.Encoding.GetEncoding("shift_jis"))
                    qDatTxt = crFil.ReadToEnd
                End Using
            Catch ex As Exception
                With Err()
                    If Not My.Forms.ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) Then
                        GoTo aErr
                    End If
                End With
                Continue While
            End Try
            Exit While
        End While

        With XtaGen1
            ' General import, handled exactly like the customer import: an empty file changes
            ' nothing, and the row count is capped after the paste.
            If qDatTxt <> "" Then
                .Redraw = False
                qClpCol = SheetHelper.qXta_Clp(XtaGen1, 1, 1, .MaxColumns, .MaxRows, 1)
                Call SheetHelper.aXta_SetClpPls(XtaGen1, qClpCol, qDatTxt, False)
                If .MaxRows > AppConfig.o1Max.nMasS Then .MaxRows = AppConfig.o1Max.nMasS

                Call SheetHelper.aXta_Mve(XtaGen1, 1, .MaxRows)
                .Redraw = True
            End If
            .Focus()                                            'フォーカスセット
        End With

        bRet = True

aErr:
        bMas_UtlImpGen = bRet

    End Function

    ''' <summary>
    ''' Counts slip-line rows up to the last one with data, scanning upward from the bottom over
    ''' columns 3 to 17. For example, 10 rows where rows 9 and 10 hold only defaults and row 8 has
    ''' text in column 3 give 8; an all-empty sheet gives 0.
    ''' </summary>
    Private Function nMas_AamRowS() As Integer
        '-----------------------------------------------------------------------------------------------
        '　機能：有効行数取得[伝票明細行マスタ]
        '　備考：末尾の空行を除いた行数を返す
        '----------------------------------------------------------------------------------------------

        Dim nCol As Integer = 0                                 '列サーチ用
        Dim nRet As Integer = 0                                 '戻り値保持
        Dim nAll As Integer = 0                                 '行サーチ用

        ' aXta_DoEvents runs on the sheet before any cell is read.
        Call SheetHelper.aXta_DoEvents(DetailMasterSheet)

        Dim XtaTmp As Sheet = DetailMasterSheet
        With XtaTmp                                             '【シート(明細)】
            For nAll = .MaxRows To 1 Step -1                    '下の行から確認
                For nCol = 3 To n2ColS
                    .CellPosition = New Position(nCol - 1, nAll - 1)    '先頭列は除く
                    ' Column 13 counts only a value that converts to a non-zero integer; an empty
                    ' cell converts to 0, and the dash placeholder fails to convert and is
                    ' skipped, so neither marks the row as used.
                    If nCol = 13 Then
                        Try
                            If CType(.CellValue, Integer) + 1 <> 1 Then
                                nRet = nAll
                                Exit For    '値があれば行数を記録し、終了
                            End If
                        Catch ex As Exception

                        End Try
                    Else
                        If .CellText <> "" Then
                            nRet = nAll
                            Exit For    '値があれば行数を記録し、終了
                        End If
                    End If
                Next
                ' The scan stops at the first row from the bottom that has data, since every row
                ' above it is counted anyway.
                If nRet <> 0 Then Exit For
            Next
        End With
        XtaTmp = Nothing

        If nRet < 1 Then nRet = 0    '空の状態の場合、行数を０で返す

        Return nRet

    End Function

    ''' <summary>
    ''' Customer version: any non-empty text in columns 1 to n2ColS makes the row count.
    ''' </summary>
    Private Function nMas_AaoRowS() As Integer
        '-----------------------------------------------------------------------------------------------
        '　機能：有効行数取得[顧客マスタ]
        '　備考：末尾の空行を除いた行数を返す
        '----------------------------------------------------------------------------------------------

        Dim nCol As Integer = 0                                         '列サーチ用
        Dim nRet As Integer = 0                                         '戻り値保持
        Dim nAll As Integer = 0                                         '行サーチ用

        Call SheetHelper.aXta_DoEvents(CustomerMasterSheet)

        Dim XtaTmp As Sheet = CustomerMasterSheet
        With XtaTmp                                             '【シート(明細)】
            For nAll = .MaxRows To 1 Step -1                    '下の行から確認
                For nCol = 1 To n2ColS
                    .CellPosition = New Position(nCol - 1, nAll - 1)
                    If .CellText <> "" Then
                        nRet = nAll
                        Exit For    '値があれば行数を記録し、終了
                    End If
                Next
                If nRet <> 0 Then Exit For
            Next
        End With
        XtaTmp = Nothing

        If nRet < 1 Then nRet = 0    '空の状態の場合、行数を０で返す

        Return nRet

    End Function

    ''' <summary>
    ''' Returns the first column from 1 to n2ColS whose caption exactly equals qFld, or 0. Sort and
    ''' filter both use it, so a name typed in the field cell must match a caption character for
    ''' character.
    ''' </summary>
    Private Function nMas_Fld(ByRef oXta As Sheet, ByVal qFld As String) As Integer
        '----------------------------------------------------------------------------------------------------------
        '　機能：指定フィールド名からフィールド番号を求める
        '　引数：oXta = (I)シートコントロール
        '　　　：qFld = (I)フィールド名
        '　戻値：フィールド番号、ない場合０
        '----------------------------------------------------------------------------------------------------------

        Dim nCol As Integer = 0                                         '列サーチ用
        Dim nRet As Integer = 0                                         '戻り値保持

        With oXta                                                       '【シート(明細)】
            For nCol = 1 To n2ColS         '列数分ループ
                If .ColumnHeaders(nCol - 1).Caption = qFld Then
                    nRet = nCol
                    Exit For    '見出しが検索文字列と一致している場合、列番号を記録し、終了
                End If
            Next
        End With

        nMas_Fld = nRet

    End Function

    ''' <summary>
    ''' General version of the same bottom-up scan over columns 1 to n2ColS; aMas_Sve uses the
    ''' result as the number of rows to save.
    ''' </summary>
    Private Function nMas_GenRowS() As Integer
        '-----------------------------------------------------------------------------------------------
        '　機能：有効行数取得[一般マスタ]
        '　備考：末尾の空行を除いた行数を返す
        '----------------------------------------------------------------------------------------------

        Dim nCol As Integer = 0                                         '列サーチ用
        Dim nRet As Integer = 0                                         '戻り値保持
        Dim nAll As Integer = 0                                         '行サーチ用

        Call SheetHelper.aXta_DoEvents(XtaGen1)

        Dim XtaTmp As Sheet = XtaGen1
        With XtaTmp                                             '【シート(明細)】
            For nAll = .MaxRows To 1 Step -1                    '下の行から確認
                For nCol = 1 To n2ColS
                    .CellPosition = New Position(nCol - 1, nAll - 1)
                    If .CellText <> "" Then
                        nRet = nAll
                        Exit For    '値があれば行数を記録し、終了
                    End If
                Next
                If nRet <> 0 Then Exit For
            Next
        End With
        XtaTmp = Nothing

        If nRet < 1 Then nRet = 0    '空の状態の場合、行数を０で返す

        Return nRet

    End Function

End Class
