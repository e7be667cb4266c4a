' Shows a read-only grid of amount and consumption tax totals, one row per record returned by
' AppConfig.aZzc_AamSumPgeTax plus a closing "＜全＞" row. Load hides the form and grid, then
' aSmp_Prp sets form and sheet properties and aSmp_Edi trims the tax columns when
' AppConfig.Features.bCost is off. Shown runs aSmp_SetCon to build, fill and lock the grid, then
' reveals and focuses it. Grid events are passed on to SheetHelper, and the key handlers can close
' the form through BtnClo1. Option Strict Off lets the Double width in aSmp_Prp be assigned to an
' Integer property without an explicit conversion.
Option Strict Off
Option Explicit On

Public Class PageTotalForm
    '************************************************************************************************
    '*　参照：ページ合計額表示
    '************************************************************************************************
    '
    '----------------------------------------------------------------------------------------------定数
    '
    Const z2FrmMinHei As Integer = 400
    ''' <summary>
    ''' Used both as the MinimumSize width and as the fixed width when the tax columns are hidden.
    ''' </summary>
    Const z2FrmMinWid As Integer = 600
    ''' <summary>
    ''' Passed to AppConfig.ApplyFormStyle in aSmp_Prp.
    ''' </summary>
    Const z2FrmTtl As String = "ページ合計額表示"                       'フォームタイトル
    '
    '****************************************************************************************事前処理
    '
    Private Sub PageTotalForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The grid stays hidden until aSmp_SetCon has filled it in the Shown handler.
        SummarySheet.Visible = False
        '
        ' フォーム非表示
        '
        MessageDialogs.a_FrmHid(Me)
        '
        ' フォームプロパティ設定
        '
        aSmp_Prp()
        '
        ' 編集設定
        '
        aSmp_Edi()
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so the sheet is already initialised by aSmp_Prp when aSmp_SetCon
    ''' sizes and fills it here.
    ''' </summary>
    Private Sub PageTotalForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        '
        '　コントロール設定
        '
        aSmp_SetCon()
        '
        '　フォーム表示開始時処理
        '
        With SummarySheet
            ' Focusing the sheet raises SummarySheet_GotFocus, which hands the sheet to
            ' SheetHelper.aXta_GotFoc.
            .Visible = True
            .Focus()
        End With
        MessageDialogs.a_FrmCtr(Me, False)
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    '************************************************************************************************
    '**　閉じるボタンイベント**
    '****************************************************************************************************
    Private Sub BtnClo1_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles BtnClo1.Click
        ' Also reached from SummarySheet_KeyDown through PerformClick, so every close goes through
        ' this handler.
        Me.Close()
    End Sub

    '****************************************************************************************************
    '**　ヘルプボタンイベント**
    '****************************************************************************************************
    Private Sub HelpButton_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles HelpButton.Click
        AppConfig.ShowHelpTopic(Me, "smp1")

    End Sub

    '****************************************************************************************************
    '**　SummarySheetのCellNotifyイベント**
    '****************************************************************************************************
    Private Sub SummarySheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles SummarySheet.CellNotify
        ' All three flags are reset to False on every notification before being handed to the
        ' helper, and none of them is read after the call.
        Dim mbItmFst, mbXtaVal, mbChgSNo As Boolean
        '
        mbItmFst = False                                                '   フォーム初期設定
        mbXtaVal = False                                                '   xタ入力チェック（False=OK）
        mbChgSNo = False                                                '   シート変更

        SheetHelper.aXta_CelNtf(SummarySheet, e, 1, mbXtaVal, mbItmFst, mbChgSNo)
    End Sub
    '*******************************************************************************************
    '*　XTブック　列幅が変わった時
    '*******************************************************************************************
    Private Sub SummarySheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles SummarySheet.ColumnWidthChanged
        ' Each width change is handed straight to the helper with the whole sheet.
        SheetHelper.aXta_ColWid(SummarySheet)
    End Sub
    '******************************************************************************************************
    '**　フォーカス設定時**
    '******************************************************************************************************
    Private Sub SummarySheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SummarySheet.GotFocus
        SheetHelper.aXta_GotFoc(SummarySheet)
    End Sub
    '****************************************************************************************************
    '**　SummarySheetのキーダウンイベント**
    '****************************************************************************************************
    Private Sub SummarySheet_KeyDown(ByVal sender As System.Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) Handles SummarySheet.KeyDown
        ' Both flags start False, so the form closes only if aXta_KeyDwn sets one of them.
        Dim nEnd1, nEnd2 As Boolean
        '
        nEnd1 = False
        nEnd2 = False

        ' The 12 matches the nOprMod value assigned to SheetHelper.o0XtaT in aSmp_Prp.
        SheetHelper.aXta_KeyDwn(SummarySheet, e, 12, nEnd1, nEnd2)
        '
        ' x終了1
        '
        If nEnd1 Then Call BtnClo1.PerformClick()
        '
        ' x終了2
        '
        If nEnd2 Then BtnClo1.PerformClick()
    End Sub
    '****************************************************************************************************
    '**　SummarySheetのキープレスイベント**
    '****************************************************************************************************
    Private Sub SummarySheet_KeyPress(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SummarySheet.KeyPress
        ' nEnd is handed to the helper but is not read afterwards, so key presses never close the
        ' form here.
        Dim nEnd As Boolean
        nEnd = False

        SheetHelper.aXta_KeyPrs(e, nEnd)
    End Sub
    '****************************************************************************************************
    '**　SummarySheetのキーアップイベント**
    '****************************************************************************************************
    Private Sub SummarySheet_KeyUp(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.KeyEventArgs) Handles SummarySheet.KeyUp
        SheetHelper.aXta_KeyUpp(SummarySheet, e)
    End Sub
    '****************************************************************************************************
    '**　SummarySheetのフォーカス移動イベント前**
    '****************************************************************************************************
    Private Sub SummarySheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SummarySheet.LeaveCell
        SheetHelper.aXta_LeaveCel(SummarySheet)
    End Sub
    '****************************************************************************************************
    '**　編集設定**
    '****************************************************************************************************
    Private Sub aSmp_Edi()
        ' Runs after aSmp_Prp during Load, so the width set here replaces the screen-based width
        ' set there.
        Dim j As Integer
        j = 0
        '   消費税無しの場合消費税の列を隠す
        If Not AppConfig.Features.bCost Then
            With SummarySheet
                ' Columns are zero-based, so starting at j = 4 hides index 3 onward; with 10
                ' columns, indexes 3 to 9 are hidden and only the first three remain.
                For j = 4 To .MaxColumns
                    .Columns(j - 1).Hidden = True
                Next j
            End With
            ' Shrinks the form to the 600 minimum, since only three columns are left to show.
            Me.Width = z2FrmMinWid
        End If
    End Sub
    '****************************************************************************************************
    '**　フォームプロパティ設定**
    '****************************************************************************************************
    Private Sub aSmp_Prp()
        ' j is the column counter; monCtr receives the value that the form width is based on.
        Dim j As Integer
        Dim monCtr As Integer

        j = 0
        monCtr = 0
        '
        '   フォームプロパティ
        '
        AppConfig.ApplyFormStyle(Me, BackgroundContainer, True, z2FrmTtl)

        '
        ' ワークブックへのパス名　初期設定
        '
        SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        '
        ' xタシート　初期設定
        '
        With SheetHelper.o0XtaT
            ' The o0XtaT settings are assigned before aXta_Ini is called on SummarySheet below.
            .nOprMod = 12                                                       ' 操作モード
            .bCelEdt = False                                                    ' セルの操作を変更できない
            .bResizeCol = True                                                  ' 列幅変更可能モード="T"
            .nScrBar = 5                                                        ' スクロールバーモード
            .nBdrSty = 2                                                        ' 罫線モード
        End With
        ' Called only after the o0XtaT fields above have been set.
        Call SheetHelper.aXta_Ini(SummarySheet)
        '
        ' 基準色　更新
        '
        SheetHelper.aXta_RowClr(SummarySheet, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice)
        '
        ' xタシート　初期設定
        '
        With SummarySheet
            ' Filling the container keeps the grid sized with the form.
            .Dock = DockStyle.Fill                                                          '   潰れないように
            ' The loop counts from 1 while the sheet is indexed from 0, so each column index 0 to
            ' MaxColumns - 1 gets width 100.
            For j = 1 To .MaxColumns                                        'シート　列幅初期設定
                .Columns(j - 1).Width = 100
                ' The two header rows, 0 and 1, are given different gradient directions.
                .ColumnHeaders(j - 1, 0).GradientDirection = CType(1, GrapeCity.Win.ElTabelleSheet.GradientDirection)
                .ColumnHeaders(j - 1, 1).GradientDirection = CType(0, GrapeCity.Win.ElTabelleSheet.GradientDirection)
            Next j
        End With
        '
        BottomLabel.Text = "ページ別（個別税率別）計算しているため、若干の誤差表示の可能性があります。"
        '
        ' ToolTip設定
        '
        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        '
        ' フォームサイズ　設定
        '
        Call MessageDialogs.a_SizScreen(1, monCtr, 0)
        ' MinimumSize is set before Width, so a width below 600 is raised to 600; if monCtr stays
        ' 0, the form still opens 600 wide.
        With Me
            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)
            ' The Double product is converted to Integer implicitly, for example monCtr 1920 gives
            ' 1920 * 0.95 = 1824.
            .Width = monCtr * 0.95
        End With

    End Sub
    '****************************************************************************************************
    '**　コントロール設定**
    '****************************************************************************************************
    Private Sub aSmp_SetCon()
        ' ErrFnc, nRec and nTaxRtSel are set to their start values and then filled by the totals
        ' call.
        Dim ErrFnc As Boolean
        Dim nRec, i, j, nTaxRtSel As Integer
        ' Each array starts with one element; because the loop below reads indices 1 to nRec + 1,
        ' each must have at least nRec + 2 elements after the call.
        Dim monGenKin(0), zeiKin(0), TotKin(0), inKei(0), ToZei(0), jitu(0), jituzei(0), soto(0), zotozei(0), genzei(0) As Decimal

        '
        ErrFnc = False
        nRec = 0
        nTaxRtSel = 0

        ' Supplies the row count, the tax rate selection passed on to aXta_FmtNum, and one array
        ' per grid column in the order the fill loop writes them.
        Call AppConfig.aZzc_AamSumPgeTax(nRec, nTaxRtSel, ErrFnc, _
                                        monGenKin, zeiKin, TotKin, _
                                        inKei, ToZei, jitu, jituzei, soto, zotozei, genzei)

        '
        With SummarySheet
            ' Drawing and visibility are turned off while rows are built and are restored at the
            ' end of this block.
            .Redraw = False
            .Visible = False
            '
            ' レコードの数だけ行を追加する。
            '
            .MaxRows = nRec + 1                              '   データ＋全行
            .Rows.SetAllRowsHeight(21)
            ' The sheet's own indexer is zero-based, so MaxRows - 1 is the total row.
            .Rows(.MaxRows - 1).Height = 30
            .RowHeaders(.MaxRows - 1).Caption = "＜全＞"                        ' 合計タイトル
            '
            ' 色設定
            '
            Call SheetHelper.aXta_Clr(SummarySheet, 3, -1, Color.Black, Color.Gainsboro)
            Call SheetHelper.aXta_Clr(SummarySheet, 6, -1, Color.Black, Color.Gainsboro)
            Call SheetHelper.aXta_Clr(SummarySheet, 9, -1, Color.Black, Color.Gainsboro)
            ' SheetHelper calls take one-based positions, so row MaxRows here is the same total
            ' row addressed as MaxRows - 1 above.
            Call SheetHelper.aXta_Clr(SummarySheet, -1, .MaxRows, Color.Black, Color.LemonChiffon)

            Call SheetHelper.aXta_GridLin(SummarySheet)
            '
            ' セル数値指定　数式入力
            '
            For i = 1 To 10
                Call SheetHelper.aXta_FmtNum(SummarySheet, i, -1, True, ErrFnc, AppStartup.KetaAmount, nTaxRtSel, _
                                                               AppStartup.KetaAmountLimit * -1, AppStartup.KetaAmountLimit, False, False, False, 1)
            Next i
            '
            ' セルへデータ書込み
            '
            For j = 1 To nRec + 1
                Call SheetHelper.aXta_SetNum(SummarySheet, 1, j, monGenKin(j).ToString)                     '1:使用金額
                Call SheetHelper.aXta_SetNum(SummarySheet, 2, j, zeiKin(j).ToString)                        '2:内消費税

                Call SheetHelper.aXta_SetNum(SummarySheet, 3, j, TotKin(j).ToString)                        '3:   消費税計
                Call SheetHelper.aXta_SetNum(SummarySheet, 4, j, inKei(j).ToString)                         '4:内消費税　内計
                Call SheetHelper.aXta_SetNum(SummarySheet, 5, j, ToZei(j).ToString)                         '5:内消費税　内消費税

                Call SheetHelper.aXta_SetNum(SummarySheet, 6, j, jitu(j).ToString)                          '6:内消費税　実額
                Call SheetHelper.aXta_SetNum(SummarySheet, 7, j, jituzei(j).ToString)                       '7:　　　　　　　   消費額

                Call SheetHelper.aXta_SetNum(SummarySheet, 8, j, soto(j).ToString)                          '8:内消費税　租抜
                Call SheetHelper.aXta_SetNum(SummarySheet, 9, j, zotozei(j).ToString)                       '9:　　　　　　　  消費額

                Call SheetHelper.aXta_SetNum(SummarySheet, 10, j, genzei(j).ToString)                       '10:内消費税　減額対象消費税
            Next j
            ' Locks every cell from (1, 1) to (MaxColumns, MaxRows), so no value can be edited.
            Call SheetHelper.aXta_Lock(SummarySheet, 1, 1, .MaxColumns, .MaxRows)

            ' Showing the sheet and turning redraw back on after the fill paints the finished grid
            ' in one step.
            .Visible = True
            .Redraw = True

        End With
    End Sub
End Class
