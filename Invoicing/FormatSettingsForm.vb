''' <summary>
''' A settings form for invoice print formats, with two ElTabelle grid sheets (GeneralSheet and
''' DetailSheet) on the MainTabs tab control. On load, aAaf_Prp formats both sheets and then
''' aAaf_Edi hides rows by feature flag. Both steps run while the sheets are hidden and b0Evt is
''' False. After load, grid events go to the shared aXta_ helpers. Certain row captions or column
''' numbers then open selection or master dialogs, or call FormatLayout, CalculateRowAmounts or
''' FormatNumbers. Edits set the shared Changed flag.
''' </summary>
Public Class FormatSettingsForm

#Region "フォーム　イベント"
#Region "FormatSettingsForm_Load"
    Private Sub FormatSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' b0Evt stays False until both setup steps finish, so GeneralSheet_ValueChanged ignores
        ' the values written during setup. Hiding the sheets while they are built keeps the
        ' half-built rows out of view.
        b0Evt = False
        With Me.GeneralSheet
            .Visible = False
            Me.DetailSheet.Visible = False
            ' aAaf_Prp runs aXta_Ini on each sheet before aAaf_Edi sets which rows are hidden.
            Me.aAaf_Prp()
            Me.aAaf_Edi()
            Me.DetailSheet.Visible = True
            .Visible = True
        End With
        b0Evt = True

    End Sub
#End Region

#Region "GeneralSheet : 行列クリック"
    Private Sub GeneralSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles GeneralSheet.CellNotify
        Dim b1Snd As Boolean = False
        Dim b1Tag As Boolean = False
        Dim b1Cal As Boolean = False
        ' The helper sets b1Snd. When it comes back True, aAaf_Btn handles the click as a button
        ' press on this row.
        Call aXta_CelNtf(Me.GeneralSheet, e, 1, Changed, b1Snd, b1Cal)

        If b1Snd Then
            Call aAaf_Btn(e)
        End If

        If e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.DoubleClick Then
            ' Rows are matched by header caption, not by index. A renamed caption silently stops
            ' this branch from firing.
            If Me.GeneralSheet.RowHeaders(e.Position.Row).Caption = "消費税種類" Then
                Call FormatLayout(True, False, False, True)
            End If
        ElseIf e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.Changed Then
            Select Case Me.GeneralSheet.RowHeaders(e.Position.Row).Caption
                Case "値引額→原価金額", "値引額→粗利金額"
                    ' Either discount-allocation row recalculates the row amounts as soon as its
                    ' value changes.
                    CalculateRowAmounts(True, True, -1, True)
            End Select
        End If
    End Sub

    Private Sub GeneralSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles GeneralSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.GeneralSheet)
    End Sub

    Private Sub GeneralSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeneralSheet.GotFocus
        Call aXta_GotFoc(Me.GeneralSheet)
    End Sub

    Private Sub GeneralSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GeneralSheet.KeyDown
        Dim b1Tag As Boolean = False
        Dim b1Cal As Boolean = False
        Call aXta_KeyDwn(Me.GeneralSheet, e, eXta_Fnc.Edi, b1Tag, b1Cal)
    End Sub

    Private Sub GeneralSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GeneralSheet.KeyPress
        Dim b1Rev As Boolean = False
        Call aXta_KeyPrs(e, Changed)
    End Sub

    Private Sub GeneralSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GeneralSheet.KeyUp
        Call aXta_KeyUpp(Me.GeneralSheet, e)
    End Sub

    Private Sub GeneralSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles GeneralSheet.LeaveCell
        Call aXta_LeaveCel(Me.GeneralSheet)
    End Sub

    Private Sub GeneralSheet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeneralSheet.LostFocus
        ' Only one specific CustomerName value updates the group label when the sheet loses focus.
        Select Case CustomerName
            Case "鈴木一郎"
                Call UpdateGroupLabel("aaf")
        End Select
    End Sub

    Private Sub GeneralSheet_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles GeneralSheet.ValueChanged
        ' This guard is set only by FormatSettingsForm_Load, so values loaded at startup do not
        ' trigger a layout refresh.
        If b0Evt = False Then
            Exit Sub
        End If
        Select Case Me.GeneralSheet.RowHeaders(e.Position.Row).Caption
            Case "明細１頁行数", "明細２頁以降追加行数"
                ' A change to either page row-count setting calls FormatLayout with its own flag
                ' pattern, which differs from the double-click on the tax row.
                Call FormatLayout(True, False, True, False)
        End Select
    End Sub

