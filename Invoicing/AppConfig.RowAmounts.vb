Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Partial Friend Module AppConfig

    '### 20160301 ADD S
    ''' <summary>
    ''' バルク_合計明細
    ''' </summary>
    ''' <param name="bRow"></param>
    ''' <param name="bSum"></param>
    ''' <remarks></remarks>
    Public Sub CalculateRowAmounts(ByVal bRow As Boolean, ByVal bSum As Boolean, ByVal nRowR As Integer, Optional ByVal bCst16Cpt As Boolean = True)

        ' When bRow is set, detail rows are recalculated: all of them when nRowR is -1, otherwise
        ' only row nRowR, counted from one. When bSum is set, the total rows are rewritten. The
        ' loop covers rows 1 to nZzc_AamRowS(False).
        Dim bWk3 As Boolean = True           '### 20181115

        ' b0Evt stays False during every cell write and is set back to True only at the end of the
        ' method.
        b0Evt = False

        ' When set from GeneralSheet row 1 column 17, Case 2 rows copy their rounded amount into
        ' profit column 19 and add it to the zSir profit totals. When clear, column 19 is blanked
        ' and those rows add no profit.
        Dim bWutNuk As Boolean = False       '### 20170914
        ' When set from GeneralSheet row 1 column 16, Case 2 rows copy their rounded amount into
        ' cost column 17 and add it to the zWutZei cost totals. When clear, column 17 is blanked
        ' and those rows add no cost.
        Dim bWutArr As Boolean = False       '### 20170914

        ' Margin percentage written to column 20 on detail rows and on total rows. It is reset to
        ' 0 before each total-row calculation so a zero denominator leaves the cell blank.
        Dim j1R As Decimal = 0
        Dim j1Wk1 As Decimal = 0
        Dim j1Wk2 As Decimal = 0
        Dim j1Wk3 As Decimal = 0
        ' Unrounded gross profit of one detail row, amount minus cost. It feeds column 19 and the
        ' margin rate.
        Dim j1WaribikiT As Decimal = 0
        ' Column 18 value, count minus the purchase discount. It is written as is, with no
        ' rounding, no range check, and no part in any total.
        Dim j1Arari As Decimal = 0
        Dim j1Juryo As Decimal = 0
        Dim j1Maisu As Decimal = 0
        Dim j1Tanka As Decimal = 0
        Dim j1WaribikiD As Decimal = 0

        Dim j1AtiSir As Decimal = 0
        ' The purchase quantity, purchase tax and discount are read from Position columns 13 to 15
        ' and cleared through setter columns 14 to 16.
        Dim j1ZeiSir As Decimal = 0

        ' Unrounded amount (j1WutAti) and cost (j1WutZei) of the current detail row. The rounded
        ' text goes to the cells, but the margin rate below uses these full values.
        Dim j1WutAti As Decimal = 0
        Dim j1WutZei As Decimal = 0
        Dim j1Cds As String = ""

        ' Running totals for amount, cost and profit, indexed by total level 1 to 3. Indexes 0 and
        ' 4 are never read or written. Each starts at zero and is zeroed again by the total rows
        ' of Cases 3 to 5 and by Case 9.
        Dim zWut(4) As Decimal
        Dim zWutZei(4) As Decimal
        Dim zSir(4) As Decimal

        Dim nIdx As Integer = 0
        ' Rounding modes indexed by DataSheet setter column number, so every column without a mode
        ' keeps 0.
        Dim nZZw1(21) As Integer
        Dim j As Integer = 0
        Dim k As Integer = 0

        '消費税端数処理方法
        With ScreenRouter.FormatForm
            ' The flags in GeneralSheet row 1, columns 16 and 17, decide whether Case 2 rows fill
            ' cost column 17 and profit column 19 and whether they add to the cost and profit
            ' totals.
            bWutArr = bXta_Get(.GeneralSheet, 1, 16)
            bWutNuk = bXta_Get(.GeneralSheet, 1, 17)

            ' The rounding modes come from DetailSheet rows 10, 19 and 21 as the combo value minus
            ' one. Each is stored at the index of the DataSheet column it rounds: nZZw1(8) for
            ' amount, nZZw1(17) for cost and nZZw1(19) for gross profit.
            For j = 7 To .DetailSheet.MaxRows
                ' A DetailSheet with fewer than 22 rows never reaches some of these cases, and
                ' those modes stay at the zero the array was created with.
                Select Case j
                    Case 10
                        ' Combo selections are stored minus one, so the first choice becomes mode
                        ' 0, the same value an unread row keeps.
                        nZZw1(8) = nXta_Cbo(.DetailSheet, 4, j) - 1
                    Case 19
                        nZZw1(17) = nXta_Cbo(.DetailSheet, 4, j) - 1
                    Case 21
                        nZZw1(19) = nXta_Cbo(.DetailSheet, 4, j) - 1
                    Case 22
                        nZZw1(20) = nXta_Cbo(.DetailSheet, 4, j) - 1
                End Select
                '
            Next j
        End With

        '
        ' → 所定行まで
        '
        nIdx = nZzc_AamRowS(False)

        ' Settings come from FormatForm, but every read and write below goes to DetailForm's
        ' DataSheet.
        With ScreenRouter.DetailForm
            '
            ' → カーソル列 →カーソル行
            '
            .DataSheet.KeyAction(CType(16, KeyAction))
            '
            ' Rowループ
            '
            For j = 1 To nIdx
                ' Cases 1, 2 and 8 are detail rows. Cases 3, 4 and 5 write totals for levels 1, 2
                ' and 3, and Case 9 only resets the totals.
                Select Case MapPropertyCode(j)
                    '
                    Case 1

                        ' When bRow is False, no cell of this row is recalculated. The bSum block
                        ' below still reads whatever the row currently shows.
                        If bRow = True Then
                            '
                            If nRowR = -1 Or nRowR = j Then
                                '
                                ' Row行目 →ワーク1
                                '
                                k = j - 1
                                Try
                                    With .DataSheet
                                        ' Position is zero-based in both axes, so Position(4, k)
                                        ' is the cell that aXta_SetTxt addresses as column 5 of
                                        ' row j. Every setter call below uses j and a column one
                                        ' higher than the matching Position.
                                        .CellPosition = New Position(4, k)
                                        j1Juryo = j_Cchg(.CellText)            '重量
                                        .CellPosition = New Position(6, k)
                                        j1Maisu = j_Cchg(.CellText)            '枚数
                                        .CellPosition = New Position(9, k)
                                        ' Price feeds both the amount and the cost, so the
                                        ' fallback to 1 below applies to both products.
                                        j1Tanka = j_Cchg(.CellText)            '単価
                                        ' A zero price is treated as 1, so the amount falls back
                                        ' to weight × count. For example, weight 2.5, count 4 and
                                        ' no price give 10. A negative price also becomes 1 below,
                                        ' and its cell is cleared.
                                        If j1Tanka = 0 Then j1Tanka = 1                                        '### 20170615  # PGM6再計算時
                                        '
                                        ' 仕入
                                        .CellPosition = New Position(13, k)
                                        j1AtiSir = j_Cchg(.CellText)    '仕入_数量
                                        .CellPosition = New Position(14, k)
                                        j1ZeiSir = j_Cchg(.CellText)    '仕入_税額
                                        .CellPosition = New Position(15, k)
                                        j1WaribikiD = j_Cchg(.CellText)   '仕入_割引
                                    End With
                                    '
                                    If j1Juryo < 0 Then
                                        ' For one specific CustomerName a negative weight is kept
                                        ' and flows into the products below. For every other name
                                        ' it becomes 0 and its cell is cleared, so the sheet shows
                                        ' what was used.
                                        If AppStartup.CustomerName = "miteno" Then
                                        Else
                                            j1Juryo = 0
                                            aXta_SetTxt(.DataSheet, 5, j, "", 1)
                                        End If
                                    End If
                                    If j1Maisu < 0 Then
                                        ' Negative counts are kept only for the three CustomerName
                                        ' values listed. For any other name they become 0 and the
                                        ' cell is blanked.
                                        Select Case AppStartup.CustomerName
                                            Case "miteno", "長沼商事株式会社", "菱和冷熱工業株式会社"
                                            Case Else
                                                j1Maisu = 0
                                                aXta_SetTxt(.DataSheet, 7, j, "", 1)
                                        End Select
                                    End If
                                    If j1Tanka < 0 Then
                                        ' A negative price becomes 1, not 0, so the amount still
                                        ' falls back to weight × count, as it does for an empty
                                        ' price.
                                        j1Tanka = 1
                                        aXta_SetTxt(.DataSheet, 10, j, "", 1)
                                    End If
                                    '### 20180322 START ----------
                                    If j1AtiSir < 0 Then
                                        ' Negative purchase quantity, tax and discount are forced
                                        ' to 0 and their cells blanked. The discount keeps a
                                        ' negative value only for one CustomerName.
                                        j1AtiSir = 0
                                        aXta_SetTxt(.DataSheet, 14, j, "", 1)
                                    End If
                                    '### 20180322 END   ----------
                                    If j1ZeiSir < 0 Then
                                        j1ZeiSir = 0
                                        aXta_SetTxt(.DataSheet, 15, j, "", 1)
                                    End If
                                    If j1WaribikiD < 0 Then
                                        Select Case AppStartup.CustomerName
                                            Case "miteno"
                                            Case Else
                                                j1WaribikiD = 0
                                                aXta_SetTxt(.DataSheet, 16, j, "", 1)
                                        End Select
                                    End If
                                    '### 20180322 START ----------
                                    j1WutAti = j1Juryo * j1Maisu * j1Tanka
                                    '### 20181115 START --->
                                    If AppStartup.CustomerName = "obmetec" Then
                                        ' For one specific CustomerName, and only when the
                                        ' optional bCst16Cpt is True (its default), the amount
                                        ' gains weight × column-15 tax × price. For example,
                                        ' weight 2, tax value 1 and price 150 add 300 to a base of
                                        ' 2 × 3 × 150 = 900, giving 1200.
                                        If bCst16Cpt = True Then
                                            j1WutAti = j1WutAti + (j1Juryo * j1ZeiSir * j1Tanka)
                                        End If
                                    End If
                                    '### 20181115 <---- END
                                    '### 20180322 END   ----------
                                    '
                                    If j1WutAti = 0 Then
                                        ' A zero amount blanks column 8 instead of writing 0, and
                                        ' the same zero-means-blank rule is kept for every result
                                        ' column below.
                                        aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                    Else
                                        ' Outside ±KetaAmountLimit only the cell is blanked.
                                        ' j1WutAti keeps the full value and still feeds gross
                                        ' profit and the margin rate below.
                                        If Not (j1WutAti < AppStartup.KetaAmountLimit * -1 OrElse j1WutAti > AppStartup.KetaAmountLimit) Then   '### 20170615
                                            '
                                            j1Cds = j_Num45(BillingLoader.Local.nCboCptFra, j1WutAti, nZZw1(8)).ToString
                                            ' The amount is rounded with the mode from DetailSheet
                                            ' row 10 before it is written. The totals later sum
                                            ' this rounded cell text, not j1WutAti.
                                            aXta_SetNum(.DataSheet, 8, j, j1Cds)
                                        Else
                                            aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                        End If
                                    End If
                                    '
                                    '### 20170615 -------------------------------------------------
                                    j1WutZei = j1Juryo * j1Tanka * j1WaribikiD
                                    ' The cost is weight × price × discount, with no count factor.
                                    ' For example, weight 2, price 150 and discount 1 give 300.
                                    ' With the earlier amount of 900, gross profit is 600.
                                    If j1WutZei = 0 Then
                                        aXta_SetTxt(.DataSheet, 17, j, "", 1)
                                    Else
                                        ' As with the amount, an out-of-range cost only blanks the
                                        ' cell, and j1WutZei still enters the profit and rate
                                        ' below.
                                        If Not (j1WutZei < AppStartup.KetaAmountLimit * -1 OrElse j1WutZei > AppStartup.KetaAmountLimit) Then    '### 20170615
                                            '
                                            j1Cds = j_Num45(BillingLoader.Local.nCboCptFra, j1WutZei, nZZw1(17)).ToString
                                            aXta_SetNum(.DataSheet, 17, j, j1Cds)
                                        Else
                                            aXta_SetTxt(.DataSheet, 17, j, "", 1)
                                        End If
                                    End If
                                    '
                                    j1Arari = j1Maisu - j1WaribikiD
                                    ' Continuing the example, count 3 and discount 1 give 2 in
                                    ' column 18.
                                    If j1Arari = 0 Then
                                        aXta_SetTxt(.DataSheet, 18, j, "", 1)
                                    Else
                                        aXta_SetNum(.DataSheet, 18, j, j1Arari.ToString)              '### 20170615
                                    End If
                                    '
                                    j1WaribikiT = j1WutAti - j1WutZei             '粗利
                                    ' The profit is taken from the unrounded amount and cost. With
                                    ' 900 and 300 it is 600, rounded with the mode from
                                    ' DetailSheet row 21. Unlike columns 8 and 17, this column has
                                    ' no KetaAmountLimit check.
                                    If j1WaribikiT = 0 Then
                                        aXta_SetTxt(.DataSheet, 19, j, "", 1)
                                    Else
                                        ' The rounded text written here is what the bSum block
                                        ' reads back from Position 18 for the profit totals.
                                        j1Cds = j_Num45(BillingLoader.Local.nCboCptFra, j1WaribikiT, nZZw1(19)).ToString
                                        aXta_SetNum(.DataSheet, 19, j, j1Cds)          '### 20170615
                                    End If
                                    '
                                    If BillingLoader.Local.AraRateEnabled = False Then    '### 20170622
                                        ' On a detail row both branches give the same rate,
                                        ' because j1WaribikiT already equals j1WutAti minus
                                        ' j1WutZei. Only the zero guards differ. For example, (900
                                        ' − 300) / 900 × 100 gives 66.66… either way.
                                        If j1WutAti <> 0 Then
                                            j1R = (j1WutAti - j1WutZei) / j1WutAti * 100
                                        Else
                                            j1R = 0
                                        End If
                                    Else        '### 20170615
                                        If bWk3 = True Then     '### 20181115
                                            If j1WaribikiT <> 0 AndAlso j1WutAti <> 0 Then
                                                j1R = j1WaribikiT / j1WutAti * 100
                                            Else
                                                j1R = 0
                                            End If
                                        End If
                                    End If
                                    ' The rate is written as the full Decimal text, with no call
                                    ' to j_Num45, on detail and total rows alike.
                                    If j1R = 0 Then
                                        aXta_SetTxt(.DataSheet, 20, j, "", 1)
                                    Else
                                        aXta_SetNum(.DataSheet, 20, j, j1R.ToString)   '### 20170615
                                    End If
                                    '
                                Catch ex As Exception
                                    ' Any exception in this block skips the rest of this row's
                                    ' writes. Cells already set stay as they are, and the loop
                                    ' carries on with the next row.
                                    Exit Try
                                End Try
                                '
                            End If
                            '
                        End If

                        ' Totals read every detail row whatever nRowR is, so recalculating a
                        ' single row still refreshes every subtotal and grand-total row.
                        If bSum = True Then     '### 20171027
                            ' k is recomputed here because the row block above may not have run
                            ' when bRow is False or nRowR names another row.
                            k = j - 1
                            Try
                                With .DataSheet
                                    ' Column 7 at a zero-based Position is the cell that
                                    ' aXta_SetNum(.., 8, j) has just written for this row. The row
                                    ' block runs before this one in the same pass, so the totals
                                    ' pick up the freshly rounded amount, cost and profit, not the
                                    ' values from before the recalculation.
                                    .CellPosition = New Position(7, k)
                                    j1Wk1 = j_Cchg(.CellText)
                                    ' Each detail row adds to all three total levels at once, and
                                    ' a total row resets only its own level and the levels below
                                    ' it.
                                    zWut(1) = zWut(1) + j1Wk1
                                    zWut(2) = zWut(2) + j1Wk1
                                    zWut(3) = zWut(3) + j1Wk1
                                    '
                                    .CellPosition = New Position(16, k)
                                    ' Cost total source: Position 16 is the cell written as setter
                                    ' column 17 above.
                                    j1Wk2 = j_Cchg(.CellText)
                                    zWutZei(1) = zWutZei(1) + j1Wk2
                                    zWutZei(2) = zWutZei(2) + j1Wk2
                                    zWutZei(3) = zWutZei(3) + j1Wk2
                                    '
                                    .CellPosition = New Position(18, k)
                                    ' Profit total source: Position 18 is setter column 19, the
                                    ' per-row rounded profit. Column 18 (j1Arari) is skipped, so
                                    ' it never reaches any total.
                                    j1Wk3 = j_Cchg(.CellText)
                                    zSir(1) = zSir(1) + j1Wk3
                                    zSir(2) = zSir(2) + j1Wk3
                                    zSir(3) = zSir(3) + j1Wk3
                                    '
                                End With
                            Catch ex As Exception
                                Exit Try
                            End Try
                        End If
                        '
                    Case 2

                        If bRow = True Then
                            If nRowR = -1 Or nRowR = j Then
                                k = j - 1
                                Try
                                    With .DataSheet
                                        .CellPosition = New Position(6, k)
                                        ' Position 6 is setter column 7, which this branch also
                                        ' writes back with the forced negative value.
                                        j1Maisu = j_Cchg(.CellText)              '売上金額
                                        ' Case 2 rows are always negative. The input is replaced
                                        ' by minus its absolute value and written back, so 1200
                                        ' and -1200 both become -1200.
                                        j1Maisu = System.Math.Abs(j1Maisu) * -1
                                    End With
                                    ' Writing back the negated value makes column 7 show the sign
                                    ' the amount uses. A zero entry is blanked.
                                    If j1Maisu = 0 Then
                                        aXta_SetTxt(.DataSheet, 7, j, "", 1)
                                    Else
                                        aXta_SetNum(.DataSheet, 7, j, j1Maisu.ToString)
                                    End If
                                    j1Cds = ""
                                    ' j1Cds was cleared just before, so a zero or out-of-range
                                    ' amount leaves it empty, and that empty text is what clears
                                    ' columns 17 and 19 below.
                                    j1WutAti = j1Maisu
                                    If j1WutAti = 0 Then
                                        aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                    Else
                                        ' Example: an entry of 1200 becomes −1200. If it lies
                                        ' within ±KetaAmountLimit, it is rounded with the column-8
                                        ' mode, and that same text may also go to columns 17 and
                                        ' 19.
                                        If Not (j1WutAti < AppStartup.KetaAmountLimit * -1 OrElse j1WutAti > AppStartup.KetaAmountLimit) Then   '### 20170615
                                            j1Cds = j_Num45(BillingLoader.Local.nCboCptFra, j1WutAti, nZZw1(8)).ToString
                                            aXta_SetNum(.DataSheet, 8, j, j1Cds)
                                        Else
                                            aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                        End If
                                    End If
                                    ' Columns 17 and 19 receive the same rounded text produced for
                                    ' column 8, each only when its GeneralSheet flag is set.
                                    ' Otherwise they are cleared.
                                    If bWutArr = True And j1Cds <> "" Then    '### 20170615
                                        aXta_SetNum(.DataSheet, 17, j, j1Cds)
                                    Else
                                        aXta_SetTxt(.DataSheet, 17, j, "", 1)
                                    End If
                                    If bWutNuk = True And j1Cds <> "" Then    '### 20170615
                                        aXta_SetNum(.DataSheet, 19, j, j1Cds)
                                    Else
                                        aXta_SetTxt(.DataSheet, 19, j, "", 1)
                                    End If
                                Catch ex As Exception
                                    Exit Try
                                End Try
                            End If
                            '
                        End If

                        ' Case 2 rows always add their amount to every level. Cost and profit are
                        ' added only under the same flags that decided whether columns 17 and 19
                        ' were filled.
                        If bSum = True Then
                            k = j - 1
                            Try
                                With .DataSheet
                                    .CellPosition = New Position(7, k)
                                    j1Wk1 = j_Cchg(.CellText)
                                    zWut(1) = zWut(1) + j1Wk1
                                    zWut(2) = zWut(2) + j1Wk1
                                    zWut(3) = zWut(3) + j1Wk1
                                    '
                                    If bWutArr = True Then
                                        ' With bWutArr set, a −1200 row adds −1200 to both the
                                        ' amount and the cost totals, so it leaves the summed
                                        ' profit margin unchanged.
                                        .CellPosition = New Position(16, k)
                                        j1Wk2 = j_Cchg(.CellText)
                                        zWutZei(1) = zWutZei(1) + j1Wk2
                                        zWutZei(2) = zWutZei(2) + j1Wk2
                                        zWutZei(3) = zWutZei(3) + j1Wk2
                                    End If
                                    '
                                    If bWutNuk = True Then
                                        ' Profit is added only when bWutNuk is set, which matches
                                        ' the condition for column 19 holding the copied amount.
                                        .CellPosition = New Position(18, k)
                                        j1Wk3 = j_Cchg(.CellText)
                                        zSir(1) = zSir(1) + j1Wk3
                                        zSir(2) = zSir(2) + j1Wk3
                                        zSir(3) = zSir(3) + j1Wk3
                                    End If
                                End With
                            Catch ex As Exception
                                Exit Try
                            End Try
                        End If
                    Case 3
                        If bSum = True Then
                            Try
                                ' Total rows are written only when bSum is True. With bSum False,
                                ' their cells keep their previous contents, even if detail rows
                                ' were recalculated.
                                If zWut(1) = 0 Then
                                    aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                Else
                                    ' Totals are sums of per-row values that were already rounded
                                    ' when written, so they are not rounded again.
                                    aXta_SetNum(.DataSheet, 8, j, zWut(1).ToString)
                                End If
                                '
                                If zWutZei(1) = 0 Then
                                    aXta_SetTxt(.DataSheet, 17, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 17, j, zWutZei(1).ToString)
                                End If
                                '
                                ' 2017/10/27 START ===>
                                If zSir(1) = 0 Then
                                    aXta_SetTxt(.DataSheet, 19, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 19, j, zSir(1).ToString)
                                End If
                                '
                                j1R = 0
                                ' On total rows the two settings can differ. With AraRateEnabled off,
                                ' the margin comes from the summed amount and cost. With it on, it
                                ' comes from the summed column-19 profits, each rounded per row
                                ' and added by Case 2 rows only when bWutNuk is set.
                                If BillingLoader.Local.AraRateEnabled = False Then    '### 20170622
                                    ' With amount total 900 and cost total 300 the rate is 66.66….
                                    ' A zero amount total leaves j1R at 0, so column 20 is
                                    ' blanked.
                                    If zWut(1) <> 0 Then
                                        '粗利率  = 粗利 / 売上金額
                                        j1R = (zWut(1) - zWutZei(1)) / zWut(1) * 100
                                    End If
                                Else
                                    If bWk3 = True Then
                                        ' Both profit and amount must be nonzero. A group whose
                                        ' profits sum to 0 gets a blank rate even when it has an
                                        ' amount.
                                        If zSir(1) <> 0 AndAlso zWut(1) <> 0 Then
                                            '粗利率  = 粗利 / 売上金額
                                            j1R = zSir(1) / zWut(1) * 100
                                        End If
                                    End If
                                End If
                                ' <=== 2017/10/27 END
                                '
                                If j1R = 0 Then
                                    aXta_SetTxt(.DataSheet, 20, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 20, j, j1R.ToString)
                                End If
                                '
                                zWut(1) = 0
                                ' Only level 1 is cleared here, so levels 2 and 3 keep
                                ' accumulating across several level-1 groups until their own total
                                ' rows.
                                zWutZei(1) = 0   '### 20171027
                                zSir(1) = 0
                                '
                            Catch ex As Exception
                                Exit Try
                            End Try
                        End If
                        '
                    Case 4
                        ' Level-2 total rows repeat the Case 3 writes using index 2 of each
                        ' accumulator.
                        If bSum = True Then
                            Try
                                If zWut(2) = 0 Then
                                    aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 8, j, zWut(2).ToString)
                                End If
                                '
                                If zWutZei(2) = 0 Then
                                    aXta_SetTxt(.DataSheet, 17, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 17, j, zWutZei(2).ToString)
                                End If
                                '
                                If zSir(2) = 0 Then
                                    aXta_SetTxt(.DataSheet, 19, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 19, j, zSir(2).ToString)
                                End If
                                '
                                j1R = 0
                                ' The same two rate formulas as Case 3 apply, using the level-2
                                ' sums.
                                If BillingLoader.Local.AraRateEnabled = False Then    '### 20170622
                                    If zWut(2) <> 0 Then
                                        j1R = (zWut(2) - zWutZei(2)) / zWut(2) * 100
                                    End If
                                Else
                                    If bWk3 = True Then
                                        If zSir(2) <> 0 AndAlso zWut(2) <> 0 Then
                                            j1R = zSir(2) / zWut(2) * 100
                                        End If
                                    End If
                                End If
                                If j1R = 0 Then
                                    aXta_SetTxt(.DataSheet, 20, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 20, j, j1R.ToString)
                                End If
                                ' A level-2 total clears level 1 as well as its own level, and
                                ' Case 5 clears all three. Example: details of 100 and 200 give a
                                ' level-1 total of 300. A further 50 then gives a level-2 total of
                                ' 350.
                                zWut(1) = 0
                                zWutZei(1) = 0   '### 20171027
                                zSir(1) = 0
                                ' Clearing level 1 as well keeps a detail row that comes after a
                                ' level-2 total from being counted in both the next level-1 group
                                ' and the previous one.
                                zWut(2) = 0
                                zWutZei(2) = 0
                                zSir(2) = 0
                            Catch ex As Exception
                                Exit Try
                            End Try
                        End If
                        '
                    Case 5
                        ' Level-3 total rows follow the same pattern using index 3, then clear
                        ' every level.
                        If bSum = True Then
                            Try
                                If zWut(3) = 0 Then
                                    aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 8, j, zWut(3).ToString)
                                End If
                                '
                                If zWutZei(3) = 0 Then
                                    aXta_SetTxt(.DataSheet, 17, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 17, j, zWutZei(3).ToString)
                                End If
                                '
                                If zSir(3) = 0 Then
                                    aXta_SetTxt(.DataSheet, 19, j, "", 1)
                                Else
                                    aXta_SetNum(.DataSheet, 19, j, zSir(3).ToString)
                                End If
                                '
                                j1R = 0
                                ' The rate again comes from the level-3 sums of amount and cost,
                                ' or of profit and amount.
                                If BillingLoader.Local.AraRateEnabled = False Then    '### 20170622
                                    If zWut(3) <> 0 Then
                                        j1R = (zWut(3) - zWutZei(3)) / zWut(3) * 100
                                    End If
                                Else
                                    If bWk3 = True Then
                                        If zSir(3) <> 0 AndAlso zWut(3) <> 0 Then
                                            j1R = zSir(3) / zWut(3) * 100
                                        End If
                                    End If
                                End If
                                If j1R = 0 Then
                                    aXta_SetNum(.DataSheet, 20, j, "")
                                Else
                                    aXta_SetNum(.DataSheet, 20, j, j1R.ToString)
                                End If
                                zWut(1) = 0
                                zWutZei(1) = 0   '### 20171027
                                zSir(1) = 0
                                zWut(2) = 0
                                zWutZei(2) = 0
                                zSir(2) = 0
                                ' After a level-3 total all nine accumulators are zero, the same
                                ' state Case 9 produces.
                                zWut(3) = 0
                                zWutZei(3) = 0
                                zSir(3) = 0
                            Catch ex As Exception
                                Exit Try
                            End Try
                        End If
                        '
                    Case 8
                        ' Case 8 rows recalculate only column 8, under the same bRow and nRowR
                        ' rules as Case 1.
                        If bRow = True Then
                            If nRowR = -1 Or nRowR = j Then
                                k = j - 1
                                Try
                                    With .DataSheet
                                        .CellPosition = New Position(6, k)
                                        j1Maisu = j_Cchg(.CellText)              '売上金額
                                    End With
                                    ' Case 8 takes the column-7 value as the amount exactly as
                                    ' entered, with no sign change and no cost or profit columns.
                                    ' It adds to the amount totals only.
                                    j1WutAti = j1Maisu
                                    ' A zero amount blanks column 8, and the range and rounding
                                    ' rules are the same as in Cases 1 and 2.
                                    If j1WutAti = 0 Then
                                        aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                    Else
                                        ' The rounding mode is the column-8 mode from DetailSheet
                                        ' row 10, as in Cases 1 and 2.
                                        If Not (j1WutAti < AppStartup.KetaAmountLimit * -1 OrElse j1WutAti > AppStartup.KetaAmountLimit) Then
                                            j1Cds = j_Num45(BillingLoader.Local.nCboCptFra, j1WutAti, nZZw1(8)).ToString
                                            aXta_SetNum(.DataSheet, 8, j, j1Cds)
                                        Else
                                            aXta_SetTxt(.DataSheet, 8, j, "", 1)
                                        End If
                                    End If
                                Catch ex As Exception
                                    Exit Try
                                End Try
                            End If
                            '
                        End If
                        '
                        If bSum = True Then
                            k = j - 1
                            Try
                                With .DataSheet
                                    ' Only the amount cell is summed, so Case 8 rows raise the
                                    ' amount totals and, through them, the denominator of every
                                    ' total-row margin rate.
                                    .CellPosition = New Position(7, k)
                                    j1Wk1 = j_Cchg(.CellText)
                                    zWut(1) = zWut(1) + j1Wk1
                                    zWut(2) = zWut(2) + j1Wk1
                                    zWut(3) = zWut(3) + j1Wk1
                                End With
                            Catch ex As Exception
                                Exit Try
                            End Try
                        End If
                        '
                    Case 9
                        ' Case 9 rows clear every level without writing anything, so the next
                        ' total starts from zero.
                        zWut(1) = 0
                        zWutZei(1) = 0   '### 20171027
                        zSir(1) = 0
                        zWut(2) = 0
                        zWutZei(2) = 0
                        zSir(2) = 0
                        zWut(3) = 0
                        zWutZei(3) = 0
                        zSir(3) = 0
                End Select
            Next j
        End With

        ' Because every Try block above swallows its exception, the flag is always restored here
        ' once the loop finishes.
        b0Evt = True

    End Sub
    '###2016026 ADD E

End Module
