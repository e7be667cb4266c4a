' Creates and maintains a set of password-protected OleDb database files, one per group, indexed
' through the shared FileNames array: index 0 is the main file and indexes 1 to o1Max.nGrpS hold
' TblAax and TblBil. BuildGroupDatabases walks every group, opening existing files or creating
' missing ones through CreateMainDatabase and CreateGroupDatabase. The remaining functions count,
' list, copy, move or delete TblAax rows in the current group (o1App.nGrpNow) or across groups,
' and LoadAasRows fills ListForm.DataSheet while driving its progress bar. Functions report
' failure by returning False, with nRetErr and qRetErr filled from Err, and jump to a single exit
' label where cleanup runs.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports GrapeCity.Win.Bars
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.ElTabelleSheet

Partial Module BillingLoader
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：ＡＡＳを読み込む。（試作160531）
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub LoadSheetClip(ByRef oRdr As OleDbDataReader)
        Dim qClpRel As String = ""
        ' Only the one customer name listed as a case fills the sheet; for any other value of
        ' AppStartup.CustomerName the Sub does nothing and the reader is left untouched.
        Select Case AppStartup.CustomerName
            Case "長内重機サービス"
                ' The caller must already have advanced the reader onto a row, because the column
                ' is read straight from its current row.
                qClpRel = CStr(oRdr("qAamX"))
                With StartForm
                    ' aXta_Cls runs first and aXta_SetClpFlx second, both over column 1 from row 1
                    ' to Z141Sheet.MaxRows, with the text read from the reader passed to the
                    ' second call.
                    Call SheetHelper.aXta_Cls(.Z141Sheet, 1, 1, 1, .Z141Sheet.MaxRows, False)
                    Call SheetHelper.aXta_SetClpFlx(.Z141Sheet, 1, 1, 1, .Z141Sheet.MaxRows, qClpRel, 1, False)
                End With
        End Select
    End Sub
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：Ａａａデータベースファイル作成
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function BuildGroupDatabases(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel _
                                , ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        ' Starts as False so that every GoTo to the exit label returns failure; it only becomes
        ' True after the loop has handled every group.
        BuildGroupDatabases = False
        '
        Dim b_Exs As Boolean
        Dim n_Grp As Integer
        Dim q_Grp As String
        '
        b_Exs = False
        n_Grp = 0
        ' Total shown in the progress label; groups run from 0 to nGrpS, so nGrpS = 3 gives "/4"
        ' and the label counts "1/4" up to "4/4".
        q_Grp = "/" & (o1Max.nGrpS + 1).ToString
        '
        Try
            '
            For n_Grp = 0 To o1Max.nGrpS
                ' b_Dir1 sets b_Exs, which chooses between loading an existing file and creating a
                ' new one. A False return stops the build, and files already created for earlier
                ' groups stay on disk.
                If b_Dir1(FileNames(n_Grp), b_Exs, nRetErr, qRetErr) = False Then GoTo bAaaMdb_Exit
                With oXlb
                    .Text = "ファイル処理中です・・・ " & (n_Grp + 1).ToString & q_Grp
                    ' Refresh repaints the label at once, so the count can be seen while this loop
                    ' keeps the UI thread busy.
                    .Refresh()
                End With
                ' For an existing file, only group 0 reloads its ini, hed and prs data; existing
                ' group files need nothing. The load results go into b0Dmy and are not checked, so
                ' a failed load does not stop the build.
                If b_Exs = True Then
                    Select Case n_Grp
                        Case 0
                            '
                            b0Dmy = LoadFile("ini", "")
                            b0Dmy = LoadFile("hed", "")
                            b0Dmy = LoadFile("prs", "")
                        Case Else
                    End Select
                Else
                    ' A missing file is first created empty; the tables are added below by the
                    ' method that matches the group.
                    If bMdb_CreDbx(FileNames(n_Grp), "<database-password>", False, nRetErr, qRetErr) = False Then GoTo bAaaMdb_Exit
                    Select Case n_Grp
                        Case 0
                            'ＴｂｌＨｅｄ、ＴｂｌＩｎｉ、ＴｂｌＰｒｓ
                            If CreateMainDatabase(nRetErr, qRetErr) = False Then GoTo bAaaMdb_Exit
                            '
                            b0Dmy = bZzf_New("mas", "", "")
                            b0Dmy = SaveFile("ini", "")
                            b0Dmy = SaveFile("hed", "")
                            b0Dmy = SaveFile("prs", "")
                        Case Else
                            'ＴｂｌＡａｘ、ＴｂｌＢｉｌ
                            If CreateGroupDatabase(n_Grp, nRetErr, qRetErr) = False Then GoTo bAaaMdb_Exit
                    End Select
                End If
            Next n_Grp
            '
        Catch ex As Exception
            ' Inside a Catch block, VB fills Err from the caught exception, so its number and
            ' description become the values returned to the caller.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bAaaMdb_Exit
        End Try
        '
        BuildGroupDatabases = True

' Reached both after success, with the result True, and through every GoTo, with the result still
' False.
bAaaMdb_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：Ｂａｓデータベースファイル作成
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CreateMainDatabase(ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' False until all six tables exist; the close at the exit label runs on both paths.
        CreateMainDatabase = False
        '
        Dim q_Sql As String
        ' One connection serves all the table creations; it is opened on FileNames(0), the main
        ' file.
        Dim o_Mdb As OleDbConnection
        Dim nDmy As Integer
        Dim qDmy As String
        '
        q_Sql = ""
        '
        o_Mdb = New OleDbConnection
        '
        If bMdb_Open(o_Mdb, FileNames(0), "<database-password>", nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        '
        'ＴｂｌＨｅｄ、ＴｂｌＩｎｉ、ＴｂｌＰｒｓ
        q_Sql = qZzf_Sql("hed")
        ' Tables are created in the order hed, ini, mas, prs, pwd, uni, each from the DDL that
        ' qZzf_Sql returns for its key. The first failure skips the rest, and tables already made
        ' stay in the file.
        If bMdb_CreTbl(o_Mdb, "TblHed", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        q_Sql = qZzf_Sql("ini")
        If bMdb_CreTbl(o_Mdb, "TblIni", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        q_Sql = qZzf_Sql("mas")
        If bMdb_CreTbl(o_Mdb, "TblMas", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        q_Sql = qZzf_Sql("prs")
        If bMdb_CreTbl(o_Mdb, "TblPrs", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        q_Sql = qZzf_Sql("pwd")
        If bMdb_CreTbl(o_Mdb, "TblPwd", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        q_Sql = qZzf_Sql("uni")
        If bMdb_CreTbl(o_Mdb, "TblUni", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb0_Exit
        '
        CreateMainDatabase = True
        '
bAaaMdb0_Exit:
        ' The close writes into throwaway variables so that a close error cannot overwrite the
        ' error returned from table creation; the close also runs when the open itself failed.
        nDmy = 0
        qDmy = ""
        b0Dmy = bMdb_Close(o_Mdb, nDmy, qDmy)

        Exit Function
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：Ｂｉｌデータベースファイル作成
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CreateGroupDatabase(ByVal nGrp As Integer _
                                , ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' False until both tables are created in the file of group nGrp; callers pass a group
        ' index of 1 or more.
        CreateGroupDatabase = False
        '
        Dim q_Sql As String
        Dim o_Mdb As OleDbConnection
        Dim nDmy As Integer
        Dim qDmy As String
        '
        q_Sql = ""
        '
        o_Mdb = New OleDbConnection
        '
        If bMdb_Open(o_Mdb, FileNames(nGrp), "<database-password>", nRetErr, qRetErr) = False Then GoTo bAaaMdb1_Exit
        '
        'ＴｂｌＡａｘ、ＴｂｌＢｉｌ
        q_Sql = qZzf_Sql("aax")
        ' TblAax is created before TblBil; if TblAax fails, TblBil is not attempted.
        If bMdb_CreTbl(o_Mdb, "TblAax", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb1_Exit
        '
        q_Sql = qZzf_Sql("bil")
        If bMdb_CreTbl(o_Mdb, "TblBil", q_Sql, nRetErr, qRetErr) = False Then GoTo bAaaMdb1_Exit
        '
        CreateGroupDatabase = True

bAaaMdb1_Exit:
        ' As in CreateMainDatabase, the close uses throwaway error variables so the error from the
        ' table step is kept.
        nDmy = 0
        qDmy = ""
        b0Dmy = bMdb_Close(o_Mdb, nDmy, qDmy)

        Exit Function
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：Aasテーブルよりデータ件数を読み込む
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CountAasRows(ByVal nGrp As Integer _
                                , ByRef nRetNum As Integer _
                                , ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' On failure nRetNum is left as the caller passed it.
        CountAasRows = False
        '
        Dim q_Sql As String
        Dim o_Cmd As OleDbCommand
        Dim o_Conn As OleDbConnection
        '
        q_Sql = "SELECT COUNT([qClpAas]) FROM TblAax"
        ' COUNT over the qClpAas column counts only rows whose qClpAas is not NULL, so rows with
        ' an empty column are not included in the total.
        Try
            '
            o_Conn = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            If bMdb_Open(o_Conn, FileNames(nGrp), "<database-password>", nRetErr, qRetErr) = False Then GoTo bAas_Exit
            '
            With o_Cmd
                .Connection = o_Conn
                .CommandText = q_Sql
                .CommandType = CommandType.Text
                ' ExecuteScalar returns an object, which is turned into a string before n_Cchg
                ' converts it into the count.
                nRetNum = n_Cchg(.ExecuteScalar.ToString)
                .Dispose()
            End With
            '
            With o_Conn
                .Close()
                .Dispose()
            End With
            '
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bAas_Exit
        End Try
        CountAasRows = True
        '
bAas_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：Ｂｉｌテーブルのデータをクリップ
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function ReadDistinctBilIds(ByRef nRetClpS As Integer _
                                , ByRef qRetClp As String _
                                , ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' Reads from the current group's file (o1App.nGrpNow), not from a group passed in.
        ReadDistinctBilIds = False
        '
        Dim qBilId As String
        Dim q_Sql As String
        Dim o_Cmd As OleDbCommand
        Dim o_Conn As OleDbConnection
        Dim o_Rdr As OleDbDataReader
        '
        qBilId = ""
        ' DISTINCT and ORDER BY return each qBilId once, in sorted order, so the clip text comes
        ' out sorted.
        q_Sql = "SELECT DISTINCT [qBilId] FROM TblAax ORDER BY [qBilId];"
        Try
            '
            o_Conn = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            If bMdb_Open(o_Conn, FileNames(o1App.nGrpNow), "<database-password>", nRetErr, qRetErr) = False Then GoTo bBil_Exit
            '
            With o_Cmd
                .Connection = o_Conn
                .CommandText = q_Sql
                .CommandType = CommandType.Text
                o_Rdr = .ExecuteReader()
                With o_Rdr
                    While .Read
                        ' A NULL qBilId reads as DBNull, whose ToString is empty, so NULL and
                        ' blank ids are both skipped by the check below.
                        qBilId = .Item("qBilId").ToString.TrimEnd
                        If qBilId <> "" Then
                            ' Both outputs are added to rather than reset, so the caller must pass
                            ' 0 and "". For example, ids "A" and "B" plus a NULL give a count of 2
                            ' and the text "A" CRLF "B" CRLF, which ends with a CRLF.
                            nRetClpS += 1
                            qRetClp &= qBilId & vbCrLf
                        End If
                    End While
                    '
                    .Close()
                End With
                .Dispose()
            End With
            '
            With o_Conn
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bBil_Exit
        End Try
        ReadDistinctBilIds = True
        '
bBil_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：別グループのデータを読み込む
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CountRowsPerGroup(ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' Fills n0LnkA with the number of non-NULL qClpAas values in TblAax for each group from 1
        ' to nGrpS.
        CountRowsPerGroup = False
        '
        Dim nGrp As Integer
        Dim q_Sql As String
        Dim o_Cmd As OleDbCommand
        Dim o_Conn As OleDbConnection
        '
        nGrp = 0
        ' ReDim without Preserve resets every slot to 0; slot 0 is never counted and stays 0. If a
        ' group fails, later slots also stay 0.
        ReDim n0LnkA(o1Max.nGrpS + 1)
        q_Sql = "SELECT COUNT([qClpAas]) FROM TblAax"
        Try
            '
            o_Conn = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            For nGrp = 1 To o1Max.nGrpS
                ' The same connection object is reopened on each group's file and then closed at
                ' the end of the iteration, so only one file is open at a time.
                If bMdb_Open(o_Conn, FileNames(nGrp), "<database-password>", nRetErr, qRetErr) = False Then GoTo bGrj_Exit
                With o_Cmd
                    .Connection = o_Conn
                    .CommandText = q_Sql
                    .CommandType = CommandType.Text
                    n0LnkA(nGrp) = n_Cchg(.ExecuteScalar.ToString)
                    .Dispose()
                End With
                o_Conn.Close()
            Next nGrp
            '
            o_Conn.Dispose()
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bGrj_Exit
        End Try
        CountRowsPerGroup = True
        '
bGrj_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：入力済みの最大番号、同じか判定
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function FindMaxNumber(ByVal nKnd As Integer _
                                , ByRef bRetSme As Boolean _
                                , ByRef qRetDat As String _
                                , ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' Returns the largest qNbr found, plus a flag telling whether it equals the value the
        ' caller passed in qRetDat.
        FindMaxNumber = False
        '
        Dim n_GrpS As Integer
        Dim n_GrpE As Integer
        Dim nGrp As Integer
        Dim q_Nbx As String
        Dim q_Max As String
        Dim q_Sql As String
        Dim o_Cmd As OleDbCommand
        Dim o_Conn As OleDbConnection
        '
        n_GrpS = 0
        n_GrpE = 0
        nGrp = 0
        q_Nbx = ""
        q_Max = ""
        q_Sql = "SELECT MAX([qNbr]) FROM TblAax"
        Try
            '
            o_Conn = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            With o_Cmd
                ' The connection is bound once; bMdb_Open below reopens that same object for each
                ' group in the range.
                .Connection = o_Conn
                Select Case nKnd
                    ' A nKnd of 2 scans every group from 1 to nGrpS. Any other value scans only
                    ' the current group, so the start and end of the range are the same.
                    Case 2
                        n_GrpS = 1
                        n_GrpE = o1Max.nGrpS
                    Case Else
                        n_GrpS = o1App.nGrpNow
                        n_GrpE = n_GrpS
                End Select
                For nGrp = n_GrpS To n_GrpE
                    If bMdb_Open(o_Conn, FileNames(nGrp), "<database-password>", nRetErr, qRetErr) = False Then GoTo bNbx_Exit
                    .CommandText = q_Sql
                    .CommandType = CommandType.Text
                    ' MAX over an empty table returns NULL, which becomes "" here, so an empty
                    ' group never raises the running maximum.
                    q_Max = .ExecuteScalar.ToString.Trim
                    ' This is a string comparison, made character by character: "0100" beats
                    ' "0099", but "9" beats "10". If every group is empty, q_Nbx stays "".
                    If q_Max > q_Nbx Then q_Nbx = q_Max
                    o_Conn.Close()
                Next nGrp
                .Dispose()
            End With
            '
            o_Conn.Dispose()
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bNbx_Exit
        End Try
        '
        bRetSme = (qRetDat = q_Nbx)
        ' The flag is computed before qRetDat is overwritten. For example, passing "0100" when the
        ' maximum is "0100" gives True, and qRetDat stays "0100".
        qRetDat = q_Nbx
        FindMaxNumber = True

bNbx_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：ファイルのコピー／移動
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CopyOrMoveRecords(ByVal bMve As Boolean _
                                    , ByVal nGrpNow As Integer _
                                    , ByVal nIdzS As Integer _
                                    , ByVal qIdzA() As String _
                                    , ByRef qRetClpAas() As String _
                                    , ByRef nRetErr As Integer _
                                    , ByRef qRetErr As String) As Boolean
        ' Duplicates (or, when bMve is True, moves) the TblAax rows listed in qIdzA(1..nIdzS)
        ' inside the same group file, giving the copies new qIdz values.
        CopyOrMoveRecords = False
        '
        Dim cRev As Decimal
        Dim nIdz As Integer
        Dim qNewIdz As String
        Dim qIdzB As String
        Dim qInsFld As String
        Dim qInsVlu As String
        Dim qOldIdz As String
        Dim o_Tcn As OleDbTransaction
        Dim o_Cmd As OleDbCommand
        Dim o_Sel As OleDbConnection
        Dim o_Rdr As OleDbDataReader
        '
        cRev = 0
        nIdz = 0
        qNewIdz = ""
        qIdzB = ""
        qInsFld = ""
        qInsVlu = ""
        qOldIdz = ""
        '
        ReDim qRetClpAas(nIdzS + 1)
        '
        o_Tcn = Nothing
        '
        Try
            o_Sel = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            If bMdb_Open(o_Sel, FileNames(nGrpNow), "<database-password>", nRetErr, qRetErr) = False Then GoTo bFilCpyMve1_Exit
            ' bMdb_Idz places a value from the [qIdz] column into qOldIdz; j_Cchg turns it into
            ' the base for the new ids. For example, a base of 120 with nIdzS = 3 gives the new
            ' ids "121", "122" and "123".
            If bMdb_Idz(o_Sel, "TblAax", "[qIdz]", qOldIdz, nRetErr, qRetErr) = False Then GoTo bFilCpyMve1_Exit
            '
            cRev = j_Cchg(qOldIdz)
            '
            With o_Cmd
                .Connection = o_Sel
                .CommandType = CommandType.Text
                ' The transaction can only begin after the connection is open. Every insert and
                ' delete below shares it, so a failure part way through leaves the table
                ' unchanged.
                o_Tcn = o_Sel.BeginTransaction()
                .Transaction = o_Tcn
                '
                For nIdz = 1 To nIdzS
                    qNewIdz = (cRev + nIdz).ToString
                    '
                    .CommandText = "SELECT * FROM TblAax WHERE [qIdz]=?;"
                    .Parameters.Clear()
                    .Parameters.AddWithValue("@qIdz", qIdzA(nIdz))
                    ' The reader must be closed before the same command runs the INSERT, because
                    ' the connection allows only one open reader.
                    o_Rdr = .ExecuteReader()
                    If o_Rdr.Read Then
                        'ＤＢ項目およびデータを変数に読み込む
                        Call BuildCopyMoveRow(o_Rdr, qNewIdz, qIdzB, qInsFld, qInsVlu)
                        qRetClpAas(nIdz) = qIdzB
                    End If
                    o_Rdr.Close()
                    '
                    .Parameters.Clear()
                    .CommandText = "INSERT INTO TblAax(" & qInsFld & ") VALUES (" & qInsVlu & ");"
                    .ExecuteNonQuery()
                    '
                    If bMve = True Then
                        ' The old row is deleted only after its copy has been inserted, and in the
                        ' same transaction, so a move never loses a row on its own.
                        .CommandText = "DELETE FROM TblAax WHERE [qIdz]=?;"
                        .Parameters.AddWithValue("@qIdz", qIdzA(nIdz))
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End If
                Next nIdz
                '
                o_Tcn.Commit()
                .Dispose()
            End With
            '
            If bMdb_Close(o_Sel, nRetErr, qRetErr) = False Then GoTo bFilCpyMve1_Exit
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bFilCpyMve1_Exit
        End Try
        CopyOrMoveRecords = True
        '
bFilCpyMve1_Exit:
        ' The rollback runs only on failure. When no transaction was started (o_Tcn still
        ' Nothing), the exception from the With is absorbed by the empty Catch.
        Try
            With o_Tcn
                If CopyOrMoveRecords = False Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception

        End Try
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：ファイルのコピー／移動
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CopyOrMoveRecordsBetweenGroups(ByVal bMve As Boolean _
                                    , ByVal nGrpNow As Integer _
                                    , ByVal nGrpPrc As Integer _
                                    , ByVal nIdzS As Integer _
                                    , ByVal qIdzA() As String _
                                    , ByRef nRetErr As Integer _
                                    , ByRef qRetErr As String) As Boolean
        ' Copies or moves TblAax rows from group nGrpNow (o_Sel) into group nGrpPrc (o_Ser),
        ' numbering them after the target's qIdz value read by bMdb_Idz.
        CopyOrMoveRecordsBetweenGroups = False
        '
        Dim cRev As Decimal
        Dim nIdz As Integer
        Dim qNewIdz As String
        Dim qIdzB As String
        Dim qInsFld As String
        Dim qInsVlu As String
        Dim o_Tcn As OleDbTransaction
        Dim o_Tcs As OleDbTransaction = Nothing
        Dim o_Cmd As OleDbCommand
        Dim o_Ins As OleDbCommand
        Dim o_Sel As OleDbConnection
        Dim o_Ser As OleDbConnection
        Dim o_Rdr As OleDbDataReader
        '
        cRev = 0
        nIdz = 0
        qNewIdz = ""
        qIdzB = ""
        qInsFld = ""
        qInsVlu = ""
        '
        o_Tcn = Nothing
        '
        Try
            o_Sel = New OleDbConnection
            o_Ser = New OleDbConnection
            o_Cmd = New OleDbCommand
            o_Ins = New OleDbCommand
            '
            If bMdb_Open(o_Sel, FileNames(nGrpNow), "<database-password>", nRetErr, qRetErr) = False Then GoTo bFilCpyMve2_Exit
            If bMdb_Open(o_Ser, FileNames(nGrpPrc), "<database-password>", nRetErr, qRetErr) = False Then GoTo bFilCpyMve2_Exit
            If bMdb_Idz(o_Ser, "TblAax", "[qIdz]", qIdzB, nRetErr, qRetErr) = False Then GoTo bFilCpyMve2_Exit
            ' The new ids continue from the target file's value, not the source's, so they do not
            ' collide with the target's existing qIdz values.
            cRev = j_Cchg(qIdzB)
            '
            With o_Cmd
                .Connection = o_Sel
                .CommandType = CommandType.Text
            End With
            With o_Ins
                .Connection = o_Ser
                .CommandType = CommandType.Text
            End With
            ' Both the target and the source connection are in a transaction, so a rollback
            ' restores the target and brings back records deleted from the source.
            o_Tcn = o_Ser.BeginTransaction()
            o_Ins.Transaction = o_Tcn
            o_Tcs = o_Sel.BeginTransaction()
            o_Cmd.Transaction = o_Tcs
            For nIdz = 1 To nIdzS
                qNewIdz = (cRev + nIdz).ToString
                '
                With o_Cmd
                    .CommandText = "SELECT * FROM TblAax WHERE [qIdz]=?;"
                    .Parameters.Clear()
                    .Parameters.AddWithValue("@qIdz", qIdzA(nIdz))
                    o_Rdr = .ExecuteReader()
                    ' The qIdzB argument is a literal, so any id BuildCopyMoveRow would return is
                    ' discarded here.
                    If o_Rdr.Read Then Call BuildCopyMoveRow(o_Rdr, qNewIdz, "", qInsFld, qInsVlu)
                    o_Rdr.Close()
                End With
                '
                With o_Ins
                    .CommandText = "INSERT INTO TblAax(" & qInsFld & ") VALUES (" & qInsVlu & ");"
                    .ExecuteNonQuery()
                    If bMve = True Then
                        ' The DELETE does not clear Parameters, so it reuses the @qIdz parameter
                        ' set for the SELECT above and removes the same source row that was
                        ' copied.
                        o_Cmd.CommandText = "DELETE FROM TblAax WHERE [qIdz]=?;"
                        o_Cmd.ExecuteNonQuery()
                    End If
                End With
            Next nIdz
            ' The target transaction is committed first, then the source transaction; the commands
            ' are disposed only after both commits.
            o_Tcn.Commit()
            o_Tcs.Commit()
            o_Ins.Dispose()
            o_Cmd.Dispose()
            If bMdb_Close(o_Ser, nRetErr, qRetErr) = False Then GoTo bFilCpyMve2_Exit
            If bMdb_Close(o_Sel, nRetErr, qRetErr) = False Then GoTo bFilCpyMve2_Exit
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bFilCpyMve2_Exit
        End Try
        CopyOrMoveRecordsBetweenGroups = True
        '
bFilCpyMve2_Exit:
        ' Each transaction is rolled back in its own Try, so an error on one, such as it being
        ' Nothing, does not skip the other.
        Try
            With o_Tcn
                If CopyOrMoveRecordsBetweenGroups = False Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception

        End Try
        Try
            With o_Tcs
                If CopyOrMoveRecordsBetweenGroups = False Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception

        End Try
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：ファイルの削除
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function bZzf_FilDel(ByVal nGrpNow As Integer _
                                , ByVal nIdzS As Integer _
                                , ByVal qIdzA() As String _
                                , ByRef nRetErr As Integer _
                                , ByRef qRetErr As String) As Boolean
        ' Deletes the TblAax rows whose qIdz values appear in qIdzA(1..nIdzS) from group nGrpNow
        ' as one transaction.
        bZzf_FilDel = False
        '
        Dim nIdz As Integer

        Dim o_Tcn As OleDbTransaction
        Dim o_Cmd As OleDbCommand
        Dim o_Conn As OleDbConnection
        '
        nIdz = 0
        o_Tcn = Nothing
        '
        Try
            o_Conn = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            If bMdb_Open(o_Conn, FileNames(nGrpNow), "<database-password>", nRetErr, qRetErr) = False Then GoTo bFilDel_Exit
            '
            With o_Cmd
                .Connection = o_Conn
                o_Tcn = o_Conn.BeginTransaction()
                .Transaction = o_Tcn
                .CommandType = CommandType.Text
                ' With nIdzS = 0 the loop does not run and an empty transaction is committed. An
                ' id that has no row deletes nothing and raises no error.
                For nIdz = 1 To nIdzS
                    .CommandText = "DELETE FROM TblAax WHERE [qIdz]=?;"
                    .Parameters.Clear()
                    .Parameters.AddWithValue("@qIdz", qIdzA(nIdz))
                    .ExecuteNonQuery()
                Next nIdz
                o_Tcn.Commit()
                .Dispose()
            End With
            '
            If bMdb_Close(o_Conn, nRetErr, qRetErr) = False Then GoTo bFilDel_Exit
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bFilDel_Exit
        End Try
        bZzf_FilDel = True
        '
bFilDel_Exit:
        ' The rollback runs only on failure; if the open failed, o_Tcn is Nothing and the
        ' resulting exception is absorbed.
        Try
            With o_Tcn
                If bZzf_FilDel = False Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception

        End Try
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：Ａａｓテーブルよりデータを読み込む
    '戻り値　：
    '備考　　：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function LoadAasRows(Optional ByRef nRetErr As Integer = 0 _
                                , Optional ByRef qRetErr As String = "") As Boolean
        ' Both parameters are Optional, so a caller may ignore the error details and check only
        ' the Boolean result.
        LoadAasRows = False
        '
        Dim nAas As Integer
        Dim nRow As Integer
        Dim nRow1 As Integer
        Dim nRowE As Integer
        Dim nRow_X As Integer
        Dim q_Sql As String
        Dim q_Tmp() As String
        Dim o_Cmd As OleDbCommand
        Dim o_Conn As OleDbConnection
        Dim o_Rdr As OleDbDataReader
        '
        nAas = 0
        nRow = 0
        nRow1 = 0
        nRowE = 0
        nRow_X = 0
        q_Sql = ""
        ' Slots 1 to nAasRowS hold the rows read; slot 0 is unused.
        ReDim q_Tmp(o1Max.nAasRowS + 1)
        '
        Try
            ' qZzf_SrtStr supplies the ORDER BY columns, so the sheet rows follow that sort.
            q_Sql = "SELECT [qClpAas] FROM TblAax ORDER BY " & qZzf_SrtStr() & ";"
            '
            o_Conn = New OleDbConnection
            o_Cmd = New OleDbCommand
            '
            If bMdb_Open(o_Conn, FileNames(o1App.nGrpNow), "<database-password>", nRetErr, qRetErr) = False Then GoTo bLodAas_Exit
            '
            With o_Cmd
                .Connection = o_Conn
                .CommandText = "SELECT COUNT(*) FROM TblAax;"
                .CommandType = CommandType.Text
                ' COUNT(*) counts every row, including rows whose qClpAas is NULL, so that the
                ' progress bar can be sized.
                nAas = n_Cchg(.ExecuteScalar.ToString)
                '
                With ListForm.ProgressBar
                    ' The maximum is twice the row count because the bar steps once per row read
                    ' and once per row written; for example, 50 rows give a maximum of 100.
                    nRowE = nAas * 2
                    .Maximum = nRowE
                    .Step = 1
                    .Value = 0
                    .Refresh()
                End With
                '
                .CommandText = q_Sql
                .CommandType = CommandType.Text
                o_Rdr = .ExecuteReader()
                With o_Rdr
                    While .Read
                        '
                        With ListForm.ProgressBar
                            ' The check stops Value from going past Maximum, for instance if the
                            ' read step is taken more times than the count allowed for.
                            If .Value < nRowE Then .Value += 1
                            .Refresh()
                        End With
                        ' The check comes before the increment, so at most nAasRowS rows are kept.
                        ' With a limit of 1000 and 1200 rows, the 1001st record still advances the
                        ' bar before the loop ends.
                        If nRow >= AppConfig.o1Max.nAasRowS Then Exit While
                        nRow += 1
                        q_Tmp(nRow) = .Item("qClpAas").ToString.TrimEnd
                    End While
                    .Close()
                End With
                '
                .Dispose()
            End With
            o_Conn.Close()
            o_Conn.Dispose()
            With ListForm.DataSheet
                .Redraw = False
                ' Setting MaxRows to 0 first drops every old row, so nothing from a previous load
                ' is left below the new rows.
                .MaxRows = 0
                .MaxRows = nRow
                With ListForm
                    For nRow_X = 1 To nRow
                        With ListForm.ProgressBar
                            If .Value < nRowE Then .Value += 1
                            .Refresh()
                        End With
                        ' Inside the With ListForm block, .DataSheet is ListForm.DataSheet; each
                        ' row's qClpAas text goes to columns 3 through 23 of row nRow_X.
                        Call SheetHelper.aXta_SetClpFlx(.DataSheet, 3, nRow_X, 23, nRow_X, q_Tmp(nRow_X), 1, False)
                    Next nRow_X
                    With ListForm.ProgressBar
                        ' The bar is filled to Maximum and held briefly with a_Sleep, because the
                        ' exit block resets it to 0.
                        .Value = .Maximum
                        Call a_Sleep(0.5)
                        .Refresh()
                    End With
                    '
                    Call SheetHelper.aXta_Mve(.DataSheet, 3, nRow)
                End With
                ' This Focus call is on the DataSheet from the outer With, so the {Home} key sent
                ' below goes to the sheet.
                .Focus()
                .Redraw = True
                '
                SendKeys.Send("{Home}")
            End With
            '
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bLodAas_Exit
        End Try
        '
        LoadAasRows = True

bLodAas_Exit:
        ' The progress bar is reset on both success and failure.
        With ListForm.ProgressBar
            .Value = 0
            .Refresh()
        End With
    End Function

End Module
