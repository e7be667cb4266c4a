' Hosts one grid, RemarksSheet, which is set up through SheetHelper on load and then labelled page
' by page in its first column. Its key, cell and focus events are passed to SheetHelper routines.
' When a cell notification raises the wCD2 flag, aAar_Btn opens a master selection through
' AppConfig.ConfigureMaster and can write the chosen value back into column 2. Changed records
' that the grid was edited. A positive n1ActRowAar is a row to jump to on the next focus, and it
' is cleared once used.
Option Strict Off
Option Explicit On

Public Class SheetReportForm
    Private Sub SheetReportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The sheet stays hidden while aAar_Prp configures it and aAar_PgeDsp colours and labels
        ' its rows, and is shown only after both have run.
        With RemarksSheet
            .Visible = False
            aAar_Prp() : aAar_PgeDsp()
            .Visible = True
        End With
    End Sub

    Private Sub RemarksSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles RemarksSheet.CellNotify
        Dim wCD2, wBtnSw, wPrtRsv As Boolean

        SheetHelper.aXta_CelNtf(RemarksSheet, e, 1, Changed, wCD2, wPrtRsv)
        If wCD2 Then
            aAar_Btn(e)
        End If

    End Sub
    Private Sub RemarksSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles RemarksSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(RemarksSheet)
    End Sub

    Private Sub RemarksSheet_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles RemarksSheet.GotFocus
        SheetHelper.aXta_GotFoc(RemarksSheet)

        ' Scrolls so the pending row sits about ten rows below the top, clamped to the first row.
        ' For example, 25 gives wR = 15 and top index 14, then moves to column 2, row 25. A value
        ' of 4 clamps to top index 0. Resetting to 0 makes the jump happen once.
        If n1ActRowAar > 0 Then
            Dim wR As Integer = n1ActRowAar - 10
            If wR < 1 Then wR = 1
            RemarksSheet.TopLeft = New GrapeCity.Win.ElTabelleSheet.Position(1, wR - 1)
            SheetHelper.aXta_Mve(RemarksSheet, 2, n1ActRowAar)
            n1ActRowAar = 0
        End If

    End Sub

    Private Sub RemarksSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RemarksSheet.KeyDown
        Dim wInvalid As Boolean = False
        Dim wBtnSw As Boolean

        SheetHelper.aXta_KeyDwn(RemarksSheet, e, 11, wInvalid, wBtnSw)
    End Sub
    Private Sub RemarksSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RemarksSheet.KeyPress

        Dim wPrtRsv As Boolean = False

        SheetHelper.aXta_KeyPrs(e, Changed)
    End Sub

    Private Sub RemarksSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RemarksSheet.KeyUp
        SheetHelper.aXta_KeyUpp(RemarksSheet, e)
    End Sub

    Private Sub RemarksSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles RemarksSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(RemarksSheet)
    End Sub


    Private Sub aAar_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim wX, wY As Integer
        Dim wANm As String

        Dim wPs As GrapeCity.Win.ElTabelleSheet.Position
        wANm = ""

        ' Position is zero-based, so wX and wY are one-based. Master.Price becomes 1 for column 3
        ' and 2 for column 4. For 2, the current column-2 text is passed as the initial name.
        wPs = e.Position : wX = wPs.Column + 1 : wY = wPs.Row + 1
        Master.Price = wX - 2
        If Master.Price = 2 Then
            wANm = SheetHelper.qXta_Get(RemarksSheet, 2, wY, 1, False)
        End If
        AppConfig.ConfigureMaster("aar1", wX, wY, 0, "", wANm)
        ' If nothing was accepted, the grid and Changed are left untouched.
        If Not Master.bEnt Then Exit Sub

        If Master.Price = 1 Then
            SheetHelper.aXta_SetTxt(RemarksSheet, 2, wY, Master.qSel, 1)
        End If
        Changed = True

    End Sub
    Private Sub aAar_PgeDsp()
        Dim wI, wP, wR, wRow, wPtn As Integer
        Dim wRow1, wRow2, wRow3 As String
        Dim wCr(3) As Color

        wRow1 = "" : wRow2 = "" : wRow3 = ""
        wCr(1) = EditColorSmoke : wCr(2) = EditColorIvory

        With RemarksSheet
            wRow = .MaxRows
            wP = 1 : wRow1 = "Ｐ" & wP.ToString & "－" : wPtn = 1
            ' wI counts rows within a page and starts at 0. With nAarOneRowS = 3 and five rows,
            ' the labels are "Ｐ1－1", "2", "3", "Ｐ2－1", "2". Each new page flips wPtn, so the
            ' column-1 background alternates smoke and ivory per page. Only indexes 1 and 2 of wCr
            ' are used.
            For wR = 1 To wRow
                wI = wI + 1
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
            ' The labels go into column 1, rows 1 to wRow, as one newline-separated text.
            SheetHelper.aXta_SetClpFlx(RemarksSheet, 1, 1, 1, wRow, wRow1, 1, False)
            SheetHelper.aXta_Clr(RemarksSheet, 1, -1, Color.Black, Color.Lavender)
        End With

    End Sub


    Private Sub aAar_Prp()

        SheetHelper.aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
        ' These options are set on the shared SheetHelper.o0XtaT before aXta_Ini(RemarksSheet) is
        ' called.
        SheetHelper.o0XtaT.nOprMod = 11
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 5
        SheetHelper.o0XtaT.nBdrSty = 2
        SheetHelper.aXta_Ini(RemarksSheet)
        SheetHelper.aXta_FmtTxt(RemarksSheet, 2, -1, True, 100, False)
        SheetHelper.aXta_RowClr(RemarksSheet, EditColorSmoke, EditColorIvory)

        With RemarksSheet
            .Dock = DockStyle.Fill
        End With
    End Sub

End Class
