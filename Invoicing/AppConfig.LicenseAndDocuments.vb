' Detects the license and manages the list of document files for the current group. Three license
' sources each fill o1App.nKndApp, Edition and UserCount: a dko1.lic file (kind 3), a typed key
' (kind 1) and a wsl5.lic file (kind 2). The document operations load, create, copy, delete and
' move files. Each one takes the rows picked on the flx1 screen from MessageDialogs.n0Lnk and
' n0LnkA, reads column 23 of the ListForm sheet for those rows, and passes that text to
' BillingLoader.CopyOrMoveFiles before it patches or reloads the sheet. The last helpers add up
' data-file sizes, find the last detail row and turn that row count into a page count.
Option Strict Off
Option Explicit On

Imports System.IO
Imports GrapeCity.Win.ElTabelleSheet

Partial Module AppConfig
    ''' <summary>
    ''' Returns False when the directory check fails, when dko1.lic is absent, or when the file
    ''' cannot be read; in those cases bRetUse is left as the caller passed it. Returns True only
    ''' after the file is read, and then bRetUse reports whether the key and the expiry both passed.
    ''' </summary>
    Public Function CheckAnywhereLicense(ByRef bRetUse As Boolean) As Boolean
        'Ret Use...ファイル作成後も使用できる（登録プロダクトの使用不可条件に抵触しない）か？
        CheckAnywhereLicense = False

        Dim bUse As Boolean = True
        Dim bDir1 As Boolean = False
        Dim nUsr As Integer = 0
        Dim sDte As String = ""
        Dim sRetKey As String = ""

        ' The license file is looked for in the folder given by q_AppPth, so its presence alone
        ' decides whether this license path applies.
        Dim sDkoPth As String = MessageDialogs.q_AppPth(True) & "dko1.lic"
        Dim sDkoFil As String = sDkoPth
        If MessageDialogs.b_Dir1(sDkoFil, bDir1, 0, "") = False Then Exit Function

        If bDir1 = True Then

            If MessageDialogs.b_Dko1Lod(sDkoFil, sRetKey, nUsr, 0, "") = False Then Exit Function
            Dim sKey As String = sRetKey
            ' Only one letter in either case is accepted, and it maps to the same edition codes
            ' that ApplyLicenseKey and LoadPackLicense store in o1App.Edition. Any other key marks
            ' the license unusable.
            Select Case sKey
                Case "H", "h"
                    sRetKey = "hyp"
                Case "A", "a"
                    sRetKey = "ace"
                Case "L", "l"
                    sRetKey = "lit"
                Case "B", "b"
                    sRetKey = "bgn"
                Case Else
                    bUse = False
            End Select

            ' nUsr from b_Dko1Lod is compared against n_Dte("now") and is also formatted as a date
            ' below, so it acts as the last usable date. A value equal to today still counts as
            ' valid.
            If nUsr >= MessageDialogs.n_Dte("now") Then
                o1App.nKndApp = 3
                o1App.Edition = sRetKey
                o1App.UserCount = 1
                o1App.nDkoUse = nUsr
            Else
                bUse = False
            End If

            If bUse = False Then
                ' The expiry is formatted only for the message text; if formatting fails, the
                ' message simply omits the date instead of aborting the check.
                Try
                    sDte = "（" & MessageDialogs.q_Dte(nUsr, False, 11) & "まで）"
                Catch ex As Exception
                    sDte = ""
                End Try

                MessageDialogs.q0Msg = "どこでも『見積番』の使用期限外" & sDte & "か、不正ファイルです。" & vbCrLf _
                          & vbCrLf _
                          & "『見積番』の「初期メニュ」で、［どこでも『見積番』］処理を実行してください。"
                MessageDialogs.q0Ttl = "■ 使用不可 ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                bRetUse = False
            End If

            bRetUse = bUse
            CheckAnywhereLicense = True

        End If
    End Function
    ''' <summary>
    ''' Matches the whole key exactly against four fixed values. Each value is a substring starting
    ''' at character 21 of its literal, and each match selects one edition. Any other key leaves
    ''' o1App untouched and returns False.
    ''' </summary>
    Public Function ApplyLicenseKey(ByVal qLicKey As String) As Boolean
        ApplyLicenseKey = False
        Dim sRet As String = ""
        Dim sToHyp As String = Mid("LICENSE_KEY_TABLE_1_PLACEHOLDER_KEY_HYP", 21, 36)
        Dim sFmHyp As String = Mid("LICENSE_KEY_TABLE_2_PLACEHOLDER_KEY_ACE", 21, 36)
        Dim sToBgn As String = Mid("LICENSE_KEY_TABLE_3_PLACEHOLDER_KEY_LIT", 21, 36)
        Dim sFmBgn As String = Mid("LICENSE_KEY_TABLE_4_PLACEHOLDER_KEY_BGN", 21, 36)
        Dim sLicKeyI As String = qLicKey
        Select Case sLicKeyI
            Case sToHyp : sRet = "hyp"
            Case sFmHyp : sRet = "ace"
            Case sToBgn : sRet = "lit"
            Case sFmBgn : sRet = "bgn"
            Case Else : GoTo Bye_1
        End Select

        '通常ライセンス有
        o1App.nKndApp = 1
        o1App.Edition = sRet
        o1App.UserCount = 1

        ApplyLicenseKey = True
