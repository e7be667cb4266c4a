Option Strict Off
Option Explicit On

Partial Module AppConfig
    '
    '   Code relative to the detailed lines of AAM.
    '

    Public Sub aZzc_AamRowDel1()
        '
        '   Deleting detailed input line (one, current)
        '
        '   Parameter
        '       nothing
        '
        Dim nRow As Integer = 0

        Dim o1Sht As GrapeCity.Win.ElTabelleSheet.Sheet
        o1Sht = DetailForm.DataSheet

        ' Command enabled / disable control
        '   (!) This function is the exclusive control. DoEvents is executed here.
        Call aXta_DoEvents(DetailForm.DataSheet)

        ' ActivePosition.Row is zero-based. nRow is the one-based row shown in the message, and
        ' RemoveRow is given nRow - 1.
        nRow = o1Sht.ActivePosition.Row + 1
        ' Message check
        If StartForm.ConfirmRowDeleteCheckBox.Checked Then
            q0Msg = _
                "現在の明細行（" & nRow.ToString & "行目）を削除します。" & vbCrLf & vbCrLf & _
                "明細行を削除してよろしいですか？"
            q0Ttl = "■ 明細入力行削除 ■"
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                '
                '   (!) Exit without deleting
                '
                Exit Sub
            End If
        End If

        ' Redraw is turned off only after every early exit, so no path can leave the sheet without
        ' repainting. It is set back to True at the end.
        o1Sht.Redraw = False 'default is true

        o1Sht.RemoveRow(nRow - 1)
        Call FormatLayout(False, False, True, False) ' Setting format / break processing
        ' Setting the property of detailed line
        Call aZzc_AamPrpSet(DetailForm.DataSheet, 1, o1Max.nAamRowS, False, False)
        ' Calculation of total amount in whole
        Call CalculateRowAmounts(False, True, 0, True)

        o1Sht.Redraw = True
        o1Sht = Nothing
        '
        '   Set the changed flag
        '
        Changed = True
    End Sub

    Public Sub aZzc_AamRowDel2(ByVal bCnf As Boolean, ByVal nAryS As Integer, ByRef nRowA As Integer())
        '
        '   Deleting multi detailed lines (first to end)
        '
        '   Parameter
        '       bCnf ... True = Confirm
        '       nAryS ... Number of detailed rows
        '       nRowA ... Row used array
        '
        Dim nMaxRow As Integer = 0
        Dim nRow As Integer = 0

        ' *************************************************
        ' ***  Message check (not confirm information) ***
        ' *************************************************
        If bCnf And StartForm.ConfirmRowDeleteCheckBox.Checked Then
            q0Msg = _
                "指定の明細行（" & Format(nAryS, "###,###,##0") & "行分）を削除します。" & vbCrLf & vbCrLf & _
                "明細行を削除してよろしいですか？"
            q0Ttl = "■ 明細入力行削除 ■"
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                '
                '   (!) Exit without deleting
                '
                Exit Sub
            End If
        End If

        Dim o1Sht As GrapeCity.Win.ElTabelleSheet.Sheet
        o1Sht = DetailForm.DataSheet

        ' Command enabled / disable control
        '   (!) This function is the exclusive control. DoEvents is executed here.
        Call aXta_DoEvents(DetailForm.DataSheet)

        o1Sht.Redraw = False 'default is true

        ' *************************************
        ' ***   Deleting rows (from last)   ***
        ' *************************************
        For nRow = nAryS To 1 Step -1
            o1Sht.RemoveRow(nRowA(nRow) - 1)
        Next

        Call FormatLayout(False, False, True, False) ' Setting format / break processing

        ' Setting the property of detailed line
        nMaxRow = o1Sht.MaxRows - nAryS
        For nRow = 1 To nAryS
            Call aZzc_AamPrpSet(DetailForm.DataSheet, 1, nMaxRow + nRow, False, False)
        Next

        ' Calculation of total amount in whole
        Call CalculateRowAmounts(False, True, 0, True)

        o1Sht.Redraw = True
        o1Sht = Nothing
        '
        '   Set the changed flag
        '
        Changed = True
    End Sub

    Public Sub aZzc_AamRowIns1(ByVal nKnd As Integer)
        '
        '   Detailed line is opened (one, under the current line)
        '
        '   Parameters
        '       nKnd ... Line kind (8 = sundry)
        '
        Dim bBigBrkFlg As Boolean = False
        Dim nRow As Integer = 0
        Dim nPrp As Integer = 0
        Dim jMny As Decimal = 0

        Dim o1Sht As GrapeCity.Win.ElTabelleSheet.Sheet
        o1Sht = DetailForm.DataSheet

        ' Data in the last line
        If nZzc_AamRowS(True) = o1Sht.MaxRows Then
            q0Msg = _
                "最後の行にデータがあり、行を挿入すると最後の行が消失します。" & vbCrLf & vbCrLf & _
                "行挿入を実行しますか？"
            q0Ttl = "■ 行挿入 ■"
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                '
                '   (!) Exit without insert
                '
                Exit Sub
            End If
        End If

        nRow = o1Sht.ActivePosition.Row + 1

        If nKnd = 8 Then
            ' Find the total line above and get its amount.
            If nRow > 1 Then
                nPrp = MapPropertyCode(nRow - 1)
                '
                '   Get the amount of the total line and compute the sundries amount.
                '
                Select Case nPrp
                    Case 3 To 5
                        ' Total lines
                        bBigBrkFlg = True
                        ' The sundries amount is taken from column 8 of the total line directly
                        ' above. Example: 100,000 with a rate of 5 gives 5,000, which is written
                        ' to columns 7 and 8 of the new row.
                        jMny = jXta_Get(DetailForm.DataSheet, 8, nRow - 1)
                        ' Sundries amount = total amount * sundries rate
                        jMny = jMny * (j_Cmny(Ini.dRteZap) / 100)
                End Select
            End If
            ' A sundries row can only be inserted directly below a total line (property 3 to 5).
            ' Otherwise nothing is inserted.
            If bBigBrkFlg = False Then
                q0Msg = _
                    "雑費行の前に合計行がありません。" & vbCrLf & vbCrLf & _
                    "雑費行は合計行の金額を用いて計算いたしますので、必ず合計行の次行で行挿入してください。"
                q0Ttl = "■ 雑費行挿入 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                '
                '   (!) Exit without inserting
                '
                Exit Sub
            End If
        End If

        o1Sht.Redraw = False 'default is true

        o1Sht.InsertRow(nRow - 1)
        Call FormatLayout(False, False, True, False) ' Setting format / break processing
        ' Setting the property of detailed line
        Call aZzc_AamPrpSet(DetailForm.DataSheet, nKnd, nRow, True, True)
        Select Case True
            Case bBigBrkFlg
                ' Set the sundries amount
                If jMny <> 0 Then
                    Call aXta_SetNum(DetailForm.DataSheet, 7, nRow, jMny.ToString)
                    Call aXta_SetNum(DetailForm.DataSheet, 8, nRow, jMny.ToString)
                End If
        End Select
        ' Totals are recalculated only for these line kinds.
        Select Case nKnd
            Case 3, 4, 5, 8, 9
                ' Calculation of total amount in whole
                Call CalculateRowAmounts(False, True, 0, True)
        End Select

        o1Sht.Redraw = True
        o1Sht = Nothing
        '
        '   Set the changed flag
        '
        Changed = True
    End Sub

    ''' <summary>
    ''' This routine does not set the changed flag, so callers must set it themselves.
    ''' </summary>
    Public Sub aZzc_AamRowIns2(ByVal nKnd As Integer, ByVal nRowStt As Integer, ByVal nRowS As Integer, ByVal bSetPrp As Boolean)
        '
        '   Detailed line is opened (multiple row)
        '
        '   Parameters
        '       nKnd     ... Line kind
        '       nRowStt  ... Insert start row
        '       nRowS    ... Insert a number of row
        '       bSetPrp  ... Property setting flag
        '
        Dim nRow As Integer = 0

        Dim o1Sht As GrapeCity.Win.ElTabelleSheet.Sheet
        o1Sht = DetailForm.DataSheet

        o1Sht.Redraw = False 'default is true

        ' ActivePosition is zero-based, so this places the cursor on column 2 of the start row.
        o1Sht.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(2, nRowStt - 1)
        For nRow = nRowStt To nRowStt + nRowS - 1
            '   (!) Does not insert beyond MaxAamRows.
            If nRow <= o1Max.nAamRowS Then
                o1Sht.InsertRow(nRow - 1)
                ' Setting the property of detailed line
                Call aZzc_AamPrpSet(DetailForm.DataSheet, nKnd, nRow, False, False)
            Else
                Exit For ' Exit here
            End If
        Next
        Call FormatLayout(False, False, True, False) ' Setting format / break processing

        Select Case nKnd
            Case 3, 4, 5, 8, 9
                ' Calculation of total amount in whole
                Call CalculateRowAmounts(False, True, 0, True)
        End Select

        o1Sht.Redraw = True
        o1Sht = Nothing
    End Sub

    Public Sub aZzc_AamRowNxp()
        '
        '   Page break is inserted at the cursor position
        '
        Dim bBkFl1 As Boolean = False
        Dim nP As Integer = 0
        Dim nCol As Integer = 0
        Dim nR As Integer = 0
        Dim nR1 As Integer = 0
        Dim nR2 As Integer = 0

        With DetailForm
            Call aXta_Now(.DataSheet, nCol, nR2)
        End With

        ' Search for the top of the next page from the cursor position to the last detailed line
        For nR1 = nR2 + 1 To o1Max.nAamRowS
            nP += 1
            If bZzc_AamPgeTop(nR1) Then
                bBkFl1 = True
                Exit For
            End If
        Next

        If Not bBkFl1 Then Exit Sub

        ' Number of rows in use
        nR = nZzc_AamRowS(False)

        ' Inserted rows push used rows down, so the break is refused when the used rows no longer
        ' fit within the detail row limit.
        If (nR + nP) > o1Max.nAamRowS Then
            q0Msg = _
                "現在のカーソル位置（" & nR2.ToString & "行目）で改ページしますと、後ろのデータが消失するため、改ページ処理できません。"
            q0Ttl = "■ 明細入力改ページ ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
            Exit Sub
        Else
            q0Msg = _
                "現在のカーソル位置（" & nR2.ToString & "行目）で改ページします。" & vbCrLf & vbCrLf & _
                "よろしいですか？"
            q0Ttl = "■ 明細入力改ページ ■"
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                ' break off
                Exit Sub
            End If
            ' Insert blank lines up to the next page
            Call aZzc_AamRowIns2(1, nR2, nP, False)
            ' Move the cursor to the top of the next page
            With DetailForm
                Call aXta_Mve(.DataSheet, nCol, nR2 + nP)
            End With
        End If
        '
        '   Set the changed flag
        '
        Changed = True
    End Sub

    Public Sub aZzc_AamRowPst()
        '
        '   Detailed line is pasted
        '
        Dim nOpnRow As Integer = 0
        Dim nEndRow As Integer = 0
        Dim nMaxRow As Integer = 0
        Dim nClpRowS As Integer = 0

        nClpRowS = o1Row.nClpRowS

        ' Nothing can be pasted until a row copy or cut has filled the row clipboard.
        If nClpRowS = 0 Then
            q0Msg = _
                "行クリップボードに、貼り付ける行データがありません。" & vbCrLf & vbCrLf & _
                "明細行コピー及び明細行切り取りを実行後、明細行貼り付けを実行してください。"
            q0Ttl = "■ 明細入力行貼り付け ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            Exit Sub
        End If

        Dim nOvfFlg As Integer = 0
        nOvfFlg = nZzc_AamRowS(False)
        With DetailForm.DataSheet
            '
            '   Command invalid and valid set
            '       (!) This function is an exclusive control. DoEvents is executed here.
            '
            Call aXta_DoEvents(DetailForm.DataSheet)

            ' nOvfFlg holds the used row count, not a flag. The warning is shown when used rows
            ' plus clipboard rows exceed the detail row limit.
            If nOvfFlg + nClpRowS > o1Max.nAamRowS Then
                ' Rows in use + clipboard rows
                '   > ( MaxRows )
                q0Msg = _
                    "行データを貼り付けると、最後の方の行が最大明細行数をオーバーして消失します。" & vbCrLf & vbCrLf & _
                    "明細入力行貼り付けを実行しますか？"
                q0Ttl = "■ 明細入力行貼り付け ■"
                If n_MsgBox(2, q0Msg, q0Ttl, 30, False) <> 1 Then
                    '
                    '   (!) Exit without sticking
                    '
                    Exit Sub
                End If
            End If

            .Redraw = False 'default is true

            '
            '   Control of last line of detailed line
            '
            ' Last line of detailed line
            nOpnRow = .ActivePosition.Row + 1
            nEndRow = nOpnRow + nClpRowS - 1
            ' The last line of start line + clip board exceeds detailed input available line number
            If nEndRow > o1Max.nAamRowS Then
                nEndRow = o1Max.nAamRowS
                nClpRowS = o1Max.nAamRowS - nOpnRow + 1
            End If

            ' Applying row insertion for a number of lines
            .InsertRow(nOpnRow - 1, nClpRowS)

            ' Clipboard text fills columns 2 to 23 of the inserted rows.
            Call aXta_SetClpFlx(DetailForm.DataSheet, 2, nOpnRow, 23, nEndRow, o1Row.ClipText, 1, False)

            ' Setting of the row property
            Call FormatPropertyRange(DetailForm.DataSheet, nOpnRow, nEndRow)
            ' Setting format / break processing
            Call FormatLayout(False, False, True, False)

            ' Calculation of total amount in whole
            Call CalculateRowAmounts(False, True, 0, True)

            .Redraw = True
        End With
        '
        '   Set the changed flag
        '
        Changed = True
    End Sub

    Public Sub aZzc_AamSumPgeNon(ByRef nRetPgeS As Integer, ByRef nRetDec As Integer, ByRef bRetCma As Boolean, _
            ByRef jRetMnyK() As Decimal, ByRef jRetMnyG() As Decimal, ByRef jRetMnyA() As Decimal, ByRef jRetRte() As Decimal)
        '
        '   Summing up amount of goods etc by page & The function of rate calculation (for page of detailed line)
        '
        '   Parameters
        '       nRetPgeS ... (RET) Number of pages
        '       nRetDec  ... (RET) Number of decimal places
        '       bRetCma  ... (RET) Comma flag
        '       jRetMnyK ... (RET) Amount of goods(Becomes an array to a maximum page number)
        '       jRetMnyG ... (RET) Cost amount(Becomes an array to a maximum page number)
        '       jRetMnyA ... (RET) Amount of articles(Becomes an array to a maximum page number)
        '       jRetRte  ... (RET) Utilization rate(Becomes an array to a maximum page number)
        '
        Dim nRow As Integer = 0
        Dim nMaxRow As Integer = 0
        Dim nPg As Integer = 0
        Dim nPO As Integer = 0
        Dim nBkf As Integer = 0
        Dim jK As Decimal = 0
        Dim jG As Decimal = 0
        Dim jA As Decimal = 0
        Dim nPrt As Integer = 0

        ' Acquisition of setting value
        With FormatForm
            ' Page number of available detailed lines
            nRow = nXta_Get(.GeneralSheet, 1, 14)
            nMaxRow = nXta_Get(.GeneralSheet, 1, 15)
            ' Calculation of number of pages
            nRetPgeS = CalcPageCount(nRow, nMaxRow)
            ' Number of columns after decimal point
            nRetDec = nXta_Cbo(.DetailSheet, 4, 10) - 1
            ' Comma
            bRetCma = bXta_Get(.DetailSheet, 5, 10)
        End With
        ' Number of rows in use
        nMaxRow = nZzc_AamRowS(False)
        ' The upper bound is pages + 2. Indexes 1 to nRetPgeS hold the pages, and nRetPgeS + 1
        ' holds the overall total.
        nBkf = nRetPgeS + 1 + 1
        '   Assign memory securing
        '       (Pages from 1 to the total page number, then the whole)
        ReDim jRetMnyK(nBkf), jRetMnyG(nBkf), jRetMnyA(nBkf), jRetRte(nBkf)

        ' *******************************
        ' ***     Sum up by page      ***
        ' *******************************
        With DetailForm
            ' nPg stays 0 until the first page top, so rows before it add into index 0. That index
            ' is not part of the overall total.
            For nRow = 1 To nMaxRow
                If bZzc_AamPgeTop(nRow) Then
                    ' Next page
                    nPg = nPg + 1
                    ' A page top beyond the configured page count ends the summing, so later rows
                    ' are ignored.
                    If nPg > nRetPgeS Then
                        ' Summing up of last page (break off)
                        Exit For
                    End If
                End If
                Select Case MapPropertyCode(nRow)
                    Case 1, 2
                        ' Detail lines
                        jK = jZzc_Get(8, nRow)
                        jG = jZzc_Get(17, nRow)
                        jA = jZzc_Get(19, nRow)
                        ' Sum up to the page counter
                        jRetMnyK(nPg) += jK
                        jRetMnyG(nPg) += jG
                        jRetMnyA(nPg) += jA
                    ' Sundries add to the goods amount only, not to cost or articles, so they
                    ' raise the margin rate.
                    Case 8
                        ' Sundries line. Attention: Sundries amount is included in income amount.
                        jK = jZzc_Get(8, nRow)
                        ' Sum up to the page counter
                        jRetMnyK(nPg) += jK
                    Case 9
                        ' Breaking line: amounts of the pages so far are cleared
                        For nPrt = 1 To nPg
                            jRetMnyK(nPrt) = 0
                            jRetMnyG(nPrt) = 0
                            jRetMnyA(nPrt) = 0
                        Next
                End Select
            Next
        End With
        '   Adding the page for whole
        nPO = nRetPgeS + 1 ' Whole page
        For nBkf = 1 To nRetPgeS
            jRetMnyK(nPO) += jRetMnyK(nBkf)
            jRetMnyG(nPO) += jRetMnyG(nBkf)
            jRetMnyA(nPO) += jRetMnyA(nBkf)
        Next

        ' *******************************
        ' ***   Calculation of rate   ***
        ' *******************************
        For nBkf = 1 To nRetPgeS + 1 ' Even the total page calculates
            ' A page with no goods amount keeps rate 0, which avoids dividing by zero. Example:
            ' goods 200,000 and cost 150,000 give (50,000 / 200,000) * 100 = 25.
            If jRetMnyK(nBkf) <> 0 Then
                jRetRte(nBkf) = ((jRetMnyK(nBkf) - jRetMnyG(nBkf)) / jRetMnyK(nBkf)) * 100
            End If
        Next
    End Sub
End Module
