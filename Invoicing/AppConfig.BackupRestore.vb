' Shared procedures for the remarks sheet, database backup and restore, bill start-up, browser
' launch, splitting saved settings, and backup display settings. A static copy buffer lets a
' remarks page be copied in one call and pasted in a later one. Automatic backup runs only when
' Features.bBakAuto is on and n1BakAuto is 1, which aZzc_BakSetA sets. It copies the numbered
' database files and the *.msx files to .bak names in the o1App.DbNotice folder and stamps
' o1App.UpdateLevel, which the next run reads to decide whether enough days have passed. Restore
' copies the same names back. Manual backup and restore copy between that folder and a user-chosen
' folder in a retry loop.
Imports GrapeCity.Win.ElTabelleSheet
Imports System.IO

Partial Module AppConfig

#Region "備考ページ操作(A)"
    ''' <summary>「備考入力」ページのコピー／貼り付け／クリア処理</summary>
    ''' <param name="qKnd">String：処理種別（"cpy" / "pst" / "cls"）</param>
    ''' <remarks></remarks>
    Public Sub RemarksPageAction(ByVal qKnd As String)

        Dim nRowS As Integer = 0 '１ページ分の行数
        Dim nPge As Integer = 0 'ページ番号
        Dim nRowF As Integer = 0 'ページ先頭行
        Dim nRowT As Integer = 0 'ページ最終行
        Dim nRowN As Integer = 0 '現在行
        ' Static, so the copied page text survives between calls: "cpy" fills it and a later "pst"
        ' reads it. An empty string means nothing has been copied yet.
        Static _cachedValue As String = ""

        ' The number of rows in one page. Each page below is a block of this many consecutive
        ' rows, counted from row 1.
        nRowS = o1Max.nAarOneRowS

        With ScreenRouter.RemarksForm

            ' Reads the sheet's current row into nRowN, which the page arithmetic below depends
            ' on.
            SheetHelper.aXta_Now(.RemarksSheet, 0, nRowN)

            ' Rounds the current row up to its page, treating rows as 1-based. Example: with 20
            ' rows per page and current row 25, nPge = (25+19)\20 = 2, nRowF = 21 and nRowT = 40.
            ' Row 20 gives (20+19)\20 = 1, so it still belongs to page 1.
            nPge = (nRowN + nRowS - 1) \ nRowS
            nRowF = (nPge - 1) * nRowS + 1
            nRowT = nRowF + nRowS - 1

            Select Case qKnd
                Case "cpy" 'ページコピー

                    ' Only column 2 of the page's rows is taken, as one block of text that
                    ' overwrites any earlier copy.
                    _cachedValue = SheetHelper.qXta_Clp(.RemarksSheet, 2, nRowF, 2, nRowT, 1)

                    q0Msg = _
                        StrConv(nPge.ToString, vbWide) & "ページの備考データ（" & StrConv(nRowS.ToString, vbWide) & "行分）をコピーしました。" & vbCrLf & vbCrLf & _
                        "この後、「備考入力」ページ貼り付けを実行してください。"
                    q0Ttl = "■ 「備考入力」ページコピー ■"
                    n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

                Case "pst" 'ページ貼り付け

                    ' Paste is refused until a copy has been made in this session.
                    Select Case _cachedValue
                        Case ""
                            q0Msg = _
                                "貼り付けるページ備考データがありません。" & vbCrLf & vbCrLf & _
                                "まず先に、「備考入力」ページコピーを実行してください。"
                            q0Ttl = "■ 「備考入力」ページ貼り付け ■"
                            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                            Exit Sub
                    End Select

                    ' The confirmation shows the full cached text, so the user can see what will
                    ' overwrite the page.
                    q0Msg = _
                        StrConv(nPge.ToString, vbWide) & "ページに、次のページ備考データ（" & StrConv(nRowS.ToString, vbWide) & "行分）を（上書きして）貼り付けます。" & vbCrLf & vbCrLf & _
                        _cachedValue & vbCrLf & vbCrLf & _
                        "よろしいですか？"
                    q0Ttl = "■ 「備考入力」ページ貼り付け ■"
                    ' Any answer other than 1 leaves the sheet unchanged.
                    If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                        Exit Sub
                    End If

                    ' The text goes to the page holding the current row, which need not be the
                    ' page it was copied from. Copy, move to another page, then paste duplicates a
                    ' page's remarks.
                    SheetHelper.aXta_SetClpFlx(.RemarksSheet, 2, nRowF, 2, nRowT, _cachedValue, 1, False)
                    ' Marks the data as changed, both here and after a clear.
                    AppStartup.Changed = True

                Case "cls" 'ページクリア

                    q0Msg = _
                        StrConv(nPge.ToString, vbWide) & "ページの備考データ（" & StrConv(nRowS.ToString, vbWide) & "行分）をクリアします。" & vbCrLf & vbCrLf & _
                        "よろしいですか？"
                    q0Ttl = "■ 「備考入力」ページクリア ■"
                    If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                        Exit Sub
                    End If

                    ' Clears the same column-2 range that copy and paste use.
                    SheetHelper.aXta_Cls(.RemarksSheet, 2, nRowF, 2, nRowT, False)
                    .RemarksSheet.KeyAction(CType(16, KeyAction))
                    AppStartup.Changed = True

            End Select

        End With

    End Sub

#End Region

#Region "自動バックアップ／リストア(A)"
    ''' <summary>00a_自動バックアップ／リストア処理</summary>
    ''' <param name="qKnd">String：処理種別（"bak" / "res"）</param>
    ''' <remarks>zz to xx</remarks>
    Public Sub aZzc_BakResA(ByVal qKnd As String)

        Const mMth As String = "00b_自動バックアップ／リストア処理"

        '◎自動バックアップ処理= "bak" / 自動リストア処理= "res"

        If Not Features.bBakAuto Then '自動バックアップ／リストアＯＦＦ時
            Exit Sub
        End If

        Select Case qKnd
            Case "bak" '自動バックアップ

                ' Backup needs n1BakAuto set to 1. aZzc_BakSetA sets it to 1 in normal use and to
                ' -1 after an unexpected event, which skips the backup.
                If n1BakAuto <> 1 Then '自動バックアップＯＦＦ時
                    Exit Sub
                End If

                Dim n As Long = 0
                ' UpdateLevel holds the date of the last backup. A value of 0, or a date that
                ' fails to convert, is treated as 366 days ago, so the backup runs under every
                ' interval setting.
                If o1App.UpdateLevel = 0 Then
                    n = 366
                Else
                    Try
                        n = DateDiff(DateInterval.Day, q_Dte(o1App.UpdateLevel, False, 11), Now())
                    Catch ex As Exception
                        n = 366
                    End Try
                End If
                ' The interval setting: 2 waits 3 days, 3 waits 15 days and 4 waits 45 days. Any
                ' other value backs up on every call. Example: setting 3 with the last backup 10
                ' days ago exits, because 10 < 15.
                Select Case Local.nCboBakAuto
                    Case 2 '3日前未満なら終了
                        If n < 3 Then
                            Exit Sub
                        End If
                    Case 3 '2週間前未満なら終了
                        If n < 15 Then
                            Exit Sub
                        End If
                    Case 4 '1ヶ月半前未満なら終了
                        If n < 45 Then
                            Exit Sub
                        End If
                End Select

                Dim i1 As Integer
                Dim s11 As String
                Dim s12 As String

                ' The loop is inclusive, so nGrpS + 1 files are copied and FileNames needs an
                ' entry for each index from 0. The index is padded to three digits, so 7 gives
                ' mib6x007.bak. Restore uses the same names.
                For i1 = 0 To o1Max.nGrpS
                    s11 = q_StrRit("000" & i1.ToString, 3, 0)
                    s12 = o1App.DbNotice & "mib6x" & s11 & ".bak"
                    ' The copy result goes to b0Dmy and is not checked, so one failed file does
                    ' not stop the rest.
                    b0Dmy = b_FilCpy(True, FileNames(i1), s12, 0, "")
                Next i1

                Try
                    ' Every *.msx file in the folder is copied to a .bak file with the same base
                    ' name. On error the date stamp below is not written, so the next call tries
                    ' again.
                    aZzc_BakResACpy("*.msx", ".bak")
                Catch exCpy As Exception
                    q0Msg = "自動バックアップ中に、エラーがありました。" & vbCrLf & vbCrLf & "エラー内容： " & exCpy.Message
                    q0Ttl = "■ 自動バックアップ ■"
                    n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                    Exit Sub
                End Try
                ' The stamp is written only after both copy steps, and the day count above reads
                ' it back.
                o1App.UpdateLevel = n_Dte("now")

            Case "res" '自動リストア

                aZzc_SetMdb()

                Dim b As Boolean = False
                Dim s1 As String
                ' Only the index-0 file is checked. Its presence is taken to mean a backup set
                ' exists.
                s1 = o1App.DbNotice & "mib6x000.bak"
                b0Dmy = b_Dir1(s1, b, 0, "")

                If Not b Then
                    q0Msg = "自動バックアップしたＤＢファイルが存在しません。"
                    q0Ttl = "■ 自動リストア ■"
                    n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                    Exit Sub
                End If

                q0Msg = _
                    "自動リストア（復元）は、自動バックアップしたＤＢファイルを既存分に上書きして復元します。" & vbCrLf & vbCrLf & _
                    "（一度上書きされたＤＢファイルを元に戻すことはできません）" & vbCrLf & vbCrLf & _
                    "そのことをご理解の上、実行してください。"
                q0Ttl = "■ 自動リストア ■"
                ' Warning only. The result is ignored, and the real confirmation comes after the
                ' age check.
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

                Dim n As Long = 0
                Dim s2 As String = ""

