' Sets up the main form's screen and routes its toolbar commands. ConfigureLayout sizes the
' panels, initialises the navigation and screen-bar sheets through the shared SheetHelper.o0XtaT
' settings and adjusts menus and panels by CustomerName, while ApplyEditMenuState shows or hides
' menu and toolbar items from the Features flags. Each toolbar button handler forwards a short key
' string to DispatchToolbarCommand, which calls the matching row, page, billing or screen routine
' and then returns focus to the active MDI child's control. RunMasterAction picks a sheet by
' AaaKind and active control name, runs the master routine and writes the result back.
' aAaa_Z06RunIns inserts a row priced from the total row above it.
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing.AppConfig
Partial Public Class MainForm
    Inherits Form
#Region "画面関連処理 -----------------------------------------------------------------------"
    ''' <summary>
    ''' 画面プロパティ設定
    ''' </summary>
    Private Sub ConfigureLayout()
        ' Starts at 0 and is handed to a_SizScreen below, and the value it holds after that call
        ' becomes the status label width.
        Dim nMdiClt As Integer = 0
        '+++++++++++++++++++++++++++++++++++++++++++++
        'クライアント操作パネル
        PnlTop1.Height = XpnTop1.Top + XpnTop1.Height
        '+++++++++++++++++++++++++++++++++++++++++++++
        'ツリー
        Call aXta_IniStr(Color.Transparent, Color.Transparent, Color.Navy)
        ' The o0XtaT fields are shared settings that are set between aXta_IniStr and aXta_Ini, and
        ' the sheet passed to aXta_Ini is initialised with them, so each block's order decides
        ' which sheet gets which values.
        SheetHelper.o0XtaT.nOprMod = 11 '選択のみ
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 0
        SheetHelper.o0XtaT.nBdrSty = 0
        SheetHelper.o0XtaT.nRowHei = 30
        Call aXta_Ini(XtaNav1)
        Call aXta_Fnt(XtaNav1, 4, 1, 1, 10.0, "MS UI Gothic")
        Call aXta_Clr(XtaNav1, 4, 1, Color.Navy, Color.Lavender)
        Call aXta_Clr(XtaNav1, 8, 1, Color.Black, Color.Navy)
        ' Set after aXta_Ini so the initialisation does not replace this width; column 7 is also
        ' one of the columns ApplyEditMenuState hides when Features.bSch is off.
        XtaNav1.Columns(7).Width = 8
        '-----------------------------------------------------------------------------------------
        'クライアント領域
        Call aXta_IniStr(Color.Transparent, Color.Transparent, Color.Navy)
        ' Unlike the navigation sheet, the screen-bar sheet allows cell editing and uses border
        ' style 2 and row height -1.
        SheetHelper.o0XtaT.nOprMod = 11
        SheetHelper.o0XtaT.bCelEdt = True
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 0
        SheetHelper.o0XtaT.nBdrSty = 2
        SheetHelper.o0XtaT.nRowHei = -1
        Call aXta_Ini(ScreenBarSheet)
        'アプリログアウトアイコン
        PicExp1.Visible = (o1App.nKndApp = 0)
        '-----------------------------------------------------------------------------------------
        ToolStripSeparator41.Visible = False
        ' The separator and both seal menu entries are hidden first and turned back on only by the
        ' first case of the Select below, so every other customer name leaves them hidden.
        SettingsPersonalSealMenuItem.Visible = False
        SettingsCompanySealMenuItem.Visible = False
        Select Case CustomerName
            Case "ミドリ商会"
                ToolStripSeparator41.Visible = True
                SettingsPersonalSealMenuItem.Visible = True
                SettingsCompanySealMenuItem.Visible = True
            Case "株式会社ひかり工業"
                'Z06 201701更新
                Call aXta_IniStr(Color.Transparent, Color.Transparent, Color.Navy)
                SheetHelper.o0XtaT.nOprMod = 11 '選択のみ
                SheetHelper.o0XtaT.bCelEdt = True
                SheetHelper.o0XtaT.bResizeCol = False
                SheetHelper.o0XtaT.nScrBar = 0
                SheetHelper.o0XtaT.nBdrSty = 2
                SheetHelper.o0XtaT.nRowHei = -1
                ' TopScreenBarSheet is initialised with the same settings as ScreenBarSheet.
                Call aXta_Ini(TopScreenBarSheet)
                ' For this customer the screen bar moves to the top: the secondary toolstrip and
                ' the left panel are hidden and the top screen-bar panel is shown.
                SecondaryToolStrip.Visible = False
                LeftExpandPanel.Visible = False
                TopScreenBarPanel.Visible = True
                ' Overrides the height set at the start of the method, so the top panel spans the
                ' toolbar, the client operation panel and the new screen bar together.
                PnlTop1.Height = ToolBar.Height + XpnTop1.Height + TopScreenBarPanel.Height
                With BottomPanel
                    ' The bottom panel is sized to fit BottomToolStrip exactly and made visible.
                    .Height = BottomToolStrip.Height
                    .Visible = True
                End With
            Case "長内重機サービス"
                ' Only this customer name makes BtnCst1 visible; nothing in this method hides it
                ' for other names.
                BtnCst1.Visible = True
        End Select
        'クライアント最大化対応
        Call a_SizScreen(1, nMdiClt, 0)
        StatusLabel.Width = nMdiClt
        '画面サイズ
        With Me
            .MinimumSize = New System.Drawing.Size(910, 600)
            .Text = o1App.qAppNme
            If CustomerName <> "" Then
                ' When a customer name is set, the title gains a suffix; for example, app name
                ' "Invoice" and customer "ABC" give "Invoice 【ABC様仕様】".
                .Text &= " 【" & CustomerName & "様仕様】"
            End If
            ' q1TtlBar keeps the final title text, including any customer suffix.
            q1TtlBar = .Text
        End With
    End Sub

    '''<summary>
    ''' アクティブコントロールにフォーカスを移す(Form_Activated使用)
    '''</summary>
    '''<remarks></remarks>
    Private Sub RestoreActiveFocus()
        Try
            ' If no child form is active, ActiveMdiChild is Nothing and reading ActiveControl
            ' throws; the exception is caught and ignored, so callers such as
            ' DispatchToolbarCommand always run to the end.
            Dim ctl As Control = StartForm.ActiveMdiChild.ActiveControl
            Call ctl.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 画面コントロール値設定
    ''' </summary>
    Private Sub aAaa_SetCon()
        ' Loads the two checkboxes from Local, and aAaa_SetDat copies them back the other way, so
        ' the pair keeps Local and the screen in step.
        ConfirmDocumentDeleteCheckBox.Checked = Local.DlsEnabled
        ConfirmRowDeleteCheckBox.Checked = Local.DlmEnabled
    End Sub

    ''' <summary>
    ''' 画面初期値設定
    ''' </summary>
    Private Sub aAaa_SetDat()
        'チェックボックス状態を Local 退避
        Local.DlsEnabled = ConfirmDocumentDeleteCheckBox.Checked
        Local.DlmEnabled = ConfirmRowDeleteCheckBox.Checked
        '-----------------------------------------------------------------------------------------
        '画面の状態を記憶
        Select Case WindowState
            Case FormWindowState.Maximized
                ' Only the flag is stored for a maximized window; the saved position and size in
                ' o1App are left as they were.
                o1App.nMdiWin = 2
            ' A minimized window records 1 and the bounds it returns to when restored.
            Case FormWindowState.Minimized
                o1App.nMdiWin = 1
                o1App.MdiLeft = Me.RestoreBounds.Left
                o1App.nMdiTop = Me.RestoreBounds.Top
                o1App.MdiWidth = Me.RestoreBounds.Width
                o1App.MdiHeight = Me.RestoreBounds.Height
            ' Every other state records 1 and the current bounds.
            Case Else 'Normal（元に戻す）
                o1App.nMdiWin = 1
                o1App.MdiLeft = Me.Left
                o1App.nMdiTop = Me.Top
                o1App.MdiWidth = Me.Width
                o1App.MdiHeight = Me.Height
        End Select
    End Sub

    ''' <summary>
    ''' マスタ機能
    ''' </summary>
    ''' <param name="nPrc"></param>
    Private Sub RunMasterAction(ByVal nPrc As Integer)
        ' Stays False unless one of the recognised form and sheet-control combinations is active,
        ' and a False value at the end shows the "master not available here" message.
        Dim bMas As Boolean = False
        Dim nGrpS As Integer = 0 'カード
        Dim nGrpR As Integer = 0 '行

        ' ConfigureMaster reads Master.Price. The write-back test checks Master.Price again after it
        ' returns, so the value on Master at that point decides.
        Master.Price = nPrc
        ' AaaKind chooses the child form and ActiveControl.Name chooses the sheet within it; any
        ' other combination runs no case.
        Select Case AaaKind
            Case "aaf"
                With FormatForm
                    Select Case .ActiveControl.Name
                        Case "XtaAaf1"
                            Call aXta_DoEvents(.GeneralSheet)
                            nGrpS = 1 'カード数
                            ' ActivePosition.Row is offset by one before use, so an active row of
                            ' 0 is passed on as row 1.
                            nGrpR = .GeneralSheet.ActivePosition.Row + 1
                            Call ConfigureMaster("aaf1", nGrpS, nGrpR, 0, "", qXta_Get(.GeneralSheet, nGrpS, nGrpR, 1, False))
                            ' The active row's column-1 text was passed in, and Master.qSel is
                            ' written back to that same cell only when Master.bEnt is set and
                            ' Master.Price is still 1 after ConfigureMaster returns.
                            If Master.bEnt And Master.Price = 1 Then
                                Call aXta_SetTxt(.GeneralSheet, nGrpS, nGrpR, Master.qSel, 1)
                            End If
                            bMas = True '処理完了フラグ
                    End Select
                End With
            Case "aao"
                With CoverForm
                    Select Case .ActiveControl.Name
                        Case "XtaAao1"
                            Call aXta_DoEvents(.CustomerSheet)
                            nGrpS = 1 'カード数
                            nGrpR = .CustomerSheet.ActivePosition.Row + 1
                            Call ConfigureMaster("aao1", nGrpS, nGrpR, 0, "", qXta_Get(.CustomerSheet, nGrpS, nGrpR, 1, False))
                            If Master.bEnt And Master.Price = 1 Then
                                Call aXta_SetTxt(.CustomerSheet, nGrpS, nGrpR, Master.qSel, 1)
                            End If
                            bMas = True '処理完了フラグ
                        Case "XtaAao2"
                            Call aXta_DoEvents(.DocumentTextSheet)
                            ' Here the card number comes from the selected tab, so tab index 0
                            ' becomes card 1, and the same number is also passed as
                            ' ConfigureMaster's fourth argument.
                            nGrpS = .DocumentTabs.SelectedIndex + 1 '選択カード
                            nGrpR = .DocumentTextSheet.ActivePosition.Row + 1
                            Call ConfigureMaster("aao2", nGrpS, nGrpR, nGrpS, "", qXta_Get(.DocumentTextSheet, nGrpS, nGrpR, 1, False))
                            If Master.bEnt And Master.Price = 1 Then
                                Call aXta_SetTxt(.DocumentTextSheet, nGrpS, nGrpR, Master.qSel, 1)
                            End If
                            bMas = True '処理完了フラグ
                    End Select
                End With
            Case "aam"
                With DetailForm
                    Select Case .ActiveControl.Name
                        Case "XtaAam1"
                            Call aXta_DoEvents(.DataSheet)
                            nGrpS = 0
                            nGrpR = .DataSheet.ActivePosition.Row + 1
                            ' The detail sheet does not go through ConfigureMaster; PasteMasterAam
                            ' receives the original nPrc and the 1-based row directly, and nGrpS
                            ' stays 0.
                            Call PasteMasterAam(nPrc, nGrpR)
                            bMas = True '処理完了フラグ
                    End Select
                End With
            Case "aar"
                With RemarksForm
                    Select Case .ActiveControl.Name
                        Case "XtaAar1"
                            Call aXta_DoEvents(.RemarksSheet)
                            nGrpS = 2 'カード2
                            nGrpR = .RemarksSheet.ActivePosition.Row + 1
                            Call ConfigureMaster("aar1", nGrpS, nGrpR, 0, "", qXta_Get(.RemarksSheet, nGrpS, nGrpR, 1, False))
                            If Master.bEnt And Master.Price = 1 Then
                                Call aXta_SetTxt(.RemarksSheet, nGrpS, nGrpR, Master.qSel, 1)
                            End If
                            bMas = True '処理完了フラグ
                    End Select
                End With
        End Select

        ' Reached with bMas False when AaaKind or the active control matched none of the cases
        ' above.
        If bMas = False Then
            q0Msg = "ここではマスタ機能を使用できません。"
            q0Ttl = "■ マスタ ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
        Else
            ' Set whenever a master case ran, even if the test above wrote nothing back.
            Changed = True '処理終了として登録・削除可フラグON
        End If
    End Sub


    ''' <summary>
    ''' 画面使用可否
    ''' </summary>
    Private Sub ApplyEditMenuState()
        Dim nXFrz As Integer = 0

        'PDF
        FileExportPdfMenuItem.Visible = Features.bPdf
        'Aar一括作成
        FileGroupMenuItem.Visible = o1Max.nGrpS > 1
        GroupMenuSeparator.Visible = FileGroupMenuItem.Visible
        'Aar並替
        PageSeparator.Visible = Features.bAarPge
        EditCopyPageMenu.Visible = Features.bAarPge
        EditPastePageMenu.Visible = Features.bAarPge
        EditClearPageMenu.Visible = Features.bAarPge
        'Aao内訳
        NumberSeparator.Visible = Features.bNbx
        UtilitySimpleNumberingMenuItem.Visible = Features.bNbx
        UtilitySerialNumberingMenuItem.Visible = Features.bNbx
        '単票
        UtilityCombinedInvoicePrintMenuItem.Visible = Features.bBil
        UtilityCombinedInvoiceInputMenuItem.Visible = Features.bBil
        MenuBilSeparator.Visible = Features.bBil
        '郵便番号
        MnuSepZip.Visible = Features.bZipAdr
        UtilityZipToAddressMenuItem.Visible = Features.bZipAdr
        UtilityAddressToZipMenuItem.Visible = Features.bZipAdr
        '封筒印刷
        UtilityMailMenuItem.Visible = Features.bMal
        'Excel返し
        UtilityOwnMailerMenuItem.Visible = Features.bMlx
        'タンク
        UnitPriceSeparator.Visible = Features.bTnk
        UtilityApplyUnitPriceMenuItem.Visible = Features.bTnk
        'ｽｹｼﾞｭｰﾙ
        SearchSeparator.Visible = Features.bSch
        MovePreviousMatchMenuItem.Visible = Features.bSch
        MoveNextMatchMenuItem.Visible = Features.bSch
        'アプリ／マスタ行操作
        RowInsertMiddleTotalMenuItem.Visible = Features.bSumS
        RowInsertLargeTotalMenuItem.Visible = Features.bSumS
        RowInsertSundriesMenuItem.Visible = Features.bRowZap
        RowInsertOffsetMenuItem.Visible = Features.bRowKil
        'パスワード
        MenuPwdSeparator.Visible = Features.bPwd
        MenuPwdItem.Visible = Features.bPwd
        'ユニークキー
        SettingsClearLockWarningsSeparator.Visible = Features.bUnique
        SettingsClearLockWarningsMenu.Visible = Features.bUnique
        'ログインユーザ
        HelpNetworkFolderMenu.Visible = o1App.UserCount > 1
        'TOOLBAR
        'PDF
        TolPdf.Visible = Features.bPdf
        '単票
        ToolbarCombinedInvoicePrintButton.Visible = Features.bBil
        ToolbarCombinedInvoiceInputButton.Visible = Features.bBil
        ToolbarBilSeparator.Visible = Features.bBil
        'タンク
        UnitPriceSeparator2.Visible = Features.bTnk
        ToolbarApplyUnitPriceButton.Visible = Features.bTnk
        'アプリ／マスタ行操作
        ToolbarRowInsertMiddleTotalButton.Visible = Features.bSumS
        ToolbarRowInsertLargeTotalButton.Visible = Features.bSumS
        ToolbarRowInsertSundriesButton.Visible = Features.bRowZap
        ToolbarRowInsertOffsetButton.Visible = Features.bRowKil
        'Aar並替
        PageSeparator2.Visible = Features.bAarPge
        ToolbarCopyPageButton.Visible = Features.bAarPge
        ToolbarPastePageButton.Visible = Features.bAarPge
        ToolbarClearPageButton.Visible = Features.bAarPge
        'ツリー
        If Features.bSch = False Then
            ' With Features.bSch off, columns 7 to 9 of the navigation sheet are hidden, and the
            ' sheet is narrowed by 58 and moved right by 58 so its right edge stays put: Left 100
            ' and Width 300 become Left 158 and Width 242, still ending at 400. GroupLabel grows
            ' by the same 58.
            nXFrz = 58
            With XtaNav1
                .Columns(7).Hidden = True
                .Columns(8).Hidden = True
                .Columns(9).Hidden = True
                .Width -= nXFrz
                .Left += nXFrz
            End With
            GroupLabel.Width += nXFrz
        End If
    End Sub

    ''' <summary>
    ''' ツールバー処理振分
    ''' </summary>
    ''' <param name="qKnd"></param>
    Private Sub DispatchToolbarCommand(ByVal qKnd As String)
        ' Each key maps to exactly one routine, and an unknown key runs nothing but still reaches
        ' RestoreActiveFocus. The insert keys pass kinds 1 to 6, 8 and 9 to aZzc_AamRowIns1, and
        ' the multi-row keys store their Boolean result in b0Dmy without checking it.
        Select Case qKnd
            Case "bip"
                Call StartBilling(1)
            Case "bii"
                Call StartBilling(2)
            Case "rct"
                Call aZzc_AamRowCut1()
            Case "rcp"
                Call CopyActiveRow()
            Case "rps"
                Call aZzc_AamRowPst()
            Case "rdl"
                Call aZzc_AamRowDel1()
            Case "rcl"
                Call aZzc_AamRowCls1()
            Case "rxt2"
                b0Dmy = CutSelectedRows()
            Case "rxc2"
                b0Dmy = CopySelectedRows()
            Case "rxd2"
                b0Dmy = bZzc_AmxDel()
            Case "rxl2"
                b0Dmy = ClearSelectedRows()
            Case "rno"
                Call aZzc_AamRowIns1(1)
            Case "rmi"
                Call aZzc_AamRowIns1(2)
            Case "rss"
                Call aZzc_AamRowIns1(3)
            Case "rsm"
                Call aZzc_AamRowIns1(4)
            Case "rsl"
                Call aZzc_AamRowIns1(5)
            Case "rme"
                Call aZzc_AamRowIns1(6)
            Case "rzp"
                Call aZzc_AamRowIns1(8)
            Case "rkl"
                Call aZzc_AamRowIns1(9)
            Case "rmx"
                Call ShowScreen("rmx1", "")
            Case "nxp"
                Call aZzc_AamRowNxp()
            Case "nxr"
                Call aZzc_RowLastMove()
            Case "tnk"
                Call ApplyTaxToRows()
            Case "pcp"
                Call RemarksPageAction("cpy")
            Case "pps"
                Call RemarksPageAction("pst")
            Case "pcl"
                Call RemarksPageAction("cls")
            Case "run"
                Call aAaa_Z06RunIns()
            Case "rus"
                Call ShowScreen("z061", "")
        End Select
        ' Runs after every key so that focus goes back to the active child form's control after a
        ' toolbar click.
        Call RestoreActiveFocus()
    End Sub

