' Handles events for the main form: its row toolbar buttons, a navigation sheet and two
' screen-switch bar sheets. Each toolbar click runs one AppConfig action, or opens a screen
' through ScreenRouter, and then calls RestoreActiveFocus. Each sheet event goes first to
' SheetHelper, and a cell click acts only when SheetHelper returns the o1Znl flag as True.
' SwitchEditMode is the main path for a bar click. It can send a move away from the list back to
' the list, repaints the bar, sets which menu items and toolbar buttons are enabled, shows one of
' five child forms and stores the final kind in AppStartup.AaaKind. InitializeChildForms makes
' those five forms MDI children and hooks Validated on all their controls, so each form's
' ActiveControl stays set for later focus calls.
Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '一覧選択領域(Aas)－ボタン群_eventhandle呼出
    Private Sub XtaNav1_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles XtaNav1.CellNotify
        Dim o1Znl As Boolean = False
        Dim o1DlgClk As Boolean = False
        Dim o1PrnTrm As Boolean = False
        ' SheetHelper gets the sheet and the event and reports back through the three Boolean
        ' flags. Only o1Znl is read after the call, and when it is True the click goes on to
        ' NavigateFromCell. o1DlgClk and o1PrnTrm are locals that are dropped when the handler
        ' ends.
        SheetHelper.aXta_CelNtf(XtaNav1, e, 1, o1DlgClk, o1Znl, o1PrnTrm)
        If o1Znl = True Then
            NavigateFromCell(e)
        End If
    End Sub

    '明細(Aam)－表II クリック
    Private Sub TolRxd2_Click(sender As Object, e As EventArgs) Handles ToolbarRowMultiDeleteMenuItem.Click
        ' The Boolean result of the multi-row command is stored in MessageDialogs.b0Dmy and
        ' nothing in this file reads it. The same holds for the other multi-row handlers below.
        MessageDialogs.b0Dmy = AppConfig.bZzc_AmxDel()
        ' Every toolbar handler in this file ends with this call, after its action has run, so the
        ' focus step always follows the command and never comes before it.
        RestoreActiveFocus()
    End Sub
    '行攻─切取 クリック
    Private Sub TolRct_Click(sender As Object, e As EventArgs) Handles ToolbarRowCutButton.Click
        AppConfig.aZzc_AamRowCut1()
        RestoreActiveFocus()
    End Sub
    '行攻─複写 クリック
    Private Sub TolRcp_Click(sender As Object, e As EventArgs) Handles ToolbarRowCopyButton.Click
        AppConfig.CopyActiveRow()
        RestoreActiveFocus()
    End Sub
    '行攻─貼付 クリック
    Private Sub TolRps_Click(sender As Object, e As EventArgs) Handles ToolbarRowPasteButton.Click
        AppConfig.aZzc_AamRowPst()
        RestoreActiveFocus()
    End Sub
    '行攻─削除 クリック
    Private Sub TolRdl_Click(sender As Object, e As EventArgs) Handles ToolbarRowDeleteButton.Click
        AppConfig.aZzc_AamRowDel1()
        RestoreActiveFocus()
    End Sub
    '行攻－クリア クリック
    Private Sub TolRcl_Click(sender As Object, e As EventArgs) Handles ToolbarRowClearButton.Click
        AppConfig.aZzc_AamRowCls1()
        RestoreActiveFocus()
    End Sub
    '行攻─空白上 クリック
    Private Sub TolRxl2_Click(sender As Object, e As EventArgs) Handles ToolbarRowMultiClearMenuItem.Click
        MessageDialogs.b0Dmy = AppConfig.ClearSelectedRows()
        RestoreActiveFocus()
    End Sub
    '行攻－複写 クリック
    Private Sub TolRxc2_Click(sender As Object, e As EventArgs) Handles ToolbarRowMultiCopyMenuItem.Click
        MessageDialogs.b0Dmy = AppConfig.CopySelectedRows()
        RestoreActiveFocus()
    End Sub
    '行攻－切取 クリック
    Private Sub TolRxt2_Click(sender As Object, e As EventArgs) Handles ToolbarRowMultiCutMenuItem.Click
        MessageDialogs.b0Dmy = AppConfig.CutSelectedRows()
        RestoreActiveFocus()
    End Sub
    '行攻－空白行挿入 クリック
    Private Sub TolRno_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertNormalButton.Click
        ' The argument selects the kind of insertion that aZzc_AamRowIns1 performs. The insert
        ' buttons in this file pass 1 to 6, 8 and 9, each button a different value, so changing
        ' one number changes what that single button inserts.
        AppConfig.aZzc_AamRowIns1(1)
        RestoreActiveFocus()
    End Sub
    '行攻－コメント行追加 クリック
    Private Sub TolRmi_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertDiscountButton.Click
        AppConfig.aZzc_AamRowIns1(2)
        RestoreActiveFocus()
    End Sub
    '行攻－小計行追加 クリック
    Private Sub TolRss_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertSubtotalButton.Click
        AppConfig.aZzc_AamRowIns1(3)
        RestoreActiveFocus()
    End Sub
    '行攻－小計空白行挿入 クリック
    Private Sub TolRsm_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertMiddleTotalButton.Click
        AppConfig.aZzc_AamRowIns1(4)
        RestoreActiveFocus()
    End Sub
    '行攻－小計行削除 クリック
    Private Sub TolRsl_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertLargeTotalButton.Click
        AppConfig.aZzc_AamRowIns1(5)
        RestoreActiveFocus()
    End Sub
    '行攻－明細空白行挿入 クリック
    Private Sub TolRme_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertMemoButton.Click
        AppConfig.aZzc_AamRowIns1(6)
        RestoreActiveFocus()
    End Sub
    '行攻－小計改ページ 挿入 クリック
    Private Sub TolRzp_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertSundriesButton.Click
        AppConfig.aZzc_AamRowIns1(8)
        RestoreActiveFocus()
    End Sub
    '行攻－行記号 挿入 クリック
    Private Sub TolRkl_Click(sender As Object, e As EventArgs) Handles ToolbarRowInsertOffsetButton.Click
        AppConfig.aZzc_AamRowIns1(9)
        RestoreActiveFocus()
    End Sub
    '行攻－見出Ｈ（固定） 複写 クリック
    Private Sub TolRmx_Click_1(sender As Object, e As EventArgs) Handles ToolbarRowEditMemoButton.Click
        ' The screen is opened by its string key ("rmx1") with an empty second argument, so the
        ' key must match what ScreenRouter.ShowScreen expects.
        ScreenRouter.ShowScreen("rmx1", "")
        RestoreActiveFocus()
    End Sub

    Private Sub TolSmp_Click(sender As Object, e As EventArgs) Handles PageTotalToolButton.Click
        ScreenRouter.ShowScreen("smp1", "")
        RestoreActiveFocus()
    End Sub

    Private Sub TolSve_Click(sender As Object, e As EventArgs) Handles SaveToolButton.Click
        ' The wait message is shown before the save and hidden after it, with the same text in
        ' both calls.
        AppConfig.aZzc_Msg(True, "しばらくお待ちください…")
        ' AppStartup.Changed is cleared only when SaveFile returns True, so a failed save leaves
        ' the document marked as changed.
        If BillingLoader.SaveFile("aax", "") Then AppStartup.Changed = False
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
        RestoreActiveFocus()
    End Sub

    Private Sub TolTnk_Click_1(sender As Object, e As EventArgs) Handles ToolbarApplyUnitPriceButton.Click
        AppConfig.ApplyTaxToRows()
        RestoreActiveFocus()
    End Sub

    Private Sub XtaAaa1_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles ScreenBarSheet.CellNotify
        Dim o1Znl As Boolean = False
        Dim o1DlgClk As Boolean = False
        Dim o1PrnTrm As Boolean = False
        SheetHelper.aXta_CelNtf(ScreenBarSheet, e, 1, o1DlgClk, o1Znl, o1PrnTrm)
        If o1Znl = True Then
            Dim xCel As Position
            xCel = e.Position
            ' The bar runs down the sheet, so the row is used. Rows 1, 3, 5, 7 and 9 (zero-based)
            ' give y = 2, 4, 6, 8, 10, and these are the cells that aAaa_DspBar enables or
            ' disables. The coloured even rows fall outside the Select and do nothing. Example: a
            ' click on row 5 gives y = 6, which calls SwitchEditMode("aao").
            Dim y As Integer = xCel.Row + 1
            Select Case y
                Case 2 '基幹データ(整理番号、顧客追加)
                    ' Only the move to the list asks AppConfig.ConfirmDiscardChanges first. If it
                    ' returns False, nothing switches. The other four screens are switched to
                    ' without asking.
                    If AppConfig.ConfirmDiscardChanges = True Then
                        SwitchEditMode("aas")
                    End If
                Case 4 '書式定義
                    SwitchEditMode("aaf")
                Case 6 '表書定義
                    SwitchEditMode("aao")
                Case 8 '明細書定義
                    SwitchEditMode("aam")
                Case 10 '備考定義
                    SwitchEditMode("aar")
            End Select
        End If
    End Sub

    Private Sub XtaAaa1_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles ScreenBarSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(ScreenBarSheet)
    End Sub

    Private Sub XtaAaa1_GotFocus(sender As Object, e As EventArgs) Handles ScreenBarSheet.GotFocus
        SheetHelper.aXta_GotFoc(ScreenBarSheet)
    End Sub

    ''' <summary>
    ''' Key events pass 11 to SheetHelper where CellNotify passes 1. The returned flags are locals
    ''' and are not read afterwards.
    ''' </summary>
    Private Sub XtaAaa1_KeyDown(sender As Object, e As KeyEventArgs) Handles ScreenBarSheet.KeyDown
        Dim o1Znl As Boolean = False
        Dim o1PrnTrm As Boolean = False
        SheetHelper.aXta_KeyDwn(ScreenBarSheet, e, 11, o1Znl, o1PrnTrm)
    End Sub

    Private Sub XtaAaa1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ScreenBarSheet.KeyPress
        Dim o1DlgClk As Boolean = False
        SheetHelper.aXta_KeyPrs(e, o1DlgClk)
    End Sub

    Private Sub ScreenBarSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles ScreenBarSheet.KeyUp
        SheetHelper.aXta_KeyUpp(ScreenBarSheet, e)
    End Sub

    Private Sub XtaAaa1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles ScreenBarSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(ScreenBarSheet)
    End Sub

    ''' <summary>
    ''' This handler is empty, so column resizes on XtaNav1 do not reach SheetHelper.aXta_ColWid as
    ''' they do for ScreenBarSheet and TopScreenBarSheet.
    ''' </summary>
    Private Sub XtaNav1_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles XtaNav1.ColumnWidthChanged
    End Sub

    Private Sub XtaNav1_GotFocus(sender As Object, e As EventArgs) Handles XtaNav1.GotFocus
        SheetHelper.aXta_GotFoc(XtaNav1)
    End Sub

    Private Sub XtaNav1_KeyDown(sender As Object, e As KeyEventArgs) Handles XtaNav1.KeyDown
        Dim o1Znl As Boolean = False
        Dim o1PrnTrm As Boolean = False
        SheetHelper.aXta_KeyDwn(XtaNav1, e, 11, o1Znl, o1PrnTrm)
    End Sub

    Private Sub XtaNav1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles XtaNav1.KeyPress
        Dim o1DlgClk As Boolean = False
        SheetHelper.aXta_KeyPrs(e, o1DlgClk)
    End Sub

    Private Sub XtaNav1_KeyUp(sender As Object, e As KeyEventArgs) Handles XtaNav1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaNav1, e)
    End Sub

    Private Sub XtaNav1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles XtaNav1.LeaveCell
        SheetHelper.aXta_LeaveCel(XtaNav1)
    End Sub

    Private Sub XtaZ061_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles TopScreenBarSheet.CellNotify
        Dim o1Znl As Boolean = False
        Dim o1DlgClk As Boolean = False
        Dim o1PrnTrm As Boolean = False
        SheetHelper.aXta_CelNtf(TopScreenBarSheet, e, 1, o1DlgClk, o1Znl, o1PrnTrm)
        If o1Znl = True Then
            Dim xCel As Position
            xCel = e.Position
            ' This is the same mapping as XtaAaa1_CellNotify, but read from the column, because
            ' the bar on TopScreenBarSheet runs across.
            Dim y As Integer = xCel.Column + 1
            Select Case y
                Case 2 '基幹データ(整理番号、顧客追加)
                    ' As on ScreenBarSheet, only the list cell needs ConfirmDiscardChanges to
                    ' return True before the switch.
                    If AppConfig.ConfirmDiscardChanges = True Then
                        SwitchEditMode("aas")
                    End If
                Case 4 '書式定義
                    SwitchEditMode("aaf")
                Case 6 '表書定義
                    SwitchEditMode("aao")
                Case 8 '明細書定義
                    SwitchEditMode("aam")
                Case 10 '備考定義
                    SwitchEditMode("aar")
            End Select
        End If
    End Sub
    Private Sub XtaZ061_GotFocus(sender As Object, e As EventArgs) Handles TopScreenBarSheet.GotFocus
        SheetHelper.aXta_GotFoc(TopScreenBarSheet)
    End Sub

    Private Sub XtaZ061_KeyDown(sender As Object, e As KeyEventArgs) Handles TopScreenBarSheet.KeyDown
        Dim o1Znl As Boolean = False
        Dim o1PrnTrm As Boolean = False
        SheetHelper.aXta_KeyDwn(TopScreenBarSheet, e, 11, o1Znl, o1PrnTrm)
    End Sub

    Private Sub XtaZ061_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TopScreenBarSheet.KeyPress
        Dim o1DlgClk As Boolean = False
        SheetHelper.aXta_KeyPrs(e, o1DlgClk)
    End Sub

    Private Sub XtaZ061_KeyUp(sender As Object, e As KeyEventArgs) Handles TopScreenBarSheet.KeyUp
        SheetHelper.aXta_KeyUpp(TopScreenBarSheet, e)
    End Sub

    Private Sub XtaZ061_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles TopScreenBarSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(TopScreenBarSheet)
    End Sub

    Private Sub XtaZ061_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles TopScreenBarSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(TopScreenBarSheet)
    End Sub

    ''' <summary>
    ''' Switches the main form to one of five screens: "aas", "aaf", "aao", "aam" or "aar". The
    ''' requested kind can be changed to "aas" before anything is shown. The bar, the menus, the
    ''' toolbars, the visible child form and the title all use that final kind, and at the end the
    ''' kind is written to AppStartup.AaaKind.
    ''' </summary>
    Private Sub SwitchEditMode(ByVal qKnd As String)

        Dim s1ClrStt As System.Drawing.Color
        Dim s1ClrEnd As System.Drawing.Color
        Dim o1Aaf As Boolean
        Dim o1Aam As Boolean
        Dim o1Aao As Boolean
        Dim o1Aar As Boolean
        Dim o1Aas As Boolean
        Dim x1UpmAay As Integer
        s1ClrStt = Color.Transparent
        s1ClrEnd = Color.White
        ' All five flags start False, and the Select further down sets at most one of them. Every
        ' Enabled rule below is built from these flags.
        o1Aaf = False : o1Aam = False : o1Aao = False : o1Aar = False : o1Aas = False
        ' x1UpmAay starts at 0. Only the value 1 keeps the user on the list when leaving it.
        x1UpmAay = 0
        ' Static, so the value lasts for the life of the form. Only the first switch to "aao"
        ' focuses CustomerSheet. Later switches give focus back to the control that was active in
        ' CoverForm.
        Static o0OpnOnce1 As Boolean = True
        Select Case qKnd
            Case "aas" '指定の場合は前回分を消す
                ' On a move to the list, ProcessUnique is called with 3 and Nothing, and its
                ' result is put in b0Dmy and not used.
                MessageDialogs.b0Dmy = BillingLoader.ProcessUnique(3, "aax", Nothing)
            Case Else
                ' The checks run only when the current screen, recorded by the previous call, is
                ' the list. Moves between the other four screens skip them.
                Select Case AppStartup.AaaKind
                    Case "aas"
                        ' If ProcessUnique returns False, x1UpmAay is forced to 1. Example: a move
                        ' from the list to "aam" where the call fails gives x1UpmAay = 1, so qKnd
                        ' becomes "aas" and the list stays shown.
                        If BillingLoader.ProcessUnique(1, "aax", x1UpmAay) = False Then
                            x1UpmAay = 1
                        End If
                        Select Case x1UpmAay
                            Case 1 'すでに適用済（月が１つ）の場合
                                qKnd = "aas"
                            Case Else
                                ' When x1UpmAay is not 1, LoadDocumentList runs, and a False
                                ' result also sends qKnd back to "aas".
                                If AppConfig.LoadDocumentList() = False Then
                                    qKnd = "aas"
                                End If
                        End Select
                    Case Else
                End Select

        End Select

        Select Case AppStartup.CustomerName
            Case "山田太郎"
                ' UpdateGroupLabel receives the kind as it stands after any redirect to "aas", not
                ' the kind first requested.
                AppConfig.UpdateGroupLabel(qKnd)
            Case Else
        End Select

        ' One customer uses TopScreenBarSheet as its bar, and ScreenBarSheet is not repainted for that
        ' customer. All others use ScreenBarSheet.
        Select Case AppStartup.CustomerName
            Case "株式会社ひかり工業"
                ' The bar is painted with the final kind, so after a redirect the list cell is
                ' highlighted, not the cell that was clicked.
                UpdateSecondBarSheet(qKnd)
            Case Else
                aAaa_DspBar(qKnd)
        End Select

        ' A kind outside the five cases leaves every flag False. Every "Not (...)" item is then
        ' enabled, every plain-flag item is disabled and no child form is shown, but AaaKind is
        ' still set to that kind.
        Select Case qKnd
            Case "aas"
                o1Aas = True
            Case "aaf"
                o1Aaf = True
            Case "aao"
                o1Aao = True
            Case "aam"
                o1Aam = True
            Case "aar"
                o1Aar = True
        End Select

        ' Two kinds of rule are used. Items written as Not (flag) are off only on their own
        ' screen. Items written as (flag) are on only on their screen. Example: for "aam",
        ' ScreenDetailMenuItem is off, FileSaveMenuItem is on, and FileImportDetailMenuItem and
        ' FileExportDetailMenuItem are on.
        ScreenListMenuItem.Enabled = Not (o1Aas)
        ScreenFormatMenuItem.Enabled = Not (o1Aaf)
        ScreenCoverMenuItem.Enabled = Not (o1Aao)
        ScreenDetailMenuItem.Enabled = Not (o1Aam)
        ScreenRemarksMenuItem.Enabled = Not (o1Aar)
        FileSaveMenuItem.Enabled = Not (o1Aas)
        FileGroupMenuItem.Enabled = (o1Aas)
        FileCopyMenuItem.Enabled = (o1Aas)
        FileMoveMenuItem.Enabled = (o1Aas)
        FileDeleteMenuItem.Enabled = (o1Aas)
        FileMultiMenuItem.Enabled = (o1Aas)
        FileExportListMenuItem.Enabled = (o1Aas)
        FileImportDetailMenuItem.Enabled = (o1Aam)
        FileExportDetailMenuItem.Enabled = (o1Aam)

        ' The general edit commands are disabled only on the list. Every other screen gets them.
        EditUndoMenuItem.Enabled = Not (o1Aas)
        EditCutMenuItem.Enabled = Not (o1Aas)
        EditCopyMenuItem.Enabled = Not (o1Aas)
        EditPasteMenuItem.Enabled = Not (o1Aas)
        MnuEDel.Enabled = Not (o1Aas)
        MnuEAll.Enabled = Not (o1Aas)
        ' Find and Find Next are enabled on the list, detail and remarks screens, and so are off
        ' on the format and cover screens.
        EditFindMenuItem.Enabled = (o1Aas Or o1Aam Or o1Aar)
        EditFindNextMenuItem.Enabled = (o1Aas Or o1Aam Or o1Aar)
        EditCopyPageMenu.Enabled = (o1Aar)
        EditPastePageMenu.Enabled = (o1Aar)
        EditClearPageMenu.Enabled = (o1Aar)

        ViewSortMenuItem.Enabled = (o1Aas)
        ViewRefreshMenuItem.Enabled = (o1Aas)
        ViewPageTotalMenuItem.Enabled = Not (o1Aas)

        UtilityCombinedInvoicePrintMenuItem.Enabled = (o1Aas)
        UtilityCombinedInvoiceInputMenuItem.Enabled = (o1Aas)
        UtilityMasterCallMenuItem.Enabled = Not (o1Aas)
        UtilityMasterRegisterMenuItem.Enabled = Not (o1Aas)
        UtilityMasterEditMenuItem.Enabled = Not (o1Aas)
        UtilitySimpleNumberingMenuItem.Enabled = (o1Aao)
        UtilitySerialNumberingMenuItem.Enabled = (o1Aao)
        UtilityZipToAddressMenuItem.Enabled = (o1Aao)
        UtilityAddressToZipMenuItem.Enabled = (o1Aao)
        UtilityCustomerCallMenuItem.Enabled = (o1Aao)
        UtilityCustomerRegisterMenuItem.Enabled = (o1Aao)
        UtilityCustomerEditMenuItem.Enabled = (o1Aao)
        UtilityMailMenuItem.Enabled = (o1Aao)
        UtilityOwnMailerMenuItem.Enabled = (o1Aao)
        UtilityBrowseMenuItem.Enabled = (o1Aao)
        UtilitySetAllDatesMenuItem.Enabled = (o1Aao)
        UtilityClearAllDatesMenuItem.Enabled = (o1Aao)
        UtilityApplyUnitPriceMenuItem.Enabled = (o1Aam)

        ' The row menu opens on both the detail and remarks screens, but inside it only "move
        ' after last" is on for remarks. All other row items need "aam".
        RowEditMenu.Enabled = (o1Aam Or o1Aar)
        RowCutMenuItem.Enabled = (o1Aam)
        RowCopyMenuItem.Enabled = (o1Aam)
        RowPasteMenuItem.Enabled = (o1Aam)
        RowDeleteMenuItem.Enabled = (o1Aam)
        RowClearMenuItem.Enabled = (o1Aam)
        RowMultiMenuItem.Enabled = (o1Aam)
        RowInsertNormalMenuItem.Enabled = (o1Aam)
        RowInsertDiscountMenuItem.Enabled = (o1Aam)
        RowInsertSubtotalMenuItem.Enabled = (o1Aam)
        RowInsertMiddleTotalMenuItem.Enabled = (o1Aam)
        RowInsertLargeTotalMenuItem.Enabled = (o1Aam)
        RowInsertMemoMenuItem.Enabled = (o1Aam)
        RowInsertSundriesMenuItem.Enabled = (o1Aam)
        RowInsertOffsetMenuItem.Enabled = (o1Aam)
        RowEditMemoMenuItem.Enabled = (o1Aam)
        RowPageBreakMenuItem.Enabled = (o1Aam)
        RowMoveAfterLastMenuItem.Enabled = (o1Aam Or o1Aar)

        ' The settings entries in this group are enabled only on the list screen.
        SettingsHeaderMenu.Enabled = (o1Aas)
        MenuPwdItem.Enabled = (o1Aas)
        SettingsClearLockWarningsMenu.Enabled = (o1Aas)
        ' The product number menu depends on the application kind, not the screen. It is on only when
        ' nKndApp is 1 or 2.
        Select Case AppConfig.o1App.nKndApp
            Case 1
                HelpProductNumberMenu.Enabled = True
            Case 2
                HelpProductNumberMenu.Enabled = True
            Case Else
                HelpProductNumberMenu.Enabled = False
        End Select


        ' These toolbar rules match the menu rules above item for item, so a change to one
        ' screen's allowed commands must be made in both places.
        SaveToolButton.Enabled = Not (o1Aas)
        FileCopyToolButton.Enabled = (o1Aas)
        FileMoveToolButton.Enabled = (o1Aas)
        FileDeleteToolButton.Enabled = (o1Aas)
        FileMultiSplitButton.Enabled = (o1Aas)
        CutToolButton.Enabled = Not (o1Aas)
        CopyToolButton.Enabled = Not (o1Aas)
        PasteToolButton.Enabled = Not (o1Aas)
        FindToolButton.Enabled = (o1Aas Or o1Aam Or o1Aar)
        FindNextToolButton.Enabled = (o1Aas Or o1Aam Or o1Aar)
        PageTotalToolButton.Enabled = Not (o1Aas)
        MasterCallToolButton.Enabled = Not (o1Aas)
        MasterRegisterToolButton.Enabled = Not (o1Aas)
        MasterEditToolButton.Enabled = Not (o1Aas)
        ToolbarCombinedInvoicePrintButton.Enabled = (o1Aas)
        ToolbarCombinedInvoiceInputButton.Enabled = (o1Aas)
        ToolbarRowCutButton.Enabled = (o1Aam)
        ToolbarRowCopyButton.Enabled = (o1Aam)
        ToolbarRowPasteButton.Enabled = (o1Aam)
        ToolbarRowDeleteButton.Enabled = (o1Aam)
        ToolbarRowClearButton.Enabled = (o1Aam)
        ToolbarRowMultiSplitButton.Enabled = (o1Aam)
        ToolbarRowInsertNormalButton.Enabled = (o1Aam)
        ToolbarRowInsertDiscountButton.Enabled = (o1Aam)
        ToolbarRowInsertSubtotalButton.Enabled = (o1Aam)
        ToolbarRowInsertMiddleTotalButton.Enabled = (o1Aam)
        ToolbarRowInsertLargeTotalButton.Enabled = (o1Aam)
        ToolbarRowInsertMemoButton.Enabled = (o1Aam)
        ToolbarRowInsertSundriesButton.Enabled = (o1Aam)
        ToolbarRowInsertOffsetButton.Enabled = (o1Aam)
        ToolbarRowEditMemoButton.Enabled = (o1Aam)
        ToolbarRowPageBreakButton.Enabled = (o1Aam)
        ToolbarRowMoveAfterLastButton.Enabled = (o1Aam Or o1Aar)
        ToolbarApplyUnitPriceButton.Enabled = (o1Aam)
        ToolbarCopyPageButton.Enabled = (o1Aar)
        ToolbarPastePageButton.Enabled = (o1Aar)
        ToolbarClearPageButton.Enabled = (o1Aar)

        ' The Z buttons are set only for the customer that uses TopScreenBarSheet. For everyone else they
        ' keep whatever state they had.
        Select Case AppStartup.CustomerName
            Case "株式会社ひかり工業"
                ToolbarCombinedInvoicePrintZButton.Enabled = (o1Aas)
                ToolbarCombinedInvoiceInputZButton.Enabled = (o1Aas)
                ToolbarRowCutZButton.Enabled = (o1Aam)
                ToolbarRowCopyZButton.Enabled = (o1Aam)
                ToolbarRowPasteZButton.Enabled = (o1Aam)
                ToolbarRowDeleteZButton.Enabled = (o1Aam)
                ToolbarRowClearZButton.Enabled = (o1Aam)
                ToolbarRowMultiZSplitButton.Enabled = (o1Aam)
                ToolbarRowInsertNormalZButton.Enabled = (o1Aam)
                ToolbarRowInsertDiscountZButton.Enabled = (o1Aam)
                ToolbarRowInsertSubtotalZButton.Enabled = (o1Aam)
                ToolbarRowInsertMiddleTotalZButton.Enabled = (o1Aam)
                ToolbarRowInsertLargeTotalZButton.Enabled = (o1Aam)
                ToolbarRowInsertMemoZButton.Enabled = (o1Aam)
                ToolbarRowInsertSundriesZButton.Enabled = (o1Aam)
                ToolbarRowInsertOffsetZButton.Enabled = (o1Aam)
                ToolbarRowEditMemoZButton.Enabled = (o1Aam)
                ToolbarRowPageBreakZButton.Enabled = (o1Aam)
                ToolbarRowMoveAfterLastZButton.Enabled = (o1Aam Or o1Aar)
                ToolbarApplyUnitPriceZButton.Enabled = (o1Aam)
                ToolbarCopyPageZButton.Enabled = (o1Aar)
                ToolbarPastePageZButton.Enabled = (o1Aar)
                ToolbarClearPageZButton.Enabled = (o1Aar)
                ToolbarRowInsertTransportZButton.Enabled = (o1Aam)
                ToolbarTransportRowSettingsZButton.Enabled = (o1Aam)
            Case Else
        End Select

        ' The title gets a suffix for the screen, and the target form is shown after the other
        ' four are hidden. A form's Visible is set to False only if it is visible now.
        Select Case qKnd
            Case "aas"
                Me.Text = AppStartup.q1TtlBar & "－「一覧選択」"
                If ScreenRouter.FormatForm.Visible = True Then ScreenRouter.FormatForm.Visible = False
                If ScreenRouter.CoverForm.Visible = True Then ScreenRouter.CoverForm.Visible = False
                If ScreenRouter.DetailForm.Visible = True Then ScreenRouter.DetailForm.Visible = False
                If ScreenRouter.RemarksForm.Visible = True Then ScreenRouter.RemarksForm.Visible = False
                ScreenRouter.ListForm.Visible = True
            Case "aaf"
                Me.Text = AppStartup.q1TtlBar & "－「書式入力」"
                If ScreenRouter.ListForm.Visible = True Then ScreenRouter.ListForm.Visible = False
                If ScreenRouter.CoverForm.Visible = True Then ScreenRouter.CoverForm.Visible = False
                If ScreenRouter.DetailForm.Visible = True Then ScreenRouter.DetailForm.Visible = False
                If ScreenRouter.RemarksForm.Visible = True Then ScreenRouter.RemarksForm.Visible = False
                ScreenRouter.FormatForm.Visible = True

            Case "aao"
                Me.Text = AppStartup.q1TtlBar & "－「表書入力」"
                If ScreenRouter.ListForm.Visible = True Then ScreenRouter.ListForm.Visible = False
                If ScreenRouter.FormatForm.Visible = True Then ScreenRouter.FormatForm.Visible = False
                If ScreenRouter.DetailForm.Visible = True Then ScreenRouter.DetailForm.Visible = False
                If ScreenRouter.RemarksForm.Visible = True Then ScreenRouter.RemarksForm.Visible = False
                ' The customer sheet is hidden while the form becomes visible and is shown again
                ' after it.
                With ScreenRouter.CoverForm
                    .CustomerSheet.Visible = False
                    .Visible = True
                    .CustomerSheet.Visible = True
                    If o0OpnOnce1 = True Then
                        o0OpnOnce1 = False
                        .CustomerSheet.Focus()
                    Else
                        ' This line assumes CoverForm.ActiveControl is not Nothing.
                        ' ChildControl_Validated keeps it set for the controls hooked in
                        ' InitializeChildForms.
                        .ActiveControl.Focus()
                    End If
                End With

            Case "aam"
                Me.Text = AppStartup.q1TtlBar & "－「明細入力」"
                If ScreenRouter.ListForm.Visible = True Then ScreenRouter.ListForm.Visible = False
                If ScreenRouter.FormatForm.Visible = True Then ScreenRouter.FormatForm.Visible = False
                If ScreenRouter.CoverForm.Visible = True Then ScreenRouter.CoverForm.Visible = False
                If ScreenRouter.RemarksForm.Visible = True Then ScreenRouter.RemarksForm.Visible = False
                With ScreenRouter.DetailForm
                    .DataSheet.Visible = False
                    .Visible = True
                    .DataSheet.Visible = True
                    ' The detail and remarks screens always put the focus on their sheet. Unlike
                    ' the cover screen, they keep no first-time flag.
                    .DataSheet.Focus()
                End With
            Case "aar"
                Me.Text = AppStartup.q1TtlBar & "－「備考入力」"
                If ScreenRouter.ListForm.Visible = True Then ScreenRouter.ListForm.Visible = False
                If ScreenRouter.FormatForm.Visible = True Then ScreenRouter.FormatForm.Visible = False
                If ScreenRouter.CoverForm.Visible = True Then ScreenRouter.CoverForm.Visible = False
                If ScreenRouter.DetailForm.Visible = True Then ScreenRouter.DetailForm.Visible = False
                With ScreenRouter.RemarksForm
                    .RemarksSheet.Visible = False
                    .Visible = True
                    .RemarksSheet.Visible = True
                    .RemarksSheet.Focus()
                End With
        End Select
        ' The final kind is stored after any redirect, and the next call reads it at the AaaKind
        ' Select to decide whether the leave-the-list checks run.
        AppStartup.AaaKind = qKnd
        Select Case AppStartup.CustomerName
            Case "架空物産合同会社"
                ' For this customer the page-total menu item and tool button are hidden on every
                ' switch, whatever the screen.
                ViewPageTotalMenuItem.Visible = False
                PageTotalToolButton.Visible = False
            Case "長内重機サービス"
                ' For this customer BtnCst1 is enabled on every screen except the list.
                BtnCst1.Enabled = Not (qKnd = "aas")
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Makes each of the five screen forms an MDI child of this form, hidden, docked to fill and
    ''' given a lavender background. It then hooks Validated on all their controls.
    ''' </summary>
    Private Sub InitializeChildForms()
        With ScreenRouter.ListForm
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.Lavender
            .Dock = DockStyle.Fill
        End With
        With ScreenRouter.FormatForm
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.Lavender
            .Dock = DockStyle.Fill
        End With
        With ScreenRouter.CoverForm
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.Lavender
            .Dock = DockStyle.Fill
        End With
        With ScreenRouter.DetailForm
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.Lavender
            .Dock = DockStyle.Fill
        End With
        With ScreenRouter.RemarksForm
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.Lavender
            .Dock = DockStyle.Fill
        End With
        ' This loop must run after the MdiParent assignments, because only then are the five forms
        ' in MdiChildren. Any other MDI child present at that moment is hooked as well.
        For Each oFrm As Form In MdiChildren
            KeepActiveControl(oFrm)
        Next
    End Sub

    ' Mono clears a screen's ActiveControl when the focus leaves the screen, for this form's own
    ' controls or for another screen; .NET keeps it, and RestoreActiveFocus, SwitchEditMode and
    ' the edit and master commands read it. Mono then validates the controls it has left, the one
    ' that had the focus first, so that one is put back into Mono's field of the screen there.
    Private ReadOnly oActFld As Reflection.FieldInfo = GetType(ContainerControl).GetField("active_control", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

    ''' <summary>
    ''' Walks the control tree recursively, so nested controls inside panels or group boxes get the
    ''' handler too. Controls added after this call are not hooked, and calling it twice on the same
    ''' form would attach the handler twice.
    ''' </summary>
    Private Sub KeepActiveControl(ByVal oPar As Control)
        For Each oCtl As Control In oPar.Controls
            AddHandler oCtl.Validated, AddressOf ChildControl_Validated
            KeepActiveControl(oCtl)
        Next
    End Sub

    ''' <summary>
    ''' The form is found from the validated control itself, so one handler serves every hooked
    ''' form.
    ''' </summary>
    Private Sub ChildControl_Validated(sender As Object, e As EventArgs)
        Dim oFrm As Form = CType(sender, Control).FindForm()
        ' The field is written only while the form's ActiveControl is Nothing, so the first
        ' control validated wins and later Validated events leave it unchanged.
        If oFrm.ActiveControl Is Nothing Then oActFld.SetValue(oFrm, sender)
    End Sub

    ''' <summary>
    ''' Maps the clicked column of the navigation sheet to a code for AppConfig.aZzc_NavMov. Columns
    ''' 3 and 7 (zero-based) give y = 4 and y = 8, which have no case, so those cells do not
    ''' navigate. Example: a click on column 5 gives y = 6, which calls aZzc_NavMov(22).
    ''' </summary>
    Private Sub NavigateFromCell(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim y As Integer = 0
        '行・列
        y = e.Position.Column + 1
        Select Case y
            Case 1 '一覧選択
                AppConfig.aZzc_NavMov(11)
            Case 2 '一覧追加
                AppConfig.aZzc_NavMov(12)
            Case 3 '一覧削除
                AppConfig.aZzc_NavMov(13)
            Case 5 '前１年月
                AppConfig.aZzc_NavMov(21)
            Case 6 '前年月
                AppConfig.aZzc_NavMov(22)
            Case 7 '翌年月
                AppConfig.aZzc_NavMov(23)
            Case 9 '翌１年月
                AppConfig.aZzc_NavMov(31)
            Case 10 '翌２年月
                AppConfig.aZzc_NavMov(32)
        End Select
        ' The focus call runs for every column, including the ones that have no case.
        RestoreActiveFocus()
    End Sub
    ''' <summary>
    ''' On ScreenBarSheet the second Position argument varies. This matches the Row read in
    ''' XtaAaa1_CellNotify.
    ''' </summary>
    Private Sub aAaa_DspBar(ByVal qKnd As String)
        '使用中のバーを表示する
        Dim x As Integer = 0
        ' y2 (Lime) marks the current screen and y1 (SeaGreen) marks the others.
        Dim y1, y2 As Color
        Dim s1Knd As String = ""
        y1 = Color.SeaGreen
        y2 = Color.Lime
        With ScreenBarSheet
            ' Each pass covers one screen with two rows: row x - 1 is the coloured cell and row x
            ' is the clickable cell. x = 1, 3, 5, 7, 9 gives the pairs (0,1), (2,3), (4,5), (6,7),
            ' (8,9).
            For x = 1 To 9 Step 2
                Select Case x
                    Case 1
                        s1Knd = "aas"
                    Case 3
                        s1Knd = "aaf"
                    Case 5
                        s1Knd = "aao"
                    Case 7
                        s1Knd = "aam"
                    Case 9
                        s1Knd = "aar"
                End Select
                ' CellPosition is set before each CellBackColor or CellEnabled write, because
                ' those properties act on the current cell.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, x - 1)
                If qKnd = s1Knd Then
                    .CellBackColor = y2
                Else
                    .CellBackColor = y1
                End If
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, x + 1 - 1)
                If qKnd = s1Knd Then
                    ' The current screen's clickable cell is disabled and the other four are
                    ' enabled. Example: for qKnd "aam", x = 7 colours row 6 Lime and disables row
                    ' 7, and row 7 is the cell that gives y = 8 in XtaAaa1_CellNotify.
                    .CellEnabled = False
                Else
                    .CellEnabled = True
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Paints TopScreenBarSheet in the same way as aAaa_DspBar paints ScreenBarSheet, with the same
    ''' colours and kind order, but along the columns of row 0 instead of down the rows.
    ''' </summary>
    Private Sub UpdateSecondBarSheet(ByVal qKnd As String)
        '使用中のバーを表示する
        Dim x As Integer = 0
        Dim y1, y2 As Color
        Dim s1Knd As String = ""
        y1 = Color.SeaGreen
        y2 = Color.Lime
        With TopScreenBarSheet
            For x = 1 To 9 Step 2
                Select Case x
                    Case 1
                        s1Knd = "aas"
                    Case 3
                        s1Knd = "aaf"
                    Case 5
                        s1Knd = "aao"
                    Case 7
                        s1Knd = "aam"
                    Case 9
                        s1Knd = "aar"
                End Select
                ' Here the first Position argument varies, which matches the Column read in
                ' XtaZ061_CellNotify. Example: x = 3 ("aaf") colours column 2 and sets column 3,
                ' which gives y = 4 there.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position((x - 1), 0)
                If qKnd = s1Knd Then
                    .CellBackColor = y2
                Else
                    .CellBackColor = y1
                End If
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position((x + 1 - 1), 0)
                If qKnd = s1Knd Then
                    ' As on the other bar, only the current screen's clickable cell is disabled,
                    ' so exactly one of the five cells is off after each call that gets a known
                    ' kind.
                    .CellEnabled = False
                Else
                    .CellEnabled = True
                End If
            Next
        End With
    End Sub

End Class
