' Holds the invoicing program's detail-sheet and document-file operations: summing detail rows
' into a profit and rate text, converting a postal code to an address or back from a dictionary
' file, clearing, copying, cutting or deleting chosen detail rows, and creating, copying, moving
' or deleting document files in groups. The operations talk to the user through the shared
' MessageDialogs fields q0Msg and q0Ttl, and get back choices through shared fields such as n0Lnk,
' n0LnkA and Selection, which a shown screen fills. File work goes through BillingLoader, and the
' document list on ScreenRouter.ListForm is then updated to match. The long operations show a wait
' message with aZzc_Msg(True) and hide it on every exit path with aZzc_Msg(False).
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports VB = Microsoft.VisualBasic
Imports c1.win.c1report

Partial Module AppConfig


	''' <summary>
	''' Walks the detail rows in order and keeps running sales, cost and profit totals. It then
	''' writes "profit／rate" into qRetAra, formatted with the amount and quantity digit settings. If
	''' anything in the rate step throws, qRetAra keeps the value the caller passed in.
	''' </summary>
	Public Sub BuildTotalsSummary(ByRef qRetAra As String)

		Dim bOk As Boolean = True

		Dim bDiscountTax As Boolean = False
		Dim bTax As Boolean = False

		Dim nRate As Decimal
		Dim nProfitTotal As Decimal
		Dim nCostTotal As Decimal
		Dim nSalesTotal As Decimal

		Dim nRowCount As Integer = 0
		Dim nRow As Integer = 0

		nRate = 0
		nProfitTotal = 0
		nCostTotal = 0
		nSalesTotal = 0

		'--------------------------------------------------------------------------------
		'	処理の初期設定をする
		'--------------------------------------------------------------------------------
		'---------------------------------------------------------------------
		With ScreenRouter.FormatForm
			'** 消費税計算、値引き消費税計算の有無をセットする
			bTax = SheetHelper.bXta_Get(.GeneralSheet, 1, 16)
			' Row 1, columns 16 and 17 of GeneralSheet hold the two flags. They decide only
			' whether item rows (code 2) add their cost and profit cells.
			bDiscountTax = SheetHelper.bXta_Get(.GeneralSheet, 1, 17)
		End With

		'--------------------------------------------------------------------------------
		nRowCount = nZzc_AamRowS(False)									' 明細行数の取得

		'--------------------------------------------------------------------------------
		With ScreenRouter.DetailForm
			.DataSheet.KeyAction(KeyAction.Up)

			For nRow = 1 To nRowCount
				' Each row's code picks what it adds. Basic rows add all three totals, item rows
				' add sales plus the flagged columns, subtotal rows add sales only, and blank rows
				' reset. Rows with any other code are ignored.
				Select Case MapPropertyCode(nRow)
					Case 1			' 基本行
						Try
							With .DataSheet
								' Position takes column then row, and sheet rows are zero-based,
								' so detail row nRow sits at nRow - 1.
								.CellPosition = New Position(7, nRow - 1)
								' If j_Cchg or a cell read throws part-way through a row, the
								' Catch drops only the rest of that row. Amounts already added
								' from the row stay in the totals.
								nSalesTotal = nSalesTotal + MessageDialogs.j_Cchg(.CellText)

								.CellPosition = New Position(16, nRow - 1)
								nCostTotal = nCostTotal + MessageDialogs.j_Cchg(.CellText)

								.CellPosition = New Position(18, nRow - 1)
								nProfitTotal = nProfitTotal + MessageDialogs.j_Cchg(.CellText)
							End With
						Catch ex As Exception
						End Try

					' Sales are always added for an item row. Cost (column 16) is added only when
					' bTax is on, and profit (column 18) only when bDiscountTax is on.
					Case 2			' 項目行
						Try
							With .DataSheet
								.CellPosition = New Position(7, nRow - 1)
								nSalesTotal = nSalesTotal + MessageDialogs.j_Cchg(.CellText)

								If bTax = True Then
									.CellPosition = New Position(16, nRow - 1)
									nCostTotal = nCostTotal + MessageDialogs.j_Cchg(.CellText)
								End If

								If bDiscountTax = True Then
									.CellPosition = New Position(18, nRow - 1)
									nProfitTotal = nProfitTotal + MessageDialogs.j_Cchg(.CellText)
								End If

							End With
						Catch ex As Exception
						End Try

					Case 8			' 小計行
						Try
							With .DataSheet
								.CellPosition = New Position(7, nRow - 1)
								nSalesTotal = nSalesTotal + MessageDialogs.j_Cchg(.CellText)
							End With
						Catch ex As Exception
						End Try

					' A blank row sets all three totals to zero, so only rows after the last blank
					' row reach the result. For rows 1–3 basic, 4 blank and 5 basic, only row 5 is
					' counted.
					Case 9			' 空白行
						nSalesTotal = 0									'** 割合がらみ
						nCostTotal = 0
						nProfitTotal = 0

				End Select
			Next nRow
		End With
		'---------------------------------------------------------------------
		'***************************************
		' 割合の計算をする
		'***************************************
		Try
			' If the sales total is zero, the Decimal division throws DivideByZeroException. The
			' Catch then skips the formatting line, so qRetAra is left unchanged.
			Select Case BillingLoader.Local.AraRateEnabled
				Case False		' ＳＴ売上
					' Sales-based rate: sales 10,000 with cost 7,000 gives ((10000 − 7000) /
					' 10000) × 100 = 30.
					nRate = ((nSalesTotal - nCostTotal) / nSalesTotal) * 100

				Case bOk		' ＳＴ粗利
					' Profit-based rate: profit 3,000 on sales 10,000 gives 30. bOk is always True
					' here, so this branch is the True case of AraRateEnabled.
					nRate = ((nProfitTotal / nSalesTotal) * 100)

			End Select

			'***************************************
			qRetAra = MessageDialogs.q_NumFmt(True, True, AppStartup.KetaAmount, 0, nProfitTotal) & "／" & MessageDialogs.q_NumFmt(True, True, AppStartup.KetaQuantity, 2, nRate)
		Catch ex As Exception
		End Try
		'--------------------------------------------------------------------------------

	End Sub

	''' <summary>
	''' Reads the source field from row 1 of CoverForm.CustomerSheet and asks the user to confirm.
	''' It then looks the key up in the newest postal dictionary file and writes the match into the
	''' other field. When there are several matches, the user picks one first. AppStartup.Changed is
	''' set only when a value was written; every early exit leaves it alone.
	''' </summary>
	Public Sub aZzc_ZipAdr(ByVal nKnd As Integer)

		'************************************************************************************************
		'	機能：郵便番号住所変換

		'	引数：nKnd		＝ 変換する項目区分（1:郵便番号、2:住所）
		'	返値：なし

		'	備考：起動されたフォームのコントロールフォーカスを、そのままに処理します。
		'************************************************************************************************
		Dim bFound As Boolean = False
		Dim nHit As Integer = 0
		Dim nErrNo As Integer = 0
		Dim nSrcCol As Integer = 0
		Dim nDstCol As Integer = 0

		Dim nIdx As Integer = 0
		Dim sSrcName As String = ""
		Dim sDstName As String = ""
		Dim sFile As String = ""
		Dim sErrMsg As String = ""
		Dim sBase As String = ""
		Dim sKey As String = ""

		' File numbers are searched from nChoMax down to nChoMin, so the highest-numbered
		' dictionary file that exists is used.
		Const nChoMaxZip As Integer = 99
		Const nChoMinZip As Integer = 21
		Const nChoMax As Integer = nChoMaxZip
		Const nChoMin As Integer = nChoMinZip

		'--------------------------------------------------------------------------------
		Select Case nKnd
			' Kind 2 reads column 3 and writes column 2. Every other kind value reads column 2 and
			' writes column 3.
			Case 2
				nSrcCol = 3
				nDstCol = 2

				sSrcName = "住所"
				sDstName = "郵便番号"

			Case Else
				nSrcCol = 2
				nDstCol = 3

				sSrcName = "郵便番号"
				sDstName = "住所"
		End Select

		'--------------------------------------------------------------------------------
		'	郵便番号データファイル名をつくる
		'--------------------------------------------------------------------------------
		sBase = MessageDialogs.q_AppPth(True) & "zip"
		' Builds names such as zip99.mde, then zip98.mde, and so on, under the application path.
		' It stops at the first one b_Dir1 reports as found. If none is found, the loop ends after
		' zip21.mde with bFound still False.
		nIdx = nChoMax
		Do
			sFile = sBase & nIdx.ToString & ".mde"
			If (MessageDialogs.b_Dir1(sFile, bFound, 0, "") = True) Then

				' 当ロジック：ファイルが存在するかチェックする
				If bFound = True Then Exit Do
			End If
			nIdx = nIdx - 1
		Loop While nIdx >= nChoMin

		'--------------------------------------------------------------------------------
		'	ファイルが存在しない
		'--------------------------------------------------------------------------------
		If bFound = False Then											'** ファイル非存在
			' No dictionary file was found, so the feature reports this and quits.
			MessageDialogs.q0Msg = "郵便番号辞書ファイルがないか、エラーのため、同機能を利用できません。"
			MessageDialogs.q0Ttl = "■ 郵便番号住所変換機能 ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
			Exit Sub
		End If

		'--------------------------------------------------------------------------------
		'	カーソル行にある郵便番号や住所のデータを取得する
		'--------------------------------------------------------------------------------
		With ScreenRouter.CoverForm												' (DBLクリック該当入力行)
			' An empty key (after trimming) shows a message and moves the cursor back to the
			' source cell, so the user can type it.
			sKey = SheetHelper.qXta_Get(.CustomerSheet, 1, nSrcCol, 1, False)

			sKey = sKey.Trim
			If sKey = "" Then
				MessageDialogs.q0Msg = sSrcName & "がありません。"
				MessageDialogs.q0Ttl = "■ 郵便番号住所変換機能 ■"

				MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
				SheetHelper.aXta_Mve(.CustomerSheet, 1, nSrcCol)
				Exit Sub
			End If
		End With


		'***********************************************************
		' 郵便番号選択ファイルをセットする
		'***********************************************************
		MessageDialogs.q0Msg = sSrcName & "（" & sKey & "）より" & sDstName & "を変換します。" & vbCrLf & vbCrLf & _
					  "よろしいですか？"

		MessageDialogs.q0Ttl = "■ 郵便番号住所変換機能 ■"
		' Only answer 1 from the confirmation dialog goes ahead. Any other answer ends with
		' nothing changed.
		If (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1) Then
			Exit Sub
		End If

		'***********************************************************
		'	郵便番号データファイルから該当データを取得する
		'***********************************************************
		Do
			' Retries the lookup for as long as it fails and b_ErrRetry returns True. The loop
			' leaves only on success or when the user declines to retry. On success, nHit holds
			' the match count and q0LnkA holds the matches from index 1.
			bFound = AccessDb.bMdb_ZipAdr(nKnd, BillingLoader.Local.bChkZipPrf, BillingLoader.Local.bChkZipWid, sFile, sKey, "：", nHit, MessageDialogs.q0LnkA, nErrNo, sErrMsg)
			If bFound = True Then
				Exit Do
			Else

				' ファイルエラー時の処理をする
				If My.Forms.ErrorDialogs.b_ErrRetry(nErrNo, "ファイルエラー", sErrMsg) = False Then
					Exit Sub
				End If
			End If
		Loop

		' Zero matches shows a message. One match is written directly. Two or more matches are
		' sent to the selection screen.
		Select Case nHit
			Case 0								'** 適合ファイルなし
				MessageDialogs.q0Msg = sSrcName & "に合う" & sDstName & "が見つかりませんでした。"
				MessageDialogs.q0Ttl = "■ 郵便番号住所変換機能 ■"

				MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
				Exit Sub

			Case 1								'** 適合ファイル１件
				With ScreenRouter.CoverForm
					Select Case nKnd
						Case 2
							' When writing a postal code, the match is passed through q_StrLft
							' with 8 and 0. The address direction writes the whole match.
							SheetHelper.aXta_SetTxt(.CustomerSheet, 1, nDstCol, MessageDialogs.q_StrLft(MessageDialogs.q0LnkA(1), 8, 0), 1)
						Case Else
							SheetHelper.aXta_SetTxt(.CustomerSheet, 1, nDstCol, MessageDialogs.q0LnkA(1), 1)
					End Select
				End With

			Case Else								'** 適合ファイル複数件
				' The matches are joined one per line into Selection.ClipText, and the "sel1"
				' screen is shown with Selection.Kind set to "zip".
				ResetSelection()

				Selection.Kind = "zip"
				Selection.nSelS = nHit

				For nIdx = 1 To nHit
					Selection.ClipText = Selection.ClipText & MessageDialogs.q0LnkA(nIdx) & vbCrLf
				Next nIdx
				ScreenRouter.ShowScreen("sel1", "")
				' A cancelled selection exits before anything is written and before the changed
				' flag is set.
				If Selection.IsEntered = False Then
					Exit Sub
				End If

				With ScreenRouter.CoverForm
					Select Case nKnd
						Case 2
							SheetHelper.aXta_SetTxt(.CustomerSheet, 1, nDstCol, MessageDialogs.q_StrLft(Selection.SelectionText, 8, 0), 1)
						Case Else
							SheetHelper.aXta_SetTxt(.CustomerSheet, 1, nDstCol, Selection.SelectionText, 1)
					End Select
				End With
		End Select
		'--------------------------------------------------------------------------------
		AppStartup.Changed = True										'** フロー等変更有

	End Sub

	''' <summary>
	''' Checks whether group nGrp can take nPls more documents. For the current group it counts the
	''' live list rows; for other groups it reads the count through ReadData. It returns False only
	''' when that read fails. bRetOk reports whether the group has room.
	''' </summary>
	Public Function bZzc_AasRowPls(ByVal nGrp As Integer, ByVal nPls As Integer, ByRef bRetOk As Boolean) As Boolean

		Dim bResult As Boolean = False
		Dim nRows As Integer = 0
		Dim nTotal As Integer = 0
		'--------------------------------------------------------------------------------
		Select Case nGrp
			Case o1App.nGrpNow
				nRows = ScreenRouter.ListForm.DataSheet.MaxRows
			Case Else
				If (BillingLoader.ReadData("aas", nGrp, False, nRows, "") = False) Then GoTo AstEnd
		End Select

		'===================================
		nTotal = nRows + nPls
		' Room means the total stays at or below the limit. With 99 rows and nPls 1 against a
		' limit of 100, the total is 100, which is not over, so bRetOk is True.
		If (nTotal > o1Max.nAasRowS) Then
			bRetOk = False
		Else
			bRetOk = True
		End If

		bResult = True

