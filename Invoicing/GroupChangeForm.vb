' Sets up and drives a read-only grid form with a group-change button, relying on the shared
' SheetHelper, AppConfig and ScreenRouter modules. On load, SheetHelper.aXta_ColFil runs with mode
' 1, then aAas_Prp configures the grid, aAas_Edi applies configuration-based visibility, and one
' customer gets an extra column. Grid events are forwarded to SheetHelper, and double-click or
' Enter both call ScreenRouter.StartForm.ChangeKindOrDefault with an empty string. On dispose,
' aXta_ColFil runs again with mode 2 and the same argument as at load.
Imports GrapeCity.Win.ElTabelleSheet
Public Class GroupChangeForm

    Private Sub GroupChangeForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Mode 2 is paired with the mode-1 call in the Load handler, so the form's life is
        ' bracketed by the two calls.
        SheetHelper.aXta_ColFil(DataSheet, 2, BillingLoader.Local.qClpAasCW)
    End Sub


    Private Sub GroupChangeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SheetHelper.aXta_ColFil(DataSheet, 1, BillingLoader.Local.qClpAasCW)

        ' aAas_Prp must run before the customer-specific block, because it hides column 19;
        ' running it afterwards would hide that column again.
        aAas_Prp()
        aAas_Edi()

        ' Only the one listed customer name sees column 19. It is right-aligned and captioned as
        ' gross profit amount and rate.
        Select Case AppStartup.CustomerName
            Case "サンプル商事"
                With DataSheet
                    With .Columns(19)
                        .AlignHorizontal = AlignHorizontal.Right
                        .Hidden = False
                    End With
                    .ColumnHeaders(19).Caption = "粗利額／粗利率"
                End With
        End Select
    End Sub

    '=============================================================================
    '機能:　データ表示
    '=============================================================================
    Private Sub aAas_Edi()
        ' When AppConfig.o1Max.nGrpS is 1, the top panel and the group button are hidden.
        ' Otherwise both keep their designer state.
        If AppConfig.o1Max.nGrpS = 1 Then
            PnlTop1.Visible = False
            BtnGrp1.Visible = False
        End If
        With DataSheet
            '***** 粗利率列表示／非表示 *****
            .Columns(5).Hidden = Not AppConfig.Features.bBil
        End With
    End Sub

    '=============================================================================
    '機能:　プロパティの設定
    '=============================================================================
    Private Sub aAas_Prp()
        Dim ii As Integer

        ' The bottom panel is sized to exactly fit the progress bar.
        BottomPanel.Height = ProgressBar.Height

        SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        ' These shared SheetHelper.o0XtaT settings are assigned before aXta_Ini(DataSheet) is
        ' called, so keep that order. Cell editing is off, which makes the grid read-only.
        SheetHelper.o0XtaT.nOprMod = 21
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = True '行列幅の固定設定
        SheetHelper.o0XtaT.nScrBar = 5
        SheetHelper.o0XtaT.nBdrSty = 2
        SheetHelper.aXta_Ini(DataSheet)
        SheetHelper.aXta_RowClr(DataSheet, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice)

        With DataSheet
            .Dock = DockStyle.Fill
            .Columns(0).Hidden = True
            .Columns(1).Hidden = True
            ' ii runs from 20 to 23 and is offset by one, so columns 19 through 22 are hidden.
            ' Columns 0 and 1 are hidden just above.
            For ii = 20 To 23
                .Columns(ii - 1).Hidden = True
            Next
            ' In dev mode, columns 21 and 22 are shown again after the loop hid them.
            If MessageDialogs.b_Dev() Then
                .Columns(21).Hidden = False
                .Columns(22).Hidden = False
            End If
        End With

        MessageDialogs.a_TolTip(BtnGrp1, "グループを変更します", 500, 5000)
    End Sub

    Private Sub DataSheet_CellClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles DataSheet.CellClick
        AppConfig.aZzc_NavDsp()
    End Sub

    Private Sub DataSheet_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles DataSheet.CellDoubleClick
        ScreenRouter.StartForm.ChangeKindOrDefault("")

    End Sub

    Private Sub DataSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify
        Dim bMod, bDev, bClr As Boolean
        bMod = False
        bDev = False
        bClr = False
        ' The flags start as False and are passed with mode 1; their values are not read
        ' afterwards here.
        SheetHelper.aXta_CelNtf(DataSheet, e, 1, bMod, bDev, bClr)
    End Sub

    Private Sub DataSheet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSheet.Click
    End Sub

    Private Sub DataSheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(DataSheet)
    End Sub

    Private Sub DataSheet_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataSheet.GotFocus
        SheetHelper.aXta_GotFoc(DataSheet)
    End Sub

    Private Sub DataSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown
        Dim bEnd, bTab As Boolean
        bEnd = False
        bTab = False

        ' Enter matches the double-click action. Every other key goes to SheetHelper.aXta_KeyDwn
        ' with the value 20.
        If e.KeyCode = Keys.Enter Then
            ScreenRouter.StartForm.ChangeKindOrDefault("")

        Else
            SheetHelper.aXta_KeyDwn(DataSheet, e, 20, bEnd, bTab)
        End If
    End Sub

    Private Sub DataSheet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress
        Dim bRet As Boolean
        bRet = False
        Call SheetHelper.aXta_KeyPrs(e, bRet)
    End Sub

    Private Sub DataSheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp
        SheetHelper.aXta_KeyUpp(DataSheet, e)
        ' Navigation display is refreshed after each key release, as it is after a cell click.
        AppConfig.aZzc_NavDsp()
    End Sub

    Private Sub DataSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(DataSheet)
    End Sub

    Private Sub BtnGrp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGrp1.Click
        AppConfig.SelectGroup()
    End Sub
End Class
