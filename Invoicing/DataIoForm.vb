' Shows a grid dialog where the user picks a file and the options for one import or export run,
' chosen by DialogData.Kind, and stores the choices in Local and DialogData when confirmed. On
' load the Kind is reduced to n2Knd and the grid is styled. Once the form is shown, aDio_SetCon
' fills the rows, hides those the Kind does not use and shrinks the form to match. In the helpers'
' 1-based numbering, row 1 holds the file name, rows 2 and 3 the field and data marks, rows 4 and
' 5 the row range, and rows 6 and 7 two flags. Confirming runs aDio_SetDat before closing;
' cancelling closes without touching Local or DialogData.
Option Explicit On
Option Strict On

Public Class DataIoForm

    '===============================================================================
    ' 処理概要 データ入出力
    '===============================================================================
    Const z2FrmTtl As String = "データ入出力"                       ' フォームのタイトル
    ''' <summary>
    ''' Every branch of the Select in dio1_Load assigns it, so after load it is always 1 or 2;
    ''' aDio_Btn, aDio_SetCon and aDio_SetDat all branch on it.
    ''' </summary>
    Private n2Knd As Integer = 0                                    ' 1:帳票の出力/2:更新

    '前処理
    Private Sub dio1_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The sheet stays hidden until dio1_Shown has filled it, so the rows hidden and the height
        ' changes made in aDio_SetCon happen while it is not visible.
        DataSheet.Visible = False

        ' Kinds 12, 22, 62, 64 and 66 are the export kinds, per the titles in aDio_SetCon, and get
        ' n2Knd 2, which enables the save dialog and the range rows; every other kind, including
        ' the imports 21, 61, 63 and 65, gets 1.
        Select Case DialogData.Kind
            Case 12, 22
                n2Knd = 2
            Case 62, 64, 66
                n2Knd = 2
            Case Else
                n2Knd = 1
        End Select

        'フォームの構成部品を調整処理
        a_FrmHid(Me)
        ' This runs before the Shown event, so the cell formats already exist when aDio_SetCon
        ' writes into the cells.
        aDio_Prp()                                                  ' フォーム属性

    End Sub

    ' フォームの表示後処理
    Private Sub dio1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The Me.Height reductions in aDio_SetCon happen here, and the sheet is made visible only
        ' after them.
        aDio_SetCon()                                               ' データの設定

        ' 制御メッセージを表示・クリア
        aZzc_Msg(False, "しばらくお待ちください…")

        With DataSheet                                              ' スプレッドを表示
            .Visible = True
            .Focus()
        End With

        a_FrmCtr(Me, False)                                         ' フォームの再描画制御[再描画しない]

    End Sub

    ' 決定釦押下時処理
    Private Sub BtnEnt1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnt1.Click
        ' aDio_SetDat must run before Close because it reads the cells and sets
        ' DialogData.IsEntered; the cancel path skips it, so IsEntered stays as the caller left
        ' it.
        aDio_SetDat()             ' 本体(.o1Out.)にセット
        Close()
    End Sub
    ' 取消釦押下時処理
    Private Sub BtnEsc1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEsc1.Click
        Close()
    End Sub

    ' ヘルプボタン押下時の処理
    Private Sub BtnHlp1_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        ShowHelpTopic(Me, "dio1")                                   ' ヘルプ呼出し
    End Sub

    '=======================================================================
    ' スプレッドＸｔａＤｉｏ１のイベント関連
    '=======================================================================

    ' セル通知イベントを発生時の処理
    Private Sub XtaDio1_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify

        Dim f_Chg As Boolean = False
        Dim f_Btn As Boolean = False
        Dim f_Prt As Boolean = False

        ' Only the button flag is acted on; f_Chg and f_Prt are filled by aXta_CelNtf but not read
        ' here.
        aXta_CelNtf(DataSheet, e, 1, f_Chg, f_Btn, f_Prt)           ' セル通知イベント
        If f_Btn Then aDio_Btn(e)                                   ' ボタンクリック時の処理

    End Sub

    ' 列幅の変更後の処理
    Private Sub XtaDio1_ColumnWidthChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        aXta_ColWid(DataSheet)                          ' 列の幅をセット
    End Sub

    ' アクティブになった時の処理を行う
    Private Sub XtaDio1_GotFocus(sender As Object, e As EventArgs) Handles DataSheet.GotFocus
        aXta_GotFoc(DataSheet)
    End Sub

    ' キーを押し下げた時に発生するイベントの処理
    Private Sub XtaDio1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown

        Dim f_End As Boolean = False
        Dim f_Esc As Boolean = False

        ' The end and escape flags are mapped onto the two buttons, so a key reported as end goes
        ' through the same aDio_SetDat path as clicking confirm.
        aXta_KeyDwn(DataSheet, e, 11, f_End, f_Esc)                 ' キー押下時の処理
        If f_End Then BtnEnt1.PerformClick()                        ' 決定ボタンをクリック
        If f_Esc Then BtnEsc1.PerformClick()                        ' 取消ボタンをクリック

    End Sub

    ' キーを押した時に発生するイベントの処理
    Private Sub XtaDio1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress
        Dim f_KeyChk As Boolean = False                             ' キーのチェック[true]
        aXta_KeyPrs(e, f_KeyChk)
    End Sub

    ' キーを押し上げた時に発生するイベントの処理
    Private Sub XtaDio1_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp
        aXta_KeyUpp(DataSheet, e)                                   ' キーリリース時の処理
    End Sub

    ' セルからフォーカスが移動する直前のイベントを発生時の処理
    Private Sub XtaDio1_LeaveCell(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell
        aXta_LeaveCel(DataSheet)                            ' セルからフォーカス移動直前イベント
    End Sub
    '-----------------------------------------------------------------------
    '処理概要  ボタンクリック時の処理を行う
    '
    '引　数    In  e       セル通知イベントのオブジェクト
    '-----------------------------------------------------------------------
    Private Sub aDio_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)

        Dim n_Col As Integer = 0                                    ' 選択した列位置
        Dim n_Row As Integer = 0                                    ' 選択した行位置
        Dim q_RowTtl As String = ""                                 ' 項目名称
        Dim qDrv As String = ""                                     ' (Drv/ﾌｫﾙﾀﾞｰ/ﾌｧｲﾙ)返却値ｾｯﾄ
        Dim qPth As String = ""                                     ' (ﾌｫﾙﾀﾞｰ/ﾌｧｲﾙ)返却値ｾｯﾄ
        Dim qFil As String = ""                                     ' (ﾌｧｲﾙ)返却値ｾｯﾄ

        With e.Position
            ' The event position is 0-based while the sheet helpers use 1-based numbers, so both
            ' values are shifted by one; RowHeaders takes the 0-based index again.
            n_Col = .Column + 1
            n_Row = .Row + 1
        End With

        '項目名称取得
        q_RowTtl = DataSheet.RowHeaders(n_Row - 1).Caption

        ' Only the row whose header caption matches reacts to a button; a button in any other row
        ' does nothing.
        Select Case q_RowTtl
            Case "ファイル名"
                ' The current file name is split into drive and path so they can be passed to the
                ' dialog as its starting values; the split result is discarded into b0Dmy.
                qFil = qXta_Get(DataSheet, 1, n_Row, 1, False)      ' セルの文字列を取得

                'ファイル情報の分割
                b0Dmy = b_FilDiv(qFil, qDrv, qPth, "", "", 0, "")

                'ファイル選択ダイアログを開く
                Select Case n2Knd
                    ' Exports get a save dialog and imports an open dialog; if the dialog returns
                    ' False, the method exits before writing qFil back, so the cell keeps its old
                    ' text.
                    Case 2
                        If Not b_DiaFilSve(11, qDrv, qPth, "", qFil) Then Exit Sub
                    Case Else
                        If Not b_DiaFilOpn(11, qDrv, qPth, "", qFil) Then Exit Sub
                End Select

                'ファイル名をスプレッドへセット
                aXta_SetTxt(DataSheet, 1, n_Row, qFil, 1)
        End Select

    End Sub

    '-----------------------------------------------------------------------
    '機能      フォーム属性をセット
    '
    '返り値    なし
    '-----------------------------------------------------------------------
    Private Sub aDio_Prp()

        ' Taken from DialogData.nRowEnd as text through j_Cchg and passed as the same argument to
        ' the numeric formats of range rows 4 and 5.
        Dim n_ClrFlg As Decimal      '全件チェック状態格納用
        n_ClrFlg = 0      'ここで初期化しないと警告が出る
        n_ClrFlg = j_Cchg(DialogData.nRowEnd.ToString)

        ApplyFormStyle(Me, SheetContainer, True, z2FrmTtl)          ' フォームの属性

        aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3)) ' スプレッドシートの基本色を設定
        ' These o0XtaT fields are filled in before aXta_Ini(DataSheet) is called; keep them ahead
        ' of that call.
        o0XtaT.nOprMod = 11                                         ' 操作モード[11:確定モード]
        o0XtaT.bCelEdt = True                                       ' セル編集の可・不可[true]
        o0XtaT.bResizeCol = False                                   ' 列幅の可・不可[false]
        o0XtaT.nScrBar = 0                                          ' スクロールバー(0:なし,1:水平,2:垂直,3:水平と垂直)
        o0XtaT.nBdrSty = 0                                          ' 枠線の表示形態(0:無,1:細線)
        aXta_Ini(DataSheet)

        ' Row 1 column 1 is formatted as text for the file name, and rows 4 and 5 as numbers with
        ' KetaQuantity digits for the range start and end.
        aXta_FmtTxt(DataSheet, 1, 1, False, 480, False)
        aXta_FmtNum(DataSheet, 1, 4, True, True, KetaQuantity, 0, 1, n_ClrFlg, True, False, True, 1)
        aXta_FmtNum(DataSheet, 1, 5, True, True, KetaQuantity, 0, 1, n_ClrFlg, True, False, True, 1)

        BottomLabel.Text = "ファイル名を入力し、制御データを指定してください。"

        a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000) ' ヘルプツールチップ設定

    End Sub

    '-----------------------------------------------------------------------
    '機能      スプレッドへデータを設定する
    '
    '返り値    なし
    '-----------------------------------------------------------------------
    Private Sub aDio_SetCon()
        Dim i_BoxHgh As Integer = 0
        Dim n_Row As Integer = 0
        Dim q_Title As String = ""  'フォームタイトル用

        ' An unknown Kind closes the form, but the rest of this method still runs with an empty
        ' title.
        Select Case DialogData.Kind
            Case 12
                q_Title = "「一覧選択」エクスポート"
            Case 21
                q_Title = "「明細入力」インポート"
            Case 22
                q_Title = "「明細入力」エクスポート"
                '--------------------------------------------------------------
                'マスター類
            Case 61
                q_Title = "一般マスタ インポート"
            Case 62
                q_Title = "一般マスタ エクスポート"
            Case 63
                q_Title = "顧客マスタ インポート"
            Case 64
                q_Title = "顧客マスタ エクスポート"
            Case 65
                q_Title = "商品マスタ インポート"
            Case 66
                q_Title = "商品マスタ エクスポート"
            Case Else
                Me.Close()
        End Select

        LblTtl1.Text = q_Title

        ' Rows 1 to 3 are filled for every kind, whether or not they are hidden further down.
        aXta_SetTxt(DataSheet, 1, 1, Local.FilePath, 1)             ' ファイル名称
        aXta_SetCbo(DataSheet, 1, 2, Local.MarkFieldIndex)          ' フィールドマーク有無
        aXta_SetCbo(DataSheet, 1, 3, Local.MarkDataIndex)           ' データマーク有無

        '前回の範囲を初期表示する
        Select Case n2Knd
            Case 2
                ' q_Title is reused for the full-range text after LblTtl1 has already taken the
                ' title; for nRowEnd 1234, both column 2 cells show 1～1,234 next to the editable
                ' start and end.
                q_Title = "1～" & Format(DialogData.nRowEnd, "###,###,##0")
                '開始
                aXta_SetTxt(DataSheet, 1, 4, DialogData.nRowStt.ToString, 1)
                '終了
                aXta_SetTxt(DataSheet, 1, 5, DialogData.nRowEnd.ToString, 1)

                '全件
                aXta_SetTxt(DataSheet, 2, 4, q_Title, 1)
                aXta_SetTxt(DataSheet, 2, 5, q_Title, 1)

                ' Kinds 12 and 22 keep every row; 62 and 64 show only the file, range and header
                ' rows; 66 hides only the marks.
                Select Case DialogData.Kind
                    Case 12, 22
                        aXta_SetBol(DataSheet, 1, 6, Local.bDelCma)   '空行を削除
                        aXta_SetBol(DataSheet, 1, 7, Local.bExpHed)   ' ヘッダー有無
                    Case 62, 64
                        ' The sheet's Rows collection is 0-based, so .Rows(1), .Rows(2) and
                        ' .Rows(5) are helper rows 2, 3 and 6: the two mark combos and the
                        ' blank-line flag.
                        With DataSheet
                            .Rows(1).Hidden = True
                            .Rows(2).Hidden = True
                            .Rows(5).Hidden = True
                            aXta_SetBol(DataSheet, 1, 7, Local.bExpHed)
                            ' The sheet loses i_BoxHgh plus 2 and the form loses i_BoxHgh, so for
                            ' these kinds the sheet shrinks by 62 and the form by 60.
                            i_BoxHgh = 60
                            .Height -= (i_BoxHgh + 2)
                            Me.Height -= i_BoxHgh
                        End With


                    Case 66
                        With DataSheet
                            .Rows(1).Hidden = True
                            .Rows(2).Hidden = True
                            aXta_SetBol(DataSheet, 1, 6, Local.bDelCma)   '空行を削除
                            aXta_SetBol(DataSheet, 1, 7, Local.bExpHed)   ' ヘッダー有無

                            ' Kind 66 hides only two rows, so the sheet shrinks by 41 and the form
                            ' by 39.
                            i_BoxHgh = 39
                            .Height -= (i_BoxHgh + 2)
                            Me.Height -= i_BoxHgh
                        End With

                    Case Else
                End Select

            Case Else
                ' Helper rows 4 to MaxRows are .Rows(3) onward, so every range and flag row is
                ' hidden for imports, leaving the file and mark rows.
                With DataSheet
                    '制御データ消し
                    For n_Row = 4 To .MaxRows
                        .Rows(n_Row - 1).Hidden = True
                    Next

                    'マスター設定は単純に消す
                    Select Case DialogData.Kind
                        ' Master imports also hide the two mark rows, leaving only the file name,
                        ' and shrink by 123 instead of 81.
                        Case 61, 63, 65
                            'マーク指定消し
                            .Rows(1).Hidden = True
                            .Rows(2).Hidden = True
                            i_BoxHgh = 123
                            .Height -= (i_BoxHgh + 2)
                            Me.Height -= i_BoxHgh

                        Case Else
                            i_BoxHgh = 81
                            .Height -= (i_BoxHgh + 2)
                            Me.Height -= i_BoxHgh
                    End Select
                End With
        End Select
    End Sub

    '-----------------------------------------------------------------------
    '機能      スプレッドからデータを取得する
    '
    '返り値    なし
    '-----------------------------------------------------------------------
    Private Sub aDio_SetDat()
        ' Row 1 is read for every kind; all master kinds hide rows 2 and 3, so their marks are set
        ' to index 1 instead of being read from the combos.
        Local.FilePath = qXta_Get(DataSheet, 1, 1, 1, False)        ' ファイル名称
        Select Case DialogData.Kind
            Case 61, 62, 63, 64, 65, 66
                Local.MarkFieldIndex = 1
                Local.MarkDataIndex = 1
            Case Else
                Local.MarkFieldIndex = nXta_Cbo(DataSheet, 1, 2)    ' フィールド終端マーク
                Local.MarkDataIndex = nXta_Cbo(DataSheet, 1, 3)     ' データ終端マーク
        End Select

        ' Flags are read back only from rows that aDio_SetCon left visible for that kind; 62 and
        ' 64 hid row 6, so only the header flag is taken for them.
        Select Case n2Knd
            Case 2
                Select Case DialogData.Kind
                    Case 12, 22, 66
                        Local.bDelCma = bXta_Get(DataSheet, 1, 6)   '空行を削除
                        Local.bExpHed = bXta_Get(DataSheet, 1, 7)   ' ヘッダー有無
                    Case 62, 64
                        Local.bExpHed = bXta_Get(DataSheet, 1, 7)   ' ヘッダー有無
                    Case Else
                End Select
        End Select

        ' Set only on this confirm path, so a cancelled dialog leaves it as it was.
        DialogData.IsEntered = True   '処理の有無取得
        Select Case n2Knd
            Case 2
                ' The range is read only for exports because imports hid rows 4 and 5; a_SwapInt
                ' gets both values after they are stored in DialogData.
                DialogData.nRowStt = nXta_Get(DataSheet, 1, 4)      '範囲開始
                DialogData.nRowEnd = nXta_Get(DataSheet, 1, 5)      '範囲終了
                a_SwapInt(True, DialogData.nRowStt, DialogData.nRowEnd)  'スワップ
        End Select

    End Sub

End Class