Bye_1:
    End Function
    ''' <summary>
    ''' Returns True only when wsl5.lic exists, reads as text, decodes to the application code
    ''' "mib6", has a user count from 1 to 999, and has an edition of hyp, ace or lit. Any failed
    ''' step returns False without changing o1App.
    ''' </summary>
    Public Function LoadPackLicense() As Boolean
        LoadPackLicense = False
        Dim nUsr As Integer = 0
        Dim qApp As String = ""
        Dim qEdi As String = ""
        Dim qLic As String = ""
        Dim sLicFilI As String = MessageDialogs.q_AppPth(True) & "wsl5.lic"

        Dim bDir1 As Boolean = False
        If MessageDialogs.b_Dir1(sLicFilI, bDir1, 0, "") = False Then Exit Function
        If bDir1 = False Then GoTo Bye_1

        If MessageDialogs.b_FilTxtI(sLicFilI, 0, qLic, 0, "") = False Then GoTo Bye_1

        ' a_Lic5Dec fills nUsr, qApp and qEdi by reference from the file text; only those three
        ' outputs are checked below.
        MessageDialogs.a_Lic5Dec(qLic, nUsr, qApp, qEdi, "", "")
        If qApp <> "mib6" Then GoTo Bye_1
        ' Zero, negative and counts of 1000 or more all fall to Case Else and reject the file.
        Select Case nUsr
            Case 1 To 999 'BASIC（BAS500）以上のLicense数が対象
            Case Else : GoTo Bye_1
        End Select
        Select Case qEdi
            Case "hyp", "ace"
            Case "lit"
            Case Else : GoTo Bye_1
        End Select

        ' Unlike kinds 1 and 3, which fix UserCount at 1, this path stores the decoded user count.
        o1App.nKndApp = 2
        o1App.Edition = qEdi
        o1App.UserCount = nUsr
        LoadPackLicense = True
Bye_1:
    End Function
    ''' <summary>
    ''' Loads the "aas" list for o1App.nGrpNow into ListForm.DataSheet. If the group turns out to
    ''' have no rows, it creates one document so the list is never left empty.
    ''' </summary>
    Public Function LoadGroupDocuments() As Boolean
        'OUT: ListForm.DataSheet
        LoadGroupDocuments = False

        aZzc_Msg(True, "しばらくお待ちください…")
        ScreenRouter.StartForm.GroupLabel.Text = AppStartup.GroupNames(o1App.nGrpNow)
        ' The group label is set before loading, so it shows the new group even when the load
        ' fails.
        If BillingLoader.LoadFile("aas", "") = False Then GoTo Bye_1

        ' An empty group is not an error: CreateEmptyDocument adds the first file, and only a
        ' failure there fails this load.
        If ScreenRouter.ListForm.DataSheet.MaxRows = 0 Then
            If CreateEmptyDocument() = False Then GoTo Bye_1
        End If

        aZzc_NavDsp()
        LoadGroupDocuments = True
' The wait message is hidden on every path, success or failure, because every exit passes through
' this label.
Bye_1:
        aZzc_Msg(False, "しばらくお待ちください…")
        ' The message tells the user the program will be force-closed, but this function only
        ' returns False; closing is up to the caller, as MoveDocuments does.
        If LoadGroupDocuments = False Then
            MessageDialogs.q0Msg = "ファイルエラーのため処理できません。" & vbCrLf _
                          & "" & vbCrLf _
                          & "ファイルの安全のために、一度『見積番 6.0』を強制終了します。" & vbCrLf _
                          & vbCrLf _
                          & "少し時間をおいてから、『見積番 6.0』を再起動してください。"
            MessageDialogs.q0Ttl = "■ ファイルエラー ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Loads the "aax" data through BillingLoader and returns its success. The wait message is
    ''' hidden on every path.
    ''' </summary>
    Public Function LoadDocumentList() As Boolean
        LoadDocumentList = False

        aZzc_Msg(True, "しばらくお待ちください…")
        If BillingLoader.LoadFile("aax", "") = False Then GoTo Bye_1

        LoadDocumentList = True
Bye_1:
        aZzc_Msg(False, "しばらくお待ちください…")
        If LoadDocumentList = False Then
            ' On failure the user is sent back to the "aas" list screen and told so, but only when
            ' another kind is active. If the list kind is already "aas", the function returns
            ' False without any message.
            If AppStartup.AaaKind <> "aas" Then
                Call ScreenRouter.StartForm.ChangeKindOrDefault("aas")

                MessageDialogs.q0Msg = "ファイルエラーのため処理できません。" & vbCrLf _
                              & vbCrLf _
                              & "安全のために「一覧選択」画面に移ります。" & vbCrLf _
                              & vbCrLf _
                              & "その後「最新の情報に更新」機能を実行するか、" & vbCrLf _
                              & "『見積番 6.0』を一度終了してから再起動してください。"
                MessageDialogs.q0Ttl = "■ ファイルエラー ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

                Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' Tells the user the current group has no documents, then relies on bZzc_FilNew to create one.
    ''' The result is the success of that creation.
    ''' </summary>
    Public Function CreateEmptyDocument() As Boolean
        CreateEmptyDocument = False

        'aam1　新規作成
        MessageDialogs.q0Msg = "現在のグループ「" & AppStartup.GroupNames(o1App.nGrpNow) & "」に書類ファイルが登録されていませんので、書類ファイルを一つ新規作成します。"
        MessageDialogs.q0Ttl = "■ 書類ファイル新規作成 ■"
        MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
        If bZzc_FilNew() = False Then Exit Function

        CreateEmptyDocument = True
    End Function
    ''' <summary>
    ''' Copies the selected files either within the current group or into a group the user picks. A
    ''' cancel or a capacity refusal returns True, so False means only a real failure in selection,
    ''' the capacity check or the copy itself.
    ''' </summary>
    Public Function CopyDocuments() As Boolean
        'Flx1選択分コピー
        'OUT: Aas1.Flx1（選択行下に追加コピー）
        CopyDocuments = False

        Dim nRow As Integer = 0
        Dim nGrpDst As Integer = 0
        Dim nLastPre As Integer = 0
        Dim i As Integer = 0
        Dim bRowS As Boolean = False
        Dim iRet() As String
        Dim c() As String

        'エラー時メッセージ文字列
        Dim qGrpWrk As String = ""
        Dim msg02 As String = ""

        ' The flx1 screen in "cpy" mode leaves the number of chosen rows in n0Lnk and their
        ' 1-based sheet row numbers in n0LnkA(1..n0Lnk).
        Call ScreenRouter.ShowScreen("flx1", "cpy")

        'nSel設定
        nRow = MessageDialogs.n0Lnk '選択flx行数
        If nRow = 0 Then
            CopyDocuments = True
            GoTo Bye_1
        End If

        ' Both arrays are used from index 1 to nRow, which matches the 1-based numbering of
        ' n0LnkA.
        ReDim iRet(nRow + 1)
        ReDim c(nRow + 1)

        'コピー先グループ決定
        Select Case o1Max.nGrpS
            Case 1
                '「グループにコピー」メニュ時
                If bZzc_AasRowPls(o1App.nGrpNow, nRow, bRowS) = False Then GoTo Bye_1
                If bRowS = False Then
                    '現在のグループのnAasRowSが溢れる時、Errとする
                    MessageDialogs.q0Msg = "書類ファイルを選択分（" & Format(nRow, "###,###,##0") & "行）コピーすると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、書類ファイルをコピーできません。" & vbCrLf _
                                  & vbCrLf _
                                  & "最大１グループ保存数までの範囲で、再度選択しなおしてください。"
                    MessageDialogs.q0Ttl = "■ 最大１グループ保存数オーバー ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                    CopyDocuments = True
                    GoTo Bye_1
                End If
                'コピー実行ﾒｯｾｰｼﾞ
                MessageDialogs.q0Msg = "書類ファイル選択分（" & Format(nRow, "###,###,##0") & "行）コピーします。" & vbCrLf _
                              & vbCrLf _
                              & "書類ファイルをコピーしてよろしいですか？"
                MessageDialogs.q0Ttl = "■ 書類ファイルコピー ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then CopyDocuments = True : GoTo Bye_1
                nGrpDst = o1App.nGrpNow '上書きモデルでは同一グループのみ
            Case Else
                '「グループにコピー」メニュ時
                Call ResetSelection()
                ' The picker is primed to choose a group and to preselect the current one;
                ' IsEntered False means the user backed out.
                Selection.Kind = "grp"
                Selection.Selection = o1App.nGrpNow
                Call ScreenRouter.ShowScreen("sel1", "")
                If Selection.IsEntered = False Then CopyDocuments = True : GoTo Bye_1
                nGrpDst = Selection.Selection '選択Grp
                ' The capacity check runs against the chosen destination, so copying into the same
                ' group still counts the added rows.
                If bZzc_AasRowPls(nGrpDst, nRow, bRowS) = False Then GoTo Bye_1
                Select Case nGrpDst
                    Case o1App.nGrpNow
                        qGrpWrk = "同一グループ"
                        msg02 = ""
                    Case Else
                        qGrpWrk = "「" & AppStartup.GroupNames(nGrpDst) & "」グループ"
                        msg02 = qGrpWrk & "に"
                End Select
                If bRowS = False Then
                    '現在のグループのnAasRowSが溢れる時、Errとする
                    MessageDialogs.q0Msg = msg02 & "書類ファイルを選択分（" & Format(nRow, "###,###,##0") & "行）コピーすると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、書類ファイルをコピーできません。"
                    MessageDialogs.q0Ttl = "■ 最大１グループ保存数オーバー ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                    CopyDocuments = True
                    GoTo Bye_1
                End If
                'コピー実行ﾒｯｾｰｼﾞ
                MessageDialogs.q0Msg = "書類ファイルを選択分（" & Format(nRow, "###,###,##0") & "行）、" & qGrpWrk & "にコピーします。" & vbCrLf _
                              & vbCrLf _
                              & "書類ファイルをコピーしてよろしいですか？"
                MessageDialogs.q0Ttl = "■ 書類ファイルコピー ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then CopyDocuments = True : GoTo Bye_1
        End Select

        aZzc_Msg(True, "しばらくお待ちください…")
        Dim XtaAas1 As GrapeCity.Win.ElTabelleSheet.Sheet = ScreenRouter.ListForm.DataSheet

        For i = 1 To nRow
            ' Position takes column then row, both 0-based, so this reads column 23 of the
            ' selected 1-based row. For example, n0LnkA(1)=5 gives Position(22, 4).
            XtaAas1.CellPosition = New Position(23 - 1, MessageDialogs.n0LnkA(i) - 1)
            c(i) = XtaAas1.CellText
        Next

        XtaAas1 = Nothing

        'ファイルコピー
        If BillingLoader.CopyOrMoveFiles("cpy", o1App.nGrpNow, nGrpDst, nRow, c, iRet) = False Then GoTo Bye_1

        '画面出力	コピーしたデータを一覧の最終行下に表示
        Select Case nGrpDst
            Case o1App.nGrpNow
                With ScreenRouter.ListForm.DataSheet
                    .Redraw = False
                    ' New rows go after the old last row. For example, with MaxRows 10 and 3
                    ' copied files, rows 11, 12 and 13 receive iRet(1) to iRet(3) across columns 3
                    ' to 23.
                    nLastPre = .MaxRows 'MaxRows表示行数+非表示スキップ行数
                    .MaxRows += nRow    'MaxRows表示行数+非表示スキップ行数+選択行数
                    For i = 1 To nRow
                        Call SheetHelper.aXta_SetClpFlx(ScreenRouter.ListForm.DataSheet, 3, nLastPre + i, 23, nLastPre + i, iRet(i), 1, False)
                    Next i

                    aZzc_NavDsp()
                    .Redraw = True

                End With
        End Select

        CopyDocuments = True

