' Shows a fixed help sheet in a grid, with a lower caption and buttons that open web pages once
' the user confirms. On load, aExp_Prp configures the grid and form size through the shared
' SheetHelper and DisplayHelper objects, then a modal startup dialog runs before the form is moved
' to the screen's top-left corner. Once the form is first shown, a one-shot timer fills a browser
' control with an image banner. Every grid event is forwarded to SheetHelper, and the local flags
' it receives are discarded.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class ExplanationForm

    Const z2FrmMinHei As Integer = 500
    ''' <summary>
    ''' Width is fixed at this value by the Resize handler, while height may grow from the 500
    ''' minimum.
    ''' </summary>
    Const z2FrmMinWid As Integer = 760

    Const z2FrmTtl As String = "『見積番 6.0・体験版』簡単説明"

    '「見積番」本体サイト
    '   ※S03-01-04-01
    Const z2UrlTop As String = "https://www.vendor.example/"
    Const z2UrlMib As String = "https://www.vendor.example/mib6/"


    ' お問い合わせフォーム
    '   ※S03-01-04-02
    Const z2UrlQst As String = "https://www.vendor.example/qfrm/SslBfr.html"

    Private Sub ExplanationForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        DisplayHelper.a_FrmHid(Me)

        aExp_Prp()
        ' The startup dialog is modal. Loading and placing this form wait until it closes, which it
        ' does itself as soon as it is shown.
        aExp_Xxx1()

        With Me
            .Top = 0
            .Left = 0
        End With

        ' Starting focus on the grid lets keyboard events reach the SheetHelper handlers below at
        ' once.
        XtaExp1.Focus()

    End Sub

    Private Sub ExplanationForm_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        ' Resetting the width on every resize leaves only the height adjustable by the user.
        Me.Width = z2FrmMinWid
    End Sub


    Private Sub ExplanationForm_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' The banner load waits for Shown, so it runs only after the form is on screen.
        TmrFst1.Enabled = True
    End Sub


    Private Sub TmrFst1_Tick(sender As System.Object, e As System.EventArgs) Handles TmrFst1.Tick
        ' Disabling before loading makes the tick run once, even if aExp_Bnr is slow.
        TmrFst1.Enabled = False
        aExp_Bnr()
    End Sub


    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    Private Sub BtnSit1_Click(sender As System.Object, e As System.EventArgs) Handles BtnSit1.Click
        aExp_Sit("『見積番』サイト", z2UrlMib)
    End Sub

    Private Sub BtnSit2_Click(sender As System.Object, e As System.EventArgs) Handles BtnSit2.Click
        aExp_Sit("お問い合わせページ", z2UrlQst)
    End Sub


    Private Sub XtaExp1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaExp1.CellNotify
        Dim bSiz As Boolean = False
        Dim bRes As Boolean = False
        Dim bVch As Boolean = False
        SheetHelper.aXta_CelNtf(XtaExp1, e, 1, bRes, bSiz, bVch)
    End Sub

    Private Sub XtaExp1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaExp1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(XtaExp1)
    End Sub

    Private Sub XtaExp1_GotFocus(sender As System.Object, e As System.EventArgs) Handles XtaExp1.GotFocus
        SheetHelper.aXta_GotFoc(XtaExp1)
    End Sub

    Private Sub XtaExp1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaExp1.KeyDown
        Dim bRes As Boolean = False
        Dim bDlt As Boolean = False
        SheetHelper.aXta_KeyDwn(XtaExp1, e, 12, bRes, bDlt)
    End Sub

    Private Sub XtaExp1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles XtaExp1.KeyPress
        Dim bIgn As Boolean = False
        SheetHelper.aXta_KeyPrs(e, bIgn)
    End Sub

    Private Sub XtaExp1_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles XtaExp1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaExp1, e)
    End Sub


    Private Sub aExp_Bnr()

        Dim bBnr As Boolean = False

        With BrwExp1

            Try
                ' If reading IsOffline throws, bBnr stays False and no banner is shown.
                bBnr = Not .IsOffline
            Catch ex1 As Exception
            End Try

            Try
                If bBnr Then

                    ' The browser becomes visible only after content is assigned; any error here
                    ' is swallowed and it stays as it was.
                    .DocumentText = "<html>" & _
                        "<body bgcolor=""navy"">" & _
                        "<img src=""" & "https://www.vendor.example/qimg/TelB.png" & """ />" & _
                        "</body>" & _
                        "</html>"

                    .Visible = True
                End If
            Catch ex1 As Exception
            End Try

        End With

    End Sub


    Private Sub aExp_Prp()

        Dim bDmy As Integer = 0
        Dim nRow As Integer = 0

        XplBak1.Dock = DockStyle.Fill

        SheetHelper.aXta_IniStr _
               (Color.WhiteSmoke, Color.RoyalBlue, Color.Lavender)

        ' These options reach aXta_Ini only through the shared o0XtaT object, so they must be set
        ' after aXta_IniStr and before aXta_Ini runs.
        SheetHelper.o0XtaT.nOprMod = 12
        SheetHelper.o0XtaT.bCelEdt = True
        SheetHelper.o0XtaT.bResizeCol = False
        SheetHelper.o0XtaT.nScrBar = 5
        SheetHelper.o0XtaT.nBdrSty = 0
        SheetHelper.o0XtaT.sHedFntSiz = 12.0
        SheetHelper.o0XtaT.sCelFntSiz = 11.0
        SheetHelper.o0XtaT.nRowHei = -1

        SheetHelper.aXta_Ini(XtaExp1)

        ' The listed row numbers match the sheet's current content; adding or removing rows means
        ' updating this list.
        For nRow = 1 To XtaExp1.MaxRows
            Select Case nRow
                Case 1, 6, 12, 17, 24, 32, 37
                    SheetHelper.aXta_Fnt(XtaExp1, 1, nRow, 1, 11.0, "MS UI Gothic")
            End Select
        Next

        XtaExp1.Dock = DockStyle.Fill

        XlbBtm1.Text = "上記手順に従えば、『見積番 6.0』の基本操作の概要を把握できると存じます。"

        ' The third argument returns the value later used as the form height.
        DisplayHelper.a_SizScreen(1, 0, bDmy)

        With Me
            ' MinimumSize is set before Height, so a returned height below 500 is raised to 500.
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
            .Height = bDmy
            .Text = z2FrmTtl
        End With

    End Sub


    Private Sub aExp_Sit(qDsp As String, qUrl As String)

        ' The shared q0Msg and q0Ttl fields are overwritten here and reused for the error message
        ' below.
        DisplayHelper.q0Msg = qDsp & "を表示するため、ブラウザを起動します。" & vbCrLf & _
                    vbCrLf & _
                    "ブラウザを起動してよろしいですか？"
        DisplayHelper.q0Ttl = "■ サイト表示 ■"

        ' Only No cancels; Yes falls through to starting the browser.
        If MessageBox.Show(DisplayHelper.q0Msg, DisplayHelper.q0Ttl, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        Try
            ' Passing a URL to Process.Start opens it with the system's default handler.
            Process.Start(qUrl)
        Catch ex As Exception
            ' Inside the Catch, Err carries the caught exception's number and description for the
            ' message.
            With Err()
                DisplayHelper.q0Msg = "ブラウザ起動中にエラーがありました。" & vbCrLf & _
                                vbCrLf & _
                                 "エラー内容(" & .Number & ")： " & .Description & vbCrLf & _
                                vbCrLf & "インターネット接続環境等をご確認ください。"
                DisplayHelper.q0Ttl = "■ ブラウザ起動エラー ■"
                MessageBox.Show(DisplayHelper.q0Msg, DisplayHelper.q0Ttl, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End With
        End Try

    End Sub

    Private Sub aExp_Xxx1()

        With New StartupDialog
            .ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            .Dispose()
        End With

    End Sub

End Class
