Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' Masters: register, call and edit from the main window's menus and toolbar, the
' master list screen (MasterForm) and its buttons, the .msx files and TblMas, the trial's limit.
Public Class MasterTests

    ' The main window of a hyper-edition trial (categories on, 50 masters) on screen qKnd.
    Private Shared Function Open(qKnd As String) As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        Select Case qKnd
            Case "aaf" : oMf.ScreenFormatMenuItem.PerformClick()
            Case "aam" : oMf.ScreenDetailMenuItem.PerformClick()
        End Select
        Application.DoEvents()
        DialogAnswerer.Reset()
        BillingLoader.Local.MasLearn = False
        Return oMf
    End Function

    ' The .msx file of master kind nKnd (category nCtg for detail-row masters).
    Private Shared Function Msx(nKnd As Integer, Optional nCtg As Integer = 0) As String
        BillingLoader.Master.nKnd = nKnd
        Return AppConfig.BuildMasterFilePath(nCtg, False)
    End Function

    Private Shared Function Decoded(qPth As String) As String
        Return MessageDialogs.q_PwdDec(File.ReadAllText(qPth))
    End Function

    ' A general master saved as the program saves it.
    Private Shared Sub SaveGeneral(nKnd As Integer, ParamArray qRow() As String)
        BillingLoader.Master.nKnd = nKnd : BillingLoader.Master.nCtg = 0
        BillingLoader.Master.qClpAll = String.Concat(qRow.Select(Function(q) q & vbCrLf))
        Assert.True(BillingLoader.SaveFile("mas", ""))
    End Sub

    Private Shared Sub OnMaster(oAct As Action(Of MasterForm))
        WhenShown(Of MasterForm)(Function(f) f.MasterControlSheet.Visible, oAct)
    End Sub

    ' The file name typed into the data in/out dialog and 決定 pressed.
    Private Shared Sub OnDataIo(qPth As String)
        WhenShown(Of DataIoForm)(Function(f) f.DataSheet.Visible,
            Sub(f)
                SheetHelper.aXta_SetTxt(f.DataSheet, 1, 1, qPth, 1)
                f.BtnEnt1.PerformClick()
            End Sub)
    End Sub

    Private Shared Function Rows(oXta As Sheet) As String
        Return SheetHelper.qXta_Clp(oXta, 1, 1, 1, oXta.MaxRows, 1)
    End Function

    ' Register: マスタ登録 (Shift+F4) on the format screen's 書類案件名 puts the
    ' cell's text in front of the master and writes it encoded to mib6xm1000.msx; after a restart
    ' the master is read back from that file. Without a file the master comes from TblMas.
    <Fact>
    Public Sub RegisteredMasterIsSavedEncodedAndReadBackAfterRestart()
        Dim oMf = Open("aaf")
        Dim oGen = ScreenRouter.FormatForm.GeneralSheet
        Dim qMsx = Msx(1000)
        File.Delete(qMsx)
        ScreenRouter.FormatForm.ActiveControl = oGen
        For Each q In {"案件Ａ", "案件Ｂ"}
            SheetHelper.aXta_SetTxt(oGen, 1, 1, q, 1)
            SheetHelper.aXta_Mve(oGen, 1, 1)
            DialogAnswerer.Answer("ＯＫ")
            oMf.UtilityMasterRegisterMenuItem.PerformClick()                              'マスタ登録
        Next
        DialogAnswerer.Reset()
        Assert.DoesNotContain("案件", File.ReadAllText(qMsx))
        Assert.Equal("案件Ｂ" & vbCrLf & "案件Ａ" & vbCrLf, Decoded(qMsx))

        BillingLoader.Master.qClpAll = "" : BillingLoader.Master.nRowS = 0
        ProgramFixture.StartTrial("hyp")
        BillingLoader.Master.nKnd = 1000 : BillingLoader.Master.nCtg = 0
        Assert.True(BillingLoader.LoadFile("mas", ""))
        Assert.Equal(2, BillingLoader.Master.nRowS)
        Assert.Equal("案件Ｂ" & vbCrLf & "案件Ａ" & vbCrLf, BillingLoader.Master.qClpAll)

        File.Delete(Msx(1001))
        Sql("DELETE FROM TblMas WHERE [nKnd]=?;", 1001)
        Sql("INSERT INTO TblMas VALUES (?,?,?,?,?,?,?,?,?,?);", "1", 1001, 0, 2, 0, "覚書甲" & vbCrLf & "覚書乙", "", "", 0, 0)
        BillingLoader.Master.nKnd = 1001 : BillingLoader.Master.nCtg = 0
        Assert.True(BillingLoader.LoadFile("mas", ""))
        Assert.Equal(2, BillingLoader.Master.nRowS)
        Assert.Equal("覚書甲" & vbCrLf & "覚書乙" & vbCrLf, BillingLoader.Master.qClpAll)
        Sql("DELETE FROM TblMas WHERE [nKnd]=?;", 1001)
    End Sub

    ' A statement on the main database, through the program's OleDb classes.
    Private Shared Sub Sql(qSql As String, ParamArray oVal() As Object)
        Dim oAsm = GetType(AccessDb).Assembly
        Dim oCon As Object = Activator.CreateInstance(oAsm.GetType("System.Data.OleDb.OleDbConnection"))
        Assert.True(AccessDb.bMdb_Open(oCon, AppStartup.FileNames(0), "<DB_PASSWORD>", 0, ""))
        Dim oCmd As Object = Activator.CreateInstance(oAsm.GetType("System.Data.OleDb.OleDbCommand"))
        oCmd.Connection = oCon
        oCmd.CommandText = qSql
        For i = 0 To oVal.Length - 1
            oCmd.Parameters.AddWithValue("@p" & i, oVal(i))
        Next
        oCmd.ExecuteNonQuery()
        oCon.Close()
    End Sub

    ' The trial's 50 masters: the 51st registration is refused with the limit message and the
    ' file keeps its 50 rows.
    <Fact>
    Public Sub TrialRefusesTheFiftyFirstMaster()
        ProgramFixture.StartTrial("hyp")
        Assert.Equal(50, AppConfig.o1Max.nMasS)
        SaveGeneral(1002, Enumerable.Range(1, 50).Select(Function(n) "覚書" & n).ToArray)
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        BillingLoader.Master.Price = 2
        AppConfig.ConfigureMaster("aaf1", 1, 3, 0, "", "五十一")
        Assert.Contains(DialogAnswerer.Seen, Function(q) q.Contains("最大マスタ登録数（50）"))
        DialogAnswerer.Reset()
        Assert.Equal(50, MessageDialogs.n_ClpRowS(Decoded(Msx(1002))))
        Assert.DoesNotContain("五十一", Decoded(Msx(1002)))
    End Sub

    ' Call and pick: the row's 呼出 button and F4 (menu) open the list; a
    ' filter keeps the matching row and 決定 puts it into the calling cell; clearing the filter
    ' and a double-click on another row pick that one; 取消 leaves the cell alone; an empty
    ' master says so and opens nothing.
    <Fact>
    Public Sub CallPicksTheChosenRowIntoTheCallingCell()
        Dim oMf = Open("aaf")
        Dim oGen = ScreenRouter.FormatForm.GeneralSheet
        File.Delete(Msx(1001))
        SaveGeneral(1000, "甲", "乙", "丙")
        ScreenRouter.FormatForm.ActiveControl = oGen

        SheetHelper.aXta_Mve(oGen, 1, 1)
        OnMaster(Sub(f)
                     SheetHelper.aXta_SetCbo(f.MasterControlSheet, 1, 2, 1)
                     SheetHelper.aXta_SetTxt(f.MasterControlSheet, 3, 2, "乙", 1)
                     Press(f.MasterControlSheet, 4, 2)                                 '抽出実行
                     Assert.Equal(1, f.XtaGen1.MaxRows)
                     f.BtnEnt1.PerformClick()                                   '決定
                 End Sub)
        Press(oGen, 2, 1)                                                       '呼出 of 書類案件名
        Assert.Equal("乙", SheetHelper.qXta_Get(oGen, 1, 1, 1, False))

        OnMaster(Sub(f)
                     SheetHelper.aXta_SetCbo(f.MasterControlSheet, 1, 2, 1)
                     SheetHelper.aXta_SetTxt(f.MasterControlSheet, 3, 2, "丁", 1)
                     Press(f.MasterControlSheet, 4, 2)                                 '抽出実行: none
                     Assert.False(f.BtnEnt1.Enabled)
                     Press(f.MasterControlSheet, 5, 2)                                 '抽出クリア
                     Assert.Equal(3, f.XtaGen1.MaxRows)
                     SheetHelper.aXta_Mve(f.XtaGen1, 1, 3)
                     GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
                         .Invoke(f.XtaGen1, New Object() {New DataGridViewCellMouseEventArgs(0, 2, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))})
                 End Sub)
        oMf.UtilityMasterCallMenuItem.PerformClick()                                  'マスタ呼出 F4
        Assert.Equal("丙", SheetHelper.qXta_Get(oGen, 1, 1, 1, False))

        OnMaster(Sub(f) f.BtnEsc1.PerformClick())                               '取消
        oMf.UtilityMasterCallMenuItem.PerformClick()
        Assert.False(BillingLoader.Master.bEnt)
        Assert.Equal("丙", SheetHelper.qXta_Get(oGen, 1, 1, 1, False))

        SheetHelper.aXta_Mve(oGen, 1, 2)
        DialogAnswerer.Answer("ＯＫ")
        oMf.UtilityMasterCallMenuItem.PerformClick()
        Assert.Contains(DialogAnswerer.Seen, Function(q) q.Contains("書類覚書１ のデータがありません"))
        DialogAnswerer.Reset()
    End Sub

    ' Editing (Ctrl+M): sort, tidy (blanks and repeats), add, move up,
    ' delete, sort descending, save; then delete all and close without saving keeps the file.
    <Fact>
    Public Sub EditScreenButtonsChangeAndSaveTheMaster()
        Dim oMf = Open("aaf")
        Dim oGen = ScreenRouter.FormatForm.GeneralSheet
        SaveGeneral(1001, "b", "a", "", "a", "c")
        ScreenRouter.FormatForm.ActiveControl = oGen
        SheetHelper.aXta_Mve(oGen, 1, 2)
        OnMaster(Sub(f)
                     Dim oXta = f.XtaGen1
                     SheetHelper.aXta_SetCbo(f.MasterControlSheet, 1, 1, 1)
                     Press(f.MasterControlSheet, 4, 1)                                 '昇順
                     DialogAnswerer.Answer("ＯＫ", "ＯＫ")
                     Press(f.MasterControlSheet, 1, 5)                                 '整理
                     Assert.Equal("a" & vbCrLf & "b" & vbCrLf & "c" & vbCrLf, Rows(oXta))
                     Press(f.MasterControlSheet, 3, 4)                                 '行追加
                     SheetHelper.aXta_SetTxt(oXta, 1, 4, "d", 1)
                     SheetHelper.aXta_Mve(oXta, 1, 4)
                     Press(f.MasterControlSheet, 4, 4)                                 '上移動
                     SheetHelper.aXta_Mve(oXta, 1, 1)
                     SheetHelper.aXta_SetBol(f.MasterControlSheet, 3, 5, False)
                     Press(f.MasterControlSheet, 2, 4)                                 '行削除
                     Press(f.MasterControlSheet, 1, 4)                                 '行挿入
                     Assert.Equal(vbCrLf & "b" & vbCrLf & "d" & vbCrLf & "c" & vbCrLf, Rows(oXta))
                     Press(f.MasterControlSheet, 5, 1)                                 '降順
                     DialogAnswerer.Answer("ＯＫ")
                     f.BtnSve1.PerformClick()                                   '保存
                     DialogAnswerer.Answer("ＯＫ", "いいえ")
                     Press(f.MasterControlSheet, 6, 4)                                 '全行削除
                     Assert.Equal(vbCrLf, Rows(oXta))
                     f.BtnClo1.PerformClick()                                   '閉じる
                 End Sub)
        oMf.UtilityMasterEditMenuItem.PerformClick()                                'マスタ編集 Ctrl+M
        DialogAnswerer.Reset()
        Assert.Equal("d" & vbTab & vbCrLf & "c" & vbTab & vbCrLf & "b" & vbTab & vbCrLf, Decoded(Msx(1001)))
    End Sub

    ' Export and import: the list goes out as Shift-JIS text through the data in/out
    ' dialog and comes back in after the rows were deleted.
    <Fact>
    Public Sub ExportAndImportAMasterAsShiftJisText()
        Dim oMf = Open("aaf")
        Dim oGen = ScreenRouter.FormatForm.GeneralSheet
        Dim qTxt = Path.Combine(MessageDialogs.q_AppPth(True), "mastest.txt")
        File.Delete(qTxt)
        SaveGeneral(1003, "請求甲", "請求乙")
        BillingLoader.Local.bExpHed = False
        ScreenRouter.FormatForm.ActiveControl = oGen
        SheetHelper.aXta_Mve(oGen, 1, 4)
        OnMaster(Sub(f)
                     OnDataIo(qTxt)
                     DialogAnswerer.Answer("ＯＫ")
                     Press(f.MasterControlSheet, 5, 5)                                 'エクスポート
                     DialogAnswerer.Answer("ＯＫ")
                     Press(f.MasterControlSheet, 6, 4)                                 '全行削除
                     OnDataIo(qTxt)
                     DialogAnswerer.Answer("ＯＫ")
                     Press(f.MasterControlSheet, 4, 5)                                 'インポート
                     DialogAnswerer.Answer("ＯＫ")
                     f.BtnSve1.PerformClick()
                     f.BtnClo1.PerformClick()
                 End Sub)
        oMf.UtilityMasterEditMenuItem.PerformClick()
        DialogAnswerer.Reset()
        Dim qSjis = System.Text.Encoding.GetEncoding("shift_jis").GetString(File.ReadAllBytes(qTxt))
        Assert.StartsWith("請求甲" & vbTab & vbCrLf & "請求乙" & vbTab & vbCrLf, qSjis)
        Assert.Equal("請求甲" & vbTab & vbCrLf & "請求乙" & vbTab & vbCrLf, Decoded(Msx(1003)))
    End Sub

    ' On the detail screen with categories: マスタ登録 asks for the category and keeps the
    ' row in that category's file; マスタ呼出 asks again and pastes the row into the current row.
    <Fact>
    Public Sub DetailRowRegisteredInACategoryIsCalledIntoAnotherRow()
        Dim oMf = Open("aam")
        Dim oAam = EmptyDetail(oMf, 3001)
        SheetHelper.aXta_SetTxt(oAam, 3, 1, "ねじ", 1)
        SheetHelper.aXta_SetTxt(oAam, 5, 1, "10", 1)
        SheetHelper.aXta_SetTxt(oAam, 7, 1, "105", 1)
        SheetHelper.aXta_Mve(oAam, 3, 1)
        DialogAnswerer.Answer("決定", "ＯＫ")                                   'category, done
        oMf.UtilityMasterRegisterMenuItem.PerformClick()                                  'マスタ登録
        DialogAnswerer.Reset()
        Assert.StartsWith("2" & vbTab & AppStartup.AamPropTexts(1) & vbTab & "ねじ", Decoded(Msx(3001, 2)))

        SheetHelper.aXta_Mve(oAam, 3, 2)
        DialogAnswerer.Answer("決定")
        OnMaster(Sub(f) f.BtnEnt1.PerformClick())
        oMf.UtilityMasterCallMenuItem.PerformClick()                                  'マスタ呼出
        DialogAnswerer.Reset()
        Assert.Equal({"ねじ", "10", "105", "1050"}, {3, 5, 7, 8}.Select(Function(c) SheetHelper.qXta_Get(oAam, c, 2, 1, False)).ToArray)
    End Sub

    ' The detail screen of oMf without rows, category 2 chosen and its master of kind nKnd gone.
    Private Shared Function EmptyDetail(oMf As MainForm, nKnd As Integer) As Sheet
        Dim oAam = ScreenRouter.DetailForm.DataSheet
        oMf.ConfirmRowDeleteCheckBox.Checked = False
        For i = 1 To AppConfig.nZzc_AamRowS(False)
            SheetHelper.aXta_Mve(oAam, 3, 1) : AppConfig.aZzc_AamRowDel1()
        Next
        BillingLoader.Local.Category = 2
        File.Delete(Msx(nKnd, 2))
        ScreenRouter.DetailForm.ActiveControl = oAam
        Return oAam
    End Function

    ' The detail buttons: columns 24, 25 and 26 are 呼出, 登録 and 編集 of the master that
    ' the row's property picks (a discount row: 商品マスタ－値引行, kind 3002).
    <Fact>
    Public Sub DetailButtonsWorkOnTheMasterOfTheRowsProperty()
        Dim oMf = Open("aam")
        Dim oAam = EmptyDetail(oMf, 3002)
        For r = 1 To 2
            SheetHelper.aXta_Mve(oAam, 3, r) : oMf.ToolbarRowInsertDiscountButton.PerformClick()    '値引
        Next
        SheetHelper.aXta_SetTxt(oAam, 3, 1, "お値引き", 1)
        DialogAnswerer.Answer("決定", "ＯＫ")                                   'category, done
        Press(oAam, 25, 1)                                                      '登録
        Assert.StartsWith("2" & vbTab & AppStartup.AamPropTexts(2) & vbTab & "お値引き", Decoded(Msx(3002, 2)))
        DialogAnswerer.Answer("決定")
        OnMaster(Sub(f) f.BtnEnt1.PerformClick())
        Press(oAam, 24, 2)                                                      '呼出
        Assert.Equal("お値引き", SheetHelper.qXta_Get(oAam, 3, 2, 1, False))
        DialogAnswerer.Answer("決定")
        OnMaster(Sub(f)
                     Dim qRow1 = SheetHelper.qXta_Clp(f.DetailMasterSheet, 1, 1, f.DetailMasterSheet.MaxColumns, 1, 1)
                     f.BtnClo1.PerformClick()
                     Assert.Contains(AppStartup.AamPropTexts(2) & vbTab & "お値引き", qRow1)
                 End Sub)
        Press(oAam, 26, 2)                                                      '編集
        DialogAnswerer.Reset()
    End Sub

    ' The customer-master commands on the cover screen: 顧客マスタ登録 keeps the cover's rows 1-12
    ' as one customer; 顧客マスタ呼出 puts the chosen customer back into those rows.
    <Fact>
    Public Sub CustomerMasterKeepsAndRestoresTheCoverRows()
        Dim oMf = Open("aam")
        oMf.ScreenCoverMenuItem.PerformClick()                                   '表書入力
        Application.DoEvents()
        Dim oAao = ScreenRouter.CoverForm.CustomerSheet
        File.Delete(Msx(2000))
        Dim qVal = Enumerable.Range(1, 12).Select(Function(n) "顧客" & n).ToArray
        For n = 1 To 12
            SheetHelper.aXta_SetTxt(oAao, 1, n, qVal(n - 1), 1)
        Next
        DialogAnswerer.Answer("ＯＫ")
        oMf.UtilityCustomerRegisterMenuItem.PerformClick()                             '顧客マスタ登録
        DialogAnswerer.Reset()
        For n = 1 To 12
            SheetHelper.aXta_SetTxt(oAao, 1, n, "", 1)
        Next
        OnMaster(Sub(f) f.BtnEnt1.PerformClick())
        oMf.UtilityCustomerCallMenuItem.PerformClick()                               '顧客マスタ呼出
        Assert.Equal(qVal, Enumerable.Range(1, 12).Select(Function(n) SheetHelper.qXta_Get(oAao, 1, n, 1, False)).ToArray)
    End Sub

    ' マ編 after a save on 明細入力: the save puts the focus on the main window's left
    ' panel, and the detail sheet must still be the screen's active control that マ編 reads.
    <Fact>
    Public Sub MasterEditOpensAfterASave()
        Dim oMf = Open("aam")
        SheetHelper.aXta_SetTxt(ScreenRouter.DetailForm.DataSheet, 3, 1, "Widget", 1)  '品名１
        oMf.FileSaveMenuItem.PerformClick()                                     'Ctrl+S
        Dim bOpn = False
        DialogAnswerer.Answer("決定")                                           'category
        OnMaster(Sub(f)
                     bOpn = True
                     f.Close()
                 End Sub)
        oMf.MasterEditToolButton.PerformClick()                                          'マ編
        DialogAnswerer.Reset()
        Assert.True(bOpn)
    End Sub

    ' Other entry points: each sheet's 呼出 button, and マ呼 on the toolbar where the
    ' screen has its own branch of RunMasterAction, opens the master of its own kind, and 決定
    ' on the second row puts that row into the calling cell. The customer buttons (顧客呼出) of
    ' the cover and the combined invoice were locked by their column and did nothing.
    <Fact>
    Public Sub EachEntryPointPutsThePickedRowIntoItsCell()
        Dim oMf = Open("aam")
        oMf.ScreenCoverMenuItem.PerformClick() : Application.DoEvents()          '表書入力
        Dim oAao = ScreenRouter.CoverForm
        Picks(2004, oAao.CustomerSheet, 1, 3, Sub() Press(oAao.CustomerSheet, 2, 3))
        Picks(2000, oAao.CustomerSheet, 1, 1, Sub() Press(oAao.CustomerSheet, 6, 6))
        Picks(2111, oAao.DocumentTextSheet, 1, 3, Sub() Press(oAao.DocumentTextSheet, 10, 3))
        oAao.ActiveControl = oAao.DocumentTextSheet
        SheetHelper.aXta_Mve(oAao.DocumentTextSheet, 1, 4)
        Picks(2112, oAao.DocumentTextSheet, 1, 4, Sub() oMf.MasterCallToolButton.PerformClick())  'マ呼
        oMf.ScreenRemarksMenuItem.PerformClick() : Application.DoEvents()          '備考入力
        Dim oAar = ScreenRouter.RemarksForm.RemarksSheet
        Picks(4002, oAar, 2, 2, Sub() Press(oAar, 3, 2))
        ScreenRouter.RemarksForm.ActiveControl = oAar
        SheetHelper.aXta_Mve(oAar, 2, 3)
        Picks(4003, oAar, 2, 3, Sub() oMf.MasterCallToolButton.PerformClick())
        InDialog(Of InitialValuesForm)(Function(f) f.LocalSheet.Visible,
            Sub(f)
                f.SettingsTabs.SelectedIndex = 3                                '印刷書類文, 請求書
                f.DocumentTabs.SelectedIndex = 3
                Picks(2143, f.DocumentSheet, 4, 5, Sub() Press(f.DocumentSheet, 10, 5))
            End Sub, Sub() oMf.InitialValuesToolButton.PerformClick())
        BillingLoader.CurrentBill.nKnd = 1                                      'a new one, as StartBilling(1) opens it
        InDialog(Of CombinedInvoiceForm)(Function(f) f.SelectionSheet.Visible,
            Sub(f)
                Picks(2242, f.DocumentTextSheet, 4, 4, Sub() Press(f.DocumentTextSheet, 10, 4))
                Picks(2000, f.CustomerSheet, 1, 1, Sub() Press(f.CustomerSheet, 6, 6))
            End Sub, Sub() ScreenRouter.ShowScreen("bil1"))
    End Sub

    ' Master kind nKnd with two rows; oAct opens it and 決定 on the second row must land in
    ' cell (nCol, nRow) of oXta.
    Private Shared Sub Picks(nKnd As Integer, oXta As Sheet, nCol As Integer, nRow As Integer, oAct As Action)
        Dim qVal = "第二" & nKnd
        SaveGeneral(nKnd, "第一" & nKnd, qVal)
        OnMaster(Sub(f)
                     SheetHelper.aXta_Mve({f.XtaGen1, f.CustomerMasterSheet}.First(Function(x) x.Visible), 1, 2)
                     f.BtnEnt1.PerformClick()
                 End Sub)
        oAct()
        Assert.Equal(qVal, SheetHelper.qXta_Get(oXta, nCol, nRow, 1, False))
    End Sub

    ' oAct opens dialog T; once it is up oRun runs, then it is closed without saving.
    Private Shared Sub InDialog(Of T As Form)(oRdy As Func(Of T, Boolean), oRun As Action(Of T), oAct As Action)
        WhenShown(Of T)(oRdy, Sub(f)
                               oRun(f)
                               DialogAnswerer.Answer("いいえ")
                               f.Close()
                           End Sub)
        oAct()
        DialogAnswerer.Reset()
    End Sub

End Class
