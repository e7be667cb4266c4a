' Runs a mail composer window that sends a message built from the cover form's customer data and
' local mail settings. Load captures the cover form's PDF path and formats the hidden
' MessageSheet, then Shown fills it and the body text box before revealing it, so formatting must
' happen before filling. The sheet's column 1 holds one field per row: recipient, Bcc, sender
' address, name, subject, file paths in rows 7 to 9, and SMTP host, port, user and password in
' rows 10 to 13. bMlx_Send reads those rows back, sends with retry, and is reached from both the
' send button and the close prompt.
Imports GrapeCity.Win.ElTabelleSheet

Public Partial Class MailForm

    Const z2FrmTtl As String = "独自メーラ"

    ''' <summary>
    ''' Unsent-edit flag: set by typing in TxtMal1, passed to the sheet helpers, and cleared after a
    ''' successful send or once closing goes ahead.
    ''' </summary>
    Dim b2Chg As Boolean = False
    ''' <summary>
    ''' PDF path copied from the cover form when the form loads; aMlx_SetCon later writes it into
    ''' sheet row 7.
    ''' </summary>
    Dim q2Pdf As String = ""

#Region "フォームイベント"

    ''' <summary>
    ''' n_UnloadCnf gets the edit flag: -1 tries to send and keeps the form open if that fails, 0
    ''' cancels the close, and any other value closes without sending.
    ''' </summary>
    Private Sub MailForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Select Case My.Forms.ErrorDialogs.n_UnloadCnf(b2Chg, "送信")
            Case -1
                If Not (bMlx_Send()) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Case 0
                e.Cancel = True
                Exit Sub
        End Select

        '編集フラグクリア
        Me.b2Chg = False

    End Sub

    ''' <summary>
    ''' The sheet stays hidden here and is formatted by aMlx_Prp; its contents are filled only in
    ''' Shown.
    ''' </summary>
    Private Sub MailForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MessageSheet.Visible = False

        q2Pdf = ScreenRouter.CoverForm.PdfAttachmentBox.Text

        'ボタン 非表示
        MessageDialogs.a_FrmHid(Me)

        '項目表示
        aMlx_Prp()

    End Sub

    ''' <summary>
    ''' Fills the sheet and body first, then shows and focuses the sheet, so the empty formatted
    ''' grid is never visible.
    ''' </summary>
    Private Sub MailForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.aMlx_SetCon()
        With MessageSheet
            .Visible = True
            .Focus()
        End With

        'ボタンイベントからコントロールへ遷移防止の為にShownでフォーカスセット
        MessageDialogs.a_FrmCtr(Me, False)

        'ダイアログ開始表示
        AppConfig.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

#End Region

#Region "ボタンイベント"

    '取消
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    'ヘルプ
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Call AppConfig.ShowHelpTopic(Me, "mlx1")
    End Sub

    '送信
    Private Sub BtnSnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSnd1.Click

        ' The form closes only when sending succeeds; a declined confirmation or an abandoned
        ' retry leaves it open with its contents.
        If bMlx_Send() Then
            Me.Close()
        End If

    End Sub

#End Region

#Region "テキストボックスイベント"

    Private Sub TxtMal1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMal1.GotFocus
        MessageDialogs.a_TxtRev(TxtMal1)
    End Sub

    Private Sub TxtMal1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMal1.KeyDown
        MessageDialogs.a_TxtF02(TxtMal1, e)
    End Sub

    Private Sub TxtMal1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMal1.KeyPress
        Me.b2Chg = True
    End Sub

#End Region