' On a read error, b_ErrRetry decides between jumping back here to try again and giving up.
RtyD:
                Try
                    n = DateDiff(DateInterval.Day, IO.File.GetLastWriteTime(s1), Now())
                Catch ex As Exception
                    If Not ErrorDialogs.b_ErrRetry(Err.Number, "ファイルエラー", Err.Description) Then
                        Exit Sub
                    End If
                    GoTo RtyD
                End Try

                ' Turns the backup's age in days into words. Example: 5 becomes the full-width
                ' form of 5 followed by the "days ago" suffix.
                Select Case n
                    Case 0
                        s2 = "本日"
                    Case 1
                        s2 = "昨日"
                    Case 2
                        s2 = "一昨日"
                    Case Else
                        s2 = StrConv(n.ToString, vbWide) & "日前"
                End Select

                q0Msg = s2 & "に自動バックアップしたＤＢファイルがあります。" & vbCrLf & vbCrLf & _
                            "それらを使用して、自動リストア（復元）しますか？"
                q0Ttl = "■ 自動リストア ■"
                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                    Exit Sub
                End If

                Dim i1 As Integer
                Dim s11 As String
                Dim s12 As String

                ' The same file names as the backup, copied in the opposite direction onto
                ' FileNames.
                For i1 = 0 To o1Max.nGrpS
                    s11 = q_StrRit("000" & i1.ToString, 3, 0)
                    s12 = o1App.DbNotice & "mib6x" & s11 & ".bak"
                    b0Dmy = b_FilCpy(True, s12, FileNames(i1), 0, "")
                Next i1

                Try
                    ' Only .bak files whose names start with mib6xm become .msx again. The
                    ' numbered files mib6x000.bak and up do not match, because their sixth
                    ' character is a digit.
                    aZzc_BakResACpy("mib6xm*.bak", ".msx")
                Catch exCpy As Exception
                    q0Msg = "自動リストア（復元）中に、エラーがありました。" & vbCrLf & vbCrLf & "エラー内容： " & exCpy.Message
                    q0Ttl = "■ 自動リストア ■"
                    n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                    Exit Sub
                End Try
                q0Msg = "自動リストア（復元）を完了いたしました。"
                q0Ttl = "■ 自動リストア ■"
                n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)

            Case Else
                Exit Sub

        End Select

    End Sub

    ''' <summary>00b_自動バックアップ／リストア処理
    ''' （ファイル拡張子別のコピー処理）</summary>
    ''' <param name="qFilExt">String：対象ファイルの拡張子</param>
    ''' <param name="qCpyExt">String：コピー後ファイルの拡張子</param>
    ''' <remarks>00b_自動バックアップ／リストア処理</remarks>
    Private Sub aZzc_BakResACpy(ByVal qFilExt As String, ByVal qCpyExt As String)

        Dim qFil As String = ""
        Dim q11 As String = ""
        Dim exCpy As Exception = Nothing

        q11 = o1App.DbNotice

        Try
            Dim files As String()
            ' The pattern is matched inside o1App.DbNotice. Targets are built by plain
            ' concatenation, so that folder string must end with a separator.
            files = Directory.GetFiles(q11, qFilExt)

            For Each sP2 As String In files
                qFil = IO.Path.GetFileNameWithoutExtension(sP2)
                Try
                    ' Existing targets are overwritten. Only the extension changes: a.msx becomes
                    ' a.bak in the same folder.
                    IO.File.Copy(sP2, q11 & qFil & qCpyExt, True)
                Catch ex1 As Exception
                    'エラー時は、残りをコピーしてから呼び出し元へ返す
                    If exCpy Is Nothing Then exCpy = ex1
                End Try
            Next sP2
            ' The loop finishes before the first failure is raised. Example: if the second of
            ' three files fails, the first and third are still copied and the second one's
            ' exception reaches the caller. Errors from listing the folder are passed on too.
            If exCpy IsNot Nothing Then Throw exCpy

        Catch ex2 As Exception
            'エラー時は、呼び出し元へ返す
            Throw
        End Try

    End Sub

#End Region

#Region "手動バックアップ／リストア(M)"
    ''' <summary>00c_手動バックアップ／リストア処理
    ''' （"bak"／"res"）</summary>
    ''' <param name="qKnd">String：処理種別（"bak" / "res"）</param>
    ''' <remarks>zz to xx</remarks>
    Public Sub aZzc_BakResM(ByVal qKnd As String)

        Const mMth As String = "00c_手動バックアップ／リストア処理"

        '◎手動バックアップ= "bak" / 手動リストア= "res"

        Dim jDatSize As Long = 0
        Dim jTgtSize As Long = 0

        Dim i1 As Integer = 0
        Dim n1 As String = ""
        Dim n2 As String = ""
        ' The folder picker's starting point. It keeps the last chosen folder, so after an error
        ' the picker reopens there.
        Dim n3 As String = "c:\"
        Dim n4 As String = ""
        Dim q2 As String = ""
        Dim q3 As String = ""

        ' Each mode sets its message texts first, so the shared loop below stays the same for
        ' backup and restore.
        Select Case qKnd
            Case "bak" '手動バックアップ

                n1 = "手動バックアップ"
                q3 = "■ 手動バックアップ ■"
                q2 = _
                    "（ＵＳＢメモリ等の）バックアップ先を指定してください。"
                n4 = _
                    "に、手動バックアップを実行します。" & vbCrLf & vbCrLf & _
                    "（同一ＤＢファイルが存在する場合は上書きします）" & vbCrLf & vbCrLf & _
                    "よろしいですか？"

                q0Msg = _
                    "（ＤＢファイルの）手動バックアップを実行します。" & vbCrLf & vbCrLf & _
                    "（バックアップ先メディアとして、ＵＳＢメモリ等をご用意ください）" & vbCrLf & vbCrLf & _
                    "よろしいですか？"

                If n_MsgBox(2, q0Msg, q3, 30, True) <> 1 Then
                    Exit Sub '[ES]
                End If

            Case "res" '手動リストア

                n1 = "手動リストア"
                q3 = "■ 手動リストア ■"
                q2 = _
                    "バックアップデータのある（ＵＳＢメモリ等の）バックアップ元を指定してください。"
                n4 = _
                    "から、ＤＢファイルを手動リストア（復元）します。" & vbCrLf & vbCrLf & _
                    "（『見積番 6.0』の既存ＤＢファイルは、すべて上書きされます）" & vbCrLf & vbCrLf & _
                    "よろしいですか？"

                q0Msg = _
                    "手動リストア（復元）は、バックアップ元（ＵＳＢメモリ等）にあるＤＢファイルを既存分に上書きして復元します。" & vbCrLf & vbCrLf & _
                    "（一度上書きされたＤＢファイルを元に戻すことはできません）" & vbCrLf & vbCrLf & _
                    "そのことをご理解の上、実行してください。"
                ' Warning only. The next dialog is the one that can cancel.
                n0Dmy = n_MsgBox(3, q0Msg, q3, 30, True)

                q0Msg = _
                    "（ＤＢファイルの）手動リストア（復元）を実行します。" & vbCrLf & vbCrLf & _
                    "よろしいですか？"

                If n_MsgBox(2, q0Msg, q3, 30, True) <> 1 Then
                    Exit Sub '[ES]
                End If

            Case Else
                Exit Sub '[ES]

        End Select

        ' Each pass picks a folder, checks space for a backup, confirms and copies. A failed copy
        ' offers a retry, which starts the pass again at the folder choice. Cancel at any prompt
        ' returns without the completion message.
        Do

            n3 = q_FolRef(q2, n3, False) 'バックアップ先（パス）を指定

            If n3 = "" Then '「キャンセル」押下時
                Exit Sub '[ES]
            End If

            Select Case qKnd
                Case "bak" '手動バックアップ
                    ' The needed size is compared with free space only when the drive reports
                    ' ready. Otherwise the check is skipped and the copy is tried anyway.
                    jDatSize = mZzc_DatCapacity() 'データ容量取得

                    Dim d1 As New IO.DriveInfo(n3)
                    With d1
                        If .IsReady Then
                            jTgtSize = .TotalFreeSpace '空き容量
                            If jTgtSize < jDatSize Then '容量不足時

                                q0Msg = _
                                    "バックアップ先の空き容量が、不足しています。" & vbCrLf & vbCrLf & _
                                    "●『見積番』データ容量： " & Format(jDatSize, "#,###,###,###,###,##0") & "バイト" & vbCrLf & _
                                    "◯バックアップ先空き容量： " & Format(jTgtSize, "#,###,###,###,###,##0") & "バイト" & vbCrLf & vbCrLf & _
                                    "別の（ＵＳＢメモリ等の）バックアップ先を指定してください。"
                                n0Dmy = n_MsgBox(3, q0Msg, q3, 30, True)
                                Exit Sub '[ES]
                            End If
                        End If
                    End With

            End Select

            q0Msg = "「" & n3 & "」" & _
                    vbCrLf & n4
            If n_MsgBox(2, q0Msg, q3, 30, True) <> 1 Then
                Exit Sub '[ES]
            End If

            Select Case qKnd
                Case "bak" '手動バックアップ

                    ' The database files are copied first, then the *.lcl files from the
                    ' application folder. The loop ends once the first copy succeeds, and the
                    ' result of the *.lcl copy is ignored. i1 and n2 receive the error code and
                    ' text for the retry message.
                    If b_FilCpyWil(True, o1App.DbNotice, "mib6x*.*", n3, i1, n2) Then
                        b0Dmy = b_FilCpyWil(True, q_AppPth(True), "*.lcl", n3, i1, n2)
                        Exit Do '[E.X]
                    End If

                Case "res"
                    ' Settings are reloaded only when the *.lcl files were restored. The loop ends
                    ' once the database copy succeeds, whether or not that second copy worked.
                    If b_FilCpyWil(True, n3, "mib6x*.*", o1App.DbNotice, i1, n2) Then
                        If b_FilCpyWil(True, n3, "*.lcl", q_AppPth(True), i1, n2) Then
                            b0Dmy = BillingLoader.LoadFile("lcl", "")
                        End If
                        Exit Do '[E.X]
                    End If

            End Select

            q0Msg = _
                n1 & "途中で、エラーがありました。" & vbCrLf & vbCrLf & _
                "エラー内容(" & i1 & ")： " & n2 & vbCrLf & vbCrLf & _
                "再試行しますか？"
            If n_MsgBox(2, q0Msg, q3, 30, True) <> 1 Then
                Exit Sub '[ES]
            End If

        Loop

        q0Msg = n1 & "を完了いたしました。"
        n0Dmy = n_MsgBox(1, q0Msg, q3, 30, True)

        Exit Sub

    End Sub

#End Region

#Region "経過日数設定(A)"

    ''' <summary>00d_自動バックアップ経過日数設定処理</summary>
    ''' <param name="bNor">Boolean：True（通常）／False（不意）</param>
    ''' <remarks>zz to xx</remarks>
    Public Sub aZzc_BakSetA(ByVal bNor As Boolean)

        Const mMth As String = "00d_自動バックアップ経過日数設定処理"

        If Not Features.bBakAuto Then
            Exit Sub '[Nothing]
        End If

        ' A normal call only turns 0 into 1, so an existing -1 stays -1 until something else
        ' resets it.
        If bNor Then '通常の場合のみ

            If n1BakAuto = 0 Then
                n1BakAuto = 1 '自動バックアップ指示
            End If

        Else '不測の事態の場合

            n1BakAuto = -1 '自動バックアップＯＦＦ（設定可能）

        End If

    End Sub

