''' <summary>
''' Converts data from ver4 (mib40x*.mdb) or ver5 (mib50x*.mdb) Access files into the application's
''' own files and ini settings. ConvertDatabase first fills the per-group row counts in n2GrjS. It
''' then hands off to aZzv_Cnv4 or aZzv_Cnv5, which run one fixed sequence. Group names, company
''' styles and categories come from the 00 file into BillingLoader.Ini strings. Masters are staged
''' in the AppConfig.o1Cnv* arrays and written to TblMas of FileNames(0). Each numbered group file's
''' documents are mapped row by row into arrays and inserted into TblAax of FileNames(group).
''' bZzv_Sve saves last, and a message box reports the counts.
''' </summary>
Friend Module DbConverter

    Private Const z2Idu As String = "000000000001"
    ''' <summary>
    ''' Password passed to AccessDb.bMdb_Open for each ver4 source file opened in this module:
    ''' mib40x00.mdb for the shared parts and the numbered group files for documents.
    ''' </summary>
    Private Const z2PwdMdb4 As String = "<MDB4_PASSWORD>"
    ''' <summary>
    ''' Password passed to AccessDb.bMdb_Open for each ver5 source file opened in this module, both
    ''' mib50x00.mdb and the numbered group files.
    ''' </summary>
    Private Const z2PwdMdb5 As String = "<MDB5_PASSWORD>"

    ''' <summary>
    ''' Row count per document group, indexed 1 to AppConfig.o1Max.nGrpS and copied from
    ''' FormUtilities.n0LnkA after ConvertDatabase reads "grj". The Aax converters start their row
    ''' counter at their group's entry, so an entry of 0 lets up to o1Max.nAasRowS source rows
    ''' through. It must be filled before aZzv_Cnv4 or aZzv_Cnv5 runs.
    ''' </summary>
    Private n2GrjS() As Int32

#Region "コンバージョン"

    '========================================================================================
    '　機能：コンバージョン処理
    '　引数：Ｏ）Ｆｒｍラベルオブジェクト
    '　　　：Ｉ）コンバージョン前のバージョン
    '      ：Ｉ）ファイルフォルダパス
    '　戻値：なし
    '　備考：
    '========================================================================================
    Public Sub ConvertDatabase(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, ByVal nVer As Int32, ByVal qFol As String)

        ' The label's text is saved before anything else and put back at the end on every path,
        ' because each sub-step overwrites it with its own progress message.
        Dim nGrp As Int32 = 0
        Dim qTxt As String = ""

        '==== 初期処理
        qTxt = oXlb.Text '==== 戻し用文字列

        ' When the database cannot be opened nothing is converted: only an error box is shown, and
        ' its result goes to the shared n0Dmy without being used.
        If Not BillingLoader.OpenMdbWithRetry(oXlb) Then '==== 他ユーザがデータベースを操作中の場合
            FormUtilities.q0Msg = "ファイルエラーのため処理できませんでした。"
            FormUtilities.q0Ttl = "■ ファイルエラー ■"
            FormUtilities.n0Dmy = FormUtilities.n_MsgBox(4, FormUtilities.q0Msg, FormUtilities.q0Ttl, 30, True)
        Else

            '==== 書類グループ保存
            ReDim n2GrjS(AppConfig.o1Max.nGrpS + 1)
            ' The array is redimensioned on every call, so counts from an earlier run never carry
            ' over. If reading "grj" fails, every entry stays 0 and each group is treated as empty
            ' when the row limit is checked.
            Dim bRet As Boolean = BillingLoader.ReadData("grj", 0, False, 0, "")
            If bRet Then
                For nGrp = 1 To AppConfig.o1Max.nGrpS
                    n2GrjS(nGrp) = FormUtilities.n0LnkA(nGrp)
                Next
            End If

            '============================================================================
            Select Case nVer
                ' Only versions 4 and 5 are handled; any other nVer converts nothing and shows no
                ' message, though the label is still restored below.
                Case 5
                    aZzv_Cnv5(oXlb, qFol)
                Case 4
                    aZzv_Cnv4(oXlb, qFol)
            End Select

        End If

        ' Restores the text saved at the start, undoing the progress messages written by the
        ' converters.
        oXlb.Text = qTxt '==== 戻し

    End Sub

#Region "掛率変換"

    '========================================================================================
    ' 機　能: ver5（税率のコンバージョン）
    ' 引　数: 
    '         nAamRowS
    '         qClpTax
    '         qRetClpTax1
    '         qRetClpTax2
    ' 備　考:
    '========================================================================================
    Private Sub aZzv_AamTax(ByVal nAamRowS As Int32, _
                            ByVal qClpTax As String, _
                            ByRef qRetClpTax1 As String, _
                            ByRef qRetClpTax2 As String)

        ' Turns a ver5 tax clipboard into two parallel line lists: qRetClpTax1 gets a label per
        ' row and qRetClpTax2 the rate text. Both are then padded with "－" and empty lines up to
        ' nAamRowS rows. Results are appended, so callers must pass empty strings. Example: rows
        ' "-1", "0", "8" with nAamRowS 4 give labels 非課税, －, 税率設定, － and rates empty, empty, 8,
        ' empty, each ending in vbCrLf. When the clipboard has more rows than nAamRowS, all are
        ' kept and nothing is padded.
        Dim n As Int32 = 0
        Dim nRows As Int32 = 0
        Dim qRows() As String = {""}

        ' a_ClpAryRow fills qRows from index 1 and sets nRows to the row count, which is why both
        ' loops below count from 1.
        FormUtilities.a_ClpAryRow(qClpTax, nRows, qRows)

        For n = 1 To nRows

            ' The case is chosen by the value n_Cchg gives for the row. -1 and 0 are the two
            ' special codes; any other value has its row text copied verbatim as the rate.
            Select Case FormUtilities.n_Cchg(qRows(n))

                Case -1 '==== 非課税
                    qRetClpTax1 = qRetClpTax1 & "非課税" & vbCrLf
                    qRetClpTax2 = qRetClpTax2 & "" & vbCrLf

                Case 0
                    qRetClpTax1 = qRetClpTax1 & "－" & vbCrLf
                    qRetClpTax2 = qRetClpTax2 & "" & vbCrLf

                Case Else
                    qRetClpTax1 = qRetClpTax1 & "税率設定" & vbCrLf
                    qRetClpTax2 = qRetClpTax2 & qRows(n) & vbCrLf

            End Select

        Next n

        For n = nRows + 1 To nAamRowS
            qRetClpTax1 = qRetClpTax1 & "－" & vbCrLf
            qRetClpTax2 = qRetClpTax2 & "" & vbCrLf
        Next n

    End Sub

#End Region

#Region "Ver.4.4"

    '========================================================================================
    '　機能：Ｖｅｒ．4.0のコンバージョン
    '　引数：Ｏ）Ｆｒｍラベルオブジェクト
    '      ：Ｉ）ファイルフォルダパス
    '　戻値：なし
    '　機能説明：
    '　備考：
    '========================================================================================
    Private Sub aZzv_Cnv4(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, ByVal qFol As String)

        ' Runs the ver4 conversion in a fixed order, so group, style, category and master data are
        ' in place before any documents are written. Each part's result is counted separately
        ' instead of stopping the run, and a group file that does not exist adds to neither count.
        Dim bRet As Boolean = False
        Dim nOkCnt As Int32 = 0
        Dim nOkCntV As Int32 = 0
        Dim nNgCnt As Int32 = 0
        Dim nGrp As Int32 = 0
        Dim qGrp As String = ""
        ' All four shared parts are read from the single mib40x00.mdb in qFol. The document loop
        ' below then reuses qPthFil for each group file.
        Dim qPthFil As String = ""

        '==== 書類グループファイル名・パス
        qPthFil = FormUtilities.q_AddYen(qFol) & "mib40x00.mdb"

        '==== 書類グループ
        If bZzv_Cnv4Grp(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== 書類グループスタイル情報
        If bZzv_Cnv4Cop(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== カテゴリ
        If bZzv_Cnv4Ctg(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== マスタ
        If bZzv_Cnv4Mas(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== 書類
        For nGrp = 1 To AppConfig.o1Max.nGrpS

            ' For group 7 the text handed to q_StrRit is "007"; its two-character result is placed
            ' between "mib40x" and ".mdb" to name the group file.
            qGrp = FormUtilities.q_StrRit("00" & nGrp.ToString, 2, 0)

            '==== 書類グループファイル名・パス
            qPthFil = FormUtilities.q_AddYen(qFol) & "mib40x" & qGrp & ".mdb"

            '==== ファイルが存在する場合
            If FormUtilities.b_Dir1(qPthFil, bRet, 0, "") Then
                ' A group is converted only when b_Dir1 returns True and also sets bRet to True. A
                ' group that fails either test is skipped and counted nowhere.
                If bRet Then

                    With oXlb
                        .Text = "書類 " & StrConv(nGrp.ToString, VbStrConv.Wide) & " のコンバージョン中です・・・"
                        .Refresh()
                    End With

                    ' nOkCntV is passed by reference and accumulates minor errors across all
                    ' groups, so the summary shows the total for the whole run.
                    If bZzv_Cnv4Aax(nGrp, qPthFil, nOkCntV) Then
                        nOkCnt += 1
                    Else
                        nNgCnt += 1
                    End If
                End If
            End If
        Next

        ' Saving comes after every part, so the Ini strings set by the group, style and category
        ' steps are stored together. Its result is ignored and does not affect the counts.
        FormUtilities.b0Dmy = bZzv_Sve(oXlb)

        ' Each shared part and each existing group file counts as one success or failure. Minor
        ' errors are counted per document row and shown with thousands separators.
        FormUtilities.q0Msg = "コンバージョンを完了しました。" & vbCrLf & vbCrLf & _
                      "　○ コンバージョン成功数： " & nOkCnt.ToString & vbCrLf & _
                      "　× コンバージョン失敗数： " & nNgCnt.ToString & vbCrLf & _
                      "　△ 軽微なエラー数： " & Format(nOkCntV, "###,###,###,###,##0") & vbCrLf & vbCrLf & _
                      "コンバージョンは、バージョン間で整合性のとれる範囲で実行しました。"
        FormUtilities.q0Ttl = "■ コンバージョン ■"
        FormUtilities.n0Dmy = FormUtilities.n_MsgBox(1, FormUtilities.q0Msg, FormUtilities.q0Ttl, 60, True)

    End Sub

    '========================================================================================
    '　機能：コンバージョン（書類）
    '　引数：Ｉ）書類グループ番号
    '　　　：Ｉ）書類グループファイル
    '　　　：Ｏ）軽微なエラー数
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    '========================================================================================
    Private Function bZzv_Cnv4Aax(ByVal nGrp As Int32, _
                                  ByVal qPthFil As String, _
                                  ByRef nRetCntV As Int32) As Boolean

        ' Copies the documents of one ver4 group file into TblAax of AppStartup.FileNames(nGrp).
        ' It returns False when either database or the identifier lookup cannot be opened, or when
        ' an exception escapes. A row that fails to read or insert only raises nRetCntV, and the
        ' loop goes on.
        Dim bRet As Boolean = False
        Dim nCnt As Decimal
        Dim nRow As Int32 = 0
        Dim qIdz As String = ""

        nCnt = 0

        Dim qCmd1 As String = ""
        Dim qCmd2 As String = "doc"

        ' The row counter starts at the group's existing count, so reading stops once the group
        ' reaches o1Max.nAasRowS.
        nRow = n2GrjS(nGrp)

        ' Both connections are created outside the Try so the failure path at ExitSub can reach
        ' them. Close on a connection that never opened does nothing, so that path works whichever
        ' open failed.
        Dim oCon As New System.Data.OleDb.OleDbConnection
        Dim oCon1 As New System.Data.OleDb.OleDbConnection
        Dim oRdr As System.Data.OleDb.OleDbDataReader = Nothing

        Try
            ' Rows are read in qIdu order, so new identifiers are handed out in that order.
            qCmd1 = "SELECT" & _
                    " * FROM " & qCmd2 & _
                    " ORDER BY [qIdu];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCmd1 As New System.Data.OleDb.OleDbCommand

            '==== 書類グループデータベース
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb4, 0, "") Then
                GoTo ExitSub
            End If

            '==== コンバージョン先データベース
            If Not AccessDb.bMdb_Open(oCon1, AppStartup.FileNames(nGrp), "<MDB6_PASSWORD>", 0, "") Then
                GoTo ExitSub
            End If

            '==== 書類の識別子
            If Not AccessDb.bMdb_Idz(oCon1, "TblAax", "[qIdz]", qIdz, 0, "") Then
                GoTo ExitSub
            End If

            ' nCnt is Decimal and starts at the value j_Cchg gives for the identifier that
            ' bMdb_Idz returns from TblAax. Each accepted row increments it first, so if that
            ' value is 250 the next documents get 251, 252 and so on.
            nCnt = FormUtilities.j_Cchg(qIdz)

            With oCmd
                .Connection = oCon
                .CommandText = qCmd1
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read

                    nRow += 1
                    ' The limit ends the whole loop, not just this row, and dropped rows count as
                    ' neither errors nor failures. Example: a stored count of 95 with nAasRowS 100
                    ' lets five rows through, and the sixth makes nRow 101. Rows that later fail
                    ' conversion still use up a place.
                    If nRow > AppConfig.o1Max.nAasRowS Then
                        Exit Do
                    End If

                    '==== デフォルト値
                    Dim nDteV(10) As Int32
                    ' These arrays are allocated anew on each pass, so no values leak from the
                    ' previous document. Index 0 is unused, and elements the reader does not set
                    ' stay Nothing or 0.
                    Dim qAafV(ScreenRouter.FormatForm.GeneralSheet.MaxRows + 1) As String
                    Dim qAaoV(ScreenRouter.CoverForm.CustomerSheet.MaxRows + 1) As String
                    Dim qAamV(24) As String
                    Dim qClpV(6) As String
                    Dim qInfV(22) As String

                    ' An identifier is consumed only when the read succeeds. A failed insert still
                    ' consumes one, because its result is ignored and nCnt is not stepped back.
                    If bZzv_Cnv4AaxOld(oRdr, nDteV, qAafV, qAaoV, qAamV, qClpV, qInfV, nRetCntV) Then
                        nCnt += 1
                        FormUtilities.b0Dmy = bZzv_CnvAaxNew(oCon1, oCmd1, nCnt.ToString, nDteV, qAafV, qAaoV, qAamV, qClpV, qInfV, nRetCntV)
                    End If

                Loop
            End With

            ' On the success path the reader, command and both connections are released here; the
            ' ExitSub block cleans up only while bRet is still False.
            oRdr.Close()
            oCmd.Dispose()
            oCon1.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            With oCon1
                .Close()
                .Dispose()
            End With

        Catch oEx As Exception
            GoTo ExitSub
        End Try

        bRet = True
ExitSub:
        ' Reached on any failure. The reader is closed only if ExecuteReader had already returned
        ' it.
        If Not bRet Then
            If oRdr IsNot Nothing Then oRdr.Close()
            oCon.Close()
            oCon1.Close()
        End If

        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（書類）旧データの読み込み
    '　引数：Ｉ）書類グループファイルのオープン済みリーダー
    '　　　：Ｏ）変換後の各配列
    '　　　：Ｏ）軽微なエラー数
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv4AaxOld(ByVal oRdr As System.Data.OleDb.OleDbDataReader, _
                                     ByRef nRetDteA() As Int32, _
                                     ByRef qRetAafA() As String, _
                                     ByRef qRetAaoA() As String, _
                                     ByRef qRetAamA() As String, _
                                     ByRef qRetClpA() As String, _
                                     ByRef qRetInfA() As String, _
                                     ByRef nRetCntV As Int32) As Boolean

        ' Maps the current ver4 row into the arrays the insert builder reads: qRetInfA for totals,
        ' qRetAafA for settings, qRetAaoA for recipient fields, qRetAamA for column clipboards and
        ' qRetClpA for composite clipboards, plus dates in nRetDteA. Any exception, such as a
        ' DBNull column or a decimal-place code out of range, adds one minor error and returns
        ' False, so the caller skips the row.
        Dim bRet As Boolean = False
        Dim n As Int32 = 0
        ' Indexes 1 to 5 hold the decimal-place labels for codes 1 to 5. Codes 0 and 6 hit unset
        ' slots and add nothing to the text, and any other code throws and fails the row.
        Dim qKts(6) As String
        qKts(1) = "小数桁０"
        qKts(2) = "小数桁１"
        qKts(3) = "小数桁２"
        qKts(4) = "小数桁３"
        qKts(5) = "小数桁４"

        '============================================================================
        '==== 変換
        Try

            ' Money totals pass through Decimal, so the text is a plain number fit for the
            ' unquoted SQL values built later.
            qRetInfA(1) = CStr(CDec(oRdr.Item("cMnyInc")))
            qRetInfA(2) = CStr(CDec(oRdr.Item("cMnyNon")))
            qRetInfA(3) = CStr(CDec(oRdr.Item("cMnyTax")))
            qRetInfA(11) = CStr(CInt(oRdr.Item("lAamPgeS")))

            ' The update date is kept as raw text; qZzv_SetSqlAax converts it with n_Cchg and
            ' q_Dte, and only for the tab record.
            qRetInfA(21) = CStr(oRdr.Item("lDteUpd"))

            '==== Ａａｆ１
            qRetAafA(1) = FormUtilities.q_RplApo(CStr(oRdr.Item("qAnken")))
            qRetAafA(2) = FormUtilities.q_RplApo(CStr(oRdr.Item("qOboe1")))
            qRetAafA(3) = FormUtilities.q_RplApo(CStr(oRdr.Item("qOboe2")))
            qRetAafA(4) = ""
            ' ver4 stores this flag as a number: 0 becomes False and any other value True, held as
            ' the text CStr gives.
            Select Case CInt(oRdr.Item("lDteEra"))
                Case 0
                    qRetAafA(5) = CStr(False)
                Case Else
                    qRetAafA(5) = CStr(True)
            End Select
            ' One lTaxKnd code carries two settings. This first mapping gives qRetAafA(6): 4 to 6
            ' give 2, 7 gives 3, and the rest give 1. The next mapping gives qRetAafA(7). Example:
            ' code 5 yields 2 here and 2 below; code 7 yields 3 here and 1 below.
            n = CInt(oRdr.Item("lTaxKnd"))
            Select Case n
                Case 4, 5, 6
                    qRetAafA(6) = CStr(2) '＝＝＝＝ 切捨て
                Case 7
                    qRetAafA(6) = CStr(3) '＝＝＝＝ 四捨五入
                Case Else
                    qRetAafA(6) = CStr(1) '＝＝＝＝ 切上げ
            End Select
            Select Case n
                Case 2, 5
                    qRetAafA(7) = CStr(2) '＝＝＝＝ 内税
                Case 3, 6
                    qRetAafA(7) = CStr(3) '＝＝＝＝ 外税
                Case Else
                    qRetAafA(7) = CStr(1) '＝＝＝＝ 非課税
            End Select
            qRetAafA(8) = CStr(CDec(oRdr.Item("cTaxRat")))
            ' In ver5 these two slots come from lFrcSum; ver4 reads no such column, so both are
            ' fixed at 1.
            qRetAafA(9) = CStr(1)
            qRetAafA(10) = CStr(1)
            qRetAafA(11) = CStr(CInt(oRdr.Item("lPx3")))
            qRetAafA(12) = CStr(False)
            qRetAafA(13) = CStr(CInt(oRdr.Item("lCop")))
            qRetAafA(14) = CStr(CInt(oRdr.Item("lAamLin")))
            qRetAafA(15) = CStr(0)

            ' Both discount flags follow the same rule as the era flag: 0 gives False and any
            ' other value gives True.
            Select Case CInt(oRdr.Item("lNebGen"))
                Case 0
                    qRetAafA(16) = CStr(False)
                Case Else
                    qRetAafA(16) = CStr(True)
            End Select
            Select Case CInt(oRdr.Item("lNebAra"))
                Case 0
                    qRetAafA(17) = CStr(False)
                Case Else
                    qRetAafA(17) = CStr(True)
            End Select

            qRetAafA(18) = CStr(CInt(oRdr.Item("lRsl")))
            qRetAafA(19) = CStr(1)

            '==== Ａａｆ２
            qRetClpA(2) = vbTab & vbTab & BillingLoader.Header.bAaoNbrIme.ToString & _
                          vbCrLf & vbTab & vbTab & BillingLoader.Header.bAaoZipIme.ToString & _
                          vbCrLf & vbTab & vbTab & BillingLoader.Header.bAaoTelIme.ToString & vbCrLf

            '==== Ａａｍ１
            With BillingLoader.Header
                ' The composite text begins with three lines, each holding two empty fields and an
                ' Ime flag. Each line appended here describes one item column. It holds the
                ' header's Use flag where there is one (empty otherwise), then the label, then
                ' either the Ime flag or an empty field, a decimal-place label and the Cma flag.
                ' Places for Suu1, Tnk, Kin and AraR come from this row; the rest come from
                ' BillingLoader.Header. The last line has no trailing vbCrLf.
                qRetClpA(2) = qRetClpA(2) & _
                    vbTab & .qAamPrp & _
                    vbCrLf & vbTab & .qAamHin1 & vbTab & .bAamHin1Ime.ToString & _
                    vbCrLf & .bAamHin2Use.ToString & vbTab & .qAamHin2 & vbTab & .bAamHin2Ime.ToString & _
                    vbCrLf & vbTab & .qAamSuu1 & vbTab & vbTab & qKts(CInt(oRdr.Item("lSuuKta"))) & vbTab & .bAamSuu1Cma.ToString & _
                    vbCrLf & .bAamTni1Use.ToString & vbTab & .qAamTni1 & vbTab & .bAamTni1Ime.ToString & _
                    vbCrLf & vbTab & .qAamTnk & vbTab & vbTab & qKts(CInt(oRdr.Item("lTnkKta"))) & vbTab & .bAamTnkCma.ToString & _
                    vbCrLf & vbTab & .qAamKin & vbTab & vbTab & qKts(CInt(oRdr.Item("lKinKta"))) & vbTab & .bAamKinCma.ToString & _
                    vbCrLf & .bAamTekUse.ToString & vbTab & .qAamTek & vbTab & .bAamTekIme.ToString & _
                    vbCrLf & .bAamSuu2Use.ToString & vbTab & .qAamSuu2 & vbTab & vbTab & qKts(.nAamSuu2Kta) & vbTab & .bAamSuu2Cma.ToString & _
                    vbCrLf & .bAamTni2Use.ToString & vbTab & .qAamTni2 & vbTab & .bAamTni2Ime.ToString & _
                    vbCrLf & .bAamOboeUse.ToString & vbTab & .qAamOboe & vbTab & .bAamOboeIme.ToString & _
                    vbCrLf & .bAamTax1Use.ToString & vbTab & .qAamTax1 & _
                    vbCrLf & vbTab & .qAamTax2 & vbTab & vbTab & qKts(.nAamTax2Kta) & vbTab & .bAamTax2Cma.ToString & _
                    vbCrLf & .bAamHyoUse.ToString & vbTab & .qAamHyo & vbTab & vbTab & qKts(.nAamHyoKta) & vbTab & .bAamHyoCma.ToString & _
                    vbCrLf & .bAamGenTUse.ToString & vbTab & .qAamGenT & vbTab & vbTab & qKts(.nAamGenTKta) & vbTab & .bAamGenTCma.ToString & _
                    vbCrLf & .bAamGenKUse.ToString & vbTab & .qAamGenK & vbTab & vbTab & qKts(.nAamGenKKta) & vbTab & .bAamGenKCma.ToString & _
                    vbCrLf & .bAamAraTUse.ToString & vbTab & .qAamAraT & vbTab & vbTab & qKts(.nAamAraTKta) & vbTab & .bAamAraTCma.ToString & _
                    vbCrLf & .bAamAraKUse.ToString & vbTab & .qAamAraK & vbTab & vbTab & qKts(.nAamAraKKta) & vbTab & .bAamAraKCma.ToString & _
                    vbCrLf & .bAamAraRUse.ToString & vbTab & .qAamAraR & vbTab & vbTab & qKts(CInt(oRdr.Item("lRitKta"))) & vbTab & .bAamAraRCma.ToString
            End With

            '==== Ａａｏ
            qRetAaoA(1) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNbr")))
            ' Recipient fields go to fixed slots. ver4 has no source for slots 5 and 9 to 12,
            ' which are left empty. Every text passes through q_RplApo before it is placed between
            ' quotes in the insert.
            qRetAaoA(2) = FormUtilities.q_RplApo(CStr(oRdr.Item("qZip")))
            qRetAaoA(3) = FormUtilities.q_RplApo(CStr(oRdr.Item("qAdr1")))
            qRetAaoA(4) = FormUtilities.q_RplApo(CStr(oRdr.Item("qAdr2")))
            qRetAaoA(5) = ""
            qRetAaoA(6) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNme1")))
            qRetAaoA(7) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNme2")))
            qRetAaoA(8) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNme3")))
            qRetAaoA(9) = ""
            qRetAaoA(10) = ""
            qRetAaoA(11) = ""
            qRetAaoA(12) = ""

            ' Nine date clipboards are merged into one table, and the first value of each lands in
            ' nRetDteA; see qZzv_Aao2.
            qRetClpA(3) = qZzv_Aao2(FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoMit"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoUke"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoNou"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoSei"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoRyo"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoTyu"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoZyu"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoSon"))), _
                                    nRetDteA)

            '==== Ａａｍ２
            qRetAamA(2) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamPrp")))
            ' Column clipboards fill qRetAamA from slot 2. Slot 1 is never set, and slots 10 to 14
            ' and 21 to 23 are blank for ver4.
            qRetAamA(3) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamHin1")))
            qRetAamA(4) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamHin2")))
            qRetAamA(5) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamSuu")))
            qRetAamA(6) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTni")))
            qRetAamA(7) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTnk")))
            qRetAamA(8) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamKin")))
            qRetAamA(9) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTek")))
            qRetAamA(10) = ""
            qRetAamA(11) = ""
            qRetAamA(12) = ""
            qRetAamA(13) = ""
            qRetAamA(14) = ""
            qRetAamA(15) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamHyo")))
            qRetAamA(16) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamGenTnk")))
            qRetAamA(17) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamGenKin")))
            qRetAamA(18) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamAraTnk")))
            qRetAamA(19) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamAraKin")))
            qRetAamA(20) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamAraRit")))
            qRetAamA(21) = ""
            qRetAamA(22) = ""
            qRetAamA(23) = ""

            '==== Ａａｒ
            qRetClpA(5) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAab")))

        Catch oEx As Exception

            '==== エラー数（軽微なエラー）
            nRetCntV += 1

            '==== エラーの場合、このまま続行
            GoTo ExitSub
        End Try

        ' Reached only when every column above converted. The Catch path skips it and returns
        ' False after counting one minor error.
        bRet = True

ExitSub:

        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（自社情報）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv4Cop(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nIdx As Int32 = 0
        Dim nMax As Int32 = 0
        Dim qCmd As String = ""
        Dim qTxt As String = ""
        Dim qDlm As String = ""
        Dim qClpCop() As String
        Dim qTb As String = "cop"

        ' nMax is the number of output lines. The array has one spare slot, and index 0 is unused.
        nMax = 10
        ReDim qClpCop(nMax + 1)

        With oXlb
            .Text = "自社情報のコンバージョン中です・・・"
            .Refresh()
        End With

        Try
            ' Only rows with qIdu '000000000001' are read; the group, category and master queries
            ' use the same filter.
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lSs];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb4, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nCnt = nCnt + 1

                    ' Each row adds one column to every line, so the result is the source table
                    ' turned on its side. qDlm is empty for the first row and a tab afterwards.
                    qClpCop(1) &= qDlm & oRdr.Item("qSty").ToString.TrimEnd
                    qClpCop(2) &= qDlm & oRdr.Item("qCop1").ToString.TrimEnd
                    qClpCop(3) &= qDlm & oRdr.Item("qCop2").ToString.TrimEnd
                    qClpCop(4) &= qDlm & oRdr.Item("qCop3").ToString.TrimEnd
                    qClpCop(5) &= qDlm & oRdr.Item("qCop4").ToString.TrimEnd
                    qClpCop(6) &= qDlm & oRdr.Item("qCop5").ToString.TrimEnd
                    qClpCop(7) &= qDlm & oRdr.Item("qCop6").ToString.TrimEnd
                    qClpCop(8) &= qDlm & oRdr.Item("qCop7").ToString.TrimEnd
                    qClpCop(9) &= qDlm & oRdr.Item("qCop8").ToString.TrimEnd
                    qClpCop(10) &= qDlm & oRdr.Item("qCop9").ToString.TrimEnd

                    qDlm = vbTab

                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            For nIdx = (nCnt + 1) To AppConfig.o1Max.nCopS
                qClpCop(1) &= vbTab & "＜自社情報スタイル－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞"
                qClpCop(2) &= vbTab
                qClpCop(3) &= vbTab
                qClpCop(4) &= vbTab
                qClpCop(5) &= vbTab
                qClpCop(6) &= vbTab
                qClpCop(7) &= vbTab
                qClpCop(8) &= vbTab
                qClpCop(9) &= vbTab
                qClpCop(10) &= vbTab
            Next

            ' Lines are joined with vbCrLf, including one after the last line.
            For nIdx = 1 To nMax
                qTxt = qTxt & qClpCop(nIdx) & vbCrLf
            Next

            '==== Iniを更新
            BillingLoader.Ini.qClpCop = qTxt

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（カテゴリ）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv4Ctg(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' Builds Ini.qClpCtg with one category name per line, in lKnd order, padded with generated
        ' names up to o1Max.nCtgS. Returns False, leaving the Ini value unchanged, if the file
        ' cannot be opened or a read fails.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nIdx As Int32 = 0
        Dim qTxt As String = ""
        Dim qDlm As String = ""
        Dim qCmd As String = ""
        Dim qTb As String = "ctg"

        With oXlb
            .Text = "カテゴリのコンバージョン中です・・・"
            .Refresh()
        End With
        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lKnd];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb4, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nCnt = nCnt + 1
                    qTxt = qTxt & qDlm & oRdr.Item("qCtg").ToString.TrimEnd
                    qDlm = vbCrLf
                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            ' Example: 3 names with nCtgS 5 add ＜カテゴリ－４＞ and ＜カテゴリ－５＞ on new lines, using wide
            ' digits. With no rows the text starts with vbCrLf, which gives an empty first line.
            ' Names beyond nCtgS are kept.
            For nIdx = nCnt + 1 To AppConfig.o1Max.nCtgS
                qTxt = qTxt & vbCrLf & "＜カテゴリ－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞"
            Next

            '==== Iniを更新
            BillingLoader.Ini.qClpCtg = qTxt

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（グループ）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv4Grp(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' Builds Ini.qClpGrp with group names in lSs order, by the same scheme as the category
        ' step. It pads up to o1Max.nGrpS with ＜グループ－N＞, where N is in wide digits.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nIdx As Int32 = 0
        Dim qTxt As String = ""
        Dim qDlm As String = ""
        Dim qCmd As String = ""
        Dim qTb As String = "grp"

        With oXlb
            .Text = "グループのコンバージョン中です・・・"
            .Refresh()
        End With
        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lSs];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb4, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nCnt = nCnt + 1
                    qTxt = qTxt & qDlm & oRdr.Item("qGrp").ToString.TrimEnd
                    qDlm = vbCrLf
                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            For nIdx = nCnt + 1 To AppConfig.o1Max.nGrpS
                qTxt = qTxt & vbCrLf & "＜グループ－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞"
            Next

            '==== Iniを更新
            BillingLoader.Ini.qClpGrp = qTxt '==== クリップボード名称(Ini)

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（マスタデータ）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv4Mas(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' Reads the ver4 master rows, translates each old kind code to the current one and stages
        ' row count and clipboard text in the AppConfig.o1Cnv* arrays. bZzv_CnvMasNew then writes
        ' them all. Returns False when the file cannot be opened, a row cannot be read or placed,
        ' or the write fails.
        Dim bRet As Boolean = False
        Dim nCtg As Int32 = 0
        Dim nCtgMax As Int32 = 0
        Dim nKnd As Int32 = 0
        Dim nCnt As Int32 = 0
        Dim nRowS As Int32 = 0
        Dim qClp As String = ""
        Dim qCmd As String = ""
        Dim qTb As String = "mas"

        ' The staging arrays are recreated on each call, discarding anything from an earlier run.
        ' o1CnvMasAT is indexed by new kind code up to 5000, and the per-category arrays by
        ' category up to nCtgS + 1.
        ReDim AppConfig.o1CnvMasAT(5000)
        nCtgMax = AppConfig.o1Max.nCtgS + 1
        ReDim AppConfig.o1CnvNorAT(nCtgMax)
        ReDim AppConfig.o1CnvNebAT(nCtgMax)
        ReDim AppConfig.o1CnvSmsAT(nCtgMax)
        ReDim AppConfig.o1CnvSmmAT(nCtgMax)
        ReDim AppConfig.o1CnvSmlAT(nCtgMax)
        ReDim AppConfig.o1CnvMmoAT(nCtgMax)

        With oXlb
            .Text = "マスタのコンバージョン中です・・・"
            .Refresh()
        End With
        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lKnd],[lCtg];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb4, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    ' Codes not listed keep their value. Example: 211 to 217 add 1899 and become
                    ' 2110 to 2116, 251 to 257 add 1869 and become 2120 to 2126, and 401 to 450
                    ' become 4001 to 4050.
                    nKnd = CInt(oRdr.Item("lKnd"))
                    Select Case nKnd
                        Case 101
                            nKnd = 1000
                        Case 102
                            nKnd = 1001
                        Case 103
                            nKnd = 1002
                        Case 200
                            nKnd = 2000
                        Case 201
                            nKnd = 2001
                        Case 202
                            nKnd = 2003
                        Case 203
                            nKnd = 2004
                        Case 204
                            nKnd = 2005
                        Case 205
                            nKnd = 2008
                        Case 206
                            nKnd = 2009
                        Case 207
                            nKnd = 2010
                        Case 211 To 217
                            nKnd = 1899 + nKnd
                        Case 221 To 237
                            nKnd = 1909 + nKnd
                        Case 241 To 247
                            nKnd = 1919 + nKnd
                        Case 251 To 257
                            nKnd = 1869 + nKnd
                        Case 261 To 267
                            nKnd = 1909 + nKnd
                        Case 271 To 277
                            nKnd = 1879 + nKnd
                        Case 281 To 287
                            nKnd = 1909 + nKnd
                        ' 301 to 306 become 3001 to 3006, the six kinds that the next Select
                        ' stores per category.
                        Case 301 To 306
                            nKnd = 2700 + nKnd
                        Case 401 To 450
                            nKnd = 3600 + nKnd
                    End Select
                    nCtg = CInt(oRdr.Item("lCtg"))
                    nRowS = CInt(oRdr.Item("lRowS"))
                    qClp = CStr(oRdr.Item("qClp"))

                    ' Kinds 3001 to 3006 are kept per category in their own arrays. Every other
                    ' kind goes into o1CnvMasAT by kind alone: its category is dropped, and a
                    ' later row of the same kind overwrites an earlier one. A kind above 5000 or a
                    ' category above nCtgS + 1 throws and fails the whole step.
                    Select Case nKnd
                        Case 3001
                            With AppConfig.o1CnvNorAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3002
                            With AppConfig.o1CnvNebAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3003
                            With AppConfig.o1CnvSmsAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3004
                            With AppConfig.o1CnvSmmAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3005
                            With AppConfig.o1CnvSmlAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3006
                            With AppConfig.o1CnvMmoAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case Else
                            '===  行データをクリップボード（文字列）に変換
                            With AppConfig.o1CnvMasAT(nKnd)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                    End Select

                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            ' ShowScreen is called with "xxv1" and "ver4" after the source is closed and before
            ' the staged masters are written.
            ScreenRouter.ShowScreen("xxv1", "ver4")

            ' A failed write makes the master step count as one failure in the caller's summary.
            If Not bZzv_CnvMasNew() Then
                GoTo exitProc
            End If

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function


#End Region

#Region "Ver.5.0"
    '========================================================================================
    '　機能：Ｖｅｒ．5.0のコンバージョン
    '　引数：Ｏ）Ｆｒｍラベルオブジェクト
    '      ：Ｉ）ファイルフォルダパス
    '　戻値：なし
    '　機能説明：
    '　備考：
    '========================================================================================
    Private Sub aZzv_Cnv5(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, ByVal qFol As String)

        ' Same sequence and counting as aZzv_Cnv4, using the mib50x files and the ver5 converters.
        Dim bRet As Boolean = False
        Dim nOkCnt As Int32 = 0
        Dim nOkCntV As Int32 = 0
        Dim nNgCnt As Int32 = 0
        Dim nGrp As Int32 = 0
        Dim qGrp As String = ""
        Dim qPthFil As String = ""

        '==== 書類グループファイル名・パス
        qPthFil = FormUtilities.q_AddYen(qFol) & "mib50x00.mdb"

        '==== 書類グループ
        If bZzv_Cnv5Grp(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== 書類グループスタイル情報
        If bZzv_Cnv5Cop(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== カテゴリ
        If bZzv_Cnv5Ctg(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== マスタ
        If bZzv_Cnv5Mas(oXlb, qPthFil) Then
            nOkCnt += 1
        Else
            nNgCnt += 1
        End If

        '==== 書類
        For nGrp = 1 To AppConfig.o1Max.nGrpS

            qGrp = FormUtilities.q_StrRit("00" & nGrp.ToString, 2, 0)

            '==== 書類グループファイル名・パス
            qPthFil = FormUtilities.q_AddYen(qFol) & "mib50x" & qGrp & ".mdb"

            '==== ファイルが存在する場合
            If FormUtilities.b_Dir1(qPthFil, bRet, 0, "") Then
                If bRet Then

                    With oXlb
                        .Text = "書類 " & StrConv(nGrp.ToString, VbStrConv.Wide) & " のコンバージョン中です・・・"
                        .Refresh()
                    End With

                    If bZzv_Cnv5Aax(nGrp, qPthFil, nOkCntV) Then
                        nOkCnt += 1
                    Else
                        nNgCnt += 1
                    End If
                End If
            End If
        Next

        FormUtilities.b0Dmy = bZzv_Sve(oXlb)

        FormUtilities.q0Msg = "コンバージョンを完了しました。" & vbCrLf & vbCrLf & _
                      "　○ コンバージョン成功数： " & nOkCnt.ToString & vbCrLf & _
                      "　× コンバージョン失敗数： " & nNgCnt.ToString & vbCrLf & _
                      "　△ 軽微なエラー数： " & Format(nOkCntV, "###,###,###,###,##0") & vbCrLf & vbCrLf & _
                      "コンバージョンは、バージョン間で整合性のとれる範囲で実行しました。"
        FormUtilities.q0Ttl = "■ コンバージョン ■"
        FormUtilities.n0Dmy = FormUtilities.n_MsgBox(1, FormUtilities.q0Msg, FormUtilities.q0Ttl, 60, True)

    End Sub

    '========================================================================================
    '　機能：コンバージョン（書類）
    '　引数：Ｉ）書類グループ番号
    '　　　：Ｉ）書類グループファイル
    '　　　：Ｏ）軽微なエラー数
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv5Aax(ByVal nGrp As Int32, _
                                  ByVal qPthFil As String, _
                                  ByRef nRetCntV As Int32) As Boolean

        ' ver5 counterpart of bZzv_Cnv4Aax, with the same row limit, identifier numbering, per-row
        ' insert and cleanup. It reads TblDoc with the ver5 password and maps rows through
        ' bZzv_Cnv5AaxOld.
        Dim bRet As Boolean = False
        Dim nCnt As Decimal
        Dim nRow As Int32 = 0
        Dim qIdz As String = ""

        nCnt = 0

        Dim qCmd1 As String = ""
        Dim qCmd2 As String = "TblDoc"

        nRow = n2GrjS(nGrp)

        Dim oCon As New System.Data.OleDb.OleDbConnection
        Dim oCon1 As New System.Data.OleDb.OleDbConnection
        Dim oRdr As System.Data.OleDb.OleDbDataReader = Nothing

        Try
            qCmd1 = "SELECT" & _
                    " * FROM " & qCmd2 & _
                    " ORDER BY [qIdu];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCmd1 As New System.Data.OleDb.OleDbCommand

            '==== 書類グループデータベース
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb5, 0, "") Then
                GoTo ExitSub
            End If

            '==== コンバージョン先データベース
            If Not AccessDb.bMdb_Open(oCon1, AppStartup.FileNames(nGrp), "<MDB6_PASSWORD>", 0, "") Then
                GoTo ExitSub
            End If

            '==== 書類の識別子
            If Not AccessDb.bMdb_Idz(oCon1, "TblAax", "[qIdz]", qIdz, 0, "") Then
                GoTo ExitSub
            End If

            nCnt = FormUtilities.j_Cchg(qIdz)

            With oCmd
                .Connection = oCon
                .CommandText = qCmd1
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read

                    nRow += 1
                    If nRow > AppConfig.o1Max.nAasRowS Then
                        Exit Do
                    End If

                    '==== デフォルト値
                    Dim nDteV(10) As Int32
                    Dim qAafV(ScreenRouter.FormatForm.GeneralSheet.MaxRows + 1) As String
                    Dim qAaoV(ScreenRouter.CoverForm.CustomerSheet.MaxRows + 1) As String
                    Dim qAamV(24) As String
                    Dim qClpV(6) As String
                    Dim qInfV(22) As String

                    If bZzv_Cnv5AaxOld(oRdr, nDteV, qAafV, qAaoV, qAamV, qClpV, qInfV, nRetCntV) Then
                        nCnt += 1
                        FormUtilities.b0Dmy = bZzv_CnvAaxNew(oCon1, oCmd1, nCnt.ToString, nDteV, qAafV, qAaoV, qAamV, qClpV, qInfV, nRetCntV)
                    End If

                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()
            oCon1.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            With oCon1
                .Close()
                .Dispose()
            End With

        Catch oEx As Exception
            GoTo ExitSub
        End Try

        bRet = True
ExitSub:
        If Not bRet Then
            If oRdr IsNot Nothing Then oRdr.Close()
            oCon.Close()
            oCon1.Close()
        End If

        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（書類）旧データの読み込み
    '　引数：Ｉ）書類グループファイルのオープン済みリーダー
    '　　　：Ｏ）変換後の各配列
    '　　　：Ｏ）軽微なエラー数
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv5AaxOld(ByVal oRdr As System.Data.OleDb.OleDbDataReader, _
                                     ByRef nRetDteA() As Int32, _
                                     ByRef qRetAafA() As String, _
                                     ByRef qRetAaoA() As String, _
                                     ByRef qRetAamA() As String, _
                                     ByRef qRetClpA() As String, _
                                     ByRef qRetInfA() As String, _
                                     ByRef nRetCntV As Int32) As Boolean

        ' Maps a ver5 row the way bZzv_Cnv4AaxOld maps a ver4 row, with these differences. Flags
        ' are read as Booleans, the end-sum rounding method and unit come from lFrcSum, and the
        ' profile and line counts come from renamed columns. Mail is filled, the Tax2 decimal
        ' places come from the row, and tax labels and rates are derived from qClpAamTax.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nTax As Int32 = 0
        Dim qTax As String = ""
        Dim qFra As String = ""
        Dim qKts(6) As String
        qKts(1) = "小数桁０"
        qKts(2) = "小数桁１"
        qKts(3) = "小数桁２"
        qKts(4) = "小数桁３"
        qKts(5) = "小数桁４"

        '============================================================================
        '==== 変換
        Try

            qRetInfA(1) = CStr(CDec(oRdr.Item("cMnyInc")))
            qRetInfA(2) = CStr(CDec(oRdr.Item("cMnyNon")))
            qRetInfA(3) = CStr(CDec(oRdr.Item("cMnyTax")))
            qRetInfA(11) = CStr(CInt(oRdr.Item("lAamPgeS")))

            qRetInfA(21) = CStr(oRdr.Item("lDteUpd"))

            '==== Ａａｆ１
            qRetAafA(1) = FormUtilities.q_RplApo(CStr(oRdr.Item("qAnken")))
            qRetAafA(2) = FormUtilities.q_RplApo(CStr(oRdr.Item("qOboe1")))
            qRetAafA(3) = FormUtilities.q_RplApo(CStr(oRdr.Item("qOboe2")))
            qRetAafA(4) = ""
            ' ver5 keeps the era flag as a Boolean column, so the 0/non-zero mapping is not
            ' needed.
            qRetAafA(5) = CStr(CBool(oRdr.Item("bEra")))
            ' nTax is reused: first for lTaxKnd, with the same two mappings as ver4, then for
            ' lFrcSum.
            nTax = CInt(oRdr.Item("lTaxKnd"))
            Select Case nTax
                Case 4, 5, 6
                    qRetAafA(6) = CStr(2) '＝＝＝＝ 切捨て
                Case 7
                    qRetAafA(6) = CStr(3) '＝＝＝＝ 四捨五入
                Case Else
                    qRetAafA(6) = CStr(1) '＝＝＝＝ 切上げ
            End Select
            Select Case nTax
                Case 2, 5
                    qRetAafA(7) = CStr(2) '＝＝＝＝ 内税
                Case 3, 6
                    qRetAafA(7) = CStr(3) '＝＝＝＝ 外税
                Case Else
                    qRetAafA(7) = CStr(1) '＝＝＝＝ 非課税
            End Select
            qRetAafA(8) = CStr(CDec(oRdr.Item("cTaxRat")))

            ' Within 2 to 28, a code leaving remainder 2 when divided by 3 gives 2, remainder 0
            ' gives 3 and remainder 1 gives 4. Codes 0 and 1, and anything above 28, give 1.
            ' Example: code 9 gives 3 here and 4 for the unit below.
            nTax = CInt(oRdr.Item("lFrcSum"))
            Select Case nTax
                Case 2, 5, 8, 11, 14, 17, 20, 23, 26
                    qRetAafA(9) = CStr(2) '＝＝＝＝ 切捨て
                Case 3, 6, 9, 12, 15, 18, 21, 24, 27
                    qRetAafA(9) = CStr(3) '＝＝＝＝ 四捨五入
                Case 4, 7, 10, 13, 16, 19, 22, 25, 28
                    qRetAafA(9) = CStr(4) '＝＝＝＝ 小数点以下２位四捨五入
                Case Else
                    qRetAafA(9) = CStr(1) '＝＝＝＝ 切上げ
            End Select

            ' The unit is the triple the code falls in: 2 to 4 give 2, 5 to 7 give 3, and so on up
            ' to 26 to 28, which give 10. For codes 2 to 28 this equals (code − 2) \ 3 + 2.
            Select Case nTax
                Case 2, 3, 4
                    qRetAafA(10) = CStr(2) '＝＝＝＝ 1の位
                Case 5, 6, 7
                    qRetAafA(10) = CStr(3) '＝＝＝＝ 10の位
                Case 8, 9, 10
                    qRetAafA(10) = CStr(4) '＝＝＝＝ 100の位
                Case 11, 12, 13
                    qRetAafA(10) = CStr(5) '＝＝＝＝ 1000の位
                Case 14, 15, 16
                    qRetAafA(10) = CStr(6) '＝＝＝＝ 10000の位
                Case 17, 18, 19
                    qRetAafA(10) = CStr(7) '＝＝＝＝ 100000の位
                Case 20, 21, 22
                    qRetAafA(10) = CStr(8) '＝＝＝＝ 1000000の位
                Case 23, 24, 25
                    qRetAafA(10) = CStr(9) '＝＝＝＝ 10000000の位
                Case 26, 27, 28
                    qRetAafA(10) = CStr(10) '＝＝＝＝ 100000000の位
                Case Else '＝＝＝＝ 0,1
                    qRetAafA(10) = CStr(1)
            End Select
            qRetAafA(11) = CStr(CInt(oRdr.Item("lPrf")))
            qRetAafA(12) = CStr(False)
            qRetAafA(13) = CStr(CInt(oRdr.Item("lCop")))
            qRetAafA(14) = CStr(CInt(oRdr.Item("lAamLinS")))
            qRetAafA(15) = CStr(0)
            qRetAafA(16) = CStr(CBool(oRdr.Item("bNebGen")))
            qRetAafA(17) = CStr(CBool(oRdr.Item("bNebAra")))
            qRetAafA(18) = CStr(CInt(oRdr.Item("lRsl")))
            qRetAafA(19) = CStr(1)

            '==== Ａａｆ２
            qRetClpA(2) = vbTab & vbTab & BillingLoader.Header.bAaoNbrIme.ToString & _
                          vbCrLf & vbTab & vbTab & BillingLoader.Header.bAaoZipIme.ToString & _
                          vbCrLf & vbTab & vbTab & BillingLoader.Header.bAaoTelIme.ToString & vbCrLf

            '==== Ａａｍ１
            With BillingLoader.Header
                ' Same layout as the ver4 text, except that the Tax2 decimal places also come from
                ' the row (lKtaTax), and the row-level place columns use the ver5 names.
                qRetClpA(2) = qRetClpA(2) & _
                    vbTab & .qAamPrp & _
                    vbCrLf & vbTab & .qAamHin1 & vbTab & .bAamHin1Ime.ToString & _
                    vbCrLf & .bAamHin2Use.ToString & vbTab & .qAamHin2 & vbTab & .bAamHin2Ime.ToString & _
                    vbCrLf & vbTab & .qAamSuu1 & vbTab & vbTab & qKts(CInt(oRdr.Item("lKtaSuu"))) & vbTab & .bAamSuu1Cma.ToString & _
                    vbCrLf & .bAamTni1Use.ToString & vbTab & .qAamTni1 & vbTab & .bAamTni1Ime.ToString & _
                    vbCrLf & vbTab & .qAamTnk & vbTab & vbTab & qKts(CInt(oRdr.Item("lKtaTnk"))) & vbTab & .bAamTnkCma.ToString & _
                    vbCrLf & vbTab & .qAamKin & vbTab & vbTab & qKts(CInt(oRdr.Item("lKtaKin"))) & vbTab & .bAamKinCma.ToString & _
                    vbCrLf & .bAamTekUse.ToString & vbTab & .qAamTek & vbTab & .bAamTekIme.ToString & _
                    vbCrLf & .bAamSuu2Use.ToString & vbTab & .qAamSuu2 & vbTab & vbTab & qKts(.nAamSuu2Kta) & vbTab & .bAamSuu2Cma.ToString & _
                    vbCrLf & .bAamTni2Use.ToString & vbTab & .qAamTni2 & vbTab & .bAamTni2Ime.ToString & _
                    vbCrLf & .bAamOboeUse.ToString & vbTab & .qAamOboe & vbTab & .bAamOboeIme.ToString & _
                    vbCrLf & .bAamTax1Use.ToString & vbTab & .qAamTax1 & _
                    vbCrLf & vbTab & .qAamTax2 & vbTab & vbTab & qKts(CInt(oRdr.Item("lKtaTax"))) & vbTab & .bAamTax2Cma.ToString & _
                    vbCrLf & .bAamHyoUse.ToString & vbTab & .qAamHyo & vbTab & vbTab & qKts(.nAamHyoKta) & vbTab & .bAamHyoCma.ToString & _
                    vbCrLf & .bAamGenTUse.ToString & vbTab & .qAamGenT & vbTab & vbTab & qKts(.nAamGenTKta) & vbTab & .bAamGenTCma.ToString & _
                    vbCrLf & .bAamGenKUse.ToString & vbTab & .qAamGenK & vbTab & vbTab & qKts(.nAamGenKKta) & vbTab & .bAamGenKCma.ToString & _
                    vbCrLf & .bAamAraTUse.ToString & vbTab & .qAamAraT & vbTab & vbTab & qKts(.nAamAraTKta) & vbTab & .bAamAraTCma.ToString & _
                    vbCrLf & .bAamAraKUse.ToString & vbTab & .qAamAraK & vbTab & vbTab & qKts(.nAamAraKKta) & vbTab & .bAamAraKCma.ToString & _
                    vbCrLf & .bAamAraRUse.ToString & vbTab & .qAamAraR & vbTab & vbTab & qKts(CInt(oRdr.Item("lKtaRit"))) & vbTab & .bAamAraRCma.ToString
            End With

            '==== Ａａｏ
            qRetAaoA(1) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNbr")))
            qRetAaoA(2) = FormUtilities.q_RplApo(CStr(oRdr.Item("qZip")))
            qRetAaoA(3) = FormUtilities.q_RplApo(CStr(oRdr.Item("qAdr1")))
            qRetAaoA(4) = FormUtilities.q_RplApo(CStr(oRdr.Item("qAdr2")))
            qRetAaoA(5) = ""
            qRetAaoA(6) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNme1")))
            qRetAaoA(7) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNme2")))
            qRetAaoA(8) = FormUtilities.q_RplApo(CStr(oRdr.Item("qNme3")))
            qRetAaoA(9) = ""
            ' ver5 has a mail column, so slot 10 is filled, while slots 5, 9, 11 and 12 stay
            ' empty.
            qRetAaoA(10) = FormUtilities.q_RplApo(CStr(oRdr.Item("qMail")))
            qRetAaoA(11) = ""
            qRetAaoA(12) = ""

            qRetClpA(3) = qZzv_Aao2(FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoMit"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoUke"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoNou"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoSei"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoRyo"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoTyu"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoZyu"))), _
                                    FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAaoSon"))), _
                                    nRetDteA)

            '==== Ａａｍ２
            qRetAamA(2) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamPrp")))
            qRetAamA(3) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamHin1")))
            qRetAamA(4) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamHin2")))
            qRetAamA(5) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamSuu")))
            qRetAamA(6) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTni")))
            qRetAamA(7) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTnk")))
            qRetAamA(8) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamKin")))
            qRetAamA(9) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTek")))
            qRetAamA(10) = ""
            qRetAamA(11) = ""
            qRetAamA(12) = ""
            ' The number of rows in the Prp clipboard sets how many tax rows to produce, so
            ' qRetAamA(2) must be filled before this count.
            nCnt = FormUtilities.n_ClpRowS(qRetAamA(2))

            '==== 税率
            aZzv_AamTax(nCnt, FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamTax"))), qTax, qFra)

            ' aZzv_AamTax appends to qTax and qFra, which start empty on each call of this
            ' function. The label list goes to slot 13 and the rate list to slot 14.
            qRetAamA(13) = qTax
            qRetAamA(14) = qFra

            qRetAamA(15) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamHyo")))
            qRetAamA(16) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamGenTnk")))
            qRetAamA(17) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamGenKin")))
            qRetAamA(18) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamAraTnk")))
            qRetAamA(19) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamAraKin")))
            qRetAamA(20) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAamAraRit")))
            qRetAamA(21) = ""
            qRetAamA(22) = ""
            qRetAamA(23) = ""

            '==== Ａａｒ
            qRetClpA(5) = FormUtilities.q_RplApo(CStr(oRdr.Item("qClpAar")))

        Catch oEx As Exception

            '==== エラー数（軽微なエラー）
            nRetCntV += 1

            '==== エラーの場合、このまま続行
            GoTo ExitSub
        End Try

        bRet = True

ExitSub:

        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（自社情報）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv5Cop(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' ver5 version of the company-style step. It reads TblCop and builds eleven lines (style
        ' names plus qCop01 to qCop10) with the same transposing and padding, so Ini.qClpCop gets
        ' one more line than after a ver4 conversion.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nMax As Int32
        Dim nIdx As Int32 = 0
        Dim qTxt As String = ""
        Dim qClpCop() As String
        Dim qCmd As String = ""
        Dim qDlm As String = ""

        nMax = 11
        Dim qTb As String = "TblCop"
        ReDim qClpCop(nMax + 1)

        With oXlb
            .Text = "自社情報のコンバージョン中です・・・"
            .Refresh()
        End With

        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lSs];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb5, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nCnt = nCnt + 1

                    qClpCop(1) &= qDlm & oRdr.Item("qSty").ToString.TrimEnd
                    qClpCop(2) &= qDlm & oRdr.Item("qCop01").ToString.TrimEnd
                    qClpCop(3) &= qDlm & oRdr.Item("qCop02").ToString.TrimEnd
                    qClpCop(4) &= qDlm & oRdr.Item("qCop03").ToString.TrimEnd
                    qClpCop(5) &= qDlm & oRdr.Item("qCop04").ToString.TrimEnd
                    qClpCop(6) &= qDlm & oRdr.Item("qCop05").ToString.TrimEnd
                    qClpCop(7) &= qDlm & oRdr.Item("qCop06").ToString.TrimEnd
                    qClpCop(8) &= qDlm & oRdr.Item("qCop07").ToString.TrimEnd
                    qClpCop(9) &= qDlm & oRdr.Item("qCop08").ToString.TrimEnd
                    qClpCop(10) &= qDlm & oRdr.Item("qCop09").ToString.TrimEnd
                    qClpCop(11) &= qDlm & oRdr.Item("qCop10").ToString.TrimEnd

                    qDlm = vbTab
                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            For nIdx = (nCnt + 1) To AppConfig.o1Max.nCopS
                qClpCop(1) &= vbTab & "＜自社情報スタイル－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞"
                qClpCop(2) &= vbTab
                qClpCop(3) &= vbTab
                qClpCop(4) &= vbTab
                qClpCop(5) &= vbTab
                qClpCop(6) &= vbTab
                qClpCop(7) &= vbTab
                qClpCop(8) &= vbTab
                qClpCop(9) &= vbTab
                qClpCop(10) &= vbTab
                qClpCop(11) &= vbTab
            Next

            For nIdx = 1 To nMax
                qTxt = qTxt & qClpCop(nIdx) & vbCrLf
            Next

            '==== Iniを更新
            BillingLoader.Ini.qClpCop = qTxt

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（カテゴリ）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv5Ctg(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' ver5 version of the category step, reading TblCtg in lCtg order.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nIdx As Int32 = 0
        Dim qTxt As String = ""
        Dim qDlm As String = ""
        Dim qCmd As String = ""
        Dim qTb As String = "TblCtg"

        With oXlb
            .Text = "カテゴリのコンバージョン中です・・・"
            .Refresh()
        End With
        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lCtg];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb5, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nCnt = nCnt + 1
                    qTxt = qTxt & qDlm & oRdr.Item("qCtg").ToString.TrimEnd
                    qDlm = vbCrLf
                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            For nIdx = nCnt + 1 To AppConfig.o1Max.nCtgS
                qTxt = qTxt & vbCrLf & "＜カテゴリ－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞"
            Next

            '==== Iniを更新
            BillingLoader.Ini.qClpCtg = qTxt

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（グループ）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv5Grp(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' ver5 version of the group step, reading TblGrp in lGrp order.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim nIdx As Int32 = 0
        Dim qTxt As String = ""
        Dim qDlm As String = ""
        Dim qCmd As String = ""
        Dim qTb As String = "TblGrp"

        With oXlb
            .Text = "グループのコンバージョン中です・・・"
            .Refresh()
        End With
        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lGrp];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb5, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nCnt = nCnt + 1
                    qTxt = qTxt & qDlm & oRdr.Item("qGrp").ToString.TrimEnd
                    qDlm = vbCrLf
                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            For nIdx = nCnt + 1 To AppConfig.o1Max.nGrpS
                qTxt = qTxt & vbCrLf & "＜グループ－" & StrConv(CStr(nIdx), VbStrConv.Wide) & "＞"
            Next

            '==== Iniを更新
            BillingLoader.Ini.qClpGrp = qTxt '==== クリップボード名称(Ini)

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function

    '========================================================================================
    '　機能：コンバージョン（マスタデータ）
    '　引数：Ｉ）書類グループデータベース先のファイルパス
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_Cnv5Mas(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, _
                                  ByVal qPthFil As String) As Boolean

        ' ver5 version of the master step, reading TblMas; only the kind-code translation differs
        ' from ver4.
        Dim bRet As Boolean = False
        Dim nCtg As Int32 = 0
        Dim nCtgMax As Int32 = 0
        Dim nKnd As Int32 = 0
        Dim nCnt As Int32 = 0
        Dim nRowS As Int32 = 0
        Dim qClp As String = ""
        Dim qCmd As String = ""
        Dim qTb As String = "TblMas"

        ReDim AppConfig.o1CnvMasAT(5000)
        nCtgMax = AppConfig.o1Max.nCtgS + 1
        ReDim AppConfig.o1CnvNorAT(nCtgMax)
        ReDim AppConfig.o1CnvNebAT(nCtgMax)
        ReDim AppConfig.o1CnvSmsAT(nCtgMax)
        ReDim AppConfig.o1CnvSmmAT(nCtgMax)
        ReDim AppConfig.o1CnvSmlAT(nCtgMax)
        ReDim AppConfig.o1CnvMmoAT(nCtgMax)

        With oXlb
            .Text = "マスタのコンバージョン中です・・・"
            .Refresh()
        End With
        Try
            qCmd = "SELECT" & _
              " * FROM " & qTb & _
              " WHERE [qIdu]='000000000001'" & _
              " ORDER BY [lKnd],[lCtg];"

            Dim oCmd As New System.Data.OleDb.OleDbCommand
            Dim oCon As New System.Data.OleDb.OleDbConnection
            Dim oRdr As System.Data.OleDb.OleDbDataReader

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, qPthFil, z2PwdMdb5, 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qCmd
                .CommandType = System.Data.CommandType.Text
                oRdr = .ExecuteReader
            End With

            With oRdr
                Do Until Not .Read
                    nKnd = CInt(oRdr.Item("lKnd"))
                    ' Compared with ver4, 208 maps to 2014, and two wide ranges replace the ver4
                    ' blocks, each with one offset. Example: 211 to 279 add 1899 and become 2110
                    ' to 2178; 281 to 289 add 1909 and become 2190 to 2198.
                    Select Case nKnd
                        Case 101
                            nKnd = 1000
                        Case 102
                            nKnd = 1001
                        Case 103
                            nKnd = 1002
                        Case 200
                            nKnd = 2000
                        Case 201
                            nKnd = 2001
                        Case 202
                            nKnd = 2003
                        Case 203
                            nKnd = 2004
                        Case 204
                            nKnd = 2005
                        Case 205
                            nKnd = 2008
                        Case 206
                            nKnd = 2009
                        Case 207
                            nKnd = 2010
                        Case 208
                            nKnd = 2014
                        Case 211 To 279
                            nKnd = 1899 + nKnd
                        Case 281 To 289
                            nKnd = 1909 + nKnd
                        Case 301 To 306
                            nKnd = 2700 + nKnd
                        Case 401 To 450
                            nKnd = 3600 + nKnd
                    End Select
                    nCtg = CInt(oRdr.Item("lCtg"))
                    nRowS = CInt(oRdr.Item("lRowS"))
                    qClp = CStr(oRdr.Item("qClp"))

                    Select Case nKnd
                        Case 3001
                            With AppConfig.o1CnvNorAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3002
                            With AppConfig.o1CnvNebAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3003
                            With AppConfig.o1CnvSmsAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3004
                            With AppConfig.o1CnvSmmAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3005
                            With AppConfig.o1CnvSmlAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case 3006
                            With AppConfig.o1CnvMmoAT(nCtg)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                        Case Else
                            '===  行データをクリップボード（文字列）に変換
                            With AppConfig.o1CnvMasAT(nKnd)
                                .nMasRowS = nRowS
                                .MasterClipboard = qClp
                            End With
                    End Select

                Loop
            End With

            oRdr.Close()
            oCmd.Dispose()

            With oCon
                .Close()
                .Dispose()
            End With

            ' Called with "ver5" at the same point in the sequence as in the ver4 step.
            ScreenRouter.ShowScreen("xxv1", "ver5")

            If Not bZzv_CnvMasNew() Then
                GoTo exitProc
            End If

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True

exitProc:
        Return bRet

    End Function
#End Region

    '========================================================================================
    '　機能：書類の更新
    '　引数：
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_CnvAaxNew(ByRef oCon As System.Data.OleDb.OleDbConnection, _
                                    ByRef oCmd As System.Data.OleDb.OleDbCommand, _
                                    ByVal qIdz As String, _
                                    ByVal nDteA() As Int32, _
                                    ByVal qAafA() As String, _
                                    ByVal qAaoA() As String, _
                                    ByVal qAamA() As String, _
                                    ByVal qClpA() As String, _
                                    ByVal qInfA() As String, _
                                    ByRef nRetCntV As Int32) As Boolean

        ' Inserts one converted document into TblAax in its own transaction, so a failed row is
        ' rolled back without touching documents already committed. A failure adds one to nRetCntV
        ' and returns False, and both callers ignore the return value.
        Dim bRet As Boolean = False

        Dim oTrn As System.Data.OleDb.OleDbTransaction = Nothing
        Dim qSql As String = ""

        Try

            With oCmd
                ' The command belongs to the caller and is reused for every row of a group, so its
                ' connection, transaction and text are set afresh on each call.
                .Connection = oCon
                oTrn = oCon.BeginTransaction
                .Transaction = oTrn

                .CommandType = System.Data.CommandType.Text

                qSql = qZzv_SetSqlAax(qIdz, _
                                      nDteA, _
                                      qAafA, _
                                      qAaoA, _
                                      qAamA, _
                                      qClpA, _
                                      qInfA)

                ' qZzv_SetSqlAax supplies the column list and the VALUES part; only the table name
                ' and the closing semicolon are added here.
                .CommandText = "INSERT INTO TblAax" & qSql & ";"
                .ExecuteNonQuery()

                oTrn.Commit()

            End With
        Catch oEx As Exception
            nRetCntV += 1
            GoTo exitProc
        End Try

        bRet = True
exitProc:
        ' Rollback sits in its own Try because oTrn is Nothing when BeginTransaction failed; any
        ' error raised there is dropped.
        Try
            If bRet = False Then
                oTrn.Rollback()
            End If
        Catch oEx As Exception
            '==== No Treatment
        End Try

        Return bRet

    End Function

    '========================================================================================
    '　機能：マスタデータ（バージョン４以降用)保存
    '　引数：
    '　戻値： True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_CnvMasNew() As Boolean

        ' Writes the staged masters to TblMas of AppStartup.FileNames(0) in one transaction. First
        ' the old rows with qIdz '1000000000000000' are deleted. Then every staged entry with
        ' nMasRowS above 0 is inserted through bZzv_CnvMasNewSve. If any insert fails, everything
        ' is rolled back, including the delete.
        Dim bRet As Boolean = False
        Dim nCnt As Int32 = 0
        Dim oTrn As System.Data.OleDb.OleDbTransaction = Nothing
        Dim oCon As New System.Data.OleDb.OleDbConnection

        Try

            Dim oCmd As New System.Data.OleDb.OleDbCommand

            '==== データベースをオープン
            If Not AccessDb.bMdb_Open(oCon, AppStartup.FileNames(0), "<MDB6_PASSWORD>", 0, "") Then
                GoTo exitProc
            End If

            With oCmd
                .Connection = oCon

                oTrn = oCon.BeginTransaction
                .Transaction = oTrn

                .CommandType = System.Data.CommandType.Text

                '==== マスタ(common)の削除
                .CommandText = "DELETE" & _
                    " FROM TblMas" & _
                    " WHERE [qIdz]='1000000000000000'" & _
                    ";"
                ' The deleted identifier matches the one qZzv_SetSqlMas writes, so a rerun
                ' replaces these rows instead of duplicating them. The two literals must stay
                ' equal.
                .ExecuteNonQuery()

                ' Kind-indexed entries are written with category 0. Every loop starts at 1, so
                ' slot 0 of the staging arrays is never written.
                For nCnt = 1 To UBound(AppConfig.o1CnvMasAT)
                    If AppConfig.o1CnvMasAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, nCnt, 0, _
                                                 AppConfig.o1CnvMasAT(nCnt).nMasRowS, AppConfig.o1CnvMasAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next
                ' Per-category entries use the kind constants from AppConfig.MasKnd, with the
                ' array index as the category.
                For nCnt = 1 To UBound(AppConfig.o1CnvNorAT)
                    If AppConfig.o1CnvNorAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, AppConfig.MasKnd.aNor, nCnt, _
                                                 AppConfig.o1CnvNorAT(nCnt).nMasRowS, AppConfig.o1CnvNorAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next
                For nCnt = 1 To UBound(AppConfig.o1CnvNebAT)
                    If AppConfig.o1CnvNebAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, AppConfig.MasKnd.aNeb, nCnt, _
                                                 AppConfig.o1CnvNebAT(nCnt).nMasRowS, AppConfig.o1CnvNebAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next
                For nCnt = 1 To UBound(AppConfig.o1CnvSmsAT)
                    If AppConfig.o1CnvSmsAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, AppConfig.MasKnd.aSms, nCnt, _
                                                 AppConfig.o1CnvSmsAT(nCnt).nMasRowS, AppConfig.o1CnvSmsAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next
                For nCnt = 1 To UBound(AppConfig.o1CnvSmmAT)
                    If AppConfig.o1CnvSmmAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, AppConfig.MasKnd.aSmm, nCnt, _
                                                 AppConfig.o1CnvSmmAT(nCnt).nMasRowS, AppConfig.o1CnvSmmAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next
                For nCnt = 1 To UBound(AppConfig.o1CnvSmlAT)
                    If AppConfig.o1CnvSmlAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, AppConfig.MasKnd.aSml, nCnt, _
                                                 AppConfig.o1CnvSmlAT(nCnt).nMasRowS, AppConfig.o1CnvSmlAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next
                For nCnt = 1 To UBound(AppConfig.o1CnvMmoAT)
                    If AppConfig.o1CnvMmoAT(nCnt).nMasRowS > 0 Then
                        If Not bZzv_CnvMasNewSve(oCmd, AppConfig.MasKnd.aMmo, nCnt, _
                                                 AppConfig.o1CnvMmoAT(nCnt).nMasRowS, AppConfig.o1CnvMmoAT(nCnt).MasterClipboard) Then
                            GoTo exitProc
                        End If
                    End If
                Next

                ' Committed only after every kind and category has been inserted, so the delete
                ' and the inserts take effect together.
                oTrn.Commit()
                .Dispose()
            End With

            FormUtilities.b0Dmy = AccessDb.bMdb_Close(oCon, 0, "")

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True
exitProc:
        ' The rollback is guarded because oTrn is still Nothing when the file could not be opened.
        If Not bRet Then
            Try
                oTrn.Rollback()
            Catch oEx As Exception
                '==== No Treatment
            End Try
            oCon.Close()
        End If
        Return bRet

    End Function

    '========================================================================================
    '　機能：マスタデータ（バージョン４以降用)保存
    '　引数：
    '　戻値：True = 成功, False = 失敗
    '　機能説明：
    '　備考：
    Private Function bZzv_CnvMasNewSve(ByRef oCmd As System.Data.OleDb.OleDbCommand, _
                                       ByVal nKnd As Int32, _
                                       ByVal nCtg As Int32, _
                                       ByVal nRowS As Int32, _
                                       ByVal qClp As String) As Boolean

        ' Writes one master entry as several TblMas rows, using the caller's command and
        ' transaction. aZzc_MasSetAry receives the row count and clipboard first; the code then
        ' reads BillingLoader.Master.qClpDivA. Division 0 is inserted with the row count, and each
        ' non-empty division from 1 to o1Max.nMasDivS is inserted with row count 0. Any failure
        ' returns False, so the caller rolls back.
        Dim bRet As Boolean = False
        Dim nDiv As Int32 = 0
        Dim qSql As String = ""

        Try
            With oCmd
                AppConfig.aZzc_MasSetAry(nRowS, qClp)

                qSql = qZzv_SetSqlMas(nKnd, nCtg, nRowS, 0, BillingLoader.Master.qClpDivA(0))
                .CommandText = "INSERT INTO TblMas" & qSql & ";"
                .ExecuteNonQuery()

                For nDiv = 1 To AppConfig.o1Max.nMasDivS
                    If BillingLoader.Master.qClpDivA(nDiv) <> "" Then
                        qSql = qZzv_SetSqlMas(nKnd, nCtg, 0, nDiv, BillingLoader.Master.qClpDivA(nDiv))
                        .CommandText = "INSERT INTO TblMas" & qSql & ";"
                        .ExecuteNonQuery()
                    End If
                Next

            End With

        Catch oEx As Exception
            GoTo exitProc
        End Try

        bRet = True
exitProc:
        Return bRet

    End Function

    ''' <summary>
    ''' Shows a save message on the label, saves the ini settings, then calls AppConfig.aZzc_ClpDiv.
    ''' The result of SaveFile is not checked, so the function returns True whenever it completes.
    ''' </summary>
    Private Function bZzv_Sve(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel) As Boolean

        Dim bRet As Boolean = False

        With oXlb
            .Text = "保存中です・・・"
            .Refresh()
        End With

        FormUtilities.b0Dmy = BillingLoader.SaveFile("ini", "")
        AppConfig.aZzc_ClpDiv()
        bRet = True

        Return bRet

    End Function

#End Region

#Region "クエリ"

    '========================================================================================
    '　機能：日付クリップボード→表
    '　引数：
    '　戻値：クリップボード文字列
    '　機能説明：
    '　備考：
    Private Function qZzv_Aao2(ByVal qClpMit As String, _
                               ByVal qClpUke As String, _
                               ByVal qClpNou As String, _
                               ByVal qClpSei As String, _
                               ByVal qClpRyo As String, _
                               ByVal qClpTyu As String, _
                               ByVal qClpZyu As String, _
                               ByVal qClpSon As String, _
                               ByRef nRetDteA() As Int32) As String

        ' Merges nine date clipboards, in argument order, into one table of 10 lines and 9
        ' tab-separated columns. The value n_Dte gives for each source's first row is stored in
        ' nRetDteA at the same position. An empty source gives an empty column and leaves its
        ' nRetDteA slot unchanged. The eighth column is always empty, so nRetDteA(8) is never set
        ' here.
        Dim nMax As Int32
        Dim nC As Int32 = 0
        Dim nCnt As Int32 = 0
        Dim nR As Int32 = 0
        Dim qClp As String = ""
        Dim qRet As String = ""
        Dim qRows() As String
        Dim qRets() As String
        Dim qDlm As String = ""

        nMax = 10
        ' Index 0 is unused. The spare slot 11 holds an eleventh source row, which is never
        ' output; a source with twelve or more rows throws.
        ReDim qRets(nMax + 1)

        For nR = 1 To 9
            Select Case nR
                Case 1
                    qClp = qClpMit
                Case 2
                    qClp = qClpUke
                Case 3
                    qClp = qClpNou
                Case 4
                    qClp = qClpSei
                Case 5
                    qClp = qClpRyo
                Case 6
                    qClp = qClpTyu
                Case 7
                    qClp = qClpZyu
                Case 8
                    qClp = ""   '#####2012.02.15 過去帳削除のため
                Case 9
                    qClp = qClpSon
            End Select

            If qClp <> "" Then
                ' qRows is reset before each split, so rows from the previous source cannot
                ' remain.
                ReDim qRows(0)
                FormUtilities.a_ClpAryRow(qClp, nCnt, qRows)
                For nC = 1 To nCnt
                    qRets(nC) &= qDlm & qRows(nC)
                Next

                For nC = nCnt + 1 To nMax
                    qRets(nC) &= qDlm & ""
                Next

                ' The source's first row is read as the date for this column.
                nRetDteA(nR) = FormUtilities.n_Dte(qRows(1))
            Else
                For nC = 1 To nMax
                    qRets(nC) &= qDlm & ""
                Next
            End If

            ' From the second column on, every cell is preceded by a tab.
            qDlm = vbTab

        Next nR

        ' Lines are joined with vbCrLf, and the last line also ends with one.
        For nR = 1 To nMax
            qRet = qRet & qRets(nR) & vbCrLf
        Next nR

        Return qRet

    End Function

    '========================================================================================
    '　機能：SQL文のための最初の方に[クエリー]
    '　引数：
    '　戻値：クエリー
    '　機能説明：
    '　備考：
    Private Function qZzv_SetSqlAax(ByVal qIdz As String, _
                                    ByVal nDteA() As Int32, _
                                    ByVal qAafA() As String, _
                                    ByVal qAaoA() As String, _
                                    ByVal qAamA() As String, _
                                    ByVal qClpA() As String, _
                                    ByVal qInfA() As String) As String

        ' Builds the column list and VALUES part of the TblAax insert from the mapped arrays.
        ' First it assembles qRcd, a tab-separated summary record stored in qClpAas. Then it pairs
        ' every column with its value. Text values go between single quotes as they are, and
        ' numeric and Boolean values go unquoted, so the arrays must already hold SQL-ready text.
        Dim nCntV As Int32 = 0
        Dim nCntT As Int32 = 0
        Dim qRcd As String = ""
        Dim qRet As String = ""
        Dim qSqlCol As String = ""
        Dim qSqlVlu As String = ""

        ' Record fields are numbered 3 to 23. Each is followed by a tab, including the last, and
        ' fields 20 to 22 are empty.
        For nCnt As Int32 = 3 To 23
            Select Case nCnt
                Case 3 To 6
                    qRcd = qRcd & qAafA(nCnt - 2)
                Case 7
                    ' Fields 7 and 8 are texts from AppStartup.MarkTexts, chosen by the settings
                    ' held in slots 18 and 19.
                    qRcd = qRcd & AppStartup.MarkTexts(FormUtilities.n_Cchg(qAafA(18)))
                Case 8
                    qRcd = qRcd & AppStartup.MarkTexts(FormUtilities.n_Cchg(qAafA(19)))
                Case 9
                    qRcd = qRcd & qAaoA(1)
                Case 10, 11, 12
                    ' Fields 10 to 12 take slots 6 to 8 and skip the address slots 2 to 5.
                    qRcd = qRcd & qAaoA(nCnt - 4)
                Case 13
                    '==== 日付１
                    qRcd = qRcd & FormUtilities.q_Dte(nDteA(1), False, 11)
                Case 14
                    '==== 日付４
                    qRcd = qRcd & FormUtilities.q_Dte(nDteA(4), False, 11)
                Case 15
                    '==== ページ数
                    qRcd = qRcd & qInfA(11)
                Case 16
                    '==== 金額(税込）
                    qRcd = qRcd & Format(FormUtilities.j_Cchg(qInfA(1)), "###,###,###,###,##0")
                Case 17
                    '==== 金額(非課税）
                    qRcd = qRcd & Format(FormUtilities.j_Cchg(qInfA(2)), "###,###,###,###,##0")
                Case 18
                    '==== 金額(消費税）
                    qRcd = qRcd & Format(FormUtilities.j_Cchg(qInfA(3)), "###,###,###,###,##0")
                Case 19
                    '==== 更新年月日
                    qRcd = qRcd & FormUtilities.q_Dte(FormUtilities.n_Cchg(qInfA(21)), False, 11)
                Case 23
                    '==== 識別子
                    qRcd = qRcd & qIdz
                Case Else '＝＝＝＝ クリップボード
                    qRcd = qRcd & ""
            End Select
            qRcd = qRcd & vbTab
        Next nCnt

        qSqlCol = "[qIdz]"
        qSqlVlu = "'" & qIdz & "'"                     '==== 識別子
        qSqlCol = qSqlCol & ",[nAamPgeS]"
        qSqlVlu = qSqlVlu & "," & qInfA(11)            '==== ページ数

        qSqlCol = qSqlCol & ",[jSumInc]"
        qSqlVlu = qSqlVlu & "," & qInfA(1)             '==== 金額(税込）
        qSqlCol = qSqlCol & ",[jSumNon]"
        qSqlVlu = qSqlVlu & "," & qInfA(2)             '==== 金額(非課税）
        qSqlCol = qSqlCol & ",[jSumTax]"
        qSqlVlu = qSqlVlu & "," & qInfA(3)             '==== 金額(消費税）
        qSqlCol = qSqlCol & ",[jSumFra]"
        ' jSumFra receives the same tax-included amount as jSumInc.
        qSqlVlu = qSqlVlu & "," & qInfA(1)             '==== 金額(端数なし)

        qSqlCol = qSqlCol & ",[qClpAas]"
        ' The whole tab record is written as one quoted value.
        qSqlVlu = qSqlVlu & ",'" & qRcd & "'"          '==== 書類の表
        qSqlCol = qSqlCol & ",[qAasX]"
        qSqlVlu = qSqlVlu & ",''"

        qSqlCol = qSqlCol & ",[qAnken]"
        qSqlVlu = qSqlVlu & ",'" & qAafA(1) & "'"      '==== 案件
        qSqlCol = qSqlCol & ",[qOboe1]"
        qSqlVlu = qSqlVlu & ",'" & qAafA(2) & "'"      '==== 覚え書き１
        qSqlCol = qSqlCol & ",[qOboe2]"
        qSqlVlu = qSqlVlu & ",'" & qAafA(3) & "'"      '==== 覚え書き２
        qSqlCol = qSqlCol & ",[qBilId]"
        qSqlVlu = qSqlVlu & ",'" & qAafA(4) & "'"      '==== 請求先内部ＩＤ
        qSqlCol = qSqlCol & ",[bChkEra]"
        ' Flags hold "True" or "False" from CStr and are written unquoted.
        qSqlVlu = qSqlVlu & "," & qAafA(5)             '==== 和暦表示する
        qSqlCol = qSqlCol & ",[nCboTaxKnd]"
        ' Slot 6, from the first lTaxKnd mapping, goes to nCboTaxKnd; slot 7, from the second,
        ' goes to nCboTaxFra.
        qSqlVlu = qSqlVlu & "," & qAafA(6)
        qSqlCol = qSqlCol & ",[nCboTaxFra]"
        qSqlVlu = qSqlVlu & "," & qAafA(7)
        qSqlCol = qSqlCol & ",[dRteTax]"
        qSqlVlu = qSqlVlu & "," & qAafA(8)             '==== 消費税率
        qSqlCol = qSqlCol & ",[nCboFraKnd]"
        qSqlVlu = qSqlVlu & "," & qAafA(9)             '==== 端数処理
        qSqlCol = qSqlCol & ",[nCboFraMny]"
        qSqlVlu = qSqlVlu & "," & qAafA(10)             '==== 単位

        qSqlCol = qSqlCol & ",[nSelPrf]"
        qSqlVlu = qSqlVlu & "," & qAafA(11)            '==== プロファイル
        qSqlCol = qSqlCol & ",[bChkSirCop]"
        qSqlVlu = qSqlVlu & "," & qAafA(12)            '==== 社名コピー
        qSqlCol = qSqlCol & ",[nSelCop]"
        qSqlVlu = qSqlVlu & "," & qAafA(13)            '==== コピー選択
        qSqlCol = qSqlCol & ",[nAamRowS]"
        qSqlVlu = qSqlVlu & "," & qAafA(14)            '==== 最終行
        qSqlCol = qSqlCol & ",[nAamAddS]"
        qSqlVlu = qSqlVlu & "," & qAafA(15)            '==== 追加行数
        qSqlCol = qSqlCol & ",[bChkNebGen]"
        qSqlVlu = qSqlVlu & "," & qAafA(16)            '==== 値引きを一般と併記する
        qSqlCol = qSqlCol & ",[bChkNebAra]"
        qSqlVlu = qSqlVlu & "," & qAafA(17)            '==== 値引きを荒利と併記する
        qSqlCol = qSqlCol & ",[nCboRsl]"
        qSqlVlu = qSqlVlu & "," & qAafA(18)
        qSqlCol = qSqlCol & ",[nCboInn]"
        qSqlVlu = qSqlVlu & "," & qAafA(19)            '==== 内部使用区分

        qSqlCol = qSqlCol & ",[qClpAaf2]"
        qSqlVlu = qSqlVlu & ",'" & qClpA(2) & "'"      '==== Ａａｆ２
        qSqlCol = qSqlCol & ",[qAafX]"
        qSqlVlu = qSqlVlu & ",''"

        qSqlCol = qSqlCol & ",[qNbr]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(1) & "'"
        qSqlCol = qSqlCol & ",[qZip]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(2) & "'"      '==== 郵便番号
        qSqlCol = qSqlCol & ",[qAdr1]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(3) & "'"      '==== 住所１
        qSqlCol = qSqlCol & ",[qAdr2]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(4) & "'"      '==== 住所２
        qSqlCol = qSqlCol & ",[qAdr3]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(5) & "'"      '==== 住所３
        qSqlCol = qSqlCol & ",[qNme1]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(6) & "'"      '==== 氏名１
        qSqlCol = qSqlCol & ",[qNme2]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(7) & "'"      '==== 氏名２
        qSqlCol = qSqlCol & ",[qNme3]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(8) & "'"      '==== 氏名３
        qSqlCol = qSqlCol & ",[qTel]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(9) & "'"      '==== 電話
        qSqlCol = qSqlCol & ",[qMal]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(10) & "'"     '==== Email
        qSqlCol = qSqlCol & ",[qUrl]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(11) & "'"     '==== URL
        qSqlCol = qSqlCol & ",[qOboeAao]"
        qSqlVlu = qSqlVlu & ",'" & qAaoA(12) & "'"

        ' Nine date columns take nDteA(1) to nDteA(9) as plain integers. A date that was never
        ' set, including slot 8, is written as 0.
        qSqlCol = qSqlCol & ",[nDteAaoMit]"
        qSqlVlu = qSqlVlu & "," & nDteA(1).ToString    '==== 日付１　見積
        qSqlCol = qSqlCol & ",[nDteAaoUke]"
        qSqlVlu = qSqlVlu & "," & nDteA(2).ToString    '==== 日付２　受注
        qSqlCol = qSqlCol & ",[nDteAaoNou]"
        qSqlVlu = qSqlVlu & "," & nDteA(3).ToString    '==== 日付３　納品
        qSqlCol = qSqlCol & ",[nDteAaoSei]"
        qSqlVlu = qSqlVlu & "," & nDteA(4).ToString    '==== 日付４　請求
        qSqlCol = qSqlCol & ",[nDteAaoRyo]"
        qSqlVlu = qSqlVlu & "," & nDteA(5).ToString    '==== 日付５
        qSqlCol = qSqlCol & ",[nDteAaoTyu]"
        qSqlVlu = qSqlVlu & "," & nDteA(6).ToString    '==== 日付６
        qSqlCol = qSqlCol & ",[nDteAaoZyu]"
        qSqlVlu = qSqlVlu & "," & nDteA(7).ToString    '==== 日付７
        qSqlCol = qSqlCol & ",[nDteAaoKen]"
        qSqlVlu = qSqlVlu & "," & nDteA(8).ToString    '==== 日付８
        qSqlCol = qSqlCol & ",[nDteAaoSta]"
        qSqlVlu = qSqlVlu & "," & nDteA(9).ToString    '==== 日付９

        qSqlCol = qSqlCol & ",[qClpAao2]"
        qSqlVlu = qSqlVlu & ",'" & qClpA(3) & "'"      '==== Ａａｏ２
        qSqlCol = qSqlCol & ",[qAaoX]"
        qSqlVlu = qSqlVlu & ",''"

        ' The stored row count for the Aam clipboards is derived from the Prp clipboard with
        ' n_ClpRowS, not taken from the source.
        nCntV = FormUtilities.n_ClpRowS(qAamA(2))
        qSqlCol = qSqlCol & ",[nClpAamRowS]"
        qSqlVlu = qSqlVlu & "," & nCntV.ToString()    '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamPrp]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(2) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamHin1]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(3) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamHin2]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(4) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamSuu1]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(5) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamTni1]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(6) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamTnk]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(7) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamKin]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(8) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamTek]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(9) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamSuu2]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(10) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamTni2]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(11) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamOboe]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(12) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamTax1]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(13) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamTax2]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(14) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamHyo]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(15) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamGenTnk]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(16) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamGenKin]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(17) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamAraTnk]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(18) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamAraKin]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(19) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamAraRte]"
        qSqlVlu = qSqlVlu & ",'" & qAamA(20) & "'"     '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamExt1]"
        qSqlVlu = qSqlVlu & ",''"                      '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamExt2]"
        qSqlVlu = qSqlVlu & ",''"                      '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qClpAamExt3]"
        qSqlVlu = qSqlVlu & ",''"                      '==== クリップボードＡａｍ
        qSqlCol = qSqlCol & ",[qAamX]"
        qSqlVlu = qSqlVlu & ",''"                      '==== クリップボードＡａｍ

        ' The Aar row count is likewise derived from the clipboard text itself.
        nCntT = FormUtilities.n_ClpRowS(qClpA(5))
        qSqlCol = qSqlCol & ",[nClpAarRowS]"
        qSqlVlu = qSqlVlu & "," & nCntT.ToString()    '==== クリップボードＡａｒ
        qSqlCol = qSqlCol & ",[qClpAar]"
        qSqlVlu = qSqlVlu & ",'" & qClpA(5) & "'"     '==== クリップボードＡａｒ
        qSqlCol = qSqlCol & ",[qAarX]"
        qSqlVlu = qSqlVlu & ",''"                     '==== クリップボードＡａｒ

        qSqlCol = qSqlCol & ",[qExt]"
        qSqlVlu = qSqlVlu & ",''"

        qSqlCol = qSqlCol & ",[qExtX]"
        qSqlVlu = qSqlVlu & ",''"

        qSqlCol = qSqlCol & ",[nUpdDte]"
        ' Update date and time are taken at the moment of the insert, from n_Dte and n_Tme with
        ' "now", not from the source's update date.
        qSqlVlu = qSqlVlu & "," & FormUtilities.n_Dte("now").ToString

        qSqlCol = qSqlCol & ",[nUpdTme]"
        qSqlVlu = qSqlVlu & "," & FormUtilities.n_Tme("now").ToString

        ' Starts with a space so the caller can append it straight after the table name.
        qRet = " (" & qSqlCol & ") VALUES (" & qSqlVlu & ")"

        Return qRet

    End Function

    '========================================================================================
    '　機能：マスタテーブルのためのSQL文のための最初の方に[クエリー]
    '　引数：
    '　戻値：クエリー
    '　機能説明：
    '　備考：
    Private Function qZzv_SetSqlMas(ByVal nKnd As Int32, _
                                    ByVal nCtg As Int32, _
                                    ByVal nRowS As Int32, _
                                    ByVal nMasDivSs As Int32, _
                                    ByVal qClpDiv As String) As String

        ' Builds the column list and VALUES part for one TblMas row; the caller prefixes the table
        ' name. The identifier is fixed, which lets bZzv_CnvMasNew remove all earlier converted
        ' rows with one statement.
        Dim qRet As String = ""
        Dim qFld As String = ""
        Dim qVal As String = ""

        qFld = "[qIdz]"
        qVal = "'1000000000000000'"

        qFld = qFld & ",[nKnd]"
        qVal = qVal & "," & nKnd.ToString

        qFld = qFld & ",[nCtg]"
        qVal = qVal & "," & nCtg.ToString

        qFld = qFld & ",[nRowS]"
        qVal = qVal & "," & nRowS.ToString

        qFld = qFld & ",[nMasDivSs]"
        qVal = qVal & "," & nMasDivSs.ToString

        qFld = qFld & ",[qClpDiv]"
        ' Only the division text passes through q_RplApo and is quoted; the numeric values go in
        ' unquoted.
        qVal = qVal & ",'" & FormUtilities.q_RplApo(qClpDiv) & "'"

        qFld = qFld & ",[qExt]"
        qVal = qVal & ",''"

        qFld = qFld & ",[qExtX]"
        qVal = qVal & ",''"

        qFld = qFld & ",[nUpdDte]"
        qVal = qVal & "," & FormUtilities.n_Dte("now").ToString

        qFld = qFld & ",[nUpdTme]"
        qVal = qVal & "," & FormUtilities.n_Tme("now").ToString

        ' No leading space is added, so the caller's "INSERT INTO TblMas" runs straight into the
        ' opening parenthesis.
        qRet = "(" & qFld & ") VALUES (" & qVal & ")"

        Return qRet

    End Function

#End Region

End Module
