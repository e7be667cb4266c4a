Imports GrapeCity.Win.ElTabelleSheet

Public Class AboutForm

    '///////////////////////////////////////////////////////////////////////
    '
    '       ﾊﾞｰｼﾞｮﾝ・情報
    '
    '///////////////////////////////////////////////////////////////////////
    Private Const FormTitle As String = "バージョン情報"



    '///////////////////////////////////////////////////////////////////////
    '
    '       Form関連
    '
    '///////////////////////////////////////////////////////////////////////
    '=======================================================================
    '
    '       Form　ﾛｰﾄﾞ
    '
    '=======================================================================
    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The sheet stays hidden while it is styled and filled, so half-built rows are never
        ' drawn. It is made visible again in AboutForm_Shown after SetContents and ApplyEdition
        ' have both run.
        VersionSheet.Visible = False
        MessageDialogs.a_FrmHid(Me)
        SetFormProperties()
    End Sub

    '=======================================================================
    '
    '       Form　表示
    '
    '=======================================================================
    Private Sub AboutForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The order matters: ApplyEdition overwrites column 2 of some rows with "-" and recolors
        ' them. If it ran before SetContents, those dashes would be replaced by the real numbers
        ' again.
        SetContents()
        ApplyEdition()
        VersionSheet.Visible = True
        MessageDialogs.a_FrmCtr(Me, False)
        ' The cursor is reset after all filling is done, so any cursor set earlier does not stay
        ' on the finished window.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    '=======================================================================
    '
    '       ボタン関連
    '
    '=======================================================================
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        '-------------------------------
        '   Close
        '-------------------------------
        Me.Close()

    End Sub

    Private Sub IconPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IconPicture.Click
        ' The version literal passed here also appears in SetContents for BottomLabel. Change both
        ' together so the two places report the same version.
        MessageDialogs.a_HidVer("『見積番 6.0』", "6.0.7.01.a")
    End Sub


    '///////////////////////////////////////////////////////////////////////
    '
    '       ElTsheel関連
    '
    '///////////////////////////////////////////////////////////////////////
    '=======================================================================
    '
    '       ElTsheel
    '
    '=======================================================================
    Private Sub VersionSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles VersionSheet.CellNotify
        ' These flags are locals that are never read after the call, so whatever aXta_CelNtf
        ' writes to them has no effect in this form.
        Dim z_bPerv As Boolean = False
        Dim z_bNext As Boolean = False
        Dim z_bAddr As Boolean = False
        SheetHelper.aXta_CelNtf(VersionSheet, e, 1, z_bNext, z_bPerv, z_bAddr)
    End Sub

    Private Sub VersionSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles VersionSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(VersionSheet)                                                          'Sheet
    End Sub

    Private Sub VersionSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles VersionSheet.GotFocus
        SheetHelper.aXta_GotFoc(VersionSheet)                                                          'Sheet
    End Sub

    Private Sub VersionSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VersionSheet.KeyDown
        Dim bEnter = False
        Dim bTab = False
        ' Mode 12 matches the nOprMod value set in SetFormProperties. The helper reports Enter and
        ' Tab through the two ByRef flags, and both paths close the dialog instead of moving
        ' between cells.
        Call SheetHelper.aXta_KeyDwn(VersionSheet, e, 12, bEnter, bTab)
        If bEnter = True Then Call CloseButton.PerformClick()
        If bTab = True Then Call CloseButton.PerformClick()
    End Sub

    Private Sub VersionSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles VersionSheet.KeyPress
        ' The flag is discarded after the call; only the helper's handling of the key event itself
        ' matters here.
        Dim z_bPerv As Boolean = False
        SheetHelper.aXta_KeyPrs(e, z_bPerv)
    End Sub

    Private Sub VersionSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VersionSheet.KeyUp
        SheetHelper.aXta_KeyUpp(VersionSheet, e)
    End Sub

    Private Sub VersionSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles VersionSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(VersionSheet)
    End Sub

    '   Editon設定
    Private Sub ApplyEdition()

        Dim i As Integer = 0

        '------------------------------
        '   Edition別のXls表示
        '------------------------------
        Select Case AppConfig.o1App.Edition
            ' The editions "hyp", "ace" and "lit" leave the table as written. Any other Edition
            ' value, including an unexpected one, falls through to the greying loop below.
            Case "hyp", "ace"
                Exit Sub
            Case "lit"
                Exit Sub
        End Select
        ' The loop visits every row up to MaxRows but changes only rows 1, 3, 5, 6, 8 and 11:
        ' group count, total storage, company info count, category count, print format count and
        ' added rows on later pages. If MaxRows were below 11, the higher rows would be skipped
        ' silently.
        For i = 1 To VersionSheet.MaxRows
            Select Case i
                Case 1, 3, 5, 6, 8, 11
                    ' For each listed row, the label gets new colors, the value in column 2
                    ' becomes "-" and the note column is greyed. The row text in columns 1 and 3
                    ' stays as SetContents wrote it.
                    Call SheetHelper.aXta_Clr(VersionSheet, 1, i, System.Drawing.Color.SlateBlue, System.Drawing.Color.MidnightBlue)
                    Call SheetHelper.aXta_SetTxt(VersionSheet, 2, i, "-", 1)
                    Call SheetHelper.aXta_Clr(VersionSheet, 3, i, System.Drawing.Color.Gray, System.Drawing.Color.Gainsboro)
            End Select
        Next

    End Sub

    '   フォーム・プロパティ編集
    Private Sub SetFormProperties()

        '--------------------------------------
        '   Form
        '--------------------------------------
        '   Form・スタイル
        Call AppConfig.ApplyFormStyle(Me, BackContainer, True, FormTitle)

        '--------------------------------------
        '   Xls
        '--------------------------------------
        '    ＳＨＥＥＴ使用方式　制御パラメータ設定
        Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        ' These shared fields are assigned after aXta_IniStr and before aXta_Ini. Keep new
        ' settings in that position so they are in place when the sheet is initialized. Mode 12
        ' must match the value passed in VersionSheet_KeyDown.
        SheetHelper.o0XtaT.nOprMod = 12
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = False                                             'Resizeなしを指定
        SheetHelper.o0XtaT.nScrBar = 0                                                    'SCRバーなし指定
        SheetHelper.o0XtaT.nBdrSty = 0                                                    'Border指定
        '   初期設定
        Call SheetHelper.aXta_Ini(VersionSheet)
        '   フォント初期設定
        Call SheetHelper.aXta_Fnt(VersionSheet, 1, -1, 1, 11.0F, "ＭＳ Ｐゴシック")       'ラベル　共通
        ' Column 2 uses the same font as the labels. Column 3 is smaller at 9pt and passes 0
        ' instead of 1 as its fourth argument.
        Call SheetHelper.aXta_Fnt(VersionSheet, 2, -1, 1, 11.0F, "ＭＳ Ｐゴシック")       'ラベル　共通
        Call SheetHelper.aXta_Fnt(VersionSheet, 3, -1, 0, 9.0F, "ＭＳ Ｐゴシック")        'column設定のText
        '   色設定
        Call SheetHelper.aXta_Clr(VersionSheet, 1, -1, System.Drawing.Color.White, System.Drawing.Color.MidnightBlue)    '1:Header Col
        ' The column-wide colors use -1 as the row argument. ApplyEdition later passes explicit
        ' row numbers to override them for single rows.
        Call SheetHelper.aXta_Clr(VersionSheet, 2, -1, System.Drawing.Color.Black, System.Drawing.Color.Lavender)
        Call SheetHelper.aXta_Clr(VersionSheet, 3, -1, System.Drawing.Color.Black, System.Drawing.Color.Gainsboro)

        '   Grid線をSheet指定(行・列番号)まで引く
        Call SheetHelper.aXta_GridLin(VersionSheet)

        '--------------------------------------
        '   Button
        '--------------------------------------
        '   Visible決定
        TrialPicture.Visible = AppConfig.o1App.nKndApp = 0

    End Sub

    '   表示内容のセット
    Private Sub SetContents()


        '---------------------------------
        '   Labelセット
        '---------------------------------
        NameLabel.Text = AppConfig.o1App.qAppNme
        TitleLabel.Text = "快適！見積書／請求書作成ソフト"
        CopyrightLabel.Text = "Copyright(C) 1993-2022 Sample Works Co."
        MicrosoftCopyrightLabel.Text = "Portion Copy-right＆Copy; 1987-2018 Microsoft Corporation."
        ' The OS name from AppStartup.q1WinOsx is padded with two spaces on each side inside the
        ' label.
        OsLabel.Text = "  稼働対象ＯＳ： " & AppStartup.q1WinOsx & "  "
        ' The same version literal as in IconPicture_Click is shortened through q_StrLft with
        ' arguments 8 and 0 before being placed in brackets.
        BottomLabel.Text = "詳細バージョン番号： [" & MessageDialogs.q_StrLft("6.0.7.01.a", 8, 0) & "]"

        '--------------------------------------
        '   明細セット
        '--------------------------------------
        With VersionSheet
            ' Redraw is off while the 36 cells (12 rows × 3 columns) are written and is turned
            ' back on after the last row. If an exception occurred in between, Redraw would stay
            ' off.
            .Redraw = False
            '------------------------------
            '   各行の作成
            '------------------------------
            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 1, "最大グループ数 ", 1)
            ' The format "###,###,##0" adds thousands separators and always keeps at least one
            ' digit, for example 1500 becomes "1,500" and 0 becomes "0".
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 1, Format(AppConfig.o1Max.nGrpS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 1, "（グループを任意に決めて、自由に管理できます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 2, "最大１グループ保存数 ", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 2, Format(AppConfig.o1Max.nAasRowS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 2, "（１グループ内での保存数です）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 3, "最大保存数 ", 1)
            ' The total is derived rather than stored: groups times rows per group. For example,
            ' 100 groups and 500 each give "50,000".
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 3, Format(AppConfig.o1Max.nGrpS * AppConfig.o1Max.nAasRowS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 3, "（最大グループ数×その保存数です）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 4, "最大明細行数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 4, Format(AppConfig.o1Max.nAamRowS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 4, "（「明細入力」での入力行数です）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 5, "最大自社情報数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 5, Format(AppConfig.o1Max.nCopS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 5, "（書類毎に切り替えることもできます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 6, "最大カテゴリ数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 6, Format(AppConfig.o1Max.nCtgS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 6, "（商品マスタをカテゴリ別に分類できます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 7, "最大マスタ登録数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 7, Format(AppConfig.o1Max.nMasS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 7, "（各個別／各カテゴリ別で、各々の登録数まで管理できます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 8, "最大印刷書式数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 8, Format(AppConfig.o1Max.nPrfS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 8, "（複数の印刷パターンを使用できます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 9, "最大ロゴ数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 9, Format(AppConfig.o1Max.nLgoS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 9, "（会社印や印鑑等を印刷できます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 10, "明細１頁行数", 1)
            ' Row 10 shows a range instead of a single number, built with plain ToString and no
            ' separators. For example, a minimum of 10 and a maximum of 40 gives "10～40".
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 10, AppConfig.o1Max.nAamMin.ToString & "～" & AppConfig.o1Max.nAamMax.ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 10, "（「明細入力」１ページ内で指定できる行数です）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 11, "明細２頁以降追加最多行数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 11, Format(AppConfig.o1Max.nAamAdd, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 11, "（一体型印刷で、２ページ目以降の明細行数を変更できます）", 1)

            Call SheetHelper.aXta_SetTxt(VersionSheet, 1, 12, "備考入力１頁行数", 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 2, 12, Format(AppConfig.o1Max.nAarOneRowS, "###,###,##0").ToString, 1)
            Call SheetHelper.aXta_SetTxt(VersionSheet, 3, 12, "（「備考入力」１ページ内の行数です）", 1)

            ' Restoring Redraw here repaints all twelve rows at once, after the last cell write.
            .Redraw = True
        End With

    End Sub

End Class
