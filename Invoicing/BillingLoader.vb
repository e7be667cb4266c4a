' Runs every file and table operation of the billing program inside a retry loop. Each public
' entry point picks a worker by a short kind code and calls it with ByRef error-code and message
' slots. On failure it asks ErrorDialogs.b_ErrRetry whether to try again, and it returns False
' only once the user declines. The shared header, initial, local, master and similar records are
' kept as public module fields. CopyOrMoveFiles and SaveFile pass their final result to
' AppConfig.aZzc_BakSetA. ProcessUnique manages holder records tied to this computer's name, and
' BuildCopyMoveRow with qSqlEsc turns one reader row into a tab-separated summary line plus
' matching SQL column and value lists.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports System.Data.OleDb

Partial Module BillingLoader
    '*******************************************************************************
    'ファイルサービス クラス
    '
    '   機能：　
    '       各ファイル・テーブルのロード、更新、新規作成、
    '       コピー・移動・削除をエラーリトライ付きで行う
    '
    '*******************************************************************************

    '   帳票取得・更新情報
    Public Header As HedStr          'ヘッダー情報
    ''' <summary>
    ''' Ini, IniTableOne and IniTableTwo are three separate fields of the same IniStr type, so code
    ''' must pick the right one; assigning to one field does not assign the others.
    ''' </summary>
    Public Ini As IniStr          '初期処理・予備処理情報
    ''' <summary>
    ''' ProcessUnique reads Local.bChkUnique together with AppConfig.Features.bUnique to decide
    ''' whether holder records are handled at all. Local shares its LclStr type with LocalTableOne,
    ''' LocalTableTwo and LocalWorkState.
    ''' </summary>
    Public Local As LclStr          '処理情報（処理行の定義情報）

    'プロセスバーを使用時の処理情報
    Public PersonState As PrsStr          '処理情報（処理の定義情報）

    ''' <summary>
    ''' Each field below is a single module-wide instance, so every caller of this module sees the
    ''' same value until something reassigns it.
    ''' </summary>
    Public ActiveZ06Settings As Z06Str          '印刷変換Ver2.0対応
    Public CurrentBill As BilStr             '#1260テーブル入れ替えを考慮
    Public IniTableOne As IniStr         '抽出処理の情報１（初期処理情報）
    Public IniTableTwo As IniStr         '抽出処理の情報２（初期処理情報）
    Public LocalTableOne As LclStr         '抽出処理の明細　（処理情報）
    Public LocalTableTwo As LclStr         '抽出処理の明細　（処理情報）
    Public Master As MasStr          'マスタ参照の情報（処理情報）
    Public LocalWorkState As LclStr          '単一キー検索処理


    '============================================================================
    Public Function OpenMdbWithRetry(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel) As Boolean    ' Return True:OK 
        '============================================================================
        'mdb  再構成処理　

        Dim bRet As Boolean = False
        ' Rebuilds the group databases, retrying on failure. nErr and qErr are passed ByRef to
        ' BuildGroupDatabases and then on to the retry prompt, so the prompt shows the code and
        ' message of the attempt that just failed.
        Dim nErr As Integer = 0
        Dim qErr As String = ""

        '------------------------------------------------------------------------------
        '　○ エラーリトライ処理   aaa_SetMdb（mdb再構成処理）
        '------------------------------------------------------------------------------
        AppConfig.aZzc_SetMdb()
        ' AppConfig.aZzc_SetMdb runs once before the loop, so a retry repeats only
        ' BuildGroupDatabases and not that setup step.
        While (1)
            ' oXlb is passed unchanged to every attempt.
            bRet = BuildGroupDatabases(oXlb, nErr, qErr)
            If (bRet = True) Then
                Exit While                                              '   mdb再構成処理が終了の場合、ループから抜ける 
            End If
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                ' Declining jumps past the assignment below, so the function returns the False
                ' left by the last failed attempt.
                GoTo Pr_Exit                                            '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        ' Reached only through Exit While after a successful build, where bRet is already True.
        bRet = True
Pr_Exit:
        '
        Return bRet
    End Function


    '============================================================================
    Public Function ReadData(ByVal qKnd As String,
                     ByVal nCtl As Integer,
                     ByRef bRetFlg As Boolean,
                     ByRef nRetNum As Integer,
                     ByRef qRetDat As String) As Boolean
        '============================================================================
        ' qKnd   :  データ操作の対象テーブル (aas、bil、grj、nbx)
        '   grj  :  GroupData操作要求

        Dim bRet As Boolean = False
        ' What comes back depends on qKnd: aas sends nCtl and fills nRetNum, bil fills nRetNum and
        ' qRetDat, grj returns only success or failure, and nbx sends nCtl and fills bRetFlg and
        ' qRetDat. ByRef outputs not used by the chosen kind are left untouched.
        Dim nErr As Integer = 0
        Dim qErr As String = ""

        '

        '------------------------------------------------------------------------------
        '       各テーブルのエラーリトライ処理
        '------------------------------------------------------------------------------
        While (1)
            ' The kind is re-evaluated on every pass, so a retry calls the same worker again with
            ' the same inputs.
            Select Case qKnd
                Case "aas"
                    bRet = CountAasRows(nCtl, nRetNum, nErr, qErr)

                Case "bil"
                    bRet = ReadDistinctBilIds(nRetNum, qRetDat, nErr, qErr)

                Case "grj"
                    bRet = CountRowsPerGroup(nErr, qErr)
                Case "nbx"
                    bRet = FindMaxNumber(nCtl, bRetFlg, qRetDat, nErr, qErr)
            End Select
            ' Both exits leave through Exit While, so the result is whatever the last attempt
            ' returned: True on success, or False once the user declines.
            If (bRet = True) Then
                Exit While                                              '   ファイルロードが終了の場合、ループから抜ける 
            End If
            ' On a failed attempt the prompt receives that attempt's code and message, and the
            ' loop repeats for as long as the user keeps choosing to retry.
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                Exit While                                              '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        '
        Return bRet
    End Function


    '============================================================================
    Public Function CopyOrMoveFiles(ByVal qKnd As String,
                             ByVal nGrpNow As Integer,
                             ByVal nGrpPrc As Integer,
                             ByVal nIdzS As Integer,
                             ByVal qIdzA As String(),
                             ByRef qRetClpAas As String()) As Boolean
        '============================================================================
        ' qKnd   :  ファイル操作の対象ファイル
        '   cpy  :  コピー操作
        '   del  :  ファイルの削除
        '   mve  :  移動操作


        Dim bRet As Boolean = False
        ' For cpy and mve, comparing nGrpNow with nGrpPrc chooses between the same-group and
        ' cross-group workers. Their first Boolean is False for a copy and True for a move, so
        ' copy and move share one implementation per path.
        Dim nErr As Integer = 0
        Dim qErr As String = ""

        '
        '------------------------------------------------------------------------------
        '       各ファイルのエラーリトライ処理
        '------------------------------------------------------------------------------
        While (1)
            ' A kind other than cpy, del or mve leaves bRet False, so each pass goes straight to
            ' the retry prompt with the initial zero code and empty message.
            Select Case qKnd
                Case "cpy"
                    ' Only the same-group path receives qRetClpAas, so a cross-group copy or move
                    ' leaves the caller's array as it was passed in.
                    If (nGrpNow = nGrpPrc) Then
                        bRet = CopyOrMoveRecords(False, nGrpNow, nIdzS, qIdzA, qRetClpAas, nErr, qErr)
                    Else
                        bRet = CopyOrMoveRecordsBetweenGroups(False, nGrpNow, nGrpPrc, nIdzS, qIdzA, nErr, qErr)
                    End If

                Case "del"
                    ' A delete uses only nGrpNow and the index arguments; nGrpPrc plays no part in
                    ' it.
                    bRet = bZzf_FilDel(nGrpNow, nIdzS, qIdzA, nErr, qErr)

                Case "mve"
                    If (nGrpNow = nGrpPrc) Then
                        bRet = CopyOrMoveRecords(True, nGrpNow, nIdzS, qIdzA, qRetClpAas, nErr, qErr)
                    Else
                        bRet = CopyOrMoveRecordsBetweenGroups(True, nGrpNow, nGrpPrc, nIdzS, qIdzA, nErr, qErr)
                    End If
            End Select
            If (bRet = True) Then
                Exit While                                              '   ファイル操作が終了の場合、ループから抜ける 
            End If
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                Exit While                                              '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        '
        AppConfig.aZzc_BakSetA(bRet)                                              '   バックアップ問合せ条件を設定（処理が成功した場合）
        ' aZzc_BakSetA above is reached on both outcomes, including a declined retry, and receives
        ' the final result.
        Return bRet
    End Function


    '============================================================================
    Public Function LoadFile(ByVal qKnd As String,
                             Optional ByVal qSub As String = "") As Boolean
        '============================================================================
        'qKnd : ファイル種別　aas,aax,bil,hed,ini,lcl,mal,mas,prs,pwd,z06

        Dim bRet As Boolean = False
        ' Each kind maps to one loader that takes only the error slots, so loaded data reaches the
        ' program through state outside this method rather than through parameters.
        Dim nErr As Integer = 0
        Dim qErr As String = ""

        '

        '------------------------------------------------------------------------------
        '
        '　　　各マスタファイルのエラーリトライ処理
        '
        '   qKnd　（対象となるファイル）：         
        '
        '------------------------------------------------------------------------------
        While (1)

            ' A kind not listed leaves bRet False, so the loop goes straight to the retry prompt
            ' with the initial zero code and empty message until the user declines.
            Select Case qKnd

                Case "aas"
                    bRet = LoadAasRows(nErr, qErr)
                Case "aax"
                    bRet = LoadAaxDocument(nErr, qErr)

                Case "bil"
                    bRet = LoadBillRecord(nErr, qErr)

                Case "hed"
                    bRet = TryLoadHeader(nErr, qErr)

                Case "ini"
                    bRet = TryLoadIni(nErr, qErr)
                    ' AppConfig.aZzc_ClpDiv runs only for ini and only on success, inside the loop
                    ' just before Exit While, so a failed or declined ini load never triggers it.
                    If (bRet = True) Then
                        AppConfig.aZzc_ClpDiv()
                    End If

                Case "lcl"
                    bRet = TryLoadLocal(nErr, qErr)

                Case "mal"
                    bRet = LoadBody(nErr, qErr)

                Case "mas"
                    bRet = LoadMaster(nErr, qErr)

                Case "prs"
                    bRet = LoadProfile(nErr, qErr)
                Case "pwd"
                    bRet = LoadPassword(nErr, qErr)

                Case "z06"
                    bRet = LoadRate(nErr, qErr)

            End Select

            If (bRet = True) Then
                Exit While                                              '   ファイルロードが終了の場合、ループから抜ける 
            End If
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                Exit While                                              '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        '
        Return bRet
    End Function


    '============================================================================
    Public Function bZzf_New(ByVal qKnd As String,
                             ByRef qRet1 As String,
                             ByRef qRet2 As String) As Boolean
        '============================================================================
        'qKnd : ファイル種別　aax,bil,mas

        Dim bRet As Boolean = False
        ' Creates a new file for aax, bil or mas. Only aax reports back, through qRet1 and qRet2;
        ' for the other kinds both strings keep the caller's values.
        Dim nErr As Integer = 0
        Dim qErr As String = ""

        '------------------------------------------------------------------------------
        '　○ エラーリトライ処理   bZzf_NewXxx（新規ファイル作成処理）
        '------------------------------------------------------------------------------
        While (1)

            ' As in the other entry points, an unlisted kind leaves bRet False and leads straight
            ' to the retry prompt.
            Select Case qKnd

                Case "aax"
                    bRet = bZzf_NewAax(qRet1, qRet2, nErr, qErr)


                Case "bil"
                    bRet = bZzf_NewBil(nErr, qErr)


                Case "mas"
                    bRet = bZzf_NewMas(nErr, qErr)


            End Select

            If (bRet = True) Then
                Exit While                                              '   ファイル生成が終了の場合、ループから抜ける 
            End If
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                Exit While                                              '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        '
        Return bRet
    End Function


    '============================================================================
    Public Function SaveFile(ByVal qKnd As String,
                             Optional ByVal qSub As String = "") As Boolean
        '============================================================================
        'qKnd : ファイル種別　aax,bil,hed,ini,lcl,mal,mas,prs,pwd,z06


        Dim bRet As Boolean = False
        ' Uses the same kind codes as LoadFile except aas, which has no save worker in this list.
        ' Unlike LoadFile, a successful ini save does not call aZzc_ClpDiv.
        Dim nErr As Integer = 0
        Dim qErr As String = ""


        '------------------------------------------------------------------------------
        '　○ エラーリトライ処理（ファイル更新処理）
        '------------------------------------------------------------------------------
        While (1)

            ' Every worker reports success as True and otherwise fills nErr and qErr for the
            ' prompt below.
            Select Case qKnd

                Case "aax"
                    bRet = UpdateAax(nErr, qErr)

                Case "bil"
                    bRet = SaveBill(nErr, qErr)

                Case "hed"
                    bRet = SaveHeader(nErr, qErr)

                Case "ini"
                    bRet = SaveIni(nErr, qErr)

                Case "lcl"
                    bRet = SaveLocalSettings(nErr, qErr)

                Case "mal"
                    bRet = SaveMailBody(nErr, qErr)

                Case "mas"
                    bRet = SaveMasterSettings(nErr, qErr)

                Case "prs"
                    bRet = SavePrintSettings(nErr, qErr)
                Case "pwd"
                    bRet = SavePasswords(nErr, qErr)

                Case "z06"
                    bRet = SaveZ06Settings(nErr, qErr)

            End Select

            If (bRet = True) Then
                Exit While                                              '   ファイル更新が終了の場合、ループから抜ける 
            End If
            ' Declining ends the loop with bRet False, and that value still goes on to
            ' aZzc_BakSetA after the loop.
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                Exit While                                              '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        '
        AppConfig.aZzc_BakSetA(bRet)                                              '   バックアップ問合せ条件を設定（処理が成功した場合）
        '
        Return bRet
    End Function


    '============================================================================
    Public Function ProcessUnique(
                            ByVal nKnd As Integer,
                            ByVal qKnd As String,
                            ByRef nRetUse As Integer) As Boolean
        '                       Return Boolean [Out] ファイルエラーでリトライしない場合:False
        '============================================================================
        'nKnd : ファイル処理種別
        'qKnd : 対象ファイル　　　　　　機能
        '         1 : aax,aaf     　 aax、aafファイルのファイルロード
        '         2 : doc,pdf,dip,xls 帳表ファイルの終了を検知
        '         3 : aax,aaf,doc,pdf 単一ファイルの削除
        '         4 : Clssの終了処理でのファイル操作保留ファイルの一括処理
        'nRetUse:　処理機能による管理項目　


        Dim bRet As Boolean = False
        ' Returns True without any file work for nKnd 4, and when either holder switch is off.
        ' Otherwise it loops until the operation succeeds or the user declines, and it returns
        ' False only in that last case.
        Dim nErr As Integer = 0
        Dim qErr As String = ""
        ' The machine name is the identity written into a new holder record and passed to the
        ' single-item delete.
        Dim qComputer As String = ""
        ' Stays empty unless qKnd is aax.
        Dim qDta As String = ""

        '

        '------------------------------------------------------------------------------
        '　○ Clssの一括終了処理
        '------------------------------------------------------------------------------
        If (nKnd = 4) Then
            ' The result of ClearAllExclusiveWarnings is parked in MessageDialogs.b0Dmy and not
            ' inspected. So nKnd 4 reports True whatever that call returns, and it runs before the
            ' switch check below.
            MessageDialogs.b0Dmy = ClearAllExclusiveWarnings()
            bRet = True
            GoTo Pr_Exit
        End If

        '------------------------------------------------------------------------------
        '       ファイル操作が必要な場合のみ処理する
        '------------------------------------------------------------------------------
        If ((AppConfig.Features.bUnique = False) Or (Local.bChkUnique = False)) Then
            ' Or evaluates both sides; either switch being False is enough to skip all holder
            ' handling and report success.
            bRet = True
            GoTo Pr_Exit
        End If

        '------------------------------------------------------------------------------
        '　○ ユニークキー生成
        '------------------------------------------------------------------------------
        qComputer = System.Environment.MachineName

        ' Only aax reads a key value. For aaf, doc, pdf and the other kinds, qDta stays empty and
        ' is passed on that way.
        Select Case qKnd
            Case "aax"
                With ScreenRouter.ListForm

                    ' Reads from the list form's data sheet at the active row. The row argument is
                    ' one higher than ActivePosition.Row, so active row 4 is passed as 5.
                    qDta = SheetHelper.qXta_Get(.DataSheet, 23, .DataSheet.ActivePosition.Row + 1, 1, False)

                End With

        End Select

        '------------------------------------------------------------------------------
        '　○ ファイルのコピー実施（nRetUse = 0 の場合しかＮＧはない）
        '------------------------------------------------------------------------------
        While (1)
            ' nKnd 3 deletes a single holder entry for qKnd and this machine. Any other value (1
            ' or 2) first reads the holder record for qKnd and qDta, which reports its state in
            ' nRetUse.
            Select Case nKnd

                Case 3                  '   単一ファイルの削除
                    ' On failure the Select ends and control drops to the retry prompt; success
                    ' leaves the loop at once.
                    bRet = bZzf_UniDel(False, qKnd, qComputer, nErr, qErr)
                    If (bRet = True) Then
                        Exit While
                    End If
                Case Else
                    bRet = LoadExclusiveWarning(qKnd,
                                       qDta, nRetUse, nErr, qErr)
                    If (bRet = True) Then                               '   機能に基づくユニークキー管理レコードの管理
                        ' A new holder record is written only when nRetUse comes back 0. Any
                        ' nonzero value is returned to the caller unchanged and counts as success
                        ' without a write.
                        If (nRetUse = 0) Then
                            ' A failed write of the holder record falls through to the retry
                            ' prompt below.
                            bRet = SaveExclusiveWarning(qKnd,
                                                      qDta, qComputer, nErr, qErr)
                        End If
                        If (bRet = True) Then
                            Exit While
                        End If
                    End If
            End Select

            '------------------------------------------------------------------------------
            '       ファイルエラーの場合リトライする
            '------------------------------------------------------------------------------
            If (ErrorDialogs.b_ErrRetry(nErr, "ファイルエラー", qErr) = False) Then
                ' Declining jumps past the final assignment, so the False from the last attempt is
                ' returned.
                GoTo Pr_Exit                                            '   リトライ不可に問合せてＮＧの場合ファイルロードエラーへ 
            End If
        End While
        '
        bRet = True
Pr_Exit:
        Return bRet
    End Function


    ''' <summary>
    ''' Builds three outputs from the reader's current row, so the reader must already sit on a row.
    ''' qRetClpAas gets a 21-field tab-separated summary line. qRetSqlFld and qRetSqlVal get an SQL
    ''' column list and value list that line up entry by entry. qIdz comes from the caller and is
    ''' both the last summary field and the first column. Amounts are grouped with Format, so
    ''' 1234567 becomes 1,234,567. Dates pass through n_Cchg and q_Dte with style 11, and two empty
    ''' fields sit between the update date and jSumFra.
    ''' </summary>
    Private Sub BuildCopyMoveRow(ByVal oRdr As OleDbDataReader,
                               ByVal qIdz As String,
                               ByRef qRetClpAas As String,
                               ByRef qRetSqlFld As String,
                               ByRef qRetSqlVal As String)
        '==================================================================================================

        '   印刷帳票情報領域へのセット
        qRetClpAas = oRdr("qAnken").ToString() + vbTab + oRdr("qOboe1").ToString() + vbTab + oRdr("qOboe2").ToString() + vbTab + oRdr("qBilId").ToString() + vbTab + AppStartup.MarkTexts(MessageDialogs.n_Cchg(oRdr("nCboRsl").ToString())) + vbTab + AppStartup.MarkTexts(MessageDialogs.n_Cchg(oRdr("nCboInn").ToString())) + vbTab +
                 oRdr("qNbr").ToString() + vbTab + oRdr("qNme1").ToString() + vbTab + oRdr("qNme2").ToString() + vbTab + oRdr("qNme3").ToString() + vbTab + MessageDialogs.q_Dte(MessageDialogs.n_Cchg(oRdr("nDteAaoMit").ToString()), False, 11) + vbTab + MessageDialogs.q_Dte(MessageDialogs.n_Cchg(oRdr("nDteAaoSei").ToString()), False, 11) + vbTab + oRdr("nAamPgeS").ToString() + vbTab +
                 Format(oRdr("jSumInc"), "###,###,###,###,###") + vbTab + Format(oRdr("jSumNon"), "###,###,###,###,###") + vbTab + Format(oRdr("jSumTax"), "###,###,###,###,###") + vbTab + MessageDialogs.q_Dte(MessageDialogs.n_Cchg(oRdr("nUpdDte").ToString()), False, 11) + vbTab + vbTab + vbTab + Format(oRdr("jSumFra"), "###,###,###,###,###") + vbTab + qIdz

        '   SQL件数に関する処理
        qRetSqlFld = "[qIdz]"
        ' Text values are escaped and then wrapped in single quotes. Numeric and flag columns are
        ' appended with plain ToString and no quotes, so whatever text the reader yields for them
        ' goes into the SQL as it is.
        qRetSqlVal = "'" + qSqlEsc(qIdz) + "'"
        ' Each step appends a comma-led entry to both lists on the same line. Adding, removing or
        ' reordering a column must change both sides together, or values land in the wrong
        ' columns.
        qRetSqlFld = qRetSqlFld + ",[nAamPgeS]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nAamPgeS").ToString()
        qRetSqlFld = qRetSqlFld + ",[jSumInc]" : qRetSqlVal = qRetSqlVal + "," + oRdr("jSumInc").ToString()
        qRetSqlFld = qRetSqlFld + ",[jSumNon]" : qRetSqlVal = qRetSqlVal + "," + oRdr("jSumNon").ToString()
        qRetSqlFld = qRetSqlFld + ",[jSumTax]" : qRetSqlVal = qRetSqlVal + "," + oRdr("jSumTax").ToString()
        qRetSqlFld = qRetSqlFld + ",[jSumFra]" : qRetSqlVal = qRetSqlVal + "," + oRdr("jSumFra").ToString()

        ' The summary line built above is itself stored as a column. It is escaped because names
        ' and notes inside it can contain quotes.
        qRetSqlFld = qRetSqlFld + ",[qClpAas]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(qRetClpAas) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAasX]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAasX").ToString()) + "'"

        '   案件情報 
        qRetSqlFld = qRetSqlFld + ",[qAnken]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAnken").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qOboe1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qOboe1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qOboe2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qOboe2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qBilId]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qBilId").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[bChkEra]" : qRetSqlVal = qRetSqlVal + "," + oRdr("bChkEra").ToString()
        qRetSqlFld = qRetSqlFld + ",[nCboTaxKnd]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nCboTaxKnd").ToString()
        qRetSqlFld = qRetSqlFld + ",[nCboTaxFra]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nCboTaxFra").ToString()
        ' Only dRteTax is converted with InvariantCulture, so a rate of 0.08 is written as 0.08
        ' even under a locale with a decimal comma, where the comma would otherwise split the
        ' value list.
        qRetSqlFld = qRetSqlFld + ",[dRteTax]" : qRetSqlVal = qRetSqlVal + "," + Convert.ToString(oRdr("dRteTax"), System.Globalization.CultureInfo.InvariantCulture)
        qRetSqlFld = qRetSqlFld + ",[nCboFraKnd]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nCboFraKnd").ToString()
        qRetSqlFld = qRetSqlFld + ",[nCboFraMny]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nCboFraMny").ToString()
        qRetSqlFld = qRetSqlFld + ",[nSelPrf]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nSelPrf").ToString()
        qRetSqlFld = qRetSqlFld + ",[bChkSirCop]" : qRetSqlVal = qRetSqlVal + "," + oRdr("bChkSirCop").ToString()
        qRetSqlFld = qRetSqlFld + ",[nSelCop]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nSelCop").ToString()
        qRetSqlFld = qRetSqlFld + ",[nAamRowS]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nAamRowS").ToString()
        qRetSqlFld = qRetSqlFld + ",[nAamAddS]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nAamAddS").ToString()
        qRetSqlFld = qRetSqlFld + ",[bChkNebGen]" : qRetSqlVal = qRetSqlVal + "," + oRdr("bChkNebGen").ToString()
        qRetSqlFld = qRetSqlFld + ",[bChkNebAra]" : qRetSqlVal = qRetSqlVal + "," + oRdr("bChkNebAra").ToString()
        ' nCboRsl and nCboInn are stored as raw values here, while the summary line holds their
        ' AppStartup.MarkTexts form.
        qRetSqlFld = qRetSqlFld + ",[nCboRsl]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nCboRsl").ToString()
        qRetSqlFld = qRetSqlFld + ",[nCboInn]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nCboInn").ToString()

        '   宛先情報
        qRetSqlFld = qRetSqlFld + ",[qClpAaf2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAaf2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAafX]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAafX").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qNbr]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qNbr").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qZip]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qZip").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAdr1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAdr1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAdr2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAdr2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAdr3]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAdr3").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qNme1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qNme1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qNme2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qNme2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qNme3]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qNme3").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qTel]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qTel").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qMal]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qMal").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qUrl]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qUrl").ToString()) + "'"

        '   配達証明情報
        qRetSqlFld = qRetSqlFld + ",[qOboeAao]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qOboeAao").ToString()) + "'"
        ' The date columns are stored as unquoted values exactly as read, unlike their
        ' q_Dte-formatted copies in the summary line.
        qRetSqlFld = qRetSqlFld + ",[nDteAaoMit]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoMit").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoUke]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoUke").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoNou]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoNou").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoSei]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoSei").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoRyo]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoRyo").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoTyu]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoTyu").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoZyu]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoZyu").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoKen]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoKen").ToString()
        qRetSqlFld = qRetSqlFld + ",[nDteAaoSta]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nDteAaoSta").ToString()

        qRetSqlFld = qRetSqlFld + ",[qClpAao2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAao2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAaoX]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAaoX").ToString()) + "'"

        ' The row-count columns such as nClpAamRowS are numeric and unquoted, while the detail
        ' columns around them are quoted text.
        qRetSqlFld = qRetSqlFld + ",[nClpAamRowS]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nClpAamRowS").ToString()
        qRetSqlFld = qRetSqlFld + ",[qClpAamPrp]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamPrp").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamHin1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamHin1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamHin2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamHin2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamSuu1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamSuu1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamTni1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamTni1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamTnk]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamTnk").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamKin]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamKin").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamTek]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamTek").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamSuu2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamSuu2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamTni2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamTni2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamOboe]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamOboe").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamTax1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamTax1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamTax2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamTax2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamHyo]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamHyo").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamGenTnk]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamGenTnk").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamGenKin]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamGenKin").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamAraTnk]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamAraTnk").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamAraKin]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamAraKin").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamAraRte]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamAraRte").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamExt1]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamExt1").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamExt2]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamExt2").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qClpAamExt3]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAamExt3").ToString()) + "'"

        qRetSqlFld = qRetSqlFld + ",[qAamX]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAamX").ToString()) + "'"

        qRetSqlFld = qRetSqlFld + ",[nClpAarRowS]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nClpAarRowS").ToString()
        qRetSqlFld = qRetSqlFld + ",[qClpAar]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qClpAar").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qAarX]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qAarX").ToString()) + "'"

        qRetSqlFld = qRetSqlFld + ",[qExt]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qExt").ToString()) + "'"
        qRetSqlFld = qRetSqlFld + ",[qExtX]" : qRetSqlVal = qRetSqlVal + ",'" + qSqlEsc(oRdr("qExtX").ToString()) + "'"

        '   入力日時
        qRetSqlFld = qRetSqlFld + ",[nUpdDte]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nUpdDte").ToString()
        ' nUpdDte and nUpdTme are copied from the source row, so the written record keeps the
        ' source's update stamp rather than the time of the copy or move.
        qRetSqlFld = qRetSqlFld + ",[nUpdTme]" : qRetSqlVal = qRetSqlVal + "," + oRdr("nUpdTme").ToString()
    End Sub


    '   SQL文字列リテラル用のエスケープ（' → ''）
    Private Function qSqlEsc(ByVal qVal As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
        ' it's becomes it''s. Other characters pass through unchanged.
        Return Replace(qVal, "'", "''")
    End Function


End Module
