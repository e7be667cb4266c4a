' Lets the user pick several detail rows from the main detail sheet for the cut, copy, delete or
' clear action named in MessageDialogs.q0Lnk. Load reads that action, sets up the form and the
' grid, and hides columns by feature flags. Shown then copies the source sheet's first 23 columns,
' including their widths and captions, into DetailSheet. The select-all and clear buttons change
' the grid selection. OK writes the chosen row numbers to MessageDialogs.n0Lnk and n0LnkA; Escape
' closes without writing them.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.ElTabelleSheet

Public Class MultiDetailSelectForm

#Region "定数"

    Private Const z2FrmMinHei As Integer = 600 '画面最小縦サイズ
    Private Const z2FrmMinWid As Integer = 600 '画面最小横サイズ
    Private Const z2FrmTtl As String = "複数明細行" 'フォームタイトル

#End Region

#Region "フォーム変数"

    ''' <summary>
    ''' Holds the action code read at load. aAmx_Prp uses it to pick the status label wording.
    ''' </summary>
    Private q2Knd As String = "" '画面区分(cut/cpy/del/cls)

#End Region

#Region "フォームロード・アンロード"

    ''' <summary>
    ''' aAmx_Prp must run before aAmx_SetCon in Shown, because it initialises DetailSheet through
    ''' SheetHelper. The sheet is hidden again after setup so nothing shows until Shown has filled
    ''' it.
    ''' </summary>
    Private Sub MultiDetailSelectForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim v20Xta As Sheet = DetailSheet
        v20Xta.Visible = False
        q2Knd = MessageDialogs.q0Lnk
        Call MessageDialogs.a_FrmHid(Me)
        Call aAmx_Prp()
        Call aAmx_Edi()
        v20Xta.Visible = False
        v20Xta = Nothing
    End Sub

    ''' <summary>
    ''' Filling the grid here rather than in Load lets the form appear first. aAmx_SetCon then makes
    ''' the sheet visible and gives it focus.
    ''' </summary>
    Private Sub MultiDetailSelectForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call aAmx_SetCon()
        Call AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
        Call MessageDialogs.a_FrmCtr(Me, False)
    End Sub

#End Region

#Region "ボタンコントロールクリック処理"

    Private Sub BtnAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAll1.Click
        Call aAmx_All(nKnd:=1)
    End Sub

    Private Sub BtnAll2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAll2.Click
        Call aAmx_All(nKnd:=2)
    End Sub

    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        Call aAmx_Ent()
    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Call AppConfig.ShowHelpTopic(Me, "amx1")
    End Sub

#End Region

#Region "明細シート"

    Private Sub DetailSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DetailSheet.CellNotify
        Dim bPst As Boolean = False 'EnterキーでOKリターン設定
        Dim bFcs As Boolean = False 'フォーカス喪失判定
        Dim bEsc As Boolean = False 'EscキーでNGリターン設定
        Call SheetHelper.aXta_CelNtf(DetailSheet, e, 1, bFcs, bPst, bEsc)
    End Sub

    Private Sub DetailSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DetailSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(DetailSheet)
    End Sub

    Private Sub DetailSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailSheet.GotFocus
        Call SheetHelper.aXta_GotFoc(DetailSheet)
    End Sub

    ''' <summary>
    ''' aXta_KeyDwn reports through bPst and bEsc whether the key means OK or cancel. The matching
    ''' button is then clicked, so keyboard and mouse follow the same path.
    ''' </summary>
    Private Sub DetailSheet_KeyDown( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs _
    ) Handles DetailSheet.KeyDown
        Dim bPst As Boolean = False 'EnterキーでOKリターン設定
        Dim bEsc As Boolean = False 'EscキーでNGリターン設定
        Call SheetHelper.aXta_KeyDwn(DetailSheet, e, 20, bPst, bEsc)
        If bPst = True Then Call Me.BtnEnt1.PerformClick()
        If bEsc = True Then Call Me.BtnEsc1.PerformClick()
    End Sub

    Private Sub DetailSheet_KeyPress( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs _
    ) Handles DetailSheet.KeyPress
        Dim bHan As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, bHan)
    End Sub

    Private Sub DetailSheet_KeyUp( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs _
    ) Handles DetailSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(DetailSheet, e)
    End Sub

    Private Sub DetailSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DetailSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(DetailSheet)
    End Sub

#End Region

#Region "明細行選択コマンド処理"
    ''' <summary>
    ''' nKnd 1 selects columns 0 to 22 of every row, which are the 23 pasted columns. nKnd 2 clears
    ''' every selection. Any other value does nothing.
    ''' </summary>
    Private Sub aAmx_All(nKnd As Integer)
        Dim nRow As Integer = 0
        With DetailSheet
            Select Case nKnd
                Case 1
                    Call .UIAddSelection(New Range(0, 0, 22, .MaxRows - 1))
                Case 2
                    Call .UIClearAllSelection()
            End Select
        End With
    End Sub
#End Region

#Region "明細項目編集"
    ''' <summary>
    ''' Columns 9 and 10 follow bSuuS and columns 12 and 13 follow bTax. When bCost is off, the loop
    ''' hides zero-based columns 14 to 19.
    ''' </summary>
    Private Sub aAmx_Edi()
        Dim nCol As Integer = 0
        With DetailSheet
            .Columns(9).Hidden = Not AppConfig.Features.bSuuS
            .Columns(10).Hidden = Not AppConfig.Features.bSuuS
            .Columns(12).Hidden = Not AppConfig.Features.bTax
            .Columns(13).Hidden = Not AppConfig.Features.bTax
            If AppConfig.Features.bCost = False Then
                For nCol = 15 To 20
                    .Columns(nCol - 1).Hidden = True
                Next
            End If
        End With
    End Sub
