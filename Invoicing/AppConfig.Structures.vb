' Declares the value structures that hold search, application, limits, clipboard, selection and
' feature-flag state, and adds helpers that work on the program's grid sheets through the forms
' exposed by ScreenRouter. UpdateGroupLabel builds the start form's caption from the current group
' and two sheet cells, and CalculateTaxFigures turns two combo indexes into one tax code before
' handing it to a_MnyTax. The three Find functions scan their own sheet from just past the active
' row, wrap to row 1 and stop after one full pass, matching cell text against Find.FindText1 with
' n_Instr. ChangePrinter must be called with 1 before 2, since the name saved by the first call is
' what the second restores.
Imports GrapeCity.Win.ElTabelleSheet

Partial Module AppConfig

    ''' <summary>
    ''' Search state: an entered flag, a kind string and eight text slots; the Find functions in
    ''' this module match only against FindText1 of their Find value.
    ''' </summary>
    Structure FndStr                                            '検索
        Dim IsEntered As Boolean
        Dim Kind As String
        Dim FindText1 As String
        '郵便処理向け　'Easy1グループ　'その他
        Dim FindText2 As String                                 'FndStr2　2012/04/19以前_6.0.0.0
        Dim FindText3 As String
        Dim FindText4 As String
        Dim FindText5 As String
        Dim FindText6 As String                                 '2016/09/12　郵便処理向け
        Dim FindText7 As String                                 'クイック項目検索・ｸｲｯｸ項目一覧'クイック入力_F9　214/11/18_6.0.16.0
        Dim FindText8 As String                                 'Find6            2017/08/30
    End Structure

    ''' <summary>
    ''' Application-wide settings; nGrpNow is the index into AppStartup.GroupNames that
    ''' UpdateGroupLabel reads.
    ''' </summary>
    Structure AppStr
        Dim nKndApp As Integer
        Dim Edition As String
        Dim UserCount As Integer
        Dim qAppNme As String                                   'アプリケーション名
        Dim AppTitle As String
        Dim Version As String                                   'バージョン
        Dim DbNotice As String
        Dim nGrpNow As Integer
        '-------------------------------------------------------- FndStr2
        Dim nMdiWin As Integer                                  'MDI画面向け　Start Left Top Width Height
        Dim MdiLeft As Integer
        Dim nMdiTop As Integer
        Dim MdiWidth As Integer
        Dim MdiHeight As Integer
        Dim UpdateLevel As Integer                              '2017.12.26     FndStr2
        '-------------------------------------------------------- DKO.NET用
        Dim DkoExpanded As Boolean
        Dim DkoAppName As String
        Dim nDkoUse As Integer
        Dim DkoUserCount As Integer
        Dim DkoPath As String
    End Structure

    '2010.05.09   rc2向け
    Structure MaxStr
        '-------------------------- 2016/06/14
        Dim nAamRowS As Integer                                 'mAam     2016/08/09
        Dim nAamMin As Integer                                  'mAam
        Dim nAamMax As Integer                                  'mAam
        Dim nAamAdd As Integer                                  'mAam     2015/09/21
        Dim nAarOneRowS As Integer                              'mAar     2016/08/09
        Dim nAasRowS As Integer
        Dim nCopS As Integer
        Dim nCtgS As Integer
        Dim nGrpS As Integer
        Dim nMasS As Integer                                    'mAas     2016/08/09
        Dim nMasDivS As Integer                                 'mAas     2016/08/09
        Dim nPrfS As Integer
        Dim nLgoS As Integer                                    'mLgo
        Dim nJmpAas As Integer                                  'Ent_Fnd2 2016/10/20
        Dim nJmpPrv As Integer                                  'Click,ValueChanged用
    End Structure

    Structure CnvStr
        Dim nMasRowS As Integer
        Dim MasterClipboard As String
    End Structure

    ''' <summary>
    ''' A style string plus ten fixed copy slots, so at most ten values can be held at a time.
    ''' </summary>
    Structure CopStr
        Dim qStl As String
        Dim CopyValue01 As String
        Dim CopyValue02 As String
        Dim CopyValue03 As String
        Dim CopyValue04 As String
        Dim CopyValue05 As String
        Dim CopyValue06 As String
        Dim CopyValue07 As String
        Dim CopyValue08 As String
        Dim CopyValue09 As String
        Dim CopyValue10 As String
    End Structure

    Structure TnkStr
        Dim IsEntered As Boolean
        Dim Kind As Integer
        Dim jNum As Decimal
    End Structure

    Structure RowStr
        Dim nClpRowS As Integer
        Dim ClipText As String
    End Structure

    '--------------------------------------- 2016/06/14
    Structure PwdStr
        Dim qKnd As String                                      'ZxLvl済の１
        Dim qPwdSve As String
        Dim SameAsPrevious As Boolean                           'ZxLvl処理の必要が無い
    End Structure

    ''' <summary>
    ''' Entry flag and kind, plus the start and end row of a row range.
    ''' </summary>
    Structure DioStr
        Dim IsEntered As Boolean
        Dim Kind As Integer
        Dim nRowStt As Integer
        Dim nRowEnd As Integer
    End Structure

    Structure z161Str                                           'z161 Case 1.ExcelAWM.Aam.xla
        Dim bEnt As Boolean
        Dim nPgeStt As Integer
        Dim nPgeS As Integer
    End Structure

    Structure SelStr                                            '選択　2017/10/12_6.0.24.0
        Dim IsEntered As Boolean
        Dim Kind As String                                      '入力書式のボタンで入力アシスト区分
        Dim Selection As Integer                                '選択　2017/06/15_6.0.20.0
        Dim SelectionText As String
        Dim bAll As Boolean                                     'すべて
        Dim nSelS As Integer                                    '入力書式のボタンで入力アシスト設定の項目数
        Dim ClipText As String                                  '選択中の項目
    End Structure

    ''' <summary>
    ''' Feature switches, one Boolean each; bRowZap is the one field with no entry in the list
    ''' above.
    ''' </summary>
    Structure FncStr
        ' bAamAdd　：Aam追加　2015/08/27
        ' bAarPge　：QTAarXta_FooterKeyDown　2016/08/12
        ' bBakAuto　：バックアップ　2016/07/02
        ' bBil　：画面位置向け　AarBil　2016/02/10
        ' bCost　：明細　2017/07/21
        ' bFra　：画面位置向け　Aao1Fra　2016/01/27
        ' bMal　：メイル　一般コース向け　2016/03/17
        ' bMlx　：メイル   有料コース向け　2016/12/01　　　　　Aam　2017/03/24
        ' bNbx　：ねぎと計画x向け　2017/06/03
        ' bPdf　：印刷プレヴュー・ｐＤＦ日付指定設定　2016/11/22
        ' bPwd　：パスワード　2015/09/16
        ' bRowKil　：QTAao1Clp_RowKil　2016/08/12
        ' bSch　：検索　Aas　2016/02/09
        ' bSir　：領収書等印字-header    2015/12/16
        ' bSumS　：QTAao1Xta_ColumnsSummation 2016/07/02
        ' bSuuS　：Aarの1と7の数	2015/11/09
        ' bTax　：税計算　2015/09/22
        ' bTnk　：画面位置向け　Aao1Tnk　2016/01/25
        ' bUnique：Uniqueメソッドは密かに存在	Aam	2015/09/17
        ' bZipAdr：zipcode.dbからaddress1を求める_2014/10/11
        Dim bAamAdd As Boolean
        Dim bAarPge As Boolean
        Dim bBakAuto As Boolean
        Dim bBil As Boolean
        Dim bCost As Boolean
        Dim bFra As Boolean
        Dim bMal As Boolean
        Dim bMlx As Boolean
        Dim bNbx As Boolean
        Dim bPdf As Boolean
        Dim bPwd As Boolean
        Dim bRowKil As Boolean
        Dim bRowZap As Boolean
        Dim bSch As Boolean
        Dim bSir As Boolean
        Dim bSumS As Boolean
        Dim bSuuS As Boolean
        Dim bTax As Boolean
        Dim bTnk As Boolean
        Dim bUnique As Boolean
        Dim bZipAdr As Boolean
    End Structure

    ''' <summary>
    ''' Passing "aas" leaves only the current group name; any other value, including an empty
    ''' string, appends two sheet cells. For example, group "A", customer cell "B" and heading "C"
    ''' give "A ｜ B ｜ C".
    ''' </summary>
    Public Sub UpdateGroupLabel(ByVal qKnd As String)           'mAao3  2016/03/20
        Dim qGrpSub As String
        Dim qGrpNme As String
        Dim qGrpA As String
        ' Raises an exception if nGrpNow is outside the bounds of the GroupNames array.
        qGrpA = AppStartup.GroupNames(o1App.nGrpNow)            '現在のグループ
        Select Case qKnd
            Case "aas"
            Case Else
                '++++++++++++++++++++++++++++++++++++++++          Start
                With ScreenRouter.FormatForm
                    qGrpSub = SheetHelper.qXta_Get(.GeneralSheet, 1, 1, 1, False)    '見出し
                End With
                With ScreenRouter.CoverForm
                    qGrpNme = SheetHelper.qXta_Get(.CustomerSheet, 1, 6, 1, False)     '仕入先1     2017/12/04
                End With
                qGrpA = qGrpA & " ｜ " & qGrpNme & " ｜ " & qGrpSub '2017/12/04
                '++++++++++++++++++++++++++++++++++++++++          End
        End Select
        '2016/09/12　郵便処理向け
        ScreenRouter.StartForm.GroupLabel.Text = qGrpA
    End Sub

    ''' <summary>
    ''' Results go into jRetZ14A(1) through (3), so the caller's array needs an upper bound of at
    ''' least 3; element 0 is never touched.
    ''' </summary>
    Public Sub CalculateTaxFigures(ByVal nCboTaxKnd As Integer, _
                            ByVal nCboTaxFra As Integer, _
                            ByVal jTaxRte As Decimal, _
                            ByRef jRetZ14A() As Decimal)
        Dim nTaxKnd As Integer
        Dim jAamH08 As Decimal
        ' Code 0 stays in place for any combination not matched below, such as a rounding index of
        ' 0 for the taxable or non-taxable kinds.
        nTaxKnd = 0
        jAamH08 = 0
        ' The mapping is 3*(kind-1)+rounding for kinds 1 and 2, and a flat 7 for kind 3 whatever
        ' the rounding. For example, kind 2 with rounding 3 gives 6.
        Select Case nCboTaxKnd                                  '"課税" & vbTab & "非課税" & vbTab & "免税"
            Case 1                                              '"課税"
                Select Case nCboTaxFra
                    Case 1                                      '"切上"
                        nTaxKnd = 1
                    Case 2                                      '"四捨五入"
                        nTaxKnd = 2
                    Case 3                                      '"切捨"
                        nTaxKnd = 3
                End Select
            Case 2                                              '"非課税"
                Select Case nCboTaxFra
                    Case 1
                        nTaxKnd = 4
                    Case 2
                        nTaxKnd = 5
                    Case 3
                        nTaxKnd = 6
                End Select
            Case 3                                              '"免税"
                nTaxKnd = 7
        End Select
        With ScreenRouter.StartForm
            ' Only the amount in this one cell of Z141Sheet is taxed, and the rate comes from the
            ' caller.
            jAamH08 = SheetHelper.jXta_Get(.Z141Sheet, 1, 16)   '内消費税額
        End With
        Call MessageDialogs.a_MnyTax(nTaxKnd, 0, jTaxRte, jAamH08, jRetZ14A(1), jRetZ14A(2), jRetZ14A(3))
    End Sub

    ''' <summary>
    ''' Scans a fixed set of columns in each row of the detail sheet, starting with the row after
    ''' the end row, and stops at the first match or after the end row has been scanned.
    ''' </summary>
    Private Function FindInAamSheet() As Boolean                '2016/08/10
        FindInAamSheet = False                                  '見つからない
        Dim nRowMax As Integer
        Dim nRowEnd As Integer
        Dim nRowP As Integer
        Dim nRow1 As Integer
        Dim qRetFnd1 As String
        Dim nRowF As Integer
        Dim nColF As Integer
        nRowMax = nZzc_AamRowS(False)                           'mAam
        With ScreenRouter.DetailForm.DataSheet
            With .ActivePosition
                ' The column is read but not used; only the row decides where scanning starts and
                ' stops.
                nColF = .Column + 1
                nRowF = .Row + 1
                Select Case nRowF
                    Case 1 To nRowMax                           'ｱｸﾃｨﾌﾞ｢計｣行からの検索のため
                        nRowEnd = nRowF
                    Case Else
                        nRowEnd = nRowMax
                End Select
            End With
            ' The check comes after the active position is read, so an empty sheet returns False
            ' without scanning.
            If nRowMax < 1 Then Exit Function
            ' nRow1 is passed as the first Position coordinate and nRowP as the second, the same
            ' order jZzc_Get uses for column and row.
            nRow1 = 3                                           '3行から検索開始　2016/08/10_6.0.9.0
            nRowP = nRowEnd + 1
            Do
                Try
                    ' Each step moves the sheet's current cell. On a miss it is left at the last
                    ' cell visited, not restored.
                    .CellPosition = New Position(nRow1 - 1, nRowP - 1)
                    qRetFnd1 = .CellText
                    If MessageDialogs.n_Instr(qRetFnd1, Find.FindText1, BillingLoader.Local.bFndFzy, 1) > 0 Then
                        With ScreenRouter.DetailForm
                            Call SheetHelper.aXta_Mve(.DataSheet, nRow1, nRowP)
                        End With
                        FindInAamSheet = True
                        Exit Do
                    End If

                Catch ex As Exception
                End Try
                '---------------------
                '2016/09/15    １行おきと計算方法
                '3｜計算方法｜キャプションを追加
                '---------------------
                nRow1 += 1
                ' With 8 and 13 skipped, each row checks columns 3 to 7, 9 to 12 and 14 to 16,
                ' which is 12 cells.
                Select Case nRow1
                    Case 8, 13
                        nRow1 += 1                              '2016/09/15
                    Case Else
                        ' Example: nRowMax 5 and active row 2 give nRowEnd 2, so rows 3, 4, 5, 1
                        ' and 2 are scanned, and the loop ends once row 2's column 16 is passed.
                        If nRow1 > 16 Then
                            If nRowP = nRowEnd Then
                                Exit Do
                            End If
                            nRow1 = 3
                            nRowP += 1
                            If nRowP > nRowMax Then nRowP = 1
                        End If
                End Select
            Loop
        End With
    End Function

    ''' <summary>
    ''' Checks only the second column of each row (zero-based 1 in Position, one-based 2 in
    ''' aXta_Mve). It goes from the row after the end row, wraps at nRowMax and finishes on the end
    ''' row itself.
    ''' </summary>
    Private Function FindInAarSheet() As Boolean                '2015/12/28
        FindInAarSheet = False                                  '見つからない
        Dim nRowMax As Integer
        Dim nRowEnd As Integer
        Dim nRow1 As Integer
        Dim qRetFnd1 As String
        Dim nRowF As Integer
        nRowMax = nZzc_AarRowS()                                'mAar     2016/08/09
        With ScreenRouter.RemarksForm.RemarksSheet
            With .ActivePosition
                nRowF = .Row + 1
                Select Case nRowF
                    Case 1 To nRowMax
                        nRowEnd = nRowF
                    Case Else
                        nRowEnd = nRowMax
                End Select
            End With
            ' Returns False on an empty sheet. Unlike the detail-sheet search there is no Try
            ' here, so an exception from the sheet reaches the caller.
            If nRowMax < 1 Then Exit Function
            nRow1 = nRowEnd
            Do
                nRow1 += 1
                If nRow1 > nRowMax Then
                    nRow1 = 1
                End If
                ' Example: nRowMax 4 with the active row outside 1 to 4 gives nRowEnd 4, so rows
                ' 1, 2, 3 and 4 are checked in that order.
                .CellPosition = New Position(1, nRow1 - 1)
                qRetFnd1 = .CellText
                If MessageDialogs.n_Instr(qRetFnd1, Find.FindText1, BillingLoader.Local.bFndFzy, 1) > 0 Then
                    With ScreenRouter.RemarksForm
                        Call SheetHelper.aXta_Mve(.RemarksSheet, 2, nRow1)
                        FindInAarSheet = True
                        Exit Do
                    End With
                End If
                ' The end row is tested after the match check, so it is searched last and not
                ' skipped.
                If nRow1 = nRowEnd Then
                    Exit Do
                End If
            Loop
        End With
    End Function

    ''' <summary>
    ''' Matches against qXta_Clp text built from the bounds 3 and 22 for each row. It starts at the
    ''' row below the active one and uses the sheet's MaxRows, not a counted row total.
    ''' </summary>
    Private Function FindInAasSheet() As Boolean
        FindInAasSheet = False                                  '見つからない
        Dim nRowEnd As Integer
        Dim nRow1 As Integer
        Dim nRowF As Integer
        Dim nColF As Integer
        Dim nRowMax As Integer
        Dim qRetFnd1 As String
        ' The fixed 22 is the upper bound passed to qXta_Clp, not a row count.
        nRowEnd = 22
        With ScreenRouter.ListForm
            With .DataSheet
                nRowMax = .MaxRows
                With .ActivePosition
                    nColF = .Column + 1
                    nRowF = .Row + 1
                End With
            End With
            nRow1 = nRowF
            Do
                nRow1 += 1
                If nRow1 > nRowMax Then
                    nRow1 = 1
                End If
                qRetFnd1 = SheetHelper.qXta_Clp(.DataSheet, 3, nRow1, nRowEnd, nRow1, 1)   'mCmnGrd
                If MessageDialogs.n_Instr(qRetFnd1, Find.FindText1, BillingLoader.Local.bFndFzy, 1) > 0 Then
                    ' On a match the cursor moves to the found row but stays in the column that
                    ' was active before the search.
                    Call SheetHelper.aXta_Mve(.DataSheet, nColF, nRow1)
                    FindInAasSheet = True
                    Exit Do
                End If
                ' The search stops once it wraps back to the active row, so that row is searched
                ' last.
                If nRow1 = nRowF Then
                    Exit Do
                End If
            Loop
        End With
    End Function

    ''' <summary>
    ''' Order 1 stores the current default printer name in the Static variable, which keeps its
    ''' value between calls, and then calls b_PrtChgWMI. Order 2 passes that stored name to
    ''' b_PrtSetWMI.
    ''' </summary>
    Private Function ChangePrinter(ByVal nOdr As Integer) As Boolean
        Dim oPrt As System.Drawing.Printing.PrintDocument
        Static _cachedName As String = ""
        ChangePrinter = False
        Select Case nOdr
            Case 1
                oPrt = New System.Drawing.Printing.PrintDocument '現在の印刷機を得る
                _cachedName = oPrt.PrinterSettings.PrinterName
                ' Only a failed change under order 1 gives False. The result of order 2 goes to
                ' b0Dmy, and any other order value does nothing and returns True.
                If MessageDialogs.b_PrtChgWMI() = False Then
                    Exit Function
                End If
            Case 2
                MessageDialogs.b0Dmy = MessageDialogs.b_PrtSetWMI(_cachedName)   '印刷機変更
        End Select
        ChangePrinter = True
    End Function

    ''' <summary>
    ''' Arguments are one-based and converted to the zero-based Position; reading a value also moves
    ''' the detail sheet's current cell.
    ''' </summary>
    Private Function jZzc_Get(ByVal nCol As Integer, ByVal nRow As Integer) As Decimal
        With ScreenRouter.DetailForm.DataSheet
            .CellPosition = New Position(nCol - 1, nRow - 1)
            Try
                ' If CDec throws, for example on non-numeric text, the exception is swallowed and
                ' the function returns Decimal's default 0.
                jZzc_Get = CDec(.CellValue)
            Catch ex As Exception
            End Try
        End With
    End Function

End Module