#End Region

#Region "（帳票）請求書印刷選択(B)"

    ''' <summary>16b_請求書・見積書複写選択処理</summary>
    ''' <param name="nKnd">Integer：複写種別（1／2）</param>
    ''' <remarks></remarks>
    Public Sub StartBilling(ByVal nKnd As Integer)

        Const mMth As String = "16b_請求書・見積書複写選択処理"

#Region "請求書ＤＢ読込設定"
        'ＤＢ準備

        Dim n1Zsu As Integer = 0 '該当件数
        Dim q1Whr As String = "" 'クエリ（Where句）

        ' Fills the record count and the Where clause that the selection screen uses below. A
        ' failed read returns without a message.
        If Not BillingLoader.ReadData("bil", 0, False, n1Zsu, q1Whr) Then
            Exit Sub
        End If

        If n1Zsu < 1 Then
            q0Msg = "合計請求書データがありません。"
            q0Ttl = "■ データ非存在 ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            Exit Sub
        End If

        ' The selection state is cleared before being filled, so no earlier choice carries over.
        ResetSelection()

        Selection.Kind = "bil"
        Selection.ClipText = q1Whr '請求書ＤＢのクエリ（Where）
        Selection.nSelS = n1Zsu '請求書ＤＢの件数

        ScreenRouter.ShowScreen("sel1", "")

        ' If the user leaves the selection screen without entering a choice, CurrentBill is left
        ' untouched.
        If Not Selection.IsEntered Then
            Exit Sub
        End If

        CurrentBill.nKnd = nKnd
        ' Trailing blanks are trimmed from the chosen ID before it is used as the bill ID.
        CurrentBill.qBilId = Selection.SelectionText.TrimEnd() '請求書ＩＤ
        ' Cleared here so that, after LoadFile, an empty qIdz means no record matched the ID.
        CurrentBill.qIdz = "" 'レコードナンバー

        CurrentBill.qClpSel = "" 'すべて選択／解除

        CurrentBill.qClpAao1 = "" '見出し行
        CurrentBill.nSelCop = 1 '部数チェックボックス
        CurrentBill.nDteBil = n_Dte("now") '請求日
        CurrentBill.qClpAao2 = ""  '見出し行
        CurrentBill.qClpMnyHed = "前回請求残高" & vbCrLf & "別紙請求書" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "請求金額" '金額見出し
        CurrentBill.qMnyNum = "" '金額値

        CurrentBill.jMnyZan = 0 '残額
        CurrentBill.jMnyOth = 0 'その他
        CurrentBill.jMny3 = 0
        CurrentBill.jMny4 = 0
        CurrentBill.jMny5 = 0
        CurrentBill.jMny6 = 0
        CurrentBill.jMny7 = 0
        CurrentBill.jMnySum = 0
        CurrentBill.nDtePrc = n_Dte("now")
        CurrentBill.nSelS = 0 '各ビューで使用
        CurrentBill.jInnMny = 0
        CurrentBill.jInnAdj = 0
        CurrentBill.jInnNxt = 0
        CurrentBill.qInnOboe = ""

#End Region

        ' Type 2 loads the existing bill for the chosen ID. Every other value creates a new one.
        ' Either failure returns before the bill screen opens.
        Select Case nKnd
            Case 2

                If Not BillingLoader.LoadFile("bil", "") Then
                    Exit Sub
                End If

                If CurrentBill.qIdz = "" Then

                    q0Msg = _
                        "指定の請求書ＩＤ「" & CurrentBill.qBilId & _
                        "」で、合計請求書データがありません。"
                    q0Ttl = "■ データ非存在 ■"
                    n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

                    Exit Sub

                End If

            Case Else

                If Not BillingLoader.bZzf_New("bil", "", "") Then
                    Exit Sub
                End If

        End Select

        ScreenRouter.ShowScreen("bil1", "")

        Exit Sub

    End Sub

#End Region

#Region "ブラウザ起動(B)"
    ''' <summary>01m_ウェブサイト（URL）処理</summary>
    ''' <remarks>zz to zz</remarks>
    Public Sub LaunchBrowser()

        Const mMth As String = "01m_ウェブサイト（URL）処理"

        Dim n1 As Integer = 0
        Dim s1 As String = ""
        Dim q1 As String = ""

        ' The URL comes from row 1, column 11 of the customer sheet.
        q1 = SheetHelper.qXta_Get(ScreenRouter.CoverForm.CustomerSheet, 1, 11, 1, False)

        Select Case q1
            Case ""

                q0Msg = _
                    "ＵＲＬ（Ｗｅｂサイトアドレス）が入力されていません。"
                q0Ttl = "■ ブラウザ起動 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                Exit Sub

        End Select

        q0Msg = _
            "ＵＲＬ： " & q1 & vbCrLf & _
            "　を表示するため、ブラウザを起動します。" & vbCrLf & vbCrLf & _
            "よろしいですか？"
        q0Ttl = "■ ブラウザ起動 ■"
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
            Exit Sub
        End If

        If q_StrLft(q1, 4, 0).ToLower <> "http" Then
            q1 = "http://" & q1
        End If

        ' On failure, n1 and s1 hold the error number and text shown in the message.
        If Not ErrorDialogs.b_UrlExe(q1, "", n1, s1) Then

            q0Msg = _
                "ブラウザ起動中にエラーがありました。" & vbCrLf & vbCrLf & _
                "エラー内容(" & n1 & ")： " & s1 & vbCrLf & vbCrLf & _
                "ＵＲＬ入力内容をご確認ください。"
            q0Ttl = "■ ブラウザ起動エラー ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

        End If

    End Sub

#End Region

#Region "分割データ(C)"
    ''' <summary>11a_一覧設定情報分割処理</summary>
    ''' <remarks>zz to xx</remarks>
    Public Sub aZzc_ClpDiv()

        Const mMth As String = "11a_一覧設定情報分割処理"

        'グループ登録
        With o1Max
            Dim i As Integer

            ' Numbered placeholder names come first, and saved names overwrite them from index 1.
            ' Groups with no saved entry keep their placeholder.
            For i = 1 To .nGrpS
                GroupNames(i) = "＜グループ－" & StrConv(i, vbWide) & "＞"
            Next i

            Dim q01 As String()
            Dim q02 As Integer = 0
            ReDim q01(0)

            ' Splits the saved text into rows in q01, from index 1. A count of -1 means there is
            ' nothing to apply.
            Call a_ClpAryRow(Ini.qClpGrp, q02, q01)
            If q02 <> -1 Then

                For i = 1 To q02
                    ' Saved entries past nGrpS are ignored.
                    If i > .nGrpS Then
                        Exit For '[E.X]
                    End If
                    GroupNames(i) = q01(i)
                Next i

            End If

        End With

        '自社情報スタイル登録
        With o1Max
            Dim i As Integer

            ' Indexes run from 1, so CompanyStyles needs nCopS + 1 elements.
            For i = 1 To .nCopS
                ' Every style is reset to a placeholder name and empty values before the saved
                ' grid is applied.
                With CompanyStyles(i)
                    .qStl = "＜自社情報スタイル－" & StrConv(i, vbWide) & "＞"
                    .CopyValue01 = ""
                    .CopyValue02 = ""
                    .CopyValue03 = ""
                    .CopyValue04 = ""
                    .CopyValue05 = ""
                    .CopyValue06 = ""
                    .CopyValue07 = ""
                    .CopyValue08 = ""
                    .CopyValue09 = ""
                    .CopyValue10 = ""
                End With
            Next i

            Dim q1 As String()
            Dim q2 As String()
            Dim q3 As Integer = 0
            Dim q4 As Integer = 0
            Dim q5 As Integer = 0
            ReDim q1(0)

            Call a_ClpAryRow(Ini.qClpCop, q3, q1)
            ' The saved text is a grid. Row i is the field (1 = qStl, 2 to 11 = CopyValue01 to
            ' CopyValue10) and column q5 is the style number. For example, row 3, column 2 fills
            ' CompanyStyles(2).CopyValue02.
            If q3 <> -1 Then
                For i = 1 To q3
                    ' Only 11 rows map to fields, so later rows are ignored.
                    If i > 11 Then
                        Exit For '[E.X]
                    End If
                    ReDim q2(0)
                    Call a_ClpAryCol(q1(i), q4, q2)
                    If q4 <> -1 Then
                        For q5 = 1 To q4
                            ' Columns past nCopS are ignored, the same limit the reset loop uses.
                            If q5 > .nCopS Then
                                Exit For '[E.X]
                            End If
                            Select Case i
                                Case 1
                                    CompanyStyles(q5).qStl = q2(q5)
                                Case 2
                                    CompanyStyles(q5).CopyValue01 = q2(q5)
                                Case 3
                                    CompanyStyles(q5).CopyValue02 = q2(q5)
                                Case 4
                                    CompanyStyles(q5).CopyValue03 = q2(q5)
                                Case 5
                                    CompanyStyles(q5).CopyValue04 = q2(q5)
                                Case 6
                                    CompanyStyles(q5).CopyValue05 = q2(q5)
                                Case 7
                                    CompanyStyles(q5).CopyValue06 = q2(q5)
                                Case 8
                                    CompanyStyles(q5).CopyValue07 = q2(q5)
                                Case 9
                                    CompanyStyles(q5).CopyValue08 = q2(q5)
                                Case 10
                                    CompanyStyles(q5).CopyValue09 = q2(q5)
                                Case 11
                                    CompanyStyles(q5).CopyValue10 = q2(q5)
                            End Select
                        Next q5
                    End If
                Next i
            End If

        End With

        'カテゴリ登録
        With o1Max
            Dim i As Integer

            ' Categories follow the same scheme as groups: placeholders first, then saved names up
            ' to nCtgS.
            For i = 1 To .nCtgS
                CategoryNames(i) = "＜カテゴリ－" & StrConv(i, vbWide) & "＞"
            Next i

            Dim q01 As String()
            Dim q02 As Integer = 0
            ReDim q01(0)

            Call a_ClpAryRow(Ini.qClpCtg, q02, q01)
            If q02 <> -1 Then

                For i = 1 To q02
                    If i > .nCtgS Then
                        Exit For '[E.X]
                    End If
                    CategoryNames(i) = q01(i)
                Next i

            End If

        End With

        Exit Sub

    End Sub

#End Region

#Region "色変更(C)"

    ''' <summary>色変更１（バックアップ中セル背景色）設定値取得関数</summary>
    ''' <param name="oRetClr">（参照渡し）System.Drawing.Color：変更する背景色</param>
    ''' <returns>Boolean：True（色設定あり）／False（色未設定）</returns>
    ''' <remarks></remarks>
    Public Function TryGetBackupColor(ByRef oRetClr As System.Drawing.Color) As Boolean

        Const mMth As String = "色変更１（バックアップ中セル背景色）設定値取得関数"

        TryGetBackupColor = False

        ' Only settings 2 to 6 choose a color. Every other value returns False with an empty
        ' color.
        Select Case Local.ConnectionBackupIndex
            Case 2
                oRetClr = BackColorCornflower
            Case 3
                oRetClr = BackColorRoyal
            Case 4
                oRetClr = BackColorMidnight
            Case 5
                oRetClr = BackColorSilver
            Case 6
                oRetClr = BackColorGray
            Case Else
                oRetClr = Nothing
                Exit Function '[E.X]
        End Select

        ' True unless the chosen color equals the default Color value.
        TryGetBackupColor = (oRetClr <> Nothing)

        Exit Function

    End Function

#End Region

#Region "データ容量調査(C)"
    ''' <summary>0ud_データ容量を取得する</summary>
    ''' <remarks></remarks>
    Public Sub aZzc_DatCapacity()

        Dim jDatSize As Long = 0
        Dim nDatSize As Integer = 0

        jDatSize = mZzc_DatCapacity() 'データ容量取得

        ' Integer division by 1,000,000 truncates. Example: 1,999,999 bytes shows as 1 MB, and
        ' anything under 1,000,000 bytes shows as 0.
        nDatSize = n_Cchg((jDatSize \ 1000000).ToString)

        q0Msg = "『見積番』のデータ容量は、約 " & Format(nDatSize, "#,###,###,##0") & "ＭＢ（メガバイト）です。"
        q0Ttl = "■ データ容量表示 ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)

    End Sub

#End Region

End Module