#End Region

#Region "DetailSheet : 行列クリック"
    Private Sub DetailSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DetailSheet.CellNotify
        Dim b1Snd As Boolean = False
        Dim b1Tag As Boolean = False
        Dim b1Cal As Boolean = False
        Call aXta_CelNtf(Me.DetailSheet, e, 1, Changed, b1Snd, b1Cal)

        If e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.DoubleClick Then
            ' Position.Column is zero-based, so Column 3 plus 1 is the fourth column. A
            ' double-click there reformats numbers, recalculates amounts and marks the form
            ' changed.
            If e.Position.Column + 1 = 4 Then
                Call FormatNumbers()
                Call CalculateRowAmounts(True, True, -1, True)
                Changed = True
            End If
        ElseIf e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.Changed Then
            'ｾﾙ更新
            If e.Position.Column + 1 = 5 Then
                ' A change in the fifth column only reformats numbers. Unlike the double-click, it
                ' does not recalculate amounts.
                Call FormatNumbers()
                Changed = True
            End If
        End If
    End Sub

    Private Sub DetailSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DetailSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.DetailSheet)
    End Sub

    Private Sub DetailSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailSheet.GotFocus
        Call aXta_GotFoc(Me.DetailSheet)
    End Sub

    Private Sub DetailSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DetailSheet.KeyDown
        Dim b1Tag As Boolean = False
        Dim b1Cal As Boolean = False
        Call aXta_KeyDwn(Me.DetailSheet, e, eXta_Fnc.Edi, b1Tag, b1Cal)
    End Sub

    Private Sub DetailSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DetailSheet.KeyPress
        Dim b1Rev As Boolean = False
        Call aXta_KeyPrs(e, Changed)
    End Sub

    Private Sub DetailSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DetailSheet.KeyUp
        Call aXta_KeyUpp(Me.DetailSheet, e)
    End Sub

    Private Sub DetailSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DetailSheet.LeaveCell
        Call aXta_LeaveCel(Me.DetailSheet)
    End Sub
#End Region

#Region "MainTabs : キーイベント"
    Private Sub MainTabs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MainTabs.KeyDown
        Select Case e.KeyCode
            Case Keys.Down   '↓キー
                ' SelectedIndex is zero-based. Tab 1 sends the Down arrow's focus to GeneralSheet
                ' and tab 2 to DetailSheet. Other tabs do nothing.
                Select Case Me.MainTabs.SelectedIndex + 1
                    Case 1
                        Me.GeneralSheet.Focus()
                    Case 2
                        Me.DetailSheet.Focus()
                End Select
            Case Else
        End Select
    End Sub
#End Region
#End Region