Bye_1:
        aZzc_Msg(False, "しばらくお待ちください…")
    End Function
    ''' <summary>
    ''' Deletes the selected files and their list rows. If that empties the group, it creates a new
    ''' document so the list keeps at least one entry. A cancel or an empty selection returns True.
    ''' </summary>
    Public Function bZzc_FlxDel() As Boolean
        'Flx1選択分削除
        bZzc_FlxDel = False

        Dim nRow As Integer = 0
        ' The row numbers are copied out of n0LnkA so that aZzc_FilDel receives them after
        ' CopyOrMoveFiles has run.
        Dim nLnkA() As Integer
        Dim c() As String
        Dim i As Integer

        Call ScreenRouter.ShowScreen("flx1", "del")

        nRow = MessageDialogs.n0Lnk '選択flx行数
        If nRow = 0 Then
            bZzc_FlxDel = True
            GoTo Bye_1
        End If

        ReDim nLnkA(nRow + 1)
        ReDim c(nRow + 1)
        ' A delete produces no new rows, so the result array passed to CopyOrMoveFiles holds only
        ' index 0.
        Dim iRet(0) As String

        '削除確認　MSG
        MessageDialogs.q0Msg = "書類ファイルを選択分（" & Format(nRow, "###,###,##0") & "行）、削除します。" & vbCrLf _
                      & vbCrLf _
                      & "書類ファイルを削除してよろしいですか？"
        MessageDialogs.q0Ttl = "■ 書類ファイル削除 ■"
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then bZzc_FlxDel = True : GoTo Bye_1

        aZzc_Msg(True, "しばらくお待ちください…")
        Dim XtaAas1 As GrapeCity.Win.ElTabelleSheet.Sheet = ScreenRouter.ListForm.DataSheet

        For i = 1 To nRow
            nLnkA(i) = MessageDialogs.n0LnkA(i)  '長さn0Lnkの行数データ

            XtaAas1.CellPosition = New Position(23 - 1, MessageDialogs.n0LnkA(i) - 1)
            c(i) = XtaAas1.CellText
        Next

        XtaAas1 = Nothing

        'ファイル削除実行
        If BillingLoader.CopyOrMoveFiles("del", o1App.nGrpNow, 0, nRow, c, iRet) = False Then GoTo Bye_1

        ' aZzc_FilDel removes the sheet rows whose numbers were saved in nLnkA.
        Call aZzc_FilDel(nRow, nLnkA)
        aZzc_NavDsp()

        aZzc_Msg(False, "しばらくお待ちください…")

        If ScreenRouter.ListForm.DataSheet.MaxRows = 0 Then
            '一覧が空の際は処理後にCreateEmptyDocument()コール
            If CreateEmptyDocument() = False Then
                MessageDialogs.q0Msg = "ファイルエラーのため処理できません。" & vbCrLf _
                              & vbCrLf _
                              & "ファイルの安全のために、一度『見積番 6.0』を強制終了します。" & vbCrLf _
                              & vbCrLf _
                              & "少し時間をおいてから、『見積番 6.0』を再起動してください。"
                MessageDialogs.q0Ttl = "■ ファイルエラー ■"
                MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                ScreenRouter.StartForm.Close()
                GoTo Bye_1
            End If
        End If

        bZzc_FlxDel = True
