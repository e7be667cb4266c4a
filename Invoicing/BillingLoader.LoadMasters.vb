' Fills shared startup state from local files and an Access database: a text body, the master
' record text for one or all categories, a profile row, a saved password and two settings values.
' Every function returns True on success and hands failures back through the ByRef nRetErr and
' qRetErr pair, copied from Err inside its Catch. LoadMaster picks the path by Master.nCtg: -1
' runs LoadMasterAll, which walks categories 1 through AppConfig.o1Max.nCtgS and takes each from
' its file when present or from TblMas otherwise, while any other value loads a single category.
' The master loaders all write Master.qClpAll and Master.nRowS, so whichever ran last decides
' their contents.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports mdl = Invoicing.MessageDialogs

Partial Module BillingLoader

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    ' ファイル読込関連（ファイル読込、ＤＢ読込）
    '-----------------------------------------------------------------------------------------------------------------------------------------------

    Private Function LoadBody(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：メモ帳１回分を読込
        '       ※ファイルが破損しているなど、何らかのファイルエラーがあっても、
        '       　重大なものではないので、「続行する」を選んだ場合、続行します。
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadBody = False

        ' Reads the file at AppStartup.MalFilePath into AppStartup.q1MlxBody. A False from b_Dir1
        ' leaves the result False with whatever b_Dir1 put in the error pair; a missing file
        ' counts as success and leaves q1MlxBody as it was.
        Dim bExist As Boolean = False
        If Not mdl.b_Dir1(AppStartup.MalFilePath, bExist, nRetErr, qRetErr) Then
            ' エラーの場合

        ElseIf Not bExist Then
            ' ファイルが存在しない場合
            LoadBody = True

        Else
            ' ファイルが存在する場合
            Try
                Dim cSR As New System.IO.StreamReader(AppStartup.MalFilePath)
                With cSR
                    ' The whole file is taken at once and trailing whitespace and line breaks are
                    ' cut, so a file ending in blank lines yields the same text as one without
                    ' them; StreamReader decodes as UTF-8 unless a byte order mark says otherwise.
                    AppStartup.q1MlxBody = .ReadToEnd.TrimEnd
                    .Close()
                    .Dispose()
                End With
            Catch ex As System.Exception
                mdl.q0Msg = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbCrLf & vbCrLf & _
                    "そのまま無視して続行しても、あまり問題ありません。" & vbCrLf & vbCrLf & _
                    "無視して、続行しますか？" & vbCrLf & _
                    "（無視しない場合、エラー内容の確認と再試行を選べます）"
                mdl.q0Ttl = "■ ファイルエラー ■"
                ' Only an answer equal to MsgBoxResult.Cancel makes the function fail; every other
                ' answer drops out of the Catch to the True result below, leaving q1MlxBody
                ' unchanged.
                Dim nAns As Integer = mdl.n_MsgBox(MsgBoxStyle.AbortRetryIgnore, mdl.q0Msg, mdl.q0Ttl, 30, True)
                If nAns = MsgBoxResult.Cancel Then
                    With Err()
                        ' Err still holds the exception caught above, so its number and text
                        ' become the caller's error pair.
                        nRetErr = .Number
                        qRetErr = .Description
                    End With
                    Exit Function
                End If
            End Try

            LoadBody = True
        End If

    End Function

    ''' <summary>
    ''' Loads the master text for the category in Master.nCtg by delegating to one of three loaders;
    ''' any failure of the chosen loader returns False at once, keeping that loader's error pair.
    ''' </summary>
    Private Function LoadMaster(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：マスタ情報をセット
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadMaster = False

        Dim bExist As Boolean = False
        Dim qFilMas As String = ""

        ' Any value other than -1, including 0, takes the single-category branch; with 0 and no
        ' file present, LoadMasterFromDb then loads every category.
        Select Case Master.nCtg
            Case -1
                ' 指定なし：すべてのファイルを調べてマスタレコードをロード
                If Not LoadMasterAll(nRetErr, qRetErr) Then Exit Function

            Case Else
                '１ファイルをロード
                qFilMas = AppConfig.BuildMasterFilePath(Master.nCtg, bExist)

                ' BuildMasterFilePath both returns the path and sets bExist, and the file is read
                ' in place of TblMas whenever it exists.
                If Not bExist Then
                    '  同じフォルダにないときは、MDBからロード
                    If Not LoadMasterFromDb(nRetErr, qRetErr) Then Exit Function
                Else
                    '  同じフォルダにあるときは、MSXから
                    If Not LoadMasterFromFile(qFilMas, nRetErr, qRetErr) Then Exit Function
                End If

        End Select

        LoadMaster = True

    End Function

    ''' <summary>
    ''' Builds Master.qClpAll by joining every category in order 1 to nCtgS, each from its own file
    ''' when BuildMasterFilePath reports it present and from TblMas otherwise, then recounts
    ''' Master.nRowS from the joined text. Example: with nCtgS = 3, a file for categories 1 and 3
    ''' and only database rows for 2 give the file 1 text, then the category 2 rows, then the file 3
    ''' text. The first category whose loader fails stops the loop and leaves both Master fields
    ''' unchanged.
    ''' </summary>
    Private Function LoadMasterAll(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：マスタ情報をセット（すべてのファイルを調べてマスタレコードをロード）
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadMasterAll = False

        Dim bOkMsx As Boolean = False
        Dim nCtg As Integer = 0
        Dim qFilMas As String = ""
        Dim qClpOne As String = ""
        Dim oSB As New System.Text.StringBuilder

        For nCtg = 1 To AppConfig.o1Max.nCtgS
            qFilMas = AppConfig.BuildMasterFilePath(nCtg, bOkMsx)
            qClpOne = ""

            If bOkMsx Then
                If Not LoadMasterAllFromFile(qFilMas, qClpOne, nRetErr, qRetErr) Then Exit Function
            Else
                If Not LoadMasterAllFromDb(nCtg, qClpOne, nRetErr, qRetErr) Then Exit Function
            End If

            oSB.Append(qClpOne)
        Next nCtg

        Master.qClpAll = oSB.ToString
        ' The row count comes from n_ClpRowS on the joined text rather than from the nRowS column,
        ' because LoadMasterAllFromDb reads no counts.
        Master.nRowS = mdl.n_ClpRowS(Master.qClpAll)

        LoadMasterAll = True

    End Function

    ''' <summary>
    ''' Returns in qRetClp the text of category nCtg for the current Master.nKnd, one TblMas row per
    ''' line. It touches no Master fields, leaving the row count to LoadMasterAll.
    ''' </summary>
    Private Function LoadMasterAllFromDb(ByVal nCtg As Integer, ByRef qRetClp As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：マスタ情報をセット（MDBから１シートをロード）
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadMasterAllFromDb = False

        Dim nMasDivSs As Integer = 0
        Dim qClpDiv As String = ""
        Dim qCmd As String = ""
        Dim oSB As New System.Text.StringBuilder

        Dim oConnection As New OleDbConnection
        Dim oCommand As New OleDbCommand
        Dim oORD As OleDbDataReader = Nothing

        Try
            qCmd = "SELECT * FROM TblMas WHERE [nKnd]=" & Master.nKnd.ToString & " AND [nCtg]=" & nCtg.ToString & " ORDER BY [nMasDivSs];"

            If Not AccessDb.bMdb_Open(oConnection, AppStartup.FileNames(0), "<DB_PASSWORD>", nRetErr, qRetErr) Then Exit Function

            With oCommand
                .Connection = oConnection
                .CommandText = qCmd
                .CommandType = CommandType.Text
            End With

            oORD = oCommand.ExecuteReader
            With oORD
                Do While .Read = True
                    nMasDivSs = CType(oORD("nMasDivSs"), Integer)
                    qClpDiv = oORD("qClpDiv").ToString.TrimEnd

                    Select Case nMasDivSs
                        ' Rows outside 0 through AppConfig.o1Max.nMasDivS are skipped. Example
                        ' with nMasDivS = 5: rows numbered -1 and 6 are dropped, 0 to 5 are kept
                        ' in nMasDivSs order, and a kept row whose qClpDiv is empty after TrimEnd
                        ' adds nothing, so no blank line appears.
                        Case Is < 0, Is > AppConfig.o1Max.nMasDivS
                            '  ０以上をループ（-1は含めない）

                        Case Else
                            If qClpDiv <> "" Then
                                ' Each kept piece gets its own CrLf, so the result ends with a
                                ' line break and the next category appended by LoadMasterAll
                                ' starts on a fresh line.
                                oSB.Append(qClpDiv & vbCrLf)
                            End If

                    End Select
                Loop
                qRetClp = oSB.ToString
                .Close()
            End With

            oORD.Close()          ' DataReaderを閉じる
            oCommand.Dispose()    ' Commandを破棄する

            With oConnection
                .Close()
                .Dispose()
            End With

        Catch ex As System.Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' The reader is still Nothing when the failure came before ExecuteReader, so it is
            ' closed only if it was opened; command and connection exist from the start and are
            ' released either way.
            If oORD IsNot Nothing Then oORD.Close()
            oCommand.Dispose()
            With oConnection
                .Close()
                .Dispose()
            End With
            Exit Function
        End Try

        LoadMasterAllFromDb = True

    End Function

    ''' <summary>
    ''' Reads one category file whole and passes it through q_PwdDec into qRetClp for LoadMasterAll.
    ''' When q_PwdDec reports bOk as True, the pair gets -1 and a message while the result stays
    ''' True; only an exception makes it False.
    ''' </summary>
    Private Function LoadMasterAllFromFile(ByVal qFilMas As String, ByRef qRetClp As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：マスタ情報をセット（MSXから１ファイルをロード）
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadMasterAllFromFile = False

        Dim bOk As Boolean = False

        Try
            Dim cSR As New System.IO.StreamReader(qFilMas)
            With cSR
                qRetClp = mdl.q_PwdDec(.ReadToEnd, bOk)
                .Close()
                .Dispose()
            End With

            If bOk Then
                nRetErr = -1
                qRetErr = "独自セキュリティエラーが発生しました。"
            End If

        Catch ex As System.Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        LoadMasterAllFromFile = True

    End Function

    ''' <summary>
    ''' Loads master text straight from TblMas for the current Master.nKnd. A Master.nCtg of -1 or 0
    ''' selects every category sorted by category and piece number, any other value one category;
    ''' Master.nRowS, qClpAll and qClpDivA are reset only once the database has opened, so an open
    ''' failure keeps their previous values.
    ''' </summary>
    Private Function LoadMasterFromDb(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：マスタ情報をセット（MDBからロード）
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadMasterFromDb = False

        Dim nCtg As Integer = 0
        Dim nMasDivSs As Integer = 0
        Dim qClpDiv As String = ""
        Dim qCmd As String = ""
        Dim oSB As New System.Text.StringBuilder

        Dim oConnection As New OleDbConnection
        Dim oCommand As New OleDbCommand
        Dim oORD As OleDbDataReader = Nothing

        Try
            '  指定したものだけロード
            Select Case Master.nCtg
                Case -1, 0
                    qCmd = "SELECT * FROM TblMas WHERE [nKnd]=" & Master.nKnd.ToString & " ORDER BY [nCtg],[nMasDivSs];"
                Case Else
                    qCmd = "SELECT * FROM TblMas WHERE [nKnd]=" & Master.nKnd.ToString & " AND [nCtg]=" & Master.nCtg.ToString & " ORDER BY [nMasDivSs];"
            End Select

            If Not AccessDb.bMdb_Open(oConnection, AppStartup.FileNames(0), "<DB_PASSWORD>", nRetErr, qRetErr) Then Exit Function

            Master.nRowS = 0
            Master.qClpAll = ""
            ' ReDim without Preserve drops the old contents and gives indices 0 through nMasDivS +
            ' 1.
            ReDim Master.qClpDivA(AppConfig.o1Max.nMasDivS + 1)

            With oCommand
                .Connection = oConnection
                .CommandText = qCmd
                .CommandType = CommandType.Text
            End With

            oORD = oCommand.ExecuteReader
            With oORD
                Select Case Master.nCtg
                    ' All-category mode: rows whose nCtg is outside 1 to nCtgS are ignored
                    ' entirely, both their text and their counts.
                    Case -1
                        Do While .Read = True
                            nCtg = CType(oORD("nCtg"), Integer)
                            nMasDivSs = CType(oORD("nMasDivSs"), Integer)
                            qClpDiv = oORD("qClpDiv").ToString.TrimEnd

                            Select Case nCtg
                                Case Is < 1, Is > AppConfig.o1Max.nCtgS
                                    '  １以上をループ（０は含めない）

                                Case Else
                                    '  ループ終了時処理（nMasDivSS=0のときのみ行われる）
                                    If nMasDivSs = 0 Then
                                        ' The nRowS column is read only from rows with nMasDivSs =
                                        ' 0, so with values 12 and 7 on those rows for categories
                                        ' 1 and 2, Master.nRowS ends at 19; the same column on
                                        ' other rows is ignored.
                                        Master.nRowS += CType(oORD("nRowS"), Integer)
                                    End If

                                    Select Case nMasDivSs
                                        Case Is < 0, Is > AppConfig.o1Max.nMasDivS
                                            '  ０以上をループ（-1は含めない）

                                        Case Else
                                            If qClpDiv <> "" Then
                                                oSB.Append(qClpDiv & vbCrLf)
                                            End If

                                    End Select
                            End Select
                        Loop
                        Master.qClpAll = oSB.ToString
                    ' Single-category mode. When Master.nCtg is 0 the query returned every
                    ' category, yet this branch runs, so each piece-0 row overwrites Master.nCtg
                    ' and Master.nRowS and the last category in nCtg order is what remains, while
                    ' qClpAll still holds the text of all of them.
                    Case Else
                        Do While .Read = True
                            nMasDivSs = CType(oORD("nMasDivSs"), Integer)
                            qClpDiv = oORD("qClpDiv").ToString.TrimEnd

                            '  ループ終了時処理（nMasDivSS=0のときのみ行われる）
                            If nMasDivSs = 0 Then
                                ' Copies the stored category number and its saved row count from
                                ' the piece-0 row; with no such row, nRowS stays at the 0 set
                                ' above and nCtg keeps its earlier value.
                                Master.nCtg = CType(oORD("nCtg"), Integer)
                                Master.nRowS = CType(oORD("nRowS"), Integer)
                            End If

                            Select Case nMasDivSs
                                Case Is < 0, Is > AppConfig.o1Max.nMasDivS
                                    '  ０以上をループ（-1は含めない）

                                Case Else
                                    If qClpDiv <> "" Then
                                        oSB.Append(qClpDiv & vbCrLf)
                                    End If

                            End Select
                        Loop
                        Master.qClpAll = oSB.ToString
                End Select
                .Close()
            End With

            oORD.Close()          ' DataReaderを閉じる
            oCommand.Dispose()    ' Commandを破棄する

            With oConnection
                .Close()
                .Dispose()
            End With
        Catch ex As System.Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If oORD IsNot Nothing Then oORD.Close()
            oCommand.Dispose()
            With oConnection
                .Close()
                .Dispose()
            End With
            Exit Function
        End Try

        LoadMasterFromDb = True

    End Function

    ''' <summary>
    ''' Loads one category file whole into Master.qClpAll through q_PwdDec and recounts Master.nRowS
    ''' from that text with n_ClpRowS. The bOk handling matches LoadMasterAllFromFile: True puts -1
    ''' and a message in the pair, but the result stays True and both Master fields are already set.
    ''' </summary>
    Private Function LoadMasterFromFile(ByVal qFilMas As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：マスタ情報をセット（MSXからロード）
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadMasterFromFile = False

        Dim bOk As Boolean = False

        Try
            Dim cSR As New System.IO.StreamReader(qFilMas)
            With cSR
                Master.qClpAll = mdl.q_PwdDec(.ReadToEnd, bOk)
                Master.nRowS = mdl.n_ClpRowS(Master.qClpAll)
                .Close()
                .Dispose()
            End With

            If bOk Then
                nRetErr = -1
                qRetErr = "独自セキュリティエラーが発生しました。"
            End If

        Catch ex As System.Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        LoadMasterFromFile = True

    End Function

    ''' <summary>
    ''' Copies the TblPrs row whose qIdz is '1000000000000000' into PersonState field by field; only
    ''' the first matching row is read, and with no match nothing changes and the result is still
    ''' True.
    ''' </summary>
    Private Function LoadProfile(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：個別設定レコードをセット
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadProfile = False

        Dim qCmd As String = ""

        Dim oConnection As New OleDbConnection
        Dim oCommand As New OleDbCommand
        Dim oORD As OleDbDataReader = Nothing

        Try
            qCmd = "SELECT * FROM TblPrs WHERE [qIdz]='1000000000000000';"

            If Not AccessDb.bMdb_Open(oConnection, AppStartup.FileNames(0), "<DB_PASSWORD>", nRetErr, qRetErr) Then Exit Function

            With oCommand
                .Connection = oConnection
                .CommandText = qCmd
                .CommandType = CommandType.Text
            End With

            oORD = oCommand.ExecuteReader
            If oORD.Read Then
                '  １項目ずつ転記
                With PersonState
                    ' CType of a DBNull column to String throws, so a null in any field lands in
                    ' the Catch with the PersonState fields before it already overwritten. Name
                    ' fields are trimmed at the end; the qClp fields are kept exactly as stored.
                    .qNme01 = CType(oORD("qNme01"), String).TrimEnd
                    .qNme02 = CType(oORD("qNme02"), String).TrimEnd
                    .qNme03 = CType(oORD("qNme03"), String).TrimEnd
                    .qNme04 = CType(oORD("qNme04"), String).TrimEnd
                    .qNme05 = CType(oORD("qNme05"), String).TrimEnd
                    .qNme06 = CType(oORD("qNme06"), String).TrimEnd
                    .qNme07 = CType(oORD("qNme07"), String).TrimEnd
                    .qNme08 = CType(oORD("qNme08"), String).TrimEnd
                    .qNme09 = CType(oORD("qNme09"), String).TrimEnd
                    .qNme10 = CType(oORD("qNme10"), String).TrimEnd
                    .qNme11 = CType(oORD("qNme11"), String).TrimEnd
                    .qNme12 = CType(oORD("qNme12"), String).TrimEnd
                    .qNme13 = CType(oORD("qNme13"), String).TrimEnd
                    .qNme14 = CType(oORD("qNme14"), String).TrimEnd
                    .qNme15 = CType(oORD("qNme15"), String).TrimEnd
                    .qNme16 = CType(oORD("qNme16"), String).TrimEnd
                    .qNme17 = CType(oORD("qNme17"), String).TrimEnd
                    .qNme18 = CType(oORD("qNme18"), String).TrimEnd
                    .qNme19 = CType(oORD("qNme19"), String).TrimEnd
                    .qNme20 = CType(oORD("qNme20"), String).TrimEnd

                    .qClp01 = CType(oORD("qClp01"), String)
                    .qClp02 = CType(oORD("qClp02"), String)
                    .qClp03 = CType(oORD("qClp03"), String)
                    .qClp04 = CType(oORD("qClp04"), String)
                    .qClp05 = CType(oORD("qClp05"), String)
                    .qClp06 = CType(oORD("qClp06"), String)
                    .qClp07 = CType(oORD("qClp07"), String)
                    .qClp08 = CType(oORD("qClp08"), String)
                    .qClp09 = CType(oORD("qClp09"), String)
                    .qClp10 = CType(oORD("qClp10"), String)
                    .qClp11 = CType(oORD("qClp11"), String)
                    .qClp12 = CType(oORD("qClp12"), String)
                    .qClp13 = CType(oORD("qClp13"), String)
                    .qClp14 = CType(oORD("qClp14"), String)
                    .qClp15 = CType(oORD("qClp15"), String)
                    .qClp16 = CType(oORD("qClp16"), String)
                    .qClp17 = CType(oORD("qClp17"), String)
                    .qClp18 = CType(oORD("qClp18"), String)
                    .qClp19 = CType(oORD("qClp19"), String)
                    .qClp20 = CType(oORD("qClp20"), String)

                    .qNmeIti = CType(oORD("qNmeIti"), String).TrimEnd
                    .qClpIti = CType(oORD("qClpIti"), String)
                    .qNmeZik = CType(oORD("qNmeZik"), String).TrimEnd
                    .qClpZik = CType(oORD("qClpZik"), String)
                    .qNmeBil = CType(oORD("qNmeBil"), String).TrimEnd
                    .qClpBil = CType(oORD("qClpBil"), String)

                End With
            End If

            oORD.Close()          ' DataReaderを閉じる
            oCommand.Dispose()    ' Commandを破棄する

            With oConnection
                .Close()
                .Dispose()
            End With
        Catch ex As System.Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If oORD IsNot Nothing Then oORD.Close()
            oCommand.Dispose()
            With oConnection
                .Close()
                .Dispose()
            End With
            Exit Function
        End Try

        LoadProfile = True

    End Function

    ''' <summary>
    ''' Puts qPwd from the first TblPwd row with nKnd = 0 into AppConfig.Password.qPwdSve, trimmed
    ''' at the end; with no such row the saved value stays as it was and the result is still True.
    ''' </summary>
    Private Function LoadPassword(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：パスワードをセット（MDBから１シートをロード）
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadPassword = False

        Dim qCmd As String = ""

        Try
            qCmd = "SELECT * FROM TblPwd WHERE [nKnd]=0;"

            Dim oConnection As New OleDbConnection
            Dim oCommand As New OleDbCommand

            If Not AccessDb.bMdb_Open(oConnection, AppStartup.FileNames(0), "<DB_PASSWORD>", nRetErr, qRetErr) Then Exit Function

            With oCommand
                .Connection = oConnection
                .CommandText = qCmd
                .CommandType = CommandType.Text
            End With

            Dim oORD As OleDbDataReader = oCommand.ExecuteReader
            If oORD.Read Then
                AppConfig.Password.qPwdSve = oORD("qPwd").ToString.TrimEnd
            End If

            oORD.Close()          ' DataReaderを閉じる
            oCommand.Dispose()    ' Commandを破棄する

            With oConnection
                .Close()
                .Dispose()
            End With
        Catch ex As System.Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        LoadPassword = True

    End Function

    ''' <summary>
    ''' Reads two lines from the named file in the folder given by AppConfig.o1App.DbNotice into
    ''' ActiveZ06Settings: the first as text into UnknownProperty, the second through CDbl into
    ''' UnknownRate. A missing file is success and leaves both as they were; a failed b_Dir1 returns
    ''' False.
    ''' </summary>
    Private Function LoadRate(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------
        ' 機能：Ｚ０６統合コードファイル（管理者専用）読込　初期化関数
        '-------------------------------------------------------------------------------------------------------------------------------------------
        LoadRate = False

        Dim bExist As Boolean = False

        Dim qFilZ06 As String = mdl.q_AddYen(AppConfig.o1App.DbNotice) & "mib6xz06.glo"

        If Not mdl.b_Dir1(qFilZ06, bExist, nRetErr, qRetErr) Then
            ' エラーの場合

        ElseIf Not bExist Then
            ' ファイルが存在しない場合
            LoadRate = True

        Else
            ' ファイルが存在する場合
            '  データ読込ここから
            Dim cSR As System.IO.StreamReader = Nothing
            Try
                cSR = New System.IO.StreamReader(qFilZ06)
                With cSR
                    ActiveZ06Settings.UnknownProperty = .ReadLine
                    ' CDbl follows the current culture and throws on text that is not a number;
                    ' UnknownProperty is already set by then, so a bad second line leaves the new
                    ' property beside the old rate.
                    ActiveZ06Settings.UnknownRate = CDbl(.ReadLine)

                    .Close()
                    .Dispose()
                End With
            Catch ex As System.Exception
                ' cSR is Nothing when the constructor itself failed, so it is disposed only if the
                ' reader was created.
                If cSR IsNot Nothing Then cSR.Dispose()
                mdl.q0Msg = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbCrLf & vbCrLf & _
                    "そのまま無視して続行しても、あまり問題ありません。" & vbCrLf & vbCrLf & _
                    "無視して、続行しますか？" & vbCrLf & _
                    "（無視しない場合、エラー内容の確認と再試行を選べます）"
                mdl.q0Ttl = "■ ファイルエラー ■"
                Dim nAns As Integer = mdl.n_MsgBox(MsgBoxStyle.AbortRetryIgnore, mdl.q0Msg, mdl.q0Ttl, 30, True)
                ' As in LoadBody, only Cancel returns False with the error pair filled; any other
                ' answer continues to the True result.
                If nAns = MsgBoxResult.Cancel Then
                    With Err()
                        nRetErr = .Number
                        qRetErr = .Description
                    End With
                    Exit Function
                End If
            End Try

            LoadRate = True
        End If

    End Function

End Module
