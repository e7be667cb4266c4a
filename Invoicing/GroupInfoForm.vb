''' <summary>
''' Displays a read-only grid with one row per group, showing each group's document file count
''' against a common total. On Load, the grid is hidden and aGrj_Prp sets up the styling, the column
''' headers and the form size. On Shown, aGrj_SetCon reads the data, fills the rows and stores
''' success in b2Suc, and then enables LoadTimer. The first timer tick either reveals and focuses
''' the grid or shows an error and closes the form. Grid events are passed to the shared aXta_
''' handlers along with DataSheet.
''' </summary>
Public Class GroupInfoForm

    Private Const z2FrmMinHei As Integer = 600
    Private Const z2FrmMinWid As Integer = 600
    Private Const z2FrmTtl As String = "グループ情報表示"

    ''' <summary>
    ''' Set by ReadData in aGrj_SetCon and read by LoadTimer_Tick to decide between showing the grid
    ''' and closing with an error.
    ''' </summary>
    Private b2Suc As Boolean = False


    Private Sub GroupInfoForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        DataSheet.Visible = False
        ' データを設定するので非表示にしておきます

        a_FrmHid(Me)

        aGrj_Prp()
        ' データ以外が設定されます

    End Sub

    Private Sub GroupInfoForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        aGrj_SetCon()
        ' データが設定されます

        LoadTimer.Enabled = True

    End Sub

    Private Sub LoadTimer_Tick(sender As System.Object, e As System.EventArgs) Handles LoadTimer.Tick

        ' Disabled first so the tick runs only once; otherwise the grid reveal or the error box
        ' would repeat every interval.
        LoadTimer.Enabled = False

        Call aZzc_Msg(False, "しばらくお待ちください…")

        If b2Suc = True Then
            With DataSheet

                .Visible = True
                .Focus()

            End With

            a_FrmCtr(Me, False)

        Else
            q0Msg = "エラーが発生して、グループ情報データを取得できませんでした。"

            q0Ttl = "■ 取得エラー ■"

            n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)

            Me.Close()

        End If

    End Sub

    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click

        Me.Close()

    End Sub

    Private Sub HelpButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click

        ShowHelpTopic(Me, "grj1")

    End Sub

    Private Sub DataSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify

        Dim z2EvtArg As Boolean = False
        Dim z2SckClk As Boolean = False
        Dim z2WhlClk As Boolean = False

        aXta_CelNtf(DataSheet, e, 1, z2SckClk, z2EvtArg, z2WhlClk)

    End Sub

    Private Sub DataSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged

        aXta_ColWid(DataSheet)

    End Sub

    Private Sub DataSheet_GotFocus(sender As Object, e As System.EventArgs) Handles DataSheet.GotFocus

        aXta_GotFoc(DataSheet)

    End Sub

    Private Sub DataSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown

        Dim z2EntKey As Boolean = False
        Dim z2BakKey As Boolean = False

        ' The mode 12 passed here is the same value set as nOprMod in aGrj_Prp. If aXta_KeyDwn
        ' reports Enter or Backspace, the form closes through BtnClo1, the same path as the
        ' button.
        aXta_KeyDwn(DataSheet, e, 12, z2EntKey, z2BakKey)

        If z2EntKey = True Then BtnClo1.PerformClick()
        If z2BakKey = True Then BtnClo1.PerformClick()

    End Sub

    Private Sub DataSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress

        Dim z2EvtArg As Boolean = False

        aXta_KeyPrs(e, z2EvtArg)

    End Sub

    Private Sub DataSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp

        aXta_KeyUpp(DataSheet, e)

    End Sub

    Private Sub DataSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell

        aXta_LeaveCel(DataSheet)

    End Sub

    Private Sub aGrj_Prp()

        Dim z2XPos As Integer = 0
        Dim z2YPos As Integer = 0

        ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)

        aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))

        With o0XtaT
            .nOprMod = 12
            .bCelEdt = False
            .bResizeCol = True
            .nScrBar = 5
            .nBdrSty = 2
            ' One row per group, matching the 1 To o1Max.nGrpS loop in aGrj_SetCon, which writes
            ' row z2GrpI for each group.
            .nRowS = o1Max.nGrpS

        End With

        aXta_Ini(DataSheet)

        aXta_RowClr(DataSheet, SelectColorGhost, SelectColorAlice)

        With DataSheet

            .Dock = Windows.Forms.DockStyle.Fill

            ' ColumnHeaders takes a zero-based column index, so z2XPos - 1 covers columns 0 to
            ' MaxColumns - 1.
            For z2XPos = 1 To .MaxColumns

                With .ColumnHeaders(z2XPos - 1, 1)
                    .GradientStyle = GrapeCity.Win.ElTabelleSheet.GradientStyle.None
                    .BackColor = Color.Lavender
                    .ForeColor = Color.Navy

                End With

            Next

            ' Header columns 1 and 2 receive the totals in aGrj_SetCon; right-aligning the first
            ' and left-aligning the "／" part makes them read as one "n／m" figure across the column
            ' boundary.
            .ColumnHeaders(1, 1).AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Right
            .ColumnHeaders(2, 1).AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Left

        End With

        BottomLabel.Text = "それぞれのグループの書類ファイル数を表示しています。"

        a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        Dim z2FrmWid As Integer = 0
        Dim z2FrmHei As Integer = 0

        Call a_SizScreen(1, z2FrmWid, z2FrmHei)

        With Me
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
            ' Height is 95% of the value from a_SizScreen, so 1080 gives 1026; MinimumSize keeps
            ' both sides at least 600.
            .Height = CInt(z2FrmHei * 0.95)

        End With

    End Sub


    Private Sub aGrj_SetCon()

        Dim z2GrpN As Integer = 0
        Dim z2GrpI As Integer = 0

        ' Every row shares this denominator: "／" plus nAasRowS with thousands separators, so 1234
        ' gives "／1,234" and 0 gives "／0".
        Dim z2SumC As String = "／" + Format(o1Max.nAasRowS, "###,###,##0")

        ' On failure, the method returns before the grid is touched, and the False left in b2Suc
        ' makes the timer tick report the error.
        b2Suc = ReadData("grj", 0, False, 0, "")
        If b2Suc = False Then Exit Sub

        With DataSheet

            ' Painting is suspended during the fill so the sheet does not repaint after each cell;
            ' it is switched back on at the end.
            .Redraw = False

            For z2GrpI = 1 To o1Max.nGrpS

                ' Running total of n0LnkA over groups 1 to nGrpS, used later in the header.
                z2GrpN = z2GrpN + n0LnkA(z2GrpI)

                Call aXta_SetTxt(DataSheet, 1, z2GrpI, GroupNames(z2GrpI), 1)
                Call aXta_SetTxt(DataSheet, 2, z2GrpI, Format(n0LnkA(z2GrpI), "###,###,##0"), 1)
                Call aXta_SetTxt(DataSheet, 3, z2GrpI, z2SumC, 1)

                ' Groups with no files are grayed in all three columns.
                If n0LnkA(z2GrpI) = 0 Then
                    Call aXta_Clr(DataSheet, 1, z2GrpI, Color.Gray, Color.Transparent)
                    Call aXta_Clr(DataSheet, 2, z2GrpI, Color.Gray, Color.Transparent)
                    Call aXta_Clr(DataSheet, 3, z2GrpI, Color.Gray, Color.Transparent)

                End If

            Next

            ' For groups with 5, 0 and 7 files, this shows "12". With nAasRowS = 100 and three
            ' groups, the next header shows "／300".
            .ColumnHeaders(1, 1).Caption = Format(z2GrpN, "###,###,###,##0")
            .ColumnHeaders(2, 1).Caption = "／" + Format(o1Max.nAasRowS * o1Max.nGrpS, "###,###,###,##0")

            .Redraw = True

        End With

    End Sub

End Class
