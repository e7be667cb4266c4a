' Runs an estimate entry sheet on a form. Load hides the DataSheet grid, runs the shared aXta_
' setup and this form's column-visibility rules, then shows it. Most sheet events go straight to
' shared aXta_ helpers. ValueChanged recalculates rows through CalculateRowAmounts and adds extra
' rules chosen by CustomerName. Code that writes cells can clear the shared b0Evt flag so
' ValueChanged skips its own writes, and b2Use limits the closing aXta_ColFil call to forms whose
' sheet ever got focus.
Option Strict Off
Option Explicit On

Public Class EstimateForm

#Region "フォーム変数"
    ''' <summary>
    ''' Set to True only in DataSheet_GotFocus and read only by the Disposed handler.
    ''' </summary>
    Dim b2Use As Boolean = False                                                        '画面が一度でも表示されたか？((7FG)
#End Region

#Region "フォーム"

#Region "ロード・天つぼ"
    Private Sub EstimateForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Mode 2 is the closing counterpart of the mode 1 call made on load, with the same
        ' BillingLoader.Local.qClpAamCW value.
        If b2Use Then aXta_ColFil(DataSheet, 2, BillingLoader.Local.qClpAamCW)
    End Sub
#End Region

#Region "ロード・地つぼ"
    Private Sub EstimateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid stays hidden until every setup step has run, and aAam_Edi's column hiding comes
        ' after aAam_Prp has called aXta_Ini on the sheet.
        With Me.DataSheet               '(sht)
            .Visible = False            '最初は隠しておく
            aXta_ColFil(DataSheet, 1, BillingLoader.Local.qClpAamCW)
            'オープン時処理-------------------------------------
            aAam_Prp()          '(開) フォームに依存しないプロパティをセット
            aAam_Edi()          '(開) フォームが自由に操作する
            FormatTextColumns()    '(開) フォーマット(摘要)
            ConfigureKeyboard()     '(開) 整形(見出)
            '---------------------------------------------------
            .Visible = True
        End With
    End Sub

#End Region

#Region "アライアンス"

    Private Sub BtnCptA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCptA.Click
        ' Kinds 11, 12 and 13 in zAam_Cst16 are add-and-recalculate, remove-and-recalculate and
        ' bulk delete of column 15.
        zAam_Cst16(11)
    End Sub
    Private Sub RemoveRecalcButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveRecalcButton.Click
        zAam_Cst16(12)
    End Sub
    Private Sub BtnDelK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelK.Click
        zAam_Cst16(13)
    End Sub
#End Region

#End Region

#Region "シート"

#Region "セルのボタン・アクション"
    Private Sub DataSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify
        Dim bBut As Boolean = False, bEtc As Boolean = False

#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
        ' Changed is passed along with the event, and the cell's button action runs only when bBut
        ' is True after this call.
        aXta_CelNtf(DataSheet, e, 1, Changed, bBut, bEtc)

        If bBut Then aAam_Btn(e)
    End Sub
#End Region

#Region "幅変更"
    Private Sub DataSheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged

        aXta_ColWid(DataSheet)

    End Sub
#End Region

#Region "フォーカス・アクション"
    Private Sub DataSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSheet.GotFocus
        Dim n1Row As Integer = 0

        aXta_GotFoc(DataSheet)
        b2Use = True                        'アクティベイと処理をしたので、天つぼでクリアですね
        ' A row stored in n1ActRowAam is brought back into view once, then cleared. For example,
        ' 25 puts row 15 (index 14) at the top and moves to column 3 of row 25. A value of 5 is
        ' clamped to row 1.
        If n1ActRowAam > 0 Then
            n1Row = n1ActRowAam - 10
            If n1Row < 1 Then n1Row = 1
            DataSheet.TopLeft = New GrapeCity.Win.ElTabelleSheet.Position(2, n1Row - 1)
            aXta_Mve(DataSheet, 3, n1ActRowAam)             '同じ行にスクロール
            n1ActRowAam = 0
        End If

    End Sub
#End Region

#Region "天つぼキー"
    Private Sub DataSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown
        Dim b1Cng As Boolean = False, b1RwsIn As Boolean = False

        aXta_KeyDwn(DataSheet, e, 11, b1Cng, b1RwsIn)
    End Sub
#End Region

#Region "標準キー(Ascii)"
    Private Sub DataSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress
        Dim b1Cng As Boolean = False

        aXta_KeyPrs(e, Changed)
    End Sub
#End Region

#Region "地つぼキー"
    Private Sub DataSheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp

        aXta_KeyUpp(DataSheet, e)

    End Sub
#End Region

#Region "離脱"
    Private Sub DataSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell

#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
        aXta_LeaveCel(DataSheet)

    End Sub
#End Region

#Region "値変化・アクション"
    Private Sub DataSheet_ValueChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles DataSheet.ValueChanged
        Dim nColb As Integer, nRowb As Integer
        Dim n1Col As Integer, n1Row As Integer
        Dim q1Cst As String

        '========================================= 避けルーチン↓==================================================

        If Not (b0Evt) Then Exit Sub ''                                                         '避けルーチン----

        ' The per-customer rules run before the common recalculation. Each one converts the
        ' zero-based event position to the 1-based column and row numbers that the helpers use.
        q1Cst = CustomerName
        ''数量合計取得
        If q1Cst = "北星物産" Then
            nColb = e.Position.Column + 1
            nRowb = e.Position.Row + 1
            zAam_Cst11(nColb, nRowb)
        ElseIf q1Cst = "南風設備サービス" Then
            nColb = e.Position.Column + 1
            nRowb = e.Position.Row + 1
            ' For this customer only, an edit in column 12 recomputes column 7 of the same row.
            If nColb = 12 Then
                zAam_Cst12(nRowb)
            End If
        End If
        '===========================================================================================================================

        ''計算ロジック

        n1Col = e.Position.Column + 1
        n1Row = e.Position.Row + 1

#Disable Warning BC42199 ' 定数式内に存在する切り捨てにより、エラーが発生する可能性があります
#Disable Warning BC42199 ' 定数式内に存在する切り捨てにより、エラーが発生する可能性があります
        ' Only edits in these 1-based columns recalculate the row. An edit in column 8, for
        ' example, changes nothing else.
        Select Case n1Col
            Case 5, 7, 10, 14, 15, 16  '2021/5/20 計算項目追加(16)                             '品名変更なので、値をクリア
                CalculateRowAmounts(True, True, n1Row, True)                         'b原単,b見積先,n行,b頭から
        End Select


        '見積依頼者名の自動セットはいらない(ただし、列見出しは変更した)--------------------------
        If CustomerName = "東光空調システム" Then
            n1Col = e.Position.Column + 1
            n1Row = e.Position.Row + 1
            ' When column 6 or 7 changes, zAam_Cst13 may blank column 7.
            Select Case n1Col
                Case 6, 7: zAam_Cst13(n1Row)
            End Select
        End If
        '----------------------------------------------------------------------------------------
    End Sub
#End Region

#End Region

#Region "サブルーチン"
#Region "ボタン"

    Private Sub aAam_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        'zz 2^toオリジナルは呼び元！！ (2^toに移行済み)
        Dim n1Col As Integer = 0, n1Row As Integer = 0

        n1Col = e.Position.Column + 1
        n1Row = e.Position.Row + 1

        Select Case n1Col
            Case 24, 25, 26
                ' Button columns 24, 25 and 26 are call, register and edit (1, 2 and 3); the master
                ' kind follows the row's property in column 2.
                PasteMasterAam(n1Col - 23, n1Row)


        End Select
    End Sub
#End Region

#Region "エディット"

    ''' <summary>
    ''' Columns is zero-based here. Indexes 9 and 10 are sheet columns 10 and 11, 12 and 13 are
    ''' columns 13 and 14, and the loop hides indexes 14 to 19, which are columns 15 to 20.
    ''' </summary>
    Private Sub aAam_Edi()
        Dim n1Col As Integer = 0                                                        '(7KIG)

        With DataSheet                                                '(sht)
            '数量、金額欄制御 2021/1/20
            .Columns(9).Hidden = Not Features.bSuuS
            .Columns(10).Hidden = Not Features.bSuuS
            .Columns(12).Hidden = Not Features.bTax
            .Columns(13).Hidden = Not Features.bTax

            If Not Features.bCost Then
                For n1Col = 15 To 20
                    .Columns(n1Col - 1).Hidden = True
                Next
            End If

        End With
    End Sub

#End Region

#Region "初期化"
    Private Sub aAam_Prp()
        aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))                       'SPREADシートの初期化（記憶された色地を利用）
        ' These settings on the shared o0XtaT are assigned before aXta_Ini(DataSheet) runs, and
        ' cell editing is switched off.
        With o0XtaT
            .nOprMod = 11
            .bCelEdt = False                                                        'セルの編集禁止
            .bResizeCol = True
            .nScrBar = 5                                  '天・地・左のスクロールバー表示
            .nBdrSty = 2                                  'ボーダーの線種’
            .nCelBakClr = -11                             'セル背景色
        End With

        'DataSheet
        aXta_Ini(DataSheet)
        '流用時は、対空行数を変え、繰り越しセットを防ぐ
        With DataSheet
            .Dock = DockStyle.Fill
            ' The first two columns stay in place during horizontal scrolling. Indexes 20 to 22
            ' hidden below are 1-based columns 21 to 23.
            .FreezeColumns = 2

            '比較項目 2021/1/26
            .Columns(20).Hidden = True
            .Columns(21).Hidden = True
            .Columns(22).Hidden = True
        End With

        '2021/6/21 専用ボタン
        Select Case CustomerName
            ' The bottom button panel is shown only for this one customer name.
            Case "obmetec"
                BottomPanel.Visible = True
        End Select

    End Sub
#End Region
#End Region

#Region "カスタマイズ"
#Region "数量合計取得"

#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
    ''' <summary>
    ''' Writes a running quantity total into a row that is marked as a total row by the marker text
    ''' in column 3. An edit in column 3 always checks the marker. An edit in column 5 checks it
    ''' only when column 5 is 0, so a nonzero quantity in a marked row is kept.
    ''' </summary>
    Private Sub zAam_Cst11(ByVal nColNow As Integer, ByVal nRowNow As Integer)
        Dim b1Kei As Boolean = False, n_Dst As Integer = 0
        Dim n_Suu As Decimal = 0.0
        Select Case nColNow
            Case 3
                If qXta_Get(DataSheet, 3, nRowNow, 1, False) = "【数量合計】" Then
                    b1Kei = True
                End If
            Case 5
                '単価0         → 数量合計
                '単価0ではない  → 数量計算  
                If jXta_Get(DataSheet, 5, nRowNow) = 0 Then
                    If qXta_Get(DataSheet, 3, nRowNow, 1, False) = "【数量合計】" Then
                        b1Kei = True
                    End If
                End If
        End Select

        If b1Kei = False Then Exit Sub

        ' Sums column 5 of every row above this one, skipping earlier total rows. On row 1 the
        ' loop is empty and the total is 0.
        For n_Dst = 1 To nRowNow - 1
            ' For example, if rows 1 to 3 hold 2, 3 and 5 in column 5 and row 4 is marked, row 4
            ' gets 10. An earlier marked row is left out, so its subtotal is not counted twice.
            If qXta_Get(DataSheet, 3, n_Dst, 1, False) <> "【数量合計】" Then n_Suu += jXta_Get(DataSheet, 5, n_Dst)
        Next

        aXta_SetNum(DataSheet, 5, nRowNow, n_Suu.ToString)
        ' Column 7 of the total row is blanked after the sum is written into column 5.
        aXta_SetTxt(DataSheet, 7, nRowNow, "", 1)

    End Sub


