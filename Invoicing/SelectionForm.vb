' Shows one single-column or multi-column list chosen by Selection.Kind, lets the user pick a row,
' and writes that pick back into the shared Selection object. Load hides the sheet and applies
' styling through aSel_Prp, Shown fills the sheet through aSel_SetCon, and StartupTimer's first
' tick then either reveals the sheet or reports an error and closes. aSel_SetCon dispatches to one
' bSel_ function per kind and stores its result in b2Suc, which the tick reads. Enter, the OK
' button and a double-click all end in aSel_Ent, which sets Selection.IsEntered,
' Selection.Selection and Selection.SelectionText before closing, while Escape and the cancel
' button close without setting them.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.Containers
Imports GrapeCity.Win
Imports GrapeCity
Imports System.IO.File
Imports System

Public Class SelectionForm

    ''' <summary>
    ''' Serves both as the form's minimum height and, in aSel_Prp, as the width given to the first
    ''' column.
    ''' </summary>
    Private Const z2FrmMinHei As Integer = 600
    Private Const z2FrmMinWid As Integer = 720
    Private Const z2FrmTtl As String = "選択"

    ''' <summary>
    ''' Written by aSel_SetCon during Shown and read once in StartupTimer_Tick; it stays False
    ''' unless a matching fill function returns True.
    ''' </summary>
    Private b2Suc As Boolean = False

    Private Sub SelectionForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The sheet stays hidden from here until StartupTimer_Tick sees a successful fill.
        Me.SelectionSheet.Visible = False
        a_FrmHid(Me)

        aSel_Prp()

    End Sub

    Private Sub SelectionForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        ' Filling runs on Shown, not Load, and the reveal waits for the timer tick, so the sheet
        ' is shown only after its rows are in place.
        aSel_SetCon()
        Me.StartupTimer.Enabled = True

    End Sub

    Private Sub StartupTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles StartupTimer.Tick

        ' The timer disables itself first so this handler runs once per display of the form.
        Me.StartupTimer.Enabled = False
        Me.Cursor = Cursors.Default
        ' b2Suc stays False when Selection.Kind matches none of the cases, so an unknown kind ends
        ' in the error message and the form closing.
        If b2Suc Then
            Me.SelectionSheet.Visible = True
            Me.SelectionSheet.Focus()
            a_FrmCtr(Me, False)
        Else
            q0Msg = "エラーが発生して、選択データを取得できませんでした。"
            q0Ttl = "■ 取得エラー ■"
            n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            Me.Close()
        End If

    End Sub

    Private Sub BtnEnt1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEnt1.Click

        aSel_Ent()

    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEsc1.Click

        Me.Close()

    End Sub

    Private Sub SelectionSheet_CellDoubleClick(ByVal sender As Object, ByVal e As ClickEventArgs) Handles SelectionSheet.CellDoubleClick

        aSel_Ent()

    End Sub

    Private Sub SelectionSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles SelectionSheet.CellNotify
        Dim bEnt As Boolean = False
        Dim bUpd As Boolean = False
        Dim bCon As Boolean = False

        aXta_CelNtf(Me.SelectionSheet, e, 1, bUpd, bEnt, bCon)

    End Sub

    Private Sub SelectionSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles SelectionSheet.ColumnWidthChanged

        aXta_ColWid(Me.SelectionSheet)

    End Sub

    Private Sub SelectionSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectionSheet.GotFocus

        aXta_GotFoc(Me.SelectionSheet)

    End Sub

    Private Sub SelectionSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectionSheet.KeyDown

        Dim bEnt As Boolean = False
        Dim bEsc As Boolean = False

        ' Enter and Escape detected by aXta_KeyDwn are routed through PerformClick, so the
        ' keyboard takes exactly the same path as the two buttons.
        aXta_KeyDwn(Me.SelectionSheet, e, 20, bEnt, bEsc)

        If bEnt Then
            Me.BtnEnt1.PerformClick()
        End If
        If bEsc Then
            Me.BtnEsc1.PerformClick()
        End If

    End Sub

    Private Sub SelectionSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SelectionSheet.KeyPress

        Dim w2Sup As Boolean = False

        aXta_KeyPrs(e, w2Sup)

    End Sub

    Private Sub SelectionSheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectionSheet.KeyUp

        aXta_KeyUpp(Me.SelectionSheet, e)

    End Sub

    Private Sub SelectionSheet_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles SelectionSheet.LeaveCell

        aXta_LeaveCel(Me.SelectionSheet)

    End Sub

    ''' <summary>
    ''' The chosen row is 1-based: an active row index of 2 gives nSel 3, and the text is read from
    ''' Position(0, 2). If anything in the block throws, Selection is left as it was, but the form
    ''' still closes.
    ''' </summary>
    Private Sub aSel_Ent()

        Dim nSel As Integer = 0
        Dim qSel As String = ""

        Dim t2Pos As Position = Nothing

        Try

            With Me.SelectionSheet

                t2Pos = .ActivePosition
                ' The active position is captured before this move, so moving the cursor does not
                ' change which row is reported.
                .KeyAction(KeyAction.MoveNext)
                nSel = t2Pos.Row + 1
                ' Moving to column 0 means SelectionText is always the first column, for example
                ' the drive letter when listing drives.
                .CellPosition = New Position(0, nSel - 1)
                qSel = .CellText

                Selection.IsEntered = True
                Selection.Selection = nSel
                Selection.SelectionText = qSel

            End With

        Catch ex As Exception
            'エラーの場合
        End Try

        Me.Close()

    End Sub

    Private Sub aSel_Prp()

        ApplyFormStyle(Me, Me.MainContainer, True, z2FrmTtl)

        aXta_IniStr(XtaColorTable(1), XtaColorTable(2), XtaColorTable(3))

        ' o0XtaT is a shared settings object filled here just before aXta_Ini is run on this
        ' sheet.
        With o0XtaT

            .nOprMod = 21

            .bCelEdt = False
            .bResizeCol = True

            .nScrBar = 5
            .nBdrSty = 2

            .nColS = 1
            .nRowHei = -1

        End With

        aXta_Ini(Me.SelectionSheet)

        aXta_RowClr(Me.SelectionSheet, SelectColorGhost, SelectColorAlice)

        With Me.SelectionSheet
            .Dock = DockStyle.Fill
            .Columns(0).Width = z2FrmMinHei
        End With

        With Me
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
        End With

    End Sub

    Private Sub aSel_SetCon()
        ' The kinds are compared as exact lowercase literals, and with no Option Compare statement
        ' the comparison is binary, so "BIL" would match nothing and leave b2Suc False.
        Select Case Selection.Kind

            Case "bil"
                b2Suc = bSel_Bil()

            Case "cop"
                b2Suc = bSel_Cop()

            Case "ctg"
                b2Suc = bSel_Ctg()

            Case "drv"
                b2Suc = bSel_Drv()

            Case "grp"
                b2Suc = bSel_Grp()

            Case "prf"
                b2Suc = bSel_Prf()

            Case "zip"
                b2Suc = bSel_Zip()

        End Select

    End Sub

    Private Function bSel_Bil() As Boolean

        Dim n2Row As Integer = 0

        ' Rows and text both come from Selection, so the caller must set nSelS and ClipText before
        ' opening the form; aXta_SetClpFlx places the whole block in one call.
        With Me.SelectionSheet
            ' The row count comes from Selection.nSelS, and the text comes from Selection.ClipText.
            .MaxRows = Selection.nSelS

            .Rows.SetAllRowsHeight(21)
            .ColumnHeaders(0).Caption = "合計請求書ＩＤ"

            '-- データのセット --
            aXta_SetClpFlx(Me.SelectionSheet, 1, 1, 1, Selection.nSelS, Selection.ClipText, 1, False)

            .Focus()
        End With

        Me.BottomLabel.Text = "合計請求書ＩＤを選択してください。"
        Return True

    End Function

    ''' <summary>
    ''' Lists company style names from the 1-based CompanyStyles array, so CompanyStyles(1) goes
    ''' into sheet position (0, 0), and the row the user picks maps straight back to that index.
    ''' </summary>
    Private Function bSel_Cop() As Boolean

        Dim n2Row As Integer = 0

        With Me.SelectionSheet
            .MaxRows = o1Max.nCopS

            .Rows.SetAllRowsHeight(21)
            .ColumnHeaders(0).Caption = "自社情報スタイル名"

            '-- データのセット --
            For n2Row = 1 To o1Max.nCopS
                .CellPosition = New Position(0, n2Row - 1)
                .CellText = CompanyStyles(n2Row).qStl
            Next

            ' Selection.Selection on entry gives the 1-based row that is highlighted first.
            aXta_Mve(Me.SelectionSheet, 1, Selection.Selection)

            .Focus()

        End With

        Me.BottomLabel.Text = "自社情報を選択してください。"
        Return True

    End Function

    Private Function bSel_Ctg() As Boolean

        Dim n2Row As Integer = 0

        With Me.SelectionSheet
            .MaxRows = o1Max.nCtgS

            ' With bAll set, one extra row follows the categories: for nCtgS = 5 there are 6 rows,
            ' and picking the last one reports Selection 6, that is nCtgS + 1.
            If Selection.bAll Then .MaxRows += 1
            .Rows.SetAllRowsHeight(21)
            .ColumnHeaders(0).Caption = "カテゴリ名"

            '-- データのセット --
            For n2Row = 1 To o1Max.nCtgS
                .CellPosition = New Position(0, n2Row - 1)
                .CellText = CategoryNames(n2Row)
            Next

            If Selection.bAll Then
                .CellPosition = New Position(0, .MaxRows - 1)
                .CellText = "＜全カテゴリ＞"
            End If

            aXta_Mve(Me.SelectionSheet, 1, Selection.Selection)

            .Focus()

        End With

        Me.BottomLabel.Text = "カテゴリを選択してください。"
        Return True

    End Function

    ''' <summary>
    ''' Lists every ready drive except the one the program runs from. It highlights a removable
    ''' drive's row if one is found, or row 1 otherwise. The chosen text is the two-character drive
    ''' name.
    ''' </summary>
    Private Function bSel_Drv() As Boolean

        Dim n2Row As Integer = 0
        Dim n2Siz As Long = 0
        Dim q2Siz As String = ""
        Dim q2Dty As String = ""
        Dim n2Use As Integer = 1
        ' Built from the first two characters of the executable path, upper-cased, plus a
        ' backslash (for example "E:\"), so it can be compared with DriveInfo.Name.
        Dim q2Usb As String = q_StrLft(Application.ExecutablePath, 2, 0).ToUpper & "\"

        '-- セットアップ --
        With Me.SelectionSheet
            .MaxColumns = 4
            ' 1000 is only a working upper bound for filling; it is cut down to the real row count
            ' after the loop.
            .MaxRows = 1000

            .Rows.SetAllRowsHeight(21)
            .Columns(0).Width = 100
            .Columns(0).AlignHorizontal = AlignHorizontal.Center
            .ColumnHeaders(0).Caption = "ドライブ"

            .Columns(1).Width = 150
            .Columns(1).AlignHorizontal = AlignHorizontal.Center
            .ColumnHeaders(1).Caption = "タイプ"

            .Columns(2).Width = 150
            .Columns(2).AlignHorizontal = AlignHorizontal.Center
            .ColumnHeaders(2).Caption = "ファイルシステム"

            .Columns(3).Width = 200
            .Columns(3).AlignHorizontal = AlignHorizontal.Right
            .ColumnHeaders(3).Caption = "空き容量"

        End With

        'コンピュータードライブ情報の取得
        For Each d2Drv As IO.DriveInfo In IO.DriveInfo.GetDrives()
            With d2Drv

                If .IsReady Then
                    If d2Drv.Name <> q2Usb Then

                        '-- データのセット --
                        n2Row += 1

                        'タイプにより、複合リムーバブルと分ける
                        Select Case d2Drv.DriveType
                            Case IO.DriveType.Fixed
                                q2Dty = "固定ディスク等"

                                'CDドライブ等
                            Case IO.DriveType.CDRom
                                q2Dty = "光ディスク等"

                                '複合リムーバブルドライブ
                            Case IO.DriveType.Removable
                                q2Dty = "★ＵＳＢメモリ等★"

                                ' n2Use keeps its starting value of 1 until a removable drive's
                                ' row replaces it, and that row becomes the initial highlight.
                                If n2Use = 1 Then n2Use = n2Row

                            Case Else
                                q2Dty = "その他"

                        End Select

                        '空き容量
                        n2Siz = d2Drv.TotalFreeSpace

                        ' Free bytes are shown in thousands, with any nonzero amount shown as at
                        ' least 1KB: 2,500,000 bytes becomes "2,500KB", 500 bytes divides to 0 and
                        ' is raised to "1KB", and only exactly zero shows "0KB".
                        If n2Siz = 0 Then
                            q2Siz = "0KB"
                        Else
                            n2Siz \= 1000
                            If n2Siz = 0 Then n2Siz = 1
                            q2Siz = Format(n2Siz, "###,###,##0") & "KB"
                        End If

                        ' Column 1 gets the first two characters of the drive name, such as "D:"
                        ' from "D:\", which is what aSel_Ent returns as SelectionText.
                        aXta_SetTxt(Me.SelectionSheet, 1, n2Row, q_StrLft(d2Drv.Name, 2, 0), 1)
                        aXta_SetTxt(Me.SelectionSheet, 2, n2Row, q2Dty, 1)
                        aXta_SetTxt(Me.SelectionSheet, 3, n2Row, d2Drv.DriveFormat, 1)
                        aXta_SetTxt(Me.SelectionSheet, 4, n2Row, q2Siz, 1)

                    End If
                End If

            End With
        Next

        '-- フォーカスセット --
        With Me.SelectionSheet
            ' Trims the sheet to the rows actually written, so the 1000-row bound never shows.
            .MaxRows = n2Row
            aXta_Mve(Me.SelectionSheet, 1, n2Use)
            .Focus()
        End With

        Me.BottomLabel.Text = "ＵＳＢメモリのドライブを選択してください。"
        Return True

    End Function

    ''' <summary>
    ''' Same pattern as the company list: GroupNames(n) fills 0-based row n - 1, and
    ''' Selection.Selection on entry sets the first highlighted row.
    ''' </summary>
    Private Function bSel_Grp() As Boolean

        Dim n2Row As Integer = 0

        With Me.SelectionSheet
            .MaxRows = o1Max.nGrpS

            .Rows.SetAllRowsHeight(21)
            .ColumnHeaders(0).Caption = "グループ名"

            '-- データのセット --
            For n2Row = 1 To o1Max.nGrpS
                .CellPosition = New Position(0, n2Row - 1)
                .CellText = GroupNames(n2Row)
            Next

            aXta_Mve(Me.SelectionSheet, 1, Selection.Selection)

            .Focus()
        End With

        Me.BottomLabel.Text = "グループを選択してください。"
        Return True

    End Function

    ''' <summary>
    ''' Fills rows from GetProfileName for indexes 1 to nPrfS, so a picked row number can be passed
    ''' back to GetProfileName as the same index.
    ''' </summary>
    Private Function bSel_Prf() As Boolean

        Dim n2Row As Integer = 0

        With Me.SelectionSheet
            .MaxRows = o1Max.nPrfS

            .Rows.SetAllRowsHeight(21)
            .ColumnHeaders(0).Caption = "印刷書式登録名"

            '-- データのセット --
            For n2Row = 1 To o1Max.nPrfS
                .CellPosition = New Position(0, n2Row - 1)
                .CellText = GetProfileName(n2Row)
            Next

            aXta_Mve(Me.SelectionSheet, 1, Selection.Selection)

            .Focus()
        End With

        Me.BottomLabel.Text = "印刷書式を選択してください。"
        Return True

    End Function

    ''' <summary>
    ''' Like the invoice-ID list, this one depends only on Selection.nSelS and Selection.ClipText,
    ''' which the caller must prepare; no initial row is moved to.
    ''' </summary>
    Private Function bSel_Zip() As Boolean

        With Me.SelectionSheet
            .MaxRows = Selection.nSelS

            .Rows.SetAllRowsHeight(21)
            .ColumnHeaders(0).Caption = "郵便番号住所変換データ"

            '-- データのセット --
            aXta_SetClpFlx(Me.SelectionSheet, 1, 1, 1, Selection.nSelS, Selection.ClipText, 1, False)

            .Focus()
        End With

        Me.BottomLabel.Text = "郵便番号住所変換データを選択してください。"
        Return True

    End Function

End Class
