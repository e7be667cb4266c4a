Imports System.Windows.Forms

' Test helper: answers the program's modal windows (its message boxes and dialogs) the way a user
' would, by pressing one of their buttons, and keeps what each window said so a test can check it.
Public Module DialogAnswerer

    Private ReadOnly oAnswers As New Queue(Of String)
    Private ReadOnly oHandled As New HashSet(Of Form)
    Private WithEvents oTimer As Timer

    ' The title and all label texts of each window answered, in order.
    Public ReadOnly Seen As New List(Of String)

    ' Queues answers: for each modal window that opens, the next answer is the text of the button to
    ' press (compared without "&" and with full-width letters folded, so "OK" presses "ＯＫ").
    Public Sub Answer(ParamArray qButtons() As String)
        For Each q In qButtons
            oAnswers.Enqueue(q)
        Next
        If oTimer Is Nothing Then
            oTimer = New Timer With {.Interval = 100}
        End If
        oTimer.Start()
    End Sub

    ' Forgets queued answers and what was seen.
    Public Sub Reset()
        oAnswers.Clear()
        Seen.Clear()
    End Sub

    Public ReadOnly Property Pending As Integer
        Get
            Return oAnswers.Count
        End Get
    End Property

    Private Function Fold(q As String) As String
        Return StrConv(q.Replace("&", ""), VbStrConv.Narrow).Trim()
    End Function

    Private Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each o As Control In c.Controls
            Yield o
            For Each p In AllControls(o)
                Yield p
            Next
        Next
    End Function

    Private Sub oTimer_Tick(sender As Object, e As EventArgs) Handles oTimer.Tick
        If oAnswers.Count = 0 Then Return
        For Each oFrm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not oFrm.Modal OrElse Not oFrm.Visible OrElse oHandled.Contains(oFrm) Then Continue For
            Dim qWant = Fold(oAnswers.Peek())
            Dim oBtn = AllControls(oFrm).OfType(Of Button).FirstOrDefault(Function(b) Fold(b.Text).StartsWith(qWant))
            If oBtn Is Nothing Then Continue For
            oHandled.Add(oFrm)
            oAnswers.Dequeue()
            Seen.Add(oFrm.Text & vbLf & String.Join(vbLf, AllControls(oFrm).OfType(Of Label).Select(Function(l) l.Text)))
            oBtn.PerformClick()
            Exit For
        Next
    End Sub

End Module
