''' <summary>
''' Startup menu shown before the main screens. Load styles the form and enables buttons from
''' AppConfig and from whether the database file exists in the network folder; Shown may then open
''' the product number screen. Each button opens another screen through ScreenRouter, calls an
''' AppConfig backup or restore routine, or runs one of the maintenance routines here.
''' AppStartup.FlowState is shared with the rest of the program: Load sets it to "end" and only a
''' successful aFst_Nxt(False) clears it. The start and exit buttons both finish through aFst_Nxt,
''' which closes the form.
''' </summary>
Public Class StartupForm

    '==============================================================================
    '   Description : 初期メニュ
    '   Procedure   : 共通
    '                 ○aFst_Apn           スタートアップフォームの起動時処理実行
    '                 ○aFst_Cnv           コンバージョン実行
    '                 ○aFst_Edi           初期編集処理
    '                 ○aFst_EnaMdb        前回終了時のグループコード編集処理
    '                 ○aFst_LicDel        ライセンス削除処理実行
    '                 ○aFst_MdbNtf        ネットワーク設定実行
    '                 ○aFst_Nxt           次のフォーム
    '                 ○aFst_Pak           ＤＢ最適化実行
    '                 ○aFst_Prp           スタートアップフォームのプロパティ設定
    '                 ○aFst_SelGrp        グループ選択実行
    '                 ○aFst_Upd           強制的にアップデート(更新)する
    '                 ○bFst_PreLod        グローバル変数へのロード実行
    '==============================================================================

    Private Const z2FrmTtl As String = "初期メニュ"

    '-- Form Load ----------------------------------------------------------
    Private Sub fst2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Set before anything else so that any close other than a successful start, such as the
        ' Close in aFst_Upd, still leaves FlowState as "end"; only aFst_Nxt(False) clears it.
        AppStartup.FlowState = "end"           '起動途中で中断した場合は「終了扱い」とする
        Call MessageDialogs.a_FrmHid(Me)       '再描画の抑止

        ' Order matters: aFst_Prp sets BtnApn1 and the remote-service controls from the product
        ' kind, then aFst_Edi may disable more buttons, including BtnApn1 again for kind 3.
        Call aFst_Prp()

        Call aFst_Edi()

    End Sub

    '-- Form Shown ------------------------------------------------------------
    Private Sub fst2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' The start button takes focus first, so keyboard input on the menu goes to it.
        BtnStt1.Focus()
        Call MessageDialogs.a_FrmCtr(Me, False)

        Me.Cursor = Cursors.Default

        ' Runs last, after the form is shown and the cursor reset, so the product number screen
        ' that aFst_Apn may open appears over a drawn menu.
        Call aFst_Apn()                        'スタートアップフォームの起動時処理実行

    End Sub

    '-- 製品番号登録ボタン -----------------------------------------------------
    Private Sub BtnApn1_Click(sender As Object, e As EventArgs) Handles BtnApn1.Click
        Call ScreenRouter.ShowScreen("apn1", "")
    End Sub

    '-- 手動バックアップ登録ボタン ---------------------------------------------
    Private Sub BtnBak1_Click(sender As Object, e As EventArgs) Handles BtnBak1.Click
        Call AppConfig.aZzc_BakResM("bak")
    End Sub

    '-- コンバージョンボタン ---------------------------------------------------
    Private Sub ConvertButton_Click(sender As Object, e As EventArgs) Handles ConvertButton.Click

        Call aFst_Cnv()                        'コンバージョン処理

    End Sub

    '-- どこでも『見積番』ボタン -----------------------------------------------
    Private Sub AnywhereButton_Click(sender As Object, e As EventArgs) Handles AnywhereButton.Click

        ' When the service is already usable, fst5 opens directly; otherwise fst4 is shown first.
        If AppConfig.IsDkoUsable() Then

            Call ScreenRouter.ShowScreen("fst5", "")

        Else

            Call ScreenRouter.ShowScreen("fst4", "")

            ' Checked again after fst4 returns, so fst5 opens only if that screen made the service
            ' usable; otherwise nothing further happens.
            If AppConfig.IsDkoUsable() Then
                Call ScreenRouter.ShowScreen("fst5", "")
            End If

        End If

    End Sub

    '-- 製品終了ボタン ---------------------------------------------------------
    Private Sub BtnEnd1_Click(sender As Object, e As EventArgs) Handles BtnEnd1.Click
        ' True marks the run as ended and closes the form without opening the database.
        Call aFst_Nxt(True)                   '次のフォーム
    End Sub

    '-- グループ選択ボタン -----------------------------------------------------
    Private Sub BtnGrp1_Click(sender As Object, e As EventArgs) Handles BtnGrp1.Click
        Call aFst_SelGrp()                     'グループ選択実行
    End Sub

    '-- ヘルプ ----------------------------------------------------------------
    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        Call AppConfig.ShowHelpTopic(Me, "fst2")
    End Sub

    '-- ライセンス削除ボタン --------------------------------------------------
    Private Sub BtnLix1_Click(sender As Object, e As EventArgs) Handles BtnLix1.Click
        Call aFst_LicDel()                     'ライセンス削除処理実行
    End Sub

    '-- ネットワーク設定ボタン -------------------------------------------------
    Private Sub BtnNtf1_Click(sender As Object, e As EventArgs) Handles BtnNtf1.Click
        Call aFst_MdbNtf()                     'ネットワーク設定実行
    End Sub

    '-- ＤＢ最適化ボタン -------------------------------------------------------
    Private Sub BtnPak1_Click(sender As Object, e As EventArgs) Handles BtnPak1.Click
        Call aFst_Pak()                        'ＤＢ最適化実行
    End Sub

    '-- 手動リストアボタン -----------------------------------------------------
    Private Sub BtnRes1_Click(sender As Object, e As EventArgs) Handles BtnRes1.Click
        Call AppConfig.aZzc_BakResM("res")
    End Sub

    '-- 自動リストアボタン -----------------------------------------------------
    Private Sub BtnRex1_Click(sender As Object, e As EventArgs) Handles BtnRex1.Click
        Call AppConfig.aZzc_BakResA("res")
    End Sub

    '-- サイトリンクボタン -----------------------------------------------------
    Private Sub BtnSit1_Click(sender As Object, e As EventArgs) Handles BtnSit1.Click

        Call AppConfig.OpenSiteInBrowser(True, "https://www.vendor.example/")      '全体説明

    End Sub

    '-- 製品稼働ボタン ---------------------------------------------------------
    Private Sub BtnStt1_Click(sender As Object, e As EventArgs) Handles BtnStt1.Click
        ' False tries to open the database before closing; the form closes either way, and
        ' FlowState stays "" only when the open succeeded.
        Call aFst_Nxt(False)                   '次のフォーム
    End Sub

    '-- 強制更新ボタン ---------------------------------------------------------
    Private Sub BtnUpd1_Click(sender As Object, e As EventArgs) Handles BtnUpd1.Click
        Call aFst_Upd()                        '更新実行
    End Sub

    '-- バージョン情報ボタン ---------------------------------------------------
    Private Sub BtnVer1_Click(sender As Object, e As EventArgs) Handles BtnVer1.Click
        Call ScreenRouter.ShowScreen("ver1", "")
    End Sub

    '==============================================================================
    '   Description : スタートアップフォームの起動時処理実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Apn()

        ' The product number screen opens by itself only when the kind is neither 0 nor 3, AppTitle
        ' does not start with "516", and ApnEnabled is set.
        If AppConfig.o1App.nKndApp = 0 Then Exit Sub
        If AppConfig.o1App.nKndApp = 3 Then Exit Sub
        ' Compares the first Len("516") = 3 characters of AppTitle.
        If MessageDialogs.q_StrLft(AppConfig.o1App.AppTitle, Len("516"), 0) = "516" Then Exit Sub
        If Not AppStartup.ApnEnabled Then Exit Sub

        Call ScreenRouter.ShowScreen("apn1", "")

    End Sub

    '==============================================================================
    '   Description : コンバージョン実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Cnv()

        Dim bFln As Boolean = False
        Dim n As Integer = Nothing
        Dim qFrm As String = ""
        Dim qFlNm As String = ""
        Dim qMdb(6) As String

        ' Only indices 4 and 5 are filled. The loop below reuses n as the index of the file it
        ' found, and that index is passed on to DbConverter.ConvertDatabase.
        qMdb(4) = "mib40x00.mdb"
        qMdb(5) = "mib50x00.mdb"

        ' Repeats the folder prompt until a folder holding one of the two files is picked. It also
        ' stops when the picker returns an empty string or the user declines to retry; both of
        ' those leave the routine without converting.
        While True

            '旧『見積番』の存在するフォルダを指定してください
            '『見積番 5.0』,『見積番 4.0』
            '通常は、最初の一回のみコンバージョン実行
            MessageDialogs.q0Msg = "旧『見積番』の存在するフォルダを指定してください。" &
                          "（コンバージョンは、通常は最初の一回のみ実行します）" & vbCrLf &
                          "≪コンバージョン対象≫・・・『見積番 5.0』, 『見積番 4.0』"
            qFrm = MessageDialogs.q_FolRef(MessageDialogs.q0Msg, "", False)
            If qFrm = "" Then Exit Sub

            '指定フォルダに旧『見積番』があるかチェック
            For n = 4 To 5
                ' Index 4 is tried before 5, so when both files are in the folder, n ends at 4 and
                ' mib40x00.mdb is the one used.
                qFlNm = MessageDialogs.q_AddYen(qFrm) & qMdb(n)
                If MessageDialogs.b_Dir1(qFlNm, bFln, 0, "") Then
                    If bFln Then Exit For
                End If
            Next

            ' After Exit For, n keeps the found index (4 or 5). When the For loop runs to its end,
            ' n becomes 6, so n <= 5 means a file was found. Example: only mib50x00.mdb present
            ' gives n = 5 and leaves the loop.
            If n <= 5 Then
                Exit While
            End If

            MessageDialogs.q0Msg = "指定した「" & qFrm & "」フォルダには、旧『見積番』のファイルが存在しません。" & vbCrLf &
                          vbCrLf &
                          "もう一度、旧『見積番』の存在するフォルダを指定しますか？"
            MessageDialogs.q0Ttl = "■ コンバージョン ■"
            ' Any answer other than 1 ends the routine without converting.
            If Not MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1 Then Exit Sub

        End While

        MessageDialogs.q0Msg = "旧『見積番』の書類データを、『見積番 6.0』の書類データにコンバージョン（データ変換）して追加・上書きします。" & vbCrLf &
                      vbCrLf &
                      "（設定値等のデータは、仕様大幅変更のため変換できませんので、ご了承ください）" & vbCrLf &
                      vbCrLf &
                      "コンバージョンしてよろしいですか？"
        MessageDialogs.q0Ttl = "■ コンバージョン ■"
        ' This is a second, separate confirmation; conversion starts only after a folder was found
        ' and this dialog also returns 1.
        If Not MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1 Then Exit Sub

        ' Here n is 4 or 5, naming which file matched, and qFrm is the folder the user chose.
        Call DbConverter.ConvertDatabase(StatusLabel, n, qFrm)

    End Sub

    '==============================================================================
    '   Description : 初期編集処理
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Edi()

        ' Runs first because it sets GroupLabel, BtnGrp1, BtnPak1 and BtnBak1 from the file check.
        ' The lines after it can only turn those four off, never back on.
        Call aFst_EnaMdb()                   '前回終了時のグループコード編集処理

        'グループコード編集処理
        If AppConfig.o1Max.nGrpS = 1 Then
            ' When nGrpS is 1, the group controls are turned off even if the database file was
            ' found.
            With GroupLabel
                .Enabled = False
                .BackColor = Color.Silver
            End With
            BtnGrp1.Enabled = False
        End If

        'ネットワーク設定
        BtnNtf1.Enabled = If(AppConfig.o1App.UserCount > 1, True, False)

        '自動リストア
        BtnRex1.Enabled = AppConfig.Features.bBakAuto

        ' Kind 3 turns the maintenance buttons off last. This overrides BtnRex1, which was just
        ' set from bBakAuto, and the file-based settings from aFst_EnaMdb.
        If AppConfig.o1App.nKndApp = 3 Then

            BtnApn1.Enabled = False
            BtnPak1.Enabled = False
            BtnBak1.Enabled = False
            BtnRes1.Enabled = False
            BtnRex1.Enabled = False
            ConvertButton.Enabled = False
            BtnLix1.Enabled = False

        End If

    End Sub

    '==============================================================================
    '   Description : 前回終了時のグループコード編集処理
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_EnaMdb()
        Dim b As Boolean = False
        Dim bFln As Boolean = False

        ' The database file is looked for in the folder held in DbNotice. If b_Dir1 fails or
        ' reports no file, b stays False and group selection, compaction and backup all stay off.
        Dim qFlNm As String = MessageDialogs.q_AddYen(AppConfig.o1App.DbNotice) & "mib6x000.mdb"

        If MessageDialogs.b_Dir1(qFlNm, bFln, 0, "") Then
            b = bFln
        End If

        ' Also called from aFst_MdbNtf after the folder changes, so these four controls are
        ' recomputed from the newly chosen folder.
        GroupLabel.Enabled = b
        BtnGrp1.Enabled = b
        BtnPak1.Enabled = b
        BtnBak1.Enabled = b
    End Sub

    '==============================================================================
    '   Description : ライセンス削除処理実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_LicDel()
        Dim bRes As Boolean
        Dim nErr As Integer = Nothing
        Dim qErr As String = ""
        ' The licence file is looked for in the folder that q_AppPth(True) returns.
        Dim qFlNm As String = MessageDialogs.q_AppPth(True) & "wsl5.lic"

        '現在登録しているライセンスを削除します。
        '一度ライセンスを削除しますと、再度ライセンス登録するまで、本製品は正規製品となりません。
        'ライセンス削除後は、『見積番 6.0』を終了します。
        'ライセンスを削除してよろしいですか？
        MessageDialogs.q0Msg = "現在登録しているライセンスを削除します。" & vbCrLf &
                      vbCrLf &
                      "一度ライセンスを削除しますと、再度ライセンス登録するまで、本製品は正規製品となりません。" & vbCrLf &
                      vbCrLf &
                      "ライセンス削除後は、『見積番 6.0』を終了します。" & vbCrLf &
                      vbCrLf &
                      "ライセンスを削除してよろしいですか？"
        MessageDialogs.q0Ttl = "■ ライセンス削除 ■"
        ' The first of two confirmations; removal proceeds only when both return 1.
        If Not MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, False) = 1 Then Exit Sub

        'ライセンス削除処理実行
        MessageDialogs.q0Msg = "※再確認です！" & vbCrLf &
                      vbCrLf &
                      "正規メディア（ＣＤ等）や正規ライセンスキーが手元にない場合、『見積番 6.0』ライセンス削除はおすすめできません。" & vbCrLf &
                      vbCrLf &
                      "本当に、ライセンスを削除してよろしいですか？"
        MessageDialogs.q0Ttl = "■ ライセンス削除 ■"
        If Not MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, False) = 1 Then Exit Sub

        ' Retries the deletion until it succeeds. If b_ErrRetry returns False, the routine leaves
        ' before the other files and the licence state are changed.
        Do
            bRes = MessageDialogs.b_FilDel(qFlNm, nErr, qErr)
            If bRes Then
                Exit Do
            End If
            If My.Forms.ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then
                Exit Sub
            End If
        Loop

        ' These results go to b0Dmy and are not checked, so failing to delete these two files does
        ' not stop the removal.
        MessageDialogs.b0Dmy = MessageDialogs.b_FilDel(AppStartup.LclFilePath, nErr, qErr)
        MessageDialogs.b0Dmy = MessageDialogs.b_FilDel(AppStartup.MalFilePath, nErr, qErr)

        'ライセンス管理クラス情報変更
        Call AppStartup.aZza_LicDel()

        'ライセンスを削除しました。
        '整合性保持のため、『見積番 6.0』を終了します。
        '『見積番 6.0』を再起動後、正規ライセンス処理を実行してください。
        MessageDialogs.q0Msg = "ライセンスを削除しました。" & vbCrLf &
                      vbCrLf &
                      "整合性保持のため、『見積番 6.0』を終了します。" & vbCrLf &
                      vbCrLf &
                      "『見積番 6.0』を再起動後、正規ライセンス処理を実行してください。"
        MessageDialogs.q0Ttl = "■ ライセンス削除 ■"
        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

        ' Ends through aFst_Nxt(True), so FlowState is "end" and the form closes without opening
        ' the database.
        Call aFst_Nxt(True)

    End Sub

    '==============================================================================
    '   Description : ネットワーク設定実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_MdbNtf()

        Dim qNtf As String = ""

        '現在のネットワークフォルダは、 「○○○」 です。
        '  ●ネットワークフォルダとは、『見積番』で使用するＤＢ（データベース）ファイルを共有する場所です。
        '  ●特に指定しない場合は、『見積番』フォルダに作成されます。
        'ネットワークフォルダを変更しますか？
        MessageDialogs.q0Msg = "現在のネットワークフォルダは、" & vbCrLf &
                      "「" & AppConfig.o1App.DbNotice & "」です。" & vbCrLf &
                      vbCrLf &
                      "●ネットワークフォルダとは、『見積番』で使用するＤＢ（データベース）ファイルを共有する場所です。" & vbCrLf &
                      "●特に指定しない場合は、『見積番』フォルダに作成されます。" & vbCrLf &
                      vbCrLf &
                      "ネットワークフォルダを変更しますか？"
        MessageDialogs.q0Ttl = "■ ネットワーク設定 ■"
        ' Proceeds to the folder picker only when the answer is 1.
        If Not MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1 Then Exit Sub

        'データ共有する 『見積番 6.0』 の共有用ネットワークフォルダを指定してください。
        MessageDialogs.q0Msg = "データ共有する 『見積番 6.0』 の共有用ネットワークフォルダを指定してください。"
        ' The current DbNotice is passed as the starting folder. An empty return leaves DbNotice
        ' unchanged.
        qNtf = MessageDialogs.q_FolRef(MessageDialogs.q0Msg, AppConfig.o1App.DbNotice, True)
        If qNtf = "" Then Exit Sub

        ' The folder is stored after q_AddYen because aFst_Pak passes DbNotice to dbx1.exe without
        ' calling it again.
        AppConfig.o1App.DbNotice = MessageDialogs.q_AddYen(qNtf)
        ' Re-checks for the database file in the new folder, so group selection, compaction and
        ' backup follow the new location.
        Call aFst_EnaMdb()                   '前回終了時のグループコード編集処理

    End Sub

    '==============================================================================
    '   Description : 次のフォーム
    '   Parameters  : (I ) bEnd   アプリケーション終了
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Nxt(bEnd As Boolean)

        Select Case bEnd

            Case True
                AppStartup.FlowState = "end"

            Case Else
                AppStartup.FlowState = ""
                ' FlowState is cleared before the open attempt and set back to "end" only if
                ' OpenMdbWithRetry fails. The rest of the program therefore sees "" only after a
                ' successful open.
                If Not BillingLoader.OpenMdbWithRetry(StatusLabel) Then

                    MessageDialogs.q0Msg = "ファイルエラーのため処理できませんので、一度『見積番 6.0』を強制終了します。" & vbCrLf &
                                  vbCrLf &
                                  "考えられる対策を施してから、『見積番 6.0』を再起動してください。"
                    MessageDialogs.q0Ttl = "■ ファイルエラー ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

                    AppStartup.FlowState = "end"

                End If

        End Select
        ' Close runs on every path, whether the run ended, started or failed to open the database.
        Me.Close()

    End Sub

    '==============================================================================
    '   Description : ＤＢ最適化実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Pak()
        Dim objPac As System.Diagnostics.Process
        Dim qRun As String = ""
        Dim qMsg As String = ""

        'ＤＢファイルを最適化します。
        'よろしいですか？
        MessageDialogs.q0Msg = "ＤＢファイルを最適化します。" & vbCrLf &
                      vbCrLf &
                      "よろしいですか？"
        MessageDialogs.q0Ttl = "■ ＤＢ最適化 ■"
        If Not MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1 Then Exit Sub

        With StatusLabel
            ' The current status text is saved here and put back at the end of the routine.
            qMsg = .Text
            .Text = "ＤＢファイル最適化中です・・・"
        End With

        Me.Cursor = Cursors.WaitCursor
        ' This is the argument line for dbx1.exe: the network folder in quotes, a space, then mib6pwd.
        qRun = """" & AppConfig.o1App.DbNotice & """ mib6pwd"

        ' WaitForExit blocks this form's thread until dbx1.exe ends. No exit code is read, so the
        ' completion message appears however the tool finished.
        objPac = System.Diagnostics.Process.Start(MessageDialogs.q_AppPth(True) & "dbx1.exe", qRun)
        With objPac
            .WaitForExit()
            .Dispose()
        End With
        Me.Cursor = Cursors.Default

        'ＤＢファイル最適化終了
        MessageDialogs.q0Msg = "ＤＢファイル最適化を終了しました。"
        MessageDialogs.q0Ttl = "■ ＤＢ最適化 ■"
        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

        ' Restores the status text saved before compaction began.
        StatusLabel.Text = qMsg

    End Sub

    '==============================================================================
    '   Description : スタートアップフォームのプロパティ設定
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Prp()

        ' Applies the shared form style with z2FrmTtl as the title before the controls below are
        ' set.
        Call AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        'ｳｨﾝﾄﾞｳﾀｲﾄﾙ
        TitleLabel.Text = "快適！" & vbCrLf &
                       "見積書／請求書作成ソフト"
        PicExp1.Visible = If(AppConfig.o1App.nKndApp = 0, True, False)    'デモ版の場合

        '製品番号登録, どこでも『見積番』
        BtnApn1.Enabled = If(AppConfig.o1App.nKndApp = 0, False, True)
        ' Kind 0 disables both the product number button and the remote-service button; every
        ' other kind enables them here.
        AnywhereButton.Enabled = If(AppConfig.o1App.nKndApp = 0, False, True)
        ' For kind 3 the remote-service button is hidden. XlbUse1 is moved to the same Top to take
        ' its place, showing the date from nDkoUse as formatted by q_Dte with format 23, followed
        ' by "まで".
        If AppConfig.o1App.nKndApp = 3 Then
            AnywhereButton.Visible = False
            With XlbUse1
                .Text = "どこでも『見積番』サービス" & vbCrLf &
                        MessageDialogs.q_Dte(AppConfig.o1App.nDkoUse, False, 23) & "まで"
                .Top = AnywhereButton.Top
                .Visible = True
            End With
        End If

        '初期メッセージ
        StatusLabel.Text = "いずれかのボタンをクリックしてください。"

        'ＴｏｏｌＴｉｐ
        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        ' Every tooltip is registered with the same 500 and 5000 values.
        Call MessageDialogs.a_TolTip(BtnGrp1, "稼働前にグループを選択できます", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnStt1, "『見積番』を稼働します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnEnd1, "『見積番』を終了します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnVer1, "『見積番』バージョン情報を表示します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnApn1, "『見積番』製品番号を表示します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnPak1, "『見積番』ＤＢ（データベース）を最適化します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnBak1, "『見積番』ＤＢ（データベース）を手動でバックアップします", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnRes1, "『見積番』ＤＢ（データベース）を手動バックアップ先から手動でリストア（復元）します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnRex1, "『見積番』ＤＢ（データベース）を自動バックアップ先からリストア（復元）します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnNtf1, "『見積番』データを共有するためのネットワーク先を設定します", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnSit1, "『見積番』サイトを表示します", 500, 5000)
        Call MessageDialogs.a_TolTip(ConvertButton, "過去の『見積番』データをコンバージョン（データ変換）して取り込みます", 500, 5000)
        Call MessageDialogs.a_TolTip(BtnLix1, "『見積番』関連のライセンスを削除して体験版に変更します", 500, 5000)

    End Sub

    '==============================================================================
    '   Description : グループ選択実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_SelGrp()

        'グローバル変数データ設定
        If Not bFst_PreLod() Then
            ' The selection screen opens only after the database path is set and the ini data has
            ' loaded; otherwise nothing changes.
            Exit Sub
        End If

        '選択画面コントロール初期設定
        Call AppConfig.ResetSelection()

        '選択画面コントロール個別設定
        AppConfig.Selection.Kind = "grp"
        ' Preset with the current group, so the selection screen starts on it. The result is read
        ' back from AppConfig.Selection after ShowScreen returns.
        AppConfig.Selection.Selection = AppConfig.o1App.nGrpNow

        '選択画面
        Call ScreenRouter.ShowScreen("sel1", "")

        '選択確定時（呼出元グローバル変数個別設定）
        If AppConfig.Selection.IsEntered = False Then Exit Sub
        ' Only a confirmed selection (IsEntered) changes nGrpNow and the label. Cancelling keeps the
        ' previous group.
        AppConfig.o1App.nGrpNow = AppConfig.Selection.Selection
        ' GroupNames is indexed by the selection number returned in Selection.
        Me.GroupLabel.Text = AppStartup.GroupNames(AppConfig.Selection.Selection)

    End Sub

    '==============================================================================
    '   Description : 更新実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Sub aFst_Upd()

        Dim qHld As String = ""

        '強制的に『見積番 6.0』を更新します。
        '更新してよろしいですか？
        qHld = StatusLabel.Text              '呼出し時の説明文
        MessageDialogs.q0Msg = "強制的に『見積番 6.0』を更新します。" & vbCrLf &
                      vbCrLf &
                      "更新してよろしいですか？"
        MessageDialogs.q0Ttl = "■ 強制更新 ■"
        ' The update runs only when the answer is 1. Any other answer skips straight to restoring
        ' the status text and cursor.
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) = 1 Then

            Me.Cursor = Cursors.WaitCursor
            StatusLabel.Text = "強制更新中です。しばらくお待ちください・・・"

            If Not MessageDialogs.b_Upx(
                11, "mib6", MessageDialogs.q_StrLft("6.0.7.01.a", Len("6.0.7.01"), 0), "mib6.exe",
                "『見積番 6.0』", "https://www.vendor.example/upx/mib6/", "mib6.upx", "") Then
                '（ネット環境不調等で）更新できませんでした。
                '問題なければ、時間をおいて再実行してください。
                MessageDialogs.q0Msg = "（ネット環境不調等で）更新できませんでした。" & vbCrLf &
                              vbCrLf &
                              "問題なければ、時間をおいて再実行してください。"
                MessageDialogs.q0Ttl = "■ 強制更新 ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

            Else
                ' On success the form closes with FlowState still "end" from Load, so the run is
                ' treated as ended. The lines after the If still restore the status text and
                ' cursor.
                Close()

            End If

        End If

        StatusLabel.Text = qHld             '呼出し時の説明文表示
        Me.Cursor = Cursors.Default

    End Sub

    '==============================================================================
    '   Description : グローバル変数へのロード実行
    '   Parameters  :
    '   Returns     :
    '==============================================================================
    Private Function bFst_PreLod() As Boolean

        ' Starts as False and becomes True only when LoadFile succeeds.
        bFst_PreLod = False

        'カーソル砂時計
        Me.Cursor = Cursors.WaitCursor

        'ＤＢファイルパス設定
        Call AppConfig.aZzc_SetMdb()

        'グローバル変数データ設定
        If BillingLoader.LoadFile("ini", "") Then
            ' Only a successful LoadFile("ini") returns True. The cursor is reset to the arrow in
            ' both cases.
            bFst_PreLod = True
        End If

        'カーソル矢印
        Me.Cursor = Cursors.Default

    End Function

End Class
