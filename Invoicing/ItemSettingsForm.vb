' Lets the user edit item settings in an ElTabelleSheet grid and store them in
' BillingLoader.Header. On Load the sheet is hidden, the form and sheet are styled and
' initialised, and rows are hidden by feature flags. On Shown the cells are filled from the saved
' Header.qClp block, and only then is the sheet shown and focused. Saving, from the button or from
' the close prompt, copies every cell into Header fields, writes the file and clears b2Chg. b2Chg
' is the unsaved-change flag that FormClosing checks, and it is also passed to the cell-notify and
' key-press helpers.
Imports GrapeCity.Win.ElTabelleSheet

Public Class ItemSettingsForm

    '------------------------------------------------------------------------------------------------------------------------
    'Module : 項目設定
    '------------------------------------------------------------------------------------------------------------------------
    '***   定数定義   ********************************************************************************
    Private Const z2FrmTtl As String = "項目設定"            'フォームタイトル
    ''' <summary>
    ''' Applied as MinimumSize at the end of aHed_Prp. Size takes width before height, so there the
    ''' width constant comes first.
    ''' </summary>
    Private Const z2FrmMinHei As Integer = 600              'フォームMin高さ
    Private Const z2FrmMinWid As Integer = 740              'フォームMin幅

    ''' <summary>
    ''' Shared by the sheet event handlers, FormClosing and bHed_Sve. It is cleared after a
    ''' successful save and whenever a close goes ahead.
    ''' </summary>
    Private b2Chg As Boolean = False                    'True:変更あり、False:変更なし

    '***************************************************************************************
    '   フォームイベント
    '***************************************************************************************
    ' Comment    : アンロード処理
    Private Sub ItemSettingsForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '----------------------------------------------------------------------------------------------------
        Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "保存")             '変更確認メッセージ表示する場合
            ' A result of -1 runs a save. If bHed_Sve returns False the close is cancelled, b2Chg
            ' stays set, and the next close attempt prompts again.
            Case -1
                If Not bHed_Sve() Then
                    e.Cancel = True                                 '    フォームに対するアンロードをキャンセル
                    Exit Sub
                End If
            ' A result of 0 cancels the close without saving. Any value other than -1 or 0 falls
            ' through and lets the form close with unsaved edits dropped.
            Case 0
                e.Cancel = True                                 '    フォームに対するアンロードをキャンセル
                Exit Sub
        End Select

        ' Reached only when the close goes ahead, whether or not a save happened.
        b2Chg = False
    End Sub

    ' Create Date: 2015/02/17
    ' Comment    : ロード処理
    Private Sub ItemSettingsForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        '----------------------------------------------------------------------------------------------------

        ItemSheet.Visible = False                                 '一旦、非表示にします（表示が激しく乱れるため）

        ' The sheet was already hidden on the previous line, so no half-built layout is painted
        ' while setup runs.
        MessageDialogs.a_FrmHid(Me)                                      'フォームをクリアウィンドウサイズで非表示にします

        ' aHed_Prp runs before aHed_Edi so that the sheet is initialised by aXta_Ini before rows
        ' are hidden by feature flag.
        Call aHed_Prp()
        Call aHed_Edi()
    End Sub

    ' Create Date: 2015/02/17
    ' Comment    : フォーム表示
    Private Sub ItemSettingsForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        '----------------------------------------------------------------------------------------------------
        Call aHed_SetCon()

        ' Made visible only after aHed_SetCon has filled the cells, which pairs with the hiding
        ' done in Load.
        With ItemSheet
            .Visible = True
            .Focus()
        End With

        MessageDialogs.a_FrmCtr(Me, False)

        Call AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    '***************************************************************************************
    '   閉じるボタンをクリックした時の処理
    '***************************************************************************************
    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click
        '----------------------------------------------------------------------------------------------------
        Call Me.Close()
    End Sub

    '***************************************************************************************
    '   ヘルプボタンをクリックした時の処理
    '***************************************************************************************
    Private Sub HelpButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click
        '----------------------------------------------------------------------------------------------------
        Call AppConfig.ShowHelpTopic(Me, "hed1")
    End Sub

    '***************************************************************************************
    '   保存ボタンをクリックした時の処理
    '***************************************************************************************
    ' Create Date: 2015/02/17
    ' Comment    : 保存ボタンクリック
    Private Sub BtnSve1_Click(sender As System.Object, e As System.EventArgs) Handles BtnSve1.Click
        '----------------------------------------------------------------------------------------------------
        b0Dmy = bHed_Sve()
    End Sub

    '***************************************************************************************
    '   スプレッドイベント
    '***************************************************************************************
    Private Sub ItemSheet_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ItemSheet.CellNotify
        '----------------------------------------------------------------------------------------------------
        Dim b2Crt As Boolean = False
        Dim b2Shf As Boolean = False
        Dim b2Ctl As Boolean = False

        ' Cell notifications are handed to SheetHelper together with b2Chg, the flag that
        ' FormClosing consults. The two other flags are fresh locals each time.
        Call SheetHelper.aXta_CelNtf(ItemSheet, e, 1, b2Chg, b2Crt, b2Ctl)

    End Sub

    Private Sub ItemSheet_ColumnWidthChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ItemSheet.ColumnWidthChanged
        '----------------------------------------------------------------------------------------------------
        Call SheetHelper.aXta_ColWid(ItemSheet)

    End Sub

    Private Sub ItemSheet_GotFocus(sender As Object, e As System.EventArgs) Handles ItemSheet.GotFocus
        '----------------------------------------------------------------------------------------------------
        Call SheetHelper.aXta_GotFoc(ItemSheet)

    End Sub

    Private Sub ItemSheet_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ItemSheet.KeyDown
        '----------------------------------------------------------------------------------------------------
        Dim b2Crt As Boolean = False
        Dim b2Shf As Boolean = False

        ' The 11 passed here matches the o0XtaT.nOprMod value set in aHed_Prp.
        Call SheetHelper.aXta_KeyDwn(ItemSheet, e, 11, b2Crt, b2Shf)
    End Sub

    ''' <summary>
    ''' Key presses go through SheetHelper with b2Chg, like CellNotify. The b2Flg local is not
    ''' passed on.
    ''' </summary>
    Private Sub ItemSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemSheet.KeyPress
        Dim b2Flg As Boolean = False
        '----------------------------------------------------------------------------------------------------
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)  'e.KeyCharsh処理

    End Sub

    Private Sub ItemSheet_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ItemSheet.KeyUp
        '----------------------------------------------------------------------------------------------------
        Call SheetHelper.aXta_KeyUpp(ItemSheet, e)

    End Sub

    Private Sub ItemSheet_LeaveCell(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ItemSheet.LeaveCell
        '----------------------------------------------------------------------------------------------------
        Call SheetHelper.aXta_LeaveCel(ItemSheet)

    End Sub

    '***************************************************************************************
    '   レポート編集
    '***************************************************************************************
    ' Comment    : レポート編集
    Private Sub aHed_Edi()
        '----------------------------------------------------------------------------------------------------
        Dim i2Row As Integer = 0

        ' Row visibility is reset from the feature flags every time the form loads, so a flag
        ' turned on again makes its rows show.
        With ItemSheet
            ' Rows(11) and Rows(12) share one flag, bSuuS, so they are shown or hidden together.
            .Rows(11).Hidden = Not AppConfig.Features.bSuuS     'ユーザー単位
            .Rows(12).Hidden = Not AppConfig.Features.bSuuS     'ユーザー単位
            ' Rows(14) and Rows(15) share one flag, bTax, so they are shown or hidden together.
            .Rows(14).Hidden = Not AppConfig.Features.bTax      '消費税
            .Rows(15).Hidden = Not AppConfig.Features.bTax      '消費税

            ' Hides Rows(16) through Rows(MaxRows - 1), because each pass uses i2Row - 1. For
            ' example, MaxRows = 22 covers Rows(16) to Rows(21). If MaxRows is below 17 the loop
            ' does not run.
            For i2Row = 17 To .MaxRows
                .Rows(i2Row - 1).Hidden = Not AppConfig.Features.bCost       '個数、単位
            Next
        End With
    End Sub

    '***************************************************************************************
    '   フォームプロパティ設定
    '**************************************************************************************
    ' Comment    : レイアウト確定
    Private Sub aHed_Prp()
        '----------------------------------------------------------------------------------------------------

        Call AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)      'フォームプロパティを設定します

        ' Entries 1 to 3 of XtaColorTable are passed to aXta_IniStr before the sheet itself is
        ' initialised.
        Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

        ' These o0XtaT settings are all assigned before aXta_Ini(ItemSheet) is called below.
        o0XtaT.nOprMod = 11                             'Spreadイベント業務区分
        o0XtaT.bCelEdt = True                           'セル内容変更通知をする
        o0XtaT.bResizeCol = True                        '列幅サイズ変更通知をする
        o0XtaT.nScrBar = 5                              'スクロールバー有
        o0XtaT.nBdrSty = 2                              'BorderStyle設定
        Call aXta_Ini(ItemSheet)                          'Spread関連変数の初期化

        ' Text formatting is applied after aXta_Ini, on the sheet it has just set up.
        Call aXta_FmtTxt(ItemSheet, 2, -1, True, 60, False)      'テキスト書式設定

        With ItemSheet
            .Dock = DockStyle.Fill
            .RowHeaders(0, 0).GradientDirection = GradientDirection.Vertical
            .RowHeaders(0, 3).GradientDirection = GradientDirection.Vertical
        End With

        ' The 500 and 5000 are passed to a_TolTip along with the tooltip text.
        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)    'ツールチップ表示

        BottomLabel.Text = "項目に関する値を設定できます。（桁／コンマのみ、新規書類で有効になります）"

        Me.MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
    End Sub

    '***************************************************************************************
    '   コントロールデータ設定処理
    '***************************************************************************************
    ' Comment    : レイアウト確定
    Private Sub aHed_SetCon()
        '----------------------------------------------------------------------------------------------------
        b0Evt = False
        ' Fills columns 1 to MaxColumns - 1 and rows 1 to MaxRows from Header.qClp. aHed_SetDat
        ' stores that same range back into qClp, so what was saved reappears the next time the
        ' form opens. b0Evt is False only for the duration of this fill.
        Call aXta_SetClpFlx(ItemSheet, 1, 1, ItemSheet.MaxColumns - 1, ItemSheet.MaxRows, BillingLoader.Header.qClp, 1, False)
        b0Evt = True
    End Sub

    ''' <summary>
    ''' Copies every settings cell into its own Header field, and then stores the whole grid as one
    ''' block in qClp. The cell reads follow a fixed column layout. Column 1 is read with bXta_Get
    ''' as a use flag, column 2 with qXta_Get as the label text, column 3 with bXta_Get as an IME
    ''' flag, column 4 with nXta_Cbo as a digit-count combo, and column 5 with bXta_Get as a comma
    ''' flag. Rows 1 to 3 read only column 3.
    ''' </summary>
    Private Sub aHed_SetDat()
        With BillingLoader.Header
            ' Rows hidden by aHed_Edi are still read here, so their fields are always overwritten
            ' with whatever the cells hold.
            .bAaoNbrIme = bXta_Get(ItemSheet, 3, 1)
            .bAaoZipIme = bXta_Get(ItemSheet, 3, 2)
            .bAaoTelIme = bXta_Get(ItemSheet, 3, 3)
            .qAamPrp = qXta_Get(ItemSheet, 2, 4, 1, False)
            .qAamHin1 = qXta_Get(ItemSheet, 2, 5, 1, False)
            .bAamHin1Ime = bXta_Get(ItemSheet, 3, 5)
            .bAamHin2Use = bXta_Get(ItemSheet, 1, 6)
            .qAamHin2 = qXta_Get(ItemSheet, 2, 6, 1, False)
            .bAamHin2Ime = bXta_Get(ItemSheet, 3, 6)
            .qAamSuu1 = qXta_Get(ItemSheet, 2, 7, 1, False)
            .nAamSuu1Kta = nXta_Cbo(ItemSheet, 4, 7)
            .bAamSuu1Cma = bXta_Get(ItemSheet, 5, 7)
            .bAamTni1Use = bXta_Get(ItemSheet, 1, 8)
            .qAamTni1 = qXta_Get(ItemSheet, 2, 8, 1, False)
            .bAamTni1Ime = bXta_Get(ItemSheet, 3, 8)
            .qAamTnk = qXta_Get(ItemSheet, 2, 9, 1, False)
            .nAamTnkKta = nXta_Cbo(ItemSheet, 4, 9)
            .bAamTnkCma = bXta_Get(ItemSheet, 5, 9)
            .qAamKin = qXta_Get(ItemSheet, 2, 10, 1, False)
            .nAamKinKta = nXta_Cbo(ItemSheet, 4, 10)
            .bAamKinCma = bXta_Get(ItemSheet, 5, 10)
            .bAamTekUse = bXta_Get(ItemSheet, 1, 11)
            .qAamTek = qXta_Get(ItemSheet, 2, 11, 1, False)
            .bAamTekIme = bXta_Get(ItemSheet, 3, 11)
            .bAamSuu2Use = bXta_Get(ItemSheet, 1, 12)
            .qAamSuu2 = qXta_Get(ItemSheet, 2, 12, 1, False)
            .nAamSuu2Kta = nXta_Cbo(ItemSheet, 4, 12)
            .bAamSuu2Cma = bXta_Get(ItemSheet, 5, 12)
            .bAamTni2Use = bXta_Get(ItemSheet, 1, 13)
            .qAamTni2 = qXta_Get(ItemSheet, 2, 13, 1, False)
            .bAamTni2Ime = bXta_Get(ItemSheet, 3, 13)
            .bAamOboeUse = bXta_Get(ItemSheet, 1, 14)
            .qAamOboe = qXta_Get(ItemSheet, 2, 14, 1, False)
            .bAamOboeIme = bXta_Get(ItemSheet, 3, 14)
            .bAamTax1Use = bXta_Get(ItemSheet, 1, 15)
            .qAamTax1 = qXta_Get(ItemSheet, 2, 15, 1, False)
            .qAamTax2 = qXta_Get(ItemSheet, 2, 16, 1, False)
            .nAamTax2Kta = nXta_Cbo(ItemSheet, 4, 16)
            .bAamTax2Cma = bXta_Get(ItemSheet, 5, 16)

            .bAamHyoUse = bXta_Get(ItemSheet, 1, 17)
            .qAamHyo = qXta_Get(ItemSheet, 2, 17, 1, False)
            .nAamHyoKta = nXta_Cbo(ItemSheet, 4, 17)
            .bAamHyoCma = bXta_Get(ItemSheet, 5, 17)

            .bAamGenTUse = bXta_Get(ItemSheet, 1, 18)
            .qAamGenT = qXta_Get(ItemSheet, 2, 18, 1, False)
            .nAamGenTKta = nXta_Cbo(ItemSheet, 4, 18)
            .bAamGenTCma = bXta_Get(ItemSheet, 5, 18)

            .bAamGenKUse = bXta_Get(ItemSheet, 1, 19)
            .qAamGenK = qXta_Get(ItemSheet, 2, 19, 1, False)
            .nAamGenKKta = nXta_Cbo(ItemSheet, 4, 19)
            .bAamGenKCma = bXta_Get(ItemSheet, 5, 19)

            .bAamAraTUse = bXta_Get(ItemSheet, 1, 20)
            .qAamAraT = qXta_Get(ItemSheet, 2, 20, 1, False)
            .nAamAraTKta = nXta_Cbo(ItemSheet, 4, 20)
            .bAamAraTCma = bXta_Get(ItemSheet, 5, 20)

            .bAamAraKUse = bXta_Get(ItemSheet, 1, 21)
            .qAamAraK = qXta_Get(ItemSheet, 2, 21, 1, False)
            .nAamAraKKta = nXta_Cbo(ItemSheet, 4, 21)
            .bAamAraKCma = bXta_Get(ItemSheet, 5, 21)

            .bAamAraRUse = bXta_Get(ItemSheet, 1, 22)
            .qAamAraR = qXta_Get(ItemSheet, 2, 22, 1, False)
            .nAamAraRKta = nXta_Cbo(ItemSheet, 4, 22)
            .bAamAraRCma = bXta_Get(ItemSheet, 5, 22)

            ' Captures the same block that aHed_SetCon fills on Shown, so the individual fields
            ' and qClp are both refreshed on every save.
            .qClp = qXta_Clp(ItemSheet, 1, 1, ItemSheet.MaxColumns - 1, ItemSheet.MaxRows, 1)
        End With

    End Sub

    ''' <summary>
    ''' Returns True only after SaveFile succeeds. aHed_SetDat runs first, so Header already holds
    ''' the sheet values even when the file write fails and False is returned.
    ''' </summary>
    Private Function bHed_Sve() As Boolean
        Dim b2Rtn As Boolean = False

        Call aHed_SetDat()

        ' On failure this exits before b2Chg is cleared and before the text formatting is
        ' refreshed. The default False is then returned.
        If BillingLoader.SaveFile("hed", "") = False Then
            Exit Function
        End If

        ' The text formatting is refreshed only after a successful write.
        Call AppConfig.FormatText()
        Call AppConfig.FormatTextColumns()

        ' Cleared before the optional message, so a later close does not prompt again for a save
        ' that has already succeeded.
        b2Chg = False
        ' The confirmation message appears only when DialogFinished is set. The save counts as successful
        ' either way.
        If BillingLoader.Local.DialogFinished Then
            q0Msg = "保存しました。"
            q0Ttl = "■ ファイル保存 ■"
            n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)
        End If
        b2Rtn = True

        Return b2Rtn
    End Function

End Class
