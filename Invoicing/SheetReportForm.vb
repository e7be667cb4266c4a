Option Strict Off
Option Explicit On

Public Class SheetReportForm
    Private Sub SheetReportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With ReportSheet
            .Visible = False
            aAar_Prp() : aAar_PgeDsp()
            .Visible = True
        End With
    End Sub

    Private Sub ReportSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ReportSheet.CellNotify
        Dim wCD2, wBtnSw, wPrtRsv As Boolean

        SheetHelper.aXta_CelNtf(ReportSheet, e, 1, Changed, wCD2, wPrtRsv)
        If wCD2 Then
            aAar_Btn(e)
        End If

    End Sub
    Private Sub ReportSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ReportSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(ReportSheet)
    End Sub

    Private Sub ReportSheet_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ReportSheet.GotFocus
        SheetHelper.aXta_GotFoc(ReportSheet)

        If n1ActRowAar > 0 Then
            ' Scrolls so the remembered row sits about ten rows below the top. For row 25 the top
            ' row becomes 15, and it is clamped to 1 near the start.
            Dim wR As Integer = n1ActRowAar - 10
            If wR < 1 Then wR = 1
            ReportSheet.TopLeft = New GrapeCity.Win.ElTabelleSheet.Position(1, wR - 1)
            SheetHelper.aXta_Mve(ReportSheet, 2, n1ActRowAar)
            ' Cleared so the jump happens only once per stored row.
            n1ActRowAar = 0
        End If

    End Sub

    Private Sub ReportSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ReportSheet.KeyDown
        Dim wInvalid As Boolean = False
        Dim wBtnSw As Boolean

        SheetHelper.aXta_KeyDwn(ReportSheet, e, 11, wInvalid, wBtnSw)
    End Sub
    Private Sub ReportSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ReportSheet.KeyPress

        Dim wPrtRsv As Boolean = False

        SheetHelper.aXta_KeyPrs(e, Changed)
    End Sub

    Private Sub ReportSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ReportSheet.KeyUp
        SheetHelper.aXta_KeyUpp(ReportSheet, e)
    End Sub

    Private Sub ReportSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ReportSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(ReportSheet)
    End Sub


    Private Sub aAar_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim wX, wY As Integer
        Dim wANm As String

        Dim wPs As GrapeCity.Win.ElTabelleSheet.Position
        wANm = ""

        ' Event positions are zero-based and the helpers are one-based, so 1 is added.
        wPs = e.Position : wX = wPs.Column + 1 : wY = wPs.Row + 1
        ' Column 3 gives 1 and column 4 gives 2. Only 1 writes the selection back, and only 2
        ' passes the current column-2 text to the lookup.
        Master.Price = wX - 2
        If Master.Price = 2 Then
            wANm = SheetHelper.qXta_Get(ReportSheet, 2, wY, 1, False)
        End If
        AppConfig.ConfigureMaster("aar1", wX, wY, 0, "", wANm)
        ' A cancelled lookup leaves the row and Changed untouched.
        If Not Master.bEnt Then Exit Sub

        If Master.Price = 1 Then
            SheetHelper.aXta_SetTxt(ReportSheet, 2, wY, Master.qSel, 1)
        End If
        Changed = True

    End Sub
    Private Sub aAar_PgeDsp()
        Dim wI, wP, wR, wRow, wPtn As Integer
        Dim wRow1, wRow2, wRow3 As String
        Dim wCr(3) As Color

        wRow1 = "" : wRow2 = "" : wRow3 = ""
        wCr(1) = EditColorSmoke : wCr(2) = EditColorIvory

        With ReportSheet
            wRow = .MaxRows
            wP = 1 : wRow1 = "Ｐ" & wP.ToString & "－" : wPtn = 1
            For wR = 1 To wRow
                wI = wI + 1
                ' A new page starts when the in-page counter passes o1Max.nAarOneRowS. With 5 rows
                ' per page, row 6 is labelled "Ｐ2－1" and the background switches to the other
                ' colour.
                If wI > o1Max.nAarOneRowS Then
                    wP = wP + 1 : wI = 1
                    wRow1 = wRow1 & "Ｐ" & wP.ToString & "－" & wI.ToString & " " & vbCrLf
                    If wPtn = 1 Then wPtn = 2 Else wPtn = 1
                Else
                    wRow1 = wRow1 & wI.ToString & " " & vbCrLf
                End If
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, wR - 1)
                .CellBackColor = wCr(wPtn)
            Next wR
            SheetHelper.aXta_SetClpFlx(ReportSheet, 1, 1, 1, wRow, wRow1, 1, False)
            SheetHelper.aXta_Clr(ReportSheet, 1, -1, Color.Black, Color.Lavender)
        End With

    End Sub


    Private Sub aAar_Prp()

        SheetHelper.aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
        SheetHelper.o0XtaT.nOprMod = 11
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 5
        SheetHelper.o0XtaT.nBdrSty = 2
        SheetHelper.aXta_Ini(ReportSheet)
        SheetHelper.aXta_FmtTxt(ReportSheet, 2, -1, True, 100, False)
        SheetHelper.aXta_RowClr(ReportSheet, EditColorSmoke, EditColorIvory)

        With ReportSheet
            .Dock = DockStyle.Fill
        End With
    End Sub

End Class
