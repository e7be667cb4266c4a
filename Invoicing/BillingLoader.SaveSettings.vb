' Saves the program's settings and tracks which PC is using shared items, using two stores. Local
' settings, the mail body, per-category master data and a two-value settings file are plain text
' files written one value per line with StreamWriter. Print settings, passwords and exclusive-use
' records live in the mib6pwd Access database, reached through OleDb. TblPrs and TblPwd are
' replaced by a delete followed by an insert inside one transaction. SaveExclusiveWarning records
' who opened an item in TblUni, LoadExclusiveWarning reads the newest record and asks the user
' whether to continue, and bZzf_UniDel removes records for one PC or all of them. Functions with
' nRetErr and qRetErr report failure as a False return plus the Err number and message, and the
' database writers roll back and close the connection on every failure path.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module BillingLoader

    ''' <summary>
    ''' Writes every field of Local to LclFilePath as text, one WriteLine per value. Returns True
    ''' only when the whole file has been written and closed. On an exception the function name is
    ''' never assigned, so it returns the Boolean default False.
    ''' </summary>
    Private Function SaveLocalSettings(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        Dim bRtn As Boolean : bRtn = False
        Dim cStrem As System.IO.StreamWriter
        Dim cExcept As Exception

        Try
            ' The False argument makes StreamWriter truncate any existing file instead of
            ' appending to it. If the constructor itself throws, cStrem stays Nothing and the
            ' Catch block skips the Dispose.
            cStrem = New System.IO.StreamWriter(LclFilePath, False)         'ＩＮＩファイルを作成
            With cStrem
                ' The file has no keys, so a value's line position is its only identity. Adding,
                ' removing or reordering any WriteLine here shifts every later value for any code
                ' that reads the file back line by line.
                .WriteLine(Local.JumpTargetAas)
                .WriteLine(Local.JumpTargetPrev)
                .WriteLine(Local.StartAaxIndex)
                .WriteLine(Local.FindImeEnabled)
                .WriteLine(Local.EraseEnabled)
                .WriteLine(Local.TaxKindIndex)
                .WriteLine(Local.TaxFractionIndex)
                .WriteLine(Local.TaxRate)
                .WriteLine(Local.FractionKindIndex)
                .WriteLine(Local.FractionMoneyIndex)
                .WriteLine(Local.SelectedProfileIndex)
                .WriteLine(Local.SirCopyEnabled)
                .WriteLine(Local.SelectedCopyIndex)
                .WriteLine(Local.nAamRowS)
                .WriteLine(Local.nAamAddS)
                .WriteLine(Local.bChkNebGen)
                .WriteLine(Local.NebAraEnabled)
                .WriteLine(Local.NbxIniPath)
                .WriteLine(Local.bChkZipPrf)
                .WriteLine(Local.bChkZipWid)
                .WriteLine(Local.bChkAamTab)
                .WriteLine(Local.AamEntryEnabled)
                .WriteLine(Local.FolderPath)
                .WriteLine(Local.bChkUnique)
                .WriteLine(Local.DialogFinished)
                .WriteLine(Local.nCboCptFra)
                .WriteLine(Local.nCboBakAuto)
                .WriteLine(Local.ConnectionBackupIndex)
                .WriteLine(Local.MailAddress)
                .WriteLine(Local.MailName)
                .WriteLine(Local.MailTitle)
                .WriteLine(Local.MailNameEnabled)
                .WriteLine(Local.MailSmtpHost)
                .WriteLine(Local.qMlxPort)
                .WriteLine(Local.MailUser)
                ' The mail password is written through q_PwdEnc with a literal False as the second
                ' argument. Unlike SaveMasterSettingsCore, no error flag is examined afterwards.
                .WriteLine(q_PwdEnc(Local.MailPassword, False))            '◇暗号化
                .WriteLine(Local.MailBccEnabled)
                .WriteLine(Local.qClpAasCW)
                .WriteLine(Local.qClpAamCW)
                .WriteLine(Local.MasAaoClipWide)
                .WriteLine(Local.MasAamClipWide)
                .WriteLine(Local.DlsEnabled)
                .WriteLine(Local.DlmEnabled)
                .WriteLine(Local.MasFuzzy)
                .WriteLine(Local.MasLearn)
                .WriteLine(Local.bMasDel)
                .WriteLine(Local.Category)
                .WriteLine(Local.FilePath)
                .WriteLine(Local.MarkFieldIndex)
                .WriteLine(Local.MarkDataIndex)
                .WriteLine(Local.bDelCma)
                .WriteLine(Local.bFndFzy)
                .WriteLine(Local.SortField1)
                .WriteLine(Local.SortOrder1)
                .WriteLine(Local.SortField2)
                .WriteLine(Local.SortOrder2)
                .WriteLine(Local.SortField3)
                .WriteLine(Local.SortOrder3)
                .WriteLine(Local.qPrnFilHyousi)
                .WriteLine(Local.PrintLogoFile01)
                .WriteLine(Local.PrintLogoFile02)
                .WriteLine(Local.PrintLogoFile03)
                .WriteLine(Local.PrintLogoFile04)
                .WriteLine(Local.PrintLogoFile05)
                .WriteLine(Local.PrintLogoFile06)
                .WriteLine(Local.PrintLogoFile07)
                .WriteLine(Local.PrintLogoFile08)
                .WriteLine(Local.PrintLogoFile09)
                .WriteLine(Local.PrintLogoFile10)
                .WriteLine(Local.PrintLogoFile11)
                .WriteLine(Local.PrintLogoFile12)
                .WriteLine(Local.PrintCopy1)
                .WriteLine(Local.PrintCopy2)
                .WriteLine(Local.PrintCopy3)
                .WriteLine(Local.PrintPerson1)
                .WriteLine(Local.PrintPerson2)
                .WriteLine(Local.PrintPerson3)
                .WriteLine(Local.nCboStampS)
                .WriteLine(Local.qPrnStampHed1)
                .WriteLine(Local.qPrnStampHed2)
                .WriteLine(Local.qPrnStampHed3)
                .WriteLine(Local.qPrnStampHed4)
                .WriteLine(Local.qPrnStampHed5)
                .WriteLine(Local.qPrnMinus)
                .WriteLine(Local.qPrnMnyFront)
                .WriteLine(Local.qPrnPutFront)
                .WriteLine(Local.qPrnPutBack)
                .WriteLine(Local.nCboPutStyle)
                .WriteLine(Local.qPrnSumInc)
                .WriteLine(Local.qPrnSumNon)
                .WriteLine(Local.qPrnSumTax)
                .WriteLine(Local.nCboSumOrder)
                .WriteLine(Local.PrintBottomIka)
                .WriteLine(Local.PrintBottomNext)
                .WriteLine(Local.PrintAarHead)
                .WriteLine(Local.bChkPaper)
                .WriteLine(Local.qPrnPutMit)
                .WriteLine(Local.qPrnPutUke)
                .WriteLine(Local.PrintPutNou)
                .WriteLine(Local.qPrnPutSei)
                .WriteLine(Local.qPrnPutRyo)
                .WriteLine(Local.qPrnPutTyu)
                .WriteLine(Local.PrintPutZyu)
                .WriteLine(Local.qPrnPutKen)
                .WriteLine(Local.qPrnPutSta)
                .WriteLine(Local.DateFormatIndex)
                .WriteLine(Local.PrintDateNone)
                .WriteLine(Local.bChkPdfDetail)
                .WriteLine(Local.bPrnMono)
                .WriteLine(Local.bPrvCustom)
                .WriteLine(Local.dPrvZoom)
                .WriteLine(Local.bExpHed)
                .WriteLine(Local.PrintChanged)
                .WriteLine(Local.AraRateEnabled)
                ' Close flushes the buffered text to disk. The Dispose that follows has nothing
                ' left to release, but it keeps the pattern used throughout this module.
                .Close()
                .Dispose()
            End With

        Catch cExcept
            ' Inside a Catch, Err() carries the number and description of the caught exception,
            ' which are handed back through the ByRef arguments.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' Disposing a writer that failed part-way can throw again. That second error is
            ' swallowed so the first error's number and text are the ones returned.
            If cStrem IsNot Nothing Then
                Try
                    cStrem.Dispose()
                Catch
                    'なにもしない
                End Try
            End If
            Exit Function

        End Try

        ' Only reached when the Try block ends without an exception.
        bRtn = True
        SaveLocalSettings = bRtn
    End Function

    ''' <summary>
    ''' Saves q1MlxBody to MalFilePath, overwriting the file. It uses the same error and cleanup
    ''' scheme as SaveLocalSettings.
    ''' </summary>
    Private Function SaveMailBody(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        Dim bRtn As Boolean : bRtn = False
        Dim cStrem As System.IO.StreamWriter
        Dim cExcept As Exception

        Try
            cStrem = New System.IO.StreamWriter(MalFilePath, False)         'ＩＮＩファイルを作成
            With cStrem
                ' The whole body goes out as a single WriteLine, so any line breaks inside
                ' q1MlxBody are kept and one extra line break is added at the end.
                .WriteLine(q1MlxBody)
                .Close()
                .Dispose()
            End With

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If cStrem IsNot Nothing Then
                Try
                    cStrem.Dispose()
                Catch
                    'なにもしない
                End Try
            End If
            Exit Function

        End Try

        bRtn = True
        SaveMailBody = bRtn
    End Function

    ''' <summary>
    ''' Thin wrapper that forwards the ByRef error arguments to SaveMasterSettingsCore and returns
    ''' its result unchanged.
    ''' </summary>
    Private Function SaveMasterSettings(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        Dim bRtn As Boolean : bRtn = False

        bRtn = SaveMasterSettingsCore(nRetErr, qRetErr)

        SaveMasterSettings = bRtn
    End Function

    ''' <summary>
    ''' Writes Master.qClpAll, after encoding with q_PwdEnc, as the only line of a master file
    ''' chosen by category. It returns False with nRetErr = -1 when the encoding reports an error.
    ''' </summary>
    Private Function SaveMasterSettingsCore(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        Dim bRtn As Boolean : bRtn = False
        Dim bRet As Boolean : bRet = False
        Dim qFilNme As String : qFilNme = ""
        Dim cStrem As System.IO.StreamWriter
        Dim cExcept As Exception

        ' The target file name is derived from Master.nCtg, so each category has its own file and
        ' a save overwrites only that category's file.
        qFilNme = BuildMasterFilePath(Master.nCtg, False)

        Try
            cStrem = New System.IO.StreamWriter(qFilNme, False)             'マスター情報ファイルを作成
            With cStrem
                ' bRet is passed to q_PwdEnc, and its value is inspected only after the line has
                ' been written and the stream closed.
                .WriteLine(q_PwdEnc(Master.qClpAll, bRet))                  '◇暗号化
                .Close()
                .Dispose()
                ' When bRet is True, the function exits before assigning its name, so it returns
                ' False with the fixed -1 error code and message.
                If bRet Then
                    nRetErr = -1
                    qRetErr = "独自セキュリティエラーが発生しました。"
                    Exit Function
                End If
            End With

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If cStrem IsNot Nothing Then
                Try
                    cStrem.Dispose()
                Catch
                    'なにもしない
                End Try
            End If
            Exit Function

        End Try

        bRtn = True
        SaveMasterSettingsCore = bRtn
    End Function

    ''' <summary>
    ''' Replaces the single print-settings record in TblPrs of mib6pwd. It deletes the record with
    ''' qIdz '1000000000000000' and inserts one built from qZzf_SetSqlPrs. Both statements run in
    ''' one transaction, so a failed insert is rolled back together with the delete and the old
    ''' record survives.
    ''' </summary>
    Private Function SavePrintSettings(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean '印刷情報(mib6pwd.mdb TblPrs)のDELETE/INSERT
        Dim bRtn As Boolean : bRtn = False
        Dim nCntUpd As Integer : nCntUpd = 0
        Dim cKnnMib6pwd As OleDbConnection
        Dim cCmdMib6pwd As OleDbCommand
        Dim cTrnMib6pwd As OleDbTransaction : cTrnMib6pwd = Nothing
        Dim qSqlSet As String : qSqlSet = ""
        Dim cExcept As Exception

        Try
            cKnnMib6pwd = New OleDbConnection
            cCmdMib6pwd = New OleDbCommand
            ' If opening fails, Exit Try leaves bRtn False and cTrnMib6pwd Nothing. The cleanup
            ' below then only tries to close the connection, and the error text from bMdb_Open is
            ' kept.
            If Not bMdb_Open(cKnnMib6pwd, FileNames(0), "mib6pwd", nRetErr, qRetErr) Then Exit Try
            With cCmdMib6pwd
                .Connection = cKnnMib6pwd                                               '接続先の設定（ＤＢ接続）
                ' The command must be given this transaction. OleDb refuses to run a command on a
                ' connection that has a pending transaction unless the command is enlisted in it.
                cTrnMib6pwd = cKnnMib6pwd.BeginTransaction                              'トランザクションの開始
                .Transaction = cTrnMib6pwd                                              'トランザクションの設定
                .CommandType = CommandType.Text
                qSqlSet = qZzf_SetSqlPrs()          ' SET句
                .CommandText = "DELETE FROM TblPrs WHERE [qIdz]='1000000000000000';"    'DELETEの設定：印刷情報レコード存在前提 ＜TblPrs＞＝単一レコード
                .ExecuteNonQuery()                                                      'DELETE実行
                ' qZzf_SetSqlPrs supplies everything in the INSERT after the table name, with no
                ' space added between them.
                .CommandText = "INSERT INTO TblPrs" & qSqlSet & ";"                     'INSERTの設定
                .ExecuteNonQuery()                                                      'INSERT実行
                cTrnMib6pwd.Commit()                                                    'コミット
                .Dispose()                                                              'オブジェクト破棄
            End With
            ' Closing happens after Commit. If the close fails, the function still returns False
            ' even though the new record is already stored.
            If Not bMdb_Close(cKnnMib6pwd, nRetErr, qRetErr) Then Exit Try
            bRtn = True

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

        End Try

        ' On any failure a Rollback is attempted before the transaction is disposed. Errors here,
        ' including a rollback on an already committed transaction, fall into a Catch that does
        ' nothing.
        If cTrnMib6pwd IsNot Nothing Then
            Try
                With cTrnMib6pwd
                    If Not bRtn Then .Rollback()
                    .Dispose()
                End With
            Catch
                'なにもしない
            End Try
        End If

        ' The dummy outputs n0Dmy and q0Dmy receive any close error, so nRetErr and qRetErr keep
        ' the first failure that happened.
        If Not bRtn AndAlso cKnnMib6pwd IsNot Nothing Then b0Dmy = bMdb_Close(cKnnMib6pwd, n0Dmy, q0Dmy)

        SavePrintSettings = bRtn
    End Function

    ''' <summary>
    ''' Same delete-then-insert pattern as SavePrintSettings, applied to the TblPwd record with nKnd
    ''' = 0. The rest of the INSERT comes from qZzf_SetSqlPwd.
    ''' </summary>
    Private Function SavePasswords(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean '暗号化情報(mib6pwd.mdb＜TblPwd＞)のINSERT
        Dim bRtn As Boolean : bRtn = False
        Dim nCntUpd As Integer : nCntUpd = 0
        Dim cKnnMib6pwd As OleDbConnection
        Dim cCmdMib6pwd As OleDbCommand
        Dim cTrnMib6pwd As OleDbTransaction : cTrnMib6pwd = Nothing
        Dim qSqlSet As String : qSqlSet = ""
        Dim cExcept As Exception

        Try
            cKnnMib6pwd = New OleDbConnection
            cCmdMib6pwd = New OleDbCommand
            If Not bMdb_Open(cKnnMib6pwd, FileNames(0), "mib6pwd", nRetErr, qRetErr) Then Exit Try
            With cCmdMib6pwd
                .Connection = cKnnMib6pwd                                           '接続先の設定（ＤＢ接続）
                cTrnMib6pwd = cKnnMib6pwd.BeginTransaction                          'トランザクションの開始
                .Transaction = cTrnMib6pwd                                          'トランザクションの設定
                .CommandType = CommandType.Text
                qSqlSet = qZzf_SetSqlPwd()          ' SET句
                ' Rows with any other nKnd are left alone.
                .CommandText = "DELETE FROM TblPwd WHERE [nKnd]=0;"                 'DELETEの設定：暗号化情報レコード存在前提 ＜TblPwd＞＝単一レコード
                .ExecuteNonQuery()                                                  'DELETE実行
                .CommandText = "INSERT INTO TblPwd" & qSqlSet & ";"                 'INSERTの設定
                .ExecuteNonQuery()                                                  'INSERT実行
                cTrnMib6pwd.Commit()                                                'コミット
                .Dispose()                                                          'オブジェクト破棄
            End With
            If Not bMdb_Close(cKnnMib6pwd, nRetErr, qRetErr) Then Exit Try
            bRtn = True

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

        End Try

        ' The cleanup is identical to SavePrintSettings: roll back only when bRtn is False, and
        ' ignore any error raised while doing so.
        If cTrnMib6pwd IsNot Nothing Then
            Try
                With cTrnMib6pwd
                    If Not bRtn Then .Rollback()
                    .Dispose()
                End With
            Catch
                'なにもしない
            End Try
        End If

        If Not bRtn AndAlso cKnnMib6pwd IsNot Nothing Then b0Dmy = bMdb_Close(cKnnMib6pwd, n0Dmy, q0Dmy)

        SavePasswords = bRtn
    End Function

    ''' <summary>
    ''' Writes the two ActiveZ06Settings values to mib6xz06.glo, overwriting the file.
    ''' UnknownProperty goes on the first line and UnknownRate on the second.
    ''' </summary>
    Private Function SaveZ06Settings(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        Dim bRtn As Boolean : bRtn = False
        ' The file name is appended to whatever q_AddYen returns for o1App.DbNotice, so the file
        ' sits alongside that location rather than beside LclFilePath.
        Dim qFilNme As String : qFilNme = q_AddYen(o1App.DbNotice) & "mib6xz06.glo"
        Dim cStrem As System.IO.StreamWriter
        Dim cExcept As Exception

        Try
            cStrem = New System.IO.StreamWriter(qFilNme, False)             'ＩＮＩファイルを作成
            With cStrem
                .WriteLine(ActiveZ06Settings.UnknownProperty)
                .WriteLine(ActiveZ06Settings.UnknownRate)
                .Close()
                .Dispose()
            End With

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If cStrem IsNot Nothing Then
                Try
                    cStrem.Dispose()
                Catch
                    'なにもしない
                End Try
            End If
            Exit Function

        End Try

        bRtn = True
        SaveZ06Settings = bRtn
    End Function

    ''' <summary>
    ''' Asks for confirmation, then deletes every exclusive-use record through bZzf_UniDel(True,…).
    ''' It retries for as long as the user agrees. It returns True on every path, including cancel
    ''' and an abandoned retry.
    ''' </summary>
    Private Function ClearAllExclusiveWarnings() As Boolean                                 '排他情報：全クリア
        Dim nRetErr As Integer : nRetErr = 0
        Dim qRetErr As String : qRetErr = ""                                                'エラー：戻り値
        Dim nAnswer As Double

        q0Msg = "予期せぬエラー等で残存した排他警告情報を、すべてクリアします。" & vbNewLine & vbNewLine _
        & "（ＬＡＮ共有している場合、他のクライアントＰＣが『見積番 6.0』を稼働していないことを確認してください）" & vbNewLine & vbNewLine _
        & "実行してよろしいですか？"
        q0Ttl = "■ 排他警告全クリア ■"
        ' An answer of 1 is the only one that proceeds; any other return value ends the function
        ' without touching the database.
        nAnswer = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
        If nAnswer <> 1 Then Return True                                                    '▲いいえ押下時：終了

        ' The loop repeats until the delete succeeds or b_ErrRetry returns False. The success
        ' message is shown only after a successful delete.
        Do While True
            If bZzf_UniDel(True, "", "", nRetErr, qRetErr) Then Exit Do
            If Not ErrorDialogs.b_ErrRetry(nRetErr, "ファイルエラー", qRetErr) Then Return True   '更新リトライ
        Loop
        q0Msg = "排他警告情報を、すべてクリアしました。"
        q0Ttl = "■ 排他警告全クリア ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)

        Return True
    End Function

    ''' <summary>
    ''' Deletes TblUni rows in one transaction. With bAllCls set, it removes every row whose qIdz is
    ''' '1000000000000000', which is the constant that SaveExclusiveWarning stamps on each row it
    ''' inserts. Otherwise it removes the rows of one kind owned by PC qPcNme.
    ''' </summary>
    Private Function bZzf_UniDel(bAllCls As Boolean, qKnd As String, qPcNme As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean      '排他情報：DELETE
        Dim bRtn As Boolean : bRtn = False
        Dim qWhere As String : qWhere = ""
        Dim cTrn As OleDbTransaction : cTrn = Nothing
        Dim cKnn As OleDbConnection : cKnn = Nothing
        Dim cExcept As Exception

        Try
            If bAllCls Then
                qWhere = " WHERE [qIdz]='1000000000000000';"
            Else
                ' Any qKnd other than "ini" or "prs" is treated as "aax", so an unexpected kind
                ' deletes that PC's document records.
                Select Case qKnd
                    Case "ini"
                        qWhere = " WHERE [qKnd]='ini' AND [qPcNme]=?;"
                    Case "prs"
                        qWhere = " WHERE [qKnd]='prs' AND [qPcNme]=?;"
                    Case Else
                        qWhere = " WHERE [qKnd]='aax' AND [qPcNme]=?;"
                End Select
            End If

            cKnn = New OleDbConnection
            Dim cCmd As New OleDbCommand
            If Not bMdb_Open(cKnn, FileNames(0), "mib6pwd", nRetErr, qRetErr) Then Exit Try
            With cCmd
                .Connection = cKnn
                cTrn = cKnn.BeginTransaction
                .Transaction = cTrn
                .CommandType = CommandType.Text
                .CommandText = "DELETE FROM TblUni" & qWhere
                ' The PC name is bound to the single ? placeholder, and Nothing is turned into an
                ' empty string. The all-clear filter has no placeholder, so no parameter is added
                ' in that case.
                If Not bAllCls Then .Parameters.AddWithValue("@qPcNme", If(qPcNme, ""))
                .ExecuteNonQuery()
                cTrn.Commit()
                .Dispose()
            End With
            If Not bMdb_Close(cKnn, nRetErr, qRetErr) Then Exit Try
            bRtn = True

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

        End Try

        ' The rollback and disposal follow the same rules as the other writers here: undo only
        ' when bRtn is False, and swallow cleanup errors.
        If cTrn IsNot Nothing Then
            Try
                With cTrn
                    If Not bRtn Then .Rollback()
                    .Dispose()
                End With
            Catch
                'なにもしない
            End Try
        End If

        If Not bRtn AndAlso cKnn IsNot Nothing Then b0Dmy = bMdb_Close(cKnn, n0Dmy, q0Dmy)

        bZzf_UniDel = bRtn
    End Function

    ''' <summary>
    ''' Reads the newest TblUni record for a kind and, for documents, for the id qIdz. It reports in
    ''' nRetUse: 0 when no record exists, 2 when the user chooses to force on, 1 when the user
    ''' declines. It returns True once the query has run, whatever the user answers.
    ''' </summary>
    Private Function LoadExclusiveWarning(qKnd As String, qIdz As String, ByRef nRetUse As Integer, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean      '排他情報：SELECT
        '［nRetUse］  0:（無し） 1:中止 2:強制続行
        Dim bRtn As Boolean : bRtn = False
        Dim bIn As Boolean : bIn = False
        Dim nDte As Integer : nDte = 0
        Dim nTme As Integer : nTme = 0
        Dim qMsg As String : qMsg = ""
        Dim qPcNme As String : qPcNme = ""
        Dim qSqlSel As String : qSqlSel = ""
        Dim bPrm As Boolean : bPrm = False
        Dim cCmd As OleDbCommand
        Dim cKnn As OleDbConnection
        Dim rsData As OleDbDataReader
        Dim cExcept As Exception

        Try
            Select Case qKnd
                Case "ini" : qMsg = "「初期値設定」" : qSqlSel = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='ini' ORDER BY [nDte]DESC,[nTme]DESC;"     '最新
                Case "prs" : qMsg = "「印刷値設定」" : qSqlSel = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='prs' ORDER BY [nDte]DESC,[nTme]DESC;"     '最新
                ' The "aax" query filters on qDat through a parameter, while the "ini" and "prs"
                ' queries filter on kind alone. That means any PC's settings record blocks
                ' settings editing for everyone else.
                Case Else : qMsg = "選択した書類" : qSqlSel = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='aax' AND [qDat]=? ORDER BY [nDte]DESC,[nTme]DESC;" : bPrm = True   '最新（初期値ダミー起票時分も起票扱い）
            End Select

            cKnn = New OleDbConnection
            cCmd = New OleDbCommand
            ' On an open failure the function exits before assigning its name. It returns False
            ' and leaves nRetUse as the caller passed it.
            If Not bMdb_Open(cKnn, FileNames(0), "mib6pwd", nRetErr, qRetErr) Then Exit Function
            With cCmd
                .Connection = cKnn
                .CommandText = qSqlSel
                .CommandType = CommandType.Text
                If bPrm Then .Parameters.AddWithValue("@qDat", If(qIdz, ""))
                rsData = .ExecuteReader()
                With rsData
                    ' Only the first row is read, and the ORDER BY makes that row the latest by
                    ' nDte and then nTme. For example, (20, 900) beats (20, 800) and (19, 2359).
                    ' Older rows are ignored.
                    If .Read Then
                        bIn = True
                        ' TrimEnd removes trailing blanks from the stored PC name before it
                        ' appears in the dialog. CInt raises an error if nDte or nTme is Null,
                        ' which goes to the Catch block.
                        qPcNme = .Item("qPcNme").ToString.TrimEnd
                        nDte = CInt(.Item("nDte"))
                        nTme = CInt(.Item("nTme"))
                    End If
                    .Close()
                End With
                .Dispose()
            End With
            With cKnn
                .Close()
                .Dispose()
            End With

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' The reader is closed and the connection disposed here. The function then exits and
            ' returns False, so the user is never prompted after a read error.
            Try
                If rsData IsNot Nothing Then rsData.Close()
                If cKnn IsNot Nothing Then cKnn.Dispose()
            Catch
                'なにもしない
            End Try
            Exit Function

        End Try

        If bIn Then
            q0Msg = qMsg & "は、他のクライアントＰＣで使用されています。" & vbNewLine & vbNewLine _
            & "◇使用中ＰＣ名： " & qPcNme & vbNewLine _
            & "◇使用開始日時： " & q_Dte(nDte, False, 11) & "  " & q_Tme(nTme) & vbNewLine & vbNewLine _
            & "強制続行しますか？" & vbNewLine & vbNewLine _
            & "（強制続行する場合は、変更せずに確認表示にとどめてください）"
            q0Ttl = "■ 排他警告 ■"
            ' Answer 1 maps to nRetUse 2 and answer 2 maps to nRetUse 1. Any other return value
            ' leaves nRetUse unchanged from what the caller passed in.
            Select Case n_MsgBox(2, q0Msg, q0Ttl, 30, True)
                Case 1
                    nRetUse = 2                                     'はい押下時：強制続行

                Case 2
                    nRetUse = 1                                     '▲いいえ押下時：中止

            End Select
        Else
            nRetUse = 0                                             '○空き状態
        End If

        bRtn = True

        LoadExclusiveWarning = bRtn
    End Function

    ''' <summary>
    ''' Records that qPcNme is now using an item. It first deletes the existing rows for the kind
    ''' (and, for documents, for that qDat), then inserts one new row stamped with the current date
    ''' and time. Both steps commit together, so a successful call leaves exactly one row for that
    ''' kind or document.
    ''' </summary>
    Private Function SaveExclusiveWarning(qKnd As String, qIdz As String, qPcNme As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean    '排他情報：INSERT
        Dim bRtn As Boolean : bRtn = False
        Dim qCol As String : qCol = ""
        Dim qVal As String : qVal = ""
        Dim qWhere As String : qWhere = ""
        Dim bPrm As Boolean : bPrm = False
        Dim cTrn As OleDbTransaction : cTrn = Nothing
        Dim cKnn As OleDbConnection : cKnn = Nothing
        Dim cExcept As Exception

        Try
            Select Case qKnd
                ' The settings kinds delete every row of the kind regardless of which PC wrote it,
                ' which replaces the previous holder's record.
                Case "ini" : qWhere = " WHERE [qKnd]='ini';"
                Case "prs" : qWhere = " WHERE [qKnd]='prs';"
                Case Else : qWhere = " WHERE [qKnd]='aax' AND [qDat]=?;" : bPrm = True
            End Select

            cKnn = New OleDbConnection
            Dim cCmd As New OleDbCommand
            If Not bMdb_Open(cKnn, FileNames(0), "mib6pwd", nRetErr, qRetErr) Then Exit Try
            With cCmd
                .Connection = cKnn
                cTrn = cKnn.BeginTransaction
                .Transaction = cTrn
                .CommandType = CommandType.Text
                .CommandText = "DELETE FROM TblUni" & qWhere
                If bPrm Then .Parameters.AddWithValue("@qDat", If(qIdz, ""))
                .ExecuteNonQuery()
                ' Every row is given this same qIdz. This is what lets the bAllCls branch of
                ' bZzf_UniDel remove all of them with one filter.
                qCol = "[qIdz]" : qVal = "'1000000000000000'"
                qCol = qCol & ",[qKnd]" : qVal = qVal & ",?"
                qCol = qCol & ",[qDat]" : qVal = qVal & ",?"
                qCol = qCol & ",[qPcNme]" : qVal = qVal & ",?"
                ' n_Dte("now") and n_Tme("now") are written into the SQL as numeric literals, so
                ' only the three ? placeholders need parameters.
                qCol = qCol & ",[nDte]" : qVal = qVal & "," & n_Dte("now").ToString
                qCol = qCol & ",[nTme]" : qVal = qVal & "," & n_Tme("now").ToString
                qCol = qCol & ",[qExt]" : qVal = qVal & ",''"   '(予備)
                qCol = qCol & ",[qExtX]" : qVal = qVal & ",''"   '(予備)
                .CommandText = "INSERT INTO TblUni (" & qCol & ") VALUES (" & qVal & ");"
                ' OleDb binds ? placeholders by position, not by name. The @qDat added for the
                ' DELETE would otherwise take the first slot and push every INSERT value one place
                ' to the right.
                .Parameters.Clear()
                ' These three parameters must be added in the order qKnd, qDat, qPcNme so they
                ' line up with the three ? placeholders in VALUES.
                .Parameters.AddWithValue("@qKnd", If(qKnd, ""))
                .Parameters.AddWithValue("@qDat", If(qIdz, ""))
                .Parameters.AddWithValue("@qPcNme", If(qPcNme, ""))
                .ExecuteNonQuery()
                cTrn.Commit()
                .Dispose()
            End With
            If Not bMdb_Close(cKnn, nRetErr, qRetErr) Then Exit Try
            bRtn = True

        Catch cExcept
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

        End Try

        If cTrn IsNot Nothing Then
            Try
                With cTrn
                    If Not bRtn Then .Rollback()
                    .Dispose()
                End With
            Catch
                'なにもしない
            End Try
        End If

        ' As in the other writers, a connection left open by a failure is closed through the dummy
        ' outputs so the original error is preserved.
        If Not bRtn AndAlso cKnn IsNot Nothing Then b0Dmy = bMdb_Close(cKnn, n0Dmy, q0Dmy)

        SaveExclusiveWarning = bRtn
    End Function


End Module