#End Region

#Region "明細データ設定（決定時）"
    ''' <summary>
    ''' The results are one-based. n0Lnk is the count, and n0LnkA(1..n0Lnk) holds one-based row
    ''' numbers in ascending order. For example, if zero-based rows 1 and 4 are selected, n0Lnk is
    ''' 2, n0LnkA(1) is 2 and n0LnkA(2) is 5. With no selection, n0Lnk is 0.
    ''' </summary>
    Private Sub aAmx_Ent()
        Dim nRow As Integer = 0
        With DetailSheet
            ' The array is sized MaxRows+1, so it can hold an entry for every row even when all
            ' rows are selected.
            ReDim MessageDialogs.n0LnkA(.MaxRows + 1)
            MessageDialogs.n0Lnk = 0
            '//明細内容を設定
            For nRow = 1 To .MaxRows
                If .Rows(nRow - 1).Selected = True Then
                    MessageDialogs.n0Lnk = MessageDialogs.n0Lnk + 1
                    MessageDialogs.n0LnkA(MessageDialogs.n0Lnk) = nRow
                End If
            Next
        End With
        '//フォームアンロード
        Me.Close()
    End Sub
#End Region

#Region "周辺項目設定"

    Private Sub aAmx_Prp()
        Dim nRowS As Integer = 0
        Dim nCol As Integer = 0
        Dim nHei As Integer = 0
        Dim nWid As Integer = 0
        Call AppConfig.ApplyFormStyle(Me, BodyContainer, True, z2FrmTtl)
        nRowS = AppConfig.nZzc_AamRowS(False)
        Call SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1), AppStartup.XtaColorTable(2), AppStartup.XtaColorTable(3))
        ' These settings are read by aXta_Ini, so they must be assigned before that call.
        SheetHelper.o0XtaT.nOprMod = 23
        SheetHelper.o0XtaT.bCelEdt = False
        SheetHelper.o0XtaT.bResizeCol = True
        SheetHelper.o0XtaT.nScrBar = 5
        SheetHelper.o0XtaT.nBdrSty = 2
        SheetHelper.o0XtaT.nRowS = nRowS
        Call SheetHelper.aXta_Ini(DetailSheet)
        With DetailSheet
            .Dock = DockStyle.Fill
            ' Zero-based columns 23 to 25 lie beyond the 23 copied columns, so they are hidden.
            For nCol = 24 To 26
                .Columns(nCol - 1).Hidden = True
            Next
        End With
        With StatusLabel
            ' If the code matches none of these cases, the label keeps its current text and only
            ' has the instruction appended.
            Select Case q2Knd
                Case "cut"
                    .Text = "切り取り"
                Case "cpy"
                    .Text = "コピー"
                Case "del"
                    .Text = "削除"
                Case "cls"
                    .Text = "クリア"
            End Select
            .Text &= "する複数の明細行を選択してください。（拡張複数選択対応）"
        End With
        Call MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        ' The form is sized to 95% of the width and height returned here. For example, 1920 by
        ' 1080 gives 1824 by 1026. It is never smaller than 600 by 600.
        Call MessageDialogs.a_SizScreen(1, nWid, nHei)
        With Me
            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)
            .Width = CInt(nWid * 0.95)
            .Height = CInt(nHei * 0.95)
        End With
    End Sub

#End Region

#Region "コントロールへの設定"
    ''' <summary>
    ''' Only the first DetailSheet.MaxRows rows of the source are copied, so this runs after
    ''' DetailSheet has been initialised. Widths and captions are saved in one-based arrays before
    ''' pasting; index 0 is unused.
    ''' </summary>
    Private Sub aAmx_SetCon()
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim vCpy As String = ""
        Dim nWidA(24) As Integer
        Dim vHedA(24) As String
        With ScreenRouter.DetailForm.DataSheet
            '//列情報をクリップボードにセット
            For nCol = 1 To 23
                nWidA(nCol) = .Columns(nCol - 1).Width
                vHedA(nCol) = .ColumnHeaders(nCol - 1).Caption
            Next
            vCpy = SheetHelper.qXta_Clp(ScreenRouter.DetailForm.DataSheet, 1, 1, 23, DetailSheet.MaxRows, 1)
        End With
        '//コピーした複数行を列情報を含めて貼付
        With DetailSheet
            ' Redraw and visibility stay off during the paste and formatting. The sheet is shown
            ' once, after all changes are made.
            .Redraw = False
            .Visible = False
            nRow = .MaxRows
            Call SheetHelper.aXta_SetClpFlx(DetailSheet, 1, 1, 23, nRow, vCpy, 1, False)
            '//列情報復元
            For nCol = 1 To 23
                .Columns(nCol - 1).Width = nWidA(nCol)
                .ColumnHeaders(nCol - 1).Caption = vHedA(nCol)
            Next
            ' The first column of every pasted row gets a lavender background. The whole 23-column
            ' block then gets dashed grey borders.
            .CellRange = New Range(0, 0, 0, nRow - 1)
            .CellBackColor = Color.Lavender
            Call AppConfig.FormatPropertyRange(DetailSheet, 1, nRow)
            Call .SetBorder(New Range(0, 0, 22, nRow - 1), New BorderLine(Color.DarkGray, BorderLineStyle.DashDotDot), Borders.All)
            .Visible = True
            .Redraw = True
            .Focus()
        End With
    End Sub
#End Region

End Class
