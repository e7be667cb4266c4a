' Lets the user pick several rows from a copy of the main list sheet and hands their row numbers
' back through shared fields on MessageDialogs. Load reads the link kind from
' MessageDialogs.q0Lnk, keeps the form hidden, styles FileSheet and sets which columns show. Shown
' then copies 23 columns of widths, captions and clipboard text from
' ScreenRouter.ListForm.DataSheet into FileSheet and displays the form. The confirm button writes
' the selected count to n0Lnk and the 1-based row numbers to n0LnkA, then closes. Cancel only
' closes, leaving those shared fields as they were.
Option Explicit On
Option Strict On
'==============================================================================
'       Title : 書類ファイル（複数ファイル選択）
'       Name  : MultiFileSelectForm.vb
'==============================================================================
Public Class MultiFileSelectForm
  '==============================================================================
  '   タイトル定数宣言
  '==============================================================================
  Private Const z2FrmMinHei As Integer = 600
  Private Const z2FrmMinWid As Integer = 600
  ''' <summary>
  ''' Title text passed to AppConfig.ApplyFormStyle in aFlx_Prp; the two size constants above become
  ''' the form's MinimumSize there.
  ''' </summary>
  Private Const z2FrmTtl As String = "複数書類ファイル"
  '==============================================================================
  '   変数定義
  '==============================================================================
  Private q2Knd As String = ""                          'リンク元
  '------------------------------------------------------------------------------
  'フォームLoad
  '------------------------------------------------------------------------------
  Private Sub MultiFileSelectForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Stays hidden until Shown has pasted the data.
    FileSheet.Visible = False                           'Visiblefalse中のスクロール回避

    ' Must be read before aFlx_Prp, which picks the bottom label's verb from it: "cpy", "mve" or
    ' "del". Any other value leaves the label's existing text in front of the appended suffix.
    q2Knd = MessageDialogs.q0Lnk                        'リンク元
    MessageDialogs.a_FrmHid(Me)                         '非表示
    aFlx_Prp()                                          'フォームプロパティ設定
    aFlx_Edi()                                          '列編集
  End Sub
  '------------------------------------------------------------------------------
  'フォームShown
  '------------------------------------------------------------------------------
  Private Sub MultiFileSelectForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' The paste runs here, after Load has initialised the sheet through aXta_Ini with a row count
    ' taken from the source sheet.
    aFlx_SetCon()                                       '画面セット(MTB)
    AppConfig.aZzc_Msg(False, "しばらくお待ちください…")
    FileSheet.Visible = True

    MessageDialogs.a_FrmCtr(Me, False)                  'フォーム表示
  End Sub
  '------------------------------------------------------------------------------
  '全選択(S)
  '------------------------------------------------------------------------------
  Private Sub BtnAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAll1.Click
    aFlx_All(1)
  End Sub
  '------------------------------------------------------------------------------
  '全解除(R)
  '------------------------------------------------------------------------------
  Private Sub BtnAll2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAll2.Click
    aFlx_All(2)
  End Sub
  '------------------------------------------------------------------------------
  '決定
  '------------------------------------------------------------------------------
  Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
    aFlx_Ent()
  End Sub
  '------------------------------------------------------------------------------
  '取消し
  '------------------------------------------------------------------------------
  Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
    Me.Close()
  End Sub
  '------------------------------------------------------------------------------
  'HelpButton
  '------------------------------------------------------------------------------
  Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
    AppConfig.ShowHelpTopic(Me, "flx1")
  End Sub
  '------------------------------------------------------------------------------
  Private Sub FileSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles FileSheet.CellNotify
    Dim pKFocus As Boolean = False
    Dim pBFocus As Boolean = False
    Dim pLastKeyCancel As Boolean = False
    ' The focus and cancel flags are locals that are never read afterwards, so only the helper's
    ' own handling of e has any effect.
    SheetHelper.aXta_CelNtf(FileSheet, e, 1, pBFocus, pKFocus, pLastKeyCancel)
  End Sub

  Private Sub FileSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles FileSheet.ColumnWidthChanged
    SheetHelper.aXta_ColWid(FileSheet)
  End Sub

  Private Sub FileSheet_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSheet.GotFocus
    SheetHelper.aXta_GotFoc(FileSheet)
  End Sub

  Private Sub FileSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FileSheet.KeyDown
    Dim pKFocus As Boolean = False
    Dim pLastKeyCancel As Boolean = False
    ' The helper reports through the ByRef flags: pKFocus confirms the selection as if the confirm
    ' button were clicked, and pLastKeyCancel closes without a result.
    SheetHelper.aXta_KeyDwn(FileSheet, e, 20, pKFocus, pLastKeyCancel)
    If pKFocus Then
      Me.BtnEnt1.PerformClick()
    End If
    If pLastKeyCancel Then
      Me.BtnEsc1.PerformClick()
    End If
  End Sub

  Private Sub FileSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FileSheet.KeyPress
    Dim pLastKeyCancel As Boolean = False
    SheetHelper.aXta_KeyPrs(e, pLastKeyCancel)
  End Sub

  Private Sub FileSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FileSheet.KeyUp
    SheetHelper.aXta_KeyUpp(FileSheet, e)
  End Sub

  Private Sub FileSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles FileSheet.LeaveCell
    SheetHelper.aXta_LeaveCel(FileSheet)
  End Sub
  '------------------------------------------------------------------------------
  '全選択
  '------------------------------------------------------------------------------
  Private Sub aFlx_All(ByVal nKnd As Integer)
    With FileSheet
      Select Case nKnd
        Case 1
          ' The range ends at .MaxRows - 1, the last zero-based row, so the whole list is marked
          ' and aFlx_Ent's Selected check then picks up every row.
          .UIAddSelection(New GrapeCity.Win.ElTabelleSheet.Range(2, 0, 22, .MaxRows - 1))
        Case 2
          .UIClearAllSelection()
      End Select
    End With
  End Sub
  '------------------------------------------------------------------------------
  '列編集
  '------------------------------------------------------------------------------
  Private Sub aFlx_Edi()
    '-- 表示／非表示設定
    With Me.FileSheet
      ' The sixth column (index 5) is shown only when AppConfig.Features.bBil is True.
      .Columns(5).Hidden = Not AppConfig.Features.bBil
    End With
  End Sub
  '------------------------------------------------------------------------------
  '決定
  '------------------------------------------------------------------------------
  Private Sub aFlx_Ent()
    Dim i1Row As Integer = 0

    '-- 要素数の取得
    With FileSheet
      ' ReDim discards any earlier contents. Index 0 is left unused, and entries 1 to n0Lnk hold
      ' row numbers. Example: with 5 rows where zero-based rows 0 and 3 are selected, the result
      ' is n0Lnk = 2, n0LnkA(1) = 1 and n0LnkA(2) = 4.
      ReDim MessageDialogs.n0LnkA(.MaxRows + 1)
      MessageDialogs.n0Lnk = 0
      For i1Row = 1 To .MaxRows
        ' Rows is zero-based, hence i1Row - 1. The stored number stays 1-based, matching the
        ' position of the same row in ListForm.DataSheet, because the paste keeps the source
        ' order.
        If .Rows(i1Row - 1).Selected Then
          MessageDialogs.n0Lnk += 1
          MessageDialogs.n0LnkA(MessageDialogs.n0Lnk) = i1Row
        End If
      Next
    End With
    Me.Close()
  End Sub
  '------------------------------------------------------------------------------
  'フォームプロパティ設定
  '------------------------------------------------------------------------------
  Private Sub aFlx_Prp()
    Dim i1Wid As Integer = 0
    Dim i1Hei As Integer = 0

    AppConfig.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
    SheetHelper.aXta_IniStr(AppStartup.XtaColorTable(1),       'タイトル色
                            AppStartup.XtaColorTable(2),       'スクロールバー色
                            AppStartup.XtaColorTable(3))       'レイアウト色
    With SheetHelper.o0XtaT
      .nOprMod = 23                           '移動オプション(先頭へ行はみ出しOFF)
      .bCelEdt = False                        'セルの編集モード
      .bResizeCol = True                      '列幅の変更（リサイズ）
      .nScrBar = 5
      .nBdrSty = 2
      ' The initial row count matches the list form, so the sheet already has room for every row
      ' that aFlx_SetCon pastes.
      .nRowS = ScreenRouter.ListForm.DataSheet.MaxRows  '初期表示時行数
    End With
    SheetHelper.aXta_Ini(FileSheet)           '一覧初期設定
    SheetHelper.aXta_RowClr(FileSheet, AppStartup.SelectColorGhost, AppStartup.SelectColorAlice)
    With FileSheet
      .Dock = DockStyle.Fill
    End With
    With BottomLabel
      Select Case q2Knd
        Case "cpy"
          .Text = "コピー"
        Case "mve"
          .Text = "移動"
        Case "del"
          .Text = "削除"
      End Select
      ' The suffix is always appended, whatever the link kind.
      .Text = .Text & "する複数の書類ファイルを選択してください。（拡張複数選択対応）"
    End With
    MessageDialogs.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
    ' a_SizScreen fills i1Wid and i1Hei through its ByRef arguments. The form is then set to 95%
    ' of them; for example, 1000 by 800 gives 950 by 760. MinimumSize keeps each side at no less
    ' than 600.
    MessageDialogs.a_SizScreen(1, i1Wid, i1Hei)        'サイズ
    With Me
      .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)
      .Width = CInt(i1Wid * 0.95)
      .Height = CInt(i1Hei * 0.95)
    End With
  End Sub
  '------------------------------------------------------------------------------
  '画面セット(MTB)
  '------------------------------------------------------------------------------
  Private Sub aFlx_SetCon()
    Dim i1Col As Integer = 0
    Dim i1Row As Integer = 0
    ' Arrays run from 0 to 24, but only indices 1 to 23 are used. Index n holds the values for
    ' zero-based column n - 1.
    Dim i1WidA(24) As Integer
    Dim q1HedA(24) As String
    Dim q1Clp As String = ""

    ' コピー
    With ScreenRouter.ListForm.DataSheet
      For i1Col = 1 To 23
        i1WidA(i1Col) = .Columns(i1Col - 1).Width
        q1HedA(i1Col) = .ColumnHeaders(i1Col - 1).Caption
      Next
      ' The source's full row count defines the block that is copied and pasted, so both sheets
      ' cover the same rows.
      i1Row = .MaxRows
    End With
    With ScreenRouter.ListForm
      ' Takes the text of columns 1 to 23 and rows 1 to i1Row as a single clipboard-style string.
      ' aXta_SetClpFlx below pastes it back with the same bounds.
      q1Clp = SheetHelper.qXta_Clp(.DataSheet, 1, 1, 23, i1Row, 1)
    End With
    ' 貼付
    With FileSheet
      ' Painting is suspended while the paste and the per-column width and caption loop run, so
      ' each cell change is not redrawn one by one.
      .Redraw = False
      .Visible = False
      SheetHelper.aXta_SetClpFlx(FileSheet, 1, 1, 23, i1Row, q1Clp, 1, False)
      For i1Col = 1 To 23
        ' Widths and captions are copied after the paste so FileSheet looks like the source list.
        .Columns(i1Col - 1).Width = i1WidA(i1Col)
        .ColumnHeaders(i1Col - 1).Caption = q1HedA(i1Col)
      Next
      .Visible = True
      .Redraw = True
      ' Gives the sheet focus so its key handlers (Enter, cancel, navigation) work at once.
      .Focus()
    End With
  End Sub
End Class
