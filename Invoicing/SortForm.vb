' Shows a three-row sort dialog whose field choices come from the visible column headers of
' ScreenRouter.ListForm's DataSheet, and stores the chosen fields and orders in
' BillingLoader.Local. Load styles the form and the sheet while the sheet stays hidden. Shown
' builds the choice list with nSrt_SetAry, selects the stored settings through nSrt_CboIdx and
' then reveals the sheet. The enter button, also pressed from the sheet's key handler, rebuilds
' the same list in aSrt_SetDat to map each selected caption back to a column number, then calls
' AppConfig.LoadGroupDocuments before closing. Both directions rely on one list layout: indexes 1
' and 2 are fixed entries, and indexes from 3 hold visible columns.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.Buttons

Public Class SortForm

#Region "ローカル定数"
    Const z2FrmTtl As String = "並べ替え"
#End Region

#Region " ﾌｫｰﾑ ｲﾍﾞﾝﾄ "

    ''' <summary>
    ''' Runs aSrt_Prp before the form is shown, so styling and sheet settings are already in place
    ''' when the Shown handler fills the combos.
    ''' </summary>
    Private Sub srt1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SortSheet.Visible = False
        MessageDialogs.a_FrmHid(Me)
        aSrt_Prp()
    End Sub

    Private Sub srt1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The combos are filled from ScreenRouter.ListForm's sheet columns before the sheet is
        ' made visible and focused.
        aSrt_SetCon()
        With SortSheet
            .Visible = True
            .Focus()
        End With
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
        MessageDialogs.a_FrmCtr(Me, False)
    End Sub


#End Region

#Region " ﾎﾞﾀﾝイベント "

    Private Sub BtnEnt1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        aSrt_Ent()
    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        AppConfig.ShowHelpTopic(Me, "srt1")
    End Sub

#End Region

