''' <summary>
''' Edits a copy of data held in StartForm's Z141Sheet on its own sheet and writes it back when the
''' user commits. On Load the sheet is hidden while aZ14_Prp configures it once. On Shown,
''' aZ14_SetCon pulls the Z141Sheet contents into EditSheet through qXta_Clp and aXta_SetClpFlx, and
''' only then is the sheet made visible and focused. Every cell, key, focus and width event of
''' EditSheet is forwarded to a SheetHelper routine. aZ14_ent runs the same transfer in reverse,
''' sets AppStartup.Changed and closes the form; it is reached from the OK button or from the close
''' prompt. b2Chg is the form's only field: it goes to the cell-notify and key-press helpers and to
''' the unload prompt, and is cleared after a commit or a close that goes ahead.
''' </summary>
Public Class SpecialInputForm
    '==========================================================================================
    '   Title   :   特殊入力＆印刷フォーム
    '   Name    :   SpecialInputForm
    '==========================================================================================
    '------------------------------------------------------------------------------------------
    '   Constant
    '------------------------------------------------------------------------------------------
    Const z2FrmTtl = "特殊入力"
 'Constantはフォーム固有の変数を定義してください。

    '------------------------------------------------------------------------------------------
    '   Module level variables Declaration
    '------------------------------------------------------------------------------------------
    Dim b2Chg As Boolean = False

    '------------------------------------------------------------------------------------------
    '   Form Events
    '------------------------------------------------------------------------------------------

    ' ************************************************************************************************
    '   Name        :   Form_Closing
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   フォームのクロージングイベント
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   System.ComponentModel.CancelEventArgs   e
    '   Return      :   None
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub SpecialInputForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' n_UnloadCnf receives the change flag and the caption 決定処理. A result of -1 commits
        ' through aZ14_ent and then lets the close continue, and 0 cancels the close. Any other
        ' result lets the form close without anything being written back to Z141Sheet.
        Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "決定処理")
            Case -1
                aZ14_ent()
            Case 0
                ' Cancelling keeps the form open with the user's edits still in the sheet. Exit
                ' Sub also skips the reset below, so b2Chg still holds its value for the next
                ' close attempt.
                e.Cancel = True
                Exit Sub
        End Select

        ' Reached for every result except 0, so a later FormClosing pass on this instance hands
        ' False to n_UnloadCnf.
        b2Chg = False

    End Sub

    ' ************************************************************************************************
    '   Name        :   Form_Load
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   フォームのロードイベント
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object   sender
    '               :   EventArgs   e
    '   Return      :   None
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub SpecialInputForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ロード時のコントロールの設定
        Me.EditSheet.Visible = False
        ' EditSheet stays hidden from here until the Shown handler has filled it, so both the
        ' one-time configuration in aZ14_Prp and the data load run on an invisible sheet.
        MessageDialogs.a_FrmHid(Me)

        ' おまじない //
        aZ14_Prp()

    End Sub

    ' ************************************************************************************************
    '   Name        :   Form_Shown
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   フォームの表示イベント
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object   sender
    '               :   EventArgs   e
    '   Return      :   None
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub SpecialInputForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '-- コントロールデータの設定
        aZ14_SetCon()

        ' The sheet becomes visible only after aZ14_SetCon has copied in the Z141Sheet data. Focus
        ' is set after this because a hidden control cannot take focus.
        Me.EditSheet.Visible = True
        Me.EditSheet.Focus() ' 最後にフォーカスの設定

        ' a_FrmCtr is called with False only once the sheet is visible and focused, near the end
        ' of the Shown handler.
        MessageDialogs.a_FrmCtr(Me, False)

        ' aZzc_Msg is called with False and the wait text as the last step of Shown, after the
        ' data transfer and the focus change have finished.
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    '------------------------------------------------------------------------------------------
    '   Control Events
    '------------------------------------------------------------------------------------------

    ' ************************************************************************************************
    '   Name        :   BtnEnt1_Click
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   Buttonコントロールのクリックイベント
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   EventArgs   e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        ' Commits through the same routine the close prompt uses on a result of -1. aZ14_ent
        ' closes the form itself, and the FormClosing that follows sees b2Chg already False.
        aZ14_ent()
    End Sub

    ' ************************************************************************************************
    '   Name        :   BtnEsc1_Click
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   Buttonコントロールのクリックイベント
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   EventArgs   e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        ' Closing goes through SpecialInputForm_FormClosing, so pending edits still pass through
        ' n_UnloadCnf with b2Chg instead of the form simply going away.
        Me.Close()
    End Sub

    ' ************************************************************************************************
    '   Name        :   EditSheet_CellNotify
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   CellNotifyイベント ( 金額・数量・単価・消費税の再計算、明細計・合計の設定 )
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs    e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles EditSheet.CellNotify

        ' These locals start fresh on every event. b2Rtn and b2Stp are handed to aXta_CelNtf
        ' together with the form-level b2Chg, the event args and the value 1, so the form keeps no
        ' per-cell state of its own.
        Dim sVal As String = ""                                 ' 一時退避
        Dim b2Stp As Boolean = False                            ' 処理中断フラグ
        Dim b2Rtn As Boolean = False                            ' 関数戻り値

        ' ----- CellNotify処理をサブルーチン化
        '   呼び出し元ファイルで Declare は不要　＆　そこに記載されている変数名を呼び出し先でも使用可
        Call SheetHelper.aXta_CelNtf(Me.EditSheet, e, 1, b2Chg, b2Rtn, b2Stp)             ' el sheet

    End Sub

    ' ************************************************************************************************
    '   Name        :   EditSheet_ColumnWidthChanged
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   ColumnWidthChangedイベント      ( 列幅の再計算 )
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   GrapeCity.Win.ElTabelleSheet.ResizedEventArgs   e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles EditSheet.ColumnWidthChanged
        ' Runs on each width change and passes only the sheet; the ResizedEventArgs are not
        ' forwarded, so aXta_ColWid works from EditSheet's own state.
        Call SheetHelper.aXta_ColWid(Me.EditSheet)                          ' スプレッドシートの列幅設定
    End Sub

    ' ************************************************************************************************
    '   Name        :   EditSheet_GotFocus
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   GotFocusイベント
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   EventArgs   e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditSheet.GotFocus
        ' Focus handling lives entirely in SheetHelper; the form does nothing before or after
        ' aXta_GotFoc.
        SheetHelper.aXta_GotFoc(Me.EditSheet)
    End Sub

    ' ************************************************************************************************
    '   Name        :   EditSheet_KeyDown
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   KeyDownイベント           ( 明細最終行での [Enter] [↓] 入力処理 等 )
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   KeyEventArgs    e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EditSheet.KeyDown
        ' The value 11 passed to aXta_KeyDwn is the same value aZ14_Prp assigns to o0XtaT.nOprMod.
        ' The two flags here are local and reset on every key press.
        Dim b2Stp As Boolean = False        ' 処理中断フラグ
        Dim b2Rtn As Boolean = False        ' 関数戻り値

        ' ----- KeyDown処理をサブルーチン化
        '   呼び出し元ファイルで Declare は不要　＆　そこに記載されている変数名を呼び出し先でも使用可
        Call SheetHelper.aXta_KeyDwn(Me.EditSheet, e, 11, b2Stp, b2Rtn)                 ' elsheet
    End Sub

    ' ************************************************************************************************
    '   Name        :   EditSheet_KeyPress
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   KeyPressイベント               ( 入力可能文字制限 等 )
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   KeyPressEventArgs   e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles EditSheet.KeyPress
        ' Unlike KeyDown, this handler passes the form-level b2Chg to its helper, together with
        ' the event args, but does not pass the sheet.
        Dim b2Rtn As Boolean = False                '関数戻り値

        '----- KeyPress処理をサブルーチン化
        '   呼び出し元ファイルで Declare は不要　＆　そこに記載されている変数名を呼び出し先でも使用可
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)                               ' elsheet

    End Sub

    ' ************************************************************************************************
    '   Name        :   EditSheet_KeyUp
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   KeyUpイベント              ( セルごとの最終入力文字への変換   等 )
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   KeyEventArgs    e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EditSheet.KeyUp

        '----- KeyUp処理をサブルーチン化
        '   呼び出し元ファイルで Declare は不要　＆　そこに記載されている変数名を呼び出し先でも使用可
        Call SheetHelper.aXta_KeyUpp(Me.EditSheet, e)

    End Sub


    ' ************************************************************************************************
    '   Name        :   EditSheet_LeaveCell
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   Leave Cellイベント           ( 合計計算処理 等 )
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   object  sender
    '               :   GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs e
    '   Return      :   
    '   Called By   :   
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub EditSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles EditSheet.LeaveCell

        ' The LeaveCellEventArgs are not forwarded, so aXta_LeaveCel receives only EditSheet.
        Call SheetHelper.aXta_LeaveCel(Me.EditSheet)

    End Sub

    '------------------------------------------------------------------------------------------
    'Private Methods
    '------------------------------------------------------------------------------------------

    ' ************************************************************************************************
    '   Name        :   aZ14_ent()
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   決定処理
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   None
    '   Return      :   None
    '   Called By   :   BtnEnt1_Click, Form_Closing
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   
    ' ************************************************************************************************
    Private Sub aZ14_ent()
        ' Mirrors aZ14_SetCon with source and target swapped: EditSheet is read and StartForm's
        ' Z141Sheet is written. The same nCntMax from EditSheet.MaxRows bounds both calls. For
        ' example, with MaxRows 20 both qXta_Clp and aXta_SetClpFlx receive 1, 1, 1, 20 as their
        ' leading arguments, and the string returned by the first call is passed unchanged to the
        ' second.
        Dim sClp As String = ""
        Dim nCntMax As Integer = 0

        '-- スプレッドシートの最大行の取得
        nCntMax = Me.EditSheet.MaxRows
        '-- クリップボードに列ごとに設定
        sClp = SheetHelper.qXta_Clp(Me.EditSheet, 1, 1, 1, nCntMax, 1)
        '-- 好きなとこにコピー
        Call SheetHelper.aXta_SetClpFlx(ScreenRouter.StartForm.Z141Sheet, 1, 1, 1, nCntMax, sClp, 1, False)
        '-- 変更フラグ
        AppStartup.Changed = True : b2Chg = False

        ' The completion message appears only when BillingLoader.Local.DialogFinished is set. The close
        ' that follows happens either way.
        If BillingLoader.Local.DialogFinished Then
            ' The text and title go through the shared MessageDialogs fields q0Msg and q0Ttl
            ' before n_MsgBox is called with 1, 10 and True. Its result is stored in n0Dmy and is
            ' not read here.
            MessageDialogs.q0Msg = "決定処理しました。"
            MessageDialogs.q0Ttl = "■ " & "決定処理" & " ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
        End If
        ' Close raises FormClosing. Because b2Chg was cleared above, n_UnloadCnf there receives
        ' False for a commit made from the OK button.
        Me.Close()
    End Sub


    ' ************************************************************************************************
    '   Name        :   aZ14_Prp
    ' ------------------------------------------------------------------------------------------------
    '   Action      :   フォームプロパティの設定処理
    ' ------------------------------------------------------------------------------------------------
    '   Argument    :   None
    '   Return      :   None
    '   Called By   :   Form_Load
    ' ------------------------------------------------------------------------------------------------
    '   Note        :   Control のプロパティやデータなど、
    '               :   一度のみの設定でＯＫなものを記述してください．
    ' ************************************************************************************************
    Private Sub aZ14_Prp()
        ' Called only from the Load handler, which runs once per form instance, so everything set
        ' here is applied once.
        Dim i As Integer = 0

        ' ApplyFormStyle receives the form, BackgroundContainer, True and the z2FrmTtl title
        ' constant before any sheet setup starts.
        Call AppConfig.ApplyFormStyle(Me, Me.BackgroundContainer, True, z2FrmTtl)

        ' ----- スプレッドシートの初期化設定
        Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        ' These o0XtaT settings are assigned on SheetHelper, after aXta_IniStr has received the
        ' first three XtaColorTable entries and immediately before aXta_Ini is given EditSheet.
        ' The sheet itself is passed only to aXta_Ini, not to the assignments.
        SheetHelper.o0XtaT.nOprMod = 11
        SheetHelper.o0XtaT.bCelEdt = True
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 0
        SheetHelper.o0XtaT.nBdrSty = 2
        Call SheetHelper.aXta_Ini(Me.EditSheet)

        ' Indexes 1 to 15 each get aXta_FmtTxt with True, 100 and False. Index 16 is left out here
        ' and gets the numeric format on the next call instead.
        For i = 1 To 15
            Call SheetHelper.aXta_FmtTxt(Me.EditSheet, 1, i, True, 100, False)
        Next

        ' The bounds are symmetric around zero. For example, with KetaAmountLimit 99999999 the
        ' call receives -99999999 and 99999999 as limits, with KetaAmount and 0 passed just before
        ' them.
        Call SheetHelper.aXta_FmtNum(Me.EditSheet, 1, 16, True, True, AppStartup.KetaAmount, 0, AppStartup.KetaAmountLimit * -1, AppStartup.KetaAmountLimit, False, True, False, 1)

        ' Only indexes 6 to 15 get Black and AliceBlue; 1 to 5 and the numeric index 16 are left
        ' out of this loop.
        For i = 6 To 15
            Call SheetHelper.aXta_Clr(Me.EditSheet, 1, i, System.Drawing.Color.Black, System.Drawing.Color.AliceBlue)
        Next

        ' スプレッドシート選択
        Me.BottomLabel.Text = "特殊印刷に使用するデータを入力してください。"
    End Sub

    ''' <summary>
    ''' Called from the Shown handler, after Load has run aZ14_Prp, so the data is pasted into a
    ''' sheet that is already initialised but still hidden.
    ''' </summary>
    Private Sub aZ14_SetCon()

        ' MessageDialogs.b0Evt is False for the whole transfer and is set back to True at the end
        ' of this method. Any new step that fills the sheet belongs between these two assignments.
        MessageDialogs.b0Evt = False

        ' The range for reading Z141Sheet is taken from EditSheet.MaxRows, not from Z141Sheet.
        ' Both sheets are therefore handled over the same 1-to-nCntMax range, matching aZ14_ent.
        Dim sClp As String = ""
        Dim nCntMax As Integer = 0

        '-- スプレッドシートの最大行の取得
        nCntMax = Me.EditSheet.MaxRows

        '-- クリップボードに列ごとに設定
        sClp = SheetHelper.qXta_Clp(ScreenRouter.StartForm.Z141Sheet, 1, 1, 1, nCntMax, 1)

        '-- 好きなとこから貼り付けてやる
        Call SheetHelper.aXta_SetClpFlx(Me.EditSheet, 1, 1, 1, nCntMax, sClp, 1, False)

        ' Restored only after aXta_SetClpFlx returns, so b0Evt is True again before the Shown
        ' handler makes the sheet visible.
        MessageDialogs.b0Evt = True

    End Sub

End Class