#Region "aAaf_Edi : ｴﾃﾞｨｯﾄ処理"
    Private Sub aAaf_Edi()
        Dim i1Row As Integer = 0    '行設定用

        With Me.GeneralSheet
            '1ページ目【帳票設定】
            .Rows(3).Hidden = Not Features.bBil
            .Rows(8).Hidden = Not Features.bFra
            .Rows(9).Hidden = Not Features.bFra
            ' The print-format and company-info rows are hidden when their maximum count is 1,
            ' because then there is nothing to choose.
            .Rows(10).Hidden = o1Max.nPrfS = 1
            .Rows(11).Hidden = Not Features.bSir
            .Rows(12).Hidden = o1Max.nCopS = 1
            .Rows(14).Hidden = Not Features.bAamAdd
            .Rows(15).Hidden = Not Features.bCost
            .Rows(16).Hidden = Not Features.bCost
        End With

        With Me.DetailSheet
            '2ページ目
            '小計
            .Rows(15).Hidden = Not Features.bTax
            '値引分
            For i1Row = 16 + 1 To .MaxRows
                ' The loop runs i1Row from 17 to MaxRows and hides index i1Row - 1. With MaxRows =
                ' 20, indexes 16 to 19 are hidden when bCost is False.
                .Rows(i1Row - 1).Hidden = Not Features.bCost
            Next
        End With
    End Sub
#End Region

#Region "aAaf_Btn : ボタン設定"
    Private Sub aAaf_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim i1Col As Integer = 0        '桁（ｶﾗﾑ）
        Dim i1Row As Integer = 0        '行
        Dim q1Sel As String = ""        '名称

        ' Converts to one-based numbers because the aXta_ helpers and Master.Price use them.
        i1Col = (e.Position.Column) + 1
        i1Row = (e.Position.Row) + 1

        ' The caption lookup turns the one-based row back into a zero-based index.
        Select Case Me.GeneralSheet.RowHeaders(i1Row - 1).Caption
            Case "書類案件名", "書類覚書１", "書類覚書２", "合計請求書ＩＤ"
                'ﾒﾝﾃからの設定
                'マスターｸﾘｯｸ時の処理
                Master.Price = i1Col - 1

                ' Master.Price comes from the clicked column, so the button column decides whether
                ' this is an update or a new entry.
                If Master.Price = ePrc.Upd Then      '更新時
                    ' On update, the row's current text in column 1 is passed to the master dialog
                    ' as the starting selection.
                    q1Sel = qXta_Get(Me.GeneralSheet, 1, i1Row, eXvl_BlnRes.Txt, False)
                End If

                'マスタメンテナンス呼び出し
                Call ConfigureMaster("aaf1", i1Col, i1Row, eMas_Knd.Non, "", q1Sel)

                ' A cancelled dialog exits before Changed is set, so the form is not marked dirty.
                If Master.bEnt = False Then   'キャンセルされたら処理しない
                    Exit Sub
                End If
                If Master.Price = ePrc.New_ Then   '新規時
                    ' Only a new entry writes the master's chosen text back into the row. An
                    ' update leaves the cell as it was.
                    Call aXta_SetTxt(Me.GeneralSheet, 1, i1Row, Master.qSel, 1)
                End If

            Case "印刷書式"
                ' Both selection rows follow the same order: reset the selection state, set the
                ' kind and the current tag, then show sel1. The tag and text are written back only
                ' if the user confirmed.
                Call ResetSelection()
                Selection.Kind = "prf"
                Selection.Selection = nXta_Tag(Me.GeneralSheet, 1, i1Row)
                Call ShowScreen("sel1", "")
                If Selection.IsEntered = False Then
                    Exit Sub
                End If
                Call aXta_SetTag(Me.GeneralSheet, 1, i1Row, Selection.Selection, Selection.SelectionText)

            Case "自社情報"
                Call ResetSelection()
                Selection.Kind = "cop"
                Selection.Selection = nXta_Tag(Me.GeneralSheet, 1, i1Row)
                Call ShowScreen("sel1", "")
                If Selection.IsEntered = False Then
                    Exit Sub
                End If
                Call aXta_SetTag(Me.GeneralSheet, 1, i1Row, Selection.Selection, Selection.SelectionText)

        End Select

        ' This line is reached for any caption, including ones that match no Case, so any button
        ' click that is not cancelled marks the form changed.
        Changed = True

    End Sub
#End Region