#End Region
#Region "コントロールイベント -----------------------------------------------------------------"

#Region "内訳 ---------------------------------------------------------------------------------"
    '運送単票1
    Private Sub TolBipZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarCombinedInvoicePrintZButton.Click
        ' Each handler in this region only forwards its fixed key, so a new button needs a key
        ' here and a matching case in DispatchToolbarCommand.
        Call DispatchToolbarCommand("bip")
    End Sub
    '運送単票2
    Private Sub TolBiiZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarCombinedInvoiceInputZButton.Click
        Call DispatchToolbarCommand("bii")
    End Sub
    '行選択／切り取り
    Private Sub TolRctZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowCutZButton.Click
        Call DispatchToolbarCommand("rct")
    End Sub
    '行選択／コピー
    Private Sub TolRcpZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowCopyZButton.Click
        Call DispatchToolbarCommand("rcp")
    End Sub
    '行選択／貼り付け
    Private Sub TolRpsZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowPasteZButton.Click
        Call DispatchToolbarCommand("rps")
    End Sub
    '行選択／削除
    Private Sub TolRdlZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowDeleteZButton.Click
        Call DispatchToolbarCommand("rdl")
    End Sub
    '行選択／クリア
    Private Sub TolRclZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowClearZButton.Click
        Call DispatchToolbarCommand("rcl")
    End Sub
    '連続行選択／切り取り
    Private Sub TolRxt2Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowMultiCutZMenuItem.Click
        ' The multi-row keys go through functions rather than subs, but the dispatcher ignores
        ' what they return.
        Call DispatchToolbarCommand("rxt2")
    End Sub
    '連続／コピー
    Private Sub TolRxc2Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowMultiCopyZMenuItem.Click
        Call DispatchToolbarCommand("rxc2")
    End Sub
    '連続／削除
    Private Sub TolRxd2Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowMultiDeleteZMenuItem.Click
        Call DispatchToolbarCommand("rxd2")
    End Sub
    '連続／クリア
    Private Sub TolRxl2Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowMultiClearZMenuItem.Click
        Call DispatchToolbarCommand("rxl2")
    End Sub
    '行挿入
    Private Sub TolRnoZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertNormalZButton.Click
        Call DispatchToolbarCommand("rno")
    End Sub
    '行挿入
    Private Sub TolRmiZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertDiscountZButton.Click
        Call DispatchToolbarCommand("rmi")
    End Sub
    '行挿入
    Private Sub TolRssZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertSubtotalZButton.Click
        Call DispatchToolbarCommand("rss")
    End Sub
    '行挿入
    Private Sub TolRsmZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertMiddleTotalZButton.Click
        Call DispatchToolbarCommand("rsm")
    End Sub
    '行挿入
    Private Sub TolRslZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertLargeTotalZButton.Click
        Call DispatchToolbarCommand("rsl")
    End Sub
    '行挿入
    Private Sub TolRmeZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertMemoZButton.Click
        Call DispatchToolbarCommand("rme")
    End Sub
    '行挿入
    Private Sub TolRzpZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertSundriesZButton.Click
        Call DispatchToolbarCommand("rzp")
    End Sub
    '行挿入
    Private Sub TolRklZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertOffsetZButton.Click
        Call DispatchToolbarCommand("rkl")
    End Sub
    '行編集画面
    Private Sub TolRmxZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowEditMemoZButton.Click
        Call DispatchToolbarCommand("rmx")
    End Sub
    '行／次行
    Private Sub TolNxpZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowPageBreakZButton.Click
        Call DispatchToolbarCommand("nxp")
    End Sub
    '行／最終行へ
    Private Sub TolNxrZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowMoveAfterLastZButton.Click
        Call DispatchToolbarCommand("nxr")
    End Sub
    'タンク
    Private Sub TolTnkZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarApplyUnitPriceZButton.Click
        Call DispatchToolbarCommand("tnk")
    End Sub
    'ページ操作／コピー
    Private Sub TolPcpZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarCopyPageZButton.Click
        Call DispatchToolbarCommand("pcp")
    End Sub
    'ページ操作／ページ貼り付け
    Private Sub TolPpsZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarPastePageZButton.Click
        Call DispatchToolbarCommand("pps")
    End Sub
    'ページ操作／クリア
    Private Sub TolPclZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarClearPageZButton.Click
        Call DispatchToolbarCommand("pcl")
    End Sub
    '運交行-各行毎（１行のみ）
    Private Sub TolRunZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRowInsertTransportZButton.Click
        ' Inserts a single row through aAaa_Z06RunIns, while the "rus" key below opens screen
        ' "z061" instead.
        Call DispatchToolbarCommand("run")
    End Sub
    '運交行-連続行
    Private Sub TolRusZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarTransportRowSettingsZButton.Click
        Call DispatchToolbarCommand("rus")
    End Sub

