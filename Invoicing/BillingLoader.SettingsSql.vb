' Builds the column-and-value part of SQL INSERT statements, one builder per record kind, plus the
' comma-separated ORDER BY list used to sort records. Each builder reads module-level state
' (Header, Ini, Master, PersonState or AppConfig.Password), so that state must be filled before
' the call. Each builder returns only "(columns) VALUES (values)", and the caller adds INSERT INTO
' and the table name. All builders put the same fixed qIdz literal first and empty strings in qExt
' and qExtX. They also fill nUpdDte and nUpdTme from n_Dte and n_Tme called with "now".
' qZzf_SrtStr turns the three sort-key and direction choices held in Local into bracketed columns
' with ASC or DESC.
Option Strict Off
Option Explicit On

Partial Module BillingLoader

#Region "定数"

#End Region

    ''' <summary>
    ''' Maps each Header field to a column of the same name. qCol and qVal grow in lockstep, so a
    ''' column that is added, removed or moved must change on both lines at the same position, or
    ''' the value count and order stop matching the column list. Fields starting with q go through
    ''' q_RplApo and are wrapped in single quotes. The b and n fields are appended without quotes
    ''' through ToString.
    ''' </summary>
    Private Function qZzf_SetSqlHed() As String
        Dim qSql As String = ""
        Dim qCol As String = ""
        Dim qVal As String = ""
        qCol = "[qIdz]"
        ' Every builder in this module writes this same fixed literal into qIdz; nothing in the
        ' shown code varies it.
        qVal = "'1000000000000000'"
        qCol &= ",[bAaoNbrIme]"
        qVal &= "," & Header.bAaoNbrIme.ToString
        qCol &= ",[bAaoZipIme]"
        qVal &= "," & Header.bAaoZipIme.ToString
        qCol &= ",[bAaoTelIme]"
        qVal &= "," & Header.bAaoTelIme.ToString
        qCol &= ",[qAamPrp]"
        qVal &= ",'" & q_RplApo(Header.qAamPrp) & "'"
        qCol &= ",[qAamHin1]"
        qVal &= ",'" & q_RplApo(Header.qAamHin1) & "'"
        qCol &= ",[bAamHin1Ime]"
        qVal &= "," & Header.bAamHin1Ime.ToString
        qCol &= ",[bAamHin2Use]"
        qVal &= "," & Header.bAamHin2Use.ToString
        qCol &= ",[qAamHin2]"
        qVal &= ",'" & q_RplApo(Header.qAamHin2) & "'"
        qCol &= ",[bAamHin2Ime]"
        qVal &= "," & Header.bAamHin2Ime.ToString
        qCol &= ",[qAamSuu1]"
        qVal &= ",'" & q_RplApo(Header.qAamSuu1) & "'"
        qCol &= ",[nAamSuu1Kta]"
        ' Unquoted values go straight into the SQL text, so whatever ToString produces for them
        ' must be a valid literal for the target column.
        qVal &= "," & Header.nAamSuu1Kta.ToString
        qCol &= ",[bAamSuu1Cma]"
        qVal &= "," & Header.bAamSuu1Cma.ToString
        qCol &= ",[bAamTni1Use]"
        qVal &= "," & Header.bAamTni1Use.ToString
        qCol &= ",[qAamTni1]"
        qVal &= ",'" & q_RplApo(Header.qAamTni1) & "'"
        qCol &= ",[bAamTni1Ime]"
        qVal &= "," & Header.bAamTni1Ime.ToString
        qCol &= ",[qAamTnk]"
        qVal &= ",'" & q_RplApo(Header.qAamTnk) & "'"
        qCol &= ",[nAamTnkKta]"
        qVal &= "," & Header.nAamTnkKta.ToString
        qCol &= ",[bAamTnkCma]"
        qVal &= "," & Header.bAamTnkCma.ToString
        qCol &= ",[qAamKin]"
        qVal &= ",'" & q_RplApo(Header.qAamKin) & "'"
        qCol &= ",[nAamKinKta]"
        qVal &= "," & Header.nAamKinKta.ToString
        qCol &= ",[bAamKinCma]"
        qVal &= "," & Header.bAamKinCma.ToString
        qCol &= ",[bAamTekUse]"
        qVal &= "," & Header.bAamTekUse.ToString
        qCol &= ",[qAamTek]"
        qVal &= ",'" & q_RplApo(Header.qAamTek) & "'"
        qCol &= ",[bAamTekIme]"
        qVal &= "," & Header.bAamTekIme.ToString
        qCol &= ",[bAamSuu2Use]"
        qVal &= "," & Header.bAamSuu2Use.ToString
        qCol &= ",[qAamSuu2]"
        qVal &= ",'" & q_RplApo(Header.qAamSuu2) & "'"
        qCol &= ",[nAamSuu2Kta]"
        qVal &= "," & Header.nAamSuu2Kta.ToString
        qCol &= ",[bAamSuu2Cma]"
        qVal &= "," & Header.bAamSuu2Cma.ToString
        qCol &= ",[bAamTni2Use]"
        qVal &= "," & Header.bAamTni2Use.ToString
        qCol &= ",[qAamTni2]"
        qVal &= ",'" & q_RplApo(Header.qAamTni2) & "'"
        qCol &= ",[bAamTni2Ime]"
        qVal &= "," & Header.bAamTni2Ime.ToString
        qCol &= ",[bAamOboeUse]"
        qVal &= "," & Header.bAamOboeUse.ToString
        qCol &= ",[qAamOboe]"
        qVal &= ",'" & q_RplApo(Header.qAamOboe) & "'"
        qCol &= ",[bAamOboeIme]"
        qVal &= "," & Header.bAamOboeIme.ToString
        qCol &= ",[bAamTax1Use]"
        qVal &= "," & Header.bAamTax1Use.ToString
        qCol &= ",[qAamTax1]"
        qVal &= ",'" & q_RplApo(Header.qAamTax1) & "'"
        qCol &= ",[qAamTax2]"
        qVal &= ",'" & q_RplApo(Header.qAamTax2) & "'"
        qCol &= ",[nAamTax2Kta]"
        qVal &= "," & Header.nAamTax2Kta.ToString
        qCol &= ",[bAamTax2Cma]"
        qVal &= "," & Header.bAamTax2Cma.ToString
        qCol &= ",[bAamHyoUse]"
        qVal &= "," & Header.bAamHyoUse.ToString
        qCol &= ",[qAamHyo]"
        qVal &= ",'" & q_RplApo(Header.qAamHyo) & "'"
        qCol &= ",[nAamHyoKta]"
        qVal &= "," & Header.nAamHyoKta.ToString
        qCol &= ",[bAamHyoCma]"
        qVal &= "," & Header.bAamHyoCma.ToString
        qCol &= ",[bAamGenTUse]"
        qVal &= "," & Header.bAamGenTUse.ToString
        qCol &= ",[qAamGenT]"
        qVal &= ",'" & q_RplApo(Header.qAamGenT) & "'"
        qCol &= ",[nAamGenTKta]"
        qVal &= "," & Header.nAamGenTKta.ToString
        qCol &= ",[bAamGenTCma]"
        qVal &= "," & Header.bAamGenTCma.ToString
        qCol &= ",[bAamGenKUse]"
        qVal &= "," & Header.bAamGenKUse.ToString
        qCol &= ",[qAamGenK]"
        qVal &= ",'" & q_RplApo(Header.qAamGenK) & "'"
        qCol &= ",[nAamGenKKta]"
        qVal &= "," & Header.nAamGenKKta.ToString
        qCol &= ",[bAamGenKCma]"
        qVal &= "," & Header.bAamGenKCma.ToString
        qCol &= ",[bAamAraTUse]"
        qVal &= "," & Header.bAamAraTUse.ToString
        qCol &= ",[qAamAraT]"
        qVal &= ",'" & q_RplApo(Header.qAamAraT) & "'"
        qCol &= ",[nAamAraTKta]"
        qVal &= "," & Header.nAamAraTKta.ToString
        qCol &= ",[bAamAraTCma]"
        qVal &= "," & Header.bAamAraTCma.ToString
        qCol &= ",[bAamAraKUse]"
        qVal &= "," & Header.bAamAraKUse.ToString
        qCol &= ",[qAamAraK]"
        qVal &= ",'" & q_RplApo(Header.qAamAraK) & "'"
        qCol &= ",[nAamAraKKta]"
        qVal &= "," & Header.nAamAraKKta.ToString
        qCol &= ",[bAamAraKCma]"
        qVal &= "," & Header.bAamAraKCma.ToString
        qCol &= ",[bAamAraRUse]"
        qVal &= "," & Header.bAamAraRUse.ToString
        qCol &= ",[qAamAraR]"
        qVal &= ",'" & q_RplApo(Header.qAamAraR) & "'"
        qCol &= ",[nAamAraRKta]"
        qVal &= "," & Header.nAamAraRKta.ToString
        qCol &= ",[bAamAraRCma]"
        qVal &= "," & Header.bAamAraRCma.ToString
        qCol &= ",[qClp]"
        qVal &= ",'" & q_RplApo(Header.qClp) & "'"
        qCol &= ",[qExt]"
        ' qExt and qExtX get no data from Header and are always written as empty quoted strings.
        qVal &= ",''"
        qCol &= ",[qExtX]"
        qVal &= ",''"
        qCol &= ",[nUpdDte]"
        ' The date and time come from two separate calls. They are taken when this string is
        ' built, not when the statement is executed.
        qVal &= "," & n_Dte("now").ToString
        qCol &= ",[nUpdTme]"
        qVal &= "," & n_Tme("now").ToString
        ' The result looks like ([qIdz],[bAaoNbrIme],...) VALUES ('1000000000000000',...). The
        ' value count equals the column count only while the pairs above stay aligned.
        qSql = "(" & qCol & ") VALUES (" & qVal & ")"

        Return qSql
    End Function

    ''' <summary>
    ''' Follows the same pairing pattern as the Header builder, applied to Ini. Apart from dRteZap,
    ''' every value is text, passed through q_RplApo and quoted.
    ''' </summary>
    Private Function qZzf_SetSqlIni() As String
        Dim qSql As String = ""
        Dim qCol As String = ""
        Dim qVal As String = ""
        qCol = "[qIdz]"
        qVal = "'1000000000000000'"
        qCol &= ",[qClpGrp]"
        qVal &= ",'" & q_RplApo(Ini.qClpGrp) & "'"
        qCol &= ",[qClpCop]"
        qVal &= ",'" & q_RplApo(Ini.qClpCop) & "'"
        qCol &= ",[qClpBun]"
        qVal &= ",'" & q_RplApo(Ini.qClpBun) & "'"
        qCol &= ",[qPrpNor]"
        qVal &= ",'" & q_RplApo(Ini.qPrpNor) & "'"
        qCol &= ",[qPrpNeb]"
        qVal &= ",'" & q_RplApo(Ini.qPrpNeb) & "'"
        qCol &= ",[qPrpSumS]"
        qVal &= ",'" & q_RplApo(Ini.qPrpSumS) & "'"
        qCol &= ",[qPrpSumM]"
        qVal &= ",'" & q_RplApo(Ini.qPrpSumM) & "'"
        qCol &= ",[qPrpSumL]"
        qVal &= ",'" & q_RplApo(Ini.qPrpSumL) & "'"
        qCol &= ",[qPrpMmo]"
        qVal &= ",'" & q_RplApo(Ini.qPrpMmo) & "'"
        qCol &= ",[qPrpZap]"
        qVal &= ",'" & q_RplApo(Ini.qPrpZap) & "'"
        qCol &= ",[qPrpKil]"
        qVal &= ",'" & q_RplApo(Ini.qPrpKil) & "'"
        qCol &= ",[dRteZap]"
        ' ToString uses the invariant culture, because where the decimal separator is a comma this
        ' value would break the comma-separated list.
        qVal &= "," & Ini.dRteZap.ToString(System.Globalization.CultureInfo.InvariantCulture)
        qCol &= ",[qClpCtg]"
        qVal &= ",'" & q_RplApo(Ini.qClpCtg) & "'"
        qCol &= ",[qExt]"
        qVal &= ",''"
        qCol &= ",[qExtX]"
        qVal &= ",''"
        qCol &= ",[nUpdDte]"
        qVal &= "," & n_Dte("now").ToString
        qCol &= ",[nUpdTme]"
        qVal &= "," & n_Tme("now").ToString
        qSql = "(" & qCol & ") VALUES (" & qVal & ")"

        Return qSql
    End Function

    ''' <summary>
    ''' Unlike the other builders, three values come from the arguments rather than shared state.
    ''' nRowS and nMasDivSs are written unquoted, and qClpDiv is quoted after q_RplApo. Only nKnd
    ''' and nCtg are read from Master, so one Master state can yield several rows that differ only
    ''' in these arguments.
    ''' </summary>
    Private Function qZzf_SetSqlMas(ByVal nRowS As Integer, ByVal nMasDivSs As Integer, ByVal qClpDiv As String) As String
        Dim qSql As String = ""
        Dim qCol As String = ""
        Dim qVal As String = ""
        qCol = "[qIdz]"
        qVal = "'1000000000000000'"
        qCol &= ",[nKnd]"
        ' nKnd and nCtg are not quoted, so their ToString text must be a number the column
        ' accepts.
        qVal &= "," & Master.nKnd.ToString
        qCol &= ",[nCtg]"
        qVal &= "," & Master.nCtg.ToString
        qCol &= ",[nRowS]"
        qVal &= "," & nRowS.ToString
        qCol &= ",[nMasDivSs]"
        qVal &= "," & nMasDivSs.ToString
        qCol &= ",[qClpDiv]"
        qVal &= ",'" & q_RplApo(qClpDiv) & "'"
        qCol &= ",[qExt]"
        qVal &= ",''"
        qCol &= ",[qExtX]"
        qVal &= ",''"
        qCol &= ",[nUpdDte]"
        qVal &= "," & n_Dte("now").ToString
        qCol &= ",[nUpdTme]"
        qVal &= "," & n_Tme("now").ToString
        qSql = "(" & qCol & ") VALUES (" & qVal & ")"

        Return qSql
    End Function

    ''' <summary>
    ''' Writes the twenty numbered qNme and twenty numbered qClp fields of PersonState, from 01 to
    ''' 20, followed by the Iti, Zik and Bil pairs. Every one is quoted text after q_RplApo, so the
    ''' column and value order here must match the loop-free listing exactly.
    ''' </summary>
    Private Function qZzf_SetSqlPrs() As String
        Dim qSql As String = ""
        Dim qCol As String = ""
        Dim qVal As String = ""
        qCol = "[qIdz]"
        qVal = "'1000000000000000'"
        qCol &= ",[qNme01]"
        qVal &= ",'" & q_RplApo(PersonState.qNme01) & "'"
        qCol &= ",[qNme02]"
        qVal &= ",'" & q_RplApo(PersonState.qNme02) & "'"
        qCol &= ",[qNme03]"
        qVal &= ",'" & q_RplApo(PersonState.qNme03) & "'"
        qCol &= ",[qNme04]"
        qVal &= ",'" & q_RplApo(PersonState.qNme04) & "'"
        qCol &= ",[qNme05]"
        qVal &= ",'" & q_RplApo(PersonState.qNme05) & "'"
        qCol &= ",[qNme06]"
        qVal &= ",'" & q_RplApo(PersonState.qNme06) & "'"
        qCol &= ",[qNme07]"
        qVal &= ",'" & q_RplApo(PersonState.qNme07) & "'"
        qCol &= ",[qNme08]"
        qVal &= ",'" & q_RplApo(PersonState.qNme08) & "'"
        qCol &= ",[qNme09]"
        qVal &= ",'" & q_RplApo(PersonState.qNme09) & "'"
        qCol &= ",[qNme10]"
        qVal &= ",'" & q_RplApo(PersonState.qNme10) & "'"
        qCol &= ",[qNme11]"
        qVal &= ",'" & q_RplApo(PersonState.qNme11) & "'"
        qCol &= ",[qNme12]"
        qVal &= ",'" & q_RplApo(PersonState.qNme12) & "'"
        qCol &= ",[qNme13]"
        qVal &= ",'" & q_RplApo(PersonState.qNme13) & "'"
        qCol &= ",[qNme14]"
        qVal &= ",'" & q_RplApo(PersonState.qNme14) & "'"
        qCol &= ",[qNme15]"
        qVal &= ",'" & q_RplApo(PersonState.qNme15) & "'"
        qCol &= ",[qNme16]"
        qVal &= ",'" & q_RplApo(PersonState.qNme16) & "'"
        qCol &= ",[qNme17]"
        qVal &= ",'" & q_RplApo(PersonState.qNme17) & "'"
        qCol &= ",[qNme18]"
        qVal &= ",'" & q_RplApo(PersonState.qNme18) & "'"
        qCol &= ",[qNme19]"
        qVal &= ",'" & q_RplApo(PersonState.qNme19) & "'"
        qCol &= ",[qNme20]"
        qVal &= ",'" & q_RplApo(PersonState.qNme20) & "'"
        qCol &= ",[qClp01]"
        qVal &= ",'" & q_RplApo(PersonState.qClp01) & "'"
        qCol &= ",[qClp02]"
        qVal &= ",'" & q_RplApo(PersonState.qClp02) & "'"
        qCol &= ",[qClp03]"
        qVal &= ",'" & q_RplApo(PersonState.qClp03) & "'"
        qCol &= ",[qClp04]"
        qVal &= ",'" & q_RplApo(PersonState.qClp04) & "'"
        qCol &= ",[qClp05]"
        qVal &= ",'" & q_RplApo(PersonState.qClp05) & "'"
        qCol &= ",[qClp06]"
        qVal &= ",'" & q_RplApo(PersonState.qClp06) & "'"
        qCol &= ",[qClp07]"
        qVal &= ",'" & q_RplApo(PersonState.qClp07) & "'"
        qCol &= ",[qClp08]"
        qVal &= ",'" & q_RplApo(PersonState.qClp08) & "'"
        qCol &= ",[qClp09]"
        qVal &= ",'" & q_RplApo(PersonState.qClp09) & "'"
        qCol &= ",[qClp10]"
        qVal &= ",'" & q_RplApo(PersonState.qClp10) & "'"
        qCol &= ",[qClp11]"
        qVal &= ",'" & q_RplApo(PersonState.qClp11) & "'"
        qCol &= ",[qClp12]"
        qVal &= ",'" & q_RplApo(PersonState.qClp12) & "'"
        qCol &= ",[qClp13]"
        qVal &= ",'" & q_RplApo(PersonState.qClp13) & "'"
        qCol &= ",[qClp14]"
        qVal &= ",'" & q_RplApo(PersonState.qClp14) & "'"
        qCol &= ",[qClp15]"
        qVal &= ",'" & q_RplApo(PersonState.qClp15) & "'"
        qCol &= ",[qClp16]"
        qVal &= ",'" & q_RplApo(PersonState.qClp16) & "'"
        qCol &= ",[qClp17]"
        qVal &= ",'" & q_RplApo(PersonState.qClp17) & "'"
        qCol &= ",[qClp18]"
        qVal &= ",'" & q_RplApo(PersonState.qClp18) & "'"
        qCol &= ",[qClp19]"
        qVal &= ",'" & q_RplApo(PersonState.qClp19) & "'"
        qCol &= ",[qClp20]"
        qVal &= ",'" & q_RplApo(PersonState.qClp20) & "'"
        qCol &= ",[qNmeIti]"
        qVal &= ",'" & q_RplApo(PersonState.qNmeIti) & "'"
        qCol &= ",[qClpIti]"
        qVal &= ",'" & q_RplApo(PersonState.qClpIti) & "'"
        qCol &= ",[qNmeZik]"
        qVal &= ",'" & q_RplApo(PersonState.qNmeZik) & "'"
        qCol &= ",[qClpZik]"
        qVal &= ",'" & q_RplApo(PersonState.qClpZik) & "'"
        qCol &= ",[qNmeBil]"
        qVal &= ",'" & q_RplApo(PersonState.qNmeBil) & "'"
        qCol &= ",[qClpBil]"
        qVal &= ",'" & q_RplApo(PersonState.qClpBil) & "'"
        qCol &= ",[qExt]"
        qVal &= ",''"
        qCol &= ",[qExtX]"
        qVal &= ",''"
        qCol &= ",[nUpdDte]"
        qVal &= "," & n_Dte("now").ToString
        qCol &= ",[nUpdTme]"
        qVal &= "," & n_Tme("now").ToString
        qSql = "(" & qCol & ") VALUES (" & qVal & ")"

        Return qSql
    End Function

    ''' <summary>
    ''' The descriptive columns are fixed: nKnd is 0, and qPcNme and qUsrNme are empty. qPwd carries
    ''' the one value taken from state, AppConfig.Password.qPwdSve, and it is placed between the
    ''' quotes without going through q_RplApo.
    ''' </summary>
    Private Function qZzf_SetSqlPwd() As String
        Dim qSql As String = ""
        Dim qCol As String = ""
        Dim qVal As String = ""
        qCol = "[qIdz]"
        qVal = "'1000000000000000'"
        qCol &= ",[nKnd]"
        qVal &= ",0"
        qCol &= ",[qPcNme]"
        qVal &= ",''"
        qCol &= ",[qUsrNme]"
        qVal &= ",''"
        qCol &= ",[qPwd]"
        qVal &= ",'" & AppConfig.Password.qPwdSve & "'"
        qCol &= ",[qExt]"
        qVal &= ",''"
        qCol &= ",[qExtX]"
        qVal &= ",''"
        qCol &= ",[nUpdDte]"
        qVal &= "," & n_Dte("now").ToString
        qCol &= ",[nUpdTme]"
        qVal &= "," & n_Tme("now").ToString
        qSql = "(" & qCol & ") VALUES (" & qVal & ")"

        Return qSql
    End Function

    ''' <summary>
    ''' Local.SortField1 to SortField3 choose the column by a position from 1 to 19 in the Select
    ''' below. Local.SortOrder1 to SortOrder3 choose the direction for the same key. Position 2 has
    ''' no column, so a field set to 2 is dropped. Any value outside 1 and 3 to 19 is dropped as
    ''' well.
    ''' </summary>
    Private Function qZzf_SrtStr() As String
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim qStr As String = ""
        ' Slots 1 to 3 hold the three keys in priority order, and slots 0 and 4 are never read.
        ' Unset slots stay Nothing, which VB string comparison treats as equal to "", so the later
        ' <> "" test skips them.
        Dim qSrt(4) As String
        Dim qSrtTmp As String = ""

        ' When all three fields are 2, meaning no key was chosen, the list falls back to qIdz
        ' ascending instead of coming back empty.
        If Local.SortField1 = 2 Then
            If Local.SortField2 = 2 Then
                If Local.SortField3 = 2 Then
                    qSrtTmp = "[qIdz]ASC"
                    Return qSrtTmp
                End If
            End If
        End If

        ' Walks every position and assigns its column to each key that selects it. If the same
        ' position is chosen for two keys, that column appears twice in the result.
        For nRow = 1 To 19
            qStr = ""
            Select Case nRow
                Case 1
                    qStr = "[qIdz]"
                Case 3
                    qStr = "[qAnken]"
                Case 4
                    qStr = "[qOboe1]"
                Case 5
                    qStr = "[qOboe2]"
                Case 6
                    qStr = "[qBilId]"
                Case 7
                    qStr = "[nCboRsl]"
                Case 8
                    qStr = "[nCboInn]"
                Case 9
                    qStr = "[qNbr]"
                Case 10
                    qStr = "[qNme1]"
                Case 11
                    qStr = "[qNme2]"
                Case 12
                    qStr = "[qNme3]"
                Case 13
                    qStr = "[nDteAaoMit]"
                Case 14
                    qStr = "[nDteAaoSei]"
                Case 15
                    qStr = "[nAamPgeS]"
                Case 16
                    qStr = "[jSumInc]"
                Case 17
                    qStr = "[jSumNon]"
                Case 18
                    qStr = "[jSumTax]"
                Case 19
                    qStr = "[nUpdDte]"
            End Select
            ' qStr stays empty only for position 2, which therefore can never fill a slot.
            If qStr <> "" Then
                If nRow = Local.SortField1 Then
                    qSrt(1) = qStr
                End If
                If nRow = Local.SortField2 Then
                    qSrt(2) = qStr
                End If
                If nRow = Local.SortField3 Then
                    qSrt(3) = qStr
                End If
            End If
        Next nRow
        ' Keys are joined in slot order and empty slots are skipped, so a comma goes only between
        ' keys that are present. Example: SortField1=10 with SortOrder1=2, SortField2=2, and
        ' SortField3=19 with SortOrder3=1 gives "[qNme1]DESC,[nUpdDte]ASC".
        For nRow = 1 To 3
            If qSrt(nRow) <> "" Then
                Select Case nRow
                    Case 1
                        nCol = Local.SortOrder1
                    Case 2
                        nCol = Local.SortOrder2
                    Case 3
                        nCol = Local.SortOrder3
                End Select
                ' Only an order value of 2 gives DESC, and 0, 1 or any other value gives ASC. The
                ' direction is appended with no space, which still parses because the closing
                ' bracket ends the column name.
                Select Case nCol
                    Case 2
                        qSrt(nRow) &= "DESC"
                    Case Else
                        qSrt(nRow) &= "ASC"
                End Select
                If qSrtTmp = "" Then
                    qSrtTmp = qSrt(nRow)
                Else
                    qSrtTmp &= "," & qSrt(nRow)
                End If
            End If
        Next nRow

        ' Returns "" when no field names a column but not all three are 2. For example,
        ' SortField1=0 with SortField2 and SortField3 both 2 gives an empty result. Callers should
        ' check for that before using the result as a sort list.
        Return qSrtTmp
    End Function

End Module
