Imports System.Reflection
Imports System.Windows.Forms
Imports Invoicing

' Shared start for the job tests: brings the program in-process to where AppStartup.Main stands after
' the start menu's 稼働 (databases made or opened in the program folder), without the two start
' dialogs, and shows the main window. Both may be called more than once.
Public Module ProgramFixture

    ' Calls one of AppStartup's Private start steps by name (the tests see only Friend members).
    Public Function CallStart(qNme As String, ParamArray oArg() As Object) As Object
        Dim oMth = GetType(AppStartup).GetMethod(qNme, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static)
        Return oMth.Invoke(Nothing, oArg)
    End Function

    ' The start steps of AppStartup.Main in its order, for a trial of edition qEdition
    ' (hyp/ace/lit/bgn) chosen as TrialSelectionForm.aFst_Exp sets it. The registry is not read, so
    ' what other tests stored there doesn't change the state.
    Public Sub StartTrial(Optional qEdition As String = "hyp")
        Dim oPre() As Object = {AppStartup.CustomerName, False}
        CallStart("bZza_Pre", oPre)
        AppStartup.CustomerName = ""
        CallStart("aZza_Ini", 1)
        AppConfig.o1App.nKndApp = 0
        AppConfig.o1App.Edition = qEdition
        AppConfig.o1App.UserCount = 1
        AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
        CallStart("aZza_Set")
        CallStart("aZza_Ini", 2)
        BillingLoader.LoadFile("lcl", "")
        BillingLoader.LoadFile("mal", "")
        AppStartup.FlowState = ""
        Assert.True(BillingLoader.OpenMdbWithRetry(New GrapeCity.Win.Buttons.GcLabel), "the start menu's database open failed")
        BillingLoader.LoadFile("z06", "")
        Assert.True(AppConfig.HandlePassword("chk"), "the password check stopped the start")
    End Sub

    ' Shows the main window non-modally as ScreenRouter.aZzb_Aaa1 would, waits until its Shown
    ' handler has loaded the group and returns it. For an empty group the first-document message
    ' is answered with ＯＫ, unless the caller has queued answers: then its first answer gets it.
    Public Function ShowMainWindow() As MainForm
        If ScreenRouter.StartForm.Visible Then Return ScreenRouter.StartForm
        If ScreenRouter.StartForm.IsDisposed OrElse ScreenRouter.StartForm.IsHandleCreated Then
            ' A closed main window can't be shown again: build the six resident forms anew as
            ' ScreenRouter's fields do.
            ScreenRouter.StartForm = New MainForm : ScreenRouter.ListForm = New GroupChangeForm
            ScreenRouter.FormatForm = New FormatSettingsForm : ScreenRouter.CoverForm = New DocumentForm
            ScreenRouter.DetailForm = New EstimateForm : ScreenRouter.RemarksForm = New SheetReportForm
        End If
        Dim oFrm = ScreenRouter.StartForm
        Dim bShown = False
        AddHandler oFrm.Shown, Sub() bShown = True
        Dim nRows As Integer = -1
        BillingLoader.ReadData("aas", AppConfig.o1App.nGrpNow, False, nRows, "")
        If nRows = 0 AndAlso DialogAnswerer.Pending = 0 Then DialogAnswerer.Answer("ＯＫ")
        oFrm.Show()
        Dim dEnd = Now.AddSeconds(60)
        Do Until bShown OrElse Now > dEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(bShown, "the main window did not finish its start")
        Return oFrm
    End Function

    ' Runs fAct on the modal form of type T once it is shown and ready, while the caller's click
    ' is still running.
    Public Sub WhenShown(Of T As Form)(fReady As Func(Of T, Boolean), fAct As Action(Of T))
        Dim oTmr As New Timer With {.Interval = 200}
        AddHandler oTmr.Tick,
            Sub()
                Dim oFrm = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso fReady(f))
                If oFrm Is Nothing Then Return
                oTmr.Stop()
                fAct(oFrm)
            End Sub
        oTmr.Start()
    End Sub

    ' Presses a button cell of a sheet as a click on it would (column and row from 1).
    Public Sub Press(oXta As GrapeCity.Win.ElTabelleSheet.Sheet, nCol As Integer, nRow As Integer)
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(oXta, {New DataGridViewCellEventArgs(nCol - 1, nRow - 1)})
    End Sub

    ' Runs oAct once on the first visible modal window that oIs picks (oAct must close it).
    Public Sub OnModal(oIs As Func(Of Form, Boolean), oAct As Action(Of Form))
        Dim oTmr As New Timer With {.Interval = 50}
        AddHandler oTmr.Tick, Sub()
                                  Dim oFrm = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso oIs(f))
                                  If oFrm Is Nothing Then Return
                                  oTmr.Stop()
                                  oAct(oFrm)
                              End Sub
        oTmr.Start()
    End Sub

    ' The path of qExe beside the program, copied there from the test folder when the runner
    ' loads the program from a shadow copy of its own.
    Public Function Beside(qExe As String) As String
        Dim qPth = MessageDialogs.q_AppPth(True) & qExe
        If Not File.Exists(qPth) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, qExe), qPth)
        Return qPth
    End Function

    ' The ids of the running processes whose command line holds qExe, once there is one (after
    ' 20 seconds without, none).
    Public Function Running(qExe As String) As Integer()
        Dim dEnd = Now.AddSeconds(20)
        Do
            Dim nIds As New List(Of Integer)
            For Each qDir In Directory.GetDirectories("/proc")
                Try
                    If File.ReadAllText(qDir & "/cmdline").Contains(qExe) Then nIds.Add(CInt(Path.GetFileName(qDir)))
                Catch ex As Exception
                End Try
            Next
            If nIds.Count > 0 OrElse Now > dEnd Then Return nIds.ToArray()
            Threading.Thread.Sleep(200)
        Loop
    End Function

End Module
