Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Mono.Data.Sqlite
Imports Invoicing

' Documents and the main window: the five screens, opening and moving between documents,
' refresh, new, save, copy/move/delete, the unsaved-change guard, groups, page totals, sort, find and
' the edit menu. Each job runs from the main window's own menu items and toolbar buttons; what it
' wrote is read back from the group's TblAax.
Public Class DocumentTests

    ' The main window of a hyper-edition trial, on the list of group nGrp with nothing unsaved.
    Private Shared Function OnList(Optional nGrp As Integer = 1) As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        AppStartup.Changed = False
        If AppStartup.AaaKind <> "aas" Then oMf.ScreenListMenuItem.PerformClick()
        ' An empty group gets its first document with a message.
        DialogAnswerer.Answer("ＯＫ")
        AppConfig.o1App.nGrpNow = nGrp
        Assert.True(AppConfig.LoadGroupDocuments())
        DialogAnswerer.Reset()
        Return oMf
    End Function

    Private Shared ReadOnly Property List As Sheet
        Get
            Return ScreenRouter.ListForm.DataSheet
        End Get
    End Property

    ' A value of group nGrp's database (SQLite under the OleDb stand-in).
    Private Shared Function Db(nGrp As Integer, qSql As String, ParamArray oPrm() As Object) As Object
        Using oCon As New SqliteConnection("Data Source=" & AppStartup.FileNames(nGrp).Replace("\"c, "/"c))
            oCon.Open()
            Using oCmd = oCon.CreateCommand()
                oCmd.CommandText = qSql
                For Each o In oPrm
                    oCmd.Parameters.Add(New SqliteParameter With {.Value = o})
                Next
                Dim oVal = oCmd.ExecuteScalar()
                Return If(TypeOf oVal Is Long, CInt(oVal), oVal)
            End Using
        End Using
    End Function

    Private Shared Function Count(nGrp As Integer) As Integer
        Return CInt(Db(nGrp, "SELECT COUNT(*) FROM TblAax"))
    End Function

    ' The document the list's cursor is on.
    Private Shared Function CurrentId() As String
        Return SheetHelper.qXta_Idz(List, 0)
    End Function

    ' Runs oAct on the first visible modal window of type T that opens (it must close the window).
    Private Shared Sub OnModal(Of T As Form)(oAct As Action(Of T))
        ProgramFixture.OnModal(Function(f) TypeOf f Is T, Sub(f) oAct(CType(f, T)))
    End Sub

    ' Picks row nRow (1-based) of the selection window (sel1) and presses 決定.
    Private Shared Sub PickInSelection(nRow As Integer)
        OnModal(Of SelectionForm)(Sub(f)
                                      SheetHelper.aXta_Mve(f.SelectionSheet, 1, nRow)
                                      f.BtnEnt1.PerformClick()
                                  End Sub)
    End Sub

    ' Makes group 1 hold at least n documents, by 書新 on the list.
    Private Shared Sub AtLeast(oMf As MainForm, n As Integer)
        While List.MaxRows < n
            oMf.FileNewToolButton.PerformClick()
        End While
    End Sub

    ' 6. 保存: what was typed on 書式入力 and 明細入力 is in TblAax and comes back when the document
    ' is loaded again.
    <Fact>
    Public Sub SaveWritesTheScreensToTblAaxAndTheyComeBack()
        Dim oMf = OnList()
        Dim qIdz = CurrentId()
        Dim qCase = "件名" & (Now.Ticks Mod 1000000).ToString()
        oMf.ScreenFormatMenuItem.PerformClick()
        SheetHelper.aXta_SetTxt(ScreenRouter.FormatForm.GeneralSheet, 1, 1, qCase, 1)
        oMf.ScreenDetailMenuItem.PerformClick()
        SheetHelper.aXta_SetTxt(ScreenRouter.DetailForm.DataSheet, 3, 1, "六角ボルト", 1)
        AppStartup.Changed = True

        oMf.FileSaveMenuItem.PerformClick()

        Assert.False(AppStartup.Changed)
        Assert.Equal(qCase, Db(1, "SELECT qAnken FROM TblAax WHERE qIdz=?", qIdz))
        Assert.Contains("六角ボルト", CStr(Db(1, "SELECT qClpAamHin1 FROM TblAax WHERE qIdz=?", qIdz)))
        Assert.StartsWith(qCase, SheetHelper.qXta_Get(List, 3, List.ActivePosition.Row + 1, 1, False))

        ' Back to the list and in again: the screens are filled from the row just written.
        SheetHelper.aXta_SetTxt(ScreenRouter.FormatForm.GeneralSheet, 1, 1, "", 1)
        SheetHelper.aXta_SetTxt(ScreenRouter.DetailForm.DataSheet, 3, 1, "", 1)
        oMf.ScreenListMenuItem.PerformClick()
        oMf.ScreenFormatMenuItem.PerformClick()
        Assert.Equal(qCase, SheetHelper.qXta_Get(ScreenRouter.FormatForm.GeneralSheet, 1, 1, 1, False))
        Assert.Equal("六角ボルト", SheetHelper.qXta_Get(ScreenRouter.DetailForm.DataSheet, 3, 1, 1, False))
        oMf.ScreenListMenuItem.PerformClick()
    End Sub

    ' 5. 書類ファイル新規作成 adds a row to TblAax and the list up to the trial's 20 per group; the
    ' next one is refused with its message.
    <Fact>
    Public Sub NewDocumentStopsAtTheTrialLimitOfTwentyPerGroup()
        Dim oMf = OnList(3)
        Assert.Equal(20, AppConfig.o1Max.nAasRowS)
        While List.MaxRows < 20
            Dim n = List.MaxRows
            oMf.FileNewMenuItem.PerformClick()
            Assert.Equal(n + 1, List.MaxRows)
            Assert.Equal(n + 1, Count(3))
            Assert.Equal((n + 1).ToString() & "/" & (n + 1).ToString(), SheetHelper.qXta_Get(oMf.XtaNav1, 4, 1, 1, False))
        End While

        DialogAnswerer.Answer("ＯＫ")
        oMf.FileNewToolButton.PerformClick()

        Assert.Equal(20, List.MaxRows)
        Assert.Equal(20, Count(3))
        Assert.Contains("１グループ保存数（20）をこえるため", DialogAnswerer.Seen.Last())
    End Sub

    ' 1. 画面 menu: each of the five screens shows its own window and the menus follow it.
    <Fact>
    Public Sub ScreenMenuSwitchesBetweenTheFiveScreens()
        Dim oMf = OnList()
        Dim oScr = {(oMf.ScreenFormatMenuItem, "aaf", CType(ScreenRouter.FormatForm, Form)),
                    (oMf.ScreenCoverMenuItem, "aao", CType(ScreenRouter.CoverForm, Form)),
                    (oMf.ScreenDetailMenuItem, "aam", CType(ScreenRouter.DetailForm, Form)),
                    (oMf.ScreenRemarksMenuItem, "aar", CType(ScreenRouter.RemarksForm, Form)),
                    (oMf.ScreenListMenuItem, "aas", CType(ScreenRouter.ListForm, Form))}
        For Each s In oScr
            s.Item1.PerformClick()
            Assert.Equal(s.Item2, AppStartup.AaaKind)
            Assert.True(s.Item3.Visible, s.Item2)
            Assert.False(s.Item1.Enabled, s.Item2)
            For Each o In oScr.Where(Function(x) x.Item2 <> s.Item2)
                Assert.False(o.Item3.Visible, o.Item2 & " still shown on " & s.Item2)
            Next
        Next
        Assert.False(oMf.FileSaveMenuItem.Enabled)
    End Sub

    ' 2. Opening a document from the list (double-click / Enter) goes to the screen set in the
    ' settings (Local.StartAaxIndex 3: 明細入力) with the document the cursor is on.
    <Fact>
    Public Sub OpeningFromTheListUsesTheStartScreenSetting()
        Dim oMf = OnList()
        AtLeast(oMf, 2)
        SheetHelper.aXta_Mve(List, 3, 2)
        Dim qIdz = CurrentId()
        Dim nOld = BillingLoader.Local.StartAaxIndex
        BillingLoader.Local.StartAaxIndex = 3

        ScreenRouter.StartForm.ChangeKindOrDefault("")
        BillingLoader.Local.StartAaxIndex = nOld

        Assert.Equal("aam", AppStartup.AaaKind)
        Assert.True(ScreenRouter.DetailForm.Visible)
        Assert.Equal(qIdz, CurrentId())
        Assert.Equal(CStr(Db(1, "SELECT qAnken FROM TblAax WHERE qIdz=?", qIdz)),
                     SheetHelper.qXta_Get(ScreenRouter.FormatForm.GeneralSheet, 1, 1, 1, False))
        oMf.ScreenListMenuItem.PerformClick()
    End Sub

    ' 2. Enter on the list opens the document under the cursor as a double-click does; the list's
    ' cursor, the n/N counter and the document shown stay on that row, also back on the list.
    <Fact>
    Public Sub EnterOnTheListOpensTheRowUnderTheCursor()
        Dim oMf = OnList()
        AtLeast(oMf, 3)
        Dim qIdz = SheetHelper.qXta_Idz(List, 1)
        Db(1, "UPDATE TblAax SET qAnken=? WHERE qIdz=?", "一番目", qIdz)
        Dim Nav = Function() SheetHelper.qXta_Get(oMf.XtaNav1, 4, 1, 1, False)
        oMf.MoveFirstMenuItem.PerformClick()
        Assert.Equal("1/" & List.MaxRows, Nav())

        List.Focus()
        Dim m = Message.Create(List.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)  'WM_KEYDOWN
        List.PreProcessMessage(m)
        Assert.Equal("aaf", AppStartup.AaaKind)
        Assert.Equal("一番目", SheetHelper.qXta_Get(ScreenRouter.FormatForm.GeneralSheet, 1, 1, 1, False))
        Assert.Equal("1/" & List.MaxRows, Nav())
        oMf.ScreenListMenuItem.PerformClick()
        Assert.Equal(qIdz, CurrentId())
        Assert.Equal("1/" & List.MaxRows, Nav())
    End Sub

    ' 3. 移動 menu on an entry screen: first/next/previous/last/jump, with the n/N counter and the
    ' document loaded from TblAax.
    <Fact>
    Public Sub MoveMenuStepsThroughDocumentsWithTheCounter()
        Dim oMf = OnList()
        AtLeast(oMf, 3)
        Dim n = List.MaxRows
        SheetHelper.aXta_Mve(List, 3, 1)
        oMf.ScreenFormatMenuItem.PerformClick()
        Dim Nav = Function() SheetHelper.qXta_Get(oMf.XtaNav1, 4, 1, 1, False)
        Dim Shown = Function() SheetHelper.qXta_Get(ScreenRouter.FormatForm.GeneralSheet, 1, 1, 1, False)

        ' A document of its own name on row 2, to see it loaded.
        Db(1, "UPDATE TblAax SET qAnken=? WHERE qIdz=?", "二番目", SheetHelper.qXta_Idz(List, 2))
        oMf.MoveNextMenuItem.PerformClick()
        Assert.Equal("2/" & n, Nav())
        Assert.Equal("二番目", Shown())
        oMf.MoveLastMenuItem.PerformClick()
        Assert.Equal(n & "/" & n, Nav())
        Assert.Equal(SheetHelper.qXta_Idz(List, n), CurrentId())
        oMf.MovePreviousMenuItem.PerformClick()
        Assert.Equal((n - 1) & "/" & n, Nav())
        oMf.MoveJumpBackMenuItem.PerformClick()
        Assert.Equal(Math.Max(1, n - 1 - BillingLoader.Local.JumpTargetAas) & "/" & n, Nav())
        oMf.MoveFirstMenuItem.PerformClick()
        Assert.Equal("1/" & n, Nav())
        oMf.MoveJumpAheadMenuItem.PerformClick()
        Assert.Equal(Math.Min(n, 1 + BillingLoader.Local.JumpTargetAas) & "/" & n, Nav())
        oMf.ScreenListMenuItem.PerformClick()
    End Sub

    ' 7. Copy and move a document to group 2, delete one with and without the confirmation.
    <Fact>
    Public Sub CopyMoveAndDeleteADocument()
        Dim oMf = OnList(2)
        Dim n2 = Count(2)
        OnList(1)
        AtLeast(oMf, 4)
        Dim n1 = Count(1)
        SheetHelper.aXta_Mve(List, 3, 1)
        Dim qIdz = CurrentId()
        Db(1, "UPDATE TblAax SET qAnken=? WHERE qIdz=?", "複写元", qIdz)

        PickInSelection(2)
        DialogAnswerer.Answer("ＯＫ")
        oMf.FileCopyMenuItem.PerformClick()
        Assert.Equal(n1, Count(1))
        Assert.Equal(n2 + 1, Count(2))
        Assert.Equal(1, Db(2, "SELECT COUNT(*) FROM TblAax WHERE qAnken=? AND qIdz<>?", "複写元", qIdz))

        PickInSelection(2)
        DialogAnswerer.Answer("ＯＫ")
        oMf.FileMoveMenuItem.PerformClick()
        Assert.Equal(n1 - 1, Count(1))
        Assert.Equal(n2 + 2, Count(2))
        Assert.Equal(0, Db(1, "SELECT COUNT(*) FROM TblAax WHERE qIdz=?", qIdz))
        Assert.Equal(n1 - 1, List.MaxRows)

        ' 書類ファイル削除 asks when 一覧選択書類削除確認 is ticked, and not when it isn't.
        oMf.ConfirmDocumentDeleteCheckBox.Checked = True
        qIdz = CurrentId()
        DialogAnswerer.Answer("キャンセル")
        oMf.FileDeleteMenuItem.PerformClick()
        Assert.Equal(n1 - 1, Count(1))
        DialogAnswerer.Answer("ＯＫ")
        oMf.FileDeleteMenuItem.PerformClick()
        Assert.Equal(n1 - 2, Count(1))
        Assert.Equal(0, Db(1, "SELECT COUNT(*) FROM TblAax WHERE qIdz=?", qIdz))
        DialogAnswerer.Reset()
        oMf.ConfirmDocumentDeleteCheckBox.Checked = False
        oMf.FileDeleteToolButton.PerformClick()
        Assert.Equal(n1 - 3, Count(1))
        Assert.Empty(DialogAnswerer.Seen)
        Assert.Equal(n1 - 3, List.MaxRows)
        oMf.ConfirmDocumentDeleteCheckBox.Checked = True
    End Sub

    ' 7. 複数書類ファイル処理: copy, move and delete the rows picked in MultiFileSelectForm.
    <Fact>
    Public Sub CopyMoveAndDeleteSeveralDocuments()
        Dim oMf = OnList(2)
        Dim n2 = Count(2)
        OnList(1)
        AtLeast(oMf, 5)
        Dim n1 = Count(1)
        Dim PickRows = Sub() OnModal(Of MultiFileSelectForm)(Sub(f)
                                                                 f.FileSheet.UIAddSelection(New Range(2, 0, 3, 1))
                                                                 f.BtnEnt1.PerformClick()
                                                             End Sub)
        PickRows()
        PickInSelection(2)
        DialogAnswerer.Answer("ＯＫ")
        oMf.FileMultiCopyMenuItem.PerformClick()
        Assert.Equal(n1, Count(1))
        Assert.Equal(n2 + 2, Count(2))

        PickRows()
        PickInSelection(2)
        DialogAnswerer.Answer("ＯＫ")
        oMf.FileMultiMoveMenuItem.PerformClick()
        Assert.Equal(n1 - 2, Count(1))
        Assert.Equal(n2 + 4, Count(2))

        PickRows()
        DialogAnswerer.Answer("ＯＫ")
        oMf.FileMultiDeleteMenuItem.PerformClick()
        Assert.Equal(n1 - 4, Count(1))
        Assert.Equal(n1 - 4, List.MaxRows)
    End Sub

    ' 8. Leaving an edited document asks to save: Cancel stays, No drops the edit, Yes saves.
    <Fact>
    Public Sub UnsavedChangeGuardOnLeavingADocument()
        Dim oMf = OnList()
        Dim qIdz = CurrentId()
        Dim qOld = CStr(Db(1, "SELECT qAnken FROM TblAax WHERE qIdz=?", qIdz))
        oMf.ScreenFormatMenuItem.PerformClick()
        Dim Edit = Sub(q As String)
                       SheetHelper.aXta_SetTxt(ScreenRouter.FormatForm.GeneralSheet, 1, 1, q, 1)
                       AppStartup.Changed = True
                   End Sub

        Edit("取消")
        DialogAnswerer.Answer("キャンセル")
        oMf.ScreenListMenuItem.PerformClick()
        Assert.Equal("aaf", AppStartup.AaaKind)
        Assert.True(AppStartup.Changed)
        Assert.Contains("保存しますか", DialogAnswerer.Seen.Last())

        DialogAnswerer.Answer("いいえ")
        oMf.ScreenListMenuItem.PerformClick()
        Assert.Equal("aas", AppStartup.AaaKind)
        Assert.Equal(qOld, Db(1, "SELECT qAnken FROM TblAax WHERE qIdz=?", qIdz))

        oMf.ScreenFormatMenuItem.PerformClick()
        Edit("保存済")
        DialogAnswerer.Answer("はい")
        oMf.ScreenListMenuItem.PerformClick()
        Assert.Equal("aas", AppStartup.AaaKind)
        Assert.False(AppStartup.Changed)
        Assert.Equal("保存済", Db(1, "SELECT qAnken FROM TblAax WHERE qIdz=?", qIdz))
    End Sub

    ' 9. グループ変更 shows the picked group's documents; グループ情報表示 counts each group's.
    <Fact>
    Public Sub GroupChangeAndGroupInformation()
        Dim oMf = OnList()
        PickInSelection(2)
        oMf.FileGroupMenuItem.PerformClick()
        Assert.Equal(2, AppConfig.o1App.nGrpNow)
        Assert.Equal(AppStartup.GroupNames(2), oMf.GroupLabel.Text)
        Assert.Equal(Count(2), List.MaxRows)

        Dim qCnt As String = Nothing
        OnModal(Of GroupInfoForm)(Sub(f)
                                      Dim dEnd = Now.AddSeconds(10)
                                      Do While SheetHelper.qXta_Get(f.DataSheet, 2, 1, 1, False) = "" AndAlso Now < dEnd
                                          Application.DoEvents()
                                      Loop
                                      qCnt = String.Join(",", Enumerable.Range(1, 3).Select(Function(g) SheetHelper.qXta_Get(f.DataSheet, 2, g, 1, False)))
                                      f.Close()
                                  End Sub)
        oMf.ViewGroupMenuItem.PerformClick()
        Assert.Equal(String.Join(",", Enumerable.Range(1, 3).Select(Function(g) Count(g).ToString())), qCnt)
        OnList(1)
    End Sub

    ' 11. 編集 menu on each screen's sheet: copy and paste, delete and undo, cut, select all (while a
    ' cell is being typed in).
    <Fact>
    Public Sub EditMenuWorksOnEachScreensSheet()
        Dim oMf = OnList()
        For Each s In {(oMf.ScreenFormatMenuItem, CType(ScreenRouter.FormatForm, Form), ScreenRouter.FormatForm.GeneralSheet, 1),
                       (oMf.ScreenCoverMenuItem, CType(ScreenRouter.CoverForm, Form), ScreenRouter.CoverForm.CustomerSheet, 1),
                       (oMf.ScreenDetailMenuItem, CType(ScreenRouter.DetailForm, Form), ScreenRouter.DetailForm.DataSheet, 3),
                       (oMf.ScreenRemarksMenuItem, CType(ScreenRouter.RemarksForm, Form), ScreenRouter.RemarksForm.RemarksSheet, 2)}
            Dim oXta = s.Item3, c = s.Item4
            Dim Cell = Function(r As Integer) SheetHelper.qXta_Get(oXta, c, r, 1, False)
            s.Item1.PerformClick()
            s.Item2.ActiveControl = oXta
            SheetHelper.aXta_SetTxt(oXta, c, 1, "複写元", 1)
            SheetHelper.aXta_SetTxt(oXta, c, 2, "", 1)
            SheetHelper.aXta_Mve(oXta, c, 1)
            oMf.EditCopyMenuItem.PerformClick()
            SheetHelper.aXta_Mve(oXta, c, 2)
            oMf.EditPasteMenuItem.PerformClick()
            Assert.Equal("複写元", Cell(2))
            oMf.MnuEDel.PerformClick()
            Assert.Equal("", Cell(2))
            oMf.EditUndoMenuItem.PerformClick()
            Assert.Equal("複写元", Cell(2))
            oMf.EditCutMenuItem.PerformClick()
            Assert.Equal("", Cell(2))
            DirectCast(oXta, DataGridView).BeginEdit(True)                  'as while typing in the cell
            oMf.MnuEAll.PerformClick()
            Assert.Equal(oXta.MaxRows * oXta.MaxColumns, DirectCast(oXta, DataGridView).SelectedCells.Count)
        Next
        AppStartup.Changed = False
        oMf.ScreenListMenuItem.PerformClick()
    End Sub

    ' 10. 頁計 on 明細入力: PageTotalForm lists each page's amounts and the total row.
    <Fact>
    Public Sub PageTotalsShowTheDetailAmounts()
        Dim oMf = OnList()
        oMf.ScreenDetailMenuItem.PerformClick()
        Dim oAam = ScreenRouter.DetailForm.DataSheet
        SheetHelper.aXta_SetTxt(oAam, 3, 1, "ねじ", 1)
        SheetHelper.aXta_SetNum(oAam, 5, 1, "3")
        SheetHelper.aXta_SetNum(oAam, 7, 1, "100")
        AppConfig.CalculateRowAmounts(True, True, -1)
        Dim qRow As String = Nothing
        ' Shown counts the rows with DoEvents, which would run the tick before the sheet is filled;
        ' Shown makes the sheet visible at its end.
        ProgramFixture.OnModal(Function(f) TypeOf f Is PageTotalForm AndAlso CType(f, PageTotalForm).SummarySheet.Visible,
                               Sub(f)
                                   Dim oSmp = CType(f, PageTotalForm).SummarySheet
                                   qRow = oSmp.MaxRows & ":" & SheetHelper.qXta_Get(oSmp, 1, 1, 1, False) & "," & SheetHelper.qXta_Get(oSmp, 1, oSmp.MaxRows, 1, False)
                                   CType(f, PageTotalForm).BtnClo1.PerformClick()
                               End Sub)
        oMf.PageTotalToolButton.PerformClick()
        ' One page and the ＜全＞ row; 3 × 100 is the amount of both.
        Assert.Equal("2:300,300", qRow)
        AppStartup.Changed = False
        oMf.ScreenListMenuItem.PerformClick()
    End Sub

    ' 10. 並べ替え: SortForm's first key (案件名, ascending) orders the list by TblAax.qAnken.
    <Fact>
    Public Sub SortOrdersTheListByTheChosenKey()
        Dim oMf = OnList()
        AtLeast(oMf, 3)
        Dim nOld = {BillingLoader.Local.SortField1, BillingLoader.Local.SortField2, BillingLoader.Local.SortField3}
        For i = 1 To List.MaxRows
            Db(1, "UPDATE TblAax SET qAnken=? WHERE qIdz=?", "K" & (100 - i).ToString(), SheetHelper.qXta_Idz(List, i))
        Next
        OnModal(Of SortForm)(Sub(f)
                                 SheetHelper.aXta_SetCbo(f.SortSheet, 1, 1, 3)
                                 SheetHelper.aXta_SetCbo(f.SortSheet, 2, 1, 1)
                                 SheetHelper.aXta_SetCbo(f.SortSheet, 1, 2, 2)
                                 SheetHelper.aXta_SetCbo(f.SortSheet, 1, 3, 2)
                                 f.BtnEnt1.PerformClick()
                             End Sub)
        Try
            oMf.ViewSortMenuItem.PerformClick()
            Assert.Equal(3, BillingLoader.Local.SortField1)
            Assert.Equal(Db(1, "SELECT qIdz FROM TblAax ORDER BY qAnken LIMIT 1"), SheetHelper.qXta_Idz(List, 1))
            Assert.Equal(Db(1, "SELECT qIdz FROM TblAax ORDER BY qAnken DESC LIMIT 1"), SheetHelper.qXta_Idz(List, List.MaxRows))
        Finally
            BillingLoader.Local.SortField1 = nOld(0) : BillingLoader.Local.SortField2 = nOld(1) : BillingLoader.Local.SortField3 = nOld(2)
        End Try
    End Sub

    ' 10. 検索 / 次を検索 on the list: FindDialog's text moves the cursor to the next row holding it,
    ' F3 to the one after (wrapping); a text found nowhere gives its message.
    <Fact>
    Public Sub FindAndFindNextOnTheList()
        Dim oMf = OnList()
        AtLeast(oMf, 4)
        SheetHelper.aXta_SetTxt(List, 3, 2, "探し物A", 1)
        SheetHelper.aXta_SetTxt(List, 3, 4, "探し物B", 1)
        SheetHelper.aXta_Mve(List, 3, 1)
        Dim Ask = Sub(q As String) OnModal(Of FindDialog)(Sub(f)
                                                              f.TxtFnd1.Text = q
                                                              f.BtnEnt1.PerformClick()
                                                          End Sub)
        Ask("探し物")
        oMf.EditFindMenuItem.PerformClick()
        Assert.Equal(2, List.ActivePosition.Row + 1)
        oMf.EditFindNextMenuItem.PerformClick()
        Assert.Equal(4, List.ActivePosition.Row + 1)
        oMf.FindNextToolButton.PerformClick()
        Assert.Equal(2, List.ActivePosition.Row + 1)

        Ask("どこにもない語")
        DialogAnswerer.Answer("ＯＫ")
        oMf.FindToolButton.PerformClick()
        Assert.Equal(2, List.ActivePosition.Row + 1)
        Assert.Contains("検索文字列が見つかりません", DialogAnswerer.Seen.Last())
        AppConfig.Find.FindText1 = ""
    End Sub

    ' 4. 最新の情報に更新 reads the list again from TblAax (a row added behind its back shows up).
    <Fact>
    Public Sub RefreshReadsTheListAgain()
        Dim oMf = OnList()
        AtLeast(oMf, 2)
        Dim n = List.MaxRows
        Dim qIdz = SheetHelper.qXta_Idz(List, 1)
        Db(1, "INSERT INTO TblAax SELECT * FROM TblAax WHERE qIdz=?", qIdz)
        Db(1, "UPDATE TblAax SET qIdz='9999999999999999', qClpAas=replace(qClpAas, ?, '9999999999999999') WHERE rowid=(SELECT MAX(rowid) FROM TblAax)", qIdz)
        DialogAnswerer.Answer("ＯＫ")
        oMf.ViewRefreshMenuItem.PerformClick()
        Assert.Equal(n + 1, List.MaxRows)
        Assert.Equal("9999999999999999", SheetHelper.qXta_Idz(List, n + 1))
    End Sub

    ' The exit stores the list's column widths in GroupChangeForm's Disposed, for the next start.
    <Fact>
    Public Sub ExitStoresTheListColumnWidths()
        Dim oMf = OnList()
        List.Columns(1).Width = 123
        oMf.Close()
        ' As ScreenRouter.aZzb_Aaa1 does after the main window has closed.
        ScreenRouter.ListForm.Dispose()
        Assert.Equal("123", BillingLoader.Local.qClpAasCW.Split(ControlChars.Tab)(1))
    End Sub

    ' The left bar: 表書入力, 一覧選択, then 表書入力 again gives the focus back to the cover screen.
    <Fact>
    Public Sub CoverScreenCanBeReachedAgainFromTheList()
        Dim oMf = OnList()
        For Each nRow In {6, 2, 6}
            ProgramFixture.Press(oMf.ScreenBarSheet, 1, nRow)
        Next
        Assert.True(ScreenRouter.CoverForm.Visible)
        Assert.Equal("aao", AppStartup.AaaKind)
    End Sub

    ' A group holding more documents than the trial's 20 (as after a change to a smaller edition)
    ' lists only the first 20, with no extra empty row.
    <Fact>
    Public Sub ListShowsAtMostTheGroupLimit()
        OnList(3)
        Dim qIdz = CurrentId()
        For i = Count(3) + 1 To 22
            Db(3, "INSERT INTO TblAax SELECT * FROM TblAax WHERE qIdz=?", qIdz)
            Db(3, "UPDATE TblAax SET qIdz=? WHERE rowid=(SELECT MAX(rowid) FROM TblAax)", "99999999999999" & i.ToString("00"))
        Next
        Try
            Assert.True(AppConfig.LoadGroupDocuments())
            Assert.Equal(20, List.MaxRows)
        Finally
            Db(3, "DELETE FROM TblAax WHERE qIdz LIKE '99999999999999%'")
            AppConfig.LoadGroupDocuments()
        End Try
    End Sub

    ' A move to another group that fails on its second document (the target refuses that insert)
    ' leaves both groups as they were: the first document is not lost from the source.
    <Fact>
    Public Sub FailedMoveToAnotherGroupKeepsTheDocuments()
        Dim oMf = OnList(2)
        Dim n2 = Count(2)
        OnList(1)
        AtLeast(oMf, 2)
        Dim n1 = Count(1)
        Dim qIdzA = {"", SheetHelper.qXta_Idz(List, 1), SheetHelper.qXta_Idz(List, 2)}
        Dim qOld = CStr(Db(1, "SELECT qAnken FROM TblAax WHERE qIdz=?", qIdzA(2)))
        Db(1, "UPDATE TblAax SET qAnken=? WHERE qIdz=?", "移動失敗", qIdzA(2))
        Db(2, "CREATE TRIGGER tFail BEFORE INSERT ON TblAax WHEN NEW.qAnken='移動失敗' BEGIN SELECT RAISE(ABORT, 'full'); END")
        Dim qRet() As String = Nothing
        Try
            DialogAnswerer.Answer("中止")
            Assert.False(BillingLoader.CopyOrMoveFiles("mve", 1, 2, 2, qIdzA, qRet))
        Finally
            Db(2, "DROP TRIGGER tFail")
            Db(1, "UPDATE TblAax SET qAnken=? WHERE qIdz=?", qOld, qIdzA(2))
        End Try
        Assert.Equal(n1, Count(1))
        Assert.Equal(n2, Count(2))
        Assert.Equal(1, Db(1, "SELECT COUNT(*) FROM TblAax WHERE qIdz=?", qIdzA(1)))
    End Sub

    ' 並べ替え reopened: the saved key (名前１) shows as itself when a list column before it is hidden.
    <Fact>
    Public Sub SortShowsTheSavedKeyWithAColumnHidden()
        Dim oMf = OnList()
        Dim nOld = BillingLoader.Local.SortField1
        Dim qKey = ""
        List.Columns(3).Hidden = True                                          '覚書１
        BillingLoader.Local.SortField1 = 10                                    '名前１
        Try
            OnModal(Of SortForm)(Sub(f)
                                     qKey = SheetHelper.qXta_Get(f.SortSheet, 1, 1, 1, False)
                                     f.BtnEsc1.PerformClick()
                                 End Sub)
            oMf.ViewSortMenuItem.PerformClick()
            Assert.Equal("名前１", qKey)
        Finally
            List.Columns(3).Hidden = False
            BillingLoader.Local.SortField1 = nOld
        End Try
    End Sub

End Class