Bye_1:
        aZzc_Msg(False, "しばらくお待ちください…")
    End Function
    ''' <summary>
    ''' Moves the selected files within the current group or to a picked group, then reloads the
    ''' whole current group from file. No rows are patched in place, because the moved rows may have
    ''' left this list.
    ''' </summary>
    Public Function MoveDocuments() As Boolean
        MoveDocuments = False

        Dim bRowS As Boolean = False
        Dim nRow As Integer = 0
        Dim nGrpDst As Integer = 0
        Dim qGrpNowMsg As String = ""
        Dim msg02 As String = ""
        Dim i As Integer
        Dim iRet() As String
        Dim c() As String

        Call ScreenRouter.ShowScreen("flx1", "mve")

        'nSel設定
        nRow = MessageDialogs.n0Lnk '選択flx行数
        If nRow = 0 Then
            MoveDocuments = True
            GoTo Bye_1
        End If

        ReDim iRet(nRow + 1)
        ReDim c(nRow + 1)

        '移動先グループ決定
        Select Case o1Max.nGrpS
            Case 1
                '「グループに移動」メニュ時
                '「現在のグループ○に移動します」処理開始MSGとする
                MessageDialogs.q0Msg = "書類ファイル選択分（" & Format(nRow, "###,###,##0") & "行）移動します。" & vbCrLf _
                              & vbCrLf _
                              & "書類ファイルを移動してよろしいですか？"
                MessageDialogs.q0Ttl = "■ 書類ファイル移動 ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then MoveDocuments = True : GoTo Bye_1
                ' With only one group allowed, the move targets the current group itself.
                nGrpDst = o1App.nGrpNow '上書きモデルでは同一グループのみ
            Case Else
                '「グループに移動」メニュ時
                Call ResetSelection()
                Selection.Kind = "grp"
                Selection.Selection = o1App.nGrpNow
                Call ScreenRouter.ShowScreen("sel1", "")
                If Selection.IsEntered = False Then MoveDocuments = True : GoTo Bye_1
                nGrpDst = Selection.Selection '選択Grp
                'N対１モデルでは選択不可以外のグループに移動可能
                Select Case nGrpDst
                    Case o1App.nGrpNow
                        qGrpNowMsg = "同一グループ"
                        msg02 = ""
                    Case Else
                        qGrpNowMsg = "「" & AppStartup.GroupNames(nGrpDst) & "」グループ"
                        msg02 = qGrpNowMsg & "に"
                        ' Capacity is checked only for a different destination, since moving
                        ' within the same group does not raise its row count.
                        If bZzc_AasRowPls(nGrpDst, nRow, bRowS) = False Then GoTo Bye_1
                        If bRowS = False Then
                            '現在のグループのnAasRowSが溢れる時、Errとする
                            MessageDialogs.q0Msg = msg02 & "書類ファイルを移動すると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、書類ファイルを移動できません。"
                            MessageDialogs.q0Ttl = "■ 最大１グループ保存数オーバー ■"
                            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                            MoveDocuments = True
                            GoTo Bye_1
                        End If
                End Select
                '移動実行ﾒｯｾｰｼﾞ
                MessageDialogs.q0Msg = "書類ファイルを選択分（" & Format(nRow, "###,###,##0") & "行）、" & qGrpNowMsg & "に移動します。" & vbCrLf _
                              & vbCrLf _
                              & "書類ファイルを移動してよろしいですか？"
                MessageDialogs.q0Ttl = "■ 書類ファイル移動 ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then MoveDocuments = True : GoTo Bye_1
        End Select

        aZzc_Msg(True, "しばらくお待ちください…")

        Dim XtaAas1 As GrapeCity.Win.ElTabelleSheet.Sheet = ScreenRouter.ListForm.DataSheet

        For i = 1 To nRow
            XtaAas1.CellPosition = New Position(23 - 1, MessageDialogs.n0LnkA(i) - 1)
            c(i) = XtaAas1.CellText
        Next

        XtaAas1 = Nothing

        'ファイル移動実行
        If BillingLoader.CopyOrMoveFiles("mve", o1App.nGrpNow, nGrpDst, nRow, c, iRet) = False Then GoTo Bye_1

        ' If the reload fails after the files have moved, FlowState is set to "abt" and the start
        ' form is closed. The function then returns False.
        If LoadGroupDocuments() = False Then
            AppStartup.FlowState = "abt"
            ScreenRouter.StartForm.Close()
        Else
            MoveDocuments = True
        End If

Bye_1:
        aZzc_Msg(False, "しばらくお待ちください…")
    End Function
    ''' <summary>
    ''' qKnd "sve" always opens the pwd1 screen once the password file has loaded. Any other kind
    ''' opens it only when a password is stored, and passes straight through with True when none is
    ''' stored. True after the screen requires Password.SameAsPrevious.
    ''' </summary>
    Public Function HandlePassword(ByVal qKnd As String) As Boolean
        Dim bRet As Boolean = False
        HandlePassword = False

        ' The Password fields are reset before loading, so qPwdSve ends up holding only what the
        ' "pwd" load stores in it. SameAsPrevious then reflects only this prompt.
        Password.qKnd = qKnd
        Password.qPwdSve = ""
        Password.SameAsPrevious = False

        bRet = BillingLoader.LoadFile("pwd", "")
        ' A load failure always returns False. Only the message differs by kind: a plain error for
        ' "sve", and a shutdown notice for the others.
        If bRet = False Then
            Select Case qKnd
                Case "sve"
                    MessageDialogs.q0Msg = "ファイルエラーのため、パスワード処理できませんでした。"
                    MessageDialogs.q0Ttl = "■ ファイルエラー ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                Case Else
                    MessageDialogs.q0Msg = "ファイルエラーのため処理できませんので、一度『見積番 6.0』を強制終了します。" & vbCrLf _
                                  & vbCrLf _
                                  & "考えられる対策を施してから、『見積番 6.0』を再起動してください。"
                    MessageDialogs.q0Ttl = "■ ファイルエラー ■"
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
            End Select
        Else
            Select Case qKnd
                Case "sve"
                Case Else
                    If Password.qPwdSve = "" Then HandlePassword = True : GoTo Bye_1
            End Select
            Call ScreenRouter.ShowScreen("pwd1", "")
            If Password.SameAsPrevious = False Then Exit Function
            HandlePassword = True
        End If