#Region "スプレッドイベント"

    Private Sub MessageSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles MessageSheet.CellNotify

        Dim b2Btn1 As Boolean = False
        Dim b2Btn2 As Boolean = False
        Dim b2Btn3 As Boolean = False

        ' The helper reports through b2Chg and b2Btn1; only a button press in b2Btn1 opens the
        ' file picker, and b2Btn2 and b2Btn3 are not acted on here.
        Call SheetHelper.aXta_CelNtf(MessageSheet, e, 1, b2Chg, b2Btn1, b2Btn3)

        If b2Btn1 Then
            Call aMlx_Btn(e)
        End If

    End Sub

    Private Sub MessageSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles MessageSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(MessageSheet)
    End Sub

    Private Sub MessageSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MessageSheet.GotFocus
        Call SheetHelper.aXta_GotFoc(MessageSheet)
    End Sub

    Private Sub MessageSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MessageSheet.KeyDown

        Dim b2Ok1 As Boolean = False
        Dim b2Ok2 As Boolean = False

        Call SheetHelper.aXta_KeyDwn(MessageSheet, e, 11, b2Ok1, b2Ok2)

    End Sub

    Private Sub MessageSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MessageSheet.KeyPress

        Dim b2Ok As Boolean = False

        Call SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub MessageSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MessageSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(MessageSheet, e)
    End Sub

    Private Sub MessageSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles MessageSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(MessageSheet)
    End Sub

#End Region

#Region "PDFボタン"

    Private Sub aMlx_Btn(ByVal e As CellNotifyEventArgs)

        Dim n2Row As Integer = 0
        Dim n2Col As Integer = 0
        Dim n2Eda As Integer = 0
        Dim q2Svr As String = ""
        Dim q2Dir As String = ""
        Dim q2Fil As String = ""
        Dim q2Pth As String = ""

        ' The event position is 0-based, while SheetHelper rows are 1-based, so row index 6 here
        ' is sheet row 7.
        With e.Position
            n2Row = .Row + 1
            n2Col = .Column + 1
        End With
        ' The cell's current path is split into server and directory so the file dialog opens
        ' there.
        q2Pth = SheetHelper.qXta_Get(MessageSheet, 1, n2Row, 1, False)

        '変換
        MessageDialogs.b0Dmy = MessageDialogs.b_FilDiv(q2Pth, q2Svr, q2Dir, "", "", n2Eda, q2Fil)
        ' If the dialog returns False the cell keeps its old path; otherwise the chosen path
        ' replaces it.
        If Not MessageDialogs.b_DiaFilOpn(31, q2Svr, q2Dir, "", q2Pth) Then
            Exit Sub
        Else
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, n2Row, q2Pth, 1)
        End If

    End Sub

#End Region

