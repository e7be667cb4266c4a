' Menu command handlers shared by the estimate screens: file import and export, bulk date setting,
' table editing, opening folders in Explorer, search, form styling, help, mail launch and master
' lookup. Most commands follow one sequence: reset or fill a shared record (DialogData, Find,
' BillingLoader.Master), optionally show a dialog through ScreenRouter.ShowScreen and check its
' IsEntered flag, then dispatch on a kind code to a worker routine. Confirmations put their text
' in the shared MessageDialogs.q0Msg and q0Ttl fields and continue only when n_MsgBox returns 1.
' The Reset routines restore those shared records to defaults, and RunFileTransfer calls
' ResetDialog before filling its record.
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.Containers

Partial Module AppConfig

#Region "ファイル入力"
    '===============================================================================
    '   機能        ：ファイル入力
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub RunFileTransfer(ByVal nKnd As Integer)
        ' qOpn holds the character placed around each field and qSep holds the field separator;
        ' both are filled from BillingLoader.Local only after the dialog is confirmed.
        Dim qOpn As String = ""
        Dim qSep As String = ""
        '
        Call ResetDialog()
        ' Kind is set after ResetDialog, which zeroes it; reversing these two steps would leave
        ' the dialog with kind 0.
        DialogData.Kind = nKnd  '種類セット
        ' The last row is set before the dialog opens. Kind 12 uses the list sheet's MaxRows, and
        ' kinds 21 and 22 use nZzc_AamRowS(False). Any other kind keeps the value 1 set by
        ' ResetDialog.
        Select Case nKnd
            Case 12 '会社営業所情報
                DialogData.nRowEnd = ScreenRouter.ListForm.DataSheet.MaxRows
            Case 21 '商品マスタ
                DialogData.nRowEnd = nZzc_AamRowS(False)
            Case 22 '顧客マスタ
                DialogData.nRowEnd = nZzc_AamRowS(False)
        End Select
        '
        Call ScreenRouter.ShowScreen("dio1", "")
        ' A cancelled dialog leaves IsEntered False as ResetDialog set it, so no progress message
        ' is shown and no file is touched.
        If DialogData.IsEntered = False Then Exit Sub
        '
        Call aZzc_Msg(True, "ファイル処理中です・・・")

        '区切り記号
        Select Case BillingLoader.Local.MarkFieldIndex
            ' MarkFieldIndex 2 to 5 select comma, semicolon, half-width space and full-width
            ' space; index 1 or any other value falls through to a tab.
            Case 2 : qSep = ","
            Case 3 : qSep = ";"
            Case 4 : qSep = " "
            ' This is the full-width ideographic space, not the ASCII space on the line above.
            Case 5 : qSep = "　"
            Case Else : qSep = vbTab.ToString
        End Select

        '囲み記号
        Select Case BillingLoader.Local.MarkDataIndex
            ' The four-character literal is one double-quote character. Index 3 gives a single
            ' quote, and any other index gives an empty string, so fields are not enclosed.
            Case 2 : qOpn = """"
            Case 3 : qOpn = "'"
            Case Else : qOpn = ""
        End Select

        ' The same kind code picks the worker: kind 21 imports, while kinds 12 and 22 export. An
        ' unlisted kind still shows the dialog and the messages, but no transfer runs.
        Select Case nKnd
            Case 12 '会社営業所情報
                Call ExportSummaryFile(qSep, qOpn)
            Case 21 '商品マスタ
                Call ImportDetailFile(qSep, qOpn)
            Case 22 '顧客マスタ
                Call ExportDetailFile(qSep, qOpn)
        End Select
        '
        Call aZzc_Msg(False, "しばらくお待ちください…")
    End Sub
#End Region

#Region "日付入力"
    '===============================================================================
    '   機能        ：全部表示されている印刷書類の日付
    '   　　　　　　　　一括消去　　(nKnd=2)
    '   　　　　　　　　最初の行の日付で全部上書き（nKnd=それ以外）
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub aZzc_DteAll(ByVal nKnd As Integer)
        Dim nCtl As Integer = 0
        Dim qVal As String = ""
        '
        Select Case nKnd
            ' Kind 2 clears the date entry of every print-document tab. Any other kind copies the
            ' date from the tab that is showing to all tabs.
            Case 2  '一括消去
                MessageDialogs.q0Msg = "現在表示されている全部の印刷書類の日付を一度に消去します。" & vbCrLf & vbCrLf _
                    & "消去してよろしいですか？"
                MessageDialogs.q0Ttl = "■ 日付全消去 ■"
                ' Only a return value of 1 continues. Any other answer leaves the sheet as it is
                ' and does not set AppStartup.Changed.
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
                '
                With ScreenRouter.CoverForm
                    ' The cleared range runs from 1 to TabCount in the same coordinate that the
                    ' copy loop below steps per tab, so there is one entry for each tab.
                    Call SheetHelper.aXta_Cls(.DocumentTextSheet, 1, 1, .DocumentTabs.TabCount, 1, False)
                End With
            Case Else  '最初の行の日付で全部上書き
                With ScreenRouter.CoverForm
                    ' SelectedIndex is zero-based and the sheet coordinates start at 1, hence the
                    ' +1; the third tab, SelectedIndex 2, reads position 3.
                    qVal = SheetHelper.qXta_Get(.DocumentTextSheet, .DocumentTabs.SelectedIndex + 1, 1, 1, False) '現在表示されている印刷シート
                End With
                ' A zero result from n_Dte is treated as no usable date. The user is told to enter
                ' one first, and nothing is written.
                If MessageDialogs.n_Dte(qVal) = 0 Then
                    MessageDialogs.q0Msg = "設定する日付がありません。" & vbCrLf & vbCrLf _
                         & "まず現在の印刷書類で、日付を入力してください。"
                    MessageDialogs.q0Ttl = "■ 日付全設定 ■"
                    ' Box type 3 is informational only, so its return value goes into the n0Dmy
                    ' field and is not checked.
                    MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
                    Exit Sub
                End If
                MessageDialogs.q0Msg = "現在表示されている印刷書類の日付（" & qVal & "）を、印刷書類全部に設定します。" & vbCrLf & vbCrLf _
                    & "設定してよろしいですか？"
                MessageDialogs.q0Ttl = "■ 日付全設定 ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
                '
                With ScreenRouter.CoverForm
                    ' The current tab is overwritten too, with its own value, so all tabs end up
                    ' holding the same text.
                    For nCtl = 1 To .DocumentTabs.TabCount
                        Call SheetHelper.aXta_SetTxt(.DocumentTextSheet, nCtl, 1, qVal, 1)
                    Next
                End With
        End Select
        '
        AppStartup.Changed = True
    End Sub
#End Region

#Region "コンボボックス"
    '===============================================================================
    '   機能        ：
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub ApplyTableEdit(ByVal qNme As String, ByVal qKnd As String)
        ' qNme must be at least three characters long, or Substring(0, 3) raises
        ' ArgumentOutOfRangeException. The prefix test ignores case, but the exact match below
        ' does not, so a name such as "xtaAaf1" passes here and then matches nothing.
        Select Case qNme.Substring(0, 3).ToLower
            Case "xta"
            Case Else : Exit Sub
        End Select
        '
        Select Case qNme
            ' Each control name maps to one sheet on one form, and qKnd is passed unchanged to
            ' aXta_EdtCB. A name with the right prefix but not in this list does nothing.
            Case "XtaAaf1" : Call SheetHelper.aXta_EdtCB(ScreenRouter.FormatForm.GeneralSheet, qKnd)
            Case "XtaAaf2" : Call SheetHelper.aXta_EdtCB(ScreenRouter.FormatForm.DetailSheet, qKnd)
            Case "XtaAao1" : Call SheetHelper.aXta_EdtCB(ScreenRouter.CoverForm.CustomerSheet, qKnd)
            Case "XtaAao2" : Call SheetHelper.aXta_EdtCB(ScreenRouter.CoverForm.DocumentTextSheet, qKnd)
            Case "XtaAam1" : Call SheetHelper.aXta_EdtCB(ScreenRouter.DetailForm.DataSheet, qKnd)
            Case "XtaAar1" : Call SheetHelper.aXta_EdtCB(ScreenRouter.RemarksForm.RemarksSheet, qKnd)
        End Select
    End Sub
#End Region

#Region "フォルダを開く"
    '===============================================================================
    '   機能        ：フォルダを開く
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub OpenProgramFolderInExplorer()
        Dim qExe As String = ""      'エクスプローラ
        '
        '-----------------------------------------------
        'Windowsフォルダで管理
        '実行ファイルを選択した上で開く
        '-----------------------------------------------
        MessageDialogs.q0Msg = "「Windows」でファイル管理するために、" _
            & "『見積番』を終了して" _
            & "『見積番』フォルダを開きます。" & vbCrLf & vbCrLf _
            & "（『見積番』を終了しますが）よろしいですか？"
        MessageDialogs.q0Ttl = "■ 『見積番』フォルダを開く ■"
        ' Only a return value of 1 continues; otherwise Explorer is not started and the form stays
        ' open.
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
        '
        qExe = MessageDialogs.q_AppPth(True) + "mib6.exe"
        ' Explorer's "/select," switch opens the containing folder with the named file
        ' highlighted.
        Call System.Diagnostics.Process.Start("EXPLORER.EXE", "/select, " & qExe)
        ' StartForm is closed only after Explorer has been launched, so the folder opens even
        ' though the program is shutting down.
        Call ScreenRouter.StartForm.Close()
    End Sub

    '===============================================================================
    '   機能        ：Mib6フォルダを開く
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub OpenInstallFolder()
        Dim qExe As String = ""      'エクスプローラ
        '
        '-----------------------------------------------
        'Windowsフォルダで管理
        '追加ファイルなど
        '-----------------------------------------------
        MessageDialogs.q0Msg = "「Windows」でファイル管理するために、" _
            & "『見積番』を終了して" _
            & "『見積番』フォルダを開きます。" & vbCrLf & vbCrLf _
            & "（『見積番』を終了しますが）よろしいですか？"
        MessageDialogs.q0Ttl = "■ 『見積番』フォルダを開く ■"
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
        '
        qExe = MessageDialogs.q_AppPth(False)
        ' The "/e," switch opens the folder in Explorer's tree view rather than selecting a file.
        Call System.Diagnostics.Process.Start("EXPLORER.EXE", "/e, " & qExe)
        Call ScreenRouter.StartForm.Close()
    End Sub

    '===============================================================================
    '   機能        ：ネットワークのフォルダを開く
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub OpenNetworkFolder()
        MessageDialogs.q0Msg = "「Windows」でファイル管理するために、" _
            & "『見積番』を終了してネットワークフォルダを開きます。" & vbCrLf & vbCrLf _
            & "（『見積番』を終了しますが）よろしいですか？"
        MessageDialogs.q0Ttl = "■ ネットワークフォルダを開く ■"
        If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
        '
        Call System.Diagnostics.Process.Start("EXPLORER.EXE", "/e, " & o1App.DbNotice)
        Call ScreenRouter.StartForm.Close()
    End Sub
#End Region

#Region "検索"
    '===============================================================================
    '   機能        ：検索
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub FindText(ByVal bDia As Boolean)
        Dim bFnd As Boolean = False
        '
        Find.IsEntered = False
        Find.Kind = AppStartup.AaaKind
        '
        If Find.FindText1 = "" Then bDia = True
        If bDia = True Then
            Call ScreenRouter.ShowScreen("fnd1", "")
            If Find.IsEntered = False Then Exit Sub
        End If
        '
        Select Case AppStartup.AaaKind
            Case "aas" : bFnd = FindInAasSheet()   '会社情報
            Case "aam" : bFnd = FindInAamSheet()   '商品マスタ
            Case "aar" : bFnd = FindInAarSheet()   '備考マスタ
        End Select
        '
        If bFnd = False Then
            MessageDialogs.q0Msg = "検索文字列が見つかりません。"
            MessageDialogs.q0Ttl = "■ 検索不合致 ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
        End If
    End Sub
#End Region

#Region "フォスタイル"
    '===============================================================================
    '   機能        ：Form共通スタイル
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub ApplyFormStyle(ByVal oFrm As System.Windows.Forms.Form, ByVal oXpn As GcContainer, ByVal bSizAdj As Boolean, _
                           ByVal qFrmTtl As String)
        Dim qPfx As String = ""
        Dim oCol As Color = Nothing
        '
        If AppStartup.CustomerName <> "" Then qPfx = " 【" & AppStartup.CustomerName & "様仕様】"
        ' With a customer name the title reads app name, then " 【name様仕様】", then "－「title」";
        ' without one the middle part is left out.
        oFrm.Text = o1App.qAppNme & qPfx & _
                "－「" & qFrmTtl & "」"
        '
        With oXpn
            ' The form is sized from the container plus a fixed margin: an 800 by 600 container
            ' gives an 806 by 630 form. Callers pass False to keep the form's own size.
            If bSizAdj = True Then
                oFrm.Width = .Width + 6
                oFrm.Height = .Height + 30
            End If
            ' Docking is set after the optional resize, so the container fills whatever size the
            ' form ends up with.
            .Dock = System.Windows.Forms.DockStyle.Fill
            '背景色
            If TryGetBackupColor(oCol) Then
                .GradientEffect = Nothing
                .BackColor = oCol
            End If
        End With
    End Sub
#End Region

#Region "ヘルプ"
    '===============================================================================
    '   機能        ：ヘルプ表示
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub ShowHelpTopic(ByVal oFrm As System.Windows.Forms.Form, ByVal qKnd As String)
        Dim qHlp As String = ""
        '
        Select Case qKnd
            Case "aaf1" : qHlp = "mib6aaf.html"
            Case "aam1" : qHlp = "mib6aam.html"
            Case "aao1" : qHlp = "mib6aao.html"
            Case "aar1" : qHlp = "mib6aar.html"
            Case "aas1" : qHlp = "mib6aas.html"
            Case "amx1" : qHlp = "mib6amx.html"
            Case "bil1" : qHlp = "mib6bil.html"
            Case "dio1" : qHlp = "mib6dio.html"
            Case "flx1" : qHlp = "mib6flx.html"
            Case "fnd1" : qHlp = "mib6fnd.html"
            Case "fst2" : qHlp = "mib6fst.html"
            Case "fst4" : qHlp = "mib6dki.html"
            Case "fst5" : qHlp = "mib6dko.html"
            Case "grj1" : qHlp = "mib6grj.html"
            Case "hed1" : qHlp = "mib6hed.html"
            Case "ini1" : qHlp = "mib6ini.html"
            Case "mas1" : qHlp = "mib6mas.html"
            Case "mlx1" : qHlp = "mib6mlx.html"
            Case "pra1" : qHlp = "mib6pra.html"
            Case "prs1" : qHlp = "mib6prs.html"
            Case "prv1" : qHlp = "mib6prv.html"
            Case "pwd1" : qHlp = "mib6pwd.html"
            Case "rmx1" : qHlp = "mib6rmx.html"
            Case "smp1" : qHlp = "mib6smp.html"
            Case "srt1" : qHlp = "mib6srt.html"
            Case "tnk1" : qHlp = "mib6tnk.html"
            Case Else : Exit Sub
        End Select
        '
        Call System.Windows.Forms.Help.ShowHelp(oFrm, "mib6.chm", System.Windows.Forms.HelpNavigator.Topic, qHlp)
    End Sub
#End Region

#Region "その他"
    '===============================================================================
    '   機能：ファイル入力．インデックスエリア初期化
    '===============================================================================
    Public Sub ResetDialog()
        ' Kind 0 and a row range of 1 to 1 are neutral defaults that callers such as
        ' RunFileTransfer overwrite before showing the dialog.
        With DialogData
            .IsEntered = False
            .Kind = 0
            .nRowStt = 1
            .nRowEnd = 1
        End With
    End Sub

    '===============================================================================
    '   機能：選択印刷．インデックスエリア初期化
    '===============================================================================
    Public Sub ResetSelection()
        ' All selection fields return to empty or zero and bAll to False, so nothing from an
        ' earlier selection carries over.
        With Selection
            .IsEntered = False
            .Kind = ""
            .Selection = 0
            .SelectionText = ""
            .bAll = False
            .nSelS = 0
            .ClipText = ""
        End With
    End Sub

    '===============================================================================
    '   機能：印刷．インデックスエリア初期化
    '===============================================================================
    Public Sub ResetPrint()
        With PrintComposer.Settings
            .IsExecuted = False    '実行区分
            .nKndFlw = 0      '書類流れ区分
            .nKndDoc = 0     '書類種類
            .StartPage = 0         'スタート行
            ' An end value of 99999 acts as an open upper bound, so the whole range is used unless
            ' a caller narrows it; CopyCount starts at 1.
            .nEnd = 99999      'エンド行
            .CopyCount = 1       '複写サイズ
            .qClp = ""
        End With
    End Sub

#End Region

#Region "メーラ起動"
    '===============================================================================
    '   機能        メーラ起動
    '   戻り値      ：
    '   備考        ：
    '===============================================================================
    Public Sub SendMail()
        Dim nCtl As Integer = 0
        Dim qMal As String = ""
        Dim qAdr As String = ""
        '
        With ScreenRouter.CoverForm
            ' The address is read from position 1, 10 of the customer sheet; ConfigureMaster also
            ' maps row 10 of this screen to the mail address.
            qAdr = SheetHelper.qXta_Get(.CustomerSheet, 1, 10, 1, False)
        End With
        '
        Select Case qAdr
            Case ""
                MessageDialogs.q0Msg = "メールアドレスが入力されていません。" & vbCrLf & vbCrLf _
                            & "宛先空欄で、メーラ（メールソフト）を起動しますか？"
                MessageDialogs.q0Ttl = "■ メーラ起動 ■"
                ' An empty address still lets the mailer start, with a blank recipient, once the
                ' user confirms.
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, False) <> 1 Then Exit Sub
            Case Else
                MessageDialogs.q0Msg = "「" & qAdr & "」を宛先にして、メーラ（メールソフト）を起動します。" & vbCrLf & vbCrLf _
                            & "よろしいですか？"
                MessageDialogs.q0Ttl = "■ メーラ起動 ■"
                If MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1 Then Exit Sub
        End Select
        '
        Call My.Forms.ErrorDialogs.a_MailExe(qAdr, "", "", "", "", "")
    End Sub
#End Region

#Region "新マスタ"
    '===============================================================================
    '   機能        ：マスタ
    '   戻り値      ：
    '   備考        ：登録・絞込・編集
    '===============================================================================
    Public Sub ConfigureMaster(ByVal qKnd As String, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nTab As Integer, _
                        ByVal qPrp As String, ByVal qReg As String)
        Dim nLin As Integer = 0     '行数
        '
        With BillingLoader.Master
            ' Every Master field is reset before a kind is chosen, so nothing from the previous
            ' master call remains.
            .nKnd = 0     'データ種類
            .nCtg = 0     'マスタ区分
            .nRowS = 0   'スタート行数
            .qClpAll = ""    '全データ
            ' ReDim without Preserve discards the old contents and sizes the array to an upper
            ' bound of nMasDivS + 1.
            ReDim .qClpDivA(o1Max.nMasDivS + 1)
            ' Price is assigned to itself, so the mode set by the caller (2 register, 3 edit,
            ' anything else recall) survives the reset and decides the dispatch at the end.
            .Price = .Price   '登録/編集
            .Header = ""      'ヘッダー文字
            ' IME starts enabled and the input length starts at 60; some rows below change them,
            ' such as mail and URL (IME off) and memo rows (length 100).
            .ImeEnabled = True    'IME自動変換 T=入り
            .nLen = 60      '入力文字数
            .bEnt = False   'Enter区分（手動で連番を貼り付けている）
            .qSel = ""
            .ZSelStart = 0    '全セル選択開始行 0=通常処理
        End With
        '
        Select Case qKnd
            Case "aaf1"
                '初期設定
                Select Case nRow
                    ' On the aaf1 screen, rows 1 to 4 map to the consecutive kinds 1000 to 1003.
                    Case 1
                        BillingLoader.Master.nKnd = 1000
                        BillingLoader.Master.Header = "書類案件名"

                    Case 2
                        BillingLoader.Master.nKnd = 1001
                        BillingLoader.Master.Header = "書類覚書１"

                    Case 3
                        BillingLoader.Master.nKnd = 1002
                        BillingLoader.Master.Header = "書類覚書２"

                    Case 4
                        BillingLoader.Master.nKnd = 1003
                        BillingLoader.Master.Header = "合計請求書ＩＤ"
                End Select

            Case "aao1"
                '見積入力
                Select Case nRow
                    ' The aao1 kind codes are not consecutive (2001, 2003 to 2006, 2008 to 2010,
                    ' 2012, 2014, 2015, 2017). Number, postal-code and phone rows take their IME
                    ' setting from BillingLoader.Header flags.
                    Case 1
                        BillingLoader.Master.nKnd = 2001
                        BillingLoader.Master.Header = "No."
                        BillingLoader.Master.ImeEnabled = BillingLoader.Header.bAaoNbrIme
                    Case 2
                        BillingLoader.Master.nKnd = 2003
                        BillingLoader.Master.Header = "郵便番号"
                        BillingLoader.Master.ImeEnabled = BillingLoader.Header.bAaoZipIme
                    Case 3
                        BillingLoader.Master.nKnd = 2004
                        BillingLoader.Master.Header = "住所１"
                    Case 4
                        BillingLoader.Master.nKnd = 2005
                        BillingLoader.Master.Header = "住所２"
                    Case 5
                        BillingLoader.Master.nKnd = 2006
                        BillingLoader.Master.Header = "住所３"
                    Case 6
                        BillingLoader.Master.nKnd = 2008
                        BillingLoader.Master.Header = "名前１"
                    Case 7
                        BillingLoader.Master.nKnd = 2009
                        BillingLoader.Master.Header = "名前２"
                    Case 8
                        BillingLoader.Master.nKnd = 2010
                        BillingLoader.Master.Header = "名前３"
                    Case 9
                        BillingLoader.Master.nKnd = 2012
                        BillingLoader.Master.Header = "電話番号"
                        BillingLoader.Master.ImeEnabled = BillingLoader.Header.bAaoTelIme
                    Case 10
                        BillingLoader.Master.nKnd = 2014
                        BillingLoader.Master.Header = "メールアドレス"
                        BillingLoader.Master.ImeEnabled = False
                    Case 11
                        BillingLoader.Master.nKnd = 2015
                        BillingLoader.Master.Header = "ＵＲＬ"
                        BillingLoader.Master.ImeEnabled = False
                    Case 12
                        BillingLoader.Master.nKnd = 2017
                        BillingLoader.Master.Header = "表書入力覚書"
                End Select

                ' Column 6, rows 6 to 8, replaces the name kinds set above with the customer
                ' master kind 2000.
                If nCol = 6 Then
                    Select Case nRow
                        Case 6, 7, 8   '顧客マスタボタン
                            BillingLoader.Master.nKnd = 2000
                            BillingLoader.Master.Header = "顧客マスタ"
                    End Select
                End If

            Case "aao2", "bun1"
                '見積入力
                Select Case nTab
                    ' Tabs 1 to 9 set a base kind of 2110 + 10 × (tab − 1) with the matching
                    ' document header.
                    Case 1
                        BillingLoader.Master.nKnd = 2110
                        BillingLoader.Master.Header = "見積書印刷書類"
                    Case 2
                        BillingLoader.Master.nKnd = 2120
                        BillingLoader.Master.Header = "注文請書印刷書類"
                    Case 3
                        BillingLoader.Master.nKnd = 2130
                        BillingLoader.Master.Header = "納品書印刷書類"
                    Case 4
                        BillingLoader.Master.nKnd = 2140
                        BillingLoader.Master.Header = "請求書印刷書類"
                    Case 5
                        BillingLoader.Master.nKnd = 2150
                        BillingLoader.Master.Header = "領収書印刷書類"
                    Case 6
                        BillingLoader.Master.nKnd = 2160
                        BillingLoader.Master.Header = "注文書印刷書類"
                    Case 7
                        BillingLoader.Master.nKnd = 2170
                        BillingLoader.Master.Header = "受領書印刷書類"
                    Case 8
                        BillingLoader.Master.nKnd = 2180
                        BillingLoader.Master.Header = "検収書印刷書類"
                    Case 9
                        BillingLoader.Master.nKnd = 2190
                        BillingLoader.Master.Header = "その他印刷書類"
                End Select
                '
                Select Case nRow
                    Case 2
                        BillingLoader.Master.nKnd = BillingLoader.Master.nKnd + 0
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "名"
                    Case 3 To 10
                        BillingLoader.Master.nKnd = BillingLoader.Master.nKnd + (nRow - 2)
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "文" & StrConv((nRow - 2).ToString, VbStrConv.Wide)
                    Case Else
                        BillingLoader.Master.nKnd = 0
                End Select

            ' The total invoice uses a fixed base kind of 2240 and the same row rule as the
            ' document tabs: row 4 gives 2242.
            Case "bil1"
                '合計請求書
                BillingLoader.Master.nKnd = 2240
                BillingLoader.Master.Header = "合計請求書印刷書類"
                '
                Select Case nRow
                    Case 2
                        BillingLoader.Master.nKnd = BillingLoader.Master.nKnd + 0
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "名"
                    Case 3 To 10
                        BillingLoader.Master.nKnd = BillingLoader.Master.nKnd + (nRow - 2)
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "文" & StrConv((nRow - 2).ToString, VbStrConv.Wide)
                    Case Else
                        BillingLoader.Master.nKnd = 0
                End Select

            Case "aam1"
                '商品マスタ
                BillingLoader.Master.Header = "商品マスタ－"
                '
                Select Case qPrp
                    Case AppStartup.AamPropTexts(2)   '【商品マスタ(値引区分）】
                        BillingLoader.Master.nKnd = 3002
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "値引行"
                    Case AppStartup.AamPropTexts(3)   '【商品マスタ(小計区分）】
                        BillingLoader.Master.nKnd = 3003
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "小計行"
                    Case AppStartup.AamPropTexts(4)   '【商品マスタ(中計区分）】
                        BillingLoader.Master.nKnd = 3004
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "中計行"
                    Case AppStartup.AamPropTexts(5)   '【商品マスタ(大計区分）】
                        BillingLoader.Master.nKnd = 3005
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "大計行"
                    Case AppStartup.AamPropTexts(6)   '【商品マスタ(メモ区分）】
                        BillingLoader.Master.nKnd = 3006
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "メモ行"
                        BillingLoader.Master.nLen = 100   '入力文字数
                    Case AppStartup.AamPropTexts(8)   '【商品マスタ(雑費区分）】
                        BillingLoader.Master.nKnd = 3008
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "雑費行"
                    Case AppStartup.AamPropTexts(9)   '【商品マスタ(相殺区分）】
                        BillingLoader.Master.nKnd = 3009
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "相殺行"
                    Case Else
                        BillingLoader.Master.nKnd = 3001
                        BillingLoader.Master.Header = BillingLoader.Master.Header & "通常行"
                End Select

            Case "aar1"
                '備考マスタ
                nLin = nRow Mod o1Max.nAarOneRowS
                Select Case nLin
                    Case 0
                        BillingLoader.Master.nKnd = 4000 + o1Max.nAarOneRowS
                        nLin = o1Max.nAarOneRowS
                    Case Else
                        BillingLoader.Master.nKnd = 4000 + nLin
                End Select
                '
                BillingLoader.Master.Header = "備考" & StrConv(nLin.ToString, VbStrConv.Wide) & "行目"
        End Select
        '
        If BillingLoader.Master.nKnd = 0 Then
            MessageDialogs.q0Msg = "ここではマスタ機能を使用できません。"
            MessageDialogs.q0Ttl = "■ マスタ ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
            Exit Sub
        End If
        '
        Select Case BillingLoader.Master.Price
            Case 2
                Call aZzc_MasReg(qReg)  '登録
            Case 3
                Call EditMaster()      'マスタ編集
            Case Else
                Call CallMaster()      '呼び出し
        End Select
    End Sub

#End Region

End Module
