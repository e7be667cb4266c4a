Imports System.Runtime.CompilerServices
Imports GrapeCity.Win.ElTabelleSheet

' SheetHelper: what the helpers keep per sheet, and the cell access they share.
Partial Public Module SheetHelper

#Region "Per sheet"

    ' What SheetHelper keeps for one sheet: its settings from aXta_Ini, the column widths to
    ' restore, cell formats, number tags and the undo text.
    Private Class XtaInf
        Public oSet As XtaStr
        Public nWid() As Integer
        Public oFmt As New Dictionary(Of Long, XtaFmt)
        Public oTag As New Dictionary(Of Long, Integer)
        Public qUdo As String
        Public nUdoCol1 As Integer
        Public nUdoRow1 As Integer
        Public nUdoCol2 As Integer
        Public nUdoRow2 As Integer
    End Class

    ' A cell or column format: nKnd 1 text, 2 number, 3 date.
    Private Class XtaFmt
        Public nKnd As Integer
        Public bIme As Boolean
        Public nLen As Integer
        Public bSep As Boolean
        Public nInt As Integer
        Public nDec As Integer
        Public jMin As Decimal
        Public jMax As Decimal
        Public bZero As Boolean
        Public bRit As Boolean
        Public bAsc As Boolean
        Public bNul As Boolean
    End Class

    Private ReadOnly o2XtaInf As New ConditionalWeakTable(Of Sheet, XtaInf)

    Private Function oXtaInf(ByVal oXta As Sheet) As XtaInf
        Return o2XtaInf.GetValue(oXta, Function(o) New XtaInf With {.oSet = New XtaStr With {.bCelEdt = True, .bResizeCol = True, .nOprMod = eXta_Fnc.Edi}})
    End Function

    ' Key of a cell (1-based); row 0 stands for a whole column.
    Private Function nXtaKey(ByVal nCol As Integer, ByVal nRow As Integer) As Long
        Return CLng(nCol) * 10000000L + nRow
    End Function

#End Region

