' On load, reads the first line of the list file in Shift-JIS and starts the program it names from
' the folder given by q_AppPth(True). Once the form is shown, the application ends, whether or not
' a program was started.
Imports System.IO
Imports System.Text
Imports VB = Microsoft.VisualBasic

Public Class setup1

    Private Const z2FilLst As String = "setup.lst"
    ''' <summary>
    ''' Holds the first line of the list file, and is set only by bSetup_FilGet.
    ''' </summary>
    Private q2Exe As String = ""

    Private Sub setup1_Load(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        a_FrmHid(Me)
        If bSetup_FilGet() Then
            Try
                ' Any failure to start the program is ignored, and the Shown handler still ends
                ' the application.
                System.Diagnostics.Process.Start(q_AppPth(True) + q2Exe)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub setup1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Application.Exit()
        End
    End Sub

#Region "setup"
    Private Function bSetup_FilGet(Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean

        bSetup_FilGet = False

        Dim bRet As Boolean = False
        Dim bExi As Boolean = False
        Dim qPthFil As String = ""

        qPthFil = q_AppPth(True) & z2FilLst

        ' Returns False if b_Dir1 fails or reports the file missing, and leaves the error outputs
        ' unchanged.
        If Not b_Dir1(qPthFil, bExi) Then Exit Function
        If Not bExi Then Exit Function

        Try
            Using oRdr As New System.IO.StreamReader(qPthFil, System.Text.Encoding.GetEncoding("sjis"))
                q2Exe = oRdr.ReadLine()
            End Using
        Catch ex As Exception
            ' Passes the error number and text back through the ByRef parameters before returning
            ' False.
            Dim oErr As VB.ErrObject
            oErr = Err()
            nRetErr = oErr.Number
            qRetErr = oErr.Description
            oErr = Nothing
            Exit Function

        End Try

        bRet = True

        Return bRet
    End Function
#End Region

End Class
