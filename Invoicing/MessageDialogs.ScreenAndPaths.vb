Imports System.IO
Imports VB = Microsoft.VisualBasic

' Screen, file and path helpers of the common helper library. The launcher (setup1) compiles this
' file too, so both programs share one copy.
Partial Public Module MessageDialogs

#Region "Form-Hidden"
    Sub a_FrmHid(ByVal oFrm As System.Windows.Forms.Form)

        Dim nWid As Integer = 0
        Dim nHei As Integer = 0

        Call a_SizScreen(1, nWid, nHei)

        With oFrm
            .Left = nWid * -1
            .Top = nHei * -1
        End With

    End Sub
#End Region

#Region "Screen"
    Sub a_SizScreen(ByVal nKnd As Integer, ByRef nRetWid As Integer, ByRef nRetHei As Integer)
        Dim oRec As Rectangle

        Select Case nKnd
            Case 1
                oRec = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
            Case Else
                oRec = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        End Select

        nRetWid = oRec.Width
        nRetHei = oRec.Height

    End Sub
#End Region

#Region "Dir"
    Function b_Dir1(ByVal qPthFil As String, ByRef bRetExi As Boolean, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean

        ' Returns False only when the existence check throws. Whether the file exists is reported
        ' through bRetExi.
        b_Dir1 = True

        bRetExi = False

        Try
            If My.Computer.FileSystem.FileExists(qPthFil) Then
                bRetExi = True
            End If
        Catch ex As Exception
            Dim oErr As VB.ErrObject
            oErr = Err()
            nRetErr = oErr.Number
            qRetErr = oErr.Description
            oErr = Nothing
            b_Dir1 = False

        End Try

    End Function
#End Region

#Region "AddYen"
    Function q_AddYen(ByVal qBas As String) As String
        q_AddYen = qBas
        If Not (RTrim(q_AddYen) = "") Then
            ' The system's folder separator ends the path: "D:" becomes "D:\" on Windows, "/x" becomes
            ' "/x/" under Mono, while a path that already ends with it is left as it is. Blank input
            ' is returned unchanged.
            If Not (q_AddYen.Substring(q_AddYen.Length - 1) = Path.DirectorySeparatorChar) Then q_AddYen = q_AddYen & Path.DirectorySeparatorChar
        End If
    End Function
#End Region

#Region "AppPth"
    Function q_AppPth(bAddYen As Boolean) As String

        Dim qPth As String = ""

        qPth = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        If bAddYen Then
            qPth = q_AddYen(qPth)
        End If

        q_AppPth = qPth
    End Function
#End Region

End Module
