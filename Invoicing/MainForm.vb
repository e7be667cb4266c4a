' Wires the main window's menu items and toolbar buttons to the program's editing, file,
' navigation, printing, settings and help routines, and runs the window's startup and shutdown
' sequence. Load hides the form and lays out the child forms. Shown shows the starter screen,
' connects, opens the first master screen, places the window and loads the group documents; if
' that load fails it sets FlowState to "abt" and closes, and otherwise it may prompt about an old
' tax rate. Most handlers forward a fixed code or screen key to a shared routine and then call
' RestoreActiveFocus. Many menu items have a toolbar twin that calls the same routine with the
' same argument, so a change to one should be matched in the other.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
'------------------------------------------------------------------------------------------------------------------------------------------------
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty qKnd falls back to the stored setting BillingLoader.Local.StartAaxIndex: 1 gives
    ''' "aaf", 2 "aao", 3 "aam" and 4 "aar". Any other stored value leaves sKnd empty, and
    ''' SwitchEditMode is then called with "". A non-empty qKnd is passed through without being
    ''' checked.
    ''' </summary>
    Public Sub ChangeKindOrDefault(ByVal qKnd As String)
        Dim sKnd As String = ""

        Select Case qKnd
            Case ""
                Select Case BillingLoader.Local.StartAaxIndex
                    Case 1
                        sKnd = "aaf"
                    Case 2
                        sKnd = "aao"
                    Case 3
                        sKnd = "aam"
                    Case 4
                        sKnd = "aar"
                End Select

            Case Else
                sKnd = qKnd
        End Select

        'aaaの種類を変更
        SwitchEditMode(sKnd) : Exit Sub
    End Sub

    ''' <summary>
    ''' Every close passes through here, including Me.Close from the menu and from the failure
    ''' branch in MainForm_Shown. When ConfirmDiscardChanges returns False the close is cancelled
    ''' before anything is recorded. Otherwise the layout is saved first and ProcessUnique runs
    ''' last.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'データの変更の確認と保存
        If Not ConfirmDiscardChanges() Then e.Cancel = True : Exit Sub '戻り値がfalseの時処理中断

        'form,control,reportのサイズや座標を記録
        aAaa_SetDat()
        ' ProcessUnique is called with 3 and "aax" and its result is discarded into b0Dmy. The
        ' settings menu calls the same routine with 4 and an empty string instead.
        b0Dmy = ProcessUnique(3, "aax", 0) : Exit Sub
    End Sub

    ''' <summary>
    ''' The sheet and navigator are hidden before the form itself is hidden and laid out, and they
    ''' stay hidden until MainForm_Shown has run aAaa_SetCon. The three setup calls run in order:
    ''' layout first, then the child forms, then the edit menu state.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'UCから表示されないよう初期制御
        ScreenBarSheet.Visible = False : XtaNav1.Visible = False

        'フォームを隠す
        a_FrmHid(Me)

        'Modelとformのサイズや座標の設定
        ConfigureLayout() : InitializeChildForms() : ApplyEditMenuState() : Exit Sub
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'スターターの表示
        SwitchEditMode("aas") : DetailForm.Visible = True : DetailForm.Visible = False : ListForm.DataSheet.Visible = False

        'connect設定
        aAaa_SetCon()

        ' Sheet and navigator become visible only after aAaa_SetCon has run. The starter screen
        ' and the DetailForm toggle above happen while they are still hidden.
        XtaNav1.Visible = True : ScreenBarSheet.Visible = True

        'マスターの先頭表示
        ShowScreen("xxx1", "")

        ' An nMdiWin of 1 restores a normal window at the stored Left, Top, Width and Height, and
        ' any other value maximizes it at the stored Left and Top, so that it leaves the hidden
        ' place (under Mono sizing a maximized window would shrink it).
        With Me
            'Formの座標とサイズの取得
            If o1App.nMdiWin = 1 Then
                .WindowState = FormWindowState.Normal
                .Left = o1App.MdiLeft : .Top = o1App.nMdiTop : .Width = o1App.MdiWidth : .Height = o1App.MdiHeight
            Else
                ' Width and Height are not assigned in this branch, so only the stored position is
                ' applied before the window is maximized.
                .Left = o1App.MdiLeft : .Top = o1App.nMdiTop : .WindowState = FormWindowState.Maximized
            End If

        End With

        ' On success the list sheet is shown, takes focus and is passed to aXta_Mve with 3 and its
        ' MaxRows. On failure FlowState becomes "abt" and Me.Close runs, so FormClosing, and with
        ' it ConfirmDiscardChanges, runs before the rest of this handler is skipped.
        If LoadGroupDocuments() Then
            With ListForm.DataSheet
                .Visible = True : .Focus() : aXta_Mve(ListForm.DataSheet, 3, .MaxRows)
            End With
        Else : FlowState = "abt" : Me.Close() : Exit Sub
        End If

        ' The cursor is reset only on the success path, because the failure branch has already
        ' exited.
        Me.Cursor = Cursors.Default

        'RefTax修正対応
        If BillingLoader.Local.TaxRate < 8 Then
            ' The prompt appears only when the stored rate is below 8. For example, 5 prompts,
            ' while 8 or 10 does not.
            q0Msg = "「初期値設定」の消費税率が、旧税率の設定値となっています。" & vbCrLf & vbCrLf & _
                    "変更のためにも、「初期値設定」のウインドウを表示しますか？"
            q0Ttl = "■ 旧消費税率 ■"
            ' Only a return value of 1 from n_MsgBox opens the "ini1" screen. Any other result
            ' leaves the stored rate as it is.
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1 Then : ShowScreen("ini1", "") : End If
        End If

    End Sub

    ''' <summary>
    ''' Screen "z141" opens only when CustomerName equals the single fixed name in the Case. For any
    ''' other name the click does nothing.
    ''' </summary>
    Private Sub BtnCst1_Click(sender As Object, e As EventArgs) Handles BtnCst1.Click
        Select Case CustomerName
            Case "長内重機サービス"
                ShowScreen("z141", "")
        End Select
    End Sub

    ''' <summary>
    ''' The four document screen menus switch mode directly without calling ConfirmDiscardChanges.
    ''' Only the list menu below checks for changes first.
    ''' </summary>
    Private Sub MnuAAaf_Click(sender As Object, e As EventArgs) Handles ScreenFormatMenuItem.Click
        SwitchEditMode("aaf") : Exit Sub
    End Sub

    Private Sub MnuAAam_Click(sender As Object, e As EventArgs) Handles ScreenDetailMenuItem.Click
        SwitchEditMode("aam") : Exit Sub
    End Sub

    Private Sub MnuAAao_Click(sender As Object, e As EventArgs) Handles ScreenCoverMenuItem.Click
        SwitchEditMode("aao") : Exit Sub
    End Sub

    Private Sub MnuAAar_Click(sender As Object, e As EventArgs) Handles ScreenRemarksMenuItem.Click
        SwitchEditMode("aar") : Exit Sub
    End Sub

    Private Sub MnuAAas_Click(sender As Object, e As EventArgs) Handles ScreenListMenuItem.Click
        ' In this single-line If, both SwitchEditMode and Exit Sub run only when
        ' ConfirmDiscardChanges returns True. A False result leaves the current mode unchanged.
        If ConfirmDiscardChanges() Then SwitchEditMode("aas") : Exit Sub
    End Sub

    ''' <summary>
    ''' The unsaved-changes check and the layout recording happen in MainForm_FormClosing, not here.
    ''' </summary>
    Private Sub MnuAEnd_Click(sender As Object, e As EventArgs) Handles MnuAEnd.Click
        Me.Close() : Exit Sub
    End Sub

    '編集メニュー
    Private Sub MnuEAll_Click(sender As Object, e As EventArgs) Handles MnuEAll.Click
        ' The edit handlers send ApplyTableEdit the name of the focused control in the active MDI
        ' child, and the operation is chosen by the code string: "all", "cpy", "cut", "del", "pst"
        ' or "udo". A child with a focused control must exist when they run. Unlike most handlers,
        ' they do not call RestoreActiveFocus.
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "all") : Exit Sub
    End Sub

    Private Sub MnuECpy_Click(sender As Object, e As EventArgs) Handles EditCopyMenuItem.Click
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "cpy") : Exit Sub
    End Sub

    Private Sub MnuECut_Click(sender As Object, e As EventArgs) Handles EditCutMenuItem.Click
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "cut") : Exit Sub
    End Sub

    Private Sub MnuEDel_Click(sender As Object, e As EventArgs) Handles MnuEDel.Click
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "del") : Exit Sub
    End Sub

    ''' <summary>
    ''' FindText takes True for a fresh find and False for find next. The toolbar find buttons pass
    ''' the same values.
    ''' </summary>
    Private Sub MnuEFnd_Click(sender As Object, e As EventArgs) Handles EditFindMenuItem.Click
        FindText(True) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuEFne_Click(sender As Object, e As EventArgs) Handles EditFindNextMenuItem.Click
        FindText(False) : RestoreActiveFocus() : Exit Sub
    End Sub

    ''' <summary>
    ''' RemarksPageAction takes "cpy" for copy page, "cls" for clear page and "pst" for paste page.
    ''' The toolbar page buttons use the same codes.
    ''' </summary>
    Private Sub MnuEPcp_Click(sender As Object, e As EventArgs) Handles EditCopyPageMenu.Click
        RemarksPageAction("cpy") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuEPcl_Click(sender As Object, e As EventArgs) Handles EditClearPageMenu.Click
        RemarksPageAction("cls") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuEPps_Click(sender As Object, e As EventArgs) Handles EditPastePageMenu.Click
        RemarksPageAction("pst") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuEPst_Click(sender As Object, e As EventArgs) Handles EditPasteMenuItem.Click
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "pst") : Exit Sub
    End Sub

    Private Sub MnuEUdo_Click(sender As Object, e As EventArgs) Handles EditUndoMenuItem.Click
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "udo") : Exit Sub
    End Sub

    'ファイルメニュー
    Private Sub MnuFAme_Click(sender As Object, e As EventArgs) Handles FileExportDetailMenuItem.Click
        ' RunFileTransfer codes follow the handler names: 22 exports the detail, 21 imports the
        ' detail and 12 exports the list.
        RunFileTransfer(22) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFAmi_Click(sender As Object, e As EventArgs) Handles FileImportDetailMenuItem.Click
        RunFileTransfer(21) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFAse_Click(sender As Object, e As EventArgs) Handles FileExportListMenuItem.Click
        RunFileTransfer(12) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFFcp_Click(sender As Object, e As EventArgs) Handles FileCopyMenuItem.Click
        ' The file copy, move and delete routines return a result that each handler stores in
        ' b0Dmy and never reads, so these handlers act the same whether the routine returns True
        ' or False.
        b0Dmy = CopyDocumentFile() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFFcx2_Click(sender As Object, e As EventArgs) Handles FileMultiCopyMenuItem.Click
        b0Dmy = CopyDocuments() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFFdl_Click(sender As Object, e As EventArgs) Handles FileDeleteMenuItem.Click
        ' The delete uses the current state of ConfirmDocumentDeleteCheckBox at click time. The toolbar
        ' delete passes the same flag.
        b0Dmy = bZzc_FilDel(ConfirmDocumentDeleteCheckBox.Checked) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFFdx2_Click(sender As Object, e As EventArgs) Handles FileMultiDeleteMenuItem.Click
        b0Dmy = bZzc_FlxDel() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFFmv_Click(sender As Object, e As EventArgs) Handles FileMoveMenuItem.Click
        b0Dmy = MoveDocumentFile() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFFmx2_Click(sender As Object, e As EventArgs) Handles FileMultiMoveMenuItem.Click
        b0Dmy = MoveDocuments() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFGrp_Click(sender As Object, e As EventArgs) Handles FileGroupMenuItem.Click
        SelectGroup() : Exit Sub
    End Sub

    ''' <summary>
    ''' When bZzc_FilNew returns False the form falls back to the "aas" mode. Focus is restored in
    ''' either case. TolFnw_Click repeats this exact logic.
    ''' </summary>
    Private Sub MnuFNew_Click(sender As Object, e As EventArgs) Handles FileNewMenuItem.Click
        If Not bZzc_FilNew() Then SwitchEditMode("aas")
        RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFPdf_Click(sender As Object, e As EventArgs) Handles FileExportPdfMenuItem.Click
        ' nKndFlw is set before ShowScreen("pra1") so that the print screen opens in the chosen
        ' flow. The value is 13 for PDF, 11 for print and 12 for preview, in both the menu and
        ' toolbar handlers.
        PrintComposer.Settings.nKndFlw = 13 : ShowScreen("pra1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFPrt_Click(sender As Object, e As EventArgs) Handles FilePrintMenuItem.Click
        PrintComposer.Settings.nKndFlw = 11 : ShowScreen("pra1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFPrv_Click(sender As Object, e As EventArgs) Handles FilePrintPreviewMenuItem.Click
        PrintComposer.Settings.nKndFlw = 12 : ShowScreen("pra1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuFSve_Click(sender As Object, e As EventArgs) Handles FileSaveMenuItem.Click
        ' The wait message is shown with True before the save and removed with False after it.
        ' AppStartup.Changed is cleared only when SaveFile returns True, so a failed save leaves
        ' the change flag set.
        aZzc_Msg(True, "しばらくお待ちください…")
        If SaveFile("aax", "") Then AppStartup.Changed = False
        aZzc_Msg(False, "しばらくお待ちください…")
        RestoreActiveFocus() : Exit Sub
    End Sub

    '操作メニュー'
    Private Sub MnuMFst_Click(sender As Object, e As EventArgs) Handles MoveFirstMenuItem.Click
        ' Navigation codes for aZzc_NavMov follow the handler names. The codes are 11 for first,
        ' 12 for jump back, 13 for previous, 21 for next, 22 for jump ahead, 23 for last, 31 for
        ' previous match and 32 for next match. Backward moves use codes in the 10s, forward moves
        ' use the 20s and match searches use the 30s.
        aZzc_NavMov(11) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuMJpa_Click(sender As Object, e As EventArgs) Handles MoveJumpAheadMenuItem.Click
        aZzc_NavMov(22) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuMJpb_Click(sender As Object, e As EventArgs) Handles MoveJumpBackMenuItem.Click
        aZzc_NavMov(12) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuMLas_Click(sender As Object, e As EventArgs) Handles MoveLastMenuItem.Click
        aZzc_NavMov(23) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuMNxt_Click(sender As Object, e As EventArgs) Handles MoveNextMenuItem.Click
        aZzc_NavMov(21) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuMPre_Click(sender As Object, e As EventArgs) Handles MovePreviousMenuItem.Click
        aZzc_NavMov(13) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuMScm_Click(sender As Object, e As EventArgs) Handles MovePreviousMatchMenuItem.Click
        aZzc_NavMov(31) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub MnuMScu_Click(sender As Object, e As EventArgs) Handles MoveNextMatchMenuItem.Click
        aZzc_NavMov(32) : RestoreActiveFocus() : Exit Sub
    End Sub

    '行制御メニュー'
    Private Sub MnuRNxp_Click(sender As Object, e As EventArgs) Handles RowPageBreakMenuItem.Click
        ' The row page break and move-after-last items each have a toolbar twin that calls the
        ' same routine.
        aZzc_AamRowNxp() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRNxr_Click(sender As Object, e As EventArgs) Handles RowMoveAfterLastMenuItem.Click
        aZzc_RowLastMove() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRcl_Click(sender As Object, e As EventArgs) Handles RowClearMenuItem.Click
        aZzc_AamRowCls1() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRcp_Click(sender As Object, e As EventArgs) Handles RowCopyMenuItem.Click
        ' Copying a single row goes through CopyActiveRow. Clearing, cutting, deleting and pasting
        ' a row use the aZzc_AamRow routines.
        CopyActiveRow() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRct_Click(sender As Object, e As EventArgs) Handles RowCutMenuItem.Click
        aZzc_AamRowCut1() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRdl_Click(sender As Object, e As EventArgs) Handles RowDeleteMenuItem.Click
        aZzc_AamRowDel1() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRkl_Click(sender As Object, e As EventArgs) Handles RowInsertOffsetMenuItem.Click
        ' Insert codes for aZzc_AamRowIns1 follow the handler names. The codes are 1 for normal, 2
        ' for discount, 3 for subtotal, 4 for middle total, 5 for large total, 6 for memo, 8 for
        ' sundries and 9 for offset.
        aZzc_AamRowIns1(9) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRme_Click(sender As Object, e As EventArgs) Handles RowInsertMemoMenuItem.Click
        aZzc_AamRowIns1(6) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRmi_Click(sender As Object, e As EventArgs) Handles RowInsertDiscountMenuItem.Click

        aZzc_AamRowIns1(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRmx_Click(sender As Object, e As EventArgs) Handles RowEditMemoMenuItem.Click
        ' Editing a memo row opens the "rmx1" screen instead of calling a row routine.
        ShowScreen("rmx1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRno_Click(sender As Object, e As EventArgs) Handles RowInsertNormalMenuItem.Click
        aZzc_AamRowIns1(1) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRps_Click(sender As Object, e As EventArgs) Handles RowPasteMenuItem.Click
        aZzc_AamRowPst() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRsl_Click(sender As Object, e As EventArgs) Handles RowInsertLargeTotalMenuItem.Click
        aZzc_AamRowIns1(5) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRsm_Click(sender As Object, e As EventArgs) Handles RowInsertMiddleTotalMenuItem.Click
        aZzc_AamRowIns1(4) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRss_Click(sender As Object, e As EventArgs) Handles RowInsertSubtotalMenuItem.Click
        aZzc_AamRowIns1(3) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRxc2_Click(sender As Object, e As EventArgs) Handles RowMultiCopyMenuItem.Click
        ' Each multi-row routine returns a result that is stored in b0Dmy and ignored, as with the
        ' file routines.
        b0Dmy = CopySelectedRows() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRxd2_Click(sender As Object, e As EventArgs) Handles RowMultiDeleteMenuItem.Click
        b0Dmy = bZzc_AmxDel() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRxl2_Click(sender As Object, e As EventArgs) Handles RowMultiClearMenuItem.Click
        b0Dmy = ClearSelectedRows() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRxt2_Click(sender As Object, e As EventArgs) Handles RowMultiCutMenuItem.Click
        b0Dmy = CutSelectedRows() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuRRzp_Click(sender As Object, e As EventArgs) Handles RowInsertSundriesMenuItem.Click
        aZzc_AamRowIns1(8) : RestoreActiveFocus() : Exit Sub
    End Sub

    '設定メニュー'

    Private Sub MnuSEsbK_Click(sender As Object, e As EventArgs) Handles SettingsCompanySealMenuItem.Click
        ' Both seal items open the "esb" screen and differ only in the second argument, "kak" for
        ' the company item and "mit" for the personal item. Neither restores focus afterward.
        ShowScreen("esb", "kak") : Exit Sub
    End Sub

    Private Sub MnuSEsbM_Click(sender As Object, e As EventArgs) Handles SettingsPersonalSealMenuItem.Click
        ShowScreen("esb", "mit") : Exit Sub
    End Sub

    Private Sub MnuSHed_Click(sender As Object, e As EventArgs) Handles SettingsHeaderMenu.Click
        ShowScreen("hed1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuSIni_Click(sender As Object, e As EventArgs) Handles SettingsInitMenu.Click
        ShowScreen("ini1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuSPrs_Click(sender As Object, e As EventArgs) Handles SettingsPrintMenu.Click
        ShowScreen("prs1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuSPwd_Click(sender As Object, e As EventArgs) Handles MenuPwdItem.Click
        ' HandlePassword receives "sve", and its result is discarded.
        b0Dmy = HandlePassword("sve") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuSUcl_Click(sender As Object, e As EventArgs) Handles SettingsClearLockWarningsMenu.Click
        'データ複製
        b0Dmy = ProcessUnique(4, "", 0) : RestoreActiveFocus() : Exit Sub
    End Sub

    '質問メニュー'
    Private Sub MnuUBii_Click(sender As Object, e As EventArgs) Handles UtilityCombinedInvoiceInputMenuItem.Click
        ' StartBilling takes 2 from the combined-invoice input item and 1 from the print item. The
        ' toolbar buttons pass the same values.
        StartBilling(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUBip_Click(sender As Object, e As EventArgs) Handles UtilityCombinedInvoicePrintMenuItem.Click
        StartBilling(1) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUBrw_Click(sender As Object, e As EventArgs) Handles UtilityBrowseMenuItem.Click
        LaunchBrowser() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUDtc_Click(sender As Object, e As EventArgs) Handles UtilityClearAllDatesMenuItem.Click
        ' aZzc_DteAll takes 1 to set all dates and 2 to clear them.
        aZzc_DteAll(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUDts_Click(sender As Object, e As EventArgs) Handles UtilitySetAllDatesMenuItem.Click
        aZzc_DteAll(1) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUKmc_Click(sender As Object, e As EventArgs) Handles UtilityCustomerCallMenuItem.Click
        ' PasteMasterAao and RunMasterAction share one numbering: 1 for call, 2 for register and 3
        ' for edit. The master toolbar buttons use the same values.
        PasteMasterAao(1) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub MnuUKme_Click(sender As Object, e As EventArgs) Handles UtilityCustomerEditMenuItem.Click
        PasteMasterAao(3) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUKmr_Click(sender As Object, e As EventArgs) Handles UtilityCustomerRegisterMenuItem.Click
        PasteMasterAao(2) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub MnuUMal_Click(sender As Object, e As EventArgs) Handles UtilityMailMenuItem.Click
        SendMail() : RestoreActiveFocus() : Exit Sub

    End Sub

    Private Sub MnuUMlx_Click(sender As Object, e As EventArgs) Handles UtilityOwnMailerMenuItem.Click
        LaunchMailer() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUMsc_Click(sender As Object, e As EventArgs) Handles UtilityMasterCallMenuItem.Click
        RunMasterAction(1) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub MnuUMse_Click(sender As Object, e As EventArgs) Handles UtilityMasterEditMenuItem.Click
        RunMasterAction(3) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUMsr_Click(sender As Object, e As EventArgs) Handles UtilityMasterRegisterMenuItem.Click
        RunMasterAction(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUNbk_Click(sender As Object, e As EventArgs) Handles UtilitySimpleNumberingMenuItem.Click
        ' AssignAutoNumber takes 1 for simple numbering and 2 for serial numbering.
        AssignAutoNumber(1) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub MnuUNbt_Click(sender As Object, e As EventArgs) Handles UtilitySerialNumberingMenuItem.Click
        AssignAutoNumber(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUTnk_Click(sender As Object, e As EventArgs) Handles UtilityApplyUnitPriceMenuItem.Click
        ' The menu item named for unit prices calls ApplyTaxToRows.
        ApplyTaxToRows() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuUZpa_Click(sender As Object, e As EventArgs) Handles UtilityZipToAddressMenuItem.Click
        ' aZzc_ZipAdr takes 1 to look up an address from a postal code and 2 to look up a postal
        ' code from an address.
        aZzc_ZipAdr(1) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub MnuUZpz_Click(sender As Object, e As EventArgs) Handles UtilityAddressToZipMenuItem.Click
        aZzc_ZipAdr(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    '表示メニュー'
    Private Sub MnuVGrj_Click(sender As Object, e As EventArgs) Handles ViewGroupMenuItem.Click
        ShowScreen("grj1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuVRfl_Click(sender As Object, e As EventArgs) Handles ViewRefreshMenuItem.Click
        ' Refresh reloads through RefreshDocuments. The other view items only open screens by key.
        RefreshDocuments() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuVSmp_Click(sender As Object, e As EventArgs) Handles ViewPageTotalMenuItem.Click
        ShowScreen("smp1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuVSrt_Click(sender As Object, e As EventArgs) Handles ViewSortMenuItem.Click
        ShowScreen("srt1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    '支援と計算メニュー
    Private Sub MnuHApn_Click(sender As Object, e As EventArgs) Handles HelpProductNumberMenu.Click
        ShowScreen("apn1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub MnuHCpc_Click(sender As Object, e As EventArgs) Handles HelpDataCapacityMenuItem.Click
        ' The data capacity and folder items return without calling RestoreActiveFocus.
        aZzc_DatCapacity() : Exit Sub
    End Sub

    Private Sub MnuHExe_Click(sender As Object, e As EventArgs) Handles HelpExeFolderMenuItem.Click
        OpenProgramFolderInExplorer() : Exit Sub
    End Sub

    Private Sub MnuHFol_Click(sender As Object, e As EventArgs) Handles HelpFolderMenu.Click
        OpenInstallFolder() : Exit Sub
    End Sub

    Private Sub MnuHHlp_Click(sender As Object, e As EventArgs) Handles HelpContentsMenu.Click
        ' The help topic key is the current AaaKind with "1" appended, so "aam" gives "aam1". Any
        ' kind outside the five cases leaves sJpg empty, and ShowHelpTopic then receives "".
        Dim sJpg As String = ""
        Select Case AaaKind
            Case "aas"
                sJpg = "aas1"
            Case "aaf"
                sJpg = "aaf1"
            Case "aao"
                sJpg = "aao1"
            Case "aam"
                sJpg = "aam1"
            Case "aar"
                sJpg = "aar1"
        End Select

        ShowHelpTopic(Me, sJpg)
    End Sub

    Private Sub MnuHNtf_Click(sender As Object, e As EventArgs) Handles HelpNetworkFolderMenu.Click
        OpenNetworkFolder() : Exit Sub
    End Sub

    Private Sub MnuHSit_Click(sender As Object, e As EventArgs) Handles HelpSiteMenu.Click
        ' The site, update and inquiry items each pass True and a fixed page address to
        ' OpenSiteInBrowser.
        OpenSiteInBrowser(True, "https://www.vendor.example/") : Exit Sub
    End Sub

    Private Sub MnuHUpd_Click(sender As Object, e As EventArgs) Handles HelpUpdateMenuItem.Click
        OpenSiteInBrowser(True, "https://www.vendor.example/mib6/Mib6Upd.html") : Exit Sub
    End Sub

    Private Sub MnuHQsu_Click(sender As Object, e As EventArgs) Handles HelpInquiryMenuItem.Click
        OpenSiteInBrowser(True, "https://www.vendor.example/qfrm/SslUsr.html") : Exit Sub
    End Sub

    Private Sub MnuHVer_Click(sender As Object, e As EventArgs) Handles HelpVersionMenu.Click
        ' The version item opens the "ver1" screen and then restores focus.
        ShowScreen("ver1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    'ツールバー
    Private Sub TolBii_Click(sender As Object, e As EventArgs) Handles ToolbarCombinedInvoiceInputButton.Click
        ' Toolbar handlers from here on mirror their menu counterparts, calling the same routine
        ' with the same argument.
        StartBilling(2) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub TolBip_Click(sender As Object, e As EventArgs) Handles ToolbarCombinedInvoicePrintButton.Click
        StartBilling(1) : RestoreActiveFocus() : Exit Sub
    End Sub
    Private Sub TolCpy_Click(sender As Object, e As EventArgs) Handles CopyToolButton.Click
        ' Like the Edit menu items, the toolbar cut, copy and paste route by the focused control's
        ' name and do not restore focus.
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "cpy") : Exit Sub
    End Sub

    Private Sub TolCut_Click(sender As Object, e As EventArgs) Handles CutToolButton.Click
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "cut") : Exit Sub
    End Sub

    Private Sub TolFcp_Click(sender As Object, e As EventArgs) Handles FileCopyToolButton.Click
        b0Dmy = CopyDocumentFile() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFcx2_Click(sender As Object, e As EventArgs) Handles FileMultiCopyToolMenuItem.Click
        b0Dmy = CopyDocuments() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFdl_Click(sender As Object, e As EventArgs) Handles FileDeleteToolButton.Click
        ' This delete must pass the same ConfirmDocumentDeleteCheckBox flag as the menu delete so that both
        ' behave the same.
        b0Dmy = bZzc_FilDel(ConfirmDocumentDeleteCheckBox.Checked) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFdx2_Click(sender As Object, e As EventArgs) Handles FileMultiDeleteToolMenuItem.Click
        b0Dmy = bZzc_FlxDel() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFmv_Click(sender As Object, e As EventArgs) Handles FileMoveToolButton.Click
        b0Dmy = MoveDocumentFile() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFmx2_Click(sender As Object, e As EventArgs) Handles FileMultiMoveToolMenuItem.Click
        b0Dmy = MoveDocuments() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFnd_Click(sender As Object, e As EventArgs) Handles FindToolButton.Click
        FindText(True) : RestoreActiveFocus() : Exit Sub

    End Sub

    Private Sub TolFne_Click(sender As Object, e As EventArgs) Handles FindNextToolButton.Click
        FindText(False) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolFnw_Click(sender As Object, e As EventArgs) Handles FileNewToolButton.Click
        If Not bZzc_FilNew() Then SwitchEditMode("aas")
        RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolGrj_Click(sender As Object, e As EventArgs) Handles GroupInfoToolButton.Click
        ' This handler has no Exit Sub, but that makes no difference because End Sub follows
        ' directly.
        ShowScreen("grj1", "") : RestoreActiveFocus()
    End Sub

    Private Sub TolIni_Click(sender As Object, e As EventArgs) Handles InitialValuesToolButton.Click
        ShowScreen("ini1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolMsc_Click(sender As Object, e As EventArgs) Handles MasterCallToolButton.Click
        RunMasterAction(1) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolMse_Click(sender As Object, e As EventArgs) Handles MasterEditToolButton.Click
        RunMasterAction(3) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolMsr_Click(sender As Object, e As EventArgs) Handles MasterRegisterToolButton.Click
        RunMasterAction(2) : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolNxp_Click(sender As Object, e As EventArgs) Handles ToolbarRowPageBreakButton.Click
        aZzc_AamRowNxp() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolNxr_Click(sender As Object, e As EventArgs) Handles ToolbarRowMoveAfterLastButton.Click
        aZzc_RowLastMove() : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPcl_Click(sender As Object, e As EventArgs) Handles ToolbarClearPageButton.Click
        RemarksPageAction("cls") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPcp_Click(sender As Object, e As EventArgs) Handles ToolbarCopyPageButton.Click
        RemarksPageAction("cpy") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPdf_Click(sender As Object, e As EventArgs) Handles TolPdf.Click
        ' The PDF button sets flow 13 before opening "pra1", the same as the menu PDF item.
        PrintComposer.Settings.nKndFlw = 13 : ShowScreen("pra1", "") : RestoreActiveFocus() : Exit Sub

    End Sub

    Private Sub TolPps_Click(sender As Object, e As EventArgs) Handles ToolbarPastePageButton.Click
        RemarksPageAction("pst") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPrs_Click(sender As Object, e As EventArgs) Handles PrintSettingsToolButton.Click
        ShowScreen("prs1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPrt_Click(sender As Object, e As EventArgs) Handles PrintToolButton.Click
        PrintComposer.Settings.nKndFlw = 11 : ShowScreen("pra1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPrv_Click(sender As Object, e As EventArgs) Handles PrintPreviewToolButton.Click
        PrintComposer.Settings.nKndFlw = 12 : ShowScreen("pra1", "") : RestoreActiveFocus() : Exit Sub
    End Sub

    Private Sub TolPst_Click(sender As Object, e As EventArgs) Handles PasteToolButton.Click
        ' The toolbar paste routes through ApplyTableEdit with "pst" and, like the other toolbar
        ' edit buttons, does not call RestoreActiveFocus.
        ApplyTableEdit(ActiveMdiChild.ActiveControl.Name, "pst") : Exit Sub
    End Sub
End Class