Bye_1:
    End Function
    ''' <summary>
    ''' Adds up, in bytes, the sizes of the mib6x*.mdb and mib6x*.msx files in the o1App.DbNotice
    ''' folder. It returns -1 if either folder listing fails, and any partial sum is discarded.
    ''' </summary>
    Public Function mZzc_DatCapacity() As Long
        '  以下のファイルの容量を戻す（単位バイト）
        '・mib6x*.mdb
        '・mib6x*.msx

        mZzc_DatCapacity = 0
        Dim nAtr As Integer = 0
        Dim nMdb As Integer = 0
        Dim nMsx As Integer = 0
        Dim i As Integer = 0
        Dim sErr As String = ""
        Dim sMdb() As String = New String(0) {}
        Dim sMsx() As String = New String(0) {}
        Dim sDir As String = ""
        Dim fi As FileInfo

        '*.MDBサイズ加算

        sDir = MessageDialogs.q_AddYen(o1App.DbNotice) & "mib6x*.mdb"
        ' b_Dir3 returns the number of matches in nMdb and the full paths in sMdb from index 1,
        ' which is why the loop starts at 1.
        If MessageDialogs.b_Dir3(sDir, nMdb, sMdb, nAtr, sErr) = False Then mZzc_DatCapacity = -1 : GoTo Bye_1

        For i = 1 To nMdb
            fi = New FileInfo(sMdb(i))
            ' The sum is kept as a Long, because file lengths are Long and the total of several
            ' database files can pass the Integer range.
            mZzc_DatCapacity += fi.Length
        Next i

        '*.MSXサイズ加算

        sDir = MessageDialogs.q_AddYen(o1App.DbNotice) & "mib6x*.msx"
        If MessageDialogs.b_Dir3(sDir, nMsx, sMsx, nAtr, sErr) = False Then mZzc_DatCapacity = -1 : GoTo Bye_1

        For i = 1 To nMsx
            fi = New FileInfo(sMsx(i))
            mZzc_DatCapacity += fi.Length
        Next i

