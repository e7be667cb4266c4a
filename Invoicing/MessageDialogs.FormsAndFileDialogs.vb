' Form, control and dialog helpers of the common helper library.
Partial Public Module MessageDialogs

#Region "Form"

    ''' <summary>
    ''' Centres a form on the primary screen's working area (bMain False) or over the program's
    ''' first open form (bMain True, when there is another one).
    ''' </summary>
    Sub a_FrmCtr(ByVal oFrm As Form, ByVal bMain As Boolean)

        Dim oRec As Rectangle = Screen.PrimaryScreen.WorkingArea

        If bMain AndAlso Application.OpenForms.Count > 0 AndAlso Application.OpenForms(0) IsNot oFrm Then
            oRec = Application.OpenForms(0).Bounds
        End If

        With oFrm
            .StartPosition = FormStartPosition.Manual
            .Left = oRec.Left + (oRec.Width - .Width) \ 2
            .Top = oRec.Top + (oRec.Height - .Height) \ 2
            ' A form larger than the screen keeps its top left corner on the screen.
            If bMain = False Then
                If .Left < oRec.Left Then .Left = oRec.Left
                If .Top < oRec.Top Then .Top = oRec.Top
            End If
        End With

    End Sub

    ''' <summary>
    ''' Gives a control a tool tip: qTip shows nDly milliseconds after the mouse comes to rest on
    ''' it and stays nPop milliseconds. Setting it again replaces the text.
    ''' </summary>
    Sub a_TolTip(ByVal oCtl As Control, ByVal qTip As String, ByVal nDly As Integer, ByVal nPop As Integer)

        Dim oTip As ToolTip = Nothing

        If oCtl Is Nothing Then Exit Sub

        If Not o0TolTipA.TryGetValue(oCtl, oTip) Then
            oTip = New ToolTip
            o0TolTipA.Add(oCtl, oTip)
            ' The tool tip goes with its control.
            AddHandler oCtl.Disposed, AddressOf a_TolTipDispose
        End If

        With oTip
            .InitialDelay = nDly
            .AutoPopDelay = nPop
            .ReshowDelay = nDly \ 5
            .ShowAlways = True
            .SetToolTip(oCtl, qTip)
        End With

    End Sub

    Private ReadOnly o0TolTipA As New Dictionary(Of Control, ToolTip)

    Private Sub a_TolTipDispose(ByVal sender As Object, ByVal e As EventArgs)
        Dim oCtl As Control = CType(sender, Control)
        Dim oTip As ToolTip = Nothing
        If o0TolTipA.TryGetValue(oCtl, oTip) Then
            o0TolTipA.Remove(oCtl)
            oTip.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' On entering a text box its whole text is selected (shown reversed), so typing replaces it.
    ''' </summary>
    Sub a_TxtRev(ByVal oTxt As TextBox)
        If oTxt Is Nothing Then Exit Sub
        oTxt.SelectAll()
    End Sub

    ''' <summary>
    ''' F2 in a text box ends the selection made by a_TxtRev and puts the cursor at the end of the
    ''' text, to edit it (as F2 does in a sheet cell).
    ''' </summary>
    Sub a_TxtF02(ByVal oTxt As TextBox, ByRef e As KeyEventArgs)
        If oTxt Is Nothing OrElse e Is Nothing Then Exit Sub
        If e.KeyCode = Keys.F2 AndAlso e.Modifiers = Keys.None Then
            oTxt.SelectionStart = oTxt.TextLength
            oTxt.SelectionLength = 0
            oTxt.ScrollToCaret()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the program's full version number (the hidden detail behind the About screen).
    ''' </summary>
    Sub a_HidVer(ByVal qNme As String, ByVal qVer As String)
        n0Dmy = n_MsgBox(1, qNme & vbCrLf & vbCrLf & "詳細バージョン番号： " & qVer, "■ バージョン情報 ■", 10, True)
    End Sub

#End Region

