''' <summary>
''' Each of DocumentTextSheet's nine columns holds one document type and is paired with the tab at the same
''' position, so tab 1 goes with column 1.
''' </summary>
Public Class DocumentForm
    '
    Private Sub DocumentForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '
        CustomerSheet.Visible = False
        ' Both sheets stay hidden while aAao_Prp, FormatText, aAao_Edi and aAao_Tab(1) set them
        ' up, and they are shown again only after all four have run.
        DocumentTextSheet.Visible = False
        '
        Call aAao_Prp()                         'プロパティセット
        Call FormatText()                       'フォームラベルの入力制御
        Call aAao_Edi()                         '編集可否設定
        ' Starting on tab 1 leaves only column 1 of DocumentTextSheet visible, which matches the
        ' tab the control opens on.
        Call aAao_Tab(1)
        DocumentTextSheet.Visible = True
        CustomerSheet.Visible = True
    End Sub

    ''    【　シート共通処理　】
    Private Sub CustomerSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CustomerSheet.CellNotify
        ' bBtn starts False, so aAao_Btn runs only when aXta_CelNtf sets it to True. The
        ' form-level Changed flag is passed in beside it.
        Dim bBtn As Boolean = False             'ボタン
        Dim bPnt As Boolean = False             'パンタグラフ
        '
        Call aXta_CelNtf(CustomerSheet, e, 1, Changed, bBtn, bPnt)
        '
        If bBtn = True Then
            ' "aao1" sends the cell to aAao_BtnAao1, which reads CustomerSheet positions.
            Call aAao_Btn("aao1", e)
        End If
    End Sub
    ''' <summary>
    ''' This mirrors the CustomerSheet handler, but "aao2" sends button cells to aAao_BtnAao2, which
    ''' works on the column of the selected tab.
    ''' </summary>
    Private Sub DocumentTextSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DocumentTextSheet.CellNotify
        Dim bBtn As Boolean = False             'ボタン
        Dim bPnt As Boolean = False             'パンタグラフ
        '
        Call aXta_CelNtf(DocumentTextSheet, e, 1, Changed, bBtn, bPnt)
        '
        If bBtn = True Then
            Call aAao_Btn("aao2", e)
        End If
    End Sub

    Private Sub CustomerSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CustomerSheet.ColumnWidthChanged
        Call aXta_ColWid(CustomerSheet)
    End Sub
    Private Sub CustomerSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CustomerSheet.LeaveCell
        Call aXta_LeaveCel(CustomerSheet)
    End Sub
    ''' <summary>
    ''' CustomerSheet losing focus refreshes the group label only when CustomerName is "miteno"; for
    ''' any other value nothing happens.
    ''' </summary>
    Private Sub CustomerSheet_LostFocus(sender As Object, e As EventArgs) Handles CustomerSheet.LostFocus
        Select Case CustomerName
            Case "miteno"
                Call UpdateGroupLabel("aao")
        End Select
    End Sub
    Private Sub DocumentTextSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DocumentTextSheet.ColumnWidthChanged
        Call aXta_ColWid(DocumentTextSheet)
    End Sub
    Private Sub DocumentTextSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DocumentTextSheet.LeaveCell
        Call aXta_LeaveCel(DocumentTextSheet)
    End Sub

    ''   【　ENTER       】
    Private Sub CustomerSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles CustomerSheet.KeyUp
        Call aXta_KeyUpp(CustomerSheet, e)        'ENTER
    End Sub
    Private Sub CustomerSheet_GotFocus(sender As Object, e As EventArgs) Handles CustomerSheet.GotFocus
        Call aXta_GotFoc(CustomerSheet)           'ｶｰｿﾙ表示制御
    End Sub
    Private Sub CustomerSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles CustomerSheet.KeyDown
        ' bChg and bRet are local and not read after aXta_KeyDwn returns. The 11 passed in equals
        ' the o0XtaT.nOprMod value that aAao_Prp gives both sheets.
        Dim bChg As Boolean = False
        Dim bRet As Boolean = False
        '
        Call aXta_KeyDwn(CustomerSheet, e, 11, bChg, bRet)    '閉じる
    End Sub
    Private Sub CustomerSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CustomerSheet.KeyPress
        ' Keystrokes on either sheet pass the same form-level Changed flag to aXta_KeyPrs.
        Call aXta_KeyPrs(e, Changed)             '変更ﾌﾗｸﾞ
    End Sub
    Private Sub DocumentTextSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles DocumentTextSheet.KeyUp
        Call aXta_KeyUpp(DocumentTextSheet, e)           'ENTER
    End Sub
    Private Sub DocumentTextSheet_GotFocus(sender As Object, e As EventArgs) Handles DocumentTextSheet.GotFocus
        Call aXta_GotFoc(DocumentTextSheet)
    End Sub
    Private Sub DocumentTextSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles DocumentTextSheet.KeyDown
        Dim bChg As Boolean = False
        Dim bRet As Boolean = False
        '
        Call aXta_KeyDwn(DocumentTextSheet, e, 11, bChg, bRet)    '閉じる
    End Sub
    Private Sub DocumentTextSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DocumentTextSheet.KeyPress
        Call aXta_KeyPrs(e, Changed)             '変更ﾌﾗｸﾞ
    End Sub

    Private Sub DocumentTabs_KeyDown(sender As Object, e As KeyEventArgs) Handles DocumentTabs.KeyDown
        Select Case e.KeyCode
            ' Up moves to CustomerSheet above the tabs, and Down moves to DocumentTextSheet below them.
            Case Keys.Up
                CustomerSheet.Focus()
            Case Keys.Down
                DocumentTextSheet.Focus()
        End Select
    End Sub

    '   　 タブ　COMMON 
    Private Sub DocumentTabs_Selected(sender As Object, e As GrapeCity.Win.Containers.TabControlEventArgs) Handles DocumentTabs.Selected
        Dim nNum As Integer
        ' SelectedIndex is zero-based, and the +1 gives the tab number that is also the column
        ' number. For example, the third tab (index 2) calls aAao_Tab(3), which shows column 3.
        nNum = DocumentTabs.SelectedIndex + 1
        Call aAao_Tab(nNum)
    End Sub

    '　　　   Ｆ２キー押下
    Private Sub aAao_Btn(qKnd As String, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        '
        With e.Position
            ' The sheet positions are zero-based, and both handlers compare 1-based values. For
            ' example, a cell at Column 9 and Row 0 arrives as nCol 10 and nRow 1.
            nCol = .Column + 1
            nRow = .Row + 1
        End With
        '
        Select Case qKnd
            Case "aao1"
                Call aAao_BtnAao1(nCol, nRow)
            Case "aao2"
                Call aAao_BtnAao2(nCol, nRow)
        End Select
    End Sub
    Private Sub aAao_BtnAao2(nCol As Integer, nRow As Integer)              '基本(2)
        Dim nSht As Integer = 0
        Dim qSel As String = ""
        '
        nSht = DocumentTabs.SelectedIndex() + 1
        '
        Select Case nRow
            ' Row 1 is the row aAao_Prp formats as a date. nCol - 9 chooses the action: 1 writes
            ' q_Dte(-1, False, 11), 2 writes an empty string, and 3 calls aZzc_DteAll(1). Any
            ' other value does nothing, but Changed is still set to True.
            Case 1                              '1:日付
                Select Case nCol - 9            '*:基本
                    Case 1
                        Call aXta_SetTxt(DocumentTextSheet, nSht, nRow, q_Dte(-1, False, 11), 1)
                    Case 2
                        Call aXta_SetTxt(DocumentTextSheet, nSht, nRow, "", 1)
                    Case 3
                        Call aZzc_DteAll(1)
                End Select
            ' Rows 2 and above use the same three Master.Price modes as aAao_BtnAao1. For example,
            ' nCol 11 gives mode 2, which first reads the cell's current text into qSel.
            Case Else                           '2〜9:
                ' Columns 10 to 12 become Master.Price 1 to 3. Only mode 2 passes the current name
                ' in as the selection.
                Master.Price = nCol - 9
                '
                If Master.Price = 2 Then
                    qSel = qXta_Get(DocumentTextSheet, nSht, nRow, 1, False)     '選択：名称
                End If
                '
                Call ConfigureMaster("aao2", nCol, nRow, nSht, "", qSel)
                '
                If Master.bEnt = False Then
                    ' If Master.bEnt is False, the method returns before Changed is set, so a
                    ' cancelled choice leaves the form unchanged.
                    Exit Sub
                End If
                '
                If Master.Price = 1 Then
                    ' Only mode 1 writes Master.qSel back into the cell here; modes 2 and 3 do not
                    ' write to the cell in this method.
                    Call aXta_SetTxt(DocumentTextSheet, nSht, nRow, Master.qSel, 1)
                End If
        End Select
        '
        Changed = True
    End Sub
    '
    Private Sub aAao_BtnAao1(nCol As Integer, nRow As Integer)       'その他(1)
        Dim qSel As String = ""
        '
        Select Case nCol
            ' CustomerSheet always uses sheet column 1 for qXta_Get and aXta_SetTxt. In this
            ' branch nCol only chooses the mode, so column 3 means mode 2.
            Case 2, 3, 4
                ' Columns 2, 3 and 4 become Master.Price 1, 2 and 3, the same modes that
                ' aAao_BtnAao2 uses.
                Master.Price = nCol - 1
                '
                If Master.Price = 2 Then
                    qSel = qXta_Get(CustomerSheet, 1, nRow, 1, False)       '選択：名称
                End If
                '
                Call ConfigureMaster("aao1", nCol, nRow, 0, "", qSel)
                '
                If Master.bEnt = False Then
                    Exit Sub
                End If
                '
                If Master.Price = 1 Then
                    Call aXta_SetTxt(CustomerSheet, 1, nRow, Master.qSel, 1)
                End If
                '
                Changed = True
            ' Column 5 maps rows as follows: row 1 calls AssignAutoNumber(1), rows 2 and 3 call
            ' aZzc_ZipAdr(1) and aZzc_ZipAdr(2), row 10 calls SendMail, and row 11 calls
            ' LaunchBrowser. Changed is not set in this branch or in column 6.
            Case 5                          'その他
                Select Case nRow - 1
                    Case 0                  '.自車両
                        Call AssignAutoNumber(1)
                    Case 1, 2               '.添付資料
                        Call aZzc_ZipAdr(nRow - 1)
                    Case 9                  '.宛先
                        Call SendMail()
                    Case 10                 '.参照
                        Call LaunchBrowser()
                End Select
            ' Column 6 maps rows as follows: row 1 calls AssignAutoNumber(2), rows 6, 7 and 8 call
            ' PasteMasterAao with 1, 2 and 3 (nRow - 5), and row 10 calls LaunchMailer.
            Case 6                          '基本
                Select Case nRow - 1
                    Case 0                  '.見積№
                        Call AssignAutoNumber(2)
                    Case 5, 6, 7            '.添付資料５,６,７
                        Call PasteMasterAao(nRow - 5)
                    Case 9
                        Call LaunchMailer()
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Each feature flag that is False passes the matching CustomerSheet button cells to
    ''' aXta_MakLbl with empty text. These are the column 5 and 6 cells that aAao_BtnAao1 routes.
    ''' Row 11 of column 5 and rows 6 to 8 of column 6 are never passed here.
    ''' </summary>
    Private Sub aAao_Edi()
        '
        If Features.bNbx = False Then           '.自車両
            Call aXta_MakLbl(CustomerSheet, 5, 1, "")
            Call aXta_MakLbl(CustomerSheet, 6, 1, "")
        End If
        If Features.bZipAdr = False Then        '.添付資料１,２,
            Call aXta_MakLbl(CustomerSheet, 5, 2, "")
            Call aXta_MakLbl(CustomerSheet, 5, 3, "")
        End If
        If Features.bMal = False Then           '.宛先
            Call aXta_MakLbl(CustomerSheet, 5, 10, "")
        End If
        If Features.bMlx = False Then           '.アドレス帳
            Call aXta_MakLbl(CustomerSheet, 6, 10, "")
        End If
    End Sub

    Private Sub aAao_Prp()
        Dim nF1 As Integer = 0
        Dim nF2 As Integer = 0
        '
        With PnlTop1
            .Dock = DockStyle.Top
        End With
        With BottomPanel
            .Dock = DockStyle.Top
        End With
        '
        With CustomerSheet
            ' The shared o0XtaT fields are assigned after aXta_IniStr and before aXta_Ini. The
            ' same sequence is repeated for DocumentTextSheet, so each sheet's aXta_Ini call
            ' follows its own assignments.
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            o0XtaT.nOprMod = 11
            o0XtaT.bCelEdt = True               '入力あり：セル表示
            o0XtaT.bResizeCol = False
            o0XtaT.nScrBar = 0
            o0XtaT.nBdrSty = 0
            Call aXta_Ini(CustomerSheet)
            '
            For nF2 = 3 To 8
                Call aXta_FmtTxt(CustomerSheet, 1, nF2, True, 60, False)   'セル書式：文字
            Next
            Call aXta_FmtTxt(CustomerSheet, 1, 10, False, 60, False) 'セル書式
            Call aXta_FmtTxt(CustomerSheet, 1, 11, False, 60, False) 'セル書式
            Call aXta_FmtTxt(CustomerSheet, 1, 12, True, 60, False)  'セル書式
            .Dock = DockStyle.Fill
        End With
        '
        With DocumentTextSheet
            Call aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))
            o0XtaT.nOprMod = 11
            o0XtaT.bCelEdt = True               '入力あり：セル表示
            o0XtaT.bResizeCol = False
            o0XtaT.nScrBar = 0
            o0XtaT.nBdrSty = 0
            Call aXta_Ini(DocumentTextSheet)
            '
            For nF1 = 1 To 9
                Call aXta_FmtDte(DocumentTextSheet, nF1, 1, True, True)    'セル書式
                For nF2 = 2 To .MaxRows
                    Call aXta_FmtTxt(DocumentTextSheet, nF1, nF2, True, 60, False)     'セル書式：文字
                Next
                .Columns(nF1 - 1).Width = 528
            Next
            Call aXta_RowClr(DocumentTextSheet, EditColorSmoke, EditColorIvory)
            '
            Call aXta_Clr(DocumentTextSheet, -1, 2, Color.Black, Color.Lavender)
        End With
        '
        With Me
            .AutoScroll = True
        End With

    End Sub

    ''' <summary>
    ''' Every column except nTab is hidden. A value outside 1 to 9 would hide all nine. Redraw stays
    ''' False until the columns are set and the cursor has moved.
    ''' </summary>
    Private Sub aAao_Tab(nTab As Integer)   '  タブ制御
        Dim nNm As Integer = 0
        '
        With DocumentTextSheet
            .Redraw = False
            '
            For nNm = 1 To 9
                Select Case nNm
                    Case nTab
                        .Columns(nNm - 1).Hidden = False
                    Case Else
                        .Columns(nNm - 1).Hidden = True
                End Select
            Next
            '
            Call aXta_Mve(DocumentTextSheet, nTab, .ActivePosition.Row + 1)
            '
            .Redraw = True
        End With

    End Sub
End Class