#Region "内部プロシージャ"

    Private Sub aMlx_Prp()

        Dim n2HW As Integer = 0
        Dim n2Row As Integer = 0

        'ヘッダ等
        AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        ' The shared option object o0XtaT is set after aXta_IniStr and before aXta_Ini, which
        ' applies these options to MessageSheet.
        Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        With SheetHelper.o0XtaT
            .nOprMod = 11 '入力モード
            .bCelEdt = True 'セル編集 可
            .bResizeCol = False '列サイズ変更 不可
            .nScrBar = 0 'スクロールバー不要
            .nBdrSty = 0 '罫線有
        End With
        Call SheetHelper.aXta_Ini(MessageSheet) 'スプレッド

        '空白列＆列幅
        Call SheetHelper.aXta_FmtTxt(MessageSheet, 1, 5, True, 0, False)
        Call SheetHelper.aXta_FmtTxt(MessageSheet, 1, 6, True, 0, False)
        Call SheetHelper.aXta_FmtTxt(MessageSheet, 1, 13, False, 0, True)

        '背景色
        For n2Row = 4 To 6
            Call SheetHelper.aXta_Clr(MessageSheet, 1, n2Row, Color.Black, Color.Lavender)
        Next n2Row
        For n2Row = 10 To 13
            Call SheetHelper.aXta_Clr(MessageSheet, 1, n2Row, Color.Black, Color.LavenderBlush)
        Next n2Row

        'ボタン表示
        BottomLabel.Text = "メールを送信できます。（送信履歴は残りません）"

        'ツールチップ
        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        'ウインドウサイズ変更
        Call MessageDialogs.a_SizScreen(1, 0, n2HW)
        With Me
            ' The height is 95 percent of the value a_SizScreen returns in n2HW; for example 800
            ' gives 760.
            .Height = CInt(n2HW * 0.95)
        End With

    End Sub

    ''' <summary>
    ''' Fills the sheet and body text with the shared event flag b0Evt off, so handlers that check
    ''' it do not treat these writes as user edits.
    ''' </summary>
    Private Sub aMlx_SetCon()

        'イベントOFF
        MessageDialogs.b0Evt = False

        'スプレッドへの内容保存
        Dim b2Sch1 As Boolean = False
        Dim n2Row As Integer = 0
        Dim q2Bcc As String = ""
        Dim q2Prn As String = ""

        With ScreenRouter.CoverForm

            Dim FilterFrm As FormatSettingsForm = ScreenRouter.FormatForm

            ' Flag read from row 12 of the format form's GeneralSheet; it picks which suffix set
            ' follows each name in the body.
            b2Sch1 = SheetHelper.bXta_Get(FilterFrm.GeneralSheet, 1, 12)

        End With
        With ScreenRouter.CoverForm

            ' Row 1, the recipient, comes from row 10 of the cover form's CustomerSheet.
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 1, SheetHelper.qXta_Get(.CustomerSheet, 1, 10, 1, False), 1)

            '送信元
            If BillingLoader.Local.MailBccEnabled Then
                ' Row 3 gets the sender's own address only when MailBccEnabled is set; otherwise
                ' it is left as formatted.
                Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 3, BillingLoader.Local.MailAddress, 1) 'Bcc
            End If
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 4, BillingLoader.Local.MailAddress, 1) 'アドレス
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 5, BillingLoader.Local.MailName, 1) '名前

            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 6, BillingLoader.Local.MailTitle, 1) 'タイトル

            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 10, BillingLoader.Local.MailSmtpHost, 1) 'SMTP
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 11, BillingLoader.Local.qMlxPort, 1) 'PORT
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 12, BillingLoader.Local.MailUser, 1) 'User
            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 13, BillingLoader.Local.MailPassword, 1) 'Pass

            Call SheetHelper.aXta_SetTxt(MessageSheet, 1, 7, q2Pdf, 1) 'PDF

            'マスターから転記
            If BillingLoader.Local.MailNameEnabled Then

                With ScreenRouter.CoverForm
                    ' Names in CustomerSheet rows 6 to 8 become greeting lines, one per non-blank
                    ' row, in row order; blank rows add nothing.
                    For n2Row = 6 To 8
                        q2Prn = SheetHelper.qXta_Get(.CustomerSheet, 1, n2Row, 1, False)
                        If Not q2Prn.TrimEnd = "" Then
                            ' The GeneralSheet row 12 flag picks the Cop suffix set over the Per
                            ' set. For example, only row 6 = "A" with the flag set gives "A" &
                            ' PrintCopy1 & CrLf, then a blank line, then q1MlxBody.
                            If b2Sch1 Then
                                Select Case n2Row
                                    Case 6
                                        q2Bcc &= q2Prn & BillingLoader.Local.PrintCopy1 & vbCrLf
                                    Case 7
                                        q2Bcc &= q2Prn & BillingLoader.Local.PrintCopy2 & vbCrLf
                                    Case 8
                                        q2Bcc &= q2Prn & BillingLoader.Local.PrintCopy3 & vbCrLf
                                End Select
                            Else
                                Select Case n2Row
                                    Case 6
                                        q2Bcc &= q2Prn & BillingLoader.Local.PrintPerson1 & vbCrLf
                                    Case 7
                                        q2Bcc &= q2Prn & BillingLoader.Local.PrintPerson2 & vbCrLf
                                    Case 8
                                        q2Bcc &= q2Prn & BillingLoader.Local.PrintPerson3 & vbCrLf
                                End Select
                            End If
                        End If
                    Next n2Row
                    ' A blank line follows the name lines only when at least one was added, so the
                    ' body is not preceded by an empty line.
                    If Not q2Bcc = "" Then '宛先があれば
                        q2Bcc &= vbCrLf
                    End If
                End With
            End If

            ' The stored body from AppStartup is always appended, so with no names or with
            ' MailNameEnabled off it is the whole text.
            q2Bcc &= AppStartup.q1MlxBody
            TxtMal1.Text = q2Bcc

        End With

        'イベントON
        MessageDialogs.b0Evt = True

    End Sub

    ''' <summary>
    ''' Asks for confirmation, collects the sheet fields, and calls b_MailSend until it succeeds or
    ''' the user stops retrying. Returns True only on a completed send; every other path jumps to
    ''' MailSendErr with False.
    ''' </summary>
    Private Function bMlx_Send() As Boolean

        '戻り：True（正常）

        bMlx_Send = False

        Dim n2Err As Integer = 0
        Dim nreCnt As Integer = 0
        Dim n2Row As Integer = 0
        Dim n2MaxRow As Integer
        Dim q2Dmy As String = ""
        Dim q2New As String = ""
        n2MaxRow = MessageSheet.MaxRows
        ' q2Atc is indexed by sheet row number, and the send call reads up to index 13, so the
        ' sheet needs at least 12 rows for that index to exist.
        Dim q2Atc(n2MaxRow + 1) As String
        ' Indexes 1 to 3 receive the non-blank rows 7 to 9 in order, with nreCnt counting them;
        ' index 0 is never filled.
        Dim q2Bcc(4) As String

        'メッセージ
        MessageDialogs.q0Msg = "現在の内容で、メール送信しますか？" & vbCrLf & vbCrLf & _
                "（送信履歴は残りませんので、（メールソフトで送信履歴管理させる意味で）Ｂｃｃに自分のメールアドレス入力を推奨）"
        MessageDialogs.q0Ttl = "■ 独自メーラ起動 ■"

        ' Only a reply of 1 continues; any other result, including the 30-second timeout, ends
        ' without sending.
        If Not (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1) Then
            GoTo MailSendErr '処理選択
        End If

        'ダイアログ開始表示
        Me.BottomLabel.Text = "メール送信中です・・・"

        For n2Row = 1 To n2MaxRow
            Select Case n2Row
                ' Rows 7 to 9 are trimmed and packed without gaps, so if only rows 7 and 9 have
                ' values they become entries 1 and 2 with nreCnt 2.
                Case 7 To 9
                    q2New = SheetHelper.qXta_Get(MessageSheet, 1, n2Row, 1, False).TrimEnd
                    If Not (q2New = "") Then
                        nreCnt += 1
                        q2Bcc(nreCnt) = q2New
                    End If
                Case Else
                    q2Atc(n2Row) = SheetHelper.qXta_Get(MessageSheet, 1, n2Row, 1, False)
            End Select
        Next n2Row

        ' Each failure goes to b_ErrRetry with the error code and message from b_MailSend; a True
        ' answer resends with the same fields, and False gives up.
        Do
            If Not (MessageDialogs.b_MailSend(q2Atc(1), "", q2Atc(2), _
                                   q2Atc(3), q2Atc(4), _
                                   q2Atc(5), q2Atc(6), _
                                   TxtMal1.Text, q2Atc(10), q2Atc(11), _
                                   q2Atc(12), q2Atc(13), nreCnt, q2Bcc, n2Err, q2Dmy)) Then
                If Not My.Forms.ErrorDialogs.b_ErrRetry(n2Err, "メール送信エラー", q2Dmy) Then
                    GoTo MailSendErr
                End If
            Else
                Exit Do
            End If
        Loop

        'チェックＯＫ
        AppStartup.Changed = True '変更あり
        ' Clearing the flag before Close lets FormClosing see no pending edit.
        Me.b2Chg = False

        If BillingLoader.Local.DialogFinished Then
            MessageDialogs.q0Msg = "送信しました。"
            MessageDialogs.q0Ttl = "■ 独自メーラ ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True) '自動閉じる
        End If
        bMlx_Send = True '正常に

' Reached on success and on every failure, so the status label always returns to its ready text.
MailSendErr:

        Me.BottomLabel.Text = "メールを送信できます。（送信履歴は残りません）"

    End Function

#End Region

End Class
