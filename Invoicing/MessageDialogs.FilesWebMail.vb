' File, folder, web, mail, printer and start-up helpers of the common helper library.
' Errors come back as False with the number and text in nRetErr / qRetErr.
Partial Public Module MessageDialogs

#Region "Path"

    ''' <summary>
    ''' A path as the file system takes it: the program writes Windows paths with "\", which are
    ''' "/" on Mono under Linux.
    ''' </summary>
    Private Function q_PthSys(ByVal qPth As String) As String
        If qPth Is Nothing Then Return ""
        If System.IO.Path.DirectorySeparatorChar = "/"c Then Return qPth.Replace("\"c, "/"c)
        Return qPth
    End Function

    ''' <summary>
    ''' Joins a folder and a name with one separator between.
    ''' </summary>
    Private Function q_PthAdd(ByVal qFol As String, ByVal qNme As String) As String
        Return System.IO.Path.Combine(q_PthSys(qFol), qNme)
    End Function

    Private Sub a_ZzErr(ByVal ex As Exception, ByRef nRetErr As Integer, ByRef qRetErr As String)
        nRetErr = Err.Number
        qRetErr = ex.Message
        If nRetErr = 0 Then nRetErr = 5
    End Sub

#End Region

#Region "File"

    ''' <summary>
    ''' Splits a file path (written with "\" or "/") into its folder (without the closing
    ''' separator; "" when the path is a bare name), its name with extension, its name without
    ''' extension and its extension (with the dot).
    ''' </summary>
    Function b_FilDiv(ByVal qPthFil As String, ByRef qRetFol As String, ByRef qRetFil As String, _
            ByRef qRetNme As String, ByRef qRetExt As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean

        Dim qPth As String = If(qPthFil, "").Trim()
        Dim nSep As Integer = qPth.LastIndexOfAny(New Char() {"\"c, "/"c})
        Dim nDot As Integer

        If nSep < 0 AndAlso qPth.Length >= 2 AndAlso qPth(1) = ":"c Then nSep = 1
        If nSep >= 0 Then
            qRetFol = qPth.Substring(0, nSep + 1)
            ' "C:\" and "/" keep their separator; any other folder loses it.
            If qRetFol.Length > 1 AndAlso Not qRetFol.EndsWith(":\") AndAlso Not qRetFol.EndsWith(":") Then
                qRetFol = qRetFol.Substring(0, qRetFol.Length - 1)
            End If
            qRetFil = qPth.Substring(nSep + 1)
        Else
            qRetFol = ""
            qRetFil = qPth
        End If

        nDot = qRetFil.LastIndexOf("."c)
        If nDot > 0 Then
            qRetNme = qRetFil.Substring(0, nDot)
            qRetExt = qRetFil.Substring(nDot)
        Else
            qRetNme = qRetFil
            qRetExt = ""
        End If

        b_FilDiv = True

    End Function

    ''' <summary>
    ''' True when the name part of a path is a usable file name (not empty, none of the characters
    ''' Windows forbids in names).
    ''' </summary>
    Function b_FilNme(ByVal qPth As String) As Boolean
        Dim qFil As String = ""
        Dim qDmy As String = ""
        If Not b_FilDiv(qPth, qDmy, qFil, "", "", 0, "") Then Return False
        If qFil.Trim() = "" Then Return False
        If qFil.IndexOfAny(New Char() {"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}) >= 0 Then Return False
        If qFil.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The files that match a path with wildcards ("folder\mib6x*.mdb"), with their full paths in
    ''' qRetFilA(1) to qRetFilA(nRetFilS). A missing folder gives no files.
    ''' </summary>
    Function b_Dir3(ByVal qPthWil As String, ByRef nRetFilS As Integer, ByRef qRetFilA() As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean

        Dim qFol As String = ""
        Dim qWil As String = ""
        Dim qFil() As String

        b_Dir3 = False
        nRetFilS = 0
        qRetFilA = New String(0) {""}

        Try
            b_FilDiv(qPthWil, qFol, qWil, "", "", 0, "")
            If qFol = "" Then qFol = "."
            If qWil = "" Then qWil = "*"
            If System.IO.Directory.Exists(q_PthSys(qFol)) Then
                qFil = System.IO.Directory.GetFiles(q_PthSys(qFol), qWil)
                Array.Sort(qFil, StringComparer.OrdinalIgnoreCase)
                nRetFilS = qFil.Length
                ReDim qRetFilA(nRetFilS)
                qRetFilA(0) = ""
                Array.Copy(qFil, 0, qRetFilA, 1, nRetFilS)
            End If
            b_Dir3 = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try

    End Function

    ''' <summary>
    ''' Makes a folder (and the folders above it) unless it is there already.
    ''' </summary>
    Function b_FolMak(ByVal qFol As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        b_FolMak = False
        Try
            System.IO.Directory.CreateDirectory(q_PthSys(qFol))
            b_FolMak = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try
    End Function

    ''' <summary>
    ''' Copies one file; an existing target is replaced only when bOvr is set.
    ''' </summary>
    Function b_FilCpy(ByVal bOvr As Boolean, ByVal qSrc As String, ByVal qDst As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        b_FilCpy = False
        Try
            System.IO.File.Copy(q_PthSys(qSrc), q_PthSys(qDst), bOvr)
            b_FilCpy = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try
    End Function

    ''' <summary>
    ''' Copies every file of folder qSrcFol that matches qWil ("mib6x*.*") into folder qDstFol under
    ''' the same name; existing files are replaced only when bOvr is set. Stops at the first error.
    ''' </summary>
    Function b_FilCpyWil(ByVal bOvr As Boolean, ByVal qSrcFol As String, ByVal qWil As String, ByVal qDstFol As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        b_FilCpyWil = False
        Try
            For Each qFil As String In System.IO.Directory.GetFiles(q_PthSys(qSrcFol), qWil)
                System.IO.File.Copy(qFil, q_PthAdd(qDstFol, System.IO.Path.GetFileName(qFil)), bOvr)
            Next
            b_FilCpyWil = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a file; a file that is not there counts as deleted.
    ''' </summary>
    Function b_FilDel(ByVal qPthFil As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        b_FilDel = False
        Try
            If System.IO.File.Exists(q_PthSys(qPthFil)) Then System.IO.File.Delete(q_PthSys(qPthFil))
            b_FilDel = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a leftover folder with everything in it, when it is there; errors are ignored
    ''' (the next start tries again).
    ''' </summary>
    Sub a_DelIst(ByVal qFol As String)
        Try
            If System.IO.Directory.Exists(q_PthSys(qFol)) Then System.IO.Directory.Delete(q_PthSys(qFol), True)
        Catch ex As Exception
        End Try
    End Sub

    ' The program's text files (settings exports, licence files) are Shift-JIS, as elsewhere in it.
    Private Function o_ZzEnc(ByVal nKnd As Integer) As System.Text.Encoding
        If nKnd = 1 Then Return New System.Text.UTF8Encoding(False)
        Return System.Text.Encoding.GetEncoding("shift_jis")
    End Function

    ''' <summary>
    ''' Reads a whole text file into qRetTxt (nKnd 0: Shift-JIS, 1: UTF-8).
    ''' </summary>
    Function b_FilTxtI(ByVal qPthFil As String, ByVal nKnd As Integer, ByRef qRetTxt As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        b_FilTxtI = False
        Try
            qRetTxt = System.IO.File.ReadAllText(q_PthSys(qPthFil), o_ZzEnc(nKnd))
            b_FilTxtI = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try
    End Function

    ''' <summary>
    ''' Reads a settings file (Shift-JIS text, as b_FilDioO writes it) into qRetDat.
    ''' </summary>
    Function b_FilDioI(ByVal qPthFil As String, ByRef qRetDat As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        Return b_FilTxtI(qPthFil, 0, qRetDat, nRetErr, qRetErr)
    End Function

    ''' <summary>
    ''' Writes qDat as it is to a settings file (Shift-JIS text), replacing the file.
    ''' </summary>
    Function b_FilDioO(ByVal qPthFil As String, ByVal qDat As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        b_FilDioO = False
        Try
            System.IO.File.WriteAllText(q_PthSys(qPthFil), If(qDat, ""), o_ZzEnc(0))
            b_FilDioO = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
        End Try
    End Function

    ''' <summary>
    ''' Reads the customer name from the customer file qFil in the program folder (its first
    ''' line). False, with qRetCst unchanged, when there is no such file or it can not be read.
    ''' </summary>
    Function b_Cst(ByVal qFil As String, ByRef qRetCst As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        Dim qTxt As String = ""
        Dim qPth As String = q_PthAdd(q_AppPth(False), qFil)
        b_Cst = False
        If Not System.IO.File.Exists(qPth) Then Exit Function
        If Not b_FilTxtI(qPth, 0, qTxt, nRetErr, qRetErr) Then Exit Function
        qRetCst = qTxt.Replace(vbCrLf, vbLf).Split(CChar(vbLf))(0).Trim()
        b_Cst = True
    End Function

#End Region

#Region "Licence"

    ' The licence files are written by the maker's own tools in a form that is not open. These
    ' readers take no licence file as valid, so the program stays on its trial path.

    ''' <summary>
    ''' Reads the pack licence text: gives no licence (user count 0, no program, no edition), so
    ''' the caller leaves the program as it is.
    ''' </summary>
    Sub a_Lic5Dec(ByVal qLic As String, ByRef nRetUsr As Integer, ByRef qRetApp As String, ByRef qRetEdi As String, _
            Optional ByRef qRetOpt As String = "", _
            Optional ByRef qRetErr As String = "")
        nRetUsr = 0
        qRetApp = ""
        qRetEdi = ""
        qRetOpt = ""
        qRetErr = "ライセンスファイルを読み取れません。"
    End Sub

    ''' <summary>
    ''' Loads the Anywhere licence file: reports failure (False) for every file, so the caller
    ''' goes on without that licence.
    ''' </summary>
    Function b_Dko1Lod(ByVal qPthFil As String, ByRef qRetKey As String, ByRef nRetUsr As Integer, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        Dim qTxt As String = ""
        b_Dko1Lod = False
        qRetKey = ""
        nRetUsr = 0
        If Not b_FilTxtI(qPthFil, 0, qTxt, nRetErr, qRetErr) Then Exit Function
        nRetErr = -1
        qRetErr = "ライセンスファイルを読み取れません。"
    End Function

#End Region

#Region "Web"

    ' Seconds a web request may take before it counts as failed.
    Private Const n0WebSec As Integer = 15

    Private Function o_ZzWeb(ByVal qUrl As String) As System.Net.HttpWebRequest
        Dim oReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(qUrl), System.Net.HttpWebRequest)
        oReq.Timeout = n0WebSec * 1000
        oReq.ReadWriteTimeout = n0WebSec * 1000
        Return oReq
    End Function

    ''' <summary>
    ''' Reads a short text file from the web into qRet (trimmed); "" when it can not be read.
    ''' </summary>
    Sub a_WebGet(ByVal qUrl As String, ByRef qRet As String)
        qRet = ""
        Try
            Using oRsp As System.Net.WebResponse = o_ZzWeb(qUrl).GetResponse()
                Using oRdr As New System.IO.StreamReader(oRsp.GetResponseStream())
                    qRet = oRdr.ReadToEnd().Trim()
                End Using
            End Using
        Catch ex As Exception
            qRet = ""
        End Try
    End Sub

    ''' <summary>
    ''' Downloads a file from the web to qPthFil. The file is written under a temporary name
    ''' first, so a failed download leaves nothing behind.
    ''' </summary>
    Function b_WebDwl(ByVal qUrl As String, ByVal qPthFil As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean
        Dim qDst As String = q_PthSys(qPthFil)
        Dim qTmp As String = qDst & ".dwl"
        b_WebDwl = False
        Try
            Using oRsp As System.Net.WebResponse = o_ZzWeb(qUrl).GetResponse()
                Using oSrc As System.IO.Stream = oRsp.GetResponseStream()
                    Using oDst As New System.IO.FileStream(qTmp, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                        oSrc.CopyTo(oDst)
                    End Using
                End Using
            End Using
            If System.IO.File.Exists(qDst) Then System.IO.File.Delete(qDst)
            System.IO.File.Move(qTmp, qDst)
            b_WebDwl = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
            Try
                If System.IO.File.Exists(qTmp) Then System.IO.File.Delete(qTmp)
            Catch
            End Try
        End Try
    End Function

    ' First line of the update information file (the newest version) read by b_Upx(1).
    Private q0UpxVer As String = ""

    ''' <summary>
    ''' Update check against the update information file qUrl &amp; qFil, whose first line is the
    ''' newest version. No updater program is started here, so no step ends the program (False).
    ''' nKnd 1: reads the file (True when it could be read). 2: when the version read is newer than
    ''' qVer, tells the user that qNme can be updated from the maker's site (qAdd is added to the
    ''' message). 4: forgets what was read. 11 (forced update): tries the site; the update itself
    ''' needs the updater, so the caller's failure message follows.
    ''' </summary>
    Function b_Upx(ByVal nKnd As Integer, ByVal qApp As String, ByVal qVer As String, ByVal qExe As String, _
            ByVal qNme As String, ByVal qUrl As String, ByVal qFil As String, ByVal qAdd As String) As Boolean

        Dim qTxt As String = ""

        b_Upx = False

        Select Case nKnd
            Case 1
                a_WebGet(qUrl & qFil, qTxt)
                q0UpxVer = qTxt.Replace(vbCrLf, vbLf).Split(CChar(vbLf))(0).Trim()
                b_Upx = (q0UpxVer <> "")
            Case 2
                If q0UpxVer <> "" AndAlso String.CompareOrdinal(q0UpxVer, qVer) > 0 Then
                    q0Msg = qNme & "（" & qExe & "）の新しいバージョン［" & q0UpxVer & "］があります。" & vbCrLf & vbCrLf & _
                            "現在のバージョン［" & qVer & "］から更新するには、弊社サイトから最新版を入手してください。" & qAdd
                    q0Ttl = "■ 更新 ■"
                    n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 30, True)
                End If
            Case 4
                q0UpxVer = ""
                b_Upx = True
            Case 11
                a_WebGet(qUrl & qFil, qTxt)
        End Select

    End Function

#End Region

#Region "Mail"

    ''' <summary>
    ''' Sends a mail through the SMTP server qSvr (port qPrt, 25 when empty; STARTTLS on 587;
    ''' user qUsr / password qPwd when a user is given). Addresses may be several, separated by ","
    ''' or ";". qAtcA(1) to qAtcA(nAtcS) are files to attach (blanks are skipped).
    ''' </summary>
    Function b_MailSend(ByVal qTo As String, ByVal qToNme As String, ByVal qCc As String, ByVal qBcc As String, _
            ByVal qFrm As String, ByVal qFrmNme As String, ByVal qSub As String, ByVal qBdy As String, _
            ByVal qSvr As String, ByVal qPrt As String, ByVal qUsr As String, ByVal qPwd As String, _
            ByVal nAtcS As Integer, ByVal qAtcA() As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean

        Dim oEnc As System.Text.Encoding = New System.Text.UTF8Encoding(False)
        Dim nPrt As Integer = n_Cchg(qPrt)
        Dim i As Integer

        b_MailSend = False
        If nPrt <= 0 Then nPrt = 25

        Try
            Using oMsg As New System.Net.Mail.MailMessage
                oMsg.From = New System.Net.Mail.MailAddress(If(qFrm, "").Trim(), If(qFrmNme, "").Trim(), oEnc)
                For Each qAdr As String In If(qTo, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    If qAdr.Trim() <> "" Then oMsg.To.Add(New System.Net.Mail.MailAddress(qAdr.Trim(), If(qToNme, "").Trim(), oEnc))
                Next
                For Each qAdr As String In If(qCc, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    If qAdr.Trim() <> "" Then oMsg.CC.Add(qAdr.Trim())
                Next
                For Each qAdr As String In If(qBcc, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    If qAdr.Trim() <> "" Then oMsg.Bcc.Add(qAdr.Trim())
                Next
                oMsg.Subject = If(qSub, "")
                oMsg.SubjectEncoding = oEnc
                oMsg.Body = If(qBdy, "")
                oMsg.BodyEncoding = oEnc
                oMsg.IsBodyHtml = False
                If qAtcA IsNot Nothing Then
                    For i = 1 To Math.Min(nAtcS, qAtcA.Length - 1)
                        If qAtcA(i) IsNot Nothing AndAlso qAtcA(i).Trim() <> "" Then
                            oMsg.Attachments.Add(New System.Net.Mail.Attachment(q_PthSys(qAtcA(i).Trim())))
                        End If
                    Next
                End If

                ' Mono's SmtpClient would send a mail with no recipient; .NET refuses it, so this does.
                If oMsg.To.Count + oMsg.CC.Count + oMsg.Bcc.Count = 0 Then Throw New InvalidOperationException("A recipient must be specified.")
                Using oSmtp As New System.Net.Mail.SmtpClient(If(qSvr, "").Trim(), nPrt)
                    oSmtp.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
                    oSmtp.EnableSsl = (nPrt = 587)
                    oSmtp.Timeout = 60000
                    If qUsr IsNot Nothing AndAlso qUsr.Trim() <> "" Then
                        oSmtp.Credentials = New System.Net.NetworkCredential(qUsr.Trim(), If(qPwd, ""))
                    End If
                    oSmtp.Send(oMsg)
                End Using
            End Using
            b_MailSend = True
        Catch ex As Exception
            a_ZzErr(ex, nRetErr, qRetErr)
            If ex.InnerException IsNot Nothing Then qRetErr = qRetErr & " (" & ex.InnerException.Message & ")"
        End Try

    End Function

#End Region

#Region "Printer"

    ''' <summary>
    ''' The printer the program prints on, chosen with b_PrtChgWMI or set with b_PrtSetWMI; ""
    ''' means the system's default printer. Printing code puts it into its PrinterSettings.
    ''' </summary>
    Public q0PrtNme As String = ""

    ''' <summary>
    ''' Lets the user choose the printer to print on (printer dialog). False when cancelled or when
    ''' no printer can be chosen.
    ''' </summary>
    Function b_PrtChgWMI() As Boolean
        b_PrtChgWMI = False
        Try
            Using oDia As New System.Windows.Forms.PrintDialog
                oDia.PrinterSettings = New System.Drawing.Printing.PrinterSettings
                If q0PrtNme <> "" Then oDia.PrinterSettings.PrinterName = q0PrtNme
                oDia.AllowSomePages = False
                oDia.AllowSelection = False
                oDia.UseEXDialog = True
                If oDia.ShowDialog() = DialogResult.OK Then
                    q0PrtNme = oDia.PrinterSettings.PrinterName
                    b_PrtChgWMI = True
                End If
            End Using
        Catch ex As Exception
            q0Msg = "印刷機を選択できません。" & vbCrLf & vbCrLf & ex.Message
            q0Ttl = "■ 印刷機変更 ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
        End Try
    End Function

    ''' <summary>
    ''' Makes qPrt the printer to print on ("" the system's default). False when no installed
    ''' printer has that name.
    ''' </summary>
    Function b_PrtSetWMI(ByVal qPrt As String) As Boolean
        b_PrtSetWMI = False
        If qPrt Is Nothing OrElse qPrt = "" Then
            q0PrtNme = ""
            Return True
        End If
        Try
            For Each qNme As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                If String.Equals(qNme, qPrt, StringComparison.OrdinalIgnoreCase) Then
                    q0PrtNme = qNme
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region "Start"

    ' The lock file held while the program runs (b_AppOne).
    Private o0AppOne As System.IO.FileStream = Nothing

    ''' <summary>
    ''' Single start. "stt": takes the program's lock (a locked file in the temporary folder, which
    ''' the system frees when the process ends); when another copy holds it, says so and returns
    ''' False. "end": gives the lock back.
    ''' </summary>
    Function b_AppOne(ByVal qKnd As String, ByVal qApp As String, ByVal qNme As String) As Boolean

        Dim qLck As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), qApp & "-" & Environment.UserName & ".lck")

        b_AppOne = False

        Select Case qKnd
            Case "stt"
                If o0AppOne IsNot Nothing Then Return True
                Dim oFil As System.IO.FileStream = Nothing
                Try
                    oFil = New System.IO.FileStream(qLck, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                    oFil.Lock(0, 1)
                    o0AppOne = oFil
                    b_AppOne = True
                Catch ex As System.IO.IOException
                    If oFil IsNot Nothing Then oFil.Dispose()
                    q0Msg = qNme & "は、すでに起動しています。" & vbCrLf & vbCrLf & _
                            "同時に二つ以上起動することはできません。"
                    q0Ttl = "■ 二重起動 ■"
                    n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                Catch ex As Exception
                    ' Without a temporary folder to lock in, the check can not be made; the
                    ' program starts.
                    If oFil IsNot Nothing Then oFil.Dispose()
                    b_AppOne = True
                End Try
            Case "end"
                If o0AppOne IsNot Nothing Then
                    Try
                        o0AppOne.Unlock(0, 1)
                    Catch ex As Exception
                    End Try
                    o0AppOne.Dispose()
                    o0AppOne = Nothing
                End If
                b_AppOne = True
        End Select

    End Function

    ''' <summary>
    ''' True while the program runs under a debugger (development), where several copies may run
    ''' and the developer columns are shown.
    ''' </summary>
    Function b_Dev() As Boolean
        Return System.Diagnostics.Debugger.IsAttached
    End Function

    ''' <summary>
    ''' The name of the operating system, with its version (major.minor) in dRetVer.
    ''' </summary>
    Function q_OsVer(ByRef dRetVer As Decimal) As String
        Dim oOs As OperatingSystem = Environment.OSVersion
        dRetVer = Decimal.Parse(oOs.Version.Major.ToString() & "." & oOs.Version.Minor.ToString(), System.Globalization.CultureInfo.InvariantCulture)
        Return oOs.VersionString
    End Function

#End Region

End Module
