''' <summary>
''' A modal password form that runs in two modes, chosen by Password.qKnd. When qKnd is "sve", it
''' sets, changes or deletes the stored password held in Password.qPwdSve and writes it out through
''' SaveFile("pwd", ""). In any other mode, it checks the typed password against that stored value.
''' Load lays out the chosen sheet and Shown fills in data, so the sheets exist before Enter
''' (aPwd_Ent) or Delete (aPwd_Pwx) reads them. A successful check is the only path that sets
''' Password.SameAsPrevious to True; Load clears it first, so every other way of closing leaves it
''' False.
''' </summary>
Public Class PasswordForm

    '***************************************************************************************************	
    '	System			: 共通
    '	Module Name 	: 簡易パスワード画面
    '***************************************************************************************************

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Const z2FrmTtl As String = "簡易パスワード"

    '===================================================================================================
    '   Procedure Name  :   PasswordForm_Load
    '---------------------------------------------------------------------------------------------------
    '   処理概略        :   このフォームで起こるイベントを定義します
    '===================================================================================================
    Private Sub PasswordForm_Load(sender As Object,
                                  e As EventArgs) _
        Handles MyBase.Load

        '### 個別初期処理
        Password.SameAsPrevious = False

        '### 初期処理
        a_FrmHid(Me)

        '### プロパティ設定
        Call aPwd_Prp()

    End Sub

    '===================================================================================================
    '   Procedure Name  :   PasswordForm_Shown
    '---------------------------------------------------------------------------------------------------
    '   処理概略        :   このフォームで起こるイベントを定義します
    '===================================================================================================
    Private Sub PasswordForm_Shown(sender As Object,
                                   e As EventArgs) _
        Handles MyBase.Shown

        '### データセット
        Call aPwd_SetCon()

        '### 画面中央表示
        Me.Cursor = Cursors.Default
        ' Centring runs in Shown, after aPwd_SetCon has filled the sheet, rather than in Load,
        ' where a_FrmHid was applied.
        Call a_FrmCtr(Me, False)

    End Sub

    '===================================================================================================
    '   Procedure Name  :   BtnEnt1_Click
    '---------------------------------------------------------------------------------------------------
    '   処理概略        :   Designerファイルで定義しているクリックイベントの発生元とやり取りする変数と
    '                       関数呼び出しを行います
    '===================================================================================================
    Private Sub BtnEnt1_Click(sender As Object,
                              e As EventArgs) _
        Handles BtnEnt1.Click

        ' The same routine runs when CheckSheet_KeyDown forwards Enter through PerformClick, so
        ' both routes go through one validation path.
        Call aPwd_Ent()

    End Sub

    '===================================================================================================
    '   Procedure Name  :   BtnEsc1_Click
    '---------------------------------------------------------------------------------------------------
    '   処理概略        :   Designerファイルで定義しているクリックイベントの発生元とやり取りする変数と
    '                       関数呼び出しを行います
    '===================================================================================================
    Private Sub BtnEsc1_Click(sender As Object,
                              e As EventArgs) _
        Handles BtnEsc1.Click

        ' Closing here changes no stored value, and Password.SameAsPrevious stays at the False
        ' that Load assigned.
        Me.Close()

    End Sub

    '===================================================================================================
    '   Procedure Name  :   HelpButton_Click
    '---------------------------------------------------------------------------------------------------
    '   処理概略        :   Designerファイルで定義しているクリックイベントの発生元とやり取りする変数と
    '                       関数呼び出しを行います
    '===================================================================================================
    Private Sub HelpButton_Click(sender As Object,
                                 e As EventArgs) _
        Handles HelpButton.Click

        ' "pwd1" is the help topic key passed to ShowHelpTopic for this form.
        Call ShowHelpTopic(Me, "pwd1")

    End Sub

    '===================================================================================================
    '   Procedure Name  :   DeletePasswordButton_Click
    '---------------------------------------------------------------------------------------------------
    '   処理概略        :   Designerファイルで定義しているクリックイベントの発生元とやり取りする変数と
    '                       関数呼び出しを行います
    '===================================================================================================
    Private Sub DeletePasswordButton_Click(sender As Object,
                                           e As EventArgs) _
        Handles DeletePasswordButton.Click

        '### パスワード削除
        Call aPwd_Pwx()
    End Sub

    '===================================================================================================
    '   CelNtf 
    '===================================================================================================
    Private Sub CheckSheet_CellNotify(sender As Object,
                                      e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
        Handles CheckSheet.CellNotify

        '### Local宣言
        Dim bWrn As Boolean
        Dim bChg As Boolean
        Dim bVal As Boolean

        ' The returned flags are not read here; the call only hands the sheet and event to the
        ' shared handler, the same way SaveSheet_CellNotify does.
        Call aXta_CelNtf(CheckSheet, e, 1, bWrn, bChg, bVal)

    End Sub

    Private Sub CheckSheet_ColumnWidthChanged(sender As Object,
                                              e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
        Handles CheckSheet.ColumnWidthChanged

        Call aXta_ColWid(CheckSheet)

    End Sub

    Private Sub CheckSheet_GotFocus(sender As Object,
                                    e As EventArgs) _
        Handles CheckSheet.GotFocus

        Call aXta_GotFoc(CheckSheet)

    End Sub

    Private Sub CheckSheet_KeyDown(sender As Object,
                                   e As KeyEventArgs) _
        Handles CheckSheet.KeyDown

        '### Local宣言
        Dim bJmp As Boolean
        Dim bMov As Boolean

        ' aXta_KeyDwn reports through bJmp whether the key should leave the work field; this
        ' handler reacts only to bJmp.
        Call aXta_KeyDwn(CheckSheet, e, nOprMod.eNrm_Ncl_Edt, bJmp, bMov)

        '### WrkﾌｨｰﾙﾄﾞにENTER押下があったらBtnEnt1.performclick()
        If bJmp = True Then
            ' This submits the check exactly as a button click would, so pressing Enter in the
            ' sheet runs aPwd_Ent.
            BtnEnt1.PerformClick()
        End If

    End Sub

    Private Sub CheckSheet_KeyPress(sender As Object,
                                    e As KeyPressEventArgs) _
        Handles CheckSheet.KeyPress

        '### 半角ｽﾍﾟｰｽ入力制限 : WORKSHEET専用KeyPressｲﾍﾞﾝﾄにて処理
        Dim bRtn As Boolean
        ' aXta_KeyPrs runs first, and then a half-width space is swallowed by setting KeyChar to
        ' ChrW(0). For example, typing "ab c" enters "abc". A full-width space does not match the
        ' " "c case and is not blocked here.
        Call aXta_KeyPrs(e, bRtn)
        Select Case e.KeyChar
            Case " "c
                e.KeyChar = ChrW(0)
        End Select

    End Sub

    Private Sub CheckSheet_KeyUp(sender As Object,
                                 e As KeyEventArgs) _
        Handles CheckSheet.KeyUp

        Call aXta_KeyUpp(CheckSheet, e)

    End Sub

    Private Sub CheckSheet_LeaveCell(sender As Object,
                                     e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
        Handles CheckSheet.LeaveCell

        Call aXta_LeaveCel(CheckSheet)

    End Sub

    Private Sub SaveSheet_CellNotify(sender As Object,
                                     e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
        Handles SaveSheet.CellNotify

        '### Local宣言
        Dim bWrn As Boolean
        Dim bChg As Boolean
        Dim bVal As Boolean

        Call aXta_CelNtf(SaveSheet, e, 1, bWrn, bChg, bVal)

    End Sub

    Private Sub SaveSheet_ColumnWidthChanged(sender As Object,
                                             e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
        Handles SaveSheet.ColumnWidthChanged

        Call aXta_ColWid(SaveSheet)

    End Sub

    Private Sub SaveSheet_GotFocus(sender As Object,
                                   e As EventArgs) _
        Handles SaveSheet.GotFocus

        Call aXta_GotFoc(SaveSheet)

    End Sub

    Private Sub SaveSheet_KeyDown(sender As Object,
                                  e As KeyEventArgs) _
        Handles SaveSheet.KeyDown

        '### Local宣言
        Dim bJmp As Boolean
        Dim bMov As Boolean

        ' Unlike CheckSheet, no PerformClick follows, so Enter inside SaveSheet does not submit.
        ' In save mode AcceptButton is not set either, so the user must press BtnEnt1.
        Call aXta_KeyDwn(SaveSheet, e, nOprMod.eNrm_Ncl_Edt, bJmp, bMov)

    End Sub

    Private Sub SaveSheet_KeyPress(sender As Object,
                                   e As KeyPressEventArgs) _
        Handles SaveSheet.KeyPress

        '### 半角ｽﾍﾟｰｽ入力制限 : WORKSHEET専用KeyPressｲﾍﾞﾝﾄにて処理
        Dim bRtn As Boolean
        ' Same half-width space filter as CheckSheet_KeyPress, so no password column accepts " ".
        Call aXta_KeyPrs(e, bRtn)
        Select Case e.KeyChar
            Case " "c
                e.KeyChar = ChrW(0)
        End Select

    End Sub

    Private Sub SaveSheet_KeyUp(sender As Object,
                                e As KeyEventArgs) _
        Handles SaveSheet.KeyUp

        Call aXta_KeyUpp(SaveSheet, e)

    End Sub

    Private Sub SaveSheet_LeaveCell(sender As Object,
                                    e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
        Handles SaveSheet.LeaveCell

        Call aXta_LeaveCel(SaveSheet)

    End Sub

    '===================================================================================================
    '   メッセージBOX （パスワード判定用)
    '===================================================================================================
    Private Sub qPwd_Dsp(nKnd As Integer,
                         qAdd As String)

        '### メッセージBOXの表示
        Select Case nKnd
            ' nKnd picks the message: 11 empty entry, 21 wrong password, 22 new and confirmation
            ' differ, 31 new password empty, 41 reveal stored password, 51 saved, 91 deleted. Any
            ' other code shows nothing. qAdd is prefixed to the wording, for example "現在の" for the
            ' current-password field. Codes 11, 21, 22 and 41 pass 3 as n_MsgBox's first argument
            ' and the rest pass 1. The result goes to n0Dmy and is not used.
            Case 11
                q0Msg = qAdd & "パスワードが入力されていません。" & vbCrLf & vbCrLf &
                        qAdd & "パスワードを入力してください。"
                q0Ttl = "■ パスワード未入力 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

            Case 21
                q0Msg = qAdd & "パスワードが違います。" & vbCrLf & vbCrLf &
                        "正しい" & qAdd & "パスワードを入力してください。"
                q0Ttl = "■ パスワード相違 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

            Case 22
                q0Msg = "新しいパスワードと確認用パスワードが違います。" & vbCrLf & vbCrLf &
                        "同一のパスワードを入力してください。"
                q0Ttl = "■ パスワード相違 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

            Case 31
                q0Msg = "新しいパスワードが未入力です。" & vbCrLf & vbCrLf &
                        "パスワード管理しない場合は、［パスワード削除］をクリックしてください。"
                q0Ttl = "■ パスワード管理 ■"
                n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)

            Case 41
                ' For code 41, qAdd carries the stored password itself, which is placed inside the
                ' message text.
                q0Msg = "★注意★ 保存パスワードは、「" & qAdd & "」です。" & vbCrLf & vbCrLf &
                        "今後は、忘れないようにお願い申しあげます。"
                q0Ttl = "■ パスワード特別開示 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

            Case 51
                q0Msg = "パスワードを正常に保存しました。" & vbCrLf & vbCrLf &
                        "次回以降、同パスワードでログインしますので、絶対忘れないようにしてください。"
                q0Ttl = "■ パスワード管理 ■"
                n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)

            Case 91
                q0Msg = "パスワードを削除しました。" & vbCrLf & vbCrLf &
                        "次回以降、ログイン時にパスワード入力は必要なくなります。"
                q0Ttl = "■ パスワード削除 ■"
                n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)
        End Select

    End Sub

    '===================================================================================================
    '   決定 
    '---------------------------------------------------------------------------------------------------
    '       Argument    :   None
    '===================================================================================================
    Private Sub aPwd_Ent()
        Dim qPwdCur As String = ""
        Dim qPwdNew As String = ""
        Dim qPwdChk As String = ""
        Dim qPwdSys As String = ""

        '### システムパスワード
        qPwdSys = GetSystemPassword()

        '### パラメータ抽出
        Select Case Password.qKnd
            ' Save mode reads three SaveSheet columns in row 1: 1 is the current password, 2 the
            ' new one, 3 the confirmation.
            Case "sve"

                '###   パスワードがセットされている時は、チェック !
                If Not Password.qPwdSve = "" Then

                    '### データ取得
                    qPwdCur = qXta_Get(SaveSheet, 1, 1, 1, False)

                    ' Select Case True takes the first true case, so an empty entry is rejected
                    ' before any comparison. A match on either the system or the stored password
                    ' falls through with no action and continues to the new-password step.
                    Select Case True
                        Case qPwdCur = ""
                            Call qPwd_Dsp(11, "現在の")
                            Call aXta_Mve(SaveSheet, 1, 1)
                            SaveSheet.Focus()
                            Exit Sub
                        Case qPwdCur = qPwdSys
                        Case qPwdCur = Password.qPwdSve

                        Case Else
                            Call qPwd_Dsp(21, "現在の")
                            Call aXta_Mve(SaveSheet, 1, 1)
                            SaveSheet.Focus()
                            Exit Sub
                    End Select
                End If

                '### 保存パスワード取得
                qPwdNew = qXta_Get(SaveSheet, 1, 2, 1, False)

                '### 確認用パスワード取得
                qPwdChk = qXta_Get(SaveSheet, 1, 3, 1, False)

                ' The mismatch test comes first. New "abc" with confirmation "" gives code 22 and
                ' moves the cursor to column 2. Both empty are equal, so that case reaches code 31
                ' and moves focus to the delete button, since clearing is done there, not by
                ' saving a blank.
                Select Case True
                    Case Not qPwdNew = qPwdChk
                        Call qPwd_Dsp(22, "")
                        Call aXta_Mve(SaveSheet, 1, 2)
                        SaveSheet.Focus()
                        Exit Sub
                    Case qPwdNew = ""
                        Call qPwd_Dsp(31, "")
                        DeletePasswordButton.Focus()
                        Exit Sub

                End Select

                '### 保存パスワードセット
                Password.qPwdSve = qPwdNew

                '### 簡易パスワードの保存
                If Not SaveFile("pwd", "") Then
                    Exit Sub
                End If

                '### メッセージ表示
                Call qPwd_Dsp(51, "")

            ' Check mode reads column 2 of CheckSheet, because column 1 holds the machine name
            ' written by aPwd_SetCon.
            Case Else
                '### データ取得
                qPwdCur = qXta_Get(CheckSheet, 1, 2, 1, False)

                Select Case True
                    Case qPwdCur = ""
                        Call qPwd_Dsp(11, "")
                        Call aXta_Mve(CheckSheet, 1, 2)
                        CheckSheet.Focus()
                        Exit Sub
                    ' Entering the system password here does not let the user through. It shows
                    ' the stored password with code 41 and keeps the form open for a normal entry.
                    Case qPwdCur = qPwdSys
                        Call qPwd_Dsp(41, Password.qPwdSve)
                        Call aXta_Mve(CheckSheet, 1, 2)
                        CheckSheet.Focus()
                        Exit Sub
                    ' A match drops through to set SameAsPrevious to True and then closes the
                    ' form. Every other case exits without setting it.
                    Case qPwdCur = Password.qPwdSve

                    Case Else
                        Call qPwd_Dsp(21, "")
                        Call aXta_Mve(CheckSheet, 1, 2)
                        CheckSheet.Focus()
                        Exit Sub
                End Select

                '### 終了更新 : メニュー選択処理をLoad時に参照させるために設定
                Password.SameAsPrevious = True

        End Select

        '### 終了
        Me.Close()
    End Sub

    '===================================================================================================
    '   プロパティ定義
    '---------------------------------------------------------------------------------------------------
    '       Argument    :   None
    '===================================================================================================
    Private Sub aPwd_Prp()
        Dim nCol As Integer = 0

        ' Only one sheet is shown per mode, and MainContainer's height is recomputed from the
        ' visible sheet.
        Select Case Password.qKnd
            Case "sve"
                CheckSheet.Visible = False

                With SaveSheet
                    ' SaveSheet is moved to CheckSheet's top so it takes the hidden sheet's place.
                    ' With Top 10, Height 90 and a label height of 40, the container becomes 10 +
                    ' 90 + 40 + 60 = 200.
                    .Top = CheckSheet.Top
                    MainContainer.Height = .Top + .Height + SaveMessageLabel.Height + 60
                End With

            Case Else
                SaveSheet.Visible = False

                With CheckSheet
                    ' Check mode has no message label below the sheet, so only a fixed 48 is added
                    ' under it.
                    MainContainer.Height = .Top + .Height + 48
                End With

                ' Enter anywhere on the form presses BtnEnt1 in check mode only. BtnEsc1's caption
                ' changes so that cancelling reads as quitting.
                Me.AcceptButton = BtnEnt1
                BtnEsc1.Text = "終了(&X)"
        End Select

        '### 画面Style設定
        Call ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '### WORKシート設定
        Select Case Password.qKnd
            Case "sve"
                ' In both branches the same o0XtaT settings are assigned between aXta_IniStr and
                ' aXta_Ini. They differ only in which sheet is passed.
                Call aXta_IniStr(XtaColorTable(1),
                                 XtaColorTable(2),
                                 XtaColorTable(3))
                With o0XtaT
                    .nOprMod = nOprMod.eNrm_Ncl_Edt
                    .bCelEdt = True
                    .bResizeCol = False
                    .nScrBar = 0
                    .nBdrSty = 0
                    .nRowHei = -1
                End With
                Call aXta_Ini(SaveSheet)

                ' Columns 1 to 3 are formatted with 60, the same limit quoted in
                ' SaveMessageLabel's text. Changing one without the other makes the guidance
                ' wrong.
                For nCol = 1 To 3
                    Call aXta_FmtTxt(SaveSheet, 1, nCol, False, 60, True)
                Next

                ' The current-password column gets EditColorSmoke, and the new and confirmation
                ' columns get EditColorIvory.
                Call aXta_Clr(SaveSheet, 1, 1, Color.Black, EditColorSmoke)
                Call aXta_Clr(SaveSheet, 1, 2, Color.Black, EditColorIvory)
                Call aXta_Clr(SaveSheet, 1, 3, Color.Black, EditColorIvory)
                ' The delete button is made visible in save mode, where aPwd_Pwx can clear the
                ' stored password.
                DeletePasswordButton.Visible = True
                With SaveMessageLabel

                    .Text = "現在のパスワードがあれば入力し、なければ空欄にしてください。" & vbCrLf &
                    "新しいパスワードと確認用パスワードは同一にして、半角英数字（" & 60 & "文字まで）で入力してください。" & vbCrLf &
                    "［パスワード削除］は、保存パスワードを削除し、パスワード管理を中止します。"
                    .Visible = True
                End With

                BottomLabel.Text = "新しいパスワードを保存します。"

            Case Else
                Call aXta_IniStr(XtaColorTable(1),
                                 XtaColorTable(2),
                                 XtaColorTable(3))
                With o0XtaT
                    .nOprMod = nOprMod.eNrm_Ncl_Edt
                    .bCelEdt = True
                    .bResizeCol = False
                    .nScrBar = 0
                    .nBdrSty = 0
                    .nRowHei = -1
                End With
                Call aXta_Ini(CheckSheet)
                ' Column 1, which holds the machine name, is coloured Silver. The entry column 2
                ' uses EditColorSmoke, matching the current-password column in save mode.
                Call aXta_FmtTxt(CheckSheet, 1, 1, False, 60, True)

                Call aXta_Clr(CheckSheet, 1, 1, Color.Black, Color.Silver)
                Call aXta_Clr(CheckSheet, 1, 2, Color.Black, EditColorSmoke)

                ' In check mode the form is also set TopMost, so it stays above other windows
                ' while waiting for the password.
                BottomLabel.Text = "パスワードを英数字で入力してください。"

                '### 常に手前
                Me.TopMost = True
        End Select

        '### ToolTip設定
        Call a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

    End Sub

    '===================================================================================================
    '   パスワード削除
    '---------------------------------------------------------------------------------------------------
    '       Argument    :   None
    '       Return      :   None
    '===================================================================================================
    Private Sub aPwd_Pwx()
        ' Deleting goes through the same current-password check as saving. When no password is
        ' stored, or in check mode, it goes straight to the confirmation box.
        Dim qPwdCur As String = ""
        Dim qPwdSys As String = ""

        '### システムパスワード
        qPwdSys = GetSystemPassword()

        '### パラメータ抽出
        Select Case Password.qKnd
            ' Here too the system password or the stored one passes, and an empty or wrong entry
            ' stops with codes 11 or 21 on column 1.
            Case "sve"

                '###   パスワードがセットされている時は、チェック !
                If Not Password.qPwdSve = "" Then

                    '### データ取得
                    qPwdCur = qXta_Get(SaveSheet, 1, 1, 1, False)

                    Select Case True
                        Case qPwdCur = ""
                            Call qPwd_Dsp(11, "現在の")
                            Call aXta_Mve(SaveSheet, 1, 1)
                            SaveSheet.Focus()
                            Exit Sub
                        Case qPwdCur = qPwdSys
                        Case qPwdCur = Password.qPwdSve

                        Case Else
                            Call qPwd_Dsp(21, "現在の")
                            Call aXta_Mve(SaveSheet, 1, 1)
                            SaveSheet.Focus()
                            Exit Sub
                    End Select
                End If
        End Select

        '### 確認用メッセージ表示
        q0Msg = "保存しているパスワードを削除します。" & vbCrLf &
                vbCrLf &
                "よろしいですか？"
        q0Ttl = "■ パスワード削除 ■"
        ' Only a return of 1 from n_MsgBox proceeds. Any other result leaves Password.qPwdSve
        ' unchanged and the form open.
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
            Exit Sub
        End If

        '### 保存パスワードクリア
        Password.qPwdSve = ""

        '### 簡易パスワードの保存
        If SaveFile("pwd", "") Then
            ' The deleted message appears only when SaveFile succeeds. The form closes either way,
            ' with Password.qPwdSve already cleared in memory.
            Call qPwd_Dsp(91, "")
        End If

        '### 終了
        Me.Close()
    End Sub

    '===================================================================================================
    '   SetD
    '---------------------------------------------------------------------------------------------------
    '       Argument    :   None
    '       Return      :   None
    '===================================================================================================
    Private Sub aPwd_SetCon()
        Dim qTrm As String = ""

        Select Case Password.qKnd
            ' Save mode needs no prefilled data, so its sheet starts empty.
            Case "sve"

            Case Else
                '### 端末名取得
                qTrm = Environment.MachineName

                ' The local machine name fills row 1, column 1 of CheckSheet, shown beside the
                ' password entry in column 2.
                Call aXta_SetTxt(CheckSheet, 1, 1, qTrm, 1)

        End Select


    End Sub

End Class
