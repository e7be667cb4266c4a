' Formats a block of rows of a property sheet cell by cell, according to each row's type text.
' FormatPropertyRange first collects per-column number settings, a combo index and a flag, from
' the detail sheet of FormatForm. For each target row it then looks up the type in AamPropTexts.
' Column by column, it either hands the cell to aXta_FmtTxt or aXta_FmtNum, or colours it from the
' type's entry in AamBackColorTable and locks it. The b0Evt flag is cleared for the whole run and
' set back to True at the end.
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Partial Module AppConfig

    ''' <summary>
    ''' Formats rows nRowStt to nRowEnd of oXta, given as 1-based row numbers. Each row is formatted
    ''' by its type text, and the number settings come from the detail sheet of FormatForm.
    ''' </summary>
    Public Sub FormatPropertyRange(ByRef oXta As Sheet, ByVal nRowStt As Integer, ByVal nRowEnd As Integer)
        ' b0Evt stays False from here until the last line of the sub, so it covers every cell
        ' change made below.
        b0Evt = False
        Dim mCol As Integer = 0
        Dim nCboIdx As Integer = 0
        Dim nXkb As Integer()
        Dim o1XkbAmc As Boolean()
        Dim nRow As Integer
        Dim h1Key As String = ""
        Dim nKey As Integer
        Dim o1Frm1 As FormatSettingsForm = FormatForm
        ' Both arrays are indexed by the target sheet column they configure (0 to 21). Only the
        ' slots filled by the loop below get values; the rest keep the defaults 0 and False.
        ReDim o1XkbAmc(21), nXkb(21)
        ' Detail row r supplies the settings for target column r - 2. For example, row 7 fills
        ' slot 5, which column 5 passes to aXta_FmtNum. Rows not listed in the Select are skipped,
        ' and if MaxRows is below 22 the later slots keep their defaults.
        For nRow = 7 To o1Frm1.DetailSheet.MaxRows
            Select Case nRow
                ' The combo value read from detail column 4 is stored one lower, with the column 5
                ' flag beside it. Both are passed together to aXta_FmtNum for the matching target
                ' column.
                Case 7 : nXkb(5) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(5) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '7:12
                Case 9 : nXkb(7) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(7) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '9:6
                Case 10 : nXkb(8) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(8) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '10:6
                Case 12 : nXkb(10) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(10) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '12:6
                ' Detail rows 16 to 22 fill slots 14 to 20, which are used by target columns 14 to
                ' 20 in the same order.
                Case 16 : nXkb(14) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(14) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '16:18
                Case 17 : nXkb(15) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(15) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '17:6
                Case 18 : nXkb(16) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(16) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '18:26
                Case 19 : nXkb(17) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(17) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '19:26
                Case 20 : nXkb(18) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(18) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '20:26
                Case 21 : nXkb(19) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(19) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '21:26
                Case 22 : nXkb(20) = nXta_Cbo(o1Frm1.DetailSheet, 4, nRow) - 1 : o1XkbAmc(20) = bXta_Get(o1Frm1.DetailSheet, 5, nRow) '22:26
            End Select
        Next nRow
        With oXta
            ' nRow and mCol are 1-based, so every Position here uses nRow - 1 and mCol - 1 to
            ' reach the sheet's 0-based cell.
            For nRow = nRowStt To nRowEnd
                ' Reads the type text from 1-based column 2, which decides how every other column
                ' of the row is formatted.
                .CellPosition = New Position(1, nRow - 1)
                h1Key = .CellText
                ' nCboIdx defaults to 1, so empty or unrecognised type text is formatted exactly
                ' like type 1.
                nCboIdx = 1 : nKey = 1
                Do
                    ' Compares against AamPropTexts(1) to (9) in order and keeps the first match.
                    ' For example, text equal to AamPropTexts(6) gives nCboIdx 6, which passes 100
                    ' for column 3 and locks columns 4 and 12.
                    If h1Key = AamPropTexts(nKey) Then nCboIdx = nKey : Exit Do 'AamPrpID
                    nKey += 1
                Loop While nKey <= 9
                ' Each case below either sets up the cell through a helper, passing the 1-based
                ' mCol and nRow directly, or paints it with the type's colour and locks it.
                For mCol = 2 To 23
                    Select Case mCol
                        Case 2 '種別
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            ' The type column is only coloured, from AamPropColorTable rather than
                            ' AamBackColorTable, and is not locked here.
                            .CellBackColor = AamPropColorTable(nCboIdx) 'AamIdx
                        Case 3 '変数名
                            Select Case nCboIdx
                                Case 6 '画面表示用
                                    ' Type 6 passes 100 where every other type passes 60.
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamHin1Ime, 100, False)
                                Case Else
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamHin1Ime, 60, False)
                            End Select
                        Case 4 '変数説明
                            Select Case nCboIdx
                                Case 6 '画面表示用
                                    ' For type 6 the description cell is not formatted as text; it
                                    ' is coloured and locked instead.
                                    .CellPosition = New Position(mCol - 1, nRow - 1)
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                                Case Else
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamHin2Ime, 60, False)
                            End Select
                        Case 5 '数値型
                            ' Only type 1 gets an editable number cell, with a neutral background
                            ' and the settings from detail row 7; every other type is coloured and
                            ' locked.
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 1 '単式
                                    Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                        o1XkbAmc(5), KetaQuantity, nXkb(5), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                    .CellBackColor = AamBackNeutral
                                Case Else
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 6 '変数長
                            Select Case nCboIdx
                                Case 1 '単式
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamTni1Ime, 60, False)
                                Case Else
                                    .CellPosition = New Position(mCol - 1, nRow - 1)
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 7 '要素数
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            ' Subtracting 1 makes cases 0, 1 and 7 match nCboIdx 1, 2 and 8. Those
                            ' three types get a number cell built from detail row 9 settings, and
                            ' all other types are locked.
                            Select Case nCboIdx - 1
                                Case 0, 1, 7 '分析日時,計算データ,関連関数,
                                    Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                        o1XkbAmc(7), KetaQuantity, nXkb(7), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                    .CellBackColor = AamBackNeutral
                                Case Else
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 8 '単位
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            ' Column 8 is formatted as a number with the amount digit settings
                            ' from detail row 10, but it is then coloured and locked for every
                            ' type.
                            Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                o1XkbAmc(8), KetaAmount, nXkb(8), KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                            .CellBackColor = AamBackColorTable(nCboIdx)
                            .CellLock = True
                        Case 9 '計算式 9:6, 44:4, 49:21, 50:24, 51:8(add-16)
                            ' Subtracting 6 maps cases 0 and 3 to nCboIdx 6 and 9, whose cells are
                            ' locked. Every other type, including unmatched text (1 - 6 = -5),
                            ' gets a text cell.
                            Select Case nCboIdx - 6
                                Case 0, 3 '計算式,ｸﾞﾙｰﾌﾟ自動計算式
                                    .CellPosition = New Position(mCol - 1, nRow - 1)
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                                Case Else
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamTekIme, 60, False)
                            End Select
                        Case 10 '可変
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 1
                                    ' Type 1 uses the settings from detail row 12 and a beige
                                    ' background.
                                    Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                        o1XkbAmc(10), KetaQuantity, nXkb(10), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                    .CellBackColor = AamBackBeige
                                Case Else
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 11 '機能説明
                            Select Case nCboIdx 'AamIdx
                                Case 1 '単式
                                    ' Only type 1 gets a text cell here, coloured beige; the
                                    ' colour line has no CellPosition of its own, so it relies on
                                    ' the position as the helper leaves it.
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamTni2Ime, 60, False)
                                    .CellBackColor = AamBackBeige
                                Case Else
                                    .CellPosition = New Position(mCol - 1, nRow - 1)
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 12 '注釈
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 6 '画面表示用
                                    ' Type 6 is the only type whose note column is locked; all
                                    ' others get a text cell on an ivory background.
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                                Case Else
                                    Call aXta_FmtTxt(oXta, mCol, nRow, Header.bAamOboeIme, 60, False)
                                    .CellBackColor = AamBackIvory
                            End Select
                        Case 13 '区分表示
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 1 '単式
                                    ' Type 1 keeps its current editor and is only turned Honeydew.
                                    ' Every other type gets a LabelEditor with empty text and is
                                    ' locked.
                                    .CellBackColor = Color.Honeydew
                                Case Else
                                    .CellEditor = New LabelEditor("")
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 14 '文字数
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 1 '単式
                                    ' Type 1 uses the settings from detail row 16.
                                    Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                        o1XkbAmc(14), KetaQuantity, nXkb(14), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                    .CellBackColor = AamBackBeige
                                Case Else
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 15 '少数桁数 16:18
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 1 '単式
                                    ' Type 1 uses the settings from detail row 17, with the
                                    ' quantity digit limits.
                                    Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                        o1XkbAmc(15), KetaQuantity, nXkb(15), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                    .CellBackColor = AamBackBeige
                                Case Else
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 16 '色可変
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Select Case nCboIdx
                                Case 1 '単式
                                    ' Type 1 uses the settings from detail row 18.
                                    Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                        o1XkbAmc(16), KetaQuantity, nXkb(16), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                                    .CellBackColor = AamBackBeige
                                Case Else
                                    .CellBackColor = AamBackColorTable(nCboIdx)
                                    .CellLock = True
                            End Select
                        Case 17 '色
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            ' Like column 8, column 17 is formatted with the amount digit settings
                            ' from detail row 19 and then locked for every type.
                            Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                o1XkbAmc(17), KetaAmount, nXkb(17), KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                            .CellBackColor = AamBackColorTable(nCboIdx)
                            .CellLock = True
                        Case 18 '19:26
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            ' Columns 18 to 20 take detail rows 20 to 22 and alternate quantity,
                            ' amount and quantity digit limits; all three are locked for every
                            ' type.
                            Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                o1XkbAmc(18), KetaQuantity, nXkb(18), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                            .CellBackColor = AamBackColorTable(nCboIdx)
                            .CellLock = True
                        Case 19 '20:26
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                o1XkbAmc(19), KetaAmount, nXkb(19), KetaAmountLimit * -1, KetaAmountLimit, False, True, False, 1)
                            .CellBackColor = AamBackColorTable(nCboIdx)
                            .CellLock = True
                        Case 20 '21:26
                            .CellPosition = New Position(mCol - 1, nRow - 1)
                            Call aXta_FmtNum(oXta, mCol, nRow, True, _
                                o1XkbAmc(20), KetaQuantity, nXkb(20), KetaQuantityLimit * -1, KetaQuantityLimit, False, True, False, 1)
                            .CellBackColor = AamBackColorTable(nCboIdx)
                            .CellLock = True
                    End Select
                Next mCol
            Next nRow
        End With
        ' Restored only after every row in nRowStt to nRowEnd has been processed.
        b0Evt = True
    End Sub

End Module
