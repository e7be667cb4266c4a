''' <summary>
''' Lets the user pick an output kind from a row of KindSheet and set a page range, copy count and
''' three flags in XtaNum1, then starts print, preview or PDF output. Load builds both sheets and
''' hides what the feature flags turn off. Shown moves the row cursor to match the selected cover
''' tab, fills in default values and reveals the sheets. The output buttons send a flow code to
''' aPra_Nxt, which writes everything into PrintComposer.Settings and BillingLoader.Local and then
''' closes the form. The shared SheetHelper.o0XtaT template is filled in separately before each
''' sheet's aXta_Ini call, so the order of those settings matters.
''' </summary>
Public Class PrintOptionsForm

    ''' <summary>
    ''' Title given to ApplyFormStyle in aPra_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "印刷前"

    ''' <summary>
    ''' Both sheets stay hidden until Shown has filled them. aPra_Edi runs after aPra_Prp because it
    ''' trims rows and buttons on a form that is already set up.
    ''' </summary>
    Private Sub PrintOptionsForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        '1.初期処理
        KindSheet.Visible = False : XtaNum1.Visible = False

        '2.フォームの初期設定
        MessageDialogs.a_FrmHid(Me)

        '3.プロパティの設定
        aPra_Prp()

        '4.編集処理
        aPra_Edi()

    End Sub

    ''' <summary>
    ''' Runs after Load, so every sheet already has its format when the values are written here.
    ''' </summary>
    Private Sub PrintOptionsForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        '1.設定
        aSrt_SetCon()

        ' KindSheet gets focus so the keyboard moves straight through the output kinds.
        XtaNum1.Visible = True : KindSheet.Visible = True : KindSheet.Focus()

        MessageDialogs.a_FrmCtr(Me, False)

        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    Private Sub BtnEsc1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub
    Private Sub HelpButton_Click(sender As Object, e As System.EventArgs) Handles HelpButton.Click
        AppConfig.ShowHelpTopic(Me, "pra1")
    End Sub

    ''' <summary>
    ''' The three output buttons differ only in the flow code they pass to aPra_Nxt.
    ''' </summary>
    Private Sub PdfButton_Click(sender As Object, e As EventArgs) Handles PdfButton.Click
        aPra_Nxt(13)
    End Sub
    Private Sub BtnPrt1_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrt1.Click
        aPra_Nxt(11)
    End Sub
    Private Sub PreviewButton_Click(sender As System.Object, e As System.EventArgs) Handles PreviewButton.Click
        aPra_Nxt(12)
    End Sub

    ''' <summary>
    ''' The three flags start as False on each notification and are not read after the call, so the
    ''' handler keeps no state between events.
    ''' </summary>
    Private Sub KindSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles KindSheet.CellNotify

        Dim bEvent As Boolean = False : Dim bCell As Boolean = False : Dim bItem As Boolean = False

        SheetHelper.aXta_CelNtf(KindSheet, e, 1, bCell, bEvent, bItem)

    End Sub
    Private Sub KindSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles KindSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(KindSheet)
    End Sub
    Private Sub KindSheet_GotFocus(sender As Object, e As System.EventArgs) Handles KindSheet.GotFocus
        SheetHelper.aXta_GotFoc(KindSheet)
    End Sub
    ''' <summary>
    ''' Both sheets share the same key helpers. Only the numeric argument differs: 20 here and 11
    ''' for XtaNum1.
    ''' </summary>
    Private Sub KindSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KindSheet.KeyDown

        Dim bEdt As Boolean = False : Dim bMve As Boolean = False

        SheetHelper.aXta_KeyDwn(KindSheet, e, 20, bEdt, bMve)

    End Sub
    Private Sub KindSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles KindSheet.KeyPress

        Dim bEdt As Boolean = False

        SheetHelper.aXta_KeyPrs(e, bEdt)

    End Sub
    Private Sub KindSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KindSheet.KeyUp
        SheetHelper.aXta_KeyUpp(KindSheet, e)
    End Sub
    Private Sub KindSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles KindSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(KindSheet)
    End Sub

    ''' <summary>
    ''' The XtaNum1 handlers repeat the KindSheet ones, so a change to one sheet's handling usually
    ''' belongs in both.
    ''' </summary>
    Private Sub XtaNum1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaNum1.CellNotify

        Dim bEvent As Boolean = False : Dim bCell As Boolean = False : Dim bItem As Boolean = False

        SheetHelper.aXta_CelNtf(XtaNum1, e, 1, bCell, bEvent, bItem)

    End Sub
    Private Sub XtaNum1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaNum1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(XtaNum1)
    End Sub
    Private Sub XtaNum1_GotFocus(sender As Object, e As System.EventArgs) Handles XtaNum1.GotFocus
        SheetHelper.aXta_GotFoc(XtaNum1)
    End Sub
    Private Sub XtaNum1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaNum1.KeyDown

        Dim bEdt As Boolean = False : Dim bMve As Boolean = False

        SheetHelper.aXta_KeyDwn(XtaNum1, e, 11, bEdt, bMve)

    End Sub
    Private Sub XtaNum1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles XtaNum1.KeyPress

        Dim bEdt As Boolean = False

        SheetHelper.aXta_KeyPrs(e, bEdt)

    End Sub
    Private Sub XtaNum1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaNum1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaNum1, e)
    End Sub
    Private Sub XtaNum1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaNum1.LeaveCell
        SheetHelper.aXta_LeaveCel(XtaNum1)
    End Sub

    Private Sub aPra_Edi()

        '①
        If AppConfig.Features.bCost = False Then
            With KindSheet
                ' Hides the last kind row and shrinks the sheet by 25, which matches the row
                ' height of 25 set for KindSheet in aPra_Prp.
                .Rows(.MaxRows - 1).Hidden = True : KindSheet.Height -= 25
            End With
        End If

        '②
        If AppConfig.Features.bPdf = False Then
            ' With the button hidden, no PDF flow (13) can start from this form. Hiding the label
            ' as well keeps aSrt_SetCon from leaving it showing.
            PdfButton.Visible = False : PdfHighlightLabel.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' nKndFlw comes from the buttons: 11 print, 12 preview, 13 PDF. It is stored in nKndFlw,
    ''' which aSrt_SetCon reads the next time the form opens.
    ''' </summary>
    Private Sub aPra_Nxt(ByVal nKndFlw As Integer)

        ' If the tag lookup below gives 0, the Case Else branch picks qClp01.
        Dim nKndPrn As Integer = 0

        '1.チェック処理

        ''1)種類
        Dim nRow1 As Integer = KindSheet.ActivePosition.Row + 1

        ' The row is 1-based. For rows 1-9 and 11 with AaaKind "aas", a failed LoadDocumentList
        ' exits before any setting is touched, and the form stays open.
        Select Case nRow1
            Case 1 To 9, 11
                If AppStartup.AaaKind = "aas" Then
                    If AppConfig.LoadDocumentList() = False Then Exit Sub
                End If
        End Select

        ''2)納品書の種類
        nKndPrn = SheetHelper.nXta_Tag(ScreenRouter.FormatForm.GeneralSheet, 1, 11)

        '2.初期設定
        AppConfig.ResetPrint() : PrintComposer.Settings.IsExecuted = True : PrintComposer.Settings.nKndFlw = nKndFlw

        '3.設定処理

        ''1)対象の種類
        Select Case nRow1
            ' Rows 10 and 11 are special kinds with negative document codes and their own clips.
            ' The delivery-slip type is ignored for them.
            Case 10 : PrintComposer.Settings.nKndDoc = -1 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClpIti
            Case 11 : PrintComposer.Settings.nKndDoc = -2 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClpZik
            Case Else
                ' Any other row passes its own number. For example, row 3 with nKndPrn 5 gives
                ' nKndDoc 3 and qClp05.
                PrintComposer.Settings.nKndDoc = nRow1
                ''2)納品書のクリップ
                Select Case nKndPrn
                    Case 2 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp02
                    Case 3 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp03
                    Case 4 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp04
                    Case 5 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp05
                    Case 6 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp06
                    Case 7 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp07
                    Case 8 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp08
                    Case 9 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp09
                    Case 10 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp10
                    Case 11 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp11
                    Case 12 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp12
                    Case 13 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp13
                    Case 14 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp14
                    Case 15 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp15
                    Case 16 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp16
                    Case 17 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp17
                    Case 18 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp18
                    Case 19 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp19
                    Case 20 : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp20
                    ' Catches 1, 0 and any value outside 2-20.
                    Case Else : PrintComposer.Settings.qClp = BillingLoader.PersonState.qClp01
                End Select
        End Select

        ''2)範囲
        PrintComposer.Settings.StartPage = SheetHelper.nXta_Get(XtaNum1, 1, 1)
        ' Start and end come from columns 1 and 2, each limited to 0-99999 by the format. Nothing
        ' here compares start with end.
        PrintComposer.Settings.nEnd = SheetHelper.nXta_Get(XtaNum1, 1, 2)

        ' The column 3 format limits the copy count to 1-999.
        PrintComposer.Settings.CopyCount = SheetHelper.nXta_Get(XtaNum1, 1, 3)

        ''3)設定
        BillingLoader.Local.bPrnMono = SheetHelper.bXta_Get(XtaNum1, 1, 4)
        ' These flags go back into BillingLoader.Local, and aSrt_SetCon reads them from there, so
        ' the checkbox choices carry over to the next opening.
        BillingLoader.Local.bPrvCustom = SheetHelper.bXta_Get(XtaNum1, 1, 5)
        BillingLoader.Local.PrintChanged = SheetHelper.bXta_Get(XtaNum1, 1, 6)

        '4.フォームを閉じる
        Me.Close()

        ' Runs after Close and still reads PageRangeCheckBox. For this customer, a checked box
        ' opens screen z161 with pages 1-99 and bEnt cleared. IsExecuted is then replaced by bEnt,
        ' so output goes ahead only if that screen sets bEnt to True.
        If AppStartup.CustomerName = "obmetec" Then
            If PageRangeCheckBox.Checked = True Then
                AppConfig.Zone161Table.bEnt = False : AppConfig.Zone161Table.nPgeStt = 1 : AppConfig.Zone161Table.nPgeS = 99
                ScreenRouter.ShowScreen("z161", "")
                PrintComposer.Settings.IsExecuted = AppConfig.Zone161Table.bEnt
            Else
                AppConfig.Zone161Table.bEnt = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' aXta_IniStr is called again before each sheet's settings are written. That keeps KindSheet's
    ''' read-only mode 21 with row height 25 apart from XtaNum1's editable mode 11 with row height
    ''' 23.
    ''' </summary>
    Private Sub aPra_Prp()

        Dim nRow1 As Integer = 0

        '1.フォーム
        AppConfig.ApplyFormStyle(Me, OptionsPanel, True, z2FrmTtl)

        '種類 2017.05.11
        ''1)初期設定
        SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        SheetHelper.o0XtaT.nOprMod = 21 : SheetHelper.o0XtaT.bCelEdt = False

        SheetHelper.o0XtaT.bResizeCol = False : SheetHelper.o0XtaT.nScrBar = 0 : SheetHelper.o0XtaT.nBdrSty = 0

        SheetHelper.o0XtaT.nRowHei = 25 : SheetHelper.aXta_Ini(KindSheet)

        ''4)ヘッダー行
        For nRow1 = 1 To 5
            ' The colour groups line up with aPra_Nxt: rows 1-8 are regular kinds, while rows 10
            ' and 11 each get their own colour. Row 9 gets no colour call here.
            SheetHelper.aXta_Clr(KindSheet, 1, nRow1, Color.Black, Color.Lavender)
        Next

        ''5)詳細行
        For nRow1 = 6 To 8
            SheetHelper.aXta_Clr(KindSheet, 1, nRow1, Color.Black, Color.LavenderBlush)
        Next
        SheetHelper.aXta_Clr(KindSheet, 1, 10, Color.Black, Color.Honeydew)
        SheetHelper.aXta_Clr(KindSheet, 1, 11, Color.Black, Color.LightYellow)

        ''8)罫線
        KindSheet.ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.Red,
                                       GrapeCity.Win.ElTabelleSheet.BorderLineStyle.DotSmallDot)
        SheetHelper.aXta_GridLin(KindSheet)

        '番号 2017.05.11
        ''1)初期設定
        SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        SheetHelper.o0XtaT.nOprMod = 11 : SheetHelper.o0XtaT.bCelEdt = True : SheetHelper.o0XtaT.bResizeCol = False

        SheetHelper.o0XtaT.nScrBar = 0 : SheetHelper.o0XtaT.nBdrSty = 0 : SheetHelper.o0XtaT.nRowHei = 23 : SheetHelper.aXta_Ini(XtaNum1)

        ''2)詳細行
        SheetHelper.aXta_FmtNum(XtaNum1, 1, 1, True, True, 5, 0, 0D, 99999D, True, False, True, 1)
        SheetHelper.aXta_FmtNum(XtaNum1, 1, 2, True, True, 5, 0, 0D, 99999D, True, False, True, 1)
        SheetHelper.aXta_FmtNum(XtaNum1, 1, 3, True, True, 3, 0, 1D, 999D, True, False, True, 1)

        '2.ラベル
        BottomLabel.Text = "出力種類を選択し、印刷範囲を指定して、実行してください。"

        '3.ボタン
        MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' The checkbox is shown only for the same customer name that aPra_Nxt checks before
        ' opening z161.
        If AppStartup.CustomerName = "obmetec" Then
            PageRangeCheckBox.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Each time the form opens, resets the range and copies to their defaults but restores the
    ''' flags and highlight labels from saved state. The row is the cover form's tab index plus 1,
    ''' so tab 4 preselects row 5.
    ''' </summary>
    Private Sub aSrt_SetCon()

        Dim nRow1 As Integer = 0

        '1行目の情報
        nRow1 = ScreenRouter.CoverForm.DocumentTabs.SelectedIndex + 1

        '1.種類
        SheetHelper.aXta_Mve(KindSheet, 1, nRow1)

        '2.範囲
        SheetHelper.aXta_SetNum(XtaNum1, 1, 1, "0")
        ' Together with the 0 in column 1, this covers the whole range the column format accepts.
        SheetHelper.aXta_SetNum(XtaNum1, 1, 2, "99999")
        SheetHelper.aXta_SetNum(XtaNum1, 1, 3, "1")

        '3.設定
        SheetHelper.aXta_SetBol(XtaNum1, 1, 4, BillingLoader.Local.bPrnMono)
        SheetHelper.aXta_SetBol(XtaNum1, 1, 5, BillingLoader.Local.bPrvCustom)
        SheetHelper.aXta_SetBol(XtaNum1, 1, 6, BillingLoader.Local.PrintChanged)

        ' Leaves visible only the label for the last flow code saved by aPra_Nxt. Any other value,
        ' such as 0 before any output, hides no label here.
        Select Case PrintComposer.Settings.nKndFlw
            Case 11
                '印刷用
                PreviewHighlightLabel.Visible = False : PdfHighlightLabel.Visible = False
            Case 12
                'プレビュー用
                PrintHighlightLabel.Visible = False : PdfHighlightLabel.Visible = False
            Case 13
                PrintHighlightLabel.Visible = False : PreviewHighlightLabel.Visible = False
        End Select

    End Sub

End Class
