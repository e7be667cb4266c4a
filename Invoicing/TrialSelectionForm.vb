' Runs the first-start choice window, where the user tries one product edition, enters a license
' key, or quits, and passes the outcome back through AppStartup.FlowState and the AppConfig.o1App
' fields. The three tabs (choice, trial editions, license key) are all driven through aFst_TabDsp,
' which sets the bottom hint text and shows or hides the two balloon tips. Load presets FlowState
' to "end", so any close that does not go through aFst_Nxt is read as quitting. aFst_Nxt writes
' the final state and closes the form. The bad-key counter n2InpS lives as long as the form
' instance and is never reset.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Components      'GcBalloonTip, BalloonTipInformation

Public Class TrialSelectionForm

    ''' <summary>
    ''' Passed to AppConfig.ApplyFormStyle in aFst_Prp as the form title.
    ''' </summary>
    Const z2FrmTtl As String = "初期選択"       'フォーム・タイトル

    'ライセンスキー入力回数
    Dim n2InpS As Integer = 0 '３回まで
    '=========================================================================================
    Private Sub TrialSelectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '*** 戻り処理を終了の初期値に設定 ***
        AppStartup.FlowState = "end"

        'フォームの非表示
        MessageDialogs.a_FrmHid(Me)

        'プロパティ設定
        Call aFst_Prp()

    End Sub

    '=========================================================================================
    'フォーム・ロード ： 最後
    Private Sub TrialSelectionForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        '最初のタブを表示
        aFst_TabDsp(False, 1)

        'フォームの中央表示
        MessageDialogs.a_FrmCtr(Me, False)

        'カーソルを既定値
        Me.Cursor = System.Windows.Forms.Cursors.Default

        '簡単説明バルーンチップの表示
        XblExp1.Show(BtnExp0, GrapeCity.Win.Components.TipPosition.TopCenter)

    End Sub

    '体験版実行 ： エースエディション
    Private Sub BtnAce1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAce1.Click
        ' All four edition buttons go through aFst_Exp. The code string is stored in o1App.Edition as
        ' given.
        Call aFst_Exp("ace")
    End Sub

    '初期選択へ戻る ： ２－０
    Private Sub BtnBak2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBak2.Click
        ' Passing True makes aFst_TabDsp move MainTabs itself; the tab change event then calls it
        ' again with False, so the hint text is set by both calls.
        aFst_TabDsp(True, 1)                             '◎ 呼先 ： タブ制御
    End Sub

    '初期選択へ戻る ： ３－０
    Private Sub BtnBak3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBak3.Click
        aFst_TabDsp(True, 1)                             '◎ 呼先 ： タブ制御
    End Sub

    '体験版実行 ： ビギン
    Private Sub BtnBeg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBeg1.Click
        Call aFst_Exp("bgn")
    End Sub

    'ライセンスキー購入
    Private Sub BuyLicenseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyLicenseButton.Click
        AppConfig.OpenSiteInBrowser(True, "https://www.vendor.example/bas/BasBuy.html") '◎ 呼先 ： ブラウザ実行
    End Sub

    'ソフト終了
    Private Sub BtnEnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnd1.Click
        ' Passes "end" so the caller sees a quit, the same value the forced exit after too many
        ' bad keys uses.
        Call aFst_Nxt("end")
    End Sub

    '簡単説明の実行
    Private Sub BtnExp0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExp0.Click
        ' The helper's path and the two literal parts are joined with no separator, so any
        ' separator has to come from q_AppPth(True); an exception from starting the process is
        ' caught and dropped, leaving the form open with no message.
        Try
            System.Diagnostics.Process.Start(MessageDialogs.q_AppPth(True) & "mib6" & "exp.exe")
        Catch ex As Exception

        End Try
    End Sub

    '体験版実行 ： ハイパエディション
    Private Sub HyperEditionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HyperEditionButton.Click
        Call aFst_Exp("hyp")
    End Sub

    '正規製品への変更
    Private Sub BtnLic1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLic1.Click
        ' Reads the key from TxtLic1; success closes the form, while failure counts toward the
        ' forced exit.
        aFst_LicKey()                                        '◎ 呼先 ： キー入力
    End Sub

    '体験版実行 ： ライト
    Private Sub BtnLit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLit1.Click
        Call aFst_Exp("lit")
    End Sub

    'エディションの価格について
    Private Sub BtnPrc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrc1.Click
        AppConfig.OpenSiteInBrowser(True, "https://www.vendor.example/mib6/MibPrc.html") '◎ 呼先 ： ブラウザ実行
    End Sub

    '選択1-1 : 体験版実行
    Private Sub BtnSel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSel1.Click
        ' Goes to the trial tab (number 2, 1-based); the first such visit also pops up the popular
        ' edition balloon.
        aFst_TabDsp(True, 2)                             '◎ 呼先 ： タブ制御
    End Sub

    '選択1-2 : ライセンスキー入力
    Private Sub BtnSel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSel2.Click
        ' Goes to the license tab; aFst_TabDsp also moves focus into TxtLic1.
        aFst_TabDsp(True, 3)                             '◎ 呼先 ： タブ制御
    End Sub

    'サイト表示
    Private Sub BtnSit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSit1.Click
        AppConfig.OpenSiteInBrowser(True, "https://www.vendor.example/")   '◎ 呼先 ： ブラウザ実行
    End Sub

    'エディションの違いについて
    Private Sub BtnSpe1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSpe1.Click
        AppConfig.OpenSiteInBrowser(True, "https://www.vendor.example/mib6/MibSpe.html") '◎ 呼先 ： ブラウザ実行
    End Sub

    '全選択
    Private Sub TxtLic1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLic1.GotFocus
        Call MessageDialogs.a_TxtRev(TxtLic1)
    End Sub

    'ｶｰｿﾙキー以外を無効に 
    Private Sub TxtLic1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLic1.KeyDown
        Call MessageDialogs.a_TxtF02(TxtLic1, e)
    End Sub

    '選択タブの変更
    Private Sub MainTabs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainTabs.SelectedIndexChanged
        ' SelectedIndex is 0-based and aFst_TabDsp takes 1-based numbers, hence the +1; False
        ' keeps it from setting SelectedIndex again from inside its own change event.
        aFst_TabDsp(False, MainTabs.SelectedIndex + 1)    '◎ 呼先 ： タブ制御
    End Sub

    '=========================================================================================
    '体験版実行
    Private Sub aFst_Exp(ByVal qEdi As String)

        'アプリ構造体の既定値設定
        AppConfig.o1App.nKndApp = 0

        'アプリ情報の設定
        AppConfig.o1App.Edition = qEdi
        ' A trial always starts with app kind 0 and one user, whatever edition code is passed.
        AppConfig.o1App.UserCount = 1

        '終了処理
        Call aFst_Nxt("")

    End Sub

    '========================================================================================
    'ライセンスキー入力処理
    Private Sub aFst_LicKey()

        Dim qLicKy As String = ""

        ' Trimmed so spaces around a pasted key do not make it fail.
        qLicKy = Me.TxtLic1.Text.Trim

        '正規製品へのアップグレード値登録
        If AppConfig.ApplyLicenseKey(qLicKy) = True Then

            'メッセージ表示
            MessageDialogs.q0Msg = "正常にライセンスキー入力を処理しましたので、今後は体験版でなく正規製品となります。" & vbNewLine & vbNewLine & _
                            "このあと 弊社「ユーザ登録」ページを表示するため、ブラウザを起動します。" & vbNewLine & vbNewLine & _
                            "ブラウザを起動してよろしいですか？"
            MessageDialogs.q0Ttl = "■ 正規製品変更 ■"
            ' Only a return of 1, the yes answer, opens the registration page; either way the form
            ' then closes with an empty flow state.
            If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1 Then
                'ﾕｰｻﾞ登録
                Call AppConfig.OpenSiteInBrowser(False, "https://www.vendor.example/qfrm/SslReg.html")
            End If 'はい の場合

            Call aFst_Nxt("")

        Else
            '３回をこえたときは終了
            n2InpS += 1

            ' The counter is bumped before the test, so tries one to three show the retry message
            ' and the fourth bad key, with n2InpS at 4, takes the forced quit path; for example,
            ' after three refusals the next failure goes to Case Else.
            Select Case n2InpS 'キー入力回数

                Case 1, 2, 3
                    'メッセージ表示
                    MessageDialogs.q0Msg = "ライセンスキーが不正です。" & vbNewLine & vbNewLine & _
                                        "正しいライセンスキーを入力してください。"
                    MessageDialogs.q0Ttl = "■ ライセンスキー不正 ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)

                    ' Focus goes back to the key box, whose GotFocus handler passes it to
                    ' MessageDialogs.a_TxtRev, ready for the next try.
                    TxtLic1.Focus()

                Case Else
                    'ﾒｯｾｰｼﾞを表示
                    MessageDialogs.q0Msg = "不正ライセンスキー入力が３回をこえましたので、『見積番 6.0』を一度終了します。" & vbNewLine & vbNewLine & _
                                        "『見積番 6.0』を再起動後、正しいライセンスキーを入力してください。"
                    MessageDialogs.q0Ttl = "■ 強制終了 ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

                    'カーソルを待機に
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    '強制終了の表示
                    BottomLabel.Text = "強制終了中です…"
                    ' Refresh paints the new label text at once instead of waiting for the message
                    ' loop, so it is visible during the five-second wait that follows.
                    BottomLabel.Refresh()

                    '5秒スリープ
                    Call MessageDialogs.a_Sleep(5)

                    'カーソルを既定値
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    '終了処理
                    Call aFst_Nxt("end")

            End Select

        End If

    End Sub

    '引渡し・終了処理
    Private Sub aFst_Nxt(ByVal qFlw As String)

        'フロー制御の値を設定
        AppStartup.FlowState = qFlw

        ' Closing here ends the form with the FlowState just written, which replaces the "end"
        ' preset from Load.
        Call Me.Close()

    End Sub

    'フォーム・プロパティ設定
    Private Sub aFst_Prp()

        'フォームのスタイル設定
        AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '見積番 見出し
        Me.TitleLabel.Text = "快適！" & vbNewLine & "見積書／請求書作成ソフト"

        ' Built during Load and registered on XblExp1, so the Shown handler can display it over
        ' BtnExp0 once the form is visible.
        Dim p1BtnExp0 As New GrapeCity.Win.Components.BalloonTipInformation '簡単説明

        'バルーンチップのメッセージを設定
        With p1BtnExp0
            .Caption = "【 簡単説明 】"
            .CaptionForeColor = Color.Navy
            ' 15000 ms keeps the tip up for 15 seconds unless it is closed with its button.
            .Delay = 15000      '表示時間（１／１０００秒）
            .IconType = IconType.Information
            .Shape = BalloonShape.Rectangle
            .ShowCloseButton = True
            .Text = "『見積番 6.0』の基本操作の概要が記されていますので、" & vbNewLine & _
                    "是非クリックして表示していただき、説明通りの操作を実行" & vbNewLine & _
                    "していただけますでしょうか。"
            .TextForeColor = Color.Black
            .CaptionFont = New Font("メイリオ", 12, FontStyle.Bold)
            .TextFont = New Font("メイリオ", 11)
        End With

        '簡単説明ボタンをコントロールと関連づけてBalloonTipInformationオブジェクトを登録
        XblExp1.SetBalloonTipInformation(BtnExp0, p1BtnExp0)

    End Sub

    '選択タブの表示制御
    Private Sub aFst_TabDsp(ByVal bChg As Boolean, ByVal nTab As Integer)

        ' Static keeps the flag across calls for this form instance, so the popular edition
        ' balloon is built and shown only on the first visit to tab 2.
        Static b2Exp1 As Boolean = True '初回表示用

        'タブのクリックまたは選択の後
        If bChg = True Then
            ' Setting SelectedIndex raises SelectedIndexChanged only if the index actually
            ' changes, which re-enters this method with bChg False before the rest of this call
            ' runs; when the index is unchanged, as on a repeat click, only this call runs.
            MainTabs.SelectedIndex = nTab - 1
        End If

        Select Case nTab - 1     'nTabはタブ変数なので１から始まるが、タブ指定は０から始まるため

            ' An nTab outside 1 to 3 matches no case and leaves the label as it was.
            Case 0
                BottomLabel.Text = "いずれかのボタンをクリックしてください。"

            Case 1
                BottomLabel.Text = "いずれかのエディションのボタンをクリックして、" & _
                               "体験版をお試しください。"

            Case 2
                BottomLabel.Text = "ご購入いただいたライセンスキーを入力し、［正規製品に変更する］をクリックしてください。"
                ' Focus moves into the key box so the user can type at once.
                TxtLic1.Focus()

        End Select

        '★ 初期選択以外では、簡単説明を非表示
        If nTab <> 1 Then
            ' Leaving tab 1 hides the help balloon shown at start; coming back does not show it
            ' again here.
            XblExp1.Hide()
        End If

        '★ 体験版実行以外では、以下を非表示
        If nTab <> 2 Then
            '人気エディションのバルーンチップが表示中なら非表示
            PopularBalloon.Hide()
        End If

        '★ 体験版実行で、初回のみ、おすすめのエディションのバルーンチップのメッセージを表示
        If nTab = 2 And b2Exp1 = True Then
            ' Cleared before the tip is built, so the re-entrant call from the tab change event
            ' and the outer call cannot both show it: the inner call sees True, clears it and
            ' shows the tip, then the outer call sees False and skips.
            b2Exp1 = False

            'バルーンチップのメッセージを設定
            Dim p1BtnExp0 As New GrapeCity.Win.Components.BalloonTipInformation
            With p1BtnExp0
                .Caption = "【 人気エディション 】"
                .CaptionForeColor = Color.Navy
                ' Same 15-second display time as the help balloon.
                .Delay = 15000      '表示時間（１／１０００秒）
                .IconType = IconType.Information
                .Shape = BalloonShape.Rectangle
                .ShowCloseButton = True
                .Text = "『見積番 6.0』で最も人気のあるのがハイパエディションです。" & vbNewLine & _
                        "どのエディションか迷われた場合は、ハイパエディションを実行" & vbNewLine & _
                        "していただけますでしょうか。"
                .TextForeColor = Color.Black
                .CaptionFont = New Font("メイリオ", 12, FontStyle.Bold)
                .TextFont = New Font("メイリオ", 11)
            End With

            'ハイパエディションボタンをコントロールと関連づけてBalloonTipInformationオブジェクトを登録
            PopularBalloon.SetBalloonTipInformation(HyperEditionButton, p1BtnExp0)

            'バルーンチップを表示
            PopularBalloon.Show(HyperEditionButton, GrapeCity.Win.Components.TipPosition.RightCenter)

        End If

    End Sub

End Class