#Region "Ranges"

    ' True when (nCol, nRow) is a cell of the sheet.
    Private Function bXtaCel(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Boolean
        Return nCol >= 1 AndAlso nRow >= 1 AndAlso nCol <= oXta.MaxColumns AndAlso nRow <= oXta.MaxRows
    End Function

    ' A 1-based range made valid: -1 (or 0) as a column means all columns, as a row all rows;
    ' the corners are put in order and cut to the sheet. False when nothing of it is left.
    Private Function bXtaRng(ByVal oXta As Sheet, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer,
                             ByRef nC1 As Integer, ByRef nR1 As Integer, ByRef nC2 As Integer, ByRef nR2 As Integer) As Boolean
        If nCol1 < 1 OrElse nCol2 < 1 Then
            nC1 = 1 : nC2 = oXta.MaxColumns
        Else
            nC1 = Math.Min(nCol1, nCol2) : nC2 = Math.Max(nCol1, nCol2)
        End If
        If nRow1 < 1 OrElse nRow2 < 1 Then
            nR1 = 1 : nR2 = oXta.MaxRows
        Else
            nR1 = Math.Min(nRow1, nRow2) : nR2 = Math.Max(nRow1, nRow2)
        End If
        nC2 = Math.Min(nC2, oXta.MaxColumns)
        nR2 = Math.Min(nR2, oXta.MaxRows)
        Return nC1 <= nC2 AndAlso nR1 <= nR2
    End Function

#End Region

#Region "Numbers"

    ' Number text (thousands separators, full-width digits and a sign allowed) to Decimal.
    Private Function bXtaNum(ByVal qTxt As String, ByRef jRet As Decimal) As Boolean
        Dim oCul As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Dim oSty As System.Globalization.NumberStyles = System.Globalization.NumberStyles.Number
        If qTxt Is Nothing Then Return False
        qTxt = qTxt.Trim
        If qTxt = "" Then Return False
        If Decimal.TryParse(qTxt, oSty, oCul, jRet) Then Return True
        Return Decimal.TryParse(StrConv(qTxt, VbStrConv.Narrow), oSty, oCul, jRet)
    End Function

    ' A Decimal as plain number text ("1234.5", no separators, no trailing zeros).
    Private Function qXtaNum(ByVal jVal As Decimal) As String
        Dim qRet As String = jVal.ToString(System.Globalization.CultureInfo.InvariantCulture)
        If qRet.Contains(".") Then qRet = qRet.TrimEnd("0"c).TrimEnd("."c)
        Return qRet
    End Function

#End Region

#Region "Cells"

    ' The kind of a cell: "txt", "num", "dte", "chk", "cbo", "btn" or "lbl".
    Private Function qXtaKnd(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As String
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        Dim oEdt As Editors.Editor = oXta.CellEditor
        If TypeOf oEdt Is Editors.NumberEditor Then Return "num"
        If TypeOf oEdt Is Editors.DateEditor Then Return "dte"
        If TypeOf oEdt Is Editors.CheckBoxEditor Then Return "chk"
        If TypeOf oEdt Is Editors.ComboEditor Then Return "cbo"
        If TypeOf oEdt Is Editors.ButtonEditor Then Return "btn"
        If TypeOf oEdt Is Editors.LabelEditor Then Return "lbl"
        Return "txt"
    End Function

    ' The text of a cell (item text of a list cell, True/False of a check cell).
    Private Function qXtaCelTxt(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As String
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        Return If(oXta.CellText, "")
    End Function

    ' Writes text into a cell in the way of its kind: a list cell picks the item of that text, a
    ' check cell is ticked by 1/True (or any number but 0).
    Private Sub aXtaCelPut(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qTxt As String)
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        oXta.CellText = If(qTxt, "")
    End Sub

    Private Function bXtaChkGet(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Boolean
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        Return MessageDialogs.b_Cchg(oXta.CellValue)
    End Function

    Private Sub aXtaChkSet(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bVal As Boolean)
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        oXta.CellValue = bVal
    End Sub

    ' Selected item of a list cell, 1-based (0: none).
    Private Function nXtaCboGet(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Integer
        Dim nIdx As Integer = -1
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        If TypeOf oXta.CellEditor IsNot Editors.ComboEditor Then Return 0
        If Not Integer.TryParse(Convert.ToString(oXta.CellValue), nIdx) Then Return 0
        Return nIdx + 1
    End Function

    Private Sub aXtaCboSet(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nIdx As Integer)
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        oXta.CellValue = nIdx - 1
    End Sub

    ' Makes the cells of a range (1-based) list cells with these items (a selected text is kept
    ' if it is one of them).
    Private Sub aXtaCboItm(ByVal oXta As Sheet, ByVal nC1 As Integer, ByVal nR1 As Integer, ByVal nC2 As Integer, ByVal nR2 As Integer, ByVal qItm() As String)
        oXta.CellRange = New Range(nC1 - 1, nR1 - 1, nC2 - 1, nR2 - 1)
        oXta.CellEditor = New Editors.ComboEditor(qItm)
    End Sub

    ' True when the cell cannot be typed in.
    Private Function bXtaLck(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Boolean
        oXta.CellPosition = New Position(nCol - 1, nRow - 1)
        If oXta.Protect AndAlso oXta.CellLock Then Return True
        If Not oXta.CellEnabled Then Return True
        Select Case qXtaKnd(oXta, nCol, nRow)
            Case "btn", "lbl" : Return True
        End Select
        Return False
    End Function

    ' Gives cells the cell type of a format: text (maximum length), number (decimals,
    ' alignment) or date.
    Private Sub aXtaFmtCel(ByVal oXta As Sheet, ByVal nC1 As Integer, ByVal nR1 As Integer, ByVal nC2 As Integer, ByVal nR2 As Integer, ByVal oFmt As XtaFmt)
        Dim nC As Integer = 0
        oXta.CellRange = New Range(nC1 - 1, nR1 - 1, nC2 - 1, nR2 - 1)
        Select Case oFmt.nKnd
            Case 1 : oXta.CellEditor = New Editors.TextEditor With {.MaxLength = Math.Max(0, oFmt.nLen)}
            Case 2 : oXta.CellEditor = New Editors.NumberEditor With {.DecimalPlaces = oFmt.nDec}
            Case 3 : oXta.CellEditor = New Editors.DateEditor()
        End Select
        If oFmt.nKnd = 2 AndAlso nR1 = 1 AndAlso nR2 = oXta.MaxRows Then
            For nC = nC1 To nC2
                oXta.Columns(nC - 1).AlignHorizontal = If(oFmt.bRit, AlignHorizontal.Right, AlignHorizontal.Left)
            Next
        End If
    End Sub

    ' Font of cells (1-based range).
    Private Sub aXtaFnt(ByVal oXta As Sheet, ByVal nC1 As Integer, ByVal nR1 As Integer, ByVal nC2 As Integer, ByVal nR2 As Integer, ByVal oFnt As Font)
        oXta.CellRange = New Range(nC1 - 1, nR1 - 1, nC2 - 1, nR2 - 1)
        oXta.CellFont = oFnt
    End Sub

    ' Font size of all column and row header cells.
    Private Sub aXtaHedFnt(ByVal oXta As Sheet, ByVal sSiz As Single)
        Dim oFnt As Font = New Font(oXta.ColumnHeaders(0).Font.FontFamily, sSiz)
        Dim i As Integer = 0
        Dim h As Integer = 0
        For i = 0 To oXta.MaxColumns - 1
            For h = 0 To oXta.ColumnHeaderRowCount - 1
                oXta.ColumnHeaders(i, h).Font = oFnt
            Next
        Next
        For i = 0 To oXta.MaxRows - 1
            For h = 0 To oXta.RowHeaderColumnCount - 1
                oXta.RowHeaders(i, h).Font = oFnt
            Next
        Next
    End Sub

    ' The captions of a row's header cells, trimmed.
    Private Function qXtaRowCap(ByVal oXta As Sheet, ByVal nRow As Integer) As String()
        Dim qRet(oXta.RowHeaderColumnCount - 1) As String
        Dim h As Integer = 0
        For h = 0 To qRet.Length - 1
            qRet(h) = If(oXta.RowHeaders(nRow - 1, h).Caption, "").Trim
        Next
        Return qRet
    End Function

    ' Border lines around and between all cells.
    Private Sub aXtaBdr(ByVal oXta As Sheet, ByVal eSty As BorderLineStyle)
        If oXta.MaxColumns < 1 OrElse oXta.MaxRows < 1 Then Exit Sub
        oXta.SetBorder(New Range(0, 0, oXta.MaxColumns - 1, oXta.MaxRows - 1), New BorderLine(Color.DarkGray, eSty), Borders.All)
    End Sub

    ' Scroll bars: 0 none, 2 vertical, others both.
    Private Sub aXtaScr(ByVal oXta As Sheet, ByVal nScr As Integer)
        Select Case nScr
            Case eXta_Scr.Non : oXta.ScrollBars = ScrollBars.None
            Case eXta_Scr.Vrt : oXta.ScrollBars = ScrollBars.Vertical
            Case Else : oXta.ScrollBars = ScrollBars.Both
        End Select
    End Sub

    ' Operation mode: 12 display only (all cells locked), 21 pick list (whole rows, one at a
    ' time), 23 pick list of several rows, others cell by cell.
    Private Sub aXtaMod(ByVal oXta As Sheet, ByVal nOpr As Integer, ByVal bCelEdt As Boolean, ByVal bResizeCol As Boolean)
        oXta.AllowUserToResizeColumns = bResizeCol
        Select Case nOpr
            Case 21, 23
                oXta.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                oXta.MultiSelect = (nOpr = 23)
            Case Else
                oXta.SelectionMode = DataGridViewSelectionMode.CellSelect
                oXta.MultiSelect = True
        End Select
        If nOpr = eXta_Fnc.Ref AndAlso oXta.MaxColumns > 0 AndAlso oXta.MaxRows > 0 Then
            oXta.Protect = True
            oXta.CellRange = New Range(0, 0, oXta.MaxColumns - 1, oXta.MaxRows - 1)
            oXta.CellLock = True
        End If
    End Sub

    ' Keeps the current column widths as the ones aXta_ColWid restores.
    Private Sub aXtaWidKep(ByVal oXta As Sheet)
        Dim oInf As XtaInf = oXtaInf(oXta)
        Dim nCol As Integer = 0
        ReDim oInf.nWid(oXta.MaxColumns)
        For nCol = 1 To oXta.MaxColumns
            oInf.nWid(nCol) = oXta.Columns(nCol - 1).Width
        Next
    End Sub

    ' Ends the typing in a cell, so its value is in the cell.
    Private Sub aXtaEndEdt(ByVal oXta As Sheet)
        oXta.KeyAction(KeyAction.EndEdit)
    End Sub

    ' The block of selected cells (1-based); the active cell when nothing is selected.
    Private Sub aXtaSel(ByVal oXta As Sheet, ByRef nC1 As Integer, ByRef nR1 As Integer, ByRef nC2 As Integer, ByRef nR2 As Integer)
        Dim oPos As Position = oXta.ActivePosition
        nC1 = Integer.MaxValue : nR1 = Integer.MaxValue : nC2 = 0 : nR2 = 0
        For Each oCel As DataGridViewCell In oXta.SelectedCells
            nC1 = Math.Min(nC1, oCel.ColumnIndex + 1) : nC2 = Math.Max(nC2, oCel.ColumnIndex + 1)
            nR1 = Math.Min(nR1, oCel.RowIndex + 1) : nR2 = Math.Max(nR2, oCel.RowIndex + 1)
        Next
        If nC2 = 0 Then
            nC1 = oPos.Column + 1 : nC2 = nC1
            nR1 = oPos.Row + 1 : nR2 = nR1
        End If
    End Sub

    ' Which notification a CellNotify is: 1 changed, 2 button pressed, 3 double-click.
    Private Function nXtaNtf(ByVal e As CellNotifyEventArgs) As Integer
        Select Case e.Name
            Case CellNotifyEvents.Changed : Return 1
            Case CellNotifyEvents.ButtonClicked : Return 2
            Case CellNotifyEvents.DoubleClick : Return 3
        End Select
        Return 0
    End Function

    ' On an edit sheet (mode 11), moves the active cell on from a locked cell or label to the
    ' next (with bBck the previous) cell that can be typed in or pressed.
    Private Sub aXtaNxtCel(ByVal oXta As Sheet, ByVal bBck As Boolean)
        Dim oPos As Position
        Dim oOld As Position
        Dim n As Integer = 0

        If oXtaInf(oXta).oSet.nOprMod <> eXta_Fnc.Edi Then Exit Sub
        If oXta.CurrentCell Is Nothing Then Exit Sub
        oPos = oXta.ActivePosition
        Do While bXtaLck(oXta, oPos.Column + 1, oPos.Row + 1) AndAlso qXtaKnd(oXta, oPos.Column + 1, oPos.Row + 1) <> "btn"
            oOld = oPos
            oXta.KeyAction(If(bBck, KeyAction.PreviousCell, KeyAction.NextCell))
            oPos = oXta.ActivePosition
            n += 1
            If (oPos.Column = oOld.Column AndAlso oPos.Row = oOld.Row) OrElse n > oXta.MaxColumns * oXta.MaxRows Then Exit Do
        Loop
    End Sub

#End Region

#Region "Formats"

    ' The format of a cell: its own, else its column's.
    Private Function oXtaFmt(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As XtaFmt
        Dim oInf As XtaInf = oXtaInf(oXta)
        Dim oRet As XtaFmt = Nothing
        If oInf.oFmt.TryGetValue(nXtaKey(nCol, nRow), oRet) Then Return oRet
        If oInf.oFmt.TryGetValue(nXtaKey(nCol, 0), oRet) Then Return oRet
        Return Nothing
    End Function

    ' Gives a cell (or a column with nRow -1) a format; bLck locks it, else its lock is kept.
    Private Sub aXtaFmtSet(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal oFmt As XtaFmt, ByVal bLck As Boolean)
        Dim oInf As XtaInf = oXtaInf(oXta)
        Dim nC1, nR1, nC2, nR2 As Integer
        Dim nC As Integer = 0
        Dim bRdw As Boolean = oXta.Redraw

        If Not bXtaRng(oXta, nCol, nRow, nCol, nRow, nC1, nR1, nC2, nR2) Then Exit Sub
        For nC = nC1 To nC2
            If nRow < 1 Then
                oInf.oFmt(nXtaKey(nC, 0)) = oFmt
            Else
                oInf.oFmt(nXtaKey(nC, nRow)) = oFmt
            End If
        Next
        oXta.Redraw = False
        aXtaFmtCel(oXta, nC1, nR1, nC2, nR2, oFmt)
        oXta.CellRange = New Range(nC1 - 1, nR1 - 1, nC2 - 1, nR2 - 1)
        If bLck Then oXta.CellLock = True
        oXta.Redraw = bRdw
    End Sub

    ' Brings the value of a cell within its format.
    Private Sub aXtaFmtChk(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        Dim oFmt As XtaFmt
        Dim qTxt As String = ""
        Dim qNew As String = ""
        Dim jVal As Decimal = 0D

        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        oFmt = oXtaFmt(oXta, nCol, nRow)
        If oFmt Is Nothing Then Exit Sub
        qTxt = qXtaCelTxt(oXta, nCol, nRow)
        qNew = qTxt
        Select Case oFmt.nKnd
            Case 1
                ' Half-width alphanumeric cells (passwords, the machine name) keep only half-width characters.
                If oFmt.bAsc Then qNew = New String(StrConv(qNew, VbStrConv.Narrow).Where(Function(c) AscW(c) < 128).ToArray())
                If oFmt.nLen > 0 AndAlso qNew.Length > oFmt.nLen Then qNew = qNew.Substring(0, oFmt.nLen)
            Case 2
                If bXtaNum(If(qTxt.Trim = "" AndAlso Not oFmt.bNul, "0", qTxt), jVal) Then
                    jVal = Math.Round(jVal, oFmt.nDec, MidpointRounding.AwayFromZero)
                    If oFmt.jMin < oFmt.jMax Then jVal = Math.Max(oFmt.jMin, Math.Min(oFmt.jMax, jVal))
                    qNew = qXtaNum(jVal)
                End If
        End Select
        If qNew <> qTxt Then aXtaCelPut(oXta, nCol, nRow, qNew)
    End Sub

#End Region

End Module