Bye_1:
    End Function
    ''' <summary>
    ''' nAamRowS is the number of rows on the first page, and each later page holds nAamRowS +
    ''' nAamAddS rows. The data row count comes from nZzc_AamRowS scanning the whole DetailForm
    ''' sheet.
    ''' </summary>
    Public Function CalcPageCount(ByVal nAamRowS As Integer, ByVal nAamAddS As Integer) As Integer
        '見積書の表示ページの算出と前後ページコマンド作成用

        CalcPageCount = 0
        Dim nRowS As Integer = 0
        Dim nRemain As Integer = 0

        nRowS = nZzc_AamRowS()          '入力データ行数を集計し返す

        ' A sheet with no data rows reports 0 pages, not 1.
        If nRowS <= 0 Then
            CalcPageCount = 0
            Exit Function
        End If

        '総ページ数算出
        nRemain = nRowS - nAamRowS    'データ残行数算出

        ' Data that fits on the first page gives exactly one page.
        If nRemain <= 0 Then
            'データ残行数が０以下なら1pge
            CalcPageCount = 1
            Exit Function
        End If

        'データ残行数（データ行数）が有る場合
        'データの頭からー＞１ページ目の行数、その残りー＞以降のページを追加

        '総ページ数段階１計算
        CalcPageCount = 1 + nRemain \ (nAamRowS + nAamAddS)

        '残り１ページにも達しない行数（余り）を加算
        If nRemain Mod (nAamRowS + nAamAddS) > 0 Then
            CalcPageCount += 1
        End If

    End Function
    ''' <summary>
    ''' Returns the position in AppStartup.AamPropTexts whose text equals column 2 of the given
    ''' DetailForm row.
    ''' </summary>
    Public Function MapPropertyCode(nRow As Integer) As Integer
        'Aic_Sort.xlsプロパティ列番号取得
        ' Dat_Envm.xlsフォーム別プロパティ値取得

        MapPropertyCode = 0

        ' Reads column 2 of row nRow in the DetailForm sheet. The first match wins, and entry 7 is
        ' never tested, so its text and any unmatched text both map to 1.
        Select Case SheetHelper.qXta_Get(ScreenRouter.DetailForm.DataSheet, 2, nRow, 1, False) 'Col再2
            Case AppStartup.AamPropTexts(2)   'nVal再2
                MapPropertyCode = 2 'nCol再2
            Case AppStartup.AamPropTexts(3)   'nVal再3
                MapPropertyCode = 3 'nCol再3
            Case AppStartup.AamPropTexts(4)   'nVal再4
                MapPropertyCode = 4 'nCol再4
            Case AppStartup.AamPropTexts(5)   'nVal再5
                MapPropertyCode = 5 'nCol再5
            Case AppStartup.AamPropTexts(6)   'nVal再6
                MapPropertyCode = 6 'nCol再6
            Case AppStartup.AamPropTexts(8)
                MapPropertyCode = 8
            Case AppStartup.AamPropTexts(9)   'nVal9
                MapPropertyCode = 9 'nCol9
            Case Else
                MapPropertyCode = 1 'nCol表再1
        End Select

    End Function
    ''' <summary>
    ''' Returns the 1-based number of the last DetailForm row with data in columns 3 to 16, or 0
    ''' when none has data. With bRowLast True, only the row at MaxRows is tested.
    ''' </summary>
    Public Function nZzc_AamRowS(Optional bRowLast As Boolean = False) As Integer
        nZzc_AamRowS = 0
        Dim r As Integer = 0
        Dim c As Integer = 0
        Dim iRowFr As Integer = 0
        Dim iRowTo As Integer = 0

        ' The sheet goes through aXta_DoEvents before any cell is read, and the scan relies on
        ' that order.
        Call SheetHelper.aXta_DoEvents(ScreenRouter.DetailForm.DataSheet)

        Dim XtaAam1 As GrapeCity.Win.ElTabelleSheet.Sheet = ScreenRouter.DetailForm.DataSheet

        'データの最終行取得
        Select Case bRowLast
            Case True
                iRowFr = XtaAam1.MaxRows
                iRowTo = iRowFr
            Case Else
                iRowFr = 1
                ' LastDataPosition.Row is 0-based, so adding 1 gives the 1-based row to start
                ' from. The loop then walks upward until a row with data is found.
                iRowTo = XtaAam1.LastDataPosition.Row + 1
        End Select

        ' The scan runs from the bottom up, so the first row that qualifies is the answer and the
        ' outer loop stops there.
        For r = iRowTo To iRowFr Step -1

            'データの有る列を取得し最終行と列をセットする
            '３列目から１６列目にデータを入力する仕様
            For c = 3 To 16

                XtaAam1.CellPosition = New Position(c - 1, r - 1)

                Select Case c
                    Case 13
                        Try
                            ' Column 13 counts as data only when it converts to a nonzero integer.
                            ' A value that CInt cannot convert raises an exception, which is
                            ' ignored, so that cell counts as empty. For example, a row whose only
                            ' entry is 0 in column 13 is skipped.
                            If (CInt(XtaAam1.CellValue) + 1) <> 1 Then
                                nZzc_AamRowS = r
                                ' Exit For leaves only the column loop; the check after Next c
                                ' then ends the row loop.
                                Exit For
                            End If
                        Catch ex As Exception

                        End Try
                    Case Else
                        If XtaAam1.CellText <> "" Then
                            nZzc_AamRowS = r
                            Exit For
                        End If
                End Select

            Next c
            If nZzc_AamRowS <> 0 Then Exit For
        Next r

        XtaAam1 = Nothing

        ' nZzc_AamRowS holds either 0 or a row number of at least 1 at this point, so any value
        ' below 1 is reported as 0, meaning no data.
        If nZzc_AamRowS < 1 Then
            'データ無し
            nZzc_AamRowS = 0
        End If
    End Function
End Module
