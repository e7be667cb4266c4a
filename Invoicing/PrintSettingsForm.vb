''' <summary>
''' Edits print settings on five tabbed grid sheets: local values, several print format definitions
''' that share FormatSheet and are picked through SelectSheet's buttons, and the list, budget and
''' invoice layouts. Load lays out and trims the sheets, and Shown fills them from
''' BillingLoader.Local and BillingLoader.PersonState, selects format 1 and only then makes the
''' sheets visible. Format definitions live in q2PrfNmeA and q2PrfClpA, and n2PrfCur marks the one
''' on screen, which qPrs_SelPrf and aPrs_SetDat write back before FormatSheet is reloaded or copied
''' out. Edits, imports, pastes and resets set b2Chg, and a successful bPrs_Sve clears it; the
''' closing handler asks about saving while it is set. Import, export, reset and preview act on the
''' selected tab, numbered SelectedIndex + 1 (1 local, 2 format, 3 list, 4 budget, 5 invoice).
''' </summary>
Public Class PrintSettingsForm
#Region "フィールドの宣言..."
    ''' <summary>
    ''' Title handed to AppConfig.ApplyFormStyle when aPrs_Prp styles the form.
    ''' </summary>
    Private Const z2FrmTtl = "印刷値設定"
    ''' <summary>
    ''' Unsaved-change flag. It is passed to the sheet helpers on key presses and cell
    ''' notifications, and set by file picks, dialogs, imports, pastes and resets. A successful
    ''' bPrs_Sve clears it, and so does a close that is not cancelled.
    ''' </summary>
    Private b2Chg As Boolean = False        '変更有無
    ''' <summary>
    ''' 1-based column of the colour cell on the grid sheets. Its text is nine digits, three per
    ''' component (for example "255128005"). aPrs_DiaClr writes this text and aPrs_ClrPaint reads
    ''' it.
    ''' </summary>
    Private n2ColClr As Integer = 9        '背景色の列
    ''' <summary>
    ''' 1-based column of the per-row font name. The size sits in the next column, n2ColFnt + 1, and
    ''' aPrs_DiaFnt writes both.
    ''' </summary>
    Private n2ColFnt As Integer = 10        '印字フォント名・サイズの列
    ''' <summary>
    ''' 1-based number of the format definition now loaded in FormatSheet. 0 means none is loaded
    ''' yet, so qPrs_SelPrf and aPrs_SetDat skip writing the sheet back. The first selection in
    ''' Shown therefore cannot overwrite slot 1 with an empty grid.
    ''' </summary>
    Private n2PrfCur As Integer = 0         '現在の書式定義
    ''' <summary>
    ''' Whole-grid text of FormatSheet captured by aPrs_FmtCpy. While it is blank, aPrs_FmtPst
    ''' refuses to paste.
    ''' </summary>
    Private q2CbClp As String = ""          '書式クリップボード内容
    ''' <summary>
    ''' Row 2 column 1 text taken at copy time. Paste shows it in the confirmation and writes it
    ''' back into the same cell.
    ''' </summary>
    Private q2CbNme As String = ""          '書式クリップボード時の登録名
    ''' <summary>
    ''' aPrs_SetCon redimensions this to 0..21, and slot 0 is not used. Slots 1..o1Max.nPrfS come
    ''' from PersonState.qNme01..; the others stay Nothing.
    ''' </summary>
    Private q2PrfNmeA() As String           '書式定義名
    ''' <summary>
    ''' Parallel to q2PrfNmeA: one full FormatSheet grid text per definition, in the form qXta_Clp
    ''' produces and aXta_SetClpFlx consumes.
    ''' </summary>
    Private q2PrfClpA() As String           '書式定義書式
#End Region

#Region "【　フォーム関連　】"
    Private Sub PrintSettingsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '保存確認
        Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "保存")
            ' -1 asks for a save before closing. If bPrs_Sve fails, the close is cancelled so the
            ' pending edits stay on screen.
            Case -1
                If Not bPrs_Sve() Then
                    e.Cancel = True : Return
                End If
            ' 0 cancels the close outright. Any other value lets the form close without saving.
            Case 0
                e.Cancel = True : Return
        End Select
        ' Runs for every close that is not cancelled, so b2Chg does not carry a stale True
        ' afterwards.
        b2Chg = False
    End Sub
    '
    Private Sub PrintSettingsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '中身は、後でフォーム表示時に表示する
        LocalSheet.Visible = False : SelectSheet.Visible = False
        FormatSheet.Visible = False : ListSheet.Visible = False
        BudgetSheet.Visible = False : InvoiceSheet.Visible = False
        '
        Call MessageDialogs.a_FrmHid(Me)
        '
        Call aPrs_Prp()
        Call aPrs_Edi()
    End Sub
    '
    Private Sub PrintSettingsForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Must run before qPrs_SelPrf(1), because it allocates and fills the q2PrfNmeA/q2PrfClpA
        ' arrays that qPrs_SelPrf reads. n2PrfCur is still 0 here, so selecting format 1 saves
        ' nothing back.
        Call aPrs_SetCon()                       '値セット
        Call qPrs_SelPrf(1)                      '標準書式に
        ' Button states start as for tab 1. The SettingsTabs Selected handler recomputes them
        ' through aPrs_Ena whenever the tab changes.
        Call aPrs_Ena(1)
        With SettingsTabs
            .SelectedIndex = 1      '見栄えがいいように、印刷書式設定タブを見せる
            .Focus()
        End With
        '
        InvoiceSheet.Visible = True : BudgetSheet.Visible = True        '各表を見せる
        ListSheet.Visible = True : FormatSheet.Visible = True
        SelectSheet.Visible = True : LocalSheet.Visible = True
        '
        Call MessageDialogs.a_FrmCtr(Me, False)
        Call AppConfig.aZzc_Msg(False, "しばらくお待ちください…")     '処理中メッセージクリア
    End Sub
#End Region

#Region "【　画面ボタン類　】"
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub
    '
    Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        Call aPrs_FmtCpy()
    End Sub
    '
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Call AppConfig.ShowHelpTopic(Me, "prs1")
    End Sub
    '
    Private Sub BtnInn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInn1.Click
        Call aPrs_DioI()
    End Sub
    '
    Private Sub BtnOut1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOut1.Click
        Call aPrs_DioO()
    End Sub
    '
    Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        Call aPrs_Prv()
    End Sub
    '
    Private Sub BtnPst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPst1.Click
        Call aPrs_FmtPst()
    End Sub
    '
    Private Sub BtnRst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRst1.Click
        Call aPrs_Reset()
    End Sub
    '
    Private Sub BtnSve1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
        ' The result is not used. On failure b2Chg stays True, so closing still asks about the
        ' unsaved changes.
        b0Dmy = bPrs_Sve()
    End Sub
#End Region

#Region "【　Sheet関連　】"
    Private Sub InvoiceSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles InvoiceSheet.CellNotify
        Dim b2BtnLcl As Boolean = False
        Dim b2BtnSel As Boolean = False
        Dim b2TxtDrp As Boolean = False
        ' Grid sheets pass 2 and react to the b2TxtDrp flag. LocalSheet and SelectSheet pass 1 and
        ' react to b2BtnLcl instead. b2Chg goes in so the helper can record an edit.
        Call aXta_CelNtf(InvoiceSheet, e, 2, b2Chg, b2BtnLcl, b2TxtDrp)
        ' Opens the colour or font dialog for the cell, chosen by column in aPrs_TxtDrp.
        If b2TxtDrp Then Call aPrs_TxtDrp(InvoiceSheet, e)
    End Sub
    '
    Private Sub InvoiceSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles InvoiceSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.InvoiceSheet)
    End Sub
    '
    Private Sub InvoiceSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvoiceSheet.GotFocus
        Call aXta_GotFoc(Me.InvoiceSheet)
    End Sub
    '
    Private Sub InvoiceSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InvoiceSheet.KeyDown
        Dim bDmy As Boolean = False, bDmy2 As Boolean = False
        ' 11 is the same value every sheet's o0XtaT.nOprMod receives in aPrs_Prp. The two flag
        ' results are not used by this form.
        Call aXta_KeyDwn(InvoiceSheet, e, 11, bDmy, bDmy2)
    End Sub
    '
    Private Sub InvoiceSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InvoiceSheet.KeyPress
        Dim b2Dmy As Boolean = False
        ' Typing in the sheet can mark the form as changed through b2Chg.
        Call aXta_KeyPrs(e, b2Chg)
    End Sub
    '
    Private Sub InvoiceSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InvoiceSheet.KeyUp
        Call aXta_KeyUpp(InvoiceSheet, e)
    End Sub
    '
    Private Sub InvoiceSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles InvoiceSheet.LeaveCell
        Call aXta_LeaveCel(InvoiceSheet)
    End Sub
    '
    Private Sub ListSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ListSheet.CellNotify
        Dim b2BtnLcl As Boolean = False
        Dim b2BtnSel As Boolean = False
        Dim b2TxtDrp As Boolean = False
        ' Same routing as InvoiceSheet: colour and font cells open their dialogs through
        ' aPrs_TxtDrp.
        Call aXta_CelNtf(ListSheet, e, 2, b2Chg, b2BtnLcl, b2TxtDrp)
        If b2TxtDrp Then Call aPrs_TxtDrp(ListSheet, e)
    End Sub
    '
    Private Sub ListSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ListSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.ListSheet)
    End Sub
    '
    Private Sub ListSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSheet.GotFocus
        Call aXta_GotFoc(Me.ListSheet)
    End Sub
    '
    Private Sub ListSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListSheet.KeyDown
        Dim bDmy As Boolean = False, bDmy2 As Boolean = False
        Call aXta_KeyDwn(ListSheet, e, 11, bDmy, bDmy2)
    End Sub
    '
    Private Sub ListSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListSheet.KeyPress
        Dim b2Dmy As Boolean = False
        Call aXta_KeyPrs(e, b2Chg)
    End Sub
    '
    Private Sub ListSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListSheet.KeyUp
        Call aXta_KeyUpp(ListSheet, e)
    End Sub
    '
    Private Sub ListSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ListSheet.LeaveCell
        Call aXta_LeaveCel(ListSheet)
    End Sub
    '
    Private Sub LocalSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles LocalSheet.CellNotify
        Dim b2BtnLcl As Boolean = False
        Dim b2BtnSel As Boolean = False
        Dim b2TxtDrp As Boolean = False
        ' LocalSheet uses button notifications. b2BtnLcl sends rows 1 to 13 to the file chooser in
        ' aPrs_BtnLcl.
        Call aXta_CelNtf(LocalSheet, e, 1, b2Chg, b2BtnLcl, b2TxtDrp)
        If b2BtnLcl Then Call Me.aPrs_BtnLcl(e)
    End Sub
    '
    Private Sub LocalSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles LocalSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.LocalSheet)
    End Sub
    '
    Private Sub LocalSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocalSheet.GotFocus
        Call aXta_GotFoc(Me.LocalSheet)
    End Sub
    '
    Private Sub LocalSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LocalSheet.KeyDown
        Dim bDmy As Boolean = False, bDmy2 As Boolean = False
        Call aXta_KeyDwn(LocalSheet, e, 11, bDmy, bDmy2)
    End Sub
    '
    Private Sub LocalSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LocalSheet.KeyPress
        Dim b2Dmy As Boolean = False
        Call aXta_KeyPrs(e, b2Chg)
    End Sub
    '
    Private Sub LocalSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LocalSheet.KeyUp
        Call aXta_KeyUpp(LocalSheet, e)
    End Sub
    '
    Private Sub LocalSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles LocalSheet.LeaveCell
        Call aXta_LeaveCel(LocalSheet)
    End Sub
    '
    Private Sub FormatSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles FormatSheet.CellNotify
        Dim b2BtnLcl As Boolean = False
        Dim b2BtnSel As Boolean = False
        Dim b2TxtDrp As Boolean = False
        ' FormatSheet shares the colour/font dialog routing with the other grid sheets. Its colour
        ' column also has the key limits in FormatSheet_KeyDown.
        Call aXta_CelNtf(FormatSheet, e, 2, b2Chg, b2BtnLcl, b2TxtDrp)
        If b2TxtDrp Then Call aPrs_TxtDrp(FormatSheet, e)
    End Sub
    '
    Private Sub FormatSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles FormatSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.FormatSheet)
    End Sub
    '
    Private Sub FormatSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FormatSheet.GotFocus
        Call aXta_GotFoc(Me.FormatSheet)
    End Sub
    '
    Private Sub FormatSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FormatSheet.KeyDown
        Dim bDmy As Boolean = False, bDmy2 As Boolean = False
        ' ActivePosition is 0-based. Adding 1 turns column index 8 into 9, which matches n2ColClr.
        Dim nCol As Integer = FormatSheet.ActivePosition.Column + 1
        '背景色の列では、キー操作を制限する（ダイアログ設定させるので）
        If nCol = n2ColClr Then
            Select Case e.KeyCode
                Case Keys.Left
                    ' Left is re-issued to the sheet as an explicit KeyAction, because this column
                    ' never reaches aXta_KeyDwn.
                    Call FormatSheet.KeyAction(CType(2, GrapeCity.Win.ElTabelleSheet.KeyAction))
                Case Keys.End, Keys.Home
                    ' End and Home are marked handled and do nothing here. Other keys in the
                    ' colour column get the sheet's own default handling.
                    e.Handled = True
            End Select
        Else
            Call aXta_KeyDwn(FormatSheet, e, 11, bDmy, bDmy2)
        End If
    End Sub
    '
    Private Sub FormatSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FormatSheet.KeyPress
        Dim b2Dmy As Boolean = False
        Call aXta_KeyPrs(e, b2Chg)
    End Sub
    '
    Private Sub FormatSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FormatSheet.KeyUp
        Call aXta_KeyUpp(FormatSheet, e)
    End Sub
    '
    Private Sub FormatSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles FormatSheet.LeaveCell
        Call aXta_LeaveCel(FormatSheet)
    End Sub
    '
    Private Sub SelectSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles SelectSheet.CellNotify
        Dim b2BtnLcl As Boolean = False
        Dim b2BtnSel As Boolean = False
        Dim b2TxtDrp As Boolean = False
        ' b2BtnSel takes the change-flag slot, so pressing a format button never sets b2Chg.
        ' Switching formats is not counted as an unsaved change.
        Call aXta_CelNtf(SelectSheet, e, 1, b2BtnSel, b2BtnLcl, b2TxtDrp)
        ' The button flag sends the press to aPrs_BtnSel, which swaps FormatSheet to that
        ' definition.
        If b2BtnLcl Then Call aPrs_BtnSel(e)
    End Sub
    '
    Private Sub SelectSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles SelectSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.SelectSheet)
    End Sub
    '
    Private Sub SelectSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectSheet.GotFocus
        Call aXta_GotFoc(Me.SelectSheet)
    End Sub
    '
    Private Sub SelectSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectSheet.KeyDown
        'これは何もさせない！！
    End Sub
    '
    Private Sub SelectSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SelectSheet.KeyPress
        Dim b2Dmy As Boolean = False
        ' A throwaway flag is passed, so key presses on the chooser never mark the settings as
        ' changed.
        Call aXta_KeyPrs(e, b2Dmy)
    End Sub
    '
    Private Sub SelectSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectSheet.KeyUp
        Call aXta_KeyUpp(SelectSheet, e)
    End Sub
    '
    Private Sub SelectSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SelectSheet.LeaveCell
        Call aXta_LeaveCel(SelectSheet)
    End Sub
    '
    Private Sub BudgetSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles BudgetSheet.CellNotify
        Dim b2BtnLcl As Boolean = False
        Dim b2BtnSel As Boolean = False
        Dim b2TxtDrp As Boolean = False
        ' Budget grid: the same colour/font dialog routing as the other layout sheets.
        Call aXta_CelNtf(BudgetSheet, e, 2, b2Chg, b2BtnLcl, b2TxtDrp)
        If b2TxtDrp Then Call aPrs_TxtDrp(BudgetSheet, e)
    End Sub
    '
    Private Sub BudgetSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles BudgetSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.BudgetSheet)
    End Sub
    '
    Private Sub BudgetSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BudgetSheet.GotFocus
        Call aXta_GotFoc(Me.BudgetSheet)
    End Sub
    '
    Private Sub BudgetSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BudgetSheet.KeyDown
        Dim bDmy As Boolean = False, bDmy2 As Boolean = False
        Call aXta_KeyDwn(BudgetSheet, e, 11, bDmy, bDmy2)
    End Sub
    '
    Private Sub BudgetSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BudgetSheet.KeyPress
        Dim b2Dmy As Boolean = False
        Call aXta_KeyPrs(e, b2Chg)
    End Sub
    '
    Private Sub BudgetSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BudgetSheet.KeyUp
        Call aXta_KeyUpp(BudgetSheet, e)
    End Sub
    '
    Private Sub BudgetSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles BudgetSheet.LeaveCell
        Call aXta_LeaveCel(BudgetSheet)
    End Sub
    '
    Private Sub SettingsTabs_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SettingsTabs.KeyDown
        ' Down arrow on the tab strip moves focus into the selected tab's sheet. The 1-based tab
        ' number maps 1 Local, 2 Format, 3 List, 4 Budget, 5 Invoice, as in every tab Select Case
        ' in this form.
        Select Case e.KeyCode
            Case Keys.Down
                With SettingsTabs
                    Select Case .SelectedIndex + 1
                        Case 1 : LocalSheet.Focus()
                        Case 2 : FormatSheet.Focus()
                        Case 3 : ListSheet.Focus()
                        Case 4 : BudgetSheet.Focus()
                        Case 5 : InvoiceSheet.Focus()
                    End Select
                End With
        End Select
    End Sub
    '
    Private Sub SettingsTabs_Selected(ByVal sender As Object, ByVal e As GrapeCity.Win.Containers.TabControlEventArgs) Handles SettingsTabs.Selected
        ' Re-enables Reset, Preview, Copy and Paste for the newly selected 1-based tab.
        Call aPrs_Ena(SettingsTabs.SelectedIndex + 1)
    End Sub
#End Region

#Region "【　動作関連　】"
    Private Sub aPrs_BtnLcl(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        ' Static, so it is set once per form instance from BillingLoader.Local.FolderPath and then
        ' remembers the last chosen file between button presses on any row.
        Static q2PrnFldDio As String = BillingLoader.Local.FolderPath
        '
        Dim nCol As Integer = 0, nRow As Integer = 0, qVal As String = ""
        Dim oPos As GrapeCity.Win.ElTabelleSheet.Position = e.Position
        nCol = oPos.Column + 1 : nRow = oPos.Row + 1
        ' Only rows 1 to 13 open the file dialog. They are the cover file and the twelve logo
        ' files that aPrs_SetCon fills.
        Select Case nRow
            Case 1 To 13
                qVal = qXta_Get(LocalSheet, 1, nRow, 1, False)
                ' A non-blank cell becomes the dialog's starting path. A blank cell keeps the
                ' remembered one.
                If qVal.TrimEnd <> "" Then q2PrnFldDio = qVal
                ' Cancelling returns before b2Chg is set, so an aborted pick leaves the sheet and
                ' the flag alone.
                If Not b_DiaFilOpn(21, q2PrnFldDio, "", "", qVal) Then Exit Sub
                Call aXta_SetTxt(LocalSheet, 1, nRow, qVal, 1)
                q2PrnFldDio = qVal
        End Select
        b2Chg = True
    End Sub
    '
    Private Sub aPrs_BtnSel(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim nCol As Integer = 0, nRow As Integer = 0
        Dim oPos As GrapeCity.Win.ElTabelleSheet.Position = e.Position
        ' The button's 0-based row plus 1 is the definition number. The button on row index 2
        ' selects definition 3.
        nCol = oPos.Column + 1 : nRow = oPos.Row + 1
        Call qPrs_SelPrf(nRow)
    End Sub
    '
    Private Sub aPrs_ClrPaint(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)
        '色を描く
        Dim nClr As Integer = 0, aClr() As Integer = Nothing, nStr As Integer = 0, qClr As String = ""
        ' Slots 1 to 3 hold R, G and B. Slot 0 is not used.
        ReDim aClr(4)
        Dim Ck As GrapeCity.Win.ElTabelleSheet.Sheet = oXta             'ワーク
        With Ck
            ' Drawing is suspended while every row's cell is recoloured and turned back on after
            ' the loop.
            .Redraw = False
            For nStr = 1 To .MaxRows
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(n2ColClr - 1, nStr - 1)
                qClr = .CellText
                Select Case qClr
                    ' An empty colour cell keeps whatever colours the cell already has.
                    Case ""
                    Case Else
                        ' Characters 1-3, 4-6 and 7-9 are R, G and B: "255128005" gives 255, 128
                        ' and 5. If parsing or conversion throws, that row's colours stay
                        ' unchanged and the loop goes on.
                        Try
                            aClr(1) = n_Cchg(q_MidB(qClr, 1, 3))      'Ｒ
                            aClr(2) = n_Cchg(q_MidB(qClr, 4, 3))      'Ｇ
                            aClr(3) = n_Cchg(q_MidB(qClr, 7, 3))      'Ｂ
                            ' RGB yields an OLE colour integer, and ColorTranslator.FromOle turns
                            ' it back into a Color.
                            nClr = RGB(aClr(1), aClr(2), aClr(3))
                            .CellBackColor = ColorTranslator.FromOle(nClr)
                            ' The fore colour equals the back colour, so the stored digits are
                            ' hidden and only the colour shows.
                            .CellForeColor = ColorTranslator.FromOle(nClr)
                        Catch ex As Exception
                        End Try
                End Select
            Next nStr
            .Redraw = True
        End With
    End Sub
    '
    Private Sub aPrs_DiaClr(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nRow As Integer)
        '背景色の設定
        Dim nClr As Integer = 0, aClr() As Integer = Nothing, qClr As String = ""
        ReDim aClr(4)
        With ColorPickDialog
            ' Moves to this row's colour cell, so its current back colour seeds the dialog and the
            ' result lands there.
            oXta.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(n2ColClr - 1, nRow - 1)
            .Color = oXta.CellBackColor
            .AllowFullOpen = True
            .FullOpen = True
            .AnyColor = True
            .SolidColorOnly = False
            ' Only an OK result recolours the cell, rewrites its text and sets b2Chg. Cancel
            ' changes nothing.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                oXta.CellBackColor = .Color
                oXta.CellForeColor = .Color
                Call a_DivRGB(.Color, aClr(1), aClr(2), aClr(3))
                ' Each component plus 1000 makes four digits, and the last three are kept
                ' zero-padded: 5 becomes 1005 and then "005", 255 becomes 1255 and then "255". So
                ' (255,128,5) is stored as "255128005", the form aPrs_ClrPaint parses.
                qClr = q_Mid(CInt(aClr(1) + 1000).ToString, 2, 3)
                qClr &= q_Mid(CInt(aClr(2) + 1000).ToString, 2, 3)
                qClr &= q_Mid(CInt(aClr(3) + 1000).ToString, 2, 3)
                oXta.CellText = qClr
                b2Chg = True
            End If
        End With
        ' This KeyAction is sent whether or not the dialog was accepted. It is the same value
        ' SelectSheet's rebound shortcuts use.
        oXta.KeyAction(CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction))
    End Sub
    '
    Private Sub aPrs_DiaFnt(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nRow As Integer)
        '印字に使う書体・サイズの設定　一般設定は項目別で持っているため（旧mibと異なる）、行別に指定が必要
        Dim nSiz As Integer = 0, oFnt As Font, qNme As String = ""
        With FontPickDialog
            .AllowVerticalFonts = False : .FontMustExist = True
            .ShowEffects = False : .ShowHelp = False
            ' Row 1 holds a sheet-wide default font name in column 1, with no size stored. Other
            ' rows hold a per-row name in n2ColFnt and its size in the next column.
            Select Case nRow
                Case 1
                    qNme = qXta_Get(oXta, 1, 1, 1, False)
                    ' A blank default falls back to a fixed font name, and row 1 always opens at
                    ' size 10.
                    If qNme.TrimEnd = "" Then qNme = "ＭＳ Ｐゴシック"
                    nSiz = n_Cchg(10.ToString)
                Case Else
                    ' A row with no font of its own opens showing the row 1 default name.
                    If qXta_Get(oXta, n2ColFnt, nRow, 1, False) = "" Then
                        qNme = qXta_Get(oXta, 1, 1, 1, False)
                    Else
                        qNme = qXta_Get(oXta, n2ColFnt, nRow, 1, False)
                    End If
                    If qNme.TrimEnd = "" Then qNme = "ＭＳ Ｐゴシック"
                    nSiz = nXta_Get(oXta, n2ColFnt + 1, nRow)
                    ' Stored sizes outside 8 to 72 open at 10 instead. A stored 6 shows as 10,
                    ' while 12 shows as 12.
                    Select Case nSiz
                        Case 8 To 72
                        Case Else
                            nSiz = n_Cchg(10.ToString)
                    End Select
            End Select
            oFnt = New Font(qNme, nSiz)
            .Font = oFnt
            ' Cancelling leaves the cells and b2Chg untouched.
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Select Case nRow
                Case 1
                    ' For row 1 only the chosen name is kept; the size picked in the dialog is not
                    ' stored.
                    Call aXta_SetTxt(oXta, 1, nRow, .Font.Name, 1)
                Case Else
                    Call aXta_SetTxt(oXta, n2ColFnt, nRow, .Font.Name, 1)
                    ' Font.Size is a Single, so a size such as 10.5 reaches the sheet as text.
                    Call aXta_SetNum(oXta, n2ColFnt + 1, nRow, .Font.Size.ToString)
            End Select
        End With
        '
        b2Chg = True
    End Sub
    '
    Private Sub aPrs_DioI()
        '外部の印刷設定値ファイルから設定を入力して、反映する
        Dim nFilRsp As Integer = 0, qFilDat As String = "", qFilMsg As String = ""
        Dim qFilDio As String = "", qFilWrk As String = ""
        MessageDialogs.q0Msg = "現在表示の設定値に対して、外部の設定値ファイルから設定値を入力します。" & vbCrLf & vbCrLf & _
            "（既存設定値は上書きされますので、ご注意ください）" & vbCrLf & vbCrLf & "よろしいですか？"
        MessageDialogs.q0Ttl = "■ 入力処理 ■"
        ' Only a return of 1 continues; any other answer abandons the import.
        If n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub    'Yes時は、続行
        ' Suggested file name per 1-based tab. The export in aPrs_DioO offers the same names.
        Select Case SettingsTabs.SelectedIndex + 1
            Case 1 : qFilDio = "local.tsv"
            Case 2 : qFilDio = "form.tsv"
            Case 3 : qFilDio = "list.tsv"
            Case 4 : qFilDio = "budget.tsv"
            Case 5 : qFilDio = "bil.tsv"
        End Select
        ' The open dialog starts in BillingLoader.Local.FolderPath. Cancelling it ends the import.
        If Not b_DiaFilOpn(11, BillingLoader.Local.FolderPath, qFilDio, "", qFilWrk) Then Exit Sub
        '
        Do
            ' Retries the read until it succeeds or b_ErrRetry returns False, in which case
            ' nothing is imported.
            If b_FilDioI(qFilWrk, qFilDat, nFilRsp, qFilMsg) Then Exit Do
            If Not My.Forms.ErrorDialogs.b_ErrRetry(nFilRsp, "ファイルエラー", qFilMsg) Then Exit Sub
        Loop
        '
        If Not bPrs_InnOk(qFilDat) Then Exit Sub
        Select Case SettingsTabs.SelectedIndex + 1
            Case 1
                ' LocalSheet loads column 1 only and has no colour column to repaint.
                Call aXta_SetClpFlx(LocalSheet, 1, 1, 1, LocalSheet.MaxRows, qFilDat, 1, False)
            Case 2
                Call aXta_SetClpFlx(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, qFilDat, 1, False)
                ' Loading text alone does not colour the colour cells, so each layout sheet is
                ' repainted after the load.
                Call aPrs_ClrPaint(FormatSheet)
            Case 3
                Call aXta_SetClpFlx(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, qFilDat, 1, False)
                Call aPrs_ClrPaint(ListSheet)
            Case 4
                Call aXta_SetClpFlx(BudgetSheet, 1, 1, BudgetSheet.MaxColumns, BudgetSheet.MaxRows, qFilDat, 1, False)
                Call aPrs_ClrPaint(BudgetSheet)
            Case 5
                Call aXta_SetClpFlx(InvoiceSheet, 1, 1, InvoiceSheet.MaxColumns, InvoiceSheet.MaxRows, qFilDat, 1, False)
                Call aPrs_ClrPaint(InvoiceSheet)
        End Select
        ' An import marks the form as changed but saves nothing. bPrs_Sve is still needed.
        b2Chg = True
        MessageDialogs.q0Msg = "現在表示の設定値に対して、外部設定値を入力・反映しました。"
        MessageDialogs.q0Ttl = "■ 入力処理 ■"
        n0Dmy = n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
    End Sub
    '
    Private Sub aPrs_DioO()
        '印刷設定値を外部の印刷設定値ファイルに出力する
        Dim nFilRsp As Integer = 0, qFilWrk As String = "", qFilMsg As String = ""
        Dim qFilDio As String = "", qFilOut As String = ""
        MessageDialogs.q0Msg = "現在表示の設定値を、設定値ファイルとして出力します。" & vbCrLf & vbCrLf & "よろしいですか？"
        MessageDialogs.q0Ttl = "■ 出力処理 ■"
        ' Only a return of 1 continues.
        If n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub    'Yes時は、続行
        Select Case SettingsTabs.SelectedIndex + 1
            ' Each tab is written from its own sheet through qXta_Clp over the same ranges that
            ' aPrs_DioI loads through aXta_SetClpFlx.
            Case 1 : qFilDio = "local.tsv" : qFilOut = qXta_Clp(LocalSheet, 1, 1, 1, LocalSheet.MaxRows, 1)
            Case 2 : qFilDio = "form.tsv" : qFilOut = qXta_Clp(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
            Case 3 : qFilDio = "list.tsv" : qFilOut = qXta_Clp(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, 1)
            Case 4 : qFilDio = "budget.tsv" : qFilOut = qXta_Clp(BudgetSheet, 1, 1, BudgetSheet.MaxColumns, BudgetSheet.MaxRows, 1)
            Case 5 : qFilDio = "bil.tsv" : qFilOut = qXta_Clp(InvoiceSheet, 1, 1, InvoiceSheet.MaxColumns, InvoiceSheet.MaxRows, 1)
        End Select
        ' The save dialog starts in BillingLoader.Local.FolderPath with the tab's default name.
        ' Cancel ends the export.
        If Not b_DiaFilSve(11, BillingLoader.Local.FolderPath, qFilDio, "", qFilWrk) Then Exit Sub
        '
        Do
            ' Retries the write until it succeeds or b_ErrRetry returns False. Exporting never
            ' changes b2Chg.
            If b_FilDioO(qFilWrk, qFilOut, nFilRsp, qFilMsg) Then Exit Do
            If Not My.Forms.ErrorDialogs.b_ErrRetry(nFilRsp, "ファイルエラー", qFilMsg) Then Exit Sub
        Loop
        '
        MessageDialogs.q0Msg = "現在表示の設定値を、設定値ファイルとして出力しました。" & vbCrLf & vbCrLf & _
            "出力ファイル名： 「" & qFilWrk & "」"
        MessageDialogs.q0Ttl = "■ 出力処理 ■"
        n0Dmy = n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
    End Sub
    '
    Private Sub aPrs_Edi()
        '表示等を整える
        Dim nRow As Integer = 0, nStr As Integer = 0
        ' Copy and Paste only make sense with more than one format definition. With a single
        ' definition the chooser panel is hidden as well.
        CopyButton.Enabled = (o1Max.nPrfS > 1) : BtnPst1.Enabled = (o1Max.nPrfS > 1)
        If o1Max.nPrfS = 1 Then
            LeftPanel.Visible = False : SelectSheet.Visible = False
        End If
        With LocalSheet
            ' Rows uses 0-based indexes. Index 0 is the cover file and 1..12 are logo files, so
            ' nLgoS 3 hides indexes 4 to 12 and keeps logos 1 to 3 visible.
            For nRow = 1 + o1Max.nLgoS To 12
                .Rows(1 + nRow - 1).Hidden = True             'ロゴIDx１以降は、非表示
            Next nRow
            If o1Max.nLgoS = 1 Then
                .RowHeaders(0, 1).Caption = "ロゴ"
                .RowHeaders(1, 1).Caption = "画像ファイル１"
            End If
            If Not AppConfig.Features.bSir Then
                ' 1-based rows 14 to 19 (PrintCopy1-3, PrintPerson1-3) are hidden unless
                ' Features.bSir is set.
                For nRow = 14 To 19
                    .Rows(nRow - 1).Hidden = True
                Next nRow
            End If
            ' Index 49 is 1-based row 50, the bChkPdfDetail cell.
            .Rows(49).Hidden = Not AppConfig.Features.bPdf           'ＰＤＦ設定は、それがある時だけ表示
        End With
        '
        With FormatSheet
            ' The same logo trimming applies to FormatSheet's logo rows, which start at 0-based
            ' index 12. nLgoS 3 hides indexes 15 to 23.
            For nRow = 1 + o1Max.nLgoS To 12
                .Rows(12 + nRow - 1).Hidden = True
            Next nRow
            .Rows(28).Hidden = Not AppConfig.Features.bBil           'フォーム２列目は、合計請求書の時だけ表示
            For nRow = 78 To 79
                .Rows(nRow - 1).Hidden = Not AppConfig.Features.bSumS            '小合計印字の有無
            Next nRow
            .Rows(81).Hidden = Not AppConfig.Features.bRowZap        '行分類＆合計
            .Rows(82).Hidden = Not AppConfig.Features.bRowKil        '行分類＆計算しない
            For nRow = 91 To 92
                .Rows(nRow - 1).Hidden = Not AppConfig.Features.bSuuS            '数量２以降少数の有無
            Next nRow
        End With
        With BudgetSheet
            .Rows(31).Hidden = Not AppConfig.Features.bTax           '消費税行は、消費税ありの時だけ表示
        End With
        With InvoiceSheet
            ' The invoice layout's logo rows start at 0-based index 9. nLgoS 3 hides indexes 12 to
            ' 20.
            For nRow = 1 + o1Max.nLgoS To 12
                .Rows(9 + nRow - 1).Hidden = True
            Next nRow
        End With
        '
        With SettingsTabs
            ' TabPages is 0-based, so page 3 is tab number 4 (budget) and page 4 is tab number 5
            ' (invoice).
            .TabPages(3).Visible = AppConfig.Features.bCost          '実行予算書設定機能
            .TabPages(4).Visible = AppConfig.Features.bBil           '合計請求書設定機能
        End With
    End Sub
    '
    Private Sub aPrs_Ena(ByVal nTab As Integer)
        '機能を使用可能化したりデフォルトに設定したりする
        BtnRst1.Enabled = (nTab <> 1)
        ' With one definition, Copy and Paste stay disabled as aPrs_Edi left them. Otherwise they
        ' are enabled on the format tab only.
        If o1Max.nPrfS > 1 Then
            CopyButton.Enabled = (nTab = 2) : BtnPst1.Enabled = (nTab = 2)
        End If
        ' Reset and Preview are disabled on the local tab, because aPrs_Reset and aPrs_Prv have no
        ' case for tab 1.
        PreviewButton.Enabled = (nTab <> 1)
    End Sub
    '
    Private Sub aPrs_FmtCpy()
        '現在の書式を書式クリップボードにコピー
        q2CbNme = qXta_Get(FormatSheet, 1, 2, 1, False)
        ' The whole grid is captured, including row 2's name. q2CbNme keeps the name separately
        ' for the paste confirmation.
        q2CbClp = qXta_Clp(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
        MessageDialogs.q0Msg = "現在表示の印刷書式を、書式クリップボードにコピーしました。" & vbCrLf & vbCrLf & _
            "（他の書式で、その印刷書式を［貼付］できます）"
        MessageDialogs.q0Ttl = "■ 書式コピー ■"
        n0Dmy = n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
    End Sub
    '
    Private Sub aPrs_FmtPst()
        '書式クリップボードから、現在の書式に書式を貼付
        If q2CbClp.TrimEnd = "" Then
            MessageDialogs.q0Msg = "貼り付ける印刷書式がありません。" & vbCrLf & vbCrLf & _
                "（まず、貼り付けたい印刷書式を［コピー］してください）"
            MessageDialogs.q0Ttl = "■ 書式貼付 ■"
            ' With nothing copied yet, a message is shown and FormatSheet is left unchanged.
            n0Dmy = n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        Else
            MessageDialogs.q0Msg = "書式クリップボードの印刷書式を、現在表示の印刷書式に貼り付けます。" & vbCrLf & vbCrLf & _
                "（書式クリップボードコピー時の登録名： " & q2CbNme & "）" & vbCrLf & vbCrLf & "よろしいですか？"
            MessageDialogs.q0Ttl = "■ 書式貼付 ■"
            ' Only a return of 1 goes on to overwrite the displayed definition.
            If n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub    'Yes時は、続行
            Call aXta_SetTxt(FormatSheet, 1, 2, q2CbNme, 1)      'これも忘れずに貼付
            ' Only the displayed FormatSheet changes. The slot in q2PrfClpA is updated when
            ' qPrs_SelPrf or aPrs_SetDat next writes the sheet back.
            Call aXta_SetClpFlx(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, q2CbClp, 1, False)
            b2Chg = True
        End If
    End Sub
    '
    Private Sub aPrs_Prp()
        Dim nStr As Integer = 0, nRow As Integer = 0, nCol As Integer = 0, nMax As Integer = 0, qCst As String = ""
        Call AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
        'タブページ―はこの画面で唯一立っている（その他以外）コンテナのため、
        'コンパクト化・伸張設定をしてやればいい
        SettingsTabs.Dock = DockStyle.Fill
        With LocalSheet
            ' Each sheet follows the same order: aXta_IniStr with the colour table, then the
            ' shared o0XtaT fields, then aXta_Ini on that sheet. o0XtaT is reused, so each sheet
            ' sets its fields again before its own aXta_Ini.
            Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11 : .bCelEdt = True : .bResizeCol = True
                .nScrBar = 5 : .nBdrSty = 2    '２　Ｒ３Ｃのみ
            End With
            Call aXta_Ini(LocalSheet)
            '桁指定の場合は、先にフォーマットをセットしてから、文字をセットする
            For nRow = 1 To 13
                ' Rows 1 to 13 hold file paths and get the long 480 text format.
                Call aXta_FmtTxt(LocalSheet, 1, nRow, False, 480, False)
            Next nRow
            For nRow = 14 To 49
                Select Case nRow
                    ' The rows left out of this list are handled elsewhere. 20, 30, 34 and 48 are
                    ' combos and 38 is a check box, filled by aXta_SetCbo and aXta_SetBol in
                    ' aPrs_SetCon. 26 and 27 are formatted in the next loop.
                    Case 14 To 19, 21 To 25, 28, 29, 31 To 33, 35 To 37, 39 To 47, 49
                        Call aXta_FmtTxt(LocalSheet, 1, nRow, True, 60, False)
                End Select
            Next nRow
            For nRow = 26 To 27
                Call aXta_FmtTxt(LocalSheet, 1, nRow, False, 60, False)
            Next nRow
            .Dock = DockStyle.Fill
        End With
        With SelectSheet
            Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11 : .bCelEdt = False : .bResizeCol = False
                .nScrBar = 2 : .nBdrSty = 2
                .nRowHei = 30
                ' The chooser has one row per format definition, and aPrs_SetCon puts a button in
                ' each.
                .nRowS = o1Max.nPrfS
            End With
            Call aXta_Ini(SelectSheet)
            Call aXta_Fnt(SelectSheet, 1, -1, 1, 10, "MS UI Gothic")
            Call aXta_RowClr(SelectSheet, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice)
            .ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.Red, CType(13, GrapeCity.Win.ElTabelleSheet.BorderLineStyle))
            .HighlightColor = Color.MistyRose
            .KeepHighlighted = True
            With .ShortCuts
                '上下移動系のキーはお殺し
                .Remove(Keys.Up) : .Remove(Keys.Down) : .Remove(Keys.Control Or Keys.Home) : .Remove(Keys.Control Or Keys.End)
                .Remove(Keys.Control Or Keys.Up) : .Remove(Keys.Control Or Keys.Down)
                ' Each removed navigation shortcut is re-added bound to one KeyAction value, the
                ' same value aPrs_DiaClr sends after its dialog.
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Up, New GrapeCity.Win.ElTabelleSheet.KeyAction() {CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction)}))
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Down, New GrapeCity.Win.ElTabelleSheet.KeyAction() {CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction)}))
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Control Or Keys.Home, New GrapeCity.Win.ElTabelleSheet.KeyAction() {CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction)}))
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Control Or Keys.End, New GrapeCity.Win.ElTabelleSheet.KeyAction() {CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction)}))
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Control Or Keys.Up, New GrapeCity.Win.ElTabelleSheet.KeyAction() {CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction)}))
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Control Or Keys.Down, New GrapeCity.Win.ElTabelleSheet.KeyAction() {CType(16, GrapeCity.Win.ElTabelleSheet.KeyAction)}))
            End With
            .Dock = DockStyle.Fill
        End With
        With FormatSheet
            Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11 : .bCelEdt = True : .bResizeCol = True
                .nScrBar = 5 : .nBdrSty = 2    '２　Ｒ３Ｃのみ
            End With
            Call aXta_Ini(FormatSheet)
            Call aXta_FmtTxt(FormatSheet, 1, 2, True, 60, False)
            Call aXta_FmtTxt(FormatSheet, 1, 3, True, 60, False)
            Call aXta_Clr(FormatSheet, 1, 2, Color.Black, Color.Lavender)
            .Dock = DockStyle.Fill
            qCst = AppStartup.CustomerName
            ' Only for one specific AppStartup.CustomerName value are nine line-width names,
            ' aNme(1) to aNme(9), loaded as combo choices into a FormatSheet cell range. Slots 0
            ' and 10 stay empty.
            Select Case qCst
                Case "株式会社見本商会"
                    '４列目の罫線の太さを設定しよう！
                    Dim aNme(10) As String
                    aNme(1) = "すごく細い" : aNme(2) = "細い" : aNme(3) = "少し細い"
                    aNme(4) = "普通" : aNme(5) = "少し太い" : aNme(6) = "太い"
                    aNme(7) = "すごく太い" : aNme(8) = "0.18mm" : aNme(9) = "0.25mm"
                    Call aXta_SetCboA(FormatSheet, 1, 6, 1, 7, aNme, 9, False)
            End Select
        End With
        With ListSheet
            Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11 : .bCelEdt = True : .bResizeCol = True
                .nScrBar = 5 : .nBdrSty = 2    '２　Ｒ３Ｃのみ
            End With
            Call aXta_Ini(ListSheet)
            Call aXta_FmtTxt(ListSheet, 1, 2, True, 60, False)
            Call aXta_FmtTxt(ListSheet, 1, 3, True, 60, False)
            ' Row 5 of the list layout takes whole numbers from 1 to 999.
            Call aXta_FmtNum(ListSheet, 1, 5, True, False, 3, 0, 1D, 999D, True, False, True, 1)
            Call aXta_Clr(ListSheet, 1, 2, Color.Black, Color.Lavender)
            .Columns(5).Hidden = True : .Columns(6).Hidden = True   '５・６列目は作成中は、見せない
            .Dock = DockStyle.Fill
        End With
        With BudgetSheet
            Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11 : .bCelEdt = True : .bResizeCol = True
                .nScrBar = 5 : .nBdrSty = 2    '２　Ｒ３Ｃのみ
            End With
            Call aXta_Ini(BudgetSheet)
            Call aXta_FmtTxt(BudgetSheet, 1, 2, True, 60, False)
            Call aXta_FmtTxt(BudgetSheet, 1, 3, True, 60, False)
            Call aXta_Clr(BudgetSheet, 1, 2, Color.Black, Color.Lavender)
            .Columns(5).Hidden = True : .Columns(6).Hidden = True   '５・６列目は作成中は、見せない
            .Dock = DockStyle.Fill
        End With
        With InvoiceSheet
            Call aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
            With o0XtaT
                .nOprMod = 11 : .bCelEdt = True : .bResizeCol = True
                .nScrBar = 5 : .nBdrSty = 2    '２　Ｒ３Ｃのみ
            End With
            Call aXta_Ini(InvoiceSheet)
            Call aXta_FmtTxt(InvoiceSheet, 1, 2, True, 60, False)
            Call aXta_FmtTxt(InvoiceSheet, 1, 3, True, 60, False)
            Call aXta_Clr(InvoiceSheet, 1, 2, Color.Black, Color.Lavender)
            .Dock = DockStyle.Fill
        End With
        '
        BottomLabel.Text = "印刷に使用する各種値を設定できます。"
        '
        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        '
        a_SizScreen(1, nStr, nMax)
        With Me
            .MinimumSize = New Size(910, 600)
            ' The form opens at 95% of the two values from a_SizScreen, but never below 910×600.
            ' Values of 1920 and 1080 give 1824×1026.
            .Width = CInt(nStr * 0.95) : .Height = CInt(nMax * 0.95)
        End With
    End Sub
    '
    Private Sub aPrs_Prv()
        '印刷（プレビュ表示）する
        Dim nStt As Integer = 0, qClp As String = ""
        Call aPrs_SetDatLcl(BillingLoader.LocalWorkState)                   'PrnInit用に、印刷設定値を反転しておく
        ' Every branch previews the on-screen grid text, not the saved PersonState, so unsaved
        ' edits show in the preview.
        Select Case SettingsTabs.SelectedIndex + 1
            Case 2
                ' When AppStartup.AaaKind is "aas", the document list must load first; if it
                ' fails, nothing is previewed.
                If AppStartup.AaaKind = "aas" Then
                    If Not AppConfig.LoadDocumentList() Then Exit Sub
                End If
                ' ResetPrint runs before the PrintComposer.Settings fields are filled, in each
                ' branch that sets them.
                Call AppConfig.ResetPrint()
                PrintComposer.Settings.nKndFlw = 21 : PrintComposer.Settings.nKndDoc = ScreenRouter.CoverForm.DocumentTabs.SelectedIndex + 1
                PrintComposer.Settings.qClp = qXta_Clp(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
            Case 3
                Call AppConfig.ResetPrint()
                ' nKndDoc is the CoverForm selection on tab 2, and -1, -2 and -3 on tabs 3, 4
                ' and 5.
                PrintComposer.Settings.nKndFlw = 21 : PrintComposer.Settings.nKndDoc = -1
                ' The list preview starts at the ListForm row that is active (0-based row plus
                ' 1) and runs to its last row.
                PrintComposer.Settings.StartPage = ScreenRouter.ListForm.DataSheet.ActivePosition.Row + 1
                PrintComposer.Settings.nEnd = ScreenRouter.ListForm.DataSheet.MaxRows
                PrintComposer.Settings.qClp = qXta_Clp(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, 1)
            Case 4
                If AppStartup.AaaKind = "aas" Then
                    If Not AppConfig.LoadDocumentList() Then Exit Sub
                End If
                Call AppConfig.ResetPrint()
                PrintComposer.Settings.nKndFlw = 21 : PrintComposer.Settings.nKndDoc = -2
                PrintComposer.Settings.qClp = qXta_Clp(BudgetSheet, 1, 1, BudgetSheet.MaxColumns, BudgetSheet.MaxRows, 1)
            Case 5
                Dim qKndWrk As String = "bil"
                Dim nPrmSel As Integer = 0
                Dim bBakUp As Boolean = False
                Dim nDmy As Integer = 0, qIni As String = ""
                ' The invoice preview needs real bill data. It reads it, lets the user pick a bill
                ' on the "sel1" screen, and loads that bill.
                If Not BillingLoader.ReadData(qKndWrk, nPrmSel, bBakUp, nDmy, qIni) Then Exit Sub
                Call AppConfig.ResetSelection()
                AppConfig.Selection.Kind = "bil" : AppConfig.Selection.ClipText = qIni : AppConfig.Selection.nSelS = nDmy
                Call ScreenRouter.ShowScreen("sel1", "")
                ' Nothing is previewed unless the selection screen reports IsEntered.
                If Not AppConfig.Selection.IsEntered Then Exit Sub
                ' CurrentBill is cleared field by field before LoadFile. qIdz is blanked here so
                ' that, after loading, an empty qIdz means the chosen ID had no data.
                BillingLoader.CurrentBill.qBilId = AppConfig.Selection.SelectionText : BillingLoader.CurrentBill.qIdz = "" : BillingLoader.CurrentBill.qClpSel = "" : BillingLoader.CurrentBill.qClpAao1 = ""
                BillingLoader.CurrentBill.nSelCop = 1 : BillingLoader.CurrentBill.nDteBil = n_Dte("now") : BillingLoader.CurrentBill.qClpAao2 = ""
                BillingLoader.CurrentBill.qClpMnyHed = "前回請求残高" & vbCrLf & "別紙請求書" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & _
                    vbCrLf & vbCrLf & "請求金額" : BillingLoader.CurrentBill.qMnyNum = ""
                BillingLoader.CurrentBill.jMnyZan = 0 : BillingLoader.CurrentBill.jMnyOth = 0
                BillingLoader.CurrentBill.jMny3 = 0 : BillingLoader.CurrentBill.jMny4 = 0 : BillingLoader.CurrentBill.jMny5 = 0 : BillingLoader.CurrentBill.jMny6 = 0 : BillingLoader.CurrentBill.jMny7 = 0
                BillingLoader.CurrentBill.jMnySum = 0 : BillingLoader.CurrentBill.nDtePrc = n_Dte("now") : BillingLoader.CurrentBill.nSelS = 0
                BillingLoader.CurrentBill.jInnMny = 0 : BillingLoader.CurrentBill.jInnAdj = 0 : BillingLoader.CurrentBill.jInnNxt = 0 : BillingLoader.CurrentBill.qInnOboe = ""
                If Not BillingLoader.LoadFile("bil", "") Then Exit Sub
                ' No data for the chosen ID ends the preview with a message, and nothing is shown.
                If BillingLoader.CurrentBill.qIdz = "" Then
                    MessageDialogs.q0Msg = "指定の請求書ＩＤ「" & BillingLoader.CurrentBill.qBilId & "」で、合計請求書データがありません。"
                    MessageDialogs.q0Ttl = "■ データ非存在 ■"
                    n0Dmy = n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                    Exit Sub
                End If
                '
                Call AppConfig.ResetPrint()
                PrintComposer.Settings.nKndFlw = 21 : PrintComposer.Settings.nKndDoc = -3
                PrintComposer.Settings.qClp = qXta_Clp(InvoiceSheet, 1, 1, InvoiceSheet.MaxColumns, InvoiceSheet.MaxRows, 1)
        End Select
        ' All tabs share the "prv1" screen. Which layout it prints depends on nKndDoc and qClp set
        ' above.
        Call ScreenRouter.ShowScreen("prv1", "")
    End Sub
    '
    Private Sub aPrs_Reset()
        '設定値をリセット
        Dim nRet As Integer = 0, qDmy1 As String = "", qDmy2 As String = ""
        MessageDialogs.q0Msg = "現在表示の設定値を破棄（表示分だけ）し、既定の設定値にリセットします。" & vbCrLf & vbCrLf & _
            "リセットしてよろしいですか？"
        MessageDialogs.q0Ttl = "■ リセット処理 ■"
        If n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub    'Yes時は、続行
        ' Tab 1 has no case, so resetting there only sets b2Chg and shows the message. The button
        ' is disabled on that tab anyway.
        Select Case SettingsTabs.SelectedIndex + 1
            Case 2
                ' The defaults for the displayed definition go into its slot. n2PrfCur is then set
                ' to 0 so that qPrs_SelPrf does not write the old on-screen grid back over the
                ' fresh slot before reloading it.
                nRet = n2PrfCur
                Call AppStartup.InitPrinterSettings(1, nRet, qDmy1, qDmy2)
                q2PrfNmeA(nRet) = qDmy1 : q2PrfClpA(nRet) = qDmy2
                n2PrfCur = 0
                Call qPrs_SelPrf(nRet)
                n2PrfCur = nRet
            Case 3
                ' List, budget and invoice defaults are loaded straight into their sheets, and the
                ' colour cells are repainted.
                Call AppStartup.InitPrinterSettings(2, 0, "", qDmy2)
                Call aXta_SetClpFlx(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, qDmy2, 1, False)
                Call aPrs_ClrPaint(ListSheet)
            Case 4
                Call AppStartup.InitPrinterSettings(3, 0, "", qDmy2)
                Call aXta_SetClpFlx(BudgetSheet, 1, 1, BudgetSheet.MaxColumns, BudgetSheet.MaxRows, qDmy2, 1, False)
                Call aPrs_ClrPaint(BudgetSheet)
            Case 5
                Call AppStartup.InitPrinterSettings(4, 0, "", qDmy2)
                Call aXta_SetClpFlx(InvoiceSheet, 1, 1, InvoiceSheet.MaxColumns, InvoiceSheet.MaxRows, qDmy2, 1, False)
                Call aPrs_ClrPaint(InvoiceSheet)
        End Select
        b2Chg = True
        MessageDialogs.q0Msg = "現在表示の設定値を、既定の設定値にリセットしました。"
        MessageDialogs.q0Ttl = "■ リセット処理 ■"
        n0Dmy = n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
    End Sub
    '
    Private Sub qPrs_SelPrf(ByVal nSel As Integer)
        ' b0Evt is cleared while FormatSheet is rewritten and set again at the end.
        b0Evt = False
        '書式ボタンが選ばれた時、書式クリップをセットする
        '切り替える前に、現在の書式の値を保存しておく
        Dim bClrPaint As Boolean = False
        If n2PrfCur <> 0 Then
            '現在の書式定義を保存
            q2PrfNmeA(n2PrfCur) = qXta_Get(FormatSheet, 1, 2, 1, False)
            q2PrfClpA(n2PrfCur) = qXta_Clp(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
        End If
        With FormatSheet
            ' Switching from 2 to 5 saves the sheet into slot 2, loads slot 5's text and sets
            ' n2PrfCur to 5. Picking the current definition saves it and reloads the same text.
            Call aXta_SetClpFlx(FormatSheet, 1, 1, .MaxColumns, .MaxRows, q2PrfClpA(nSel), 1, False)    '書式文字内容
        End With
        ' The new definition's colour cells are repainted, since loading text does not colour
        ' them.
        n2PrfCur = nSel : Call aPrs_ClrPaint(Me.FormatSheet)
        b0Evt = True
    End Sub
    '
    Private Sub aPrs_SetCon()
        '作成した値をワークへセットする
        b0Evt = False
        Dim nMax As Integer = 0, nRow As Integer = 0, nStr As Integer = 0
        ' The arrays are rebuilt on each call, so any earlier slot contents are discarded.
        ReDim q2PrfNmeA(21) : ReDim q2PrfClpA(21)     'プリセット印刷書式の配列数（０捨て）
        With LocalSheet
            ' Rows 1 to 50 map one-to-one onto BillingLoader.Local fields. aPrs_SetDatLcl reads
            ' the same rows back, so any row change must be made in both places.
            Call aXta_SetTxt(LocalSheet, 1, 1, BillingLoader.Local.qPrnFilHyousi, 1)
            Call aXta_SetTxt(LocalSheet, 1, 2, BillingLoader.Local.PrintLogoFile01, 1)
            Call aXta_SetTxt(LocalSheet, 1, 3, BillingLoader.Local.PrintLogoFile02, 1)
            Call aXta_SetTxt(LocalSheet, 1, 4, BillingLoader.Local.PrintLogoFile03, 1)
            Call aXta_SetTxt(LocalSheet, 1, 5, BillingLoader.Local.PrintLogoFile04, 1)
            Call aXta_SetTxt(LocalSheet, 1, 6, BillingLoader.Local.PrintLogoFile05, 1)
            Call aXta_SetTxt(LocalSheet, 1, 7, BillingLoader.Local.PrintLogoFile06, 1)
            Call aXta_SetTxt(LocalSheet, 1, 8, BillingLoader.Local.PrintLogoFile07, 1)
            Call aXta_SetTxt(LocalSheet, 1, 9, BillingLoader.Local.PrintLogoFile08, 1)
            Call aXta_SetTxt(LocalSheet, 1, 10, BillingLoader.Local.PrintLogoFile09, 1)
            Call aXta_SetTxt(LocalSheet, 1, 11, BillingLoader.Local.PrintLogoFile10, 1)
            Call aXta_SetTxt(LocalSheet, 1, 12, BillingLoader.Local.PrintLogoFile11, 1)
            Call aXta_SetTxt(LocalSheet, 1, 13, BillingLoader.Local.PrintLogoFile12, 1)
            Call aXta_SetTxt(LocalSheet, 1, 14, BillingLoader.Local.PrintCopy1, 1)
            Call aXta_SetTxt(LocalSheet, 1, 15, BillingLoader.Local.PrintCopy2, 1)
            Call aXta_SetTxt(LocalSheet, 1, 16, BillingLoader.Local.PrintCopy3, 1)
            Call aXta_SetTxt(LocalSheet, 1, 17, BillingLoader.Local.PrintPerson1, 1)
            Call aXta_SetTxt(LocalSheet, 1, 18, BillingLoader.Local.PrintPerson2, 1)
            Call aXta_SetTxt(LocalSheet, 1, 19, BillingLoader.Local.PrintPerson3, 1)
            Call aXta_SetCbo(LocalSheet, 1, 20, BillingLoader.Local.nCboStampS)
            Call aXta_SetTxt(LocalSheet, 1, 21, BillingLoader.Local.qPrnStampHed1, 1)
            Call aXta_SetTxt(LocalSheet, 1, 22, BillingLoader.Local.qPrnStampHed2, 1)
            Call aXta_SetTxt(LocalSheet, 1, 23, BillingLoader.Local.qPrnStampHed3, 1)
            Call aXta_SetTxt(LocalSheet, 1, 24, BillingLoader.Local.qPrnStampHed4, 1)
            Call aXta_SetTxt(LocalSheet, 1, 25, BillingLoader.Local.qPrnStampHed5, 1)
            Call aXta_SetTxt(LocalSheet, 1, 26, BillingLoader.Local.qPrnMinus, 1)
            Call aXta_SetTxt(LocalSheet, 1, 27, BillingLoader.Local.qPrnMnyFront, 1)
            Call aXta_SetTxt(LocalSheet, 1, 28, BillingLoader.Local.qPrnPutFront, 1)
            Call aXta_SetTxt(LocalSheet, 1, 29, BillingLoader.Local.qPrnPutBack, 1)
            Call aXta_SetCbo(LocalSheet, 1, 30, BillingLoader.Local.nCboPutStyle)
            Call aXta_SetTxt(LocalSheet, 1, 31, BillingLoader.Local.qPrnSumInc, 1)
            Call aXta_SetTxt(LocalSheet, 1, 32, BillingLoader.Local.qPrnSumNon, 1)
            Call aXta_SetTxt(LocalSheet, 1, 33, BillingLoader.Local.qPrnSumTax, 1)
            Call aXta_SetCbo(LocalSheet, 1, 34, BillingLoader.Local.nCboSumOrder)
            Call aXta_SetTxt(LocalSheet, 1, 35, BillingLoader.Local.PrintBottomIka, 1)
            Call aXta_SetTxt(LocalSheet, 1, 36, BillingLoader.Local.PrintBottomNext, 1)
            Call aXta_SetTxt(LocalSheet, 1, 37, BillingLoader.Local.PrintAarHead, 1)
            Call aXta_SetBol(LocalSheet, 1, 38, BillingLoader.Local.bChkPaper)
            Call aXta_SetTxt(LocalSheet, 1, 39, BillingLoader.Local.qPrnPutMit, 1)
            Call aXta_SetTxt(LocalSheet, 1, 40, BillingLoader.Local.qPrnPutUke, 1)
            Call aXta_SetTxt(LocalSheet, 1, 41, BillingLoader.Local.PrintPutNou, 1)
            Call aXta_SetTxt(LocalSheet, 1, 42, BillingLoader.Local.qPrnPutSei, 1)
            Call aXta_SetTxt(LocalSheet, 1, 43, BillingLoader.Local.qPrnPutRyo, 1)
            Call aXta_SetTxt(LocalSheet, 1, 44, BillingLoader.Local.qPrnPutTyu, 1)
            Call aXta_SetTxt(LocalSheet, 1, 45, BillingLoader.Local.PrintPutZyu, 1)
            Call aXta_SetTxt(LocalSheet, 1, 46, BillingLoader.Local.qPrnPutKen, 1)
            Call aXta_SetTxt(LocalSheet, 1, 47, BillingLoader.Local.qPrnPutSta, 1)
            Call aXta_SetCbo(LocalSheet, 1, 48, BillingLoader.Local.DateFormatIndex)
            Call aXta_SetTxt(LocalSheet, 1, 49, BillingLoader.Local.PrintDateNone, 1)
            Call aXta_SetBol(LocalSheet, 1, 50, BillingLoader.Local.bChkPdfDetail)
        End With
        '
        With SelectSheet
            For nRow = 1 To .MaxRows
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, nRow - 1)
                ' Row 3's button is captioned "書式" plus a full-width "３", from StrConv with
                ' VbStrConv.Wide.
                .CellEditor = New GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor(("書式" & StrConv(CStr(nRow), VbStrConv.Wide)))
            Next nRow
        End With
        ' Only definitions 1 to o1Max.nPrfS are copied in; the cases cover at most 20.
        For nRow = 1 To o1Max.nPrfS
            Select Case nRow
                Case 1 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme01 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp01
                Case 2 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme02 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp02
                Case 3 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme03 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp03
                Case 4 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme04 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp04
                Case 5 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme05 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp05
                Case 6 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme06 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp06
                Case 7 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme07 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp07
                Case 8 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme08 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp08
                Case 9 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme09 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp09
                Case 10 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme10 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp10
                Case 11 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme11 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp11
                Case 12 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme12 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp12
                Case 13 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme13 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp13
                Case 14 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme14 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp14
                Case 15 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme15 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp15
                Case 16 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme16 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp16
                Case 17 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme17 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp17
                Case 18 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme18 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp18
                Case 19 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme19 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp19
                Case 20 : q2PrfNmeA(nRow) = BillingLoader.PersonState.qNme20 : q2PrfClpA(nRow) = BillingLoader.PersonState.qClp20
            End Select
        Next nRow
        '
        With ListSheet
            ' List, budget and invoice layouts load straight into their sheets. Format definitions
            ' only reach FormatSheet through qPrs_SelPrf.
            Call aXta_SetClpFlx(ListSheet, 1, 1, .MaxColumns, .MaxRows, BillingLoader.PersonState.qClpIti, 1, False)
        End With
        With BudgetSheet
            Call aXta_SetClpFlx(BudgetSheet, 1, 1, .MaxColumns, .MaxRows, BillingLoader.PersonState.qClpZik, 1, False)
        End With
        With InvoiceSheet
            Call aXta_SetClpFlx(InvoiceSheet, 1, 1, .MaxColumns, .MaxRows, BillingLoader.PersonState.qClpBil, 1, False)
        End With
        ' FormatSheet is not painted here; qPrs_SelPrf paints it when Shown selects format 1.
        Call aPrs_ClrPaint(ListSheet) : Call aPrs_ClrPaint(BudgetSheet) : Call aPrs_ClrPaint(InvoiceSheet)
        b0Evt = True
    End Sub
    '
    Private Sub aPrs_SetDat()
        '値をセットする
        Dim nMax As Integer = 11
        ' LocalTableOne starts from Local and is then overwritten from LocalSheet. Local itself is
        ' replaced only in bPrs_Sve.
        BillingLoader.LocalTableOne = BillingLoader.Local : Call aPrs_SetDatLcl(BillingLoader.LocalTableOne)    'PrnInit用に、印刷設定値を反転しておく
        ' The displayed definition is written back first, so edits made since the last switch are
        ' included.
        If n2PrfCur <> 0 Then
            '現在の書式定義を保存
            q2PrfNmeA(n2PrfCur) = qXta_Get(FormatSheet, 1, 2, 1, False)
            q2PrfClpA(n2PrfCur) = qXta_Clp(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
        End If
        '
        With BillingLoader.PersonState
            ' All 20 name and layout slots are written back regardless of o1Max.nPrfS.
            .qNme01 = q2PrfNmeA(1) : .qNme02 = q2PrfNmeA(2) : .qNme03 = q2PrfNmeA(3)
            .qNme04 = q2PrfNmeA(4) : .qNme05 = q2PrfNmeA(5) : .qNme06 = q2PrfNmeA(6)
            .qNme07 = q2PrfNmeA(7) : .qNme08 = q2PrfNmeA(8) : .qNme09 = q2PrfNmeA(9)
            .qNme10 = q2PrfNmeA(10) : .qNme11 = q2PrfNmeA(11) : .qNme12 = q2PrfNmeA(12)
            .qNme13 = q2PrfNmeA(13) : .qNme14 = q2PrfNmeA(14) : .qNme15 = q2PrfNmeA(15)
            .qNme16 = q2PrfNmeA(16) : .qNme17 = q2PrfNmeA(17) : .qNme18 = q2PrfNmeA(18)
            .qNme19 = q2PrfNmeA(19) : .qNme20 = q2PrfNmeA(20)
            .qClp01 = q2PrfClpA(1) : .qClp02 = q2PrfClpA(2) : .qClp03 = q2PrfClpA(3)
            .qClp04 = q2PrfClpA(4) : .qClp05 = q2PrfClpA(5) : .qClp06 = q2PrfClpA(6)
            .qClp07 = q2PrfClpA(7) : .qClp08 = q2PrfClpA(8) : .qClp09 = q2PrfClpA(9)
            .qClp10 = q2PrfClpA(10) : .qClp11 = q2PrfClpA(11) : .qClp12 = q2PrfClpA(12)
            .qClp13 = q2PrfClpA(13) : .qClp14 = q2PrfClpA(14) : .qClp15 = q2PrfClpA(15)
            .qClp16 = q2PrfClpA(16) : .qClp17 = q2PrfClpA(17) : .qClp18 = q2PrfClpA(18)
            ' The list, budget and invoice layouts are taken straight from their sheets.
            .qClp19 = q2PrfClpA(19) : .qClp20 = q2PrfClpA(20) : .qClpIti = qXta_Clp(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, 1)
            .qClpZik = qXta_Clp(BudgetSheet, 1, 1, BudgetSheet.MaxColumns, BudgetSheet.MaxRows, 1)
            .qClpBil = qXta_Clp(InvoiceSheet, 1, 1, InvoiceSheet.MaxColumns, InvoiceSheet.MaxRows, 1)
        End With
    End Sub
    '
    Private Sub aPrs_SetDatLcl(ByRef oRetLcl As BillingLoader.LclStr)
        Dim nMax As Integer = 0, nRow As Integer = 0
        ' Reads rows 1 to 50 back in the same order aPrs_SetCon wrote them. Combos come back as
        ' indexes and check boxes as Booleans.
        With oRetLcl
            .qPrnFilHyousi = qXta_Get(LocalSheet, 1, 1, 1, False)
            .PrintLogoFile01 = qXta_Get(LocalSheet, 1, 2, 1, False)
            .PrintLogoFile02 = qXta_Get(LocalSheet, 1, 3, 1, False)
            .PrintLogoFile03 = qXta_Get(LocalSheet, 1, 4, 1, False)
            .PrintLogoFile04 = qXta_Get(LocalSheet, 1, 5, 1, False)
            .PrintLogoFile05 = qXta_Get(LocalSheet, 1, 6, 1, False)
            .PrintLogoFile06 = qXta_Get(LocalSheet, 1, 7, 1, False)
            .PrintLogoFile07 = qXta_Get(LocalSheet, 1, 8, 1, False)
            .PrintLogoFile08 = qXta_Get(LocalSheet, 1, 9, 1, False)
            .PrintLogoFile09 = qXta_Get(LocalSheet, 1, 10, 1, False)
            .PrintLogoFile10 = qXta_Get(LocalSheet, 1, 11, 1, False)
            .PrintLogoFile11 = qXta_Get(LocalSheet, 1, 12, 1, False)
            .PrintLogoFile12 = qXta_Get(LocalSheet, 1, 13, 1, False)
            .PrintCopy1 = qXta_Get(LocalSheet, 1, 14, 1, False)
            .PrintCopy2 = qXta_Get(LocalSheet, 1, 15, 1, False)
            .PrintCopy3 = qXta_Get(LocalSheet, 1, 16, 1, False)
            .PrintPerson1 = qXta_Get(LocalSheet, 1, 17, 1, False)
            .PrintPerson2 = qXta_Get(LocalSheet, 1, 18, 1, False)
            .PrintPerson3 = qXta_Get(LocalSheet, 1, 19, 1, False)
            .nCboStampS = nXta_Cbo(LocalSheet, 1, 20)
            .qPrnStampHed1 = qXta_Get(LocalSheet, 1, 21, 1, False)
            .qPrnStampHed2 = qXta_Get(LocalSheet, 1, 22, 1, False)
            .qPrnStampHed3 = qXta_Get(LocalSheet, 1, 23, 1, False)
            .qPrnStampHed4 = qXta_Get(LocalSheet, 1, 24, 1, False)
            .qPrnStampHed5 = qXta_Get(LocalSheet, 1, 25, 1, False)
            .qPrnMinus = qXta_Get(LocalSheet, 1, 26, 1, False)
            .qPrnMnyFront = qXta_Get(LocalSheet, 1, 27, 1, False)
            .qPrnPutFront = qXta_Get(LocalSheet, 1, 28, 1, False)
            .qPrnPutBack = qXta_Get(LocalSheet, 1, 29, 1, False)
            .nCboPutStyle = nXta_Cbo(LocalSheet, 1, 30)
            .qPrnSumInc = qXta_Get(LocalSheet, 1, 31, 1, False)
            .qPrnSumNon = qXta_Get(LocalSheet, 1, 32, 1, False)
            .qPrnSumTax = qXta_Get(LocalSheet, 1, 33, 1, False)
            .nCboSumOrder = nXta_Cbo(LocalSheet, 1, 34)
            .PrintBottomIka = qXta_Get(LocalSheet, 1, 35, 1, False)
            .PrintBottomNext = qXta_Get(LocalSheet, 1, 36, 1, False)
            .PrintAarHead = qXta_Get(LocalSheet, 1, 37, 1, False)
            .bChkPaper = bXta_Get(LocalSheet, 1, 38)
            .qPrnPutMit = qXta_Get(LocalSheet, 1, 39, 1, False)
            .qPrnPutUke = qXta_Get(LocalSheet, 1, 40, 1, False)
            .PrintPutNou = qXta_Get(LocalSheet, 1, 41, 1, False)
            .qPrnPutSei = qXta_Get(LocalSheet, 1, 42, 1, False)
            .qPrnPutRyo = qXta_Get(LocalSheet, 1, 43, 1, False)
            .qPrnPutTyu = qXta_Get(LocalSheet, 1, 44, 1, False)
            .PrintPutZyu = qXta_Get(LocalSheet, 1, 45, 1, False)
            .qPrnPutKen = qXta_Get(LocalSheet, 1, 46, 1, False)
            .qPrnPutSta = qXta_Get(LocalSheet, 1, 47, 1, False)
            .DateFormatIndex = nXta_Cbo(LocalSheet, 1, 48)
            .PrintDateNone = qXta_Get(LocalSheet, 1, 49, 1, False)
            .bChkPdfDetail = bXta_Get(LocalSheet, 1, 50)
        End With
    End Sub
    '
    Private Sub aPrs_TxtDrp(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim nCol As Integer = 0, nRow As Integer = 0
        Dim oPos As GrapeCity.Win.ElTabelleSheet.Position = e.Position
        nCol = oPos.Column + 1 : nRow = oPos.Row + 1
        ' n2ColClr and n2ColFnt are fields, so these cases compare against their current values at
        ' run time.
        Select Case nCol
            Case n2ColClr
                ' aXta_NonDrp is called before the colour dialog opens on the cell.
                Call aXta_NonDrp(oXta, e) : Call aPrs_DiaClr(oXta, nRow)
            Case n2ColFnt
                Call aXta_NonDrp(oXta, e) : Call aPrs_DiaFnt(oXta, nRow)
            ' In column 1 only row 1, the sheet-wide default font, opens the font dialog.
            Case 1
                Select Case nRow
                    Case 1
                        Call aXta_NonDrp(oXta, e)
                        Call aPrs_DiaFnt(oXta, nRow)
                End Select
        End Select
    End Sub
    '
    Private Function bPrs_InnOk(ByVal qClp As String) As Boolean
        Dim blRet As Boolean = False
        Dim qTtl As String = "", nRow As Integer = 0, nPut As Integer = 0
        ' Each tab expects an exact row count: 51, 111, 24, 41 and 63 for tabs 1 to 5. A 24-row
        ' list export is accepted on tab 3 but rejected on tab 4.
        Select Case SettingsTabs.SelectedIndex + 1
            Case 1 : qTtl = "ローカル設定" : nRow = 51
            Case 2 : qTtl = "印刷書式設定" : nRow = 111
            Case 3 : qTtl = "印刷一覧設定" : nRow = 24
            Case 4 : qTtl = "実行予算書設定" : nRow = 41
            Case 5 : qTtl = "合計請求書設定" : nRow = 63
        End Select
        nPut = n_TxtRowS(qClp)
        If nPut = nRow Then
            ' Only an exact match returns True. Otherwise a message is shown and the default False
            ' is returned.
            bPrs_InnOk = True
        Else
            MessageDialogs.q0Msg = "入力ファイルが正しくありません。" & vbCrLf & vbCrLf & _
                "正しい" & qTtl & "の設定値ファイルを指定してください。"
            MessageDialogs.q0Ttl = "■ 入力不正 ■"
            n0Dmy = n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        End If
    End Function
    '
    Private Function bPrs_Sve() As Boolean
        Dim b2Sve As Boolean = False
        ' Gathers LocalSheet into LocalTableOne and all layouts into PersonState.
        Call aPrs_SetDat()
        ' Local is kept in LocalTableTwo and the edited values are installed as Local, so the
        ' "lcl" save writes them.
        BillingLoader.LocalTableTwo = BillingLoader.Local : BillingLoader.Local = BillingLoader.LocalTableOne
        ' If the local save fails, Local goes back to the kept values and the function returns
        ' False.
        If Not BillingLoader.SaveFile("lcl", "") Then BillingLoader.Local = BillingLoader.LocalTableTwo : Exit Function         'まず、ローカルから保存
        ' A failed "prs" save returns False and keeps b2Chg set, while Local keeps the edited
        ' values.
        If Not BillingLoader.SaveFile("prs", "") Then Exit Function
        b2Chg = False
        ' The confirmation appears only when Local.DialogFinished is set, but the save counts as
        ' done either way.
        If BillingLoader.Local.DialogFinished Then
            MessageDialogs.q0Msg = "保存しました。"
            MessageDialogs.q0Ttl = "■ ファイル保存 ■"
            n0Dmy = n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
        End If
        bPrs_Sve = True
    End Function
#End Region

End Class