AstEnd:
		Return (bResult)


	End Function

	''' <summary>
	''' Lets the user pick detail rows on the "amx1" screen in "cls" mode and passes the chosen row
	''' numbers to aZzc_AamRowCls2. It always returns True, including when there are no rows or
	''' nothing was picked.
	''' </summary>
	Public Function ClearSelectedRows() As Boolean

		Dim nRowCount As Integer = 0						'** 処理行数
		Dim nSelCount As Integer = 0						'** 処理行数
		Dim nRows() As Integer
		Dim i As Integer = 0
		'------------------------------------------------------------------------------
		nRowCount = nZzc_AamRowS(False)									' 明細行数の取得

		If (nRowCount = 0) Then
			MessageDialogs.q0Msg = "処理する明細行がありません。"
			MessageDialogs.q0Ttl = "■ 明細行非存在 ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
			GoTo ayEnd
		End If

		'------------------------------------------------------------------------------
		MessageDialogs.n0Lnk = 0

		' n0Lnk is zeroed first so that a screen closed without choosing reads as zero rows. The
		' screen sets n0Lnk to the count and puts the row numbers in n0LnkA from index 1.
		ScreenRouter.ShowScreen("amx1", "cls")																'** 処理行配列に代入
		nSelCount = MessageDialogs.n0Lnk
		If (nSelCount = 0) Then GoTo ayEnd

		aZzc_Msg(True, "しばらくお待ちください…")

		' The local array is 1-based like n0LnkA. Element 0 and the extra top element are not
		' filled.
		ReDim nRows(nSelCount + 1)
		For i = 1 To nSelCount
			nRows(i) = MessageDialogs.n0LnkA(i)
		Next i
		aZzc_AamRowCls2(nSelCount, nRows)

' Every path ends here, so the wait message is hidden even when it was never shown.
ayEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return True

	End Function

	''' <summary>
	''' Works like ClearSelectedRows with the "cpy" mode. It passes the rows to the two-argument
	''' CopySelectedRows overload and always returns True.
	''' </summary>
	Public Function CopySelectedRows() As Boolean

		Dim nRowCount As Integer = 0						'** 処理行数
		Dim nSelCount As Integer = 0						'** 処理行数
		Dim nRows() As Integer
		Dim i As Integer = 0
		'------------------------------------------------------------------------------
		nRowCount = nZzc_AamRowS(False)									' 明細行数の取得

		If (nRowCount = 0) Then
			MessageDialogs.q0Msg = "処理する明細行がありません。"
			MessageDialogs.q0Ttl = "■ 明細行非存在 ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
			GoTo ayEnd
		End If

		'------------------------------------------------------------------------------
		MessageDialogs.n0Lnk = 0

		ScreenRouter.ShowScreen("amx1", "cpy")																'** 処理行配列に代入
		nSelCount = MessageDialogs.n0Lnk
		If (nSelCount = 0) Then GoTo ayEnd

		aZzc_Msg(True, "しばらくお待ちください…")

		ReDim nRows(nSelCount + 1)
		For i = 1 To nSelCount
			nRows(i) = MessageDialogs.n0LnkA(i)
		Next i
		CopySelectedRows(nSelCount, nRows)

		' The completion message appears only when the DialogFinished setting is on.
		If (BillingLoader.Local.DialogFinished = True) Then
			MessageDialogs.q0Msg = "明細行を選択分（" & VB.Format(nSelCount, "###,###,##0") & "行）、行クリップボードにコピーしました。"
			MessageDialogs.q0Ttl = "■ 複数明細行コピー ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(1, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
		End If

ayEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return True

	End Function

	''' <summary>
	''' Works like ClearSelectedRows with the "cut" mode and passes the chosen rows to
	''' aZzc_AamRowCut2. It always returns True.
	''' </summary>
	Public Function CutSelectedRows() As Boolean

		Dim nRowCount As Integer = 0						'** 処理行数
		Dim nSelCount As Integer = 0						'** 処理行数
		Dim nRows() As Integer
		Dim i As Integer = 0
		'------------------------------------------------------------------------------
		nRowCount = nZzc_AamRowS(False)									' 明細行数の取得

		If (nRowCount = 0) Then
			MessageDialogs.q0Msg = "処理する明細行がありません。"
			MessageDialogs.q0Ttl = "■ 明細行非存在 ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
			GoTo ayEnd
		End If

		'------------------------------------------------------------------------------
		MessageDialogs.n0Lnk = 0

		ScreenRouter.ShowScreen("amx1", "cut")																'** 処理行配列に代入
		nSelCount = MessageDialogs.n0Lnk
		If (nSelCount = 0) Then GoTo ayEnd

		aZzc_Msg(True, "しばらくお待ちください…")

		ReDim nRows(nSelCount + 1)
		For i = 1 To nSelCount
			nRows(i) = MessageDialogs.n0LnkA(i)
		Next i
		aZzc_AamRowCut2(nSelCount, nRows)

ayEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return True

	End Function

	''' <summary>
	''' Works like ClearSelectedRows with the "del" mode and passes the chosen rows to
	''' aZzc_AamRowDel2. It always returns True.
	''' </summary>
	Public Function bZzc_AmxDel() As Boolean

		Dim nRowCount As Integer = 0						'** 処理行数
		Dim nSelCount As Integer = 0						'** 処理行数
		Dim nRows() As Integer
		Dim i As Integer = 0
		'------------------------------------------------------------------------------
		nRowCount = nZzc_AamRowS(False)									' 明細行数の取得

		If (nRowCount = 0) Then
			MessageDialogs.q0Msg = "処理する明細行がありません。"
			MessageDialogs.q0Ttl = "■ 明細行非存在 ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 10, True)
			GoTo ayEnd
		End If

		'------------------------------------------------------------------------------
		MessageDialogs.n0Lnk = 0

		ScreenRouter.ShowScreen("amx1", "del")																'** 処理行配列に代入
		nSelCount = MessageDialogs.n0Lnk
		If (nSelCount = 0) Then GoTo ayEnd

		aZzc_Msg(True, "しばらくお待ちください…")

		ReDim nRows(nSelCount + 1)
		For i = 1 To nSelCount
			nRows(i) = MessageDialogs.n0LnkA(i)
		Next i
		aZzc_AamRowDel2(True, nSelCount, nRows)

ayEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return True

	End Function

	''' <summary>
	''' Returns True when it is fine to leave the current document. That is the case when nothing
	''' changed, when the user saves and the save succeeds, or when the user chooses not to save.
	''' Changed is then cleared. Cancel or a failed save returns False and leaves Changed as it was.
	''' </summary>
	Public Function ConfirmDiscardChanges() As Boolean

		Dim bResult As Boolean = False

		'-------------
		ScreenRouter.StartForm.LeftExpandPanel.Focus()

		'-------------
		Select Case AppStartup.Changed

			Case True

				MessageDialogs.q0Msg = "現在編集した書類のデータが保存されていません。" & vbCrLf & vbCrLf & _
								"保存しますか？"
				MessageDialogs.q0Ttl = "■ 保存 ■"

				' Answer 1 saves, answer 2 discards the edits, and any other answer, such as
				' cancel, stops the caller's action.
				Select Case MessageDialogs.n_MsgBox(-2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)

					Case 1					'** はい

						aZzc_Msg(True, "しばらくお待ちください…")

						' A failed save jumps past the flag reset, so the document still counts as
						' unsaved.
						If (BillingLoader.SaveFile("aax", "") = False) Then
							GoTo zstEnd
						End If

					Case 2					'** いいえ

					Case Else				'** キャンセル

						GoTo zstEnd

				End Select
		End Select

		AppStartup.Changed = False
		bResult = True

zstEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return (bResult)

	End Function

	''' <summary>
	''' Returns True only when o1App.nDkoUse is not below the value n_Dte("now") gives for today and
	''' not above the fixed upper bound in the second Case.
	''' </summary>
	Public Function IsDkoUsable() As Boolean

		Dim bResult As Boolean = False
		Dim nToday As Integer = 0
		'------------------------------------------
		nToday = MessageDialogs.n_Dte("now")
		' The first two Cases are empty on purpose. A value that matches either one leaves bResult
		' False.
		Select Case o1App.nDkoUse
			Case Is < nToday
			Case Is > 20991231
			Case Else
				bResult = True
		End Select

		Return (bResult)

	End Function

	''' <summary>
	''' Copies the document on the list's active row into the current group or a group the user
	''' picks. bResult is True when the copy finished or the user was stopped by a message or a
	''' cancel. It is False only when the capacity read or the file operation fails.
	''' </summary>
	Public Function CopyDocumentFile() As Boolean				'***

		Dim bRoomOk As Boolean = False	'** グループ内は、正常
		Dim bResult As Boolean = False	'** 処理終了エラー？
		Dim nDstGrp As Integer = 0		'** コピー先のグループ番号
		Dim nRow As Integer = 0
		Dim nNewRow As Integer = 0
		Dim sNewFiles() As String
		Dim sDstText As String = ""	'** 作成先表現
		Dim sDstPrefix As String = ""	'** 作成先表現
		'------------------------------------------------------------------------------
		ReDim sNewFiles(2)

		' The file arrays are used from index 1. CopyOrMoveFiles gets a count of 1 and fills
		' sNewFiles(1) with the name of the new file.
		Dim sSrcFiles(2) As String

		With ScreenRouter.ListForm
			'------------------------------------------------
			nRow = .DataSheet.ActivePosition.Row + 1
			' ActivePosition.Row is zero-based, so adding 1 gives the 1-based list row used in
			' qXta_Idz and in the messages.
			sSrcFiles(1) = SheetHelper.qXta_Idz(.DataSheet, nRow)
		End With
		'------------------------------------------------------------------------------
		Select Case o1Max.nGrpS
			Case 1									'** １グループのみ
				' With a single group, the copy always goes into the current group, so only that
				' group's room is checked.
				If (bZzc_AasRowPls(o1App.nGrpNow, 1, bRoomOk) = False) Then GoTo AusEnd

				If (bRoomOk = False) Then
					MessageDialogs.q0Msg = "書類ファイルをコピーすると、最大１グループ保存数（" & VB.Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、書類ファイルをコピーできません。"
					MessageDialogs.q0Ttl = "■ 最大１グループ保存数オーバー ■"

					MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
					' Hitting the limit counts as a handled stop (True), not a failure.
					bResult = True

					GoTo AusEnd
				End If

				MessageDialogs.q0Msg = "現在の書類ファイル（" & nRow.ToString & "行目）をコピーします。" & _
								vbCrLf & vbCrLf & _
								"書類ファイルをコピーしてよろしいですか？"
				MessageDialogs.q0Ttl = "■ 書類ファイルコピー ■"

				If (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1) Then
					bResult = True		'** エラー終了

					GoTo AusEnd
				End If

				nDstGrp = o1App.nGrpNow		'** 同一指定設定

			' With several groups, the "sel1" screen in "grp" mode lets the user pick a
			' destination, starting from the current group.
			Case Else												'** 複数グループ
				ResetSelection()

				Selection.Kind = "grp"
				Selection.Selection = o1App.nGrpNow				'** 初期グループ

				ScreenRouter.ShowScreen("sel1", "")
				If (Selection.IsEntered = False) Then
					bResult = True			'** エラー終了

					GoTo AusEnd
				End If

				nDstGrp = Selection.Selection															'** 選択グループ
				' Room is checked even when the chosen group is the current one, because a copy
				' adds a document wherever it goes.
				If (bZzc_AasRowPls(nDstGrp, 1, bRoomOk) = False) Then GoTo AusEnd

				Select Case nDstGrp
					Case o1App.nGrpNow
						sDstText = "同一グループ"
						sDstPrefix = ""

					Case Else
						sDstText = "「" & AppStartup.GroupNames(nDstGrp) & "」グループ"
						sDstPrefix = sDstText & "に"
				End Select

				If (bRoomOk = False) Then
					MessageDialogs.q0Msg = sDstPrefix & "書類ファイルをコピーすると、最大１グループ保存数（" & VB.Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、書類ファイルをコピーできません。"
					MessageDialogs.q0Ttl = "■ 最大１グループ保存数オーバー ■"

					MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
					bResult = True

					GoTo AusEnd
				End If

				MessageDialogs.q0Msg = "現在の書類ファイル（" & nRow.ToString & "行目）を、" & sDstText & "にコピーします。" & _
								vbCrLf & vbCrLf & _
								"書類ファイルをコピーしてよろしいですか？"
				MessageDialogs.q0Ttl = "■ 書類ファイルコピー ■"

				If (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1) Then
					bResult = True		'** エラー終了
					GoTo AusEnd
				End If

		End Select
		'------------------------------------------------------------------------------
		aZzc_Msg(True, "しばらくお待ちください…")

		' Copies from the current group into nDstGrp. A failure returns False, and the list is
		' left as it was.
		If (BillingLoader.CopyOrMoveFiles("cpy", o1App.nGrpNow, nDstGrp, 1, sSrcFiles, sNewFiles) = False) Then
			GoTo AusEnd
		End If

		' Only a copy into the current group adds a row to the visible list. A copy into another
		' group does not change the list.
		Select Case nDstGrp
			Case o1App.nGrpNow
				'------------------------------------------------------------------------------
				With ScreenRouter.ListForm.DataSheet
					.Redraw = False
					'------------------------------------
					'	ページファイル名行を追加する
					'------------------------------------
					.MaxRows += 1
					nNewRow = .MaxRows

					' Writes the new file name across columns 3 to 23 of the appended row. Redraw
					' stays off while this happens so the sheet is repainted once.
					SheetHelper.aXta_SetClpFlx(ScreenRouter.ListForm.DataSheet, 3, nNewRow, 23, nNewRow, sNewFiles(1), 1, False)		' ページファイル名
					'------------------------------------------------------------------------------
					aZzc_NavDsp()
					.Redraw = True
				End With

		End Select
		bResult = True

AusEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return (bResult)

	End Function

	''' <summary>
	''' Deletes the document on the active list row and asks first only when bCnfDel is True. If the
	''' list is left empty, it creates an empty document. If that fails, it tells the user, closes
	''' the start form and returns False.
	''' </summary>
	Public Function bZzc_FilDel(ByVal bCnfDel As Boolean) As Boolean

		Dim bResult As Boolean = False
		Dim nDelRows() As Integer
		Dim nRow As Integer = 0
		Dim sDelFiles() As String

		'------------------------------------------------------------------------------
		ReDim nDelRows(2)
		ReDim sDelFiles(2)

		With ScreenRouter.ListForm
			'------------------------------------
			nRow = .DataSheet.ActivePosition.Row + 1
			nDelRows(1) = nRow

			sDelFiles(1) = SheetHelper.qXta_Idz(.DataSheet, nRow)
		End With

		' Declining the prompt returns True and deletes nothing.
		If (bCnfDel = True) Then
			MessageDialogs.q0Msg = "現在の書類ファイル（" & nRow.ToString & "行目）を削除します。" & _
							vbCrLf & vbCrLf & _
							"書類ファイルを削除してよろしいですか？"
			MessageDialogs.q0Ttl = "■ 書類ファイル削除 ■"

			If (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1) Then
				bResult = True
				GoTo AumEnd
			End If
		End If

		'------------------------------------------------------------------------------
		aZzc_Msg(True, "しばらくお待ちください…")

		' The file is deleted before the list row is removed. If the file deletion fails, the list
		' keeps the row.
		If (BillingLoader.CopyOrMoveFiles("del", o1App.nGrpNow, 0, 1, sDelFiles, MessageDialogs.q0DmyA) = False) Then
			GoTo AumEnd
		End If

		'------------------------------------------------------------------------------
		' 書類ファイルの削除をする
		'------------------------------------------------------------------------------
		aZzc_FilDel(1, nDelRows)
		aZzc_NavDsp()

		aZzc_Msg(False, "しばらくお待ちください…")

		'------------------------------------------------------------------------------
		If (ScreenRouter.ListForm.DataSheet.MaxRows = 0) Then
			' An empty list is refilled with a new empty document, so the group always has at
			' least one entry.
			If (CreateEmptyDocument() = False) Then
				MessageDialogs.q0Msg = "ファイルエラーのため処理できません。" & vbCrLf & vbCrLf & _
								"ファイルの安全のために、一度『見積番 6.0』を強制終了します。" & vbCrLf & vbCrLf & _
								"少し時間をおいてから、『見積番 6.0』を再起動してください。"
				MessageDialogs.q0Ttl = "■ ファイルエラー ■"

				MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
				ScreenRouter.StartForm.Close()

				GoTo AumEnd
			End If
		End If
		bResult = True

AumEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return (bResult)

	End Function

	''' <summary>
	''' Moves the document on the active list row to a group the user picks, then reloads the whole
	''' list. bResult follows the same rule as CopyDocumentFile: a handled stop is True, and a
	''' failed check, move or reload is False.
	''' </summary>
	Public Function MoveDocumentFile() As Boolean				'***

		Dim bRoomOk As Boolean = False	'** グループ内は、正常
		Dim bResult As Boolean = False	'** 処理終了エラー？
		Dim nDstGrp As Integer = 0		'** 移動先のグループ番号
		Dim nRow As Integer = 0
		Dim sNewFiles() As String
		Dim sDstText As String = ""	'** 作成先表現
		Dim sDstPrefix As String = ""	'** 作成先表現
		'------------------------------------------------------------------------------
		ReDim sNewFiles(2)

		Dim sSrcFiles(2) As String

		With ScreenRouter.ListForm
			'------------------------------------------------
			nRow = .DataSheet.ActivePosition.Row + 1
			sSrcFiles(1) = SheetHelper.qXta_Idz(.DataSheet, nRow)
		End With
		'------------------------------------------------------------------------------
		Select Case o1Max.nGrpS
			' With a single group, the move stays inside the current group. The count does not
			' change, so no room check is made.
			Case 1									'** １グループのみ
				MessageDialogs.q0Msg = "現在の書類ファイル（" & nRow.ToString & "行目）を移動します。" & _
								vbCrLf & vbCrLf & _
								"書類ファイルを移動してよろしいですか？"
				MessageDialogs.q0Ttl = "■ 書類ファイル移動 ■"

				If (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1) Then
					bResult = True		'** エラー終了

					GoTo AvsEnd
				End If

				nDstGrp = o1App.nGrpNow			'** 同一指定設定

			Case Else
				ResetSelection()

				Selection.Kind = "grp"
				Selection.Selection = o1App.nGrpNow				'** 初期グループ

				ScreenRouter.ShowScreen("sel1", "")
				If (Selection.IsEntered = False) Then
					bResult = True			'** エラー終了
					GoTo AvsEnd
				End If

				nDstGrp = Selection.Selection															'** 選択グループ

				Select Case nDstGrp
					Case o1App.nGrpNow
						sDstText = "同一グループ"
						sDstPrefix = ""

					Case Else
						sDstText = "「" & AppStartup.GroupNames(nDstGrp) & "」グループ"
						sDstPrefix = sDstText & "に"

						' Room is checked only when the destination is another group. Moving
						' within the current group leaves the count unchanged.
						If (bZzc_AasRowPls(nDstGrp, 1, bRoomOk) = False) Then GoTo AvsEnd
						If (bRoomOk = False) Then
							MessageDialogs.q0Msg = sDstPrefix & "書類ファイルを移動すると、最大１グループ保存数（" & VB.Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、書類ファイルを移動できません。"
							MessageDialogs.q0Ttl = "■ 最大１グループ保存数オーバー ■"

							MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
							bResult = True

							GoTo AvsEnd
						End If
				End Select

				MessageDialogs.q0Msg = "現在の書類ファイル（" & nRow.ToString & "行目）を、" & sDstText & "に移動します。" & _
								vbCrLf & vbCrLf & _
								"書類ファイルを移動してよろしいですか？"
				MessageDialogs.q0Ttl = "■ 書類ファイル移動 ■"

				If (MessageDialogs.n_MsgBox(2, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True) <> 1) Then
					bResult = True		'** エラー終了
					GoTo AvsEnd
				End If

		End Select

		'------------------------------------------------------------------------------
		aZzc_Msg(True, "しばらくお待ちください…")

		If (BillingLoader.CopyOrMoveFiles("mve", o1App.nGrpNow, nDstGrp, 1, sSrcFiles, sNewFiles) = False) Then
			GoTo AvsEnd
		End If

		'------------------------------------
		' 書類ファイル一覧をセットする
		'------------------------------------
		If (LoadGroupDocuments() = False) Then
			' If the list cannot be rebuilt after the move, FlowState is set to "abt" and the
			' start form is closed.
			AppStartup.FlowState = "abt"
			ScreenRouter.StartForm.Close()

			GoTo AvsEnd
		End If
		bResult = True

AvsEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return (bResult)

	End Function

	''' <summary>
	''' Creates a new document file and appends its row to the list, with the cursor on the new row.
	''' The list limit is checked first, then unsaved edits are offered for saving. A full list or a
	''' cancelled save prompt returns True with nothing created.
	''' </summary>
	Public Function bZzc_FilNew() As Boolean

		Dim bResult As Boolean = False
		Dim nNewRow As Integer = 0		'** 挿入コピー元行番号
		Dim sNewFile As String = ""		'** 挿入コピー元文字
		Dim sSrcText As String = ""		'** 指定コピー元文字

		'--------------------------------------------------------------------------------
		If (ScreenRouter.ListForm.DataSheet.MaxRows >= o1Max.nAasRowS) Then
			' MaxRows already at or above o1Max.nAasRowS means one more row would go over the
			' limit.
			MessageDialogs.q0Msg = "１グループ保存数（" & VB.Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、これ以上新規作成できません。"
			MessageDialogs.q0Ttl = "■ １グループ保存数オーバー ■"

			MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(3, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
			bResult = True
			GoTo AwsEnd

		End If

		'------------------------------------------------------------------------------
		If (ConfirmDiscardChanges() = False) Then
			' Cancelling the unsaved-changes prompt stops creation before any file is made.
			bResult = True
			GoTo AwsEnd
		End If

		'------------------------------------------------------------------------------
		aZzc_Msg(True, "しばらくお待ちください…")

		' Creates the new file with an empty sSrcText and gets its name back in sNewFile.
		If (BillingLoader.bZzf_New("aax", sSrcText, sNewFile) = False) Then
			GoTo zstEnd
		End If

		'------------------------------------
		' 新規作成書類行を挿入する
		'------------------------------------
		With ScreenRouter.ListForm.DataSheet
			.Redraw = False
			'---------------------
			.MaxRows += 1
			nNewRow = .MaxRows

			SheetHelper.aXta_SetClpFlx(ScreenRouter.ListForm.DataSheet, 3, nNewRow, 23, nNewRow, sNewFile, 1, False)		' ページファイル名
			' Moves the cursor to column 3 of the new row, so the new document becomes the active
			' one.
			SheetHelper.aXta_Mve(ScreenRouter.ListForm.DataSheet, 3, nNewRow)

			'------------------------------------------------------------------------------
			aZzc_NavDsp()
			.Redraw = True

		End With
		'------------------------------------------------------------------------------
		' フォームへデータロードする
		'------------------------------------------------------------------------------
		If (AppStartup.AaaKind <> "aas") Then
			' Loads the new document into the form through LoadDocumentList, except when
			' AppStartup.AaaKind is "aas".
			If (LoadDocumentList() = False) Then GoTo zstEnd
		End If
		bResult = True

' Both labels mark the same exit point, so every exit path hides the wait message.
zstEnd:
AwsEnd:
		aZzc_Msg(False, "しばらくお待ちください…")

		Return (bResult)

	End Function

End Module
