Imports System.Runtime.CompilerServices
Imports GrapeCity.Win.ElTabelleSheet

' The glue between the program and its grids (ElTabelle sheets): the shared settings block o0XtaT
' and the enums the forms name, sheet set-up, cell writers and readers, clip text of a range and
' back, moves, sort and edit commands, and the event handling every form routes here.
' Column, row and cell numbers are 1-based as the callers pass them; the Sheet's own Position and
' Range are 0-based. A row (or column) of -1 means the whole column (or row).
' Members that the code also calls on a sheet (sheet.aXta_Mve(...)) are extension methods.
Public Module SheetHelper

#Region "Types"

    ''' <summary>
    ''' Sheet set-up settings. aXta_IniStr resets them; the form then sets the ones it needs and
    ''' calls aXta_Ini, which applies them to that one sheet.
    ''' </summary>
    Public Structure XtaStr
        ''' <summary>Operation mode: 11 edit, 12 display only, 20 to 23 pick lists (whole rows).</summary>
        Public nOprMod As Integer
        ''' <summary>True: an input sheet. Which cells may be typed in is decided by the cells' Lock.</summary>
        Public bCelEdt As Boolean
        ''' <summary>True: the user may change column widths.</summary>
        Public bResizeCol As Boolean
        ''' <summary>Scroll bars: 0 none, 2 vertical, 5 both.</summary>
        Public nScrBar As Integer
        ''' <summary>Cell borders: 0 none, 2 hair lines, 5 solid lines.</summary>
        Public nBdrSty As Integer
        ''' <summary>Row height in pixels; -1 keeps the layout's heights.</summary>
        Public nRowHei As Integer
        ''' <summary>Row count; -1 keeps the layout's count.</summary>
        Public nRowS As Integer
        ''' <summary>Column count; -1 keeps the layout's count.</summary>
        Public nColS As Integer
        ''' <summary>Cell back colour as an RGB() value; 0 or below keeps the layout's colours.</summary>
        Public nCelBakClr As Integer
        ''' <summary>True: the row header column is shown (the layout's captions stay).</summary>
        Public bNumDsp As Boolean
        ''' <summary>Header font size in points; 0 keeps the layout's size.</summary>
        Public sHedFntSiz As Single
        ''' <summary>Cell font size in points; 0 keeps the layout's size.</summary>
        Public sCelFntSiz As Single
    End Structure

    ''' <summary>
    ''' One print setting, as bXta_PrfGet reads it out of the current print layout.
    ''' </summary>
    Public Structure PrfStr
        ''' <summary>Data (column 1): text, the 1-based item number of a list, or True/False of a check.</summary>
        Public qDat As String
        ''' <summary>Only on the first page (column 2).</summary>
        Public bPge1 As Boolean
        ''' <summary>Shaded with the colour (column 3).</summary>
        Public bNet As Boolean
        ''' <summary>Left, top, right and bottom coordinates in mm (columns 4 to 7).</summary>
        Public sCoL As Single
        Public sCoT As Single
        Public sCoR As Single
        Public sCoB As Single
        ''' <summary>Size: width, height or line width (column 8).</summary>
        Public sSiz As Single
        ''' <summary>Colour as nine digits RRRGGGBBB (column 9).</summary>
        Public qClr As String
        ''' <summary>Font name and size (columns 10 and 11).</summary>
        Public qFntNme As String
        Public sFntSiz As Single
        ''' <summary>Bold, underline, italic (columns 12 to 14).</summary>
        Public bFntB As Boolean
        Public bFntU As Boolean
        Public bFntI As Boolean
    End Structure

    ''' <summary>Settings for the next aXta_Ini call.</summary>
    Public o0XtaT As XtaStr

    ''' <summary>The print setting last read by bXta_PrfGet.</summary>
    Public o0PrfT As PrfStr

#End Region

#Region "Enums"

    ''' <summary>Operation modes (o0XtaT.nOprMod, aXta_KeyDwn).</summary>
    Public Enum eXta_Fnc
        Edi = 11                ' edit
        Ref = 12                ' display only
    End Enum

    ''' <summary>Operation modes under the names SortForm uses (refSet is the notify mode of aXta_CelNtf).</summary>
    Public Enum enuOpr
        refSet = 1
        all = 11
    End Enum

    ''' <summary>Operation modes under the names PasswordForm uses.</summary>
    Public Enum nOprMod
        eNrm_Ncl_Edt = 11
    End Enum

    ''' <summary>Scroll bars (o0XtaT.nScrBar).</summary>
    Public Enum eXta_Scr
        Non = 0
        Vrt = 2
        BothS = 5
    End Enum

    ''' <summary>Cell borders (o0XtaT.nBdrSty).</summary>
    Public Enum eXta_Bdr
        Non = 0
        Dashed = 2
        Solid = 5
    End Enum

    ''' <summary>Indexes of AppStartup.XtaColorTable as passed to aXta_IniStr.</summary>
    Public Enum eXtaClr
        Hnd = 1                 ' header back colour
        Frc = 2                 ' highlight (selection) colour
        Evn = 3                 ' back colour of locked cells
    End Enum

    ''' <summary>What qXta_Get returns.</summary>
    Public Enum eXvl_BlnRes
        Txt = 1                 ' the text (item text of a list)
        Val = 2                 ' the value (plain number, item number, 1/0 of a check)
    End Enum

    ''' <summary>Kind of a master call (BillingLoader.Master.nPrc).</summary>
    Public Enum ePrc
        New_ = 1                ' new entry: the choice is written back
        Upd = 2                 ' update of the current entry
    End Enum

    ''' <summary>Master tab passed to ConfigureMaster.</summary>
    Public Enum eMas_Knd
        Non = 0
    End Enum

    ''' <summary>Sort choices of the group list (SortForm): the first two list items.</summary>
    Public Enum enuAas
        cod = 1                 ' in creation order
        lnP = 2                 ' no order given
    End Enum

#End Region

#Region "Set-up"

    ' Colours given to aXta_IniStr: header back colour, highlight colour, locked-cell back colour.
    Private c2ClrHed As Color = Color.WhiteSmoke
    Private c2ClrHil As Color = Color.RoyalBlue
    Private c2ClrLck As Color = Color.Lavender

    ''' <summary>
    ''' Starts the set-up of a sheet: keeps the three colours and resets o0XtaT to its defaults
    ''' (edit mode, no notifications, layout sizes kept).
    ''' </summary>
    Public Sub aXta_IniStr(ByVal cHed As Color, ByVal cHil As Color, ByVal cLck As Color)
        c2ClrHed = cHed
        c2ClrHil = cHil
        c2ClrLck = cLck
        o0XtaT = New XtaStr
        With o0XtaT
            .nOprMod = eXta_Fnc.Edi
            .bCelEdt = True
            .bResizeCol = True
            .nScrBar = eXta_Scr.BothS
            .nBdrSty = eXta_Bdr.Non
            .nRowHei = -1
            .nRowS = -1
            .nColS = -1
            .nCelBakClr = 0
            .bNumDsp = False
            .sHedFntSiz = 0!
            .sCelFntSiz = 0!
        End With
    End Sub

    ''' <summary>
    ''' Applies o0XtaT and the colours of aXta_IniStr to the sheet, and keeps a copy of the
    ''' settings with the sheet for its event handling.
    ''' </summary>
    Public Sub aXta_Ini(ByVal oXta As Sheet)
        Dim oInf As XtaInf = oXtaInf(oXta)
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim bRdw As Boolean = oXta.Redraw

        oInf.oSet = o0XtaT
        With oXta
            .Redraw = False
            If o0XtaT.nColS >= 0 Then .MaxColumns = o0XtaT.nColS
            If o0XtaT.nRowS >= 0 Then .MaxRows = o0XtaT.nRowS
            If o0XtaT.nRowHei > 0 Then .Rows.SetAllRowsHeight(o0XtaT.nRowHei)
            If o0XtaT.sCelFntSiz > 0! Then .Font = New Font(.Font.FontFamily, o0XtaT.sCelFntSiz, .Font.Style)
            If o0XtaT.sHedFntSiz > 0! Then aXtaHedFnt(oXta, o0XtaT.sHedFntSiz)
            For nCol = 1 To .MaxColumns
                For nRow = 0 To .ColumnHeaderRowCount - 1
                    .ColumnHeaders(nCol - 1, nRow).BackColor = c2ClrHed
                Next
            Next
            .HighlightColor = c2ClrHil
            If o0XtaT.nCelBakClr > 0 AndAlso .MaxColumns > 0 AndAlso .MaxRows > 0 Then
                .CellRange = New Range(0, 0, .MaxColumns - 1, .MaxRows - 1)
                .CellBackColor = ColorTranslator.FromOle(o0XtaT.nCelBakClr)
            End If
            If o0XtaT.bNumDsp Then .RowHeadersVisible = True
            Select Case o0XtaT.nBdrSty
                Case eXta_Bdr.Dashed : aXtaBdr(oXta, BorderLineStyle.Hair)
                Case eXta_Bdr.Solid : aXtaBdr(oXta, BorderLineStyle.Thin)
            End Select
            aXtaScr(oXta, o0XtaT.nScrBar)
            aXtaMod(oXta, o0XtaT.nOprMod, o0XtaT.bCelEdt, o0XtaT.bResizeCol)
            ReDim oInf.nWid(.MaxColumns)
            For nCol = 1 To .MaxColumns
                oInf.nWid(nCol) = .Columns(nCol - 1).Width
            Next
            .Redraw = bRdw
        End With
    End Sub

    ''' <summary>
    ''' Sets the font of a cell, a column (nRow -1), a row (nCol -1) or the whole sheet (both -1).
    ''' nBld 1 makes it bold.
    ''' </summary>
    Public Sub aXta_Fnt(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nBld As Integer, ByVal sSiz As Single, ByVal qNme As String)
        Dim oFnt As Font = New Font(qNme, sSiz, If(nBld = 1, FontStyle.Bold, FontStyle.Regular))
        Dim nC1, nR1, nC2, nR2 As Integer

        If Not bXtaRng(oXta, nCol, nRow, nCol, nRow, nC1, nR1, nC2, nR2) Then Exit Sub
        aXtaFnt(oXta, nC1, nR1, nC2, nR2, oFnt)
    End Sub

    ''' <summary>
    ''' Draws the grid lines over all rows and columns of the sheet.
    ''' </summary>
    Public Sub aXta_GridLin(ByVal oXta As Sheet)
        aXtaBdr(oXta, BorderLineStyle.Thin)
    End Sub

    ''' <summary>
    ''' Numbers the column headers 1, 2, 3, ...
    ''' </summary>
    Public Sub aXta_ColHedNum(ByVal oXta As Sheet)
        Dim nCol As Integer = 0
        For nCol = 1 To oXta.MaxColumns
            oXta.ColumnHeaders(nCol - 1).Caption = nCol.ToString
        Next
    End Sub

    ''' <summary>
    ''' Locks the cells of a range (1-based, inclusive) so they cannot be typed in, and gives them
    ''' the locked-cell back colour of aXta_IniStr.
    ''' </summary>
    Public Sub aXta_Lock(ByVal oXta As Sheet, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer)
        Dim nC1, nR1, nC2, nR2 As Integer
        If Not bXtaRng(oXta, nCol1, nRow1, nCol2, nRow2, nC1, nR1, nC2, nR2) Then Exit Sub
        With oXta
            .CellRange = New Range(nC1 - 1, nR1 - 1, nC2 - 1, nR2 - 1)
            .CellLock = True
            .CellBackColor = c2ClrLck
        End With
    End Sub

    ''' <summary>
    ''' Column widths kept as text ("w1 TAB w2 ..."): nKnd 1 applies the widths in qWid to the
    ''' sheet, 2 writes the sheet's current widths back into qWid.
    ''' </summary>
    Public Sub aXta_ColFil(ByVal oXta As Sheet, ByVal nKnd As Integer, ByRef qWid As String)
        Dim qAry() As String
        Dim nCol As Integer = 0
        Dim nWid As Integer = 0
        Dim oSb As New System.Text.StringBuilder

        Select Case nKnd
            Case 1
                If qWid Is Nothing OrElse qWid.Trim = "" Then Exit Sub
                qAry = qWid.Replace(vbCr, "").Replace(vbLf, "").Split(ControlChars.Tab)
                For nCol = 1 To Math.Min(qAry.Length, oXta.MaxColumns)
                    If Integer.TryParse(qAry(nCol - 1).Trim, nWid) AndAlso nWid > 0 Then
                        oXta.Columns(nCol - 1).Width = nWid
                    End If
                Next
                aXtaWidKep(oXta)
            Case 2
                For nCol = 1 To oXta.MaxColumns
                    If nCol > 1 Then oSb.Append(ControlChars.Tab)
                    oSb.Append(oXta.Columns(nCol - 1).Width.ToString)
                Next
                qWid = oSb.ToString
        End Select
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Cell notification. bRetChg: the user changed a cell's value; bRetBtn: a button cell was
    ''' pressed; bRetDbl: a cell was double-clicked. Flags are only set, never cleared.
    ''' </summary>
    Public Sub aXta_CelNtf(ByVal oXta As Sheet, ByVal e As CellNotifyEventArgs, ByVal nOpr As Integer, ByRef bRetChg As Boolean, ByRef bRetBtn As Boolean, ByRef bRetDbl As Boolean)
        Select Case nXtaNtf(e)
            Case 1
                bRetChg = True
            Case 2
                bRetBtn = True
            Case 3
                bRetDbl = True
        End Select
    End Sub

    ''' <summary>
    ''' After a column width change: on a sheet set up without bResizeCol the widths go back to
    ''' what they were.
    ''' </summary>
    Public Sub aXta_ColWid(ByVal oXta As Sheet)
        Dim oInf As XtaInf = oXtaInf(oXta)
        Dim nCol As Integer = 0

        If oInf.oSet.bResizeCol Then
            aXtaWidKep(oXta)
            Exit Sub
        End If
        If oInf.nWid Is Nothing Then Exit Sub
        For nCol = 1 To Math.Min(oInf.nWid.Length - 1, oXta.MaxColumns)
            If oXta.Columns(nCol - 1).Width <> oInf.nWid(nCol) Then oXta.Columns(nCol - 1).Width = oInf.nWid(nCol)
        Next
    End Sub

    ''' <summary>
    ''' When the sheet gets the focus: it gets an active cell if it has none, and on an edit
    ''' sheet the active cell moves on from a locked cell to one that can be typed in.
    ''' </summary>
    Public Sub aXta_GotFoc(ByVal oXta As Sheet)
        If oXta.CurrentCell Is Nothing Then aXta_Mve(oXta, 1, 1)
        aXtaNxtCel(oXta, False)
    End Sub

    ''' <summary>
    ''' Key down. bRetEnt: Enter was pressed. bRetEsc: Escape was pressed, and on a display-only
    ''' sheet (mode 12) also Tab or Backspace. Delete (when no cell is being typed in) empties the
    ''' unlocked selected cells of an edit sheet and does nothing on other sheets.
    ''' </summary>
    Public Sub aXta_KeyDwn(ByVal oXta As Sheet, ByVal e As KeyEventArgs, ByVal nOpr As Integer, ByRef bRetEnt As Boolean, ByRef bRetEsc As Boolean)
        Select Case e.KeyCode
            Case Keys.Enter
                bRetEnt = True
            Case Keys.Escape
                bRetEsc = True
            Case Keys.Tab, Keys.Back
                If nOpr = eXta_Fnc.Ref Then
                    bRetEsc = True
                    e.Handled = True
                End If
            Case Keys.Delete
                If oXta.IsCurrentCellInEditMode Then Exit Sub
                If nOpr <> eXta_Fnc.Edi Then
                    e.Handled = True
                ElseIf e.Modifiers = Keys.None Then
                    aXtaEdt(oXta, "del")
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Key press: a typed character or Backspace sets bRetChg (the data-changed flag).
    ''' </summary>
    Public Sub aXta_KeyPrs(ByVal e As KeyPressEventArgs, ByRef bRetChg As Boolean)
        If e.KeyChar = ControlChars.Back OrElse Not Char.IsControl(e.KeyChar) Then bRetChg = True
    End Sub

    ''' <summary>
    ''' Key up: on an edit sheet, when Enter or Tab brought the active cell onto a locked cell,
    ''' it moves on (Shift+Tab: back) to the next cell that can be typed in.
    ''' </summary>
    Public Sub aXta_KeyUpp(ByVal oXta As Sheet, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Tab
                aXtaNxtCel(oXta, e.KeyCode = Keys.Tab AndAlso e.Shift)
        End Select
    End Sub

    ''' <summary>
    ''' Leaving a cell: the value of the active cell is brought within its format (maximum
    ''' length of a text cell; range and decimals of a number cell).
    ''' </summary>
    Public Sub aXta_LeaveCel(ByVal oXta As Sheet)
        Dim oPos As Position = oXta.ActivePosition
        If oPos Is Nothing Then Exit Sub
        aXtaFmtChk(oXta, oPos.Column + 1, oPos.Row + 1)
    End Sub

    ''' <summary>
    ''' Lets a cell click open the program's own dialog instead of the cell's editor: editing of
    ''' the notified cell ends and it becomes the active cell.
    ''' </summary>
    Public Sub aXta_NonDrp(ByRef oXta As Sheet, ByRef e As CellNotifyEventArgs)
        aXtaEndEdt(oXta)
        oXta.ActivePosition = New Position(e.Position.Column, e.Position.Row)
    End Sub

    ''' <summary>
    ''' Ends any editing in the sheet so that the values typed so far are in the cells, and lets
    ''' pending window messages run.
    ''' </summary>
    Public Sub aXta_DoEvents(ByVal oXta As Sheet)
        aXtaEndEdt(oXta)
        Application.DoEvents()
    End Sub

#End Region

End Module
