''' <summary>
''' Opens the program's screens from a short code: ShowScreen maps each code to a private routine,
''' and most routines build a dialog form, either pass a wait text to aZzc_Msg or set a wait cursor,
''' show the form modally and dispose it once it closes. Six forms are held as module fields for the
''' whole run and are disposed together only after StartForm's modal loop ends. Some routines chain
''' to others by calling ShowScreen again, as the print options flow and the fifth-step flow do.
''' State crosses screens through shared members: q0Lnk is set before some dialogs open, and
''' AppConfig.Selection and PrintComposer.Settings are read after dialogs close to decide what
''' happens next.
''' </summary>
Module ScreenRouter
    ''' <summary>
    ''' These six forms are created once, when the module is first used, and are reused rather than
    ''' rebuilt on each call; aZzb_Aaa1 disposes them, and after that they cannot be shown again.
    ''' </summary>
    Public StartForm As New MainForm
    Public ListForm As New GroupChangeForm
    Public FormatForm As New FormatSettingsForm
    Public CoverForm As New DocumentForm
    Public DetailForm As New EstimateForm
    Public RemarksForm As New SheetReportForm

    ''' <summary>
    ''' qKnd picks the routine, and a code with no matching Case does nothing. qSub is forwarded
    ''' only for amx1, flx1, xxp1, xxv1 and esb, and every other code ignores it.
    ''' </summary>
    Public Sub ShowScreen(ByVal qKnd As String _
                      , Optional ByVal qSub As String = "")
        ' Status read back after ProcessUnique for the ini1 and prs1 codes; no other code uses it.
        Dim nStt As Integer
        Select Case qKnd
            Case "aaa1" : Call aZzb_Aaa1()
            Case "amx1" : Call aZzb_Amx1(qSub)
            Case "apn1" : Call aZzb_Apn1()
            Case "bil1" : Call aZzb_Bil1()
            Case "dio1" : Call aZzb_Dio1()
            Case "flx1" : Call aZzb_Flx1(qSub)
            Case "fnd1" : Call aZzb_Fnd1()
            Case "fst1" : Call aZzb_Fst1()
            Case "fst2" : Call aZzb_Fst2()
            Case "fst4" : Call aZzb_Fst4()
            Case "fst5" : Call aZzb_Fst5()
            Case "grj1" : Call aZzb_Grj1()
            Case "hed1" : Call aZzb_Hed1()
            ' The form opens only when ProcessUnique(1, ...) returns True and nStt is not 1. After
            ' the form closes, ProcessUnique is called again with 3 and the same key, and its
            ' result goes to b0Dmy, which is not otherwise used here. The prs1 code below follows
            ' the same pattern with the key "prs".
            Case "ini1" : If Not BillingLoader.ProcessUnique(1, "ini", nStt) Then Exit Sub
                If nStt = 1 Then Exit Sub
                Call aZzb_Ini1()
                b0Dmy = BillingLoader.ProcessUnique(3, "ini", 0)
            Case "mas1" : Call aZzb_Mas1()
            Case "mlx1" : Call aZzb_Mlx1()
            Case "pra1" : Call aZzb_Pra1()
            Case "pri1" : Call aZzb_Pri1()
            Case "prs1" : If Not BillingLoader.ProcessUnique(1, "prs", nStt) Then Exit Sub
                If nStt = 1 Then Exit Sub
                Call aZzb_Prs1()
                b0Dmy = BillingLoader.ProcessUnique(3, "prs", 0)
            Case "prv1" : Call aZzb_Prv1()
            Case "pwd1" : Call aZzb_Pwd1()
            Case "rmx1" : Call aZzb_Rmx1()
            Case "sel1" : Call aZzb_Sel1()
            Case "smp1" : Call aZzb_Smp1()
            Case "srt1" : Call aZzb_Srt1()
            Case "tnk1" : Call aZzb_Tnk1()
            Case "ver1" : Call aZzb_Ver1()
            Case "xxp1" : Call aZzb_Xxp1(qSub)
            Case "xxv1" : Call aZzb_Xxv1(qSub)
            Case "xxx1" : Call aZzb_Xxx1()
            Case "z061" : Call aZzb_Z061()
            Case "z141" : Call aZzb_Z141()
            Case "z161" : Call aZzb_Z161()
            ' This code starts an outside program instead of opening a form.
            Case "esb" : Call aZzb_ExeEsb(qSub)
        End Select
    End Sub
    ''' <summary>
    ''' ShowDialog blocks until StartForm closes, so the six shared forms are disposed only once the
    ''' start screen has finished, and StartForm is disposed last.
    ''' </summary>
    Private Sub aZzb_Aaa1()
        Call StartForm.ShowDialog()
        Call RemarksForm.Dispose()
        Call DetailForm.Dispose()
        Call CoverForm.Dispose()
        Call FormatForm.Dispose()
        Call ListForm.Dispose()
        Call StartForm.Dispose()
    End Sub
    Private Sub aZzb_Amx1(ByVal qKnd As String)
        Dim oFrm As New MultiDetailSelectForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        ' q0Lnk is written before ShowDialog, which blocks until the dialog closes, so the value
        ' is already in place for the dialog's whole life. The flx1, xxp1 and xxv1 routines keep
        ' the same order.
        q0Lnk = qKnd
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Apn1()
        Dim oFrm As New WaitCursorDialog
        ' Unlike most routines, this one sets a wait cursor on the dialog instead of calling
        ' aZzc_Msg. The fst, pwd1, sel1 and ver1 routines do the same.
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Bil1()
        Dim oFrm As New CombinedInvoiceForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Dio1()
        Dim oFrm As New DataIoForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Flx1(ByVal qKnd As String)
        Dim oFrm As New MultiFileSelectForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        q0Lnk = qKnd
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Fnd1()
        Dim oFrm As New FindDialog
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Fst1()
        Dim oFrm As New TrialSelectionForm
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Fst2()
        Dim oFrm As New StartupForm
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Fst4()
        Dim oFrm As New FourthStepDialog
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Fst5()
        Dim oFrm As New FifthStepDialog
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' ResetSelection is called and Kind is set to "drv" before sel1 opens. The branch below
        ' then reads whatever state that selection screen leaves behind.
        Call AppConfig.ResetSelection()
        AppConfig.Selection.Kind = "drv"
        ' This nests a call back into ShowScreen, and the selection dialog is shown and disposed
        ' before the code below runs.
        Call ShowScreen("sel1")
        ' If the selection is cancelled (IsEntered False), the data path keeps its old value and the
        ' fifth-step form is not shown.
        If AppConfig.Selection.IsEntered = False Then
            Exit Sub
        Else
            ' The chosen text is used as a folder prefix, so a SelectionText of "D:" gives a
            ' DkoPath of "D:\DokoMib6\".
            o1App.DkoPath = AppConfig.Selection.SelectionText & "\DokoMib6\"
        End If
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Grj1()
        Dim oFrm As New GroupInfoForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Hed1()
        Dim oFrm As New ItemSettingsForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Ini1()
        Dim oFrm As New InitialValuesForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Mas1()
        Dim oFrm As New MasterForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Mlx1()
        Dim oFrm As New MailForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Pra1()
        ' Focus moves to the start form's left panel before the print options dialog is built and
        ' shown.
        StartForm.LeftExpandPanel.Focus()
        Dim oFrm As New PrintOptionsForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        ' IsExecuted is cleared before the dialog opens, so a True left over from an earlier run cannot
        ' start printing. Output happens only if this dialog sets it again.
        PrintComposer.Settings.IsExecuted = False
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
        ' The routine goes on only when the dialog set IsExecuted. It then sets LocalWorkState to
        ' Local and opens a second screen, so print options and output run as one chain from a
        ' single call.
        If PrintComposer.Settings.IsExecuted = True Then
            BillingLoader.LocalWorkState = BillingLoader.Local
            ' nKndFlw picks the output screen: a value of 12 opens the preview dialog through
            ' prv1, and any other value, such as 0, opens the print dialog through pri1.
            If PrintComposer.Settings.nKndFlw = 12 Then
                Call ShowScreen("prv1")
            Else
                Call ShowScreen("pri1")
            End If
        End If
    End Sub
    Private Sub aZzb_Pri1()
        Dim oFrm As New PrintDialog
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Prs1()
        Dim oFrm As New PrintSettingsForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Prv1()
        Dim oFrm As New PreviewDialog
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Pwd1()
        Dim oFrm As New PasswordForm
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Rmx1()
        Dim oFrm As New MemoLineEditorForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Sel1()
        Dim oFrm As New SelectionForm
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Smp1()
        Dim oFrm As New PageTotalForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Srt1()
        Dim oFrm As New SortForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Tnk1()
        Dim oFrm As New UnitPriceForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Ver1()
        Dim oFrm As New AboutForm
        oFrm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    ''' <summary>
    ''' This routine opens the sheet print form after storing qKnd in q0Lnk, and it sets neither a
    ''' wait text nor a wait cursor.
    ''' </summary>
    Private Sub aZzb_Xxp1(ByVal qKnd As String)
        Dim oFrm As New SheetPrintForm
        q0Lnk = qKnd
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    ''' <summary>
    ''' This routine has the same shape as aZzb_Xxp1, but it opens the rate conversion form.
    ''' </summary>
    Private Sub aZzb_Xxv1(ByVal qKnd As String)
        Dim oFrm As New RateConversionForm
        q0Lnk = qKnd
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Xxx1()
        Dim oFrm As New StartupForm2
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Z061()
        Dim oFrm As New BankTransferSettingsForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Z141()
        Dim oFrm As New SpecialInputForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    Private Sub aZzb_Z161()
        Dim oFrm As New PageRangeForm
        Call aZzc_Msg(True, "しばらくお待ちください…")
        Call oFrm.ShowDialog()
        Call oFrm.Dispose()
    End Sub
    ''' <summary>
    ''' Starts esb1.exe from the folder given by q_AppPth(True) and returns at once, without waiting
    ''' for that process to exit.
    ''' </summary>
    Private Sub aZzb_ExeEsb(ByVal qKndEsb As String)
        Dim oPrm As String = ""
        Select Case qKndEsb
            Case "kak" : oPrm = " /kak /onn"
            ' Any kind other than "kak", including the default empty qSub, gets the /mit switch.
            ' Both argument strings begin with a space and end with /onn.
            Case Else : oPrm = " /mit /onn"
        End Select
        ' The path is built by plain concatenation, so q_AppPth(True) has to end with a separator
        ' for the name to resolve. If the program cannot be started, Process.Start throws, and
        ' this routine has no handler for it.
        System.Diagnostics.Process.Start(q_AppPth(True) & "esb1.exe", oPrm)
    End Sub
End Module
