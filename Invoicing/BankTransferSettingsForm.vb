''' <summary>
''' Shows a one-row sheet where two values on BillingLoader.ActiveZ06Settings, a text and a rate,
''' can be checked and edited, and saves them to the "z06" file when the form closes. Load hides the
''' form and builds the sheet: form style, colour table, SheetHelper options, cell formats and a
''' header cell. Shown then writes the stored values into the cells, shows and focuses the sheet and
''' centres the form. Every sheet event is handed to SheetHelper. On closing, the cell values are
''' copied back into the settings object and saved; the save result is stored in
''' MessageDialogs.b0Dmy and does not stop the form from closing.
''' </summary>
Public Class BankTransferSettingsForm

#Region "フォーム定数・変数宣言"

    Private Const z2FrmTtl As String = "運交行設定"     'フォーム名称
#End Region

#Region "ＪＩＳ診断"
#Region "フォーム"
    Private Sub BankTransferSettingsForm_FormClosing(sender As System.Object, _
                                 e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every way of closing, both BtnClo1 and the window's close box, and e.Cancel
        ' is never set, so a failed save still lets the form close.
        MessageDialogs.b0Dmy = bZ06_Sve()        'データの保存
    End Sub

    Private Sub BankTransferSettingsForm_Load(sender As System.Object, _
                          e As System.EventArgs) Handles Me.Load
        ' The sheet stays hidden until Shown has filled it with the stored values; it is made
        ' visible and focused there.
        Me.XtaRow1.Visible = False

        MessageDialogs.a_FrmHid(Me)              'フォームの非表示

        ' The sheet is set up here in Load, before Shown writes values into its cells.
        aZ06_Prp()                      'プロパティ設定
    End Sub

    Private Sub BankTransferSettingsForm_Shown(sender As Object, _
                           e As System.EventArgs) Handles MyBase.Shown

        aZ06_SetCon()                   'コントロール設定

        With Me.XtaRow1
            .Visible = True
            .Focus()                    'フォーカス
        End With

        MessageDialogs.a_FrmCtr(Me, False)       'フォームの中央表示
        AppConfig.aZzc_Msg(False, _
                         "しばらくお待ちください…")    'データ表示中
    End Sub

    Private Sub BtnClo1_Click(sender As System.Object, _
                              e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub
#End Region
#Region "タブレット"
    Private Sub XtaRow1_CellNotify(sender As Object, _
                                   e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaRow1.CellNotify
        ' Whatever the helper leaves in these local flags is not read by this handler.
        Dim b0CshHnd As Boolean = False         'キャッシュヒットフラグ
        Dim b0RowCng As Boolean = False         '行移動フラグ
        Dim b0ColCng As Boolean = False         '列移動フラグ

        SheetHelper.aXta_CelNtf(Me.XtaRow1, e, 1, _
                          b0RowCng, b0CshHnd, b0ColCng)
    End Sub

    Private Sub XtaRow1_ColumnWidthChanged(sender As Object, _
                                           e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaRow1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(Me.XtaRow1)           '列幅変更
    End Sub

    Private Sub XtaRow1_GotFocus(sender As Object, _
                                 e As System.EventArgs) Handles XtaRow1.GotFocus
        SheetHelper.aXta_GotFoc(Me.XtaRow1)           'フォーカス受取
    End Sub

    Private Sub XtaRow1_KeyDown(sender As Object, _
                                e As System.Windows.Forms.KeyEventArgs) Handles XtaRow1.KeyDown
        Dim b0Dsp As Boolean = False            '画面表示フラグ
        Dim b0Rec As Boolean = False            '次レコードフラグ

        ' The 11 passed here is the same value that aZ06_Prp assigns to o0XtaT.nOprMod.
        SheetHelper.aXta_KeyDwn(Me.XtaRow1, e, 11, b0Dsp, _
                          b0Rec)
    End Sub

    Private Sub XtaRow1_KeyPress(sender As Object, _
                                 e As System.Windows.Forms.KeyPressEventArgs) Handles XtaRow1.KeyPress
        Dim b0Crr As Boolean = False            'キャリッジリターンフラグ

        SheetHelper.aXta_KeyPrs(e, b0Crr)
    End Sub

    Private Sub XtaRow1_KeyUp(sender As Object, _
                              e As System.Windows.Forms.KeyEventArgs) Handles XtaRow1.KeyUp
        SheetHelper.aXta_KeyUpp(Me.XtaRow1, e)
    End Sub

    Private Sub XtaRow1_LeaveCell(sender As Object, _
                                  e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaRow1.LeaveCell
        SheetHelper.aXta_LeaveCel(Me.XtaRow1)
    End Sub
#End Region
#Region "その他ルーチン"
    ''' <summary>
    ''' The options on SheetHelper.o0XtaT are shared state and are assigned before aXta_Ini is
    ''' called for this sheet.
    ''' </summary>
    Private Sub aZ06_Prp()
        '***フォーム初期設定
        AppConfig.ApplyFormStyle(Me, Me.MainContainer, True, z2FrmTtl)

        'タブレット初期設定
        SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), _
                          AppStartup.XtaColorTable(2), _
                          AppStartup.XtaColorTable(3))

        SheetHelper.o0XtaT.nOprMod = 11               'モード
        SheetHelper.o0XtaT.bCelEdt = True             'セル編集
        SheetHelper.o0XtaT.bResizeCol = False         '列幅自動調整
        SheetHelper.o0XtaT.nScrBar = 0                'スクロールバー
        SheetHelper.o0XtaT.nBdrSty = 2                '格子線

        SheetHelper.aXta_Ini(Me.XtaRow1)              '初期化

        'セルフォーマット設定
        SheetHelper.aXta_FmtTxt(Me.XtaRow1, 2, 1, True, 60, False)
                                                '文字（SJIS以外）
        SheetHelper.aXta_FmtNum(Me.XtaRow1, 4, 1, True, False, 6, 2, _
                          MessageDialogs.j_Cchg("-999999"), MessageDialogs.j_Cchg("999999"), False, True, _
                          True, 1)              '数値（出力小数書式１）

        'セルの結合
        With Me.XtaRow1
            ' The cell at 0, 0 takes its back colour and text from entry 8 of the AamProp tables.
            .CellPosition = New _
                GrapeCity.Win.ElTabelleSheet.Position(0, 0)
            .CellBackColor = AppStartup.AamPropColorTable(8)
            .CellText = AppStartup.AamPropTexts(8)
        End With

        Me.BottomLabel.Text = "運交行挿入で使用する値を確認・設定できます。"
    End Sub

    Private Sub aZ06_SetCon()
        ' b0Evt is False while the two cells are filled from the settings and is set back to True
        ' afterwards.
        MessageDialogs.b0Evt = False

        SheetHelper.aXta_SetTxt(Me.XtaRow1, 2, 1, _
                          BillingLoader.ActiveZ06Settings.UnknownProperty, 1)     '運交行挿入で使用する値－文字列を設定
        SheetHelper.aXta_SetNum(Me.XtaRow1, 4, 1, _
                          BillingLoader.ActiveZ06Settings.UnknownRate.ToString)
                                                    '運交行挿入で使用する値－掛目を設定
        MessageDialogs.b0Evt = True
    End Sub

    ''' <summary>
    ''' This is called only from bZ06_Sve, just before the file is written, so the saved data
    ''' matches what is in the sheet at close time.
    ''' </summary>
    Private Sub aZ06_SetDat()
        With BillingLoader.ActiveZ06Settings
            .UnknownProperty = SheetHelper.qXta_Get(Me.XtaRow1, 2, 1, 1, False)
            .UnknownRate = SheetHelper.dXta_Get(Me.XtaRow1, 4, 1)
        End With
    End Sub

    Private Function bZ06_Sve() As Boolean

        bZ06_Sve = False

        aZ06_SetDat()                           'データ取得

        ' If SaveFile returns False, the function returns False, but the settings object in memory
        ' already holds the edited values from aZ06_SetDat.
        If BillingLoader.SaveFile("z06", "") = False Then
            Exit Function
        End If

        bZ06_Sve = True
    End Function
#End Region
#End Region
End Class