#End Region

#End Region

End Class

#Region "Z06 201904更新"
Partial Public Class MainForm
    ''' <summary>
    ''' Z06行挿入
    ''' </summary>
    Private Sub aAaa_Z06RunIns()
        ' Becomes True only when the row above the insert point has property code 3, 4 or 5;
        ' otherwise the method stops with a message and changes nothing.
        Dim bWrn As Boolean = False
        Dim nRowC As Integer = 0 '対象行
        Dim nRowW As Integer = 0 'ワークrow
        Dim dPrcC As Decimal = 0
        With DetailForm.DataSheet
            ' When nZzc_AamRowS(True) equals MaxRows, inserting would drop the last row, so the
            ' user must confirm with result 1 or the method exits before touching the sheet.
            Select Case nZzc_AamRowS(True) '非表示判定なし
                Case .MaxRows
                    q0Msg = "最後の行にデータがあり、運交行を挿入すると最後の行が消失します。" _
                          & vbCrLf _
                          & vbCrLf _
                          & "運交行挿入を実行しますか？"
                    q0Ttl = "■ 運交行挿入 ■"
                    If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Exit Sub
            End Select
            ' The active row plus one is the 1-based row the new line will occupy, and nRowW is
            ' the row just above it. On the first row nRowC is 1, the check is skipped and bWrn
            ' stays False.
            nRowC = .ActivePosition.Row + 1 '次行
            nRowW = nRowC - 1 '前行ｗ
            If nRowC > 1 Then
                With DetailForm
                    Select Case MapPropertyCode(nRowW)
                        Case 3, 4, 5 '合計、小計２、小計
                            bWrn = True
                            ' The base price is column 8 of the row above, scaled by UnknownRate
                            ' as a percentage; for example, 10000 at a rate of 5 gives 500.
                            dPrcC = jXta_Get(.DataSheet, 8, nRowW)
                            dPrcC *= (j_Cmny(ActiveZ06Settings.UnknownRate) / 100)
                    End Select
                End With
            End If
            If bWrn = False Then
                q0Msg = "運交行の前に合計行がありません。" _
                      & vbCrLf _
                      & vbCrLf _
                      & "運交行は合計行の金額を用いて計算いたしますので、必ず合計行の次行で行挿入してください。"
                q0Ttl = "■ 運交行挿入 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                Exit Sub '処理終了
            End If
            ' Redraw stays off while the row is inserted and filled, and is switched back on only
            ' after CalculateRowAmounts.
            .Redraw = False
            '行挿入
            .InsertRow(nRowC - 1)
            Call FormatLayout(False, False, True, False)
            'プロパティ設定
            With DetailForm
                ' The new row gets property code 8 and the label from UnknownProperty in column 3. This
                ' has to happen after FormatLayout has run for the inserted row.
                Call aZzc_AamPrpSet(.DataSheet, 8, nRowC, False, True)
                Call aXta_SetTxt(.DataSheet, 3, nRowC, ActiveZ06Settings.UnknownProperty, 1)
            End With
            '数量計算
            If bWrn Then
                ' A zero base price leaves columns 7 and 8 of the new row as inserted; otherwise
                ' both receive the same amount as text.
                If dPrcC <> 0 Then
                    With DetailForm
                        Call aXta_SetNum(.DataSheet, 7, nRowC, dPrcC.ToString)
                        Call aXta_SetNum(.DataSheet, 8, nRowC, dPrcC.ToString)
                    End With
                End If
            End If
            ' Runs after the property, label and amounts are placed, so the new row's values are
            ' in place before recalculation.
            Call CalculateRowAmounts(False, True, 0, True)
            .Redraw = True
        End With
        ' Set only after a row was actually inserted; both early exits leave Changed untouched.
        Changed = True '処理終了として登録・削除可フラグON
    End Sub
End Class
#End Region
