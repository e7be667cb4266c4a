Imports System.Text
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' The file transfers of the ファイル menu: 「一覧選択」エクスポート, 「明細入力」エクスポート and
' 「明細入力」インポート, each through データ入出力 (DataIoForm) as a user runs them.
Public Class TransferTests

    Private Shared ReadOnly qDir As String = Path.Combine(Path.GetTempPath(), "transfer-tests")
    Private Shared ReadOnly oSjis As Encoding = Encoding.GetEncoding("shift_jis")

    Private Shared ReadOnly Property Aam As Sheet
        Get
            Return ScreenRouter.DetailForm.DataSheet
        End Get
    End Property

    ' A fresh path in the test folder (no file there yet).
    Private Shared Function NewFile(qNme As String) As String
        Directory.CreateDirectory(qDir)
        Dim qPth = Path.Combine(qDir, qNme)
        File.Delete(qPth)
        Return qPth
    End Function

    Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each o As Control In c.Controls
            Yield o
            For Each p In AllControls(o)
                Yield p
            Next
        Next
    End Function

    ' Runs a transfer menu item. On データ入出力 it picks the field mark nFld (1 タブ … 5 全角スペース)
    ' and the data mark nDat (1 なし, 2 ", 3 '), ticks 数値のコンマ削除 and sets 見出し行 to bHed where
    ' those rows show, and gives the file: typed into ファイル名, or with bBrowse chosen through 参照
    ' in the program's file dialog. Then 決定, and qAnswers answer the messages that follow.
    Private Shared Sub RunItem(oItem As ToolStripItem, qFil As String, nFld As Integer, nDat As Integer,
                               bHed As Boolean, bBrowse As Boolean, ParamArray qAnswers() As String)
        Dim nStp = 0
        Dim dEnd = Now.AddSeconds(20)
        Dim oTmr As New Timer With {.Interval = 100}
        AddHandler oTmr.Tick,
            Sub()
                Dim oDio = Application.OpenForms.OfType(Of DataIoForm).FirstOrDefault(Function(f) f.Visible)
                If oDio Is Nothing Then Return
                Dim oSht = oDio.DataSheet
                If Now > dEnd Then
                    ' Stuck: close what is open so the test fails instead of waiting.
                    oTmr.Stop()
                    For Each oFrm In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal AndAlso f IsNot oDio).ToArray()
                        oFrm.Close()
                    Next
                    oDio.BeginInvoke(Sub() oDio.BtnEsc1.PerformClick())
                    Return
                End If
                Select Case nStp
                    Case 0
                        SheetHelper.aXta_SetCbo(oSht, 1, 2, nFld)
                        SheetHelper.aXta_SetCbo(oSht, 1, 3, nDat)
                        If Not oSht.Rows(6).Hidden Then
                            SheetHelper.aXta_SetBol(oSht, 1, 6, True)
                            SheetHelper.aXta_SetBol(oSht, 1, 7, bHed)
                        End If
                        If bBrowse Then
                            nStp = 1
                            ' 参照 is the button cell beside ファイル名 (column 1, row 0).
                            Dim oClk = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            oDio.BeginInvoke(Sub() oClk.Invoke(oSht, {New DataGridViewCellEventArgs(1, 0)}))
                        Else
                            SheetHelper.aXta_SetTxt(oSht, 1, 1, qFil, 1)
                            nStp = 3
                        End If
                    Case 1
                        Dim oFd = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso f IsNot oDio)
                        If oFd Is Nothing Then Return
                        nStp = 2
                        AllControls(oFd).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = qFil
                        AllControls(oFd).OfType(Of Button).First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
                    Case 2
                        If SheetHelper.qXta_Get(oSht, 1, 1, 1, False) = qFil Then nStp = 3
                    Case 3
                        oTmr.Stop()
                        DialogAnswerer.Reset()
                        DialogAnswerer.Answer(qAnswers)
                        oDio.BtnEnt1.PerformClick()
                End Select
            End Sub
        oTmr.Start()
        oItem.PerformClick()
        oTmr.Stop()
        Assert.Equal(3, nStp)
    End Sub

    ' The main window on 明細入力 of a saved document with two detail rows, the second with an
    ' amount over a thousand.
    Private Shared Function OpenDetailWithTwoRows(qCase As String) As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        AppStartup.Changed = False                          ' what an earlier test left unsaved
        oMf.FileNewMenuItem.PerformClick() : Application.DoEvents()
        oMf.ScreenFormatMenuItem.PerformClick() : Application.DoEvents()
        SheetHelper.aXta_SetTxt(ScreenRouter.FormatForm.GeneralSheet, 1, 1, qCase, 1)
        oMf.ScreenDetailMenuItem.PerformClick() : Application.DoEvents()
        Assert.Equal("aam", AppStartup.AaaKind)
        SheetHelper.aXta_SetTxt(Aam, 3, 1, "ねじ", 1) : SheetHelper.aXta_SetTxt(Aam, 5, 1, "10", 1)
        SheetHelper.aXta_SetTxt(Aam, 6, 1, "本", 1) : SheetHelper.aXta_SetTxt(Aam, 7, 1, "105", 1)
        SheetHelper.aXta_SetTxt(Aam, 3, 2, "ボルト", 1) : SheetHelper.aXta_SetTxt(Aam, 5, 2, "2", 1)
        SheetHelper.aXta_SetTxt(Aam, 7, 2, "1200", 1) : SheetHelper.aXta_SetTxt(Aam, 16, 2, "900", 1)
        Application.DoEvents()
        AppStartup.Changed = True
        oMf.FileSaveMenuItem.PerformClick() : Application.DoEvents()
        Return oMf
    End Function

    ' What the sheet shows in columns nCols (1-based) of rows nRows, as the export writes it: each
    ' value in the data mark qDat, separated by qFld, commas taken out in columns nNoCma, CRLF
    ' after each line; the column captions first when bHed.
    Private Shared Function Shown(oSht As Sheet, nCols As IEnumerable(Of Integer), nRows As IEnumerable(Of Integer),
                                  qFld As String, qDat As String, bHed As Boolean, nNoCma As Integer()) As String
        Dim oLin As New List(Of String)
        If bHed Then oLin.Add(String.Join(qFld, nCols.Select(Function(c) qDat & oSht.ColumnHeaders(c - 1).Caption & qDat)))
        For Each r In nRows
            oLin.Add(String.Join(qFld, nCols.Select(
                Function(c) qDat & If(nNoCma.Contains(c), Cel(oSht, c, r).Replace(",", ""), Cel(oSht, c, r)) & qDat)))
        Next
        Return String.Join("", oLin.Select(Function(q) q & vbCrLf))
    End Function

    Private Shared Function Cel(oSht As Sheet, nCol As Integer, nRow As Integer) As String
        oSht.CellPosition = New Position(nCol - 1, nRow - 1)
        Return oSht.CellText
    End Function

    ' The visible detail columns among 2 to 23, which the detail transfers use.
    Private Shared Function AamCols() As Integer()
        Return Enumerable.Range(2, 22).Where(Function(c) Not Aam.Columns(c - 1).Hidden).ToArray()
    End Function

    ' 「一覧選択」エクスポート writes every row of the list, columns 3 to 19, in Shift-JIS with
    ' comma and double quote, the captions first and the commas of the amounts taken out.
    <Fact>
    Public Sub ListExportWritesTheListAsShown()
        Dim oMf = OpenDetailWithTwoRows("一覧案件")
        oMf.ScreenListMenuItem.PerformClick() : Application.DoEvents()
        Dim oAas = ScreenRouter.ListForm.DataSheet
        Assert.True(oAas.MaxRows >= 2)
        Dim nOur = Enumerable.Range(1, oAas.MaxRows).First(Function(r) Cel(oAas, 3, r) = "一覧案件")
        Dim qInc = Cel(oAas, 16, nOur)                                          '税込合計, e.g. 3,450
        Assert.Contains(",", qInc)
        Dim qFil = NewFile("list.csv")
        RunItem(oMf.FileExportListMenuItem, qFil, 2, 2, True, False, "ＯＫ")
        Assert.Contains("エクスポート処理を完了しました。", String.Join("", DialogAnswerer.Seen))
        Dim qWant = Shown(oAas, Enumerable.Range(3, 17), Enumerable.Range(1, oAas.MaxRows), ",", """", True, {15, 16, 17, 18})
        Assert.Contains("""一覧案件"",", qWant) : Assert.Contains(",""" & qInc.Replace(",", "") & """,", qWant)
        Assert.Equal(oSjis.GetBytes(qWant), File.ReadAllBytes(qFil))
    End Sub

    ' 「明細入力」エクスポート writes the document's filled detail rows, visible columns, in
    ' Shift-JIS with tabs and no data mark, the captions first; the file is chosen with 参照 in the
    ' save dialog.
    <Fact>
    Public Sub DetailExportWritesTheRowsAsShown()
        Dim oMf = OpenDetailWithTwoRows("明細出力案件")
        Dim qFil = NewFile("detail.txt")
        RunItem(oMf.FileExportDetailMenuItem, qFil, 1, 1, True, True, "ＯＫ")
        Assert.Equal(qFil, BillingLoader.Local.FilePath)
        Assert.Contains("エクスポート処理を完了しました。", String.Join("", DialogAnswerer.Seen))
        Dim qWant = Shown(Aam, AamCols(), {1, 2}, vbTab, "", True, {5, 7, 8, 10, 14, 15, 16, 17, 18, 19, 20})
        Assert.Contains(vbTab & "ボルト" & vbTab & vbTab & "2" & vbTab, qWant)
        Assert.Equal(oSjis.GetBytes(qWant), File.ReadAllBytes(qFil))
    End Sub

    ' 「明細入力」インポート of an empty file (chosen in the open dialog) adds nothing; of an
    ' export (full-width space, single quote) it asks, then appends the same rows again.
    <Fact>
    Public Sub DetailImportReadsBackAnExport()
        Dim oMf = OpenDetailWithTwoRows("明細入力案件")
        Dim oRows = Shown(Aam, AamCols(), {1, 2}, "|", "", False, {})
        Dim qFil = NewFile("detail-zen.txt")
        RunItem(oMf.FileExportDetailMenuItem, qFil, 5, 3, False, False, "ＯＫ")
        Assert.Contains("'　'ねじ'　''　'10'　'本'　'105'　'1050'　", File.ReadAllText(qFil, oSjis))
        oMf.ConfirmRowDeleteCheckBox.Checked = False
        For i = 1 To 2
            SheetHelper.aXta_Mve(Aam, 3, 1) : AppConfig.aZzc_AamRowDel1()
        Next
        Assert.Equal(0, AppConfig.nZzc_AamRowS(False))

        Dim qEmp = NewFile("empty.txt")
        File.WriteAllBytes(qEmp, {})
        RunItem(oMf.FileImportDetailMenuItem, qEmp, 5, 3, False, True, "ＯＫ")
        Assert.Equal(1, DialogAnswerer.Seen.Count)
        Assert.Contains("インポート処理を完了しました。", DialogAnswerer.Seen(0))
        Assert.Equal(0, AppConfig.nZzc_AamRowS(False))

        RunItem(oMf.FileImportDetailMenuItem, qFil, 5, 3, False, False, "ＯＫ", "ＯＫ")
        Assert.Contains("2行のインポートデータを追加します", String.Join("", DialogAnswerer.Seen))
        Assert.Equal(2, AppConfig.nZzc_AamRowS(False))
        Assert.Equal(oRows, Shown(Aam, AamCols(), {1, 2}, "|", "", False, {}))
    End Sub

End Class
