''' <summary>
''' The error dialog of the program, and the helpers around errors, closing and handing over to
''' the desktop's browser and mail program. The code reaches it through its default instance
''' (ErrorDialogs.X, My.Forms.ErrorDialogs.X); each message opens a new window of this form.
''' </summary>
Public Class ErrorDialogs

#Region "Error"

    ''' <summary>
    ''' Shows an error (number nErr, text qErr) under the title qTtl and asks whether to try again.
    ''' True for 再試行, False for 中止 (or closing the window).
    ''' </summary>
    Public Function b_ErrRetry(ByVal nErr As Integer, ByVal qTtl As String, ByVal qErr As String) As Boolean
        Using oFrm As New ErrorDialogs
            oFrm.aErr_Set(qTtl, "エラーが発生しました。" & vbCrLf & "再試行しますか？", nErr, qErr, True)
            Return oFrm.ShowDialog() = DialogResult.Retry
        End Using
    End Function

    ''' <summary>
    ''' Shows an error (number nErr, text qErr) under the title qTtl; the user closes it.
    ''' </summary>
    Public Sub a_ErrDsp(ByRef nErr As Integer, ByVal qTtl As String, ByRef qErr As String)
        Using oFrm As New ErrorDialogs
            oFrm.aErr_Set(qTtl, "エラーが発生しました。", nErr, qErr, False)
            oFrm.ShowDialog()
        End Using
    End Sub

    Private Sub aErr_Set(ByVal qTtl As String, ByVal qMsg As String, ByVal nErr As Integer, ByVal qErr As String, ByVal bRetry As Boolean)
        Me.Text = "■ " & qTtl & " ■"
        IconPicture.Image = SystemIcons.Error.ToBitmap()
        MessageLabel.Text = qMsg
        DetailBox.Text = "エラー番号： " & nErr.ToString() & vbCrLf & "エラー内容： " & qErr
        RetryButton.Visible = bRetry
        If bRetry Then
            CloseButton.Text = "中止(&C)"
            Me.AcceptButton = RetryButton
        Else
            CloseButton.Text = "閉じる(&C)"
            Me.AcceptButton = CloseButton
        End If
    End Sub

#End Region

#Region "UnloadCnf"

    ''' <summary>
    ''' Asks before a form with changes closes whether to do qPrc (保存, 送信, ...) first.
    ''' Returns -1 to do it and close, 1 to close without it (also when nothing changed), 0 to stay
    ''' open.
    ''' </summary>
    Public Function n_UnloadCnf(ByVal bChg As Boolean, ByVal qPrc As String) As Integer
        If Not bChg Then Return 1
        MessageDialogs.q0Msg = "変更した内容が、まだ" & qPrc & "されていません。" & vbCrLf & vbCrLf & _
                               qPrc & "してから閉じますか？" & vbCrLf & vbCrLf & _
                               "（［いいえ］で" & qPrc & "せずに閉じ、［キャンセル］で元の画面に戻ります）"
        MessageDialogs.q0Ttl = "■ 終了確認 ■"
        Select Case MessageDialogs.n_MsgBox(-2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
            Case 1
                Return -1
            Case 2
                Return 1
            Case Else
                Return 0
        End Select
    End Function

#End Region

#Region "Shell"

    ''' <summary>
    ''' Opens qUrl (with the arguments qArg) in the desktop's browser. False, with the error, when
    ''' it can not be started.
    ''' </summary>
    Public Function b_UrlExe(ByVal qUrl As String, ByVal qArg As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        b_UrlExe = False
        Try
            Dim oPsi As New ProcessStartInfo(qUrl, If(qArg, ""))
            oPsi.UseShellExecute = True
            Process.Start(oPsi)
            b_UrlExe = True
        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Opens the desktop's mail program with a new mail (mailto:) to qTo, copies to qCc and qBcc,
    ''' subject qSub and text qBdy (empty parts are left out). The mail program can not attach
    ''' files through mailto:, so qAtc is put into the text as a note. When no mail program starts,
    ''' the error is shown.
    ''' </summary>
    Public Sub a_MailExe(ByVal qTo As String, ByVal qCc As String, ByVal qBcc As String, _
            ByVal qSub As String, ByVal qBdy As String, ByVal qAtc As String)

        Dim oPrm As New List(Of String)
        Dim qUrl As String
        Dim nErr As Integer = 0
        Dim qErr As String = ""

        If qCc <> "" Then oPrm.Add("cc=" & Uri.EscapeDataString(qCc))
        If qBcc <> "" Then oPrm.Add("bcc=" & Uri.EscapeDataString(qBcc))
        If qSub <> "" Then oPrm.Add("subject=" & Uri.EscapeDataString(qSub))
        If qAtc <> "" Then qBdy = qBdy & If(qBdy <> "", vbCrLf & vbCrLf, "") & "添付： " & qAtc
        If qBdy <> "" Then oPrm.Add("body=" & Uri.EscapeDataString(qBdy))

        qUrl = "mailto:" & Uri.EscapeDataString(If(qTo, "")).Replace("%40", "@")
        If oPrm.Count > 0 Then qUrl = qUrl & "?" & String.Join("&", oPrm.ToArray())

        If Not b_UrlExe(qUrl, "", nErr, qErr) Then
            a_ErrDsp(nErr, "メーラ起動エラー", "メーラ（メールソフト）を起動できませんでした。" & vbCrLf & qErr)
        End If

    End Sub

#End Region

End Class
