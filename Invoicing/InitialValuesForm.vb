' Lets the user edit the default settings that new documents pick up, using seven grid sheets and
' a mail-body text box spread over the SettingsTabs pages. Load hides the sheets and builds their
' layout (aIni_Prp, then aIni_Edi). Shown fills them from BillingLoader.Local and
' BillingLoader.Ini (aIni_SetCon), shows the first document column, and only then makes the sheets
' visible. Edits and button actions set the shared b2Chg flag. bIni_Sve reads every cell back
' through aIni_SetDat, writes the "lcl" and "ini" files, and restores the in-memory values when a
' write fails. FormClosing uses b2Chg to decide whether to save, stay open or simply close.
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

Public Class InitialValuesForm

    ''' <summary>
    ''' Caption passed to AppConfig.ApplyFormStyle in aIni_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "初期値設定"

    ''' <summary>
    ''' Minimum height and width, applied as MinimumSize(width, height) in aIni_Prp; keep the pair
    ''' in that order.
    ''' </summary>
    Private Const z2FrmMinHei As Integer = 600
    Private Const z2FrmMinWid As Integer = 820

    ' ----- 入力状況
    Private b2Chg As Boolean = False        'データを変更したらTrue

    ''' <summary>
    ''' Save-on-close gate. The dialog is given b2Chg and returns a choice: -1 means save first, so
    ''' the close goes ahead only if bIni_Sve returns True. 0 cancels the close outright. Any other
    ''' value lets the form close without saving.
    ''' </summary>
    Private Sub InitialValuesForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The second argument is the wording shown in the unload confirmation dialog.
        Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "保存")
            Case -1
                If Not bIni_Sve() Then
                    e.Cancel = True
                    Exit Sub
                End If
            ' Cancelling leaves b2Chg as it was, so a later close attempt asks again.
            Case 0
                e.Cancel = True
                Exit Sub
        End Select

        '----- クリア

        b2Chg = False

    End Sub

    ''' <summary>
    ''' Layout is built while the sheets are hidden. aIni_Prp formats the sheets first and aIni_Edi
    ''' hides rows and tabs afterwards, so the row hiding acts on sheets that aXta_Ini has already
    ''' set up. Data is not loaded here but in the Shown handler.
    ''' </summary>
    Private Sub InitialValuesForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        '----- 可視属性

        LocalSheet.Visible = False
        GroupSheet.Visible = False
        CompanySheet.Visible = False
        DocumentSheet.Visible = False
        XtaRow1.Visible = False
        CategorySheet.Visible = False
        MailSheet.Visible = False

        ' Called after all seven sheets are hidden and before any property or data setup.
        Call MessageDialogs.a_FrmHid(Me)

        '----- プロパティセット

        Call aIni_Prp()

        '----- コントロールセット

        Call aIni_Edi()

    End Sub

    ''' <summary>
    ''' Data fill and the first document-column choice come before the sheets are made visible, so
    ''' the user never sees empty or unformatted grids. Centering runs after the sheets are shown.
    ''' </summary>
    Private Sub InitialValuesForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        '----- 項目設定

        Call aIni_SetCon()

        '----- 初期表示セット

        Call aIni_BunTab(1)

        ' The sheets are shown again in the reverse of the order they were hidden in Load.
        MailSheet.Visible = True
        CategorySheet.Visible = True
        XtaRow1.Visible = True
        DocumentSheet.Visible = True
        CompanySheet.Visible = True
        GroupSheet.Visible = True
        LocalSheet.Visible = True

        ' Keyboard focus starts on the outer tab strip; SettingsTabs_KeyDown then moves it into
        ' the sheet of the current page.
        SettingsTabs.Focus()

        '----- フォーム中央セット

        Call MessageDialogs.a_FrmCtr(Me, False)

        '----- ローカル情報

        Call AppConfig.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    ''' <summary>
    ''' Routes through FormClosing, so the save prompt still applies.
    ''' </summary>
    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    Private Sub HelpButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click
        Call AppConfig.ShowHelpTopic(Me, "ini1")
    End Sub

    ''' <summary>
    ''' The save result is discarded here; on failure bIni_Sve has already restored the in-memory
    ''' settings and left b2Chg set.
    ''' </summary>
    Private Sub BtnSve1_Click(sender As System.Object, e As System.EventArgs) Handles BtnSve1.Click
        MessageDialogs.b0Dmy = bIni_Sve()
    End Sub

    ''' <summary>
    ''' The text box content is the mail body that aIni_SetCon loads from AppStartup.q1MlxBody and
    ''' aIni_SetDat writes back.
    ''' </summary>
    Private Sub TxtMal1_GotFocus(sender As Object, e As System.EventArgs) Handles TxtMal1.GotFocus
        Call MessageDialogs.a_TxtRev(TxtMal1)
    End Sub

    Private Sub TxtMal1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMal1.KeyDown
        Call MessageDialogs.a_TxtF02(TxtMal1, e)
    End Sub

    ''' <summary>
    ''' Any key press counts as a change, even one that leaves the text as it was.
    ''' </summary>
    Private Sub TxtMal1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMal1.KeyPress
        b2Chg = True
    End Sub

    ''' <summary>
    ''' Modified is False after the text is set from code, so the load in aIni_SetCon does not mark
    ''' the form as changed; only user edits do.
    ''' </summary>
    Private Sub TxtMal1_TextChanged(sender As Object, e As System.EventArgs) Handles TxtMal1.TextChanged
        If TxtMal1.Modified Then b2Chg = True
    End Sub

    ''' <summary>
    ''' Of the seven sheets, only DocumentSheet, CompanySheet and LocalSheet pass the update flag on
    ''' to a button routine; the other sheets only let the helper update b2Chg.
    ''' </summary>
    Private Sub DocumentSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DocumentSheet.CellNotify

        Dim b1UpdFlg As Boolean = False

        ' b1UpdFlg starts False and the button routine runs only if it is True after this call.
        Call SheetHelper.aXta_CelNtf(DocumentSheet, e, 1, b2Chg, b1UpdFlg, False)

        ' "bun" routes to aIni_BtnBun, which fills the clicked row of the column for the current
        ' document tab.
        If b1UpdFlg Then
            Call aIni_Btn("bun", e)
        End If

    End Sub

    Private Sub DocumentSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DocumentSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(DocumentSheet)
    End Sub

    Private Sub DocumentSheet_GotFocus(sender As Object, e As System.EventArgs) Handles DocumentSheet.GotFocus
        Call SheetHelper.aXta_GotFoc(DocumentSheet)
    End Sub

    Private Sub DocumentSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DocumentSheet.KeyDown
        Call SheetHelper.aXta_KeyDwn(DocumentSheet, e, 11, False, False)
    End Sub

    Private Sub DocumentSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DocumentSheet.KeyPress
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub DocumentSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DocumentSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(DocumentSheet, e)
    End Sub

    Private Sub DocumentSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DocumentSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(DocumentSheet)
    End Sub

    ''' <summary>
    ''' Same pattern as DocumentSheet; "cop" routes to the copy, paste and clear handling in
    ''' aIni_BtnCop.
    ''' </summary>
    Private Sub CompanySheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CompanySheet.CellNotify

        Dim b1UpdFlg As Boolean = False

        Call SheetHelper.aXta_CelNtf(CompanySheet, e, 1, b2Chg, b1UpdFlg, False)

        If b1UpdFlg Then
            Call aIni_Btn("cop", e)
        End If

    End Sub

    Private Sub CompanySheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CompanySheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(CompanySheet)
    End Sub

    Private Sub CompanySheet_GotFocus(sender As Object, e As System.EventArgs) Handles CompanySheet.GotFocus
        Call SheetHelper.aXta_GotFoc(CompanySheet)
    End Sub

    Private Sub CompanySheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CompanySheet.KeyDown
        Call SheetHelper.aXta_KeyDwn(CompanySheet, e, 11, False, False)
    End Sub

    Private Sub CompanySheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CompanySheet.KeyPress
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub CompanySheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CompanySheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(CompanySheet, e)
    End Sub

    Private Sub CompanySheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CompanySheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(CompanySheet)
    End Sub

    ''' <summary>
    ''' psUpdFlg is not read afterwards, so cell notifications on this sheet never lead to button
    ''' handling.
    ''' </summary>
    Private Sub CategorySheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CategorySheet.CellNotify
        Dim psUpdFlg As Boolean
        Call SheetHelper.aXta_CelNtf(CategorySheet, e, 1, b2Chg, psUpdFlg, False)
    End Sub

    Private Sub CategorySheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CategorySheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(CategorySheet)
    End Sub

    Private Sub CategorySheet_GotFocus(sender As Object, e As System.EventArgs) Handles CategorySheet.GotFocus
        Call SheetHelper.aXta_GotFoc(CategorySheet)
    End Sub

    Private Sub CategorySheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CategorySheet.KeyDown
        Call SheetHelper.aXta_KeyDwn(CategorySheet, e, 11, False, False)
    End Sub

    Private Sub CategorySheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CategorySheet.KeyPress
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub CategorySheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CategorySheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(CategorySheet, e)
    End Sub

    Private Sub CategorySheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CategorySheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(CategorySheet)
    End Sub

    Private Sub GroupSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles GroupSheet.CellNotify
        Dim psUpdFlg As Boolean
        Call SheetHelper.aXta_CelNtf(GroupSheet, e, 1, b2Chg, psUpdFlg, False)
    End Sub

    Private Sub GroupSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles GroupSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(GroupSheet)
    End Sub

    Private Sub GroupSheet_GotFocus(sender As Object, e As System.EventArgs) Handles GroupSheet.GotFocus
        Call SheetHelper.aXta_GotFoc(GroupSheet)
    End Sub

    Private Sub GroupSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GroupSheet.KeyDown
        Call SheetHelper.aXta_KeyDwn(GroupSheet, e, 11, False, False)
    End Sub

    Private Sub GroupSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GroupSheet.KeyPress
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub GroupSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GroupSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(GroupSheet, e)
    End Sub

    Private Sub GroupSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles GroupSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(GroupSheet)
    End Sub

    ''' <summary>
    ''' "lcl" routes to aIni_BtnLcl, which picks its action by the row header caption.
    ''' </summary>
    Private Sub LocalSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles LocalSheet.CellNotify

        Dim b1UpdFlg As Boolean = False

        Call SheetHelper.aXta_CelNtf(LocalSheet, e, 1, b2Chg, b1UpdFlg, False)

        If b1UpdFlg Then
            Call aIni_Btn("lcl", e)
        End If

    End Sub

    Private Sub LocalSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles LocalSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(LocalSheet)
    End Sub

    Private Sub LocalSheet_GotFocus(sender As Object, e As System.EventArgs) Handles LocalSheet.GotFocus
        Call SheetHelper.aXta_GotFoc(LocalSheet)
    End Sub

    Private Sub LocalSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LocalSheet.KeyDown
        Call SheetHelper.aXta_KeyDwn(LocalSheet, e, 11, False, False)
    End Sub

    Private Sub LocalSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles LocalSheet.KeyPress
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub LocalSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LocalSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(LocalSheet, e)
    End Sub

    Private Sub LocalSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles LocalSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(LocalSheet)
    End Sub

    Private Sub MailSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles MailSheet.CellNotify
        Dim psUpdFlg As Boolean
        Call SheetHelper.aXta_CelNtf(MailSheet, e, 1, b2Chg, psUpdFlg, False)
    End Sub

    Private Sub MailSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles MailSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(MailSheet)
    End Sub

    Private Sub MailSheet_GotFocus(sender As Object, e As System.EventArgs) Handles MailSheet.GotFocus
        Call SheetHelper.aXta_GotFoc(MailSheet)
    End Sub

    Private Sub MailSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MailSheet.KeyDown
        Call SheetHelper.aXta_KeyDwn(MailSheet, e, 11, False, False)
    End Sub

    Private Sub MailSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MailSheet.KeyPress

        Call SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub MailSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MailSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(MailSheet, e)
    End Sub

    Private Sub MailSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles MailSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(MailSheet)
    End Sub

    Private Sub XtaRow1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaRow1.CellNotify
        Dim psUpdFlg As Boolean
        Call SheetHelper.aXta_CelNtf(XtaRow1, e, 1, b2Chg, psUpdFlg, False)
    End Sub

    Private Sub XtaRow1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaRow1.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(XtaRow1)
    End Sub

    Private Sub XtaRow1_GotFocus(sender As Object, e As System.EventArgs) Handles XtaRow1.GotFocus
        Call SheetHelper.aXta_GotFoc(XtaRow1)
    End Sub

    Private Sub XtaRow1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaRow1.KeyDown
        Call SheetHelper.aXta_KeyDwn(XtaRow1, e, 11, False, False)
    End Sub

    Private Sub XtaRow1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles XtaRow1.KeyPress
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub XtaRow1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaRow1.KeyUp
        Call SheetHelper.aXta_KeyUpp(XtaRow1, e)
    End Sub

    Private Sub XtaRow1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaRow1.LeaveCell
        Call SheetHelper.aXta_LeaveCel(XtaRow1)
    End Sub

    ''' <summary>
    ''' Down arrow on the nested document tab strip moves into DocumentSheet, which is showing the
    ''' current tab's column.
    ''' </summary>
    Private Sub DocumentTabs_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DocumentTabs.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                DocumentSheet.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' SelectedIndex is zero-based and aIni_BunTab expects 1 to 9, so tab index 0 shows sheet
    ''' column 1.
    ''' </summary>
    Private Sub DocumentTabs_Selected(sender As Object, e As GrapeCity.Win.Containers.TabControlEventArgs) Handles DocumentTabs.Selected
        Call aIni_BunTab(DocumentTabs.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Down arrow moves focus into the sheet of the current settings page. The 1-based page number
    ''' maps to a sheet, except page 4, which holds the nested DocumentTabs strip, so focus stops
    ''' there first.
    ''' </summary>
    Private Sub SettingsTabs_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SettingsTabs.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                Select Case SettingsTabs.SelectedIndex + 1
                    Case 1
                        LocalSheet.Focus()
                    Case 2
                        GroupSheet.Focus()
                    Case 3
                        CompanySheet.Focus()
                    Case 4
                        DocumentTabs.Focus()
                    Case 5
                        XtaRow1.Focus()
                    Case 6
                        CategorySheet.Focus()
                    Case 7
                        MailSheet.Focus()
                End Select
        End Select

    End Sub

    '*********************************************************************************
    '    機能：      ボタン処理
    '    引数：      qKnd    - （I ) ボタン種類
    '                        "lcl"             ローカル
    '                        "cop"             自社情報
    '                        "bun"             印刷書類文
    '                e       - （I ) イベント情報
    '*********************************************************************************
    Private Sub aIni_Btn(ByVal qKnd As String, _
                         ByVal e As CellNotifyEventArgs)

        ' ElTabelleSheet positions are zero-based; the routines below take 1-based numbers. For
        ' example, a notify at Column 0, Row 3 arrives as column 1, row 4.
        Dim p1CntCol As Integer = 0
        Dim p1CntRow As Integer = 0

        p1CntCol = e.Position.Column + 1
        p1CntRow = e.Position.Row + 1

        ' An unknown kind string does nothing.
        Select Case qKnd

            Case "lcl"

                Call aIni_BtnLcl(p1CntRow)

            Case "cop"

                Call aIni_BtnCop(p1CntCol, p1CntRow)

            Case "bun"

                Call aIni_BtnBun(p1CntCol, p1CntRow)

        End Select

    End Sub

    '*********************************************************************************
    '    機能：      ボタン処理（印刷書類分）
    '    引数：      nCol        - （I ) 列
    '                nRow        - （I ) 行
    '*********************************************************************************
    Private Sub aIni_BtnBun(ByVal nCol As Integer, _
                            ByVal nRow As Integer)

        ' The target column comes from the selected document tab, not from nCol. This matches
        ' aIni_BunTab, which shows only that column: tab index 2 writes to column 3.
        Dim p1Bun1 As Integer = DocumentTabs.SelectedIndex + 1

        ' Master.Price is set to 1 before the shared master-selection routine runs; the result is
        ' read back from BillingLoader.Master afterwards.
        BillingLoader.Master.Price = 1
        Call AppConfig.ConfigureMaster("bun1", nCol, nRow, p1Bun1, "", "")
        ' bEnt False means nothing was chosen, so the sheet and b2Chg stay untouched.
        If BillingLoader.Master.bEnt = False Then Exit Sub

        Call SheetHelper.aXta_SetTxt(DocumentSheet, p1Bun1, nRow, BillingLoader.Master.qSel, 1)
        b2Chg = True

    End Sub

    '*********************************************************************************
    '    機能：      ボタン処理（自社情報分）
    '    引数：      nCol        - （I ) 列
    '                nRow        - （I ) 行
    '*********************************************************************************
    Private Sub aIni_BtnCop(ByVal nCol As Integer, _
                            ByVal nRow As Integer)

        ' Static, so the copied block outlives this call and stays available to a later paste in
        ' any column while this form instance lives. It starts empty, which the paste branch
        ' treats as "nothing copied yet".
        Static qClpTmp As String = ""
        ' Each company column holds 11 rows. Copy and paste cover rows 1 to 11, and clear covers
        ' rows 2 to 11.
        Dim n1ColBun As Integer = 11

        ' The action is picked by the caption of the button in the clicked cell, so these literals
        ' must match the captions exactly.
        Select Case SheetHelper.qXta_Btn(CompanySheet, nCol, nRow)

            Case "上記データをコピーする"

                ' Takes rows 1 to 11 of the clicked column only. The sheet and b2Chg are not
                ' changed, since copying edits nothing.
                qClpTmp = SheetHelper.qXta_Clp(CompanySheet, nCol, 1, nCol, n1ColBun, 1)
                ' StrConv with Wide turns the column number into full-width digits for the
                ' message, e.g. 3 becomes ３.
                MessageDialogs.q0Msg = StrConv(nCol.ToString, VbStrConv.Wide, 0) & "列の自社情報をコピーしました。" & vbCrLf & vbCrLf & _
                              "この後、自社情報貼り付けを実行してください。"
                MessageDialogs.q0Ttl = "■ 自社情報コピー ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)

            Case "コピーしたデータを貼り付ける"

                ' An empty buffer means no copy has happened since the form opened; the user is
                ' told so and nothing changes.
                Select Case qClpTmp
                    Case ""
                        MessageDialogs.q0Msg = "貼り付ける自社情報データがありません。" & vbCrLf & vbCrLf & _
                                      "まず先に、自社情報コピーを実行してください。"
                        MessageDialogs.q0Ttl = "■ 自社情報貼り付け ■"
                        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
                        Exit Sub
                    Case Else
                        MessageDialogs.q0Msg = StrConv(nCol.ToString, VbStrConv.Wide, 0) & "列に、次の自社情報を貼り付けます。" & vbCrLf & vbCrLf & _
                                  qClpTmp & vbCrLf & vbCrLf & _
                                  "よろしいですか？"
                        MessageDialogs.q0Ttl = "■ 自社情報貼り付け ■"
                        ' Only a return of 1 from the confirm box goes ahead; any other answer
                        ' leaves the column as it was.
                        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub

                        ' Writes the buffered text over rows 1 to 11 of the target column, row 1
                        ' included. The buffer is kept, so the same block can be pasted into more
                        ' columns.
                        Call SheetHelper.aXta_SetClpFlx(CompanySheet, nCol, 1, nCol, n1ColBun, qClpTmp, 1, False)

                        b2Chg = True
                End Select

            ' Clears from row 2 down, so row 1, which the message calls the style name, survives.
            Case "上記データをクリアする"

                MessageDialogs.q0Msg = "スタイル名以外の、自社情報をクリアします。" & vbCrLf & vbCrLf & _
                              "よろしいですか？"
                MessageDialogs.q0Ttl = "■ 自社情報クリア ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub

                Call SheetHelper.aXta_Cls(CompanySheet, nCol, 2, nCol, n1ColBun, False)

                b2Chg = True

        End Select

    End Sub

    '*********************************************************************************
    '    機能：      ボタン処理（ローカル分）
    '    引数：      nRow        - （I ) 行
    '*********************************************************************************
    Private Sub aIni_BtnLcl(ByVal nRow As Integer)

        ' Holds the folder path returned by the folder dialog; empty means the user picked
        ' nothing.
        Dim q1SelTmp As String = ""

        ' The action is picked by the row header caption rather than the row number, so hiding
        ' rows in aIni_Edi does not shift it. The captions must match these literals.
        Select Case LocalSheet.RowHeaders(nRow - 1).Caption

            Case "印刷書式"

                ' The selection state is shared application-wide, so it is reset before Kind and
                ' the current value are set.
                Call AppConfig.ResetSelection()

                AppConfig.Selection.Kind = "prf"
                ' The currently stored index is taken from the cell tag so the selection screen
                ' can start from it.
                AppConfig.Selection.Selection = SheetHelper.nXta_Tag(LocalSheet, 1, nRow)

                ' The "sel1" screen reads Kind and Selection and reports its result back through
                ' AppConfig.Selection.
                Call ScreenRouter.ShowScreen("sel1", "")
                ' If nothing was entered, the routine exits before the tag is rewritten and before
                ' b2Chg is set.
                If AppConfig.Selection.IsEntered = False Then Exit Sub

                ' Stores the chosen index in the cell tag and its display text in the cell, the
                ' same pair aIni_SetCon writes for rows 11 and 13.
                Call SheetHelper.aXta_SetTag(LocalSheet, 1, nRow, AppConfig.Selection.Selection, AppConfig.Selection.SelectionText)

            Case "自社情報"

                Call AppConfig.ResetSelection()

                AppConfig.Selection.Kind = "cop"
                AppConfig.Selection.Selection = SheetHelper.nXta_Tag(LocalSheet, 1, nRow)

                Call ScreenRouter.ShowScreen("sel1", "")

                If AppConfig.Selection.IsEntered = False Then Exit Sub

                Call SheetHelper.aXta_SetTag(LocalSheet, 1, nRow, AppConfig.Selection.Selection, AppConfig.Selection.SelectionText)

            Case "入出力ファイル基本フォルダ"

                MessageDialogs.q0Msg = "データを入出力（インポート／エクスポート）する 基本になるフォルダを指定してください。"

                ' The folder dialog starts from the path now in the cell.
                q1SelTmp = MessageDialogs.q_FolRef(MessageDialogs.q0Msg, SheetHelper.qXta_Get(LocalSheet, 1, nRow, 1, False), True)

                ' An empty result is taken as a cancel and leaves the cell unchanged.
                If q1SelTmp = "" Then Exit Sub

                Call SheetHelper.aXta_SetTxt(LocalSheet, 1, nRow, q1SelTmp, 1)

        End Select

        ' Runs after any case that finishes and also when no caption matches; the early exits
        ' above skip it.
        b2Chg = True

    End Sub

    '*********************************************************************************
    '    機能：      印刷書類文表示設定
    '    引数：      nTab    - （I ) タブ番号
    '*********************************************************************************
    Private Sub aIni_BunTab(ByVal nTab As Integer)

        ' nTab is expected in 1 to 9, one per document column; any other value hides all nine
        ' columns.
        Dim nCnt As Integer = 0

        With DocumentSheet

            ' Redraw is off while columns are toggled and the cell moves, then turned back on.
            .Redraw = False

            ' Shows only column nTab. For nTab = 4, column index 3 is shown and indexes 0 to 2 and
            ' 4 to 8 are hidden.
            For nCnt = 1 To 9
                Select Case nCnt
                    Case nTab
                        .Columns(nCnt - 1).Hidden = False
                    Case Else
                        .Columns(nCnt - 1).Hidden = True
                End Select
            Next

            ' Moves the active cell into the newly shown column and keeps the current row; the +1
            ' converts the zero-based row for the helper.
            Call SheetHelper.aXta_Mve(DocumentSheet, nTab, .ActivePosition.Row + 1)

            .Redraw = True

        End With

    End Sub


    '*********************************************************************************
    '    機能：      コントロールセット
    '*********************************************************************************
    Private Sub aIni_Edi()

        ' Row indexes below are zero-based, so .Rows(8) is sheet row 9 in the 1-based numbering
        ' used by aIni_SetCon and aIni_SetDat. Hidden rows are still read and saved by
        ' aIni_SetDat.
        Dim nCntRow As Integer = 0

        With SettingsTabs
            ' TabPages(5) is the sixth page, the category sheet; it is shown only when more than
            ' one category is configured.
            .TabPages(5).Visible = AppConfig.o1Max.nCtgS > 1
        End With

        With LocalSheet
            ' Sheet rows 9 and 10 (fraction kind and fraction money) are shown only when bFra is
            ' True.
            .Rows(8).Hidden = AppConfig.Features.bFra = False
            .Rows(9).Hidden = AppConfig.Features.bFra = False
            ' Sheet row 11 (profile selection) is hidden when only one profile exists.
            .Rows(10).Hidden = AppConfig.o1Max.nPrfS = 1
            .Rows(11).Hidden = AppConfig.Features.bSir = False
            ' Sheet row 13 (company selection) is hidden when only one company column exists.
            .Rows(12).Hidden = AppConfig.o1Max.nCopS = 1
            ' Sheet row 15 holds the added-row count and depends on bAamAdd; sheet row 14 is never
            ' hidden.
            .Rows(14).Hidden = AppConfig.Features.bAamAdd = False
            ' Sheet rows 16 and 17 are tied to bCost together.
            .Rows(15).Hidden = AppConfig.Features.bCost = False
            .Rows(16).Hidden = AppConfig.Features.bCost = False
            ' Sheet row 18 is the path field that aIni_PrpXta formats as text.
            .Rows(17).Hidden = AppConfig.Features.bNbx = False
            ' Sheet rows 19 and 20 are tied to bZipAdr together.
            .Rows(18).Hidden = AppConfig.Features.bZipAdr = False
            .Rows(19).Hidden = AppConfig.Features.bZipAdr = False
            ' Sheet row 24 is bChkUnique; sheet row 27 below is nCboBakAuto.
            .Rows(23).Hidden = AppConfig.Features.bUnique = False
            .Rows(26).Hidden = AppConfig.Features.bBakAuto = False
        End With

        With XtaRow1
            ' Rows 4 and 5 (qPrpSumM and qPrpSumL) are hidden when bSumS is False; the loop
            ' converts them to indexes 3 and 4.
            If AppConfig.Features.bSumS = False Then
                For nCntRow = 4 To 5
                    .Rows(nCntRow - 1).Hidden = True
                Next
            End If
            ' Index 7 is row 8, which holds both qPrpZap and the dRteZap rate in column 4; index 8
            ' is row 9 (qPrpKil).
            .Rows(7).Hidden = AppConfig.Features.bRowZap = False
            .Rows(8).Hidden = AppConfig.Features.bRowKil = False
        End With

        ' TabPages(6) is the seventh page, the mail sheet, matching case 7 in
        ' SettingsTabs_KeyDown.
        SettingsTabs.TabPages(6).Visible = AppConfig.Features.bMlx

    End Sub

    '*********************************************************************************
    '    機能：      プロパティセット
    '*********************************************************************************
    Private Sub aIni_Prp()

        ' MainContainer and the caption constant are passed to the shared form style routine
        ' before any sheet is formatted.
        Call AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        ' SettingsTabs fills the form, so resizing down to MinimumSize resizes the tabs with it.
        SettingsTabs.Dock = DockStyle.Fill

        Call aIni_PrpXta()

        BottomLabel.Text = "新規書類で有効になる初期値を設定できます。"

        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        With Me
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
        End With

    End Sub

    '*********************************************************************************
    '   機能　： Excelテーブル プロパティセット
    '*********************************************************************************
    Private Sub aIni_PrpXta()

        ' p1CntRow and p1CntCol are reused as loop counters below, sometimes over the other axis
        ' than their names suggest.
        Dim p1CntRow As Integer = 0
        Dim p1CntCol As Integer = 0

        '----- ローカル 環境設定

        With LocalSheet

            ' Every sheet block follows the same order: aXta_IniStr with the color table, then
            ' fields on the shared SheetHelper.o0XtaT, then aXta_Ini for that sheet. Fields set in
            ' one block are not repeated in blocks that do not need them, so keep each block's
            ' order intact.
            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = True
            SheetHelper.o0XtaT.bResizeCol = True
            SheetHelper.o0XtaT.nScrBar = 5
            SheetHelper.o0XtaT.nBdrSty = 2
            SheetHelper.o0XtaT.bNumDsp = True

            ' Only the LocalSheet block sets bNumDsp before aXta_Ini.
            Call SheetHelper.aXta_Ini(LocalSheet)
            ' Rows 18 and 23 of column 1 hold paths, formatted as text with 60 and 480 as the size
            ' argument.
            Call SheetHelper.aXta_FmtTxt(LocalSheet, 1, 18, False, 60, False)
            Call SheetHelper.aXta_FmtTxt(LocalSheet, 1, 23, False, 480, False)

            ' The digit count is the length of the maximum's text, so the field width follows the
            ' limit. For nJmpAas = 100 the field allows 3 digits in 1 to 100.
            Call SheetHelper.aXta_FmtNum(LocalSheet, 1, 1, False, False, AppConfig.o1Max.nJmpAas.ToString.Length, 0, 1, AppConfig.o1Max.nJmpAas, True, False, True, 1)
            Call SheetHelper.aXta_FmtNum(LocalSheet, 1, 2, False, False, AppConfig.o1Max.nJmpPrv.ToString.Length, 0, 1, AppConfig.o1Max.nJmpPrv, True, False, True, 1)
            ' Row 8 holds the tax rate: 2 integer digits and 1 decimal, limited to 0.1 to 99.9.
            Call SheetHelper.aXta_FmtNum(LocalSheet, 1, 8, True, False, 2, 1, MessageDialogs.j_Cchg("0.1"), MessageDialogs.j_Cchg("99.9"), False, True, True, 1)
            ' Row 14 is limited to nAamMin to nAamMax and row 15 to 0 to nAamAdd; both use 2
            ' digits.
            Call SheetHelper.aXta_FmtNum(LocalSheet, 1, 14, False, False, 2, 0, AppConfig.o1Max.nAamMin, AppConfig.o1Max.nAamMax, True, False, True, 1)
            Call SheetHelper.aXta_FmtNum(LocalSheet, 1, 15, True, False, 2, 0, 0, AppConfig.o1Max.nAamAdd, True, False, True, 1)

            ' Column 2 shows the allowed ranges as hints. They are built from the same limits as
            ' the formats above and must change with them.
            Call SheetHelper.aXta_SetTxt(LocalSheet, 2, 1, "（1～" & AppConfig.o1Max.nJmpAas.ToString & "）", 1)
            Call SheetHelper.aXta_SetTxt(LocalSheet, 2, 2, "（1～" & AppConfig.o1Max.nJmpPrv.ToString & "）", 1)
            Call SheetHelper.aXta_SetTxt(LocalSheet, 2, 14, "（" & AppConfig.o1Max.nAamMin.ToString & "～" & AppConfig.o1Max.nAamMax.ToString & "）", 1)
            Call SheetHelper.aXta_SetTxt(LocalSheet, 2, 15, "（0～" & AppConfig.o1Max.nAamAdd.ToString & "）", 1)

            .Focus()

        End With

        '----- グループ

        With GroupSheet

            ' GroupSheet has nGrpS rows in one read-only text column (bCelEdt False).
            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = False
            SheetHelper.o0XtaT.bResizeCol = True
            SheetHelper.o0XtaT.nScrBar = 5
            SheetHelper.o0XtaT.nBdrSty = 2
            ' nRowS and nColS come from the configured maxima, and the load and save ranges in
            ' aIni_SetCon and aIni_SetDat use the same maxima.
            SheetHelper.o0XtaT.nRowS = AppConfig.o1Max.nGrpS

            Call SheetHelper.aXta_Ini(GroupSheet)
            Call SheetHelper.aXta_FmtTxt(GroupSheet, 1, -1, True, 60, False)

            Call SheetHelper.aXta_RowClr(GroupSheet, AppStartup.EditColorSmoke, AppStartup.EditColorIvory)

        End With

        '----- 自社情報

        With CompanySheet

            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = True
            SheetHelper.o0XtaT.bResizeCol = True
            SheetHelper.o0XtaT.nScrBar = 5
            SheetHelper.o0XtaT.nBdrSty = 2
            ' One column per company style, nCopS in all; each column is the 11-row block that the
            ' copy, paste and clear buttons work on.
            SheetHelper.o0XtaT.nColS = AppConfig.o1Max.nCopS

            Call SheetHelper.aXta_Ini(CompanySheet)

            ' Despite the counter's name, this walks rows 1 to 11 and formats each as text.
            For p1CntCol = 1 To 11
                Call SheetHelper.aXta_FmtTxt(CompanySheet, -1, p1CntCol, True, 60, False)
            Next

            Call SheetHelper.aXta_ColHedNum(CompanySheet)

            ' Despite the counter's name, this walks every column and sets its width to 210.
            For p1CntRow = 1 To .MaxColumns
                .Columns(p1CntRow - 1).Width = 210
            Next

            Call SheetHelper.aXta_RowClr(CompanySheet, AppStartup.EditColorSmoke, AppStartup.EditColorIvory)

            ' Row 1, which the clear button keeps, gets its own foreground and background colors.
            Call SheetHelper.aXta_Clr(CompanySheet, -1, 1, Color.Black, Color.Lavender)

            ' Rows 12 to 14, the three rows below the 11-row data block, are given a height of 25.
            For p1CntCol = 12 To 14
                .Rows(p1CntCol - 1).Height = 25
            Next

        End With

        '----- 印刷書類文

        With DocumentSheet

            ' DocumentSheet has one column per document tab. Column resizing and scroll bars are
            ' off, since aIni_BunTab shows a single 600-wide column at a time.
            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = True
            SheetHelper.o0XtaT.bResizeCol = False
            SheetHelper.o0XtaT.nScrBar = 0
            SheetHelper.o0XtaT.nBdrSty = 2

            Call SheetHelper.aXta_Ini(DocumentSheet)

            ' Columns 1 to 9 are formatted as text, matching the nine columns that aIni_BunTab
            ' toggles and aIni_SetCon loads.
            For p1CntCol = 1 To 9
                Call SheetHelper.aXta_FmtTxt(DocumentSheet, p1CntCol, -1, True, 60, False)
                .Columns(p1CntCol - 1).Width = 600
            Next

            Call SheetHelper.aXta_RowClr(DocumentSheet, AppStartup.EditColorSmoke, AppStartup.EditColorIvory)
            ' Row 2 is colored like CompanySheet row 1; aIni_SetCon and aIni_SetDat load and save
            ' document text from row 2 to MaxRows.
            Call SheetHelper.aXta_Clr(DocumentSheet, -1, 2, Color.Black, Color.Lavender)

        End With

        '----- 行属性

        With XtaRow1

            ' XtaRow1 holds the row properties: text in column 2, one numeric rate in column 4 row
            ' 8, and a caption in column 1.
            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = True
            SheetHelper.o0XtaT.bResizeCol = True
            SheetHelper.o0XtaT.nScrBar = 5
            SheetHelper.o0XtaT.nBdrSty = 2

            Call SheetHelper.aXta_Ini(XtaRow1)
            Call SheetHelper.aXta_FmtTxt(XtaRow1, 2, -1, True, 60, False)

            ' Row 8, column 4 holds dRteZap: up to 6 integer digits and 2 decimals, between
            ' -999999 and 999999.
            Call SheetHelper.aXta_FmtNum(XtaRow1, 4, 8, True, False, 6, 2, MessageDialogs.j_Cchg("-999999"), MessageDialogs.j_Cchg("999999"), False, True, True, 1)

            ' Column 1 of each row gets its color and caption from the 1-based AppStartup tables,
            ' which need an entry for every row up to MaxRows. New Position takes the column
            ' first, then the zero-based row.
            For p1CntRow = 1 To .MaxRows
                .CellPosition = New Position(0, p1CntRow - 1)

                .CellBackColor = AppStartup.AamPropColorTable(p1CntRow)
                .CellText = AppStartup.AamPropTexts(p1CntRow)
            Next

        End With

        '----- カテゴリー

        With CategorySheet

            ' CategorySheet is read-only like GroupSheet and has nCtgS rows.
            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = False
            SheetHelper.o0XtaT.bResizeCol = True
            SheetHelper.o0XtaT.nScrBar = 5
            SheetHelper.o0XtaT.nBdrSty = 2
            SheetHelper.o0XtaT.nRowS = AppConfig.o1Max.nCtgS

            Call SheetHelper.aXta_Ini(CategorySheet)
            Call SheetHelper.aXta_FmtTxt(CategorySheet, 1, -1, True, 60, False)

            Call SheetHelper.aXta_RowClr(CategorySheet, AppStartup.EditColorSmoke, AppStartup.EditColorIvory)

        End With

        '----- メーラ

        With MailSheet

            ' MailSheet rows 4 and 9 are check values, so only the text rows are formatted below.
            Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))

            SheetHelper.o0XtaT.nOprMod = 11
            SheetHelper.o0XtaT.bCelEdt = True
            SheetHelper.o0XtaT.bResizeCol = False
            SheetHelper.o0XtaT.nScrBar = 0
            SheetHelper.o0XtaT.nBdrSty = 2

            Call SheetHelper.aXta_Ini(MailSheet)

            ' Row 1 (the address) gets 480 as its size argument; the other text rows get 60.
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 1, False, 480, False)
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 2, True, 60, False)
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 3, True, 60, False)
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 5, False, 60, False)
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 6, False, 60, False)
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 7, False, 60, False)
            ' Row 8 holds the mail password and is the only row formatted with the last argument
            ' True.
            Call SheetHelper.aXta_FmtTxt(MailSheet, 1, 8, False, 60, True)

        End With

    End Sub

    '*********************************************************************************
    '   機能　： 表示データセット
    '*********************************************************************************
    Private Sub aIni_SetCon()

        '----- ローカル情報

        MessageDialogs.b0Evt = False

        '----- 変数宣言

        Dim q1Prf As String = ""
        ' q1Prf and q1Cop are display names for the stored profile and company indexes; they stay
        ' empty if the lookup fails.
        Dim q1Cop As String = ""

        ' The same 11-row company block size used by the button handlers.
        Dim n1ColBun As Integer = 11

        '----- 情報取得

        Try
            ' A failed lookup, e.g. an index beyond CompanyStyles, is swallowed. If the profile
            ' lookup throws, the company lookup is skipped too and both names stay empty, but the
            ' form still loads.
            q1Prf = AppConfig.GetProfileName(BillingLoader.Local.SelectedProfileIndex)
            q1Cop = AppConfig.CompanyStyles(BillingLoader.Local.SelectedCopyIndex).qStl
        Catch ex As Exception

        End Try

        '----- セット

        Call SheetHelper.aXta_SetNum(LocalSheet, 1, 1, BillingLoader.Local.JumpTargetAas.ToString)
        ' LocalSheet column 1, rows 1 to 29, mirror the field list in aIni_SetDat. Any change to
        ' the row order must be made in both methods and in aIni_Edi.
        Call SheetHelper.aXta_SetNum(LocalSheet, 1, 2, BillingLoader.Local.JumpTargetPrev.ToString)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 3, BillingLoader.Local.StartAaxIndex)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 4, BillingLoader.Local.FindImeEnabled)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 5, BillingLoader.Local.EraseEnabled)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 6, BillingLoader.Local.TaxKindIndex)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 7, BillingLoader.Local.TaxFractionIndex)
        Call SheetHelper.aXta_SetNum(LocalSheet, 1, 8, BillingLoader.Local.TaxRate.ToString)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 9, BillingLoader.Local.FractionKindIndex)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 10, BillingLoader.Local.FractionMoneyIndex)
        ' Rows 11 and 13 store the index as the cell tag and the name as its text; aIni_BtnLcl and
        ' aIni_SetDat read the tag.
        Call SheetHelper.aXta_SetTag(LocalSheet, 1, 11, BillingLoader.Local.SelectedProfileIndex, q1Prf)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 12, BillingLoader.Local.SirCopyEnabled)
        Call SheetHelper.aXta_SetTag(LocalSheet, 1, 13, BillingLoader.Local.SelectedCopyIndex, q1Cop)
        Call SheetHelper.aXta_SetNum(LocalSheet, 1, 14, BillingLoader.Local.nAamRowS.ToString)
        Call SheetHelper.aXta_SetNum(LocalSheet, 1, 15, BillingLoader.Local.nAamAddS.ToString)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 16, BillingLoader.Local.bChkNebGen)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 17, BillingLoader.Local.NebAraEnabled)
        Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 18, BillingLoader.Local.NbxIniPath, 1)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 19, BillingLoader.Local.bChkZipPrf)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 20, BillingLoader.Local.bChkZipWid)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 21, BillingLoader.Local.bChkAamTab)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 22, BillingLoader.Local.AamEntryEnabled)
        Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 23, BillingLoader.Local.FolderPath, 1)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 24, BillingLoader.Local.bChkUnique)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 25, BillingLoader.Local.DialogFinished)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 26, BillingLoader.Local.nCboCptFra)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 27, BillingLoader.Local.nCboBakAuto)
        Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 28, BillingLoader.Local.ConnectionBackupIndex)
        Call SheetHelper.aXta_SetBol(LocalSheet, 1, 29, BillingLoader.Local.AraRateEnabled)

        '----- セット

        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 1, BillingLoader.Local.MailAddress, 1)
        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 2, BillingLoader.Local.MailName, 1)
        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 3, BillingLoader.Local.MailTitle, 1)
        Call SheetHelper.aXta_SetBol(MailSheet, 1, 4, BillingLoader.Local.MailNameEnabled)
        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 5, BillingLoader.Local.MailSmtpHost, 1)
        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 6, BillingLoader.Local.qMlxPort, 1)
        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 7, BillingLoader.Local.MailUser, 1)
        Call SheetHelper.aXta_SetTxt(MailSheet, 1, 8, BillingLoader.Local.MailPassword, 1)
        Call SheetHelper.aXta_SetBol(MailSheet, 1, 9, BillingLoader.Local.MailBccEnabled)

        '----- 共有情報

        Call SheetHelper.aXta_SetClpFlx(GroupSheet, 1, 1, 1, AppConfig.o1Max.nGrpS, BillingLoader.Ini.qClpGrp, 1, False)
        ' Company text fills columns 1 to nCopS and rows 1 to 11.
        Call SheetHelper.aXta_SetClpFlx(CompanySheet, 1, 1, AppConfig.o1Max.nCopS, n1ColBun, BillingLoader.Ini.qClpCop, 1, False)
        ' Document text fills columns 1 to 9 and rows 2 to MaxRows, the same range aIni_SetDat
        ' saves.
        Call SheetHelper.aXta_SetClpFlx(DocumentSheet, 1, 2, 9, DocumentSheet.MaxRows, BillingLoader.Ini.qClpBun, 1, False)
        ' Row 7 of XtaRow1 is never loaded, and aIni_SetDat never saves it either.
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 1, BillingLoader.Ini.qPrpNor, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 2, BillingLoader.Ini.qPrpNeb, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 3, BillingLoader.Ini.qPrpSumS, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 4, BillingLoader.Ini.qPrpSumM, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 5, BillingLoader.Ini.qPrpSumL, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 6, BillingLoader.Ini.qPrpMmo, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 8, BillingLoader.Ini.qPrpZap, 1)
        Call SheetHelper.aXta_SetTxt(XtaRow1, 2, 9, BillingLoader.Ini.qPrpKil, 1)
        ' The numeric rate goes into column 4 of row 8, the cell formatted for dRteZap in
        ' aIni_PrpXta.
        Call SheetHelper.aXta_SetNum(XtaRow1, 4, 8, BillingLoader.Ini.dRteZap.ToString)
        Call SheetHelper.aXta_SetClpFlx(CategorySheet, 1, 1, 1, AppConfig.o1Max.nCtgS, BillingLoader.Ini.qClpCtg, 1, False)

        ' Setting Text from code does not mark the box Modified, so this does not set b2Chg.
        TxtMal1.Text = AppStartup.q1MlxBody

        '----- セット
        If AppStartup.CustomerName = "見本物産有限会社" Then
            ' For one fixed customer name, the tax kind is forced to 2 in memory and shown in row
            ' 6. The next save writes it to file, since aIni_SetDat reads row 6. b2Chg stays
            ' False.
            BillingLoader.Local.TaxKindIndex = 2
            Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 6, BillingLoader.Local.TaxKindIndex)

            ' Position(0, 5) is column 1, row 6, the tax-kind cell, which is then disabled so it
            ' cannot be edited.
            LocalSheet.CellPosition = New Position(0, 5)
            LocalSheet.CellEnabled = False
        End If

        ' b0Evt is held False for the whole fill above and set True again only here.
        MessageDialogs.b0Evt = True

    End Sub

    '*********************************************************************************
    '    機能：     設定データセット
    '*********************************************************************************
    Private Sub aIni_SetDat()

        ' Company block size; must equal n1ColBun in aIni_SetCon and aIni_BtnCop.
        Dim nColBun As Integer = 11

        ' The edited values are built in LocalTableOne and IniTableOne starting from the current
        ' Local and Ini, so fields this form does not edit carry over. bIni_Sve then swaps them
        ' in.
        BillingLoader.LocalTableOne = BillingLoader.Local
        BillingLoader.IniTableOne = BillingLoader.Ini

        With BillingLoader.LocalTableOne
            ' Reads back the same 29 LocalSheet rows that aIni_SetCon wrote, including rows hidden
            ' by aIni_Edi.
            .JumpTargetAas = SheetHelper.nXta_Get(LocalSheet, 1, 1)
            .JumpTargetPrev = SheetHelper.nXta_Get(LocalSheet, 1, 2)
            .StartAaxIndex = SheetHelper.nXta_Cbo(LocalSheet, 1, 3)
            .FindImeEnabled = SheetHelper.bXta_Get(LocalSheet, 1, 4)
            .EraseEnabled = SheetHelper.bXta_Get(LocalSheet, 1, 5)
            .TaxKindIndex = SheetHelper.nXta_Cbo(LocalSheet, 1, 6)
            .TaxFractionIndex = SheetHelper.nXta_Cbo(LocalSheet, 1, 7)
            .TaxRate = SheetHelper.dXta_Get(LocalSheet, 1, 8)
            .FractionKindIndex = SheetHelper.nXta_Cbo(LocalSheet, 1, 9)
            .FractionMoneyIndex = SheetHelper.nXta_Cbo(LocalSheet, 1, 10)
            ' Rows 11 and 13 are read from the cell tag, the index that aIni_BtnLcl or aIni_SetCon
            ' stored there.
            .SelectedProfileIndex = SheetHelper.nXta_Tag(LocalSheet, 1, 11)
            .SirCopyEnabled = SheetHelper.bXta_Get(LocalSheet, 1, 12)
            .SelectedCopyIndex = SheetHelper.nXta_Tag(LocalSheet, 1, 13)
            .nAamRowS = SheetHelper.nXta_Get(LocalSheet, 1, 14)
            .nAamAddS = SheetHelper.nXta_Get(LocalSheet, 1, 15)
            .bChkNebGen = SheetHelper.bXta_Get(LocalSheet, 1, 16)
            .NebAraEnabled = SheetHelper.bXta_Get(LocalSheet, 1, 17)
            .NbxIniPath = SheetHelper.qXta_Get(LocalSheet, 1, 18, 1, False)
            .bChkZipPrf = SheetHelper.bXta_Get(LocalSheet, 1, 19)
            .bChkZipWid = SheetHelper.bXta_Get(LocalSheet, 1, 20)
            .bChkAamTab = SheetHelper.bXta_Get(LocalSheet, 1, 21)
            .AamEntryEnabled = SheetHelper.bXta_Get(LocalSheet, 1, 22)
            .FolderPath = SheetHelper.qXta_Get(LocalSheet, 1, 23, 1, False)
            .bChkUnique = SheetHelper.bXta_Get(LocalSheet, 1, 24)
            .DialogFinished = SheetHelper.bXta_Get(LocalSheet, 1, 25)
            .nCboCptFra = SheetHelper.nXta_Cbo(LocalSheet, 1, 26)
            .nCboBakAuto = SheetHelper.nXta_Cbo(LocalSheet, 1, 27)
            .ConnectionBackupIndex = SheetHelper.nXta_Cbo(LocalSheet, 1, 28)
            .AraRateEnabled = SheetHelper.bXta_Get(LocalSheet, 1, 29)

            '----- 更新

            .MailAddress = SheetHelper.qXta_Get(MailSheet, 1, 1, 1, False)
            ' MailSheet rows 1 to 9 are read in the same order they were loaded.
            .MailName = SheetHelper.qXta_Get(MailSheet, 1, 2, 1, False)
            .MailTitle = SheetHelper.qXta_Get(MailSheet, 1, 3, 1, False)
            .MailNameEnabled = SheetHelper.bXta_Get(MailSheet, 1, 4)
            .MailSmtpHost = SheetHelper.qXta_Get(MailSheet, 1, 5, 1, False)
            .qMlxPort = SheetHelper.qXta_Get(MailSheet, 1, 6, 1, False)
            .MailUser = SheetHelper.qXta_Get(MailSheet, 1, 7, 1, False)
            .MailPassword = SheetHelper.qXta_Get(MailSheet, 1, 8, 1, False)
            .MailBccEnabled = SheetHelper.bXta_Get(MailSheet, 1, 9)
        End With

        With BillingLoader.IniTableOne
            ' Group, company, document and category sheets are saved as single text blocks over
            ' the same ranges aIni_SetCon filled.
            .qClpGrp = SheetHelper.qXta_Clp(GroupSheet, 1, 1, 1, AppConfig.o1Max.nGrpS, 1)
            .qClpCop = SheetHelper.qXta_Clp(CompanySheet, 1, 1, AppConfig.o1Max.nCopS, nColBun, 1)
            .qClpBun = SheetHelper.qXta_Clp(DocumentSheet, 1, 2, 9, DocumentSheet.MaxRows, 1)
            ' Row properties are read from column 2, rows 1 to 6, 8 and 9; row 7 is skipped as on
            ' load.
            .qPrpNor = SheetHelper.qXta_Get(XtaRow1, 2, 1, 2, False)
            .qPrpNeb = SheetHelper.qXta_Get(XtaRow1, 2, 2, 2, False)
            .qPrpSumS = SheetHelper.qXta_Get(XtaRow1, 2, 3, 2, False)
            .qPrpSumM = SheetHelper.qXta_Get(XtaRow1, 2, 4, 2, False)
            .qPrpSumL = SheetHelper.qXta_Get(XtaRow1, 2, 5, 2, False)
            .qPrpMmo = SheetHelper.qXta_Get(XtaRow1, 2, 6, 2, False)
            .qPrpZap = SheetHelper.qXta_Get(XtaRow1, 2, 8, 2, False)
            .qPrpKil = SheetHelper.qXta_Get(XtaRow1, 2, 9, 2, False)
            ' The rate cell is column 4, row 8 of XtaRow1.
            .dRteZap = SheetHelper.dXta_Get(XtaRow1, 4, 8)
            .qClpCtg = SheetHelper.qXta_Clp(CategorySheet, 1, 1, 1, AppConfig.o1Max.nCtgS, 1)

        End With

        ' Trailing whitespace and blank lines are dropped from the mail body before it is stored.
        AppStartup.q1MlxBody = TxtMal1.Text.TrimEnd

    End Sub

    '*********************************************************************************
    '    機能：      保存
    '    返値：      True    - （  ) 保存成功
    '                False   - （  ) 保存失敗
    '*********************************************************************************
    Private Function bIni_Sve() As Boolean

        ' Stays False unless both files are written; every early exit returns False.
        bIni_Sve = False

        '----- 更新用設定

        Call aIni_SetDat()

        '----- ローカル情報

        BillingLoader.LocalTableTwo = BillingLoader.Local
        ' Local is backed up in LocalTableTwo before the edited values replace it, so a failed
        ' write can put the old values back.
        BillingLoader.Local = BillingLoader.LocalTableOne

        '----- ローカル設定更新

        If BillingLoader.SaveFile("lcl", "") = False Then
            ' On a failed local write, Ini has not been touched yet and b2Chg stays True.
            BillingLoader.Local = BillingLoader.LocalTableTwo
            Exit Function
        End If

        '----- 共通情報ファイル更新

        BillingLoader.IniTableTwo = BillingLoader.Ini
        ' Ini is replaced only after the local file was written. If this write fails, only Ini is
        ' restored: Local keeps the new values already written to the "lcl" file.
        BillingLoader.Ini = BillingLoader.IniTableOne

        If BillingLoader.SaveFile("ini", "") = False Then
            ' Restores the previous shared settings; the function still returns False, so
            ' FormClosing cancels the close.
            BillingLoader.Ini = BillingLoader.IniTableTwo
            Exit Function
        End If

        '----- クリア

        Call AppConfig.aZzc_ClpDiv()
        ' After both writes succeed, dependent state elsewhere is refreshed, including the group
        ' label on the start form taken from GroupNames at the current group index.
        ScreenRouter.StartForm.GroupLabel.Text = AppStartup.GroupNames(AppConfig.o1App.nGrpNow)
        Call AppConfig.ConfigureKeyboard()

        ' Cleared only after both writes succeed, so a failed save keeps the close prompt active.
        b2Chg = False

        '----- 保存されました
        If BillingLoader.Local.DialogFinished Then
            ' The confirmation appears only when the newly saved DialogFinished value is True.
            MessageDialogs.q0Msg = "保存しました。"
            MessageDialogs.q0Ttl = "■ ファイル保存 ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
        End If

        '----- 返値セット

        bIni_Sve = True

    End Function

End Class
