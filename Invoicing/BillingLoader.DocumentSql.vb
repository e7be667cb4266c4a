Option Strict Off
Option Explicit On

Partial Friend Module BillingLoader

    ''' <summary>
    ''' Gathers the list, format, cover, detail and remarks sheets into one comma-joined list of
    ''' [column]=value pairs, which it returns. qRetIdz receives the value qXta_Idz reads from the
    ''' list sheet. qRetClpAas is only appended to and never cleared, so anything the caller passes
    ''' in stays in front of the new clip text.
    ''' </summary>
    Private Function qZzf_SetSqlAax(ByRef qRetIdz As String, ByRef qRetClpAas As String) As String

        Dim nAamPgeS As Integer
        Dim dFraUnt As Double

        Dim jSumInc As Decimal
        Dim jSumNon As Decimal
        Dim jSumTax As Decimal
        Dim jSumFra As Decimal

        Dim nAamRowS As Integer
        Dim nAarRowS As Integer
        Dim nAnkPrfIdx As Integer
        Dim nAaoPrfIdx As Integer

        ' Only slots 1 to 9 are filled and read. Slots 0 and 10 stay 0.
        Dim nCboAppoDte(10) As Integer

        Dim nCboFraKnd As Integer
        Dim nCboFraMny As Integer

        Dim nCboItemIdx As Integer

        Dim sAry() As String
        Dim sAam_Aao1() As String

        Dim sClpAar As String
        Dim sClpAao2 As String
        Dim sClpAaf2 As String

        Dim sWrk1 As String

        nCboFraKnd = 0
        nCboFraMny = 0
        nCboItemIdx = 0
        nAnkPrfIdx = 0
        nAaoPrfIdx = 0
        nAamPgeS = 0
        nAamRowS = 0
        nAarRowS = 0

        dFraUnt = 0.0#
        jSumInc = 0
        jSumNon = 0
        jSumTax = 0
        jSumFra = 0

        sClpAaf2 = ""
        sClpAao2 = ""
        sClpAar = ""
        qZzf_SetSqlAax = ""
        sWrk1 = ""

        ' Only slots 1 to 3 of sClp_Fra and slots 2 to 23 of a_qClpAam_Cel are used.
        Dim sClp_Fra(4) As Decimal
        Dim a_qClpAam_Cel(24) As String


        qRetIdz = SheetHelper.qXta_Idz(ScreenRouter.ListForm.DataSheet, 0)

        '------------------------------ ケース01 ------------ 案件情報
        With ScreenRouter.FormatForm
            ' Item r holds row r of column 1. Items 1 to 19 are read later, so the general sheet
            ' needs at least 19 rows. With fewer, those reads find Nothing or run past the array.
            ReDim sAry(.GeneralSheet.MaxRows + 1)
            For nCboItemIdx = 1 To .GeneralSheet.MaxRows

                ' The tag in column 1 picks how the row is read. A "chk" row gives the text True
                ' or False, and "cbo", "num" and "lbl" rows give numbers as text. These later go
                ' into the SQL without quotes.
                Dim q01 As String = SheetHelper.qXta_Cel(.GeneralSheet, 1, nCboItemIdx, True)

                If q01 = "chk" Then
                    sAry(nCboItemIdx) = SheetHelper.bXta_Get(.GeneralSheet, 1, nCboItemIdx).ToString

                ElseIf q01 = "cbo" Then
                    sAry(nCboItemIdx) = SheetHelper.nXta_Cbo(.GeneralSheet, 1, nCboItemIdx).ToString

                ElseIf q01 = "num" Then
                    sAry(nCboItemIdx) = SheetHelper.nXta_Get(.GeneralSheet, 1, nCboItemIdx).ToString

                ElseIf q01 = "lbl" Then
                    sAry(nCboItemIdx) = SheetHelper.nXta_Tag(.GeneralSheet, 1, nCboItemIdx).ToString
                Else
                    ' Only this fallback text branch passes through q_RplApo. The other branches
                    ' give numbers or True/False.
                    sAry(nCboItemIdx) = MessageDialogs.q_RplApo(SheetHelper.qXta_Get(.GeneralSheet, 1, nCboItemIdx, 1, True))
                End If
            Next

            ' Covers every row and columns 1 to MaxColumns - 1 of the format detail sheet.
            sClpAaf2 = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DetailSheet, 1, 1, .DetailSheet.MaxColumns - 1, .DetailSheet.MaxRows, 1))
        End With

        '------------------------------ ケース02 ------------ 納品明細クリップ
        With ScreenRouter.CoverForm
            ' Items 1 to 12 are written later as qNbr to qOboeAao, so the customer sheet needs at
            ' least 12 rows.
            ReDim sAam_Aao1(.CustomerSheet.MaxRows + 1)

            For nCboItemIdx = 1 To .CustomerSheet.MaxRows
                sAam_Aao1(nCboItemIdx) = MessageDialogs.q_RplApo(SheetHelper.qXta_Get(.CustomerSheet, 1, nCboItemIdx, 1, True))
            Next

            nAnkPrfIdx = 1
            ' The body runs before the test, so columns 1 to 9 of row 1 are each read once and
            ' turned into numbers by n_Dte. Slot k later goes to the k-th nDteAao field.
            Do
                nCboAppoDte(nAnkPrfIdx) = MessageDialogs.n_Dte(SheetHelper.qXta_Get(.DocumentTextSheet, nAnkPrfIdx, 1, 2, True))
                nAnkPrfIdx = nAnkPrfIdx + 1
            Loop While nAnkPrfIdx <= 9

            '残り
            sClpAao2 = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DocumentTextSheet, 1, 1, 9, .DocumentTextSheet.MaxRows, 1))
        End With

        With ScreenRouter.DetailForm
            ' This row count bounds every detail column clip below, so rows past it are not
            ' stored. The same count is written as [nClpAamRowS].
            nAamRowS = AppConfig.nZzc_AamRowS(False)

            nAnkPrfIdx = 2
            ' Each detail column c, from 2 to 23, is clipped over rows 1 to nAamRowS into slot c.
            ' Columns 3, 4, 6, 9, 11 and 12 pass through q_RplApo here, and the rest pass through
            ' it when the SQL is built. Each column therefore gets exactly one pass. Moving a call
            ' would apply it twice or skip it.
            a_qClpAam_Cel(2) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 3
            a_qClpAam_Cel(3) = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1))

            nAnkPrfIdx = 4
            a_qClpAam_Cel(4) = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1))

            nAnkPrfIdx = 5
            a_qClpAam_Cel(5) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 6
            a_qClpAam_Cel(6) = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1))

            nAnkPrfIdx = 7
            a_qClpAam_Cel(7) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 8
            a_qClpAam_Cel(8) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 9
            a_qClpAam_Cel(9) = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1))

            nAnkPrfIdx = 10
            a_qClpAam_Cel(10) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 11
            a_qClpAam_Cel(11) = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1))

            nAnkPrfIdx = 12
            a_qClpAam_Cel(12) = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1))

            nAnkPrfIdx = 13
            a_qClpAam_Cel(13) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 14
            a_qClpAam_Cel(14) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 15
            a_qClpAam_Cel(15) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 16
            a_qClpAam_Cel(16) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 17
            a_qClpAam_Cel(17) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 18
            a_qClpAam_Cel(18) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 19
            a_qClpAam_Cel(19) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 20
            a_qClpAam_Cel(20) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 21
            a_qClpAam_Cel(21) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 22
            a_qClpAam_Cel(22) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)

            nAnkPrfIdx = 23
            a_qClpAam_Cel(23) = SheetHelper.qXta_Clp(.DataSheet, nAnkPrfIdx, 1, nAnkPrfIdx, nAamRowS, 1)
        End With

        With ScreenRouter.RemarksForm
            nAarRowS = AppConfig.nZzc_AarRowS()
            ' Only column 2 of the remarks sheet is stored.
            sClpAar = MessageDialogs.q_RplApo(SheetHelper.qXta_Clp(.RemarksSheet, 2, 1, 2, nAarRowS, 1))
        End With

        ' Items 14 and 15 are the same values later written as [nAamRowS] and [nAamAddS]. n_Cchg
        ' turns their text back into numbers before the page count is worked out.
        nAamPgeS = AppConfig.CalcPageCount(MessageDialogs.n_Cchg(sAry(14)), MessageDialogs.n_Cchg(sAry(15)))

        ' All three sums start at zero just before this call. After it, they are the values that
        ' the clip and the SQL write.
        AppConfig.aZzc_AamSumTtl(nAamRowS, jSumInc, jSumNon, jSumTax)

        With ScreenRouter.FormatForm
            ' Rows 6, 8, 9 and 10 of column 1 are read again from the sheet here, not taken from
            ' sAry.
            nCboFraKnd = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 6)
            dFraUnt = SheetHelper.dXta_Get(.GeneralSheet, 1, 8)
            nCboFraMny = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 9)
            nAaoPrfIdx = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 10)
        End With

        sClp_Fra(1) = jSumInc
        sClp_Fra(2) = jSumNon
        sClp_Fra(3) = jSumTax

        ' jSumFra is taken from slot 1 after this call gets slots 1 to 3.
        AppConfig.aZzc_PutFra(nCboFraKnd, nCboFraMny, nAaoPrfIdx, dFraUnt, sClp_Fra(1), sClp_Fra(2), sClp_Fra(3))

        jSumFra = sClp_Fra(1)

        ' Only the one customer name matched here fills sWrk1. For any other name it stays empty,
        ' so clip field 20 and [qAasX] are both empty.
        Select Case AppStartup.CustomerName
            Case "株式会社サクラ工業"
                AppConfig.BuildTotalsSummary(sWrk1)
        End Select
        ' One q_RplApo pass here serves both places sWrk1 is used: clip field 20 and [qAasX].
        sWrk1 = MessageDialogs.q_RplApo(sWrk1)


        'クリップ
        For nAnkPrfIdx = 3 To 23
            ' Each pass appends one field and then a tab, so passes 3 to 23 give 21 tab-ended
            ' fields. Pass 21 adds nothing but its tab, which keeps the later fields in place.
            Select Case nAnkPrfIdx
                Case 3 To 6
                    ' Tabs are removed so a field cannot split the clip. The result is written
                    ' back into sAry, so [qAnken] to [qBilId] are tab-free too. For example, pass
                    ' 3 handles sAry(1) and pass 6 handles sAry(4).
                    sAry(nAnkPrfIdx - 2) = sAry(nAnkPrfIdx - 2).Replace(vbTab, "")
                    qRetClpAas = qRetClpAas & sAry(nAnkPrfIdx - 2)
                Case 7
                    ' Items 18 and 19 are used as indexes into AppStartup.MarkTexts, so their
                    ' values must fall inside that array.
                    qRetClpAas = qRetClpAas & AppStartup.MarkTexts(MessageDialogs.n_Cchg(sAry(18)))
                Case 8
                    qRetClpAas = qRetClpAas & AppStartup.MarkTexts(MessageDialogs.n_Cchg(sAry(19)))
                Case 9
                    sAam_Aao1(1) = sAam_Aao1(1).Replace(vbTab, "")
                    qRetClpAas = qRetClpAas & sAam_Aao1(1)
                Case 10 To 12
                    ' Pass p uses sAam_Aao1(p - 4), so pass 11 uses item 7. As at pass 9, the
                    ' tab-free text is written back, so [qNbr] and [qNme1] to [qNme3] get it too.
                    sAam_Aao1(nAnkPrfIdx - 4) = sAam_Aao1(nAnkPrfIdx - 4).Replace(vbTab, "")
                    qRetClpAas = qRetClpAas & sAam_Aao1(nAnkPrfIdx - 4)
                Case 13
                    ' Fields 13 and 14 show the dates from slots 1 and 4, formatted by q_Dte.
                    qRetClpAas = qRetClpAas & MessageDialogs.q_Dte(nCboAppoDte(1), False, 11)
                Case 14
                    qRetClpAas = qRetClpAas & MessageDialogs.q_Dte(nCboAppoDte(4), False, 11)
                Case 15
                    qRetClpAas = qRetClpAas & nAamPgeS.ToString
                Case 16
                    ' With only # placeholders, 1234567 becomes "1,234,567" and 0 gives an empty
                    ' field.
                    qRetClpAas = qRetClpAas & Format(jSumInc, "###,###,###,###,###")
                Case 17
                    qRetClpAas = qRetClpAas & Format(jSumNon, "###,###,###,###,###")
                Case 18
                    qRetClpAas = qRetClpAas & Format(jSumTax, "###,###,###,###,###")
                Case 19
                    qRetClpAas = qRetClpAas & MessageDialogs.q_Dte(-1, False, 11)
                Case 20
                    qRetClpAas = qRetClpAas & sWrk1
                Case 22
                    qRetClpAas = qRetClpAas & Format(jSumFra, "###,###,###,###,###")
                Case 23
                    ' Here and at the [qIdz] pair, the key gets its own q_RplApo pass. The ByRef
                    ' qRetIdz itself is left as read.
                    qRetClpAas = qRetClpAas & MessageDialogs.q_RplApo(qRetIdz)
                Case Else
                    qRetClpAas = qRetClpAas & ""
            End Select
            qRetClpAas = qRetClpAas & vbTab
        Next


        ' No comma comes before the first pair. Text values are wrapped in single quotes, and
        ' numbers and True/False go in bare.
        qZzf_SetSqlAax = "[qIdz]='" & MessageDialogs.q_RplApo(qRetIdz) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nAamPgeS]=" & nAamPgeS.ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[jSumInc]=" & jSumInc.ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[jSumNon]=" & jSumNon.ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[jSumTax]=" & jSumTax.ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[jSumFra]=" & jSumFra.ToString

        'クリップ
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAas]='" & qRetClpAas & "'"
        'クリップX
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAasX]='" & sWrk1 & "'"

        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAnken]='" & sAry(1) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qOboe1]='" & sAry(2) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qOboe2]='" & sAry(3) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qBilId]='" & sAry(4) & "'"
        ' Items 5 to 19 go in unquoted. This only holds up when the column-1 tags of those rows
        ' are chk, cbo, num or lbl, so that they hold numbers or True/False.
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[bChkEra]=" & sAry(5)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nCboTaxKnd]=" & sAry(6)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nCboTaxFra]=" & sAry(7)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[dRteTax]=" & sAry(8)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nCboFraKnd]=" & sAry(9)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nCboFraMny]=" & sAry(10)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nSelPrf]=" & sAry(11)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[bChkSirCop]=" & sAry(12)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nSelCop]=" & sAry(13)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nAamRowS]=" & sAry(14)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nAamAddS]=" & sAry(15)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[bChkNebGen]=" & sAry(16)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[bChkNebAra]=" & sAry(17)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nCboRsl]=" & sAry(18)
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nCboInn]=" & sAry(19)

        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAaf2]='" & sClpAaf2 & "'"


        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAafX]=''"

        ' Customer sheet rows 1 to 12 map in order onto qNbr to qOboeAao. Each has already had one
        ' q_RplApo pass.
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qNbr]='" & sAam_Aao1(1) & "'"         '           AaoBrwNbr        納品書連番
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qZip]='" & sAam_Aao1(2) & "'"        '           AaoPrfZip        納品先郵便番号
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAdr1]='" & sAam_Aao1(3) & "'"        '           AaoCmbAd1        納品先住所１
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAdr2]='" & sAam_Aao1(4) & "'"        '           AaoCmbAd2        納品先住所２
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAdr3]='" & sAam_Aao1(5) & "'"        '           AaoCmbAd3        納品先住所３
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qNme1]='" & sAam_Aao1(6) & "'"        '           AaoPrfNme1       納品先住所・名称/担当
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qNme2]='" & sAam_Aao1(7) & "'"        '           AaoPrfNme2       納品先住所・名称/担当
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qNme3]='" & sAam_Aao1(8) & "'"        '           AaoPrfNme3       納品先住所・名称/担当
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qTel]='" & sAam_Aao1(9) & "'"        '           AaoPrfTel        納品先電話/内線
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qMal]='" & sAam_Aao1(10) & "'"        '           AaoPrfMal        納品先Ｅメール
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qUrl]='" & sAam_Aao1(11) & "'"        '           AaoTxtUrl        納品先Ｕrｌ
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qOboeAao]='" & sAam_Aao1(12) & "'"        '           AaoPrfOboe       納品先住所・名称/備考

        ' Slots 1 to 9 come from columns 1 to 9 of row 1 of the document text sheet.
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoMit]=" & nCboAppoDte(1).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoUke]=" & nCboAppoDte(2).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoNou]=" & nCboAppoDte(3).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoSei]=" & nCboAppoDte(4).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoRyo]=" & nCboAppoDte(5).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoTyu]=" & nCboAppoDte(6).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoZyu]=" & nCboAppoDte(7).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoKen]=" & nCboAppoDte(8).ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nDteAaoSta]=" & nCboAppoDte(9).ToString

        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAao2]='" & sClpAao2 & "'"

        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAaoX]=''"

        ' This tells how many rows each qClpAam clip below covers.
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nClpAamRowS]=" & nAamRowS.ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamPrp]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(2)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamHin1]='" & a_qClpAam_Cel(3) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamHin2]='" & a_qClpAam_Cel(4) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamSuu1]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(5)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamTni1]='" & a_qClpAam_Cel(6) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamTnk]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(7)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamKin]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(8)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamTek]='" & a_qClpAam_Cel(9) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamSuu2]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(10)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamTni2]='" & a_qClpAam_Cel(11) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamOboe]='" & a_qClpAam_Cel(12) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamTax1]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(13)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamTax2]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(14)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamHyo]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(15)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamGenTnk]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(16)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamGenKin]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(17)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamAraTnk]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(18)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamAraKin]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(19)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamAraRte]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(20)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamExt1]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(21)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamExt2]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(22)) & "'"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAamExt3]='" & MessageDialogs.q_RplApo(a_qClpAam_Cel(23)) & "'"


        ' GetCustomerSheetClip's text gets one q_RplApo pass before it is quoted.
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAamX]='" & MessageDialogs.q_RplApo(GetCustomerSheetClip()) & "'"

        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nClpAarRowS]=" & nAarRowS.ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qClpAar]='" & sClpAar & "'"        '           Aar1Ltr          媒体区分工程数

        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qAarX]=''"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qExt]=''"
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[qExtX]=''"

        ' The date and time come from separate n_Dte("now") and n_Tme("now") calls.
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nUpdDte]=" & MessageDialogs.n_Dte("now").ToString
        qZzf_SetSqlAax = qZzf_SetSqlAax & ",[nUpdTme]=" & MessageDialogs.n_Tme("now").ToString

    End Function

    ''' <summary>
    ''' Builds the column list and the VALUES list for one bill from CurrentBill alone. No sheets
    ''' are read.
    ''' </summary>
    Private Function qZzf_SetSqlBil() As String

        Dim qColumn As String
        Dim qValues As String

        qZzf_SetSqlBil = ""
        qColumn = ""
        qValues = ""

        ' qColumn and qValues grow in step, with each field adding its column and its value at the
        ' same position. Adding or removing a field means changing both lines, or the names and
        ' values go out of line. Text fields pass through q_RplApo and are quoted, and numbers go
        ' in as bare ToString.
        qColumn = "[qIdz]"
        qValues = "'" & MessageDialogs.q_RplApo(CurrentBill.qIdz) & "'"
        qColumn = qColumn & ",[qBilId]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qBilId) & "'"
        qColumn = qColumn & ",[qClpSel]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qClpSel) & "'"
        qColumn = qColumn & ",[qClpAao1]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qClpAao1) & "'"
        qColumn = qColumn & ",[nSelCop]"
        qValues = qValues & "," & CurrentBill.nSelCop.ToString
        qColumn = qColumn & ",[nDteBil]"
        qValues = qValues & "," & CurrentBill.nDteBil.ToString
        qColumn = qColumn & ",[qClpAao2]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qClpAao2) & "'"
        qColumn = qColumn & ",[qClpMnyHed]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qClpMnyHed) & "'"
        qColumn = qColumn & ",[qMnyNum]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qMnyNum) & "'"
        qColumn = qColumn & ",[jMnyZan]"
        qValues = qValues & "," & CurrentBill.jMnyZan.ToString
        qColumn = qColumn & ",[jMnyOth]"
        qValues = qValues & "," & CurrentBill.jMnyOth.ToString
        qColumn = qColumn & ",[jMny3]"
        qValues = qValues & "," & CurrentBill.jMny3.ToString
        qColumn = qColumn & ",[jMny4]"
        qValues = qValues & "," & CurrentBill.jMny4.ToString
        qColumn = qColumn & ",[jMny5]"
        qValues = qValues & "," & CurrentBill.jMny5.ToString
        qColumn = qColumn & ",[jMny6]"
        qValues = qValues & "," & CurrentBill.jMny6.ToString
        qColumn = qColumn & ",[jMny7]"
        qValues = qValues & "," & CurrentBill.jMny7.ToString
        qColumn = qColumn & ",[jMnySum]"
        qValues = qValues & "," & CurrentBill.jMnySum.ToString
        qColumn = qColumn & ",[nDtePrc]"
        qValues = qValues & "," & CurrentBill.nDtePrc.ToString
        qColumn = qColumn & ",[nSelS]"
        qValues = qValues & "," & CurrentBill.nSelS.ToString
        qColumn = qColumn & ",[jInnMny]"
        qValues = qValues & "," & CurrentBill.jInnMny.ToString
        qColumn = qColumn & ",[jInnAdj]"
        qValues = qValues & "," & CurrentBill.jInnAdj.ToString
        qColumn = qColumn & ",[jInnNxt]"
        qValues = qValues & "," & CurrentBill.jInnNxt.ToString
        qColumn = qColumn & ",[qInnOboe]"
        qValues = qValues & ",'" & MessageDialogs.q_RplApo(CurrentBill.qInnOboe) & "'"
        qColumn = qColumn & ",[qExt]"
        ' qExt and qExtX are always written as empty strings.
        qValues = qValues & ",''"
        qColumn = qColumn & ",[qExtX]"
        qValues = qValues & ",''"
        qColumn = qColumn & ",[nUpdDte]"
        qValues = qValues & "," & MessageDialogs.n_Dte("now").ToString
        qColumn = qColumn & ",[nUpdTme]"
        qValues = qValues & "," & MessageDialogs.n_Tme("now").ToString

        ' The result has the shape "(a,b) VALUES (x,y)". The statement text and table name that
        ' come before it are not part of the result.
        qZzf_SetSqlBil = "(" & qColumn & ") VALUES (" & qValues & ")"

    End Function
End Module