#Region "aAaf_Prp : プロパティ設定"
    Private Sub aAaf_Prp()
        Dim i1Row As Integer = 0    '行設定用
        Dim q1Txt As String = ""    '文字設定用

        '1ページ目
        With Me.MainTabs
            .Dock = DockStyle.Fill
        End With
        With Me.GeneralSheet
            '配色履歴
            Call aXta_IniStr(XtaColorTable(eXtaClr.Hnd), XtaColorTable(eXtaClr.Frc), XtaColorTable(eXtaClr.Evn))

            '一般
            o0XtaT.nOprMod = eXta_Fnc.Edi      '操作モード：更新可　行列入替：不可
            o0XtaT.bCelEdt = True              '入力可否 True:可 False:不可
            o0XtaT.bResizeCol = False          '桁幅変更 True:可 False:不可
            o0XtaT.nScrBar = eXta_Scr.BothS    '表示スクロールバー
            o0XtaT.nBdrSty = eXta_Bdr.Dashed   '罫線パターン

            '初期処理
            Call aXta_Ini(Me.GeneralSheet)

            '行名称設定
            For i1Row = 1 To 3
                ' Rows 1 to 3 get the same text format. Row 4 gets the same format but with the
                ' first flag False.
                Call aXta_FmtTxt(Me.GeneralSheet, 1, i1Row, True, 60, False)
            Next
            Call aXta_FmtTxt(Me.GeneralSheet, 1, 4, False, 60, False)

            '書式設定
            Call aXta_FmtNum(Me.GeneralSheet, 1, 8, True, False, 3, 1, 0, j_Cchg("999.9"), True, False, False, 1)   '1ページ目行数
            ' The minimum and maximum in these formats come from o1Max. The labels written below
            ' repeat the same bounds, so the two must change together.
            Call aXta_FmtNum(Me.GeneralSheet, 1, 14, False, False, 2, 0, o1Max.nAamMin, o1Max.nAamMax, True, False, False, 1) '縦行数
            Call aXta_FmtNum(Me.GeneralSheet, 1, 15, True, False, 2, 0, 0, o1Max.nAamAdd, True, False, False, 1) '追加行数

            ' The column 2 unit labels show the allowed ranges. For example, nAamMin = 5 and
            ' nAamMax = 30 give "行（5～30）", and nAamAdd = 10 gives "行（0～10）".
            q1Txt = "行（" & o1Max.nAamMin.ToString & "～" & o1Max.nAamMax.ToString & "）"
            Call aXta_SetTxt(Me.GeneralSheet, 2, 14, q1Txt, 1)
            q1Txt = "行（0～" & o1Max.nAamAdd.ToString & "）"
            Call aXta_SetTxt(Me.GeneralSheet, 2, 15, q1Txt, 1)

            .Dock = DockStyle.Fill
        End With

        '2ページ目
        With Me.DetailSheet
            '配色履歴
            Call aXta_IniStr(XtaColorTable(eXtaClr.Hnd), XtaColorTable(eXtaClr.Frc), XtaColorTable(eXtaClr.Evn))

            '一般
            o0XtaT.nOprMod = eXta_Fnc.Edi      '操作モード：更新可　行列入替：不可
            o0XtaT.bCelEdt = True              '入力可否 True:可 False:不可
            o0XtaT.bResizeCol = False          '桁幅変更 True:可 False:不可
            o0XtaT.nScrBar = eXta_Scr.BothS    '表示スクロールバー
            o0XtaT.nBdrSty = eXta_Bdr.Dashed   '罫線パターン

            '初期処理
            Call aXta_Ini(Me.DetailSheet)

            ' Only the header cell at row 0, column 3 gets a vertical gradient. All other headers
            ' keep the style that aXta_Ini sets.
            .RowHeaders(0, 3).GradientDirection = GrapeCity.Win.ElTabelleSheet.GradientDirection.Vertical

            .Dock = DockStyle.Fill
        End With
    End Sub

#End Region

End Class
