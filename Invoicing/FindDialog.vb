''' <summary>
''' Search text entry (fnd1). FindText sets Find.Kind and clears Find.IsEntered before it opens
''' this screen; confirming stores the text in Find.FindText1, the fuzzy choice in
''' Local.bFndFzy and sets Find.IsEntered, which lets FindText run the search.
''' </summary>
Public Class FindDialog

#Region "Constants"

    Private Const z2FrmTtl As String = "検索"

#End Region

#Region "Form"

    Private Sub FindDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        a_FrmHid(Me)                                                        'hidden

        ApplyFormStyle(Me, XplBak1, True, z2FrmTtl)                         'ﾌｫｰﾑ/枠色設定/ﾀｲﾄﾙ

        ' The initial-values setting decides whether the input method starts switched on.
        If BillingLoader.Local.FindImeEnabled Then
            TxtFnd1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Else
            TxtFnd1.ImeMode = System.Windows.Forms.ImeMode.Off
        End If

    End Sub

    Private Sub FindDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' FindText has set Find.Kind to the screen being searched; the message names it.
        Select Case AppConfig.Find.Kind
            Case "aas" : XlbBtm1.Text = "書類一覧から検索する文字列を入力してください。"
            Case "aam" : XlbBtm1.Text = "明細から検索する文字列を入力してください。"
            Case "aar" : XlbBtm1.Text = "備考から検索する文字列を入力してください。"
        End Select

        ' The previous search text is offered again, selected, so typing replaces it.
        TxtFnd1.Text = AppConfig.Find.FindText1
        ChkFzy1.Checked = BillingLoader.Local.bFndFzy
        TxtFnd1.Focus()
        TxtFnd1.SelectAll()

        a_FrmCtr(Me, False)

        aZzc_Msg(False, "しばらくお待ちください…")                          'ﾒｯｾｰｼﾞ表示制御

    End Sub

#End Region

#Region "Button"

    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click

        ' An empty text would match every cell, so it is refused and the form stays open.
        If TxtFnd1.Text = "" Then
            q0Msg = "検索する文字列を入力してください。"
            q0Ttl = "■ 検索 ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
            TxtFnd1.Focus()
            Exit Sub
        End If

        AppConfig.Find.FindText1 = TxtFnd1.Text                              '検索文字列
        BillingLoader.Local.bFndFzy = ChkFzy1.Checked                     'あいまい検索
        AppConfig.Find.IsEntered = True                                     '決定

        Me.Close()

    End Sub

    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click

        ' Find.IsEntered stays False, so FindText ends without searching.
        Me.Close()

    End Sub

#End Region

End Class
