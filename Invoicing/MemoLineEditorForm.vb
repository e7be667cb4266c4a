Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' Lets the user edit a run of consecutive memo rows of the detail sheet as one multi-line text.
''' The row span is captured when the form is shown, and the text is written back row by row on OK
''' or when saving is chosen while closing.
''' </summary>
Public Class MemoLineEditorForm

    Const _
        z2FrmTtl As String = "メモ行編集"

    ''' <summary>
    ''' Set by any non-Escape keypress in the text box and cleared only when aRmx_SetDat finishes
    ''' writing. While it stays True, neither OK nor the closing prompt lets the form close.
    ''' </summary>
    Private b2Chg As Boolean = False

    ''' <summary>
    ''' 1-based sheet rows of the first and last memo row found by aRmx_SetCon. aRmx_SetDat depends
    ''' on them, so it must not run before the form has been shown.
    ''' </summary>
    Private n2RowEnd As Integer = 0, _
            n2RowStt As Integer = 0

    Private Sub rmx1_FormClosing(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing

        ' A result of -1 saves first, and cancels the close only if a confirmation was declined
        ' and b2Chg is still True. A result of 0 cancels outright. Any other result lets the form
        ' close without saving.
        Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "保存")
            Case -1
                aRmx_SetDat()
                If b2Chg Then
                    e.Cancel = True
                End If
            Case 0
                e.Cancel = True
        End Select

    End Sub

    Private Sub rmx1_Load(ByVal sender As Object, _
                          ByVal e As System.EventArgs) Handles MyBase.Load

        MessageDialogs.a_FrmHid(Me)

        aRmx_Prp()

    End Sub

    Private Sub rmx1_Shown(ByVal sender As Object, _
                           ByVal e As System.EventArgs) Handles MyBase.Shown

        ' The span is captured here, after Load, so it is set before the user can press OK.
        aRmx_SetCon()

        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")

        MessageDialogs.a_FrmCtr(Me, False)

    End Sub

    Private Sub BtnEnt1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles BtnEnt1.Click

        aRmx_SetDat()

        ' aRmx_SetDat leaves b2Chg set when its confirmation is declined, so the form then stays
        ' open for more editing.
        If Not b2Chg Then
            Me.Close()
        End If

    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles BtnEsc1.Click

        Me.Close()

    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles HelpButton.Click

        AppConfig.ShowHelpTopic(Me, "rmx1")

    End Sub

    Private Sub TxtRmx1_GotFocus(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
    Handles TxtRmx1.GotFocus

        MessageDialogs.a_TxtRev(TxtRmx1)

    End Sub

    Private Sub TxtRmx1_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles TxtRmx1.KeyDown

        MessageDialogs.a_TxtF02(TxtRmx1, e)

    End Sub

    Private Sub TxtRmx1_KeyPress(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TxtRmx1.KeyPress

        ' Escape is excluded so that cancelling does not mark the text as changed. Every other
        ' character counts as an edit, even one that leaves the text the same.
        Select Case e.KeyChar
            Case Chr(Keys.Escape)
            Case Else
                b2Chg = True
        End Select

    End Sub

    Private Sub aRmx_Prp()

        AppConfig.ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)

        ' These limits match the 100-byte row width used by aRmx_SetDat, where a full-width
        ' character takes two bytes.
        BottomLabel.Text = "１行あたり 半角" & _
                           (100).ToString & "文字／全角" & _
                           (50).ToString & _
                           "文字までで、入力してください。"

        MessageDialogs.a_TolTip(Me.HelpButton, _
                                "表示しているウインドウのヘルプを表示します", _
                                500, 5000)

    End Sub

    Private Sub aRmx_SetCon()

        Dim n2RowCur As Integer = 0, _
            n2RowUni As Integer = 0, _
            q2RemA1 As String = ""

        SheetHelper.aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)

        With ScreenRouter.DetailForm.DataSheet

            ' ActivePosition.Row is 0-based. The code works with 1-based row numbers and subtracts
            ' one again for each Position.
            n2RowCur = .ActivePosition.Row + 1

            .CellPosition = New Position(1, n2RowCur - 1)

            ' Column 1 holds the row's property text, and AamPropTexts(6) marks a memo row.
            If .CellText = AppStartup.AamPropTexts(6) Then
                '■メモ行の場合

                'メモ行の開始・終了行
                n2RowStt = n2RowCur
                ' Walks upward from the row above the cursor until a non-memo row, so n2RowStt
                ' becomes the first row of the contiguous memo run. For example, the cursor on row
                ' 7 with memo rows 5 to 9 gives n2RowStt 5.
                For n2RowUni = n2RowCur - 1 To 1 Step -1
                    .CellPosition = New Position(1, n2RowUni - 1)
                    If .CellText = AppStartup.AamPropTexts(6) Then
                        n2RowStt = n2RowUni
                    Else
                        Exit For
                    End If
                Next n2RowUni
                n2RowEnd = n2RowCur
                ' The same walk downward, bounded by the maximum detail row count. In the example,
                ' n2RowEnd becomes 9.
                For n2RowUni = n2RowCur + 1 To AppConfig.o1Max.nAamRowS
                    .CellPosition = New Position(1, n2RowUni - 1)
                    If .CellText = AppStartup.AamPropTexts(6) Then
                        n2RowEnd = n2RowUni
                    Else
                        Exit For
                    End If
                Next n2RowUni

                'メモ行の取得
                For n2RowUni = n2RowStt To n2RowEnd
                    'カーソルセット
                    .CellPosition = New Position(2, n2RowUni - 1)
                    ' The last row gets no trailing CRLF. Otherwise the split in aRmx_SetDat would
                    ' yield an extra empty element, and each save would add one more row.
                    If n2RowUni = n2RowEnd Then
                        'Trim不可。文字の先頭にカーソルがセットする
                        q2RemA1 = q2RemA1 & .CellText
                    Else
                        q2RemA1 = q2RemA1 & .CellText & vbCrLf
                    End If
                Next n2RowUni

            Else
                '■メモ行じゃない場合

                n2RowStt = n2RowCur
                n2RowEnd = n2RowCur
                ' Outside a memo run the span is only the current row, and the editor starts with
                ' the default memo text from the settings.
                q2RemA1 = BillingLoader.Ini.qPrpMmo

            End If

        End With

        TxtRmx1.Text = q2RemA1

        MessageDialogs.a_TxtRev(TxtRmx1)

    End Sub

    ''' <summary>
    ''' Turns the edited text into per-row strings. It then makes the memo run match that row count
    ''' by overwriting, by deleting surplus rows, or by inserting rows, each after a confirmation
    ''' prompt.
    ''' </summary>
    Private Sub aRmx_SetDat()

        Dim n2CelRow As Integer = 0, _
            n2CelRowEnd As Integer = 0, _
            n2CelRowStt As Integer = 0, _
            n2RowDel As Integer = 0, _
            n2RowIns As Integer = 0, _
            n2RowMeiS As Integer, _
            n2RowRem As Integer = 0, _
            nRowCur As Integer = 0, _
            nRowDel() As Integer, _
            nRowDif As Integer = 0, _
            qRmxA1() As String = New String(AppConfig.o1Max.nAamRowS + 1) {}

        'メモ行を一行ずつに分割して配列格納
        For Each strRem As String In Split(Replace(TxtRmx1.Text, vbCrLf, vbLf), vbLf)

            ' A non-empty line is cut into 100-byte chunks, one per row. For example, a 250-byte
            ' line gives (250+99)\100 = 3 rows, holding bytes 1–100, 101–200 and 201–250.
            If MessageDialogs.n_LenB(strRem) > 0 Then

                n2CelRow = (MessageDialogs.n_LenB(strRem) + 100 - 1) \ 100
                n2CelRowStt = 1
                For n2CelRowEnd = 1 To n2CelRow
                    n2RowRem += 1
                    ' Rows beyond the sheet maximum are dropped, and n2RowRem is pinned at the
                    ' maximum so later counts never exceed it.
                    If n2RowRem > AppConfig.o1Max.nAamRowS Then
                        n2RowRem = AppConfig.o1Max.nAamRowS
                        Exit For
                    Else
                        ' qRmxA1 is filled from index 1, matching the 1-based counter that
                        ' aRmx_SetDatAam reads back with.
                        qRmxA1(n2RowRem) = MessageDialogs.q_MidB(strRem, n2CelRowStt, 100)
                    End If
                    n2CelRowStt += 100
                Next n2CelRowEnd

            Else

                ' An empty line still takes a row, but its array slot is left unset.
                n2RowRem += 1

            End If

        Next strRem

        '明細行の行数
        n2RowMeiS = n2RowEnd - n2RowStt + 1

        ' n2RowMeiS is the current run size (rows 5 to 9 give 5), compared here with the new row
        ' count n2RowRem.
        If n2RowMeiS = n2RowRem Then

            '■明細行とメモ行の行数が一致

            MessageDialogs.q0Msg = n2RowRem.ToString & "行のメモ行を反映します。" & vbCrLf & _
                                   vbCrLf & _
                                   "反映を実行してよろしいですか？"
            MessageDialogs.q0Ttl = "■ メモ行編集 ■"
            ' Any answer other than 1 abandons the write before b2Chg is cleared, so the form
            ' stays open. The same holds for the other prompts.
            If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then
                Exit Sub
            End If

            '行属性ﾁｪｯｸ（メモじゃない場合、メモに変換）
            If AppConfig.MapPropertyCode(n2RowStt) <> 6 Then

                'メモ行に変換(行挿入モード)
                AppConfig.aZzc_AamRowIns1(6)

            End If

            'メモ行追加
            aRmx_SetDatAam(n2RowStt, n2RowEnd, _
                           qRmxA1)

        ElseIf n2RowMeiS > n2RowRem Then

            '■明細行がメモ行より多い場合

            MessageDialogs.q0Msg = n2RowRem.ToString & "行のメモ行を反映します。" & vbCrLf & _
                                   vbCrLf & _
                                   "（既存の余分なメモ行は行削除されます）" & vbCrLf & _
                                   vbCrLf & _
                                   "反映を実行してよろしいですか？"
            MessageDialogs.q0Ttl = "■ メモ行編集 ■"
            If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then
                Exit Sub
            End If

            ' Overwrites only the first n2RowRem rows of the run; the remaining rows are deleted
            ' next.
            aRmx_SetDatAam(n2RowStt, n2RowStt + n2RowRem - 1, _
                               qRmxA1)

            '画面⇔データの差分
            nRowDif = (n2RowEnd - n2RowStt) - n2RowRem + 1

            '行削除
            ReDim nRowDel(nRowDif + 1)
            ' Lists the surplus rows in a 1-based array. For example, run 5 to 9 with 3 new rows
            ' writes rows 5 to 7, nRowDif = (9-5)-3+1 = 2, and rows 8 and 9 are passed for
            ' deletion.
            nRowCur = n2RowStt + n2RowRem - 1
            For n2RowDel = 1 To nRowDif
                nRowCur += 1
                nRowDel(n2RowDel) = nRowCur
            Next n2RowDel
            AppConfig.aZzc_AamRowDel2(False, nRowDif, nRowDel)

        Else

            '■明細行がメモ行が少ない場合

            'エラーコントロールの為、現在行取得
            n2CelRowEnd = AppConfig.nZzc_AamRowS(False)

            'メモ行追加後オーバー
            If n2CelRowEnd + n2RowRem - (n2RowEnd - n2RowStt + 1) > AppConfig.o1Max.nAamRowS Then

                ' Reached when the total row count after growing the run would pass the maximum.
                ' For example, with 95 rows in use, a 2-row run and 10 new rows, 95+10-2 = 103
                ' exceeds a maximum of 100, so the user is warned that trailing rows will be lost.
                ' After confirmation, the cursor row is saved, n2RowIns (here 8) memo rows are
                ' inserted after n2RowEnd, rows n2RowStt to n2RowEnd+n2RowIns are written, and the
                ' cursor is moved back.
                MessageDialogs.q0Msg = n2RowRem.ToString & "行のメモ行を反映します。" & vbCrLf & _
                                       vbCrLf & _
                                       "★注意★" & vbCrLf & _
                                       "不足メモ行は行追加されますが、" & _
                                       "最後の方の行が最大明細行数をオーバーして消失します。" & vbCrLf & _
                                       vbCrLf & _
                                       "反映を実行してよろしいですか？"
                MessageDialogs.q0Ttl = "■ メモ行編集 ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then
                    Exit Sub
                End If

            Else

                ' Without overflow the prompt only says that missing rows will be added; both
                ' branches then go on to the same insertion.
                MessageDialogs.q0Msg = n2RowRem.ToString & "行のメモ行を反映します。" & vbCrLf & _
                                       vbCrLf & _
                                       "（不足メモ行は行追加されます）" & vbCrLf & _
                                       vbCrLf & _
                                       "反映を実行してよろしいですか？"
                MessageDialogs.q0Ttl = "■ メモ行編集 ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then
                    Exit Sub
                End If

            End If

            'カーソル
            nRowCur = ScreenRouter.DetailForm.DataSheet.ActivePosition.Row + 1

            '行追加
            n2RowIns = n2RowRem - _
                       (n2RowEnd - n2RowStt + 1)

            '行属性ﾁｪｯｸ（メモじゃない場合、メモに変換）
            If AppConfig.MapPropertyCode(n2RowStt) <> 6 Then
                'メモ行に変換(行挿入モード)
                AppConfig.aZzc_AamRowIns1(6)
            End If

            '行挿入モードで行追加
            AppConfig.aZzc_AamRowIns2(6, n2RowEnd + 1, n2RowIns, False)

            '追加された分は業務⇔データの差異なし

            'メモ行追加
            aRmx_SetDatAam(n2RowStt, n2RowEnd + n2RowIns, _
                           qRmxA1)

            'カーソルを元の行へ
            SheetHelper.aXta_Mve(ScreenRouter.DetailForm.DataSheet, 3, nRowCur)

        End If

        '変更フラグ元に
        b2Chg = False

        '一覧書式更新フラグ(変更)
        AppStartup.Changed = True

    End Sub

    ''' <summary>
    ''' Writes qRmxA entries 1, 2, … into column 2 of rows nRowStt to nRowEnd, converting any
    ''' non-memo row to a memo row first.
    ''' </summary>
    Private Sub aRmx_SetDatAam(ByVal nRowStt As Integer, _
                               ByVal nRowEnd As Integer, _
                               ByVal qRmxA() As String)

        Dim n2CelRow As Integer = 0, _
            n2RowRem As Integer = 0

        With ScreenRouter.DetailForm.DataSheet

            '再描画ＯＦＦ
            .Redraw = False

            ' Redraw was switched off above so the sheet repaints only once, after all rows are
            ' written.
            For n2CelRow = nRowStt To nRowEnd

                ' The loop stops at the sheet's maximum row, so rows pushed past it in the
                ' overflow case are never written.
                If n2CelRow > AppConfig.o1Max.nAamRowS Then
                    Exit For
                End If

                .CellPosition = New Position(1, n2CelRow - 1)
                ' aZzc_AamPrpSet is called only for rows whose property text is not already the
                ' memo text.
                If .CellText <> AppStartup.AamPropTexts(6) Then
                    AppConfig.aZzc_AamPrpSet(ScreenRouter.DetailForm.DataSheet, _
                                             6, n2CelRow, _
                                             False, False)
                End If

                .CellPosition = New Position(2, n2CelRow - 1)
                ' n2RowRem counts from 1 regardless of the row number, so array index 1 always
                ' lands on nRowStt.
                n2RowRem += 1
                'Trim不可。文字の先頭にカーソルがセットする
                .CellText = qRmxA(n2RowRem)

            Next n2CelRow

            '再描画ＯＮ
            .Redraw = True

        End With

    End Sub

End Class