''' <summary>
''' Fills column 7 from column 12 by dividing by 0.65 and truncating to a multiple of 10. If the
''' column 12 text converts to 1000, then 1000 / 0.65 = 1538.46, 1538.46 / 10 = 153.846, Int gives
''' 153, times 10 gives 1530, and the result is written as "1,530".
''' </summary>
Private Sub zAam_Cst12(ByVal nRowNow As Integer)
        'd低減率８０％（工事）(8FF) 2008/6/23'2018/5/15 10%単位で切り捨て  定価/0.65/10=X   39451 /   6=101.6692307    ----->>>   101     101*10=1010
        Dim d1Tnk As Double = 0
        Dim q1Tnk As String = ""

        q1Tnk = qXta_Get(DataSheet, 12, nRowNow, 1, False)
        d1Tnk = MessageDialogs.d_Cchg(q1Tnk) / 0.65
        d1Tnk = d1Tnk / 10
        ' Int rounds toward negative infinity, so a negative input would move further from zero.
        d1Tnk = Int(d1Tnk)
        d1Tnk = d1Tnk * 10

        '2022/8/12 追加
        q1Tnk = Format(d1Tnk, "###,###,###,##0")

        aXta_SetTxt(DataSheet, 7, nRowNow, q1Tnk, 1)
    End Sub

#End Region
#End Region

#Region "カスタマイズ"
#Region "東光空調システム"
    ''' <summary>
    ''' Blanks column 7 when column 6 holds 式. b0Evt is False while doing so, so the write into
    ''' column 7 does not run ValueChanged again.
    ''' </summary>
    Private Sub zAam_Cst13(ByVal nRowNow As Integer)
        'Prv_DDh.Hat_Cst13()より
        '243(250),244(260),260,262,266,6810,6860,6920,6942,6943(320),6944,6969,7002,7008,7024,7085(350)
        b0Evt = False
        Select Case qXta_Get(DataSheet, 6, nRowNow, 1, False)
            Case "式"
                aXta_SetTxt(DataSheet, 7, nRowNow, "", 1)
        End Select
        b0Evt = True
    End Sub

#Region "付加費"

#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
    ''' <summary>
    ''' Shared by the three buttons. It asks for confirmation, shows a wait message, turns sheet
    ''' drawing off during the batch work, recalculates every row and marks the form as changed.
    ''' </summary>
    Private Sub zAam_Cst16(ByVal nKnd As Integer)
        Dim b1Opn As Boolean = False
        Dim n1Row As Integer = 0
        Dim q1Ment As String = ""
        Select Case nKnd
            ' Only kind 11 recalculates with b1Opn True. Kinds 12 and 13 pass False.
            Case 11
                q1Ment = "組込費付加再計算"
                b1Opn = True
            Case 12
                q1Ment = "組込費除去再計算"
                b1Opn = False
            Case 13
                q1Ment = "組込費一括削除"
                b1Opn = False
        End Select
        q0Msg = q1Ment & "を実行します。" & vbCrLf & vbCrLf & "よろしいですか？"
        q0Ttl = "■ カスタマイズ開発処理 ■"
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
        ' Any answer other than 1, including one returned after the 30 passed here, leaves the
        ' sheet untouched.
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Exit Sub

        aZzc_Msg(True, "しばらくお待ちください…")
        With DataSheet
            .Redraw = False
            If nKnd = 13 Then
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
#Disable Warning BC42105 ' 関数は値を返さないので、戻り値を使用できないと思われます
                ' Kind 13 first clears column 15 from row 1 to the row count that nZzc_AamRowS
                ' returns, and the recalculation then runs on the cleared values.
                n1Row = nZzc_AamRowS(False)
                aXta_Cls(DataSheet, 15, 1, 15, n1Row, False)
            End If
            CalculateRowAmounts(True, True, -1, b1Opn)          '原価算出方法で再計算(※ nRowBgn = -1とすると、頭の配列と対空行数で対処してくれる)
            .Redraw = True
        End With


        aZzc_Msg(False, "しばらくお待ちください…")
        ' Changed is set only when the operation was confirmed and has run.
        Changed = True                                                '編集があったことを忘れないは必要

    End Sub
#End Region
#End Region
#End Region

End Class
