' Lets the user work out a unit price from a list price and a rate, either for the active detail
' row or for all normal rows, and passes the chosen action back through TankTable before closing.
' On Load both sheets are hidden, styled and number-formatted, with decimal places and sign
' options read from the format form's DetailSheet. On Shown the active row's list price and rates
' are copied in from the detail form and the sheets are made visible. All keyboard, focus and cell
' events of both sheets go to shared aXta_ helpers. Only a button notification reaches aTnk_Btn,
' which either fills the unit price cell or records Kind and jNum in TankTable and closes the
' form.
Option Strict Off
Option Explicit On

'*******************************************************************************
'　　単価反映
'*******************************************************************************
Public Class UnitPriceForm
    '*** 定数定義
    Const z2FrmTtl As String = "単価反映"   'フォームタイトル'

    '===============================================================================
    '   イベント処理
    '===============================================================================
    '-------------------------------------------------------------------------------
    'フォームロード
    '-------------------------------------------------------------------------------
    '   【遷移】  →→→
	'-------------------------------------------------------------------------------
	Private Sub UnitPriceForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The sheets stay hidden while they are built and formatted, and are only shown in the
        ' Shown handler after their values have been filled.
        XtaTnk1.Visible = False
        XtaTnk2.Visible = False
        a_FrmHid(Me)
		' Formatting happens here in Load, but values are loaded later in Shown, so the formats
		' are already in place when aTnk_SetCon writes the numbers.
		aTnk_Prp()
	End Sub
	'-------------------------------------------------------------------------------
    'フォームアクティブ
    '-------------------------------------------------------------------------------
    '   【遷移】  →→→
	'-------------------------------------------------------------------------------
	Private Sub UnitPriceForm_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		' Values must be loaded before the sheets are made visible below, so the user never sees
		' the empty grids.
		aTnk_SetCon()
        XtbTnk1.Focus()
        XtaTnk2.Visible = True
        XtaTnk1.Visible = True
        a_FrmCtr(Me, False)
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
	End Sub
	'-------------------------------------------------------------------------------
	' 閉じるボタン    *****
	'-------------------------------------------------------------------------------
	Private Sub BtnClo1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClo1.Click
		Me.Close()
	End Sub
	'-------------------------------------------------------------------------------
	'ヘルプボタンクリック
	'-------------------------------------------------------------------------------
	Private Sub BtnHlp1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnHlp1.Click
		ShowHelpTopic(Me, "tnk1")
	End Sub
	'-------------------------------------------------------------------------------
	'   セル通知    *****
	'-------------------------------------------------------------------------------
	Private Sub XtaTnk1_CellNotify(ByVal eventSender As System.Object, ByVal eventArgs As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaTnk1.CellNotify
		' Only bBtn is acted on. The focus and change flags that aXta_CelNtf fills in are
		' discarded.
		Dim bBtn As Boolean = False
		Dim bFoc As Boolean = False
		Dim bChg As Boolean = False
        aXta_CelNtf(XtaTnk1, eventArgs, 1, bFoc, bBtn, bChg)
		'ボタンチェック
		If bBtn = True Then
            ' The second argument tells aTnk_Btn which sheet raised the event: 1 is the
            ' current-row tab and 2 is the all-rows tab.
            aTnk_Btn(eventArgs, 1)
		End If
		
	End Sub
	'-------------------------------------------------------------------------------
	' カラム幅が変わった時にヘッダ再描画
	'-------------------------------------------------------------------------------
	Private Sub XtaTnk1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaTnk1.ColumnWidthChanged
        aXta_ColWid(XtaTnk1)
	End Sub
	'------------------------------------------------------------------------------
	'   フォーカス取得    *****
	'------------------------------------------------------------------------------
	Private Sub XtaTnk1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles XtaTnk1.GotFocus
        aXta_GotFoc(XtaTnk1)
	End Sub
	'-------------------------------------------------------------------------------
	'   キーダウン    *****
	'-------------------------------------------------------------------------------
	Private Sub XtaTnk1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles XtaTnk1.KeyDown
		Dim bFoc As Boolean = False
		Dim bChg As Boolean = False
        ' The flags are local and dropped after the call, so the shared helper's results do not
        ' affect this form.
        aXta_KeyDwn(XtaTnk1, eventArgs, 11, bFoc, bChg)
	End Sub
	'-------------------------------------------------------------------------------
	' キープレス    *****
	'-------------------------------------------------------------------------------
	Private Sub XtaTnk1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles XtaTnk1.KeyPress
		Dim bChg As Boolean = False
        aXta_KeyPrs(eventArgs, bChg)
	End Sub
	'-------------------------------------------------------------------------------
	' キーアップ    *****
	'-------------------------------------------------------------------------------
	Private Sub XtaTnk1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles XtaTnk1.KeyUp
        aXta_KeyUpp(XtaTnk1, eventArgs)
	End Sub
	'------------------------------------------------------------------------------
	'   セルリーブ時処理    *****
	'------------------------------------------------------------------------------
	Private Sub XtaTnk1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaTnk1.LeaveCell
        aXta_LeaveCel(XtaTnk1)
    End Sub
    '-------------------------------------------------------------------------------
    '   セル通知    *****
    '-------------------------------------------------------------------------------
    Private Sub XtaTnk2_CellNotify(ByVal eventSender As System.Object, ByVal eventArgs As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaTnk2.CellNotify
        Dim bBtn As Boolean = False
        Dim bFoc As Boolean = False
        Dim bChg As Boolean = False
        ' Same flow as the XtaTnk1 handler, but a button press is passed to aTnk_Btn with kind 2
        ' for the all-rows logic.
        aXta_CelNtf(XtaTnk2, eventArgs, 1, bFoc, bBtn, bChg)
        'ボタンチェック
        If bBtn = True Then
            aTnk_Btn(eventArgs, 2)
        End If

    End Sub
    '-------------------------------------------------------------------------------
    ' カラム幅が変わった時にヘッダ再描画
    '-------------------------------------------------------------------------------
    Private Sub XtaTnk2_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaTnk2.ColumnWidthChanged
        aXta_ColWid(XtaTnk2)
    End Sub
    '------------------------------------------------------------------------------
    '   フォーカス取得    *****
    '------------------------------------------------------------------------------
    Private Sub XtaTnk2_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles XtaTnk2.GotFocus
        aXta_GotFoc(XtaTnk2)
    End Sub
    '-------------------------------------------------------------------------------
    '   キーダウン    *****
    '-------------------------------------------------------------------------------
    Private Sub XtaTnk2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles XtaTnk2.KeyDown
        Dim bFoc As Boolean = False
        Dim bChg As Boolean = False
        aXta_KeyDwn(XtaTnk2, eventArgs, 11, bFoc, bChg)
    End Sub
    '-------------------------------------------------------------------------------
    ' キープレス    *****
    '-------------------------------------------------------------------------------
    Private Sub XtaTnk2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles XtaTnk2.KeyPress
        Dim bChg As Boolean = False
        aXta_KeyPrs(eventArgs, bChg)
    End Sub
    '-------------------------------------------------------------------------------
    ' キーアップ    *****
    '-------------------------------------------------------------------------------
    Private Sub XtaTnk2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles XtaTnk2.KeyUp
        aXta_KeyUpp(XtaTnk2, eventArgs)
    End Sub
    '------------------------------------------------------------------------------
    '   セルリーブ時処理    *****
    '------------------------------------------------------------------------------
    Private Sub XtaTnk2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaTnk2.LeaveCell
        aXta_LeaveCel(XtaTnk2)
    End Sub

    '-------------------------------------------------------------------------------
    'タブコントロールキーダウン
    '-------------------------------------------------------------------------------
    '
    '-------------------------------------------------------------------------------
    Private Sub XtbTnk1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles XtbTnk1.KeyDown
        ' Pressing Down on the tab strip moves focus into the grid of the selected tab. Other keys
        ' keep the default behaviour.
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
        Select Case KeyCode
            '*** ↓キー
            Case System.Windows.Forms.Keys.Down
                ' SelectedIndex starts at 0, so adding 1 gives 1 for the current-row tab and 2 for
                ' the all-rows tab.
                Dim xIdx As Integer = XtbTnk1.SelectedIndex + 1
                Select Case xIdx
                    '*** 現在行タブ
                    Case 1
                        XtaTnk1.Focus()

                    '*** 全行タブ
                    Case 2
                        XtaTnk2.Focus()
                End Select
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    ' ボタンイベント処理
    '-------------------------------------------------------------------------------
    ' 機    能:押されたとこ、処理区別
    ' 返    値:
    ' 機    能: 
    ' 備    考:
    '-------------------------------------------------------------------------------
    Private Sub aTnk_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs, ByVal nKnd As Integer)
        ' Works out which button cell was pressed from its column and row. It either writes a
        ' computed unit price into XtaTnk1, or stores an action code and value in TankTable and
        ' closes the form.
        Dim ix, iy As Integer
        Dim rHyo, rGenT As Decimal
        Dim sz30 As String
        Dim xEx As Exception
        Dim Typ As GrapeCity.Win.ElTabelleSheet.Position
        ix = 0 : iy = 0
        rHyo = 0 : rGenT = 0
        sz30 = ""

        Typ = e.Position
        ' Position is converted to 1-based numbering so it matches the column and row arguments
        ' used by jXta_Get and aXta_SetNum below.
        ix = Typ.Column + 1
        iy = Typ.Row + 1

        '一旦今どこのセルかを調べます
        Select Case nKnd

            '現在行タブのボタンが押された時の処理
            Case 1
                Select Case ix
                    Case 5 '現在行の定価に率を掛けて「単価」に入れる
                        ' Row iy of column 1 holds one of the values loaded by aTnk_SetCon: the
                        ' list price on row 1, the normal-row rate on row 2 and the rough-row rate
                        ' on row 3.
                        rHyo = jXta_Get(XtaTnk1, 1, iy)     '定価（標準建）
                        rGenT = jXta_Get(XtaTnk1, 3, iy)    '率（通常行）
                        '単価に反映***　かける数を100で割ります(com0172仕様)
                        Try
                            ' The rate is a percentage, so for example a price of 1200 with a rate
                            ' of 75 gives 1200 × 75 / 100 = 900 in column 6. If the calculation
                            ' throws, the exception is swallowed and column 6 keeps its old value.
                            aXta_SetNum(XtaTnk1, 6, iy, (rHyo * rGenT / 100).ToString)
                        Catch xEx
                        End Try

                    Case 8 '反映解除
                        ' Kind 11 stands for the current-row action, and jNum carries the unit
                        ' price currently shown in column 6.
                        TankTable.IsEntered = True
                        TankTable.Kind = 11
                        TankTable.jNum = jXta_Get(XtaTnk1, 6, iy)
                        '格納後、閉じる
                        Me.Close()
                End Select

            '全行タブのボタンが押された時の処理
            Case 2
                Select Case ix

                    '全行単価に反映（定価（標準建）×率（通常行）を計算して各行の単価に反映する）
                    Case 4
                        ' The row of the pressed button chooses which header label is shown in the
                        ' confirmation text.
                        Select Case iy
                            '定価（標準建）
                            Case 1
                                sz30 = Header.qAamHyo

                                '通常行の率
                            Case 2
                                sz30 = Header.qAamGenT

                                '荒行の率
                            Case 3
                                sz30 = Header.qAamAraT
                        End Select

                        'メッセージ設定
                        q0Msg = sz30 & "の現在値を使用して、通常行の全行を掛率計算し、単価に反映します。" & vbCrLf & vbCrLf & "計算・反映してよろしいですか？"
                        q0Ttl = "■ 単価反映 ■"
                        'メッセージ＆判定
                        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                            'キャンセルなら戻る
                            Exit Sub
                        End If
                        'パラメータ設定
                        TankTable.IsEntered = True
                        ' The row number is encoded into Kind, so row 1 gives 21, row 2 gives 22
                        ' and row 3 gives 23. jNum is the rate or value the user entered in column
                        ' 2 of that row.
                        TankTable.Kind = 20 + iy
                        TankTable.jNum = jXta_Get(XtaTnk2, 2, iy)
                        '格納後、閉じる
                        Me.Close()

                End Select
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    'プロパティセット
    '-------------------------------------------------------------------------------
    '
    '-------------------------------------------------------------------------------
    Private Sub aTnk_Prp()
        '***フォームキャプション設定
        ApplyFormStyle(Me, XplBak1, True, z2FrmTtl)

        '全体シート設定　通常色
        aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
        ' These o0XtaT settings are written just before each aXta_Ini call. The block is repeated
        ' for XtaTnk2 so both sheets get the same settings.
        o0XtaT.nOprMod = 11
        o0XtaT.bCelEdt = True
        o0XtaT.bResizeCol = False
        o0XtaT.nScrBar = 0
        o0XtaT.nBdrSty = 0
        o0XtaT.nRowHei = -1
        aXta_Ini(XtaTnk1)

        '全体シート設定　通常色
        aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
        o0XtaT.nOprMod = 11
        o0XtaT.bCelEdt = True
        o0XtaT.bResizeCol = False
        o0XtaT.nScrBar = 0
        o0XtaT.nBdrSty = 0
        o0XtaT.nRowHei = -1
        aXta_Ini(XtaTnk2)

        'ヘッダー項目セット
        aXta_SetHedRow(XtaTnk1, 1, Header.qAamHyo)
        ' Both sheets use the same three row headers, so row numbers 1–3 mean the same item in
        ' aTnk_Btn, aTnk_SetCon and aTnk_PrpNum.
        aXta_SetHedRow(XtaTnk1, 2, Header.qAamGenT)
        aXta_SetHedRow(XtaTnk1, 3, Header.qAamAraT)

        aXta_SetHedRow(XtaTnk2, 1, Header.qAamHyo)
        aXta_SetHedRow(XtaTnk2, 2, Header.qAamGenT)
        aXta_SetHedRow(XtaTnk2, 3, Header.qAamAraT)

        aTnk_PrpNum()

        'メッセージ設定
        XlbBtm1.Text = "単価を他の要素より計算して反映できます。"

        'ボタンにマウスオーバーでのヒント
        a_TolTip(BtnHlp1, "表示しているウインドウのヘルプを表示します", 500, 5000)
    End Sub

    '-------------------------------------------------------------------------------
    'シートデータ追加設定
    '-------------------------------------------------------------------------------
    '
    '-------------------------------------------------------------------------------
    Private Sub aTnk_PrpNum()
        ' The arrays are indexed by the detail sheet row minus 2, so row 9 goes to index 7, row 17
        ' to 15, row 18 to 16 and row 20 to 18. Every other index stays at its default of 0 or
        ' False.
        Dim bRvs(19) As Boolean
        Dim nPnt(19) As Integer
        Dim iRow As Integer = 0

        ' This needs ScreenRouter.FormatForm and its DetailSheet to exist before the dialog loads,
        ' because the sign and decimal settings come from there.
        With ScreenRouter.FormatForm

            ' The loop walks rows 9 to 20, but only rows 9, 17, 18 and 20 are read. Every other
            ' row passes through the Select without any effect.
            iRow = 9
            Do
                Select Case iRow
                    '単価
                    Case 9
                        ' The combo value from column 4 is reduced by 1 to get the decimal-place
                        ' count, and the check value in column 5 gives the boolean passed on to
                        ' aXta_FmtNum.
                        nPnt(7) = nXta_Cbo(.DetailSheet, 4, iRow) - 1
                        bRvs(7) = bXta_Get(.DetailSheet, 5, iRow)
                        '定価（標準建）
                    Case 17
                        nPnt(15) = nXta_Cbo(.DetailSheet, 4, iRow) - 1
                        bRvs(15) = bXta_Get(.DetailSheet, 5, iRow)
                        '通常行の率
                    Case 18
                        nPnt(16) = nXta_Cbo(.DetailSheet, 4, iRow) - 1
                        bRvs(16) = bXta_Get(.DetailSheet, 5, iRow)
                        '荒行の率
                    Case 20
                        nPnt(18) = nXta_Cbo(.DetailSheet, 4, iRow) - 1
                        bRvs(18) = bXta_Get(.DetailSheet, 5, iRow)
                End Select

                iRow += 1
            Loop While iRow <= 20

        End With
        '定価・率
        aXta_FmtNum(XtaTnk1, 1, 1, True, bRvs(15), KetaQuantity, nPnt(15), -KetaQuantityLimit, KetaQuantityLimit, False, True, True, 1)
        ' Row 2 of column 1 uses the row-18 settings and row 3 uses the row-20 settings, while row
        ' 1 uses the row-17 settings. This keeps each displayed value formatted like its source
        ' field.
        aXta_FmtNum(XtaTnk1, 1, 2, True, bRvs(16), KetaQuantity, nPnt(16), -KetaQuantityLimit, KetaQuantityLimit, False, True, True, 1)
        aXta_FmtNum(XtaTnk1, 1, 3, True, bRvs(18), KetaQuantity, nPnt(18), -KetaQuantityLimit, KetaQuantityLimit, False, True, True, 1)
        '暫定率 
        aXta_FmtNum(XtaTnk1, 3, -1, True, True, KetaQuantity, 2, -KetaQuantityLimit, KetaQuantityLimit, False, True, True, 1)
        '単価
        aXta_FmtNum(XtaTnk1, 6, -1, True, bRvs(7), KetaQuantity, nPnt(7), -KetaQuantityLimit, KetaQuantityLimit, False, True, True, 1)

        '暫定率 
        aXta_FmtNum(XtaTnk2, 2, -1, True, True, KetaQuantity, 2, -KetaQuantityLimit, KetaQuantityLimit, False, True, True, 1)

    End Sub

    '-------------------------------------------------------------------------------
    'シート項目セット
    '-------------------------------------------------------------------------------
    '
    '-------------------------------------------------------------------------------
    Private Sub aTnk_SetCon()
        ' Fills column 1 of XtaTnk1 with the list price and both rates from the detail sheet,
        ' taken from data columns 15, 16 and 18 of the active row.
        Dim Gyo As Integer = 0
        With ScreenRouter.DetailForm
            ' The values shown are taken from whichever row is active on DetailForm at the moment
            ' this dialog is shown, not when it was created.
            Gyo = .DataSheet.ActivePosition.Row + 1
            '***現在行タブ
            '定価（標準建）
            aXta_SetNum(XtaTnk1, 1, 1, qXta_Get(.DataSheet, 15, Gyo, 2, False))
            '通常行
            aXta_SetNum(XtaTnk1, 1, 2, qXta_Get(.DataSheet, 16, Gyo, 2, False))
            '荒行
            aXta_SetNum(XtaTnk1, 1, 3, qXta_Get(.DataSheet, 18, Gyo, 2, False))
        End With
    End Sub


End Class
