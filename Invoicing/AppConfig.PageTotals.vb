' Computes invoice money totals from the detail data sheet, using the sales-processing mode,
' fraction mode and tax rate read from the same cells of the format form's general sheet.
' aZzc_AamSumPgeTax builds per-page arrays of gross, net and tax figures plus a grand-total slot
' and a ratio. aZzc_AamSumTtl produces one set of tax-included, tax-excluded and tax totals for
' the whole document. Both walk rows classified by MapPropertyCode and treat a code 9 row as a
' point that discards what was summed before it. FormatText applies text formats to three
' customer-sheet cells while MessageDialogs.b0Evt is False.
Option Strict Off
Option Explicit On

Partial Module AppConfig

    ''' <summary>
    ''' Fills nine arrays as three triples (gross, net, tax) for three amounts per row: columns 8,
    ''' 17 and 19 read through jZzc_Get. The array index is the page number, advanced by
    ''' bZzc_AamPgeTop. The page count, the value from the combo at detail cell 4,10 minus one, and
    ''' the flag at 5,10 are returned ByRef alongside the arrays.
    ''' </summary>
    Public Sub aZzc_AamSumPgeTax(ByRef nRetPgeS As Integer, ByRef nRetDec As Integer, ByRef bRetCma As Boolean, ByRef jRetMny1() As Decimal, ByRef jRetMny2() As Decimal, ByRef jRetMny3() As Decimal, ByRef jRetMny4() As Decimal, ByRef jRetMny5() As Decimal, ByRef jRetMny6() As Decimal, ByRef jRetMny7() As Decimal, ByRef jRetMny8() As Decimal, ByRef jRetMny9() As Decimal, ByRef jRetRte() As Decimal)
        Dim nSlsPrc As Integer = 0
        Dim nAamRowS As Integer = 0
        Dim nAamRowE As Integer = 0
        Dim nCurPgeS As Integer = 0
        Dim nCalAmtFra As Integer = 0
        Dim nCalTaxFra As Integer = 0
        Dim nAmtDcl As Integer = 0
        Dim nCurClm As Integer = 0
        Dim nCurRow As Integer = 0
        Dim jTmpNonCal As Decimal = 0D
        Dim jTmpAmt As Decimal = 0D
        Dim jTmpAmtNon As Decimal = 0D
        Dim jTmpTax As Decimal = 0D
        Dim jTaxRte As Decimal = 0D
        Dim jTaxRteRed As Decimal = 0D
        '経理設定
        With ScreenRouter.FormatForm
            nSlsPrc = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 6) '売上処理方法

            nCalAmtFra = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 7) '金額端数処理
            ' The rate cell holds a percentage, so 10 becomes 0.10 here.
            jTaxRte = (SheetHelper.jXta_Get(.GeneralSheet, 1, 8) / 100)   '消費税率

            nCalTaxFra = SheetHelper.nXta_Get(.GeneralSheet, 1, 14)
            nAamRowS = SheetHelper.nXta_Get(.GeneralSheet, 1, 15)

            'データ集計はこちらでしない
            '取引行数
            nRetPgeS = CalcPageCount(nCalTaxFra, nAamRowS)

            ' The combo index is shifted down by one, so a combo value of 3 returns 2.
            nRetDec = SheetHelper.nXta_Cbo(.DetailSheet, 4, 10) - 1
            bRetCma = SheetHelper.bXta_Get(.DetailSheet, 5, 10)
        End With
        ' nAamRowE is the last detail row the loop below visits.
        nAamRowE = nZzc_AamRowS(False)

        '収集配列作成
        nCurPgeS = nRetPgeS + 1 + 1   '集計行＝10->11 20140526
        ' Every array gets upper bound nRetPgeS + 2. Pages use 1..nRetPgeS and nRetPgeS + 1
        ' receives the grand total; for 3 pages the bound is 5. nCurRow starts at 0, so rows
        ' before the first page-top row add into index 0.
        ReDim jRetMny1(nCurPgeS) : ReDim jRetMny2(nCurPgeS) : ReDim jRetMny3(nCurPgeS) : ReDim jRetMny4(nCurPgeS) : ReDim jRetMny5(nCurPgeS) : ReDim jRetMny6(nCurPgeS) : ReDim jRetMny7(nCurPgeS) : ReDim jRetMny8(nCurPgeS) : ReDim jRetMny9(nCurPgeS) : ReDim jRetRte(nCurPgeS)

        '集計する
        With ScreenRouter.DetailForm
            For nCurClm = 1 To nAamRowE

                'ページトップ
                If bZzc_AamPgeTop(nCurClm) = True Then
                    nCurRow = nCurRow + 1
                    ' Once a page-top row would open a page beyond nRetPgeS, the loop ends, so the
                    ' page index never passes the computed page count.
                    If nCurRow > nRetPgeS Then
                        Exit For        '集計行＝10->11 20140526
                    End If
                End If

                Select Case MapPropertyCode(nCurClm)
                    Case 1, 2
                        jTmpAmt = jZzc_Get(8, nCurClm)      '金額 2014.03.18
                        jTmpNonCal = jZzc_Get(17, nCurClm)      '非課税対象 2014.03.18
                        jTmpAmtNon = jZzc_Get(19, nCurClm)     '非課税金額

                        Select Case nSlsPrc
                            ' In mode 3 the gross and net columns both receive the raw amount and
                            ' the tax column receives nothing.
                            Case 3
                                jRetMny1(nCurRow) += jTmpAmt : jRetMny2(nCurRow) += jTmpAmt : jRetMny3(nCurRow) += 0
                                jRetMny4(nCurRow) += jTmpNonCal : jRetMny5(nCurRow) += jTmpNonCal : jRetMny6(nCurRow) += 0
                                jRetMny7(nCurRow) += jTmpAmtNon : jRetMny8(nCurRow) += jTmpAmtNon : jRetMny9(nCurRow) += 0
                            Case Else
                                ' The column 13 combo picks the tax kind. Kind 2 uses the row's
                                ' own rate from column 14, kind 3 adds no tax, and any other value
                                ' uses the general rate.
                                Select Case SheetHelper.nXta_Cbo(.DataSheet, 13, nCurClm)
                                    Case 2
                                        jTaxRteRed = (jZzc_Get(14, nCurClm) / 100)
                                        ' Only modes 1 and 2 add anything here, because mode 3 was
                                        ' handled above.
                                        Select Case nSlsPrc
                                            Case 1
                                                ' Mode 1 treats the amount as tax-included. At 10%,
                                                ' 1100 gives tax 1100 - 1100/1.1 = 100, so gross
                                                ' +1100, net +1000 and tax +100.
                                                jTmpTax = jTmpAmt - (jTmpAmt / (1 + jTaxRteRed))
                                                jRetMny1(nCurRow) += jTmpAmt : jRetMny2(nCurRow) += jTmpAmt - jTmpTax : jRetMny3(nCurRow) += jTmpTax
                                                jTmpTax = jTmpNonCal - (jTmpNonCal / (1 + jTaxRteRed))
                                                jRetMny4(nCurRow) += jTmpNonCal : jRetMny5(nCurRow) += jTmpNonCal - jTmpTax : jRetMny6(nCurRow) += jTmpTax
                                                jTmpTax = jTmpAmtNon - (jTmpAmtNon / (1 + jTaxRteRed))
                                                jRetMny7(nCurRow) += jTmpAmtNon : jRetMny8(nCurRow) += jTmpAmtNon - jTmpTax : jRetMny9(nCurRow) += jTmpTax
                                            Case 2
                                                ' Mode 2 treats the amount as tax-excluded. At 10%,
                                                ' 1000 gives tax 100, so gross +1100, net +1000 and
                                                ' tax +100.
                                                jTmpTax = jTmpAmt * jTaxRteRed
                                                jRetMny1(nCurRow) += jTmpAmt + jTmpTax : jRetMny2(nCurRow) += jTmpAmt : jRetMny3(nCurRow) += jTmpTax
                                                jTmpTax = jTmpNonCal * jTaxRteRed
                                                jRetMny4(nCurRow) += jTmpNonCal + jTmpTax : jRetMny5(nCurRow) += jTmpNonCal : jRetMny6(nCurRow) += jTmpTax
                                                jTmpTax = jTmpAmtNon * jTaxRteRed
                                                jRetMny7(nCurRow) += jTmpAmtNon + jTmpTax : jRetMny8(nCurRow) += jTmpAmtNon : jRetMny9(nCurRow) += jTmpTax
                                        End Select
                                    Case 3
                                        jRetMny1(nCurRow) += jTmpAmt : jRetMny2(nCurRow) += jTmpAmt : jRetMny3(nCurRow) += 0
                                        jRetMny4(nCurRow) += jTmpNonCal : jRetMny5(nCurRow) += jTmpNonCal : jRetMny6(nCurRow) += 0
                                        jRetMny7(nCurRow) += jTmpAmtNon : jRetMny8(nCurRow) += jTmpAmtNon : jRetMny9(nCurRow) += 0
                                    Case Else
                                        Select Case nSlsPrc
                                            Case 1
                                                jTmpTax = jTmpAmt - (jTmpAmt / (1 + jTaxRte))
                                                jRetMny1(nCurRow) += jTmpAmt : jRetMny2(nCurRow) += jTmpAmt - jTmpTax : jRetMny3(nCurRow) += jTmpTax
                                                jTmpTax = jTmpNonCal - (jTmpNonCal / (1 + jTaxRte))
                                                jRetMny4(nCurRow) += jTmpNonCal : jRetMny5(nCurRow) += jTmpNonCal - jTmpTax : jRetMny6(nCurRow) += jTmpTax
                                                jTmpTax = jTmpAmtNon - (jTmpAmtNon / (1 + jTaxRte))
                                                jRetMny7(nCurRow) += jTmpAmtNon : jRetMny8(nCurRow) += jTmpAmtNon - jTmpTax : jRetMny9(nCurRow) += jTmpTax
                                            Case 2
                                                jTmpTax = jTmpAmt * jTaxRte
                                                jRetMny1(nCurRow) += jTmpAmt + jTmpTax : jRetMny2(nCurRow) += jTmpAmt : jRetMny3(nCurRow) += jTmpTax
                                                jTmpTax = jTmpNonCal * jTaxRte
                                                jRetMny4(nCurRow) += jTmpNonCal + jTmpTax : jRetMny5(nCurRow) += jTmpNonCal : jRetMny6(nCurRow) += jTmpTax
                                                jTmpTax = jTmpAmtNon * jTaxRte
                                                jRetMny7(nCurRow) += jTmpAmtNon + jTmpTax : jRetMny8(nCurRow) += jTmpAmtNon : jRetMny9(nCurRow) += jTmpTax
                                        End Select
                                End Select
                        End Select  'nSlsPrc
                    ' Code 8 rows feed only the first triple, from column 8 at the general rate.
                    ' In any mode other than 1 or 2 they add nothing.
                    Case 8
                        jTmpAmt = jZzc_Get(8, nCurClm)      '金額
                        Select Case nSlsPrc
                            Case 1
                                jTmpTax = jTmpAmt - (jTmpAmt / (1 + jTaxRte))
                                jRetMny1(nCurRow) += jTmpAmt
                                jRetMny2(nCurRow) += jTmpAmt - jTmpTax
                                jRetMny3(nCurRow) += jTmpTax
                            Case 2
                                jTmpTax = jTmpAmt * jTaxRte
                                jRetMny1(nCurRow) += jTmpAmt + jTmpTax
                                jRetMny2(nCurRow) += jTmpAmt
                                jRetMny3(nCurRow) += jTmpTax
                        End Select
                    Case 9
                        ' A code 9 row zeroes pages 1 through the current page in all nine arrays,
                        ' since Nothing is 0 for Decimal. Only rows after the last code 9 row
                        ' therefore remain; index 0 and jRetRte are not touched.
                        For nAmtDcl = 1 To nCurRow
                            jRetMny1(nAmtDcl) = Nothing : jRetMny2(nAmtDcl) = Nothing : jRetMny3(nAmtDcl) = Nothing
                            jRetMny4(nAmtDcl) = Nothing : jRetMny5(nAmtDcl) = Nothing : jRetMny6(nAmtDcl) = Nothing
                            jRetMny7(nAmtDcl) = Nothing : jRetMny8(nAmtDcl) = Nothing : jRetMny9(nAmtDcl) = Nothing
                        Next nAmtDcl
                End Select
            Next nCurClm
        End With

        '集計末まで合計
        nAmtDcl = nRetPgeS + 1
        ' The grand total at nRetPgeS + 1 is the sum of pages 1..nRetPgeS. Anything collected in
        ' index 0 is left out.
        For nCurRow = 1 To nRetPgeS
            jRetMny1(nAmtDcl) += jRetMny1(nCurRow) : jRetMny2(nAmtDcl) += jRetMny2(nCurRow) : jRetMny3(nAmtDcl) += jRetMny3(nCurRow)
            jRetMny4(nAmtDcl) += jRetMny4(nCurRow) : jRetMny5(nAmtDcl) += jRetMny5(nCurRow) : jRetMny6(nAmtDcl) += jRetMny6(nCurRow)
            jRetMny7(nAmtDcl) += jRetMny7(nCurRow) : jRetMny8(nAmtDcl) += jRetMny8(nCurRow) : jRetMny9(nAmtDcl) += jRetMny9(nCurRow)
        Next nCurRow

        '長内重機点用 
        Select Case AppStartup.CustomerName
            ' For one specific customer name, CalculateTaxFigures fills elements 1 to 3 of a local
            ' array. These are added to the grand-total slot only, not to any page.
            Case "長内重機サービス"
                Dim jZzc(4) As Decimal
                Call CalculateTaxFigures(nSlsPrc, nCalAmtFra, jTaxRte, jZzc)
                jRetMny1(nAmtDcl) += jZzc(1)
                jRetMny2(nAmtDcl) += jZzc(2)
                jRetMny3(nAmtDcl) += jZzc(3)
        End Select

        '消費税率によって変わる
        For nAmtDcl = 1 To nRetPgeS + 1
            If jRetMny1(nAmtDcl) <> 0 Then
                ' The ratio is the share of the first column not covered by the fourth, in
                ' percent. For example, 1100 and 220 give 80. Slots whose first column is 0 keep
                ' 0, which avoids dividing by zero.
                jRetRte(nAmtDcl) = ((jRetMny1(nAmtDcl) - jRetMny4(nAmtDcl)) / jRetMny1(nAmtDcl)) * 100
            End If
        Next nAmtDcl
    End Sub

    ''' <summary>
    ''' Returns three whole-document totals. Unlike the per-page routine, tax kinds 0 and 1 go into
    ''' a general-rate pool (jTmpNon), while kind 3 and other kinds go into jTmpInc. Only kinds
    ''' other than 0, 1 and 3 carry their own tax, in jHdnTax. The pools are then converted to the
    ''' three totals according to mode, with MessageDialogs.j_Num45 applied per part.
    ''' </summary>
    Public Sub aZzc_AamSumTtl(ByVal nAamRowS As Integer, ByRef jRetSumInc As Decimal, ByRef jRetSumNon As Decimal, ByRef jRetSumTax As Decimal)
        Dim nCurRow As Integer = 0
        Dim nSlsPrc As Integer = 0
        Dim nTaxKin As Integer = 0
        Dim nTaxDcl As Integer = 0
        Dim nCalAmtFra As Integer = 0
        Dim jTmpAmt As Decimal = 0D
        Dim jTmpNon As Decimal = 0D
        Dim jTmpInc As Decimal = 0D
        Dim jHdnTax As Decimal = 0D
        Dim jTaxRte As Decimal = 0D
        Dim jTaxRteRed As Decimal = 0D
        '経理設定
        With ScreenRouter.FormatForm
            nSlsPrc = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 6) '売上処理方法
            nCalAmtFra = SheetHelper.nXta_Cbo(.GeneralSheet, 1, 7) '金額端数処理
            jTaxRte = (SheetHelper.jXta_Get(.GeneralSheet, 1, 8) / 100)   '消費税率
            nTaxDcl = SheetHelper.nXta_Cbo(.DetailSheet, 4, 10) - 1
        End With

        ' Passing -1 means the row count comes from nZzc_AamRowS(False) instead of the caller.
        If nAamRowS = -1 Then
            nAamRowS = nZzc_AamRowS(False)
        End If
        With ScreenRouter.DetailForm

            ' Sheet redraw stays off for the whole loop and is turned back on after it.
            .DataSheet.Redraw = False

            For nCurRow = 1 To nAamRowS
                Select Case MapPropertyCode(nCurRow)
                    Case 1, 2
                        jTmpAmt = SheetHelper.jXta_Get(.DataSheet, 8, nCurRow)
                        Select Case nSlsPrc
                            ' In mode 3 every code 1 or 2 amount goes into the general pool
                            ' without looking at the tax kind.
                            Case 3 '消費税加算
                                jTmpNon += jTmpAmt
                            Case Else
                                nTaxKin = SheetHelper.nXta_Cbo(.DataSheet, 13, nCurRow)

                                Select Case nTaxKin
                                    Case 0, 1
                                        jTmpNon += jTmpAmt
                                    Case 3
                                        jTmpInc += jTmpAmt
                                    Case Else
                                        jTmpInc += jTmpAmt
                                        ' For these kinds the row's column 14 percentage is used.
                                        ' Inclusive mode extracts the tax from the amount and
                                        ' exclusive mode adds tax on top; in either case the tax
                                        ' is kept apart in jHdnTax.
                                        jTaxRteRed = (SheetHelper.jXta_Get(.DataSheet, 14, nCurRow) / 100)
                                        Select Case nSlsPrc
                                            Case 1
                                                jHdnTax += jTmpAmt - (jTmpAmt / (1 + jTaxRteRed))
                                            Case 2
                                                jHdnTax += jTmpAmt * jTaxRteRed
                                        End Select
                                End Select
                        End Select
                    '**見積書専用**************
                    Case 8
                        ' Code 8 amounts always join the general pool, whatever the mode.
                        jTmpAmt = SheetHelper.jXta_Get(.DataSheet, 8, nCurRow) : jTmpNon += jTmpAmt
                    Case 9
                        ' A code 9 row discards all three accumulators, so only rows after it are
                        ' totalled.
                        jTmpNon = 0 : jTmpInc = 0 : jHdnTax = 0
                End Select
            Next nCurRow

            .DataSheet.Redraw = True
        End With

        Select Case AppStartup.CustomerName
            ' For one specific customer name, tax is first computed as exclusive. The combined
            ' total is then re-split at the general rate, so the final tax comes from the whole
            ' sum rather than the sum of the parts. For example, 1000 gives 100 tax and 1100
            ' total, then 1100 - 1100/1.1 = 100 before the fraction setting is applied.
            Case "長沼商事株式会社"
                jRetSumNon = MessageDialogs.j_Num45(nCalAmtFra, jTmpNon, nTaxDcl)
                jRetSumTax = MessageDialogs.j_Num45(nCalAmtFra, jRetSumNon * jTaxRte, nTaxDcl)

                '非課税があればplus
                If jTmpInc <> 0 Or jHdnTax <> 0 Then
                    jRetSumNon = jRetSumNon + MessageDialogs.j_Num45(nCalAmtFra, jTmpInc, nTaxDcl)   '非課税合計
                    jRetSumTax = jRetSumTax + MessageDialogs.j_Num45(nCalAmtFra, jHdnTax, nTaxDcl)    '非課税消費税合計
                End If
                '合計
                jRetSumInc = jRetSumNon + jRetSumTax   '消費税込み計
                '浮いた消費税額
                jRetSumTax = jRetSumInc - (jRetSumInc / (1 + jTaxRte))
                '端数処理
                jRetSumTax = MessageDialogs.j_Num45(nCalAmtFra, jRetSumTax, nTaxDcl)   '消費税
                '税抜き
                jRetSumNon = jRetSumInc - jRetSumTax   '消費税抜き計
            Case Else
                Select Case nSlsPrc
                    Case 1 '消費税内税
                        ' Inclusive example: pool 1100 at 10% gives total 1100, tax 100 and net
                        ' 1000, before the separately taxed parts are added.
                        jRetSumInc = MessageDialogs.j_Num45(nCalAmtFra, jTmpNon, nTaxDcl)
                        '浮いた消費税額
                        jRetSumTax = jRetSumInc - (jRetSumInc / (1 + jTaxRte))
                        jRetSumTax = MessageDialogs.j_Num45(nCalAmtFra, jRetSumTax, nTaxDcl)
                        '非課税があればplus
                        If jTmpInc <> 0 Or jHdnTax <> 0 Then
                            jRetSumInc = jRetSumInc + MessageDialogs.j_Num45(nCalAmtFra, jTmpInc, nTaxDcl)
                            jRetSumTax = jRetSumTax + MessageDialogs.j_Num45(nCalAmtFra, jHdnTax, nTaxDcl)
                        End If
                        '税抜き
                        jRetSumNon = jRetSumInc - jRetSumTax
                    Case 2 '消費税外税
                        ' Exclusive example: pool 1000 at 10% gives net 1000, tax 100 and total
                        ' 1100.
                        jRetSumNon = MessageDialogs.j_Num45(nCalAmtFra, jTmpNon, nTaxDcl)
                        '浮いた消費税額
                        jRetSumTax = MessageDialogs.j_Num45(nCalAmtFra, jRetSumNon * jTaxRte, nTaxDcl)
                        '非課税があればplus
                        If jTmpInc <> 0 Or jHdnTax <> 0 Then
                            jRetSumNon = jRetSumNon + MessageDialogs.j_Num45(nCalAmtFra, jTmpInc, nTaxDcl)
                            jRetSumTax = jRetSumTax + MessageDialogs.j_Num45(nCalAmtFra, jHdnTax, nTaxDcl)
                        End If
                        '合計
                        jRetSumInc = jRetSumNon + jRetSumTax
                    Case 3 '消費税加算
                        ' Mode 3 reports no tax, so net equals the rounded total.
                        jRetSumInc = MessageDialogs.j_Num45(nCalAmtFra, jTmpNon, nTaxDcl)
                        jRetSumNon = jRetSumInc
                        jRetSumTax = 0     '消費税額＝零
                End Select '消費税区分
        End Select

    End Sub

    ''' <summary>
    ''' Sets text formatting on cells 1, 2 and 9 of the cover form's customer sheet. Each cell's
    ''' input-mode setting comes from BillingLoader.Header, with 60 passed as the size argument.
    ''' </summary>
    Public Sub FormatText()

        ' The event flag is cleared before the format calls and set back to True after them.
        MessageDialogs.b0Evt = False
        With ScreenRouter.CoverForm
            Call SheetHelper.aXta_FmtTxt(.CustomerSheet, 1, 1, BillingLoader.Header.bAaoNbrIme, 60, False) '納品書番号
            Call SheetHelper.aXta_FmtTxt(.CustomerSheet, 1, 2, BillingLoader.Header.bAaoZipIme, 60, False) '郵便番号
            Call SheetHelper.aXta_FmtTxt(.CustomerSheet, 1, 9, BillingLoader.Header.bAaoTelIme, 60, False) '電話
        End With
        MessageDialogs.b0Evt = True
    End Sub

End Module
