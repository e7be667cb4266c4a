Imports System.Runtime.CompilerServices
Imports GrapeCity.Win.ElTabelleSheet

' SheetHelper: clip text of a range and back, sort, edit commands and the print layout reader.
' Clip text has a TAB between the cells of a row and CR LF after every row. A list cell gives its
' item text, a check cell 1 (ticked) or nothing. A cell whose text holds a TAB, CR, LF or starts
' with a double quote is put in double quotes, with its quotes doubled, so that the text comes
' back unchanged.
Partial Public Module SheetHelper

#Region "Clip text"

    ''' <summary>
    ''' The clip text of a range (1-based, inclusive).
    ''' </summary>
    <Extension()>
    Public Function qXta_Clp(ByVal oXta As Sheet, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal nKnd As Integer) As String
        Dim oSb As New System.Text.StringBuilder
        Dim nC1, nR1, nC2, nR2 As Integer
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0

        If Not bXtaRng(oXta, nCol1, nRow1, nCol2, nRow2, nC1, nR1, nC2, nR2) Then Return ""
        For nRow = nR1 To nR2
            For nCol = nC1 To nC2
                If nCol > nC1 Then oSb.Append(ControlChars.Tab)
                oSb.Append(qXtaClpQuo(qXtaClpCel(oXta, nCol, nRow)))
            Next
            oSb.Append(ControlChars.CrLf)
        Next
        Return oSb.ToString
    End Function

    ''' <summary>
    ''' Puts clip text into a range (1-based, inclusive), starting at its top left cell. Text
    ''' beyond the range is left out; cells of the range that the text does not reach keep their
    ''' values.
    ''' </summary>
    <Extension()>
    Public Sub aXta_SetClpFlx(ByVal oXta As Sheet, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal qClp As String, ByVal nKnd As Integer, ByVal bEvt As Boolean)
        Dim oRow As List(Of List(Of String)) = oXtaClpPrs(qClp)
        Dim nC1, nR1, nC2, nR2 As Integer
        Dim i As Integer = 0
        Dim j As Integer = 0

        Dim bRdw As Boolean = oXta.Redraw

        If oRow.Count = 0 Then Exit Sub
        If Not bXtaRng(oXta, nCol1, nRow1, nCol2, nRow2, nC1, nR1, nC2, nR2) Then Exit Sub
        oXta.Redraw = False
        For i = 0 To Math.Min(oRow.Count - 1, nR2 - nR1)
            For j = 0 To Math.Min(oRow(i).Count - 1, nC2 - nC1)
                aXtaCelPut(oXta, nC1 + j, nR1 + i, oRow(i)(j))
            Next
        Next
        oXta.Redraw = bRdw
    End Sub

    ''' <summary>
    ''' Fills the whole sheet with clip text: the row count becomes the number of rows in the
    ''' text, and the text goes in from the first cell.
    ''' </summary>
    Public Sub aXta_SetClpSpd(ByVal oXta As Sheet, ByVal qClp As String, ByVal bEvt As Boolean)
        Dim oRow As List(Of List(Of String)) = oXtaClpPrs(qClp)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim bRdw As Boolean = oXta.Redraw

        With oXta
            .Redraw = False
            .MaxRows = oRow.Count
            For i = 0 To oRow.Count - 1
                For j = 0 To .MaxColumns - 1
                    aXtaCelPut(oXta, j + 1, i + 1, If(j < oRow(i).Count, oRow(i)(j), ""))
                Next
            Next
            .Redraw = bRdw
        End With
    End Sub

    ''' <summary>
    ''' Adds the rows of qAdd after the rows of qClp (the sheet's current text; empty rows at its
    ''' end are dropped) and fills the whole sheet with both, as aXta_SetClpSpd does.
    ''' </summary>
    Public Sub aXta_SetClpPls(ByVal oXta As Sheet, ByRef qClp As String, ByRef qAdd As String, ByVal bEvt As Boolean)
        Dim oRow As List(Of List(Of String)) = oXtaClpPrs(qClp)
        Dim oSb As New System.Text.StringBuilder

        Do While oRow.Count > 0
            If String.Join("", oRow(oRow.Count - 1).ToArray) <> "" Then Exit Do
            oRow.RemoveAt(oRow.Count - 1)
        Loop
        oSb.Append(qXtaClpMak(oRow))
        If qAdd IsNot Nothing Then oSb.Append(qAdd)
        aXta_SetClpSpd(oXta, oSb.ToString, bEvt)
    End Sub

    ' Splits clip text into rows of cells (a last CR LF ends the last row; it starts no new one).
    Private Function oXtaClpPrs(ByVal qClp As String) As List(Of List(Of String))
        Dim oRet As New List(Of List(Of String))
        Dim oRow As New List(Of String)
        Dim oCel As New System.Text.StringBuilder
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim n As Integer = 0
        Dim bQuo As Boolean = False
        Dim ch As Char

        If qClp Is Nothing OrElse qClp = "" Then Return oRet
        n = qClp.Length
        i = 0
        Do While i < n
            ' A cell in double quotes runs to the quote that is followed by TAB, CR, LF or the end.
            If qClp(i) = """"c AndAlso oCel.Length = 0 Then
                j = nXtaClpQuoEnd(qClp, i)
                If j >= 0 Then
                    oCel.Append(qClp.Substring(i + 1, j - i - 1).Replace("""""", """"))
                    i = j + 1
                    bQuo = True
                    Continue Do
                End If
            End If
            ch = qClp(i)
            Select Case ch
                Case ControlChars.Tab
                    oRow.Add(oCel.ToString) : oCel.Length = 0 : bQuo = False
                Case ControlChars.Cr, ControlChars.Lf
                    oRow.Add(oCel.ToString) : oCel.Length = 0 : bQuo = False
                    oRet.Add(oRow) : oRow = New List(Of String)
                    If ch = ControlChars.Cr AndAlso i + 1 < n AndAlso qClp(i + 1) = ControlChars.Lf Then i += 1
                Case Else
                    oCel.Append(ch)
            End Select
            i += 1
        Loop
        If oCel.Length > 0 OrElse oRow.Count > 0 OrElse bQuo Then
            oRow.Add(oCel.ToString)
            oRet.Add(oRow)
        End If
        Return oRet
    End Function

    ' Index of the closing quote of a quoted cell that opens at nBgn, or -1 if the cell is no
    ' quoted cell (its text is then taken as it stands).
    Private Function nXtaClpQuoEnd(ByVal qClp As String, ByVal nBgn As Integer) As Integer
        Dim i As Integer = nBgn + 1
        Do While i < qClp.Length
            If qClp(i) = """"c Then
                If i + 1 < qClp.Length AndAlso qClp(i + 1) = """"c Then
                    i += 2
                    Continue Do
                End If
                If i + 1 >= qClp.Length Then Return i
                Select Case qClp(i + 1)
                    Case ControlChars.Tab, ControlChars.Cr, ControlChars.Lf : Return i
                    Case Else : Return -1
                End Select
            End If
            i += 1
        Loop
        Return -1
    End Function

    ' A cell's text as it goes into clip text.
    Private Function qXtaClpQuo(ByVal qTxt As String) As String
        If qTxt.IndexOfAny(New Char() {ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}) >= 0 OrElse qTxt.StartsWith("""") Then
            Return """" & qTxt.Replace("""", """""") & """"
        End If
        Return qTxt
    End Function

    ' Rows of cells back to clip text.
    Private Function qXtaClpMak(ByVal oRow As List(Of List(Of String))) As String
        Dim oSb As New System.Text.StringBuilder
        Dim j As Integer = 0
        For Each oCel As List(Of String) In oRow
            For j = 0 To oCel.Count - 1
                If j > 0 Then oSb.Append(ControlChars.Tab)
                oSb.Append(qXtaClpQuo(oCel(j)))
            Next
            oSb.Append(ControlChars.CrLf)
        Next
        Return oSb.ToString
    End Function

    ' A cell's value as clip text.
    Private Function qXtaClpCel(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As String
        Select Case qXtaKnd(oXta, nCol, nRow)
            Case "chk" : Return If(bXtaChkGet(oXta, nCol, nRow), "1", "")
            Case Else : Return qXtaCelTxt(oXta, nCol, nRow)
        End Select
    End Function

#End Region

#Region "Sort"

    ''' <summary>
    ''' Sorts the rows of the sheet by column nFld: nOdr 1 ascending, 2 descending. Numbers are
    ''' compared as numbers, other text as text; rows that are wholly empty stay at the end.
    ''' </summary>
    Public Sub aXta_Srt(ByVal oXta As Sheet, ByRef nFld As Integer, ByRef nOdr As Integer)
        Dim oRow As List(Of List(Of String))
        Dim oDat As New List(Of List(Of String))
        Dim oEmp As New List(Of List(Of String))
        Dim nIdx As Integer = nFld - 1
        Dim nSgn As Integer = If(nOdr = 2, -1, 1)
        Dim oSrt As List(Of List(Of String))
        Dim bRdw As Boolean = oXta.Redraw

        With oXta
            If nFld < 1 OrElse nFld > .MaxColumns OrElse .MaxRows < 2 Then Exit Sub
            oRow = oXtaClpPrs(qXta_Clp(oXta, 1, 1, .MaxColumns, .MaxRows, 1))
            For Each oCel As List(Of String) In oRow
                If String.Join("", oCel.ToArray) = "" Then oEmp.Add(oCel) Else oDat.Add(oCel)
            Next
            ' OrderBy keeps rows with equal keys in their order.
            oSrt = oDat.OrderBy(Function(o) o, New XtaRowCmp(nIdx, nSgn)).ToList
            oSrt.AddRange(oEmp)
            .Redraw = False
            aXta_SetClpFlx(oXta, 1, 1, .MaxColumns, .MaxRows, qXtaClpMak(oSrt), 1, False)
            .Redraw = bRdw
        End With
    End Sub

    Private Class XtaRowCmp
        Implements IComparer(Of List(Of String))
        Private ReadOnly nIdx As Integer
        Private ReadOnly nSgn As Integer
        Public Sub New(ByVal nIdx As Integer, ByVal nSgn As Integer)
            Me.nIdx = nIdx
            Me.nSgn = nSgn
        End Sub
        Public Function Compare(ByVal x As List(Of String), ByVal y As List(Of String)) As Integer Implements IComparer(Of List(Of String)).Compare
            Dim qX As String = If(nIdx < x.Count, x(nIdx), "")
            Dim qY As String = If(nIdx < y.Count, y(nIdx), "")
            Dim jX As Decimal = 0D
            Dim jY As Decimal = 0D
            If bXtaNum(qX, jX) AndAlso bXtaNum(qY, jY) Then Return nSgn * Decimal.Compare(jX, jY)
            Return nSgn * String.Compare(qX, qY, StringComparison.CurrentCulture)
        End Function
    End Class

#End Region

#Region "Edit commands"

    ''' <summary>
    ''' Edit command on the sheet's selection (or its active cell): "all" select all, "cpy" copy,
    ''' "cut" cut, "pst" paste, "del" delete, "udo" undo the last cut, paste or delete.
    ''' </summary>
    Public Sub aXta_EdtCB(ByVal oXta As Sheet, ByRef qKnd As String)
        aXtaEdt(oXta, qKnd)
    End Sub

    Private Sub aXtaEdt(ByVal oXta As Sheet, ByVal qKnd As String)
        Dim oInf As XtaInf = oXtaInf(oXta)
        Dim nC1, nR1, nC2, nR2 As Integer
        Dim qClp As String = ""
        Dim oRow As List(Of List(Of String))
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim bRdw As Boolean = oXta.Redraw

        If oXta.MaxColumns < 1 OrElse oXta.MaxRows < 1 Then Exit Sub
        aXtaSel(oXta, nC1, nR1, nC2, nR2)
        Select Case qKnd
            Case "all"
                oXta.UIClearAllSelection()
                oXta.UIAddSelection(New Range(0, 0, oXta.MaxColumns - 1, oXta.MaxRows - 1))
            Case "cpy"
                qClp = qXta_Clp(oXta, nC1, nR1, nC2, nR2, 1)
                Try
                    Clipboard.SetText(qClp)
                Catch ex As Exception
                End Try
            Case "cut", "del"
                aXtaEndEdt(oXta)
                If qKnd = "cut" Then aXtaEdt(oXta, "cpy")
                aXtaUdoKep(oXta, nC1, nR1, nC2, nR2)
                oXta.Redraw = False
                For nRow = nR1 To nR2
                    For nCol = nC1 To nC2
                        If Not bXtaLck(oXta, nCol, nRow) Then aXtaCelPut(oXta, nCol, nRow, "")
                    Next
                Next
                oXta.Redraw = bRdw
            Case "pst"
                Try
                    If Clipboard.ContainsText() Then qClp = Clipboard.GetText()
                Catch ex As Exception
                End Try
                oRow = oXtaClpPrs(qClp)
                If oRow.Count = 0 Then Exit Sub
                aXtaEndEdt(oXta)
                nR2 = Math.Min(oXta.MaxRows, nR1 + oRow.Count - 1)
                nC2 = nC1
                For Each oCel As List(Of String) In oRow
                    nC2 = Math.Max(nC2, Math.Min(oXta.MaxColumns, nC1 + oCel.Count - 1))
                Next
                aXtaUdoKep(oXta, nC1, nR1, nC2, nR2)
                oXta.Redraw = False
                For nRow = nR1 To nR2
                    For nCol = nC1 To Math.Min(nC2, nC1 + oRow(nRow - nR1).Count - 1)
                        If Not bXtaLck(oXta, nCol, nRow) Then aXtaCelPut(oXta, nCol, nRow, oRow(nRow - nR1)(nCol - nC1))
                    Next
                Next
                oXta.Redraw = bRdw
            Case "udo"
                If oInf.qUdo Is Nothing Then Exit Sub
                aXtaEndEdt(oXta)
                qClp = oInf.qUdo
                oInf.qUdo = Nothing
                oXta.Redraw = False
                aXta_SetClpFlx(oXta, oInf.nUdoCol1, oInf.nUdoRow1, oInf.nUdoCol2, oInf.nUdoRow2, qClp, 1, False)
                oXta.Redraw = bRdw
                oXta.ActivePosition = New Position(oInf.nUdoCol1 - 1, oInf.nUdoRow1 - 1)
        End Select
    End Sub

    ' Keeps the text of a range for the next undo.
    Private Sub aXtaUdoKep(ByVal oXta As Sheet, ByVal nC1 As Integer, ByVal nR1 As Integer, ByVal nC2 As Integer, ByVal nR2 As Integer)
        Dim oInf As XtaInf = oXtaInf(oXta)
        oInf.qUdo = qXta_Clp(oXta, nC1, nR1, nC2, nR2, 1)
        oInf.nUdoCol1 = nC1 : oInf.nUdoRow1 = nR1
        oInf.nUdoCol2 = nC2 : oInf.nUdoRow2 = nR2
    End Sub

#End Region

#Region "Print layout"

    ' The current print layout, one entry per row: its row captions and its cell values.
    Private o2PrfRow As New List(Of KeyValuePair(Of String(), PrfStr))

    ''' <summary>
    ''' Makes the sheet's rows the current print layout (the sheet was filled with qClp): each
    ''' row is kept under its row captions for bXta_PrfGet, so the layout stays readable after
    ''' the sheet's form has closed.
    ''' </summary>
    Public Sub aXta_PrfSet(ByVal oXta As Sheet, ByVal qClp As String)
        Dim nRow As Integer = 0
        Dim oPrf As PrfStr

        o2PrfRow.Clear()
        For nRow = 1 To oXta.MaxRows
            oPrf = New PrfStr
            With oPrf
                .qDat = qXta_Get(oXta, 1, nRow, If(qXtaKnd(oXta, 1, nRow) = "cbo", eXvl_BlnRes.Val, eXvl_BlnRes.Txt), False)
                .bPge1 = bXtaPrfBol(oXta, 2, nRow)
                .bNet = bXtaPrfBol(oXta, 3, nRow)
                .sCoL = sXtaPrfNum(oXta, 4, nRow)
                .sCoT = sXtaPrfNum(oXta, 5, nRow)
                .sCoR = sXtaPrfNum(oXta, 6, nRow)
                .sCoB = sXtaPrfNum(oXta, 7, nRow)
                .sSiz = sXtaPrfNum(oXta, 8, nRow)
                .qClr = qXta_Get(oXta, 9, nRow, eXvl_BlnRes.Txt, False)
                .qFntNme = qXta_Get(oXta, 10, nRow, eXvl_BlnRes.Txt, False).Trim
                .sFntSiz = sXtaPrfNum(oXta, 11, nRow)
                .bFntB = bXtaPrfBol(oXta, 12, nRow)
                .bFntU = bXtaPrfBol(oXta, 13, nRow)
                .bFntI = bXtaPrfBol(oXta, 14, nRow)
            End With
            o2PrfRow.Add(New KeyValuePair(Of String(), PrfStr)(qXtaRowCap(oXta, nRow), oPrf))
        Next
    End Sub

    ''' <summary>
    ''' Reads the setting named qNme (a row caption of the current print layout) into o0PrfT.
    ''' False when the layout has no such row; o0PrfT is then left as it was.
    ''' </summary>
    Public Function bXta_PrfGet(ByVal qNme As String) As Boolean
        Dim qKey As String = If(qNme, "").Trim
        For Each oEnt As KeyValuePair(Of String(), PrfStr) In o2PrfRow
            For Each qCap As String In oEnt.Key
                If qCap = qKey Then
                    o0PrfT = oEnt.Value
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    Private Function bXtaPrfBol(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Boolean
        If nCol > oXta.MaxColumns Then Return False
        Return bXta_Get(oXta, nCol, nRow)
    End Function

    Private Function sXtaPrfNum(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As Single
        If nCol > oXta.MaxColumns Then Return 0!
        Return MessageDialogs.s_Cchg(qXta_Get(oXta, nCol, nRow, eXvl_BlnRes.Val, False))
    End Function

#End Region

End Module