#Region "Dialog"

    ''' <summary>
    ''' The filter of the file dialogs: 11 text data files, 21 pictures, 31 (and any other kind)
    ''' all files; qFlt, when given, is used instead ("name|*.ext|...").
    ''' </summary>
    Private Function qZz_DiaFlt(ByVal nKnd As Integer, ByVal qFlt As String) As String
        If qFlt IsNot Nothing AndAlso qFlt <> "" Then Return qFlt
        Select Case nKnd
            Case 11
                Return "テキストファイル (*.tsv;*.txt;*.csv)|*.tsv;*.txt;*.csv|すべてのファイル (*.*)|*.*"
            Case 21
                Return "画像ファイル (*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.emf;*.wmf)|*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.emf;*.wmf|すべてのファイル (*.*)|*.*"
            Case Else
                Return "すべてのファイル (*.*)|*.*"
        End Select
    End Function

    ''' <summary>
    ''' The start of a file dialog from a folder (or a full file path) and a file name: the folder
    ''' that exists, and the name offered in it.
    ''' </summary>
    Private Sub a_ZzDiaIni(ByVal oDia As FileDialog, ByVal qFol As String, ByVal qFil As String)

        Dim qPth As String = If(qFol, "").Trim()
        Dim qNme As String = If(qFil, "").Trim()
        Dim qDir As String = ""
        Dim qWrk As String = ""

        ' A name with its own folder wins over the folder given apart.
        If qNme <> "" AndAlso b_FilDiv(qNme, qDir, qWrk, "", "", 0, "") AndAlso qDir <> "" Then
            qPth = qDir
            qNme = qWrk
        End If

        If qPth <> "" Then
            If System.IO.File.Exists(q_PthSys(qPth)) Then
                ' A file path: its folder, and its name when no name is given.
                If b_FilDiv(qPth, qDir, qWrk, "", "", 0, "") Then
                    qPth = qDir
                    If qNme = "" Then qNme = qWrk
                End If
            End If
            If System.IO.Directory.Exists(q_PthSys(qPth)) Then oDia.InitialDirectory = q_PthSys(qPth)
        End If

        oDia.FileName = qNme
        ' A default name with an extension keeps that extension when the user types a bare name.
        If qNme.Contains(".") Then oDia.DefaultExt = qNme.Substring(qNme.LastIndexOf("."c) + 1)

    End Sub

    ''' <summary>
    ''' File open dialog: starts in qFol (a folder or a file path) offering qFil, filter by nKnd
    ''' (see qZz_DiaFlt). Returns True with the chosen path in qRetPth, False when cancelled.
    ''' </summary>
    Function b_DiaFilOpn(ByVal nKnd As Integer, ByVal qFol As String, ByVal qFil As String, _
            ByVal qFlt As String, ByRef qRetPth As String) As Boolean

        b_DiaFilOpn = False

        Using oDia As New OpenFileDialog
            oDia.Title = "ファイルを開く"
            oDia.Filter = qZz_DiaFlt(nKnd, qFlt)
            oDia.CheckFileExists = True
            oDia.RestoreDirectory = True
            a_ZzDiaIni(oDia, qFol, qFil)
            If oDia.ShowDialog() = DialogResult.OK Then
                qRetPth = oDia.FileName
                b_DiaFilOpn = True
            End If
        End Using

    End Function

    ''' <summary>
    ''' File save dialog: starts in qFol (a folder or a file path) offering qFil, filter by nKnd
    ''' (see qZz_DiaFlt), and asks before an existing file is replaced. Returns True with the chosen
    ''' path in qRetPth, False when cancelled.
    ''' </summary>
    Function b_DiaFilSve(ByVal nKnd As Integer, ByVal qFol As String, ByVal qFil As String, _
            ByVal qFlt As String, ByRef qRetPth As String) As Boolean

        b_DiaFilSve = False

        Using oDia As New SaveFileDialog
            oDia.Title = "名前を付けて保存"
            oDia.Filter = qZz_DiaFlt(nKnd, qFlt)
            oDia.OverwritePrompt = True
            oDia.AddExtension = True
            oDia.RestoreDirectory = True
            a_ZzDiaIni(oDia, qFol, qFil)
            If oDia.ShowDialog() = DialogResult.OK Then
                qRetPth = oDia.FileName
                b_DiaFilSve = True
            End If
        End Using

    End Function

    ''' <summary>
    ''' Folder dialog with the text qMsg, starting at qIni when that folder exists. bNew lets the
    ''' user make a new folder. Returns the chosen folder, "" when cancelled.
    ''' </summary>
    Function q_FolRef(ByVal qMsg As String, ByVal qIni As String, ByVal bNew As Boolean) As String

        q_FolRef = ""

        Using oDia As New FolderBrowserDialog
            oDia.Description = If(qMsg, "")
            oDia.ShowNewFolderButton = bNew
            If qIni IsNot Nothing AndAlso qIni.Trim() <> "" AndAlso System.IO.Directory.Exists(q_PthSys(qIni.Trim())) Then
                oDia.SelectedPath = q_PthSys(qIni.Trim())
            End If
            If oDia.ShowDialog() = DialogResult.OK Then
                q_FolRef = oDia.SelectedPath
            End If
        End Using

    End Function

#End Region

End Module