#Region " Iristaｲﾍﾞﾝﾄ "

    Private Sub XtaSrt1_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles SortSheet.CellNotify
        Dim bRcdUpd, bNwRow, bRnrFlg As Boolean

        SheetHelper.aXta_CelNtf(SortSheet, e, enuOpr.refSet, bNwRow, bRcdUpd, bRnrFlg)


    End Sub

    Private Sub XtaSrt1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As ResizedEventArgs) Handles SortSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(SortSheet)

    End Sub

    Private Sub XtaSrt1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortSheet.GotFocus
        SheetHelper.aXta_GotFoc(SortSheet)
    End Sub

    ''' <summary>
    ''' aXta_KeyDwn reports through the two ByRef flags whether the key should act as the enter or
    ''' escape button. Both flags start as False, so a key it does not flag does nothing here.
    ''' PerformClick routes through the same Click handlers as a mouse press.
    ''' </summary>
    Private Sub XtaSrt1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SortSheet.KeyDown
        Dim bEntFlg, bFunFlg As Boolean
        bEntFlg = False
        bFunFlg = False

        SheetHelper.aXta_KeyDwn(SortSheet, e, enuOpr.all, bEntFlg, bFunFlg)
        If bEntFlg Then
            Me.BtnEnt1.PerformClick()
        End If
        If bFunFlg Then
            Me.BtnEsc1.PerformClick()
        End If
    End Sub

    Private Sub XtaSrt1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SortSheet.KeyPress

        Dim bEntFlg As Boolean

        SheetHelper.aXta_KeyPrs(e, bEntFlg)
    End Sub

    Private Sub XtaSrt1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SortSheet.KeyUp
        SheetHelper.aXta_KeyUpp(SortSheet, e)
    End Sub

    Private Sub XtaSrt1_LeaveCell(ByVal sender As System.Object, ByVal e As LeaveCellEventArgs) Handles SortSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(SortSheet)
    End Sub

#End Region

#Region "ローカルサブ"

    ''' <summary>
    ''' Order matters here: the selections are written to BillingLoader.Local before
    ''' LoadGroupDocuments is called, so the new settings are already stored when that call runs.
    ''' </summary>
    Private Sub aSrt_Ent()
        '***********************
        '  21.セット()
        '   <概要>
        '     ソート条件を設定する
        '***********************

        '------------------------------
        '  ソート条件をグローバルへ移す
        '------------------------------
        aSrt_SetDat()

        '------------------------------------------
        '  明細データ印刷条件に遷移
        '------------------------------------------
        If AppConfig.LoadGroupDocuments() = False Then
            ' When LoadGroupDocuments returns False, FlowState is set to "abt" and the start form
            ' is closed. This form is closed afterwards in both cases.
            AppStartup.FlowState = "abt"
            ScreenRouter.StartForm.Close()
        End If

        Me.Close()

    End Sub

    Private Sub aSrt_Prp()
        '***********************
        '  06.画面初期設定
        '   <概要>
        '     フォーム、コントロールの
        '     初期設定を行う
        '***********************

        '------------------------------
        '  フォーム／コントロール設定
        '------------------------------
        '      フォーム設定
        AppConfig.ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)

        '      Iristaの設定
        SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        ' These options go on the shared SheetHelper.o0XtaT object and are all set before
        ' aXta_Ini(SortSheet) is called. The cell editing and column resizing flags are False, and
        ' the scroll bar and border style values are 0.
        SheetHelper.o0XtaT.nOprMod = enuOpr.all
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 0
        SheetHelper.o0XtaT.nBdrSty = 0
        SheetHelper.aXta_Ini(SortSheet)

        BottomLabel.Text = "並べ替える項目と順序を、優先順に指定してください。"

        MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

    End Sub

    Private Sub aSrt_SetCon()
        '***********************
        '  08.画面構成設定
        '   <内容>
        '     画面に表示する項目（新規、リストボックス等）を
        '     設定する
        '***********************
        Dim nFld, nOdr As Integer
        Dim nCboIdx As Integer = 0
        Dim qCboA() As String
        Dim nColA() As Integer

        nFld = 0
        nOdr = 0
        ReDim nColA(0)
        ReDim qCboA(0)

        '------------------------------
        '  項目コンボボックスの内容設定
        '------------------------------
        nCboIdx = nSrt_SetAry(nColA, qCboA)
        ' nCboIdx is the last filled index, so the choice list runs from index 1 to nCboIdx. Index
        ' 0 of qCboA is never filled.
        SheetHelper.aXta_SetCboA(SortSheet, 1, 1, 1, 3, qCboA, nCboIdx, False)

        '------------------------------
        '  第１ソート条件ソート項目
        '------------------------------
        If BillingLoader.Local.SortField1 >= 1 AndAlso BillingLoader.Local.SortField1 <= 19 Then
            nFld = BillingLoader.Local.SortField1
        Else
            nFld = enuAas.cod
        End If
        ' Only stored field values from 1 to 19 are accepted. Anything else falls back to
        ' enuAas.cod, which nSrt_CboIdx maps to the first entry. The same check repeats for rows 2
        ' and 3.
        SheetHelper.aXta_SetCbo(SortSheet, 1, 1, nSrt_CboIdx(nFld, nColA, nCboIdx))

        '------------------------------
        '  第１ソート条件順序
        '------------------------------
        nOdr = BillingLoader.Local.SortOrder1
        ' Only a stored order of 2 selects the second order item. A value of 1, 0 or anything else
        ' selects the first.
        If nOdr = 2 Then
            SheetHelper.aXta_SetCbo(SortSheet, 2, 1, 2)
        Else
            SheetHelper.aXta_SetCbo(SortSheet, 2, 1, 1)
        End If

        '------------------------------
        '  第２ソート条件ソート項目
        '------------------------------
        If BillingLoader.Local.SortField2 >= 1 AndAlso BillingLoader.Local.SortField2 <= 19 Then
            nFld = BillingLoader.Local.SortField2
        Else
            nFld = enuAas.cod
        End If
        SheetHelper.aXta_SetCbo(SortSheet, 1, 2, nSrt_CboIdx(nFld, nColA, nCboIdx))

        '------------------------------
        '  第２ソート条件順序
        '------------------------------
        nOdr = BillingLoader.Local.SortOrder2
        If nOdr = 2 Then
            SheetHelper.aXta_SetCbo(SortSheet, 2, 2, 2)
        Else
            SheetHelper.aXta_SetCbo(SortSheet, 2, 2, 1)
        End If

        '------------------------------
        '  第３ソート条件ソート項目
        '------------------------------
        If BillingLoader.Local.SortField3 >= 1 AndAlso BillingLoader.Local.SortField3 <= 19 Then
            nFld = BillingLoader.Local.SortField3
        Else
            nFld = enuAas.cod
        End If
        SheetHelper.aXta_SetCbo(SortSheet, 1, 3, nSrt_CboIdx(nFld, nColA, nCboIdx))

        '------------------------------
        '  第３ソート条件順序
        '------------------------------
        nOdr = BillingLoader.Local.SortOrder3
        If nOdr = 2 Then
            SheetHelper.aXta_SetCbo(SortSheet, 2, 3, 2)
        Else
            SheetHelper.aXta_SetCbo(SortSheet, 2, 3, 1)
        End If


    End Sub

    Private Sub aSrt_SetDat()
        '***********************
        '  09.画面データ設定
        '   <概要>
        '     画面データをテーブルレイアウトに設定する
        '***********************
        Dim nCboIdx As Integer = 0
        Dim i, nRow As Integer
        Dim qFldNam As String = ""
        Dim nSrtCol As Integer = 0
        Dim qCboA() As String
        Dim nColA() As Integer

        ReDim nColA(0)
        ReDim qCboA(0)

        '------------------------------
        '  Combo内容
        '------------------------------
        nCboIdx = nSrt_SetAry(nColA, qCboA)

        '------------------------------
        '  Iristaからソート項目読込
        '------------------------------
        For nRow = 1 To 3
            ' Each row's field combo is read back as its displayed caption text and matched
            ' against a freshly rebuilt list. That list must therefore line up with the one
            ' aSrt_SetCon loaded, or a caption may not be found.
            qFldNam = SheetHelper.qXta_Get(SortSheet, 1, nRow, 1, False)
            Select Case qFldNam
                ' The two fixed entries are tested first, so a column whose caption equals one of
                ' them can never be chosen by caption.
                Case qCboA(1)
                    nSrtCol = enuAas.cod
                Case qCboA(2)
                    nSrtCol = enuAas.lnP
                Case Else
                    '      該当無し
                    nSrtCol = enuAas.lnP
                    ' A caption found nowhere is stored as enuAas.lnP. For duplicate captions,
                    ' Exit For keeps the lowest index: if visible columns 2 and 5 share a caption,
                    ' column 2 is stored.
                    For i = 3 To nCboIdx
                        If qFldNam = qCboA(i) Then
                            nSrtCol = nColA(i)
                            Exit For
                        End If
                    Next
            End Select
            '--------------------------
            '  ソート条件データ設定
            '--------------------------
            Select Case nRow
                ' The order value is stored exactly as nXta_Cbo returns it, with no range check.
                ' aSrt_SetCon later treats only the value 2 specially.
                Case 1
                    BillingLoader.Local.SortField1 = nSrtCol
                    BillingLoader.Local.SortOrder1 = SheetHelper.nXta_Cbo(SortSheet, 2, 1)

                Case 2
                    BillingLoader.Local.SortField2 = nSrtCol
                    BillingLoader.Local.SortOrder2 = SheetHelper.nXta_Cbo(SortSheet, 2, 2)

                Case 3
                    BillingLoader.Local.SortField3 = nSrtCol
                    BillingLoader.Local.SortOrder3 = SheetHelper.nXta_Cbo(SortSheet, 2, 3)
            End Select

        Next nRow

    End Sub

    ''' <summary>
    ''' Fills both ByRef arrays with the same index layout and returns the last used index. Entries
    ''' 1 and 2 are fixed labels with no column number. Each visible DataSheet column then adds one
    ''' entry, in column order, holding its one-based column number and its header caption.
    ''' </summary>
    Private Function nSrt_SetAry(ByRef nRetColA() As Integer, ByRef qRetHedA() As String) As Integer
        '***********************
        '  34.項目コンボセット()
        '   <内容>
        '     項目をコンボにセットする
        '***********************
        Dim i, nMaxCol, nRetIdx As Integer

        '------------------------------------
        ' 見出し配列取得
        '------------------------------------
        With ScreenRouter.ListForm.DataSheet
            ' Example: with MaxColumns 4 and column 2 hidden, both arrays are first sized 0 to 7.
            ' Columns 1, 3 and 4 land at indexes 3, 4 and 5, and the function returns 5. With no
            ' visible columns it returns 2.
            nMaxCol = 2 + .MaxColumns + 1


            ReDim nRetColA(nMaxCol)
            ReDim qRetHedA(nMaxCol)


            '      新規用
            qRetHedA(1) = "＜新規作成順＞"
            qRetHedA(2) = "＜指定なし＞"

            nRetIdx = 2

            '------------------------------
            ' 明細フィールド名設定
            '------------------------------
            For i = 1 To .MaxColumns
                ' Columns and ColumnHeaders are zero-based, hence i - 1, while the stored column
                ' number i is one-based.
                If .Columns.Item(i - 1).Hidden = False Then
                    nRetIdx = nRetIdx + 1
                    nRetColA(nRetIdx) = i
                    qRetHedA(nRetIdx) = .ColumnHeaders.Item(i - 1).Caption
                End If
            Next i
        End With
        ' Only the caption array is trimmed, to nRetIdx + 1, which is 6 in the example above.
        ' nRetColA keeps its full size, so callers must stop at the returned index.
        ReDim Preserve qRetHedA(nRetIdx + 1)
        Return nRetIdx
    End Function

    ''' <summary>
    ''' Returns the combo index for a stored sort field, the inverse of the mapping in aSrt_SetDat.
    ''' </summary>
    Private Function nSrt_CboIdx(ByVal nCol As Integer, ByVal nColA() As Integer, ByVal nCboIdx As Integer) As Integer
        Dim i As Integer
        ' The fixed entries are checked before the column search. A column number not among the
        ' visible columns, such as a hidden one, falls through the loop to the first entry.
        If nCol = enuAas.cod Then Return 1
        If nCol = enuAas.lnP Then Return 2
        For i = 3 To nCboIdx
            If nColA(i) = nCol Then Return i
        Next
        Return 1
    End Function

#End Region


End Class
