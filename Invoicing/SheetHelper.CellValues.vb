Imports System.Runtime.CompilerServices
Imports GrapeCity.Win.ElTabelleSheet

' SheetHelper: cell writers and readers.
Partial Public Module SheetHelper

#Region "Writers"

    ''' <summary>
    ''' Writes text into a cell. A list cell selects the item of that text; a check cell is
    ''' ticked by 1/True.
    ''' </summary>
    <Extension()>
    Public Sub aXta_SetTxt(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qTxt As String, ByVal nKnd As Integer)
        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        aXtaCelPut(oXta, nCol, nRow, If(qTxt, ""))
    End Sub

    ''' <summary>
    ''' Writes a number given as text into a cell, rounded to the decimals of the cell's number
    ''' format. Blank text empties the cell; text that is no number is written as it is.
    ''' </summary>
    <Extension()>
    Public Sub aXta_SetNum(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qNum As String)
        Dim oFmt As XtaFmt = Nothing
        Dim jVal As Decimal = 0D

        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        If qNum Is Nothing Then qNum = ""
        qNum = qNum.Trim
        If qNum <> "" AndAlso bXtaNum(qNum, jVal) Then
            oFmt = oXtaFmt(oXta, nCol, nRow)
            If oFmt IsNot Nothing AndAlso oFmt.nKnd = 2 Then jVal = Math.Round(jVal, Math.Max(0, oFmt.nDec), MidpointRounding.AwayFromZero)
            qNum = qXtaNum(jVal)
        End If
        aXtaCelPut(oXta, nCol, nRow, qNum)
    End Sub

    ''' <summary>
    ''' Ticks or clears a check cell.
    ''' </summary>
    Public Sub aXta_SetBol(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bVal As Boolean)
        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        aXtaChkSet(oXta, nCol, nRow, bVal)
    End Sub

    ''' <summary>
    ''' Selects item nIdx (1-based; 0 selects none) of a list cell.
    ''' </summary>
    Public Sub aXta_SetCbo(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nIdx As Integer)
        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        aXtaCboSet(oXta, nCol, nRow, nIdx)
    End Sub

    ''' <summary>
    ''' Makes the cells of a range list cells with the items qItm(1) to qItm(nItmS). With nItmS 0
    ''' the items run from qItm(1) up to the first Nothing or the end of the array.
    ''' </summary>
    Public Sub aXta_SetCboA(ByVal oXta As Sheet, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal qItm() As String, ByVal nItmS As Integer, ByVal bEdt As Boolean)
        Dim oLst As New List(Of String)
        Dim i As Integer = 0
        Dim nC1, nR1, nC2, nR2 As Integer

        If qItm Is Nothing Then Exit Sub
        If nItmS <= 0 Then
            For i = 1 To qItm.Length - 1
                If qItm(i) Is Nothing Then Exit For
                oLst.Add(qItm(i))
            Next
        Else
            For i = 1 To Math.Min(nItmS, qItm.Length - 1)
                oLst.Add(If(qItm(i), ""))
            Next
        End If
        If Not bXtaRng(oXta, nCol1, nRow1, nCol2, nRow2, nC1, nR1, nC2, nR2) Then Exit Sub
        aXtaCboItm(oXta, nC1, nR1, nC2, nR2, oLst.ToArray)
    End Sub

    ''' <summary>
    ''' Gives a cell a number tag and shows qTxt in it (a choice whose code is kept apart from
    ''' its text).
    ''' </summary>
    Public Sub aXta_SetTag(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nTag As Integer, ByVal qTxt As String)
        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        oXtaInf(oXta).oTag(nXtaKey(nCol, nRow)) = nTag
        aXtaCelPut(oXta, nCol, nRow, If(qTxt, ""))
    End Sub

    ''' <summary>
    ''' Makes a cell (or a column with nRow -1) a text cell: bIme switches the Japanese input on,
    ''' nLen is the maximum length (0: no limit), bAsc keeps it to half-width characters.
    ''' </summary>
    Public Sub aXta_FmtTxt(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bIme As Boolean, ByVal nLen As Integer, ByVal bAsc As Boolean)
        Dim oFmt As New XtaFmt
        oFmt.nKnd = 1
        oFmt.bIme = bIme
        oFmt.nLen = nLen
        oFmt.bAsc = bAsc
        aXtaFmtSet(oXta, nCol, nRow, oFmt, False)
    End Sub

    ''' <summary>
    ''' Makes a cell (or a column with nRow -1) a number cell: bNul it may be left blank (else a
    ''' blank counts as 0 when the cell is left), bSep thousands separators, nInt/nDec digits
    ''' before/after the point, jMin..jMax the range, bZero zero is shown (else blank), bRit
    ''' right-aligned.
    ''' </summary>
    Public Sub aXta_FmtNum(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bNul As Boolean, ByVal bSep As Boolean, ByVal nInt As Integer, ByVal nDec As Integer, ByVal jMin As Decimal, ByVal jMax As Decimal, ByVal bZero As Boolean, ByVal bRit As Boolean, ByVal bSpn As Boolean, ByVal nKnd As Integer)
        Dim oFmt As New XtaFmt
        oFmt.nKnd = 2
        oFmt.bSep = bSep
        oFmt.nInt = nInt
        oFmt.nDec = Math.Max(0, nDec)
        oFmt.jMin = jMin
        oFmt.jMax = jMax
        oFmt.bZero = bZero
        oFmt.bRit = bRit
        oFmt.bNul = bNul
        aXtaFmtSet(oXta, nCol, nRow, oFmt, False)
    End Sub

    ''' <summary>
    ''' Makes a cell (or a column with nRow -1) a date cell (yyyy/MM/dd); bEdt it may be typed in.
    ''' </summary>
    Public Sub aXta_FmtDte(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bEdt As Boolean, ByVal bNul As Boolean)
        Dim oFmt As New XtaFmt
        oFmt.nKnd = 3
        oFmt.bZero = bNul
        aXtaFmtSet(oXta, nCol, nRow, oFmt, Not bEdt)
    End Sub

    ''' <summary>
    ''' Makes a cell a read-only label showing qTxt (its button or editor is taken away).
    ''' </summary>
    Public Sub aXta_MakLbl(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qTxt As String)
        If Not bXtaCel(oXta, nCol, nRow) Then Exit Sub
        With oXta
            .CellPosition = New Position(nCol - 1, nRow - 1)
            .CellEditor = New Editors.LabelEditor(If(qTxt, ""))
            .CellText = If(qTxt, "")
            .CellLock = True
        End With
    End Sub

    ''' <summary>
    ''' Sets the caption of row header nRow.
    ''' </summary>
    Public Sub aXta_SetHedRow(ByVal oXta As Sheet, ByVal nRow As Integer, ByVal qTxt As String)
        If nRow < 1 OrElse nRow > oXta.MaxRows Then Exit Sub
        oXta.RowHeaders(nRow - 1).Caption = If(qTxt, "")
    End Sub

    ''' <summary>
    ''' Sets the fore and back colours of a cell, a column (nRow -1), a row (nCol -1) or the
    ''' whole sheet.
    ''' </summary>
    Public Sub aXta_Clr(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal cFor As Color, ByVal cBak As Color)
        Dim nC1, nR1, nC2, nR2 As Integer
        If Not bXtaRng(oXta, nCol, nRow, nCol, nRow, nC1, nR1, nC2, nR2) Then Exit Sub
        With oXta
            .CellRange = New Range(nC1 - 1, nR1 - 1, nC2 - 1, nR2 - 1)
            .CellForeColor = cFor
            .CellBackColor = cBak
        End With
    End Sub

    ''' <summary>
    ''' Colours the rows alternately: odd rows cOdd, even rows cEvn.
    ''' </summary>
    Public Sub aXta_RowClr(ByVal oXta As Sheet, ByVal cOdd As Color, ByVal cEvn As Color)
        Dim nRow As Integer = 0
        With oXta
            If .MaxColumns < 1 Then Exit Sub
            For nRow = 1 To .MaxRows
                .CellRange = New Range(0, nRow - 1, .MaxColumns - 1, nRow - 1)
                .CellBackColor = If(nRow Mod 2 = 1, cOdd, cEvn)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Empties the cells of a range (1-based, inclusive): text and numbers become blank, checks
    ''' are cleared, lists select nothing.
    ''' </summary>
    Public Sub aXta_Cls(ByVal oXta As Sheet, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal bEvt As Boolean)
        Dim nC1, nR1, nC2, nR2 As Integer
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0

        Dim bRdw As Boolean = oXta.Redraw

        If Not bXtaRng(oXta, nCol1, nRow1, nCol2, nRow2, nC1, nR1, nC2, nR2) Then Exit Sub
        oXta.Redraw = False
        For nRow = nR1 To nR2
            For nCol = nC1 To nC2
                aXtaCelPut(oXta, nCol, nRow, "")
            Next
        Next
        oXta.Redraw = bRdw
    End Sub

    ''' <summary>
    ''' Moves the active cell to (nCol, nRow), 1-based, and scrolls it into view.
    ''' </summary>
    <Extension()>
    Public Sub aXta_Mve(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        If oXta.MaxColumns < 1 OrElse oXta.MaxRows < 1 Then Exit Sub
        nCol = Math.Max(1, Math.Min(nCol, oXta.MaxColumns))
        nRow = Math.Max(1, Math.Min(nRow, oXta.MaxRows))
        oXta.ActivePosition = New Position(nCol - 1, nRow - 1)
    End Sub

    ''' <summary>
    ''' Returns the active cell's column and row, 1-based.
    ''' </summary>
    Public Sub aXta_Now(ByVal oXta As Sheet, ByRef nRetCol As Integer, ByRef nRetRow As Integer)
        Dim oPos As Position = oXta.ActivePosition
        If oPos Is Nothing Then
            nRetCol = 1 : nRetRow = 1
        Else
            nRetCol = oPos.Column + 1
            nRetRow = oPos.Row + 1
        End If
    End Sub

#End Region

#Region "Readers"

    ''' <summary>
    ''' The cell's text (nKnd 1, eXvl_BlnRes.Txt): the item text of a list, True/False of a
    ''' check. With nKnd 2 (eXvl_BlnRes.Val): the plain number of a number cell, the item number
    ''' of a list, 1/0 of a check. bTrm trims trailing blanks.
    ''' </summary>
    <Extension()>
    Public Function qXta_Get(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nKnd As Integer, ByVal bTrm As Boolean) As String
        Dim qRet As String = ""
        Dim jVal As Decimal = 0D

        If Not bXtaCel(oXta, nCol, nRow) Then Return ""
        Select Case qXtaKnd(oXta, nCol, nRow)
            Case "chk"
                If nKnd = eXvl_BlnRes.Val Then
                    qRet = If(bXtaChkGet(oXta, nCol, nRow), "1", "0")
                Else
                    qRet = bXtaChkGet(oXta, nCol, nRow).ToString
                End If
            Case "cbo"
                If nKnd = eXvl_BlnRes.Val Then
                    qRet = nXtaCboGet(oXta, nCol, nRow).ToString
                Else
                    qRet = qXtaCelTxt(oXta, nCol, nRow)
                End If
            Case Else
                qRet = qXtaCelTxt(oXta, nCol, nRow)
                If nKnd = eXvl_BlnRes.Val AndAlso bXtaNum(qRet, jVal) Then qRet = qXtaNum(jVal)
        End Select
        If bTrm Then qRet = qRet.TrimEnd
        Return qRet
    End Function

    ''' <summary>The cell's value as an Integer (blank or no number: 0).</summary>
    Public Function nXta_Get(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Integer
        Return MessageDialogs.n_Cchg(qXta_Get(oXta, nCol, nRow, eXvl_BlnRes.Val, False))
    End Function

    ''' <summary>The cell's value as a Decimal (blank or no number: 0).</summary>
    Public Function jXta_Get(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Decimal
        Return MessageDialogs.j_Cchg(qXta_Get(oXta, nCol, nRow, eXvl_BlnRes.Val, False))
    End Function

    ''' <summary>The cell's value as a Double (blank or no number: 0).</summary>
    Public Function dXta_Get(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Double
        Return MessageDialogs.d_Cchg(qXta_Get(oXta, nCol, nRow, eXvl_BlnRes.Val, False))
    End Function

    ''' <summary>Whether a check cell is ticked (other cells: their text read as 1/True).</summary>
    <Extension()>
    Public Function bXta_Get(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Boolean
        If Not bXtaCel(oXta, nCol, nRow) Then Return False
        If qXtaKnd(oXta, nCol, nRow) = "chk" Then Return bXtaChkGet(oXta, nCol, nRow)
        Return MessageDialogs.b_Cchg(qXtaCelTxt(oXta, nCol, nRow))
    End Function

    ''' <summary>The selected item number (1-based; 0 none) of a list cell.</summary>
    <Extension()>
    Public Function nXta_Cbo(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Integer
        If Not bXtaCel(oXta, nCol, nRow) Then Return 0
        Return nXtaCboGet(oXta, nCol, nRow)
    End Function

    ''' <summary>The number tag given by aXta_SetTag (0 if none).</summary>
    Public Function nXta_Tag(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Integer
        Dim nRet As Integer = 0
        If oXtaInf(oXta).oTag.TryGetValue(nXtaKey(nCol, nRow), nRet) Then Return nRet
        Return 0
    End Function

    ''' <summary>
    ''' The kind of a cell: "txt", "num", "dte", "chk", "cbo", "btn" or "lbl".
    ''' </summary>
    Public Function qXta_Cel(ByVal oXta As Sheet, ByVal nCol As Integer, ByRef nRow As Integer, ByVal bTyp As Boolean) As String
        If Not bXtaCel(oXta, nCol, nRow) Then Return ""
        Return qXtaKnd(oXta, nCol, nRow)
    End Function

    ''' <summary>The caption of a button cell ("" for other cells).</summary>
    Public Function qXta_Btn(ByVal oXta As Sheet, ByRef nCol As Integer, ByRef nRow As Integer) As String
        If Not bXtaCel(oXta, nCol, nRow) Then Return ""
        If qXtaKnd(oXta, nCol, nRow) <> "btn" Then Return ""
        Return qXtaCelTxt(oXta, nCol, nRow)
    End Function

    ''' <summary>
    ''' The ID of a row: the text of its last column. Row 0 means the active row.
    ''' </summary>
    Public Function qXta_Idz(ByVal oXta As Sheet, ByVal nRow As Integer) As String
        If nRow = 0 AndAlso oXta.ActivePosition IsNot Nothing Then nRow = oXta.ActivePosition.Row + 1
        If Not bXtaCel(oXta, oXta.MaxColumns, nRow) Then Return ""
        Return qXtaCelTxt(oXta, oXta.MaxColumns, nRow)
    End Function

#End Region

End Module
