Imports System.Data.OleDb

Partial Module BillingLoader

	''' <summary>
	''' Inserts a new TblAax record with a freshly issued key and mostly default values, and returns
	''' in qRetClp a tab-separated row of 21 cells for the list sheet. On success qRetIdz holds the
	''' new key and True is returned; on failure nRetErr and qRetErr carry the error and False is
	''' returned.
	''' </summary>
	Private Function bZzf_NewAax(
			ByRef qRetIdz As String ,
			ByRef qRetClp As String ,
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim bRet As Boolean = False
		Dim nFig As Integer = 0
		Dim nCol As Integer = 0

		Dim qClpAaoMit As String = ""
		Dim qDteNow As String = ""
		Dim qSnt As String = ""
		Dim qFld As String = ""
		Dim qValSum As String = ""
		Dim qVal As String = ""

		' qDteNow is used three ways: as the first cell of qClpAaoMit, as two cells of qRetClp,
		' and converted by n_Dte for nDteAaoMit.
		qDteNow = MessageDialogs.q_Dte( -1, False , 11 )
		Dim TRN As OleDbTransaction = Nothing
		Dim CON As New OleDbConnection

		' The loop adds eight tabs (2 to 9), so qClpAaoMit becomes qDteNow followed by eight empty
		' cells, then a line break and Ini.qClpBun.
		For nCol = 2 To 9
			qClpAaoMit &= vbTab
		Next

		qClpAaoMit = qDteNow _
			& qClpAaoMit & vbCrLf _
			& Ini.qClpBun

		Try
			' 新規インサート
			' ------------------------------------------------------------------------------
			qFld = "[qIdz]"
			' qValSum is started by plain assignment and holds only the five sum values, while
			' qVal collects the rest. In VALUES the key comes first, then qValSum, then a ? for
			' qClpAas, then qVal, which is why qClpAas is added to qFld without a value of its
			' own.
			qFld &= ",[nAamPgeS]" : qValSum = ",0"
			qFld &= ",[jSumInc]" : qValSum &= ",0"
			qFld &= ",[jSumNon]" : qValSum &= ",0"
			qFld &= ",[jSumTax]" : qValSum &= ",0"
			qFld &= ",[jSumFra]" : qValSum &= ",0"
			qFld &= ",[qClpAas]"
			qFld &= ",[qAasX]" : qVal &= ",''"
			qFld &= ",[qAnken]" : qVal &= ",''"
			qFld &= ",[qOboe1]" : qVal &= ",''"
			qFld &= ",[qOboe2]" : qVal &= ",''"
			qFld &= ",[qBilId]" : qVal &= ",''"
			' Booleans are written by ToString as the literals True or False, which Access SQL
			' accepts.
			qFld &= ",[bChkEra]" : qVal &= "," & Local.EraseEnabled.ToString
			qFld &= ",[nCboTaxKnd]" : qVal &= "," & Local.TaxKindIndex.ToString
			qFld &= ",[nCboTaxFra]" : qVal &= "," & Local.TaxFractionIndex.ToString
			' The invariant culture keeps the decimal separator a period, so a rate of 0.1 stays
			' 0.1 instead of 0,1 under a comma locale, which would add a stray value to the
			' comma-separated VALUES list.
			qFld &= ",[dRteTax]" : qVal &= "," & Local.TaxRate.ToString( System.Globalization.CultureInfo.InvariantCulture )
			qFld &= ",[nCboFraKnd]" : qVal &= "," & Local.FractionKindIndex.ToString
			qFld &= ",[nCboFraMny]" : qVal &= "," & Local.FractionMoneyIndex.ToString
			qFld &= ",[nSelPrf]" : qVal &= "," & Local.SelectedProfileIndex.ToString
			qFld &= ",[bChkSirCop]" : qVal &= "," & Local.SirCopyEnabled.ToString
			qFld &= ",[nSelCop]" : qVal &= "," & Local.SelectedCopyIndex.ToString
			qFld &= ",[nAamRowS]" : qVal &= "," & Local.nAamRowS.ToString
			qFld &= ",[nAamAddS]" : qVal &= "," & Local.nAamAddS.ToString
			qFld &= ",[bChkNebGen]" : qVal &= "," & Local.bChkNebGen.ToString
			qFld &= ",[bChkNebAra]" : qVal &= "," & Local.NebAraEnabled.ToString
			qFld &= ",[nCboRsl]" : qVal &= ",1"
			qFld &= ",[nCboInn]" : qVal &= ",1"

			' This ? is the second placeholder in the statement and the one at qClpAao2 is the
			' third, after the ? for qClpAas.
			qFld &= ",[qClpAaf2]" : qVal &= ",?"
			qFld &= ",[qAafX]" : qVal &= ",''"
			qFld &= ",[qNbr]" : qVal &= ",''"
			qFld &= ",[qZip]" : qVal &= ",''"
			qFld &= ",[qAdr1]" : qVal &= ",''"
			qFld &= ",[qAdr2]" : qVal &= ",''"
			qFld &= ",[qAdr3]" : qVal &= ",''"
			qFld &= ",[qNme1]" : qVal &= ",''"
			qFld &= ",[qNme2]" : qVal &= ",''"
			qFld &= ",[qNme3]" : qVal &= ",''"
			qFld &= ",[qTel]" : qVal &= ",''"
			qFld &= ",[qMal]" : qVal &= ",''"
			qFld &= ",[qUrl]" : qVal &= ",''"

			qFld &= ",[qOboeAao]" : qVal &= ",''"

			' nDteAaoMit stores the same creation date as a number from n_Dte.
			qFld &= ",[nDteAaoMit]" : qVal &= "," & MessageDialogs.n_Dte( qDteNow )
			qFld &= ",[nDteAaoUke]" : qVal &= ",0"
			qFld &= ",[nDteAaoNou]" : qVal &= ",0"
			qFld &= ",[nDteAaoSei]" : qVal &= ",0"
			qFld &= ",[nDteAaoRyo]" : qVal &= ",0"
			qFld &= ",[nDteAaoTyu]" : qVal &= ",0"
			qFld &= ",[nDteAaoZyu]" : qVal &= ",0"
			qFld &= ",[nDteAaoKen]" : qVal &= ",0"
			qFld &= ",[nDteAaoSta]" : qVal &= ",0"

			qFld &= ",[qClpAao2]" : qVal &= ",?"
			qFld &= ",[qAaoX]" : qVal &= ",''"

			qFld &= ",[nClpAamRowS]" : qVal &= ",0"

			qFld &= ",[qClpAamPrp]" : qVal &= ",''"
			qFld &= ",[qClpAamHin1]" : qVal &= ",''"
			qFld &= ",[qClpAamHin2]" : qVal &= ",''"
			qFld &= ",[qClpAamSuu1]" : qVal &= ",''"
			qFld &= ",[qClpAamTni1]" : qVal &= ",''"
			qFld &= ",[qClpAamTnk]" : qVal &= ",''"
			qFld &= ",[qClpAamKin]" : qVal &= ",''"
			qFld &= ",[qClpAamTek]" : qVal &= ",''"
			qFld &= ",[qClpAamSuu2]" : qVal &= ",''"
			qFld &= ",[qClpAamTni2]" : qVal &= ",''"
			qFld &= ",[qClpAamOboe]" : qVal &= ",''"
			qFld &= ",[qClpAamTax1]" : qVal &= ",''"
			qFld &= ",[qClpAamTax2]" : qVal &= ",''"
			qFld &= ",[qClpAamHyo]" : qVal &= ",''"
			qFld &= ",[qClpAamGenTnk]" : qVal &= ",''"
			qFld &= ",[qClpAamGenKin]" : qVal &= ",''"
			qFld &= ",[qClpAamAraTnk]" : qVal &= ",''"
			qFld &= ",[qClpAamAraKin]" : qVal &= ",''"
			qFld &= ",[qClpAamAraRte]" : qVal &= ",''"
			qFld &= ",[qClpAamExt1]" : qVal &= ",''"
			qFld &= ",[qClpAamExt2]" : qVal &= ",''"
			qFld &= ",[qClpAamExt3]" : qVal &= ",''"
			qFld &= ",[qAamX]" : qVal &= ",''"
			qFld &= ",[nClpAarRowS]" : qVal &= ",0"

			qFld &= ",[qClpAar]" : qVal &= ",''"
			qFld &= ",[qAarX]" : qVal &= ",''"
			qFld &= ",[qExt]" : qVal &= ",''"
			qFld &= ",[qExtX]" : qVal &= ",''"

			qFld &= ",[nUpdDte]" : qVal &= "," & MessageDialogs.n_Dte( "now" ).ToString
			qFld &= ",[nUpdTme]" : qVal &= "," & MessageDialogs.n_Tme( "now" ).ToString

			Dim CMD As New OleDbCommand

			' ファイル接続
			If Not AccessDb.bMdb_Open( _
					CON,
					AppStartup.FileNames( AppConfig.o1App.nGrpNow ),
					"YOUR_DB_PASSWORD",
					nRetErr,
					qRetErr  _
				) Then GoTo Bye01

			' キー発行
			If Not AccessDb.bMdb_Idz( CON, "TblAax", "[qIdz]", qRetIdz, nRetErr, qRetErr ) Then GoTo Bye01

			' クリップボード
			qRetClp = ""

			' The 21 cells cover columns 3 to 23: cells 7 and 8 get MarkTexts(1), cells 13 and 19
			' the creation date, and cell 23 the new key with no trailing tab, giving 20 tabs.
			' UpdateAax writes to the same 3-to-23 span of the sheet.
			With ScreenRouter.ListForm.DataSheet
				For nFig = 3 To 23
					Select Case nFig
						Case 7
							qRetClp &= AppStartup.MarkTexts( 1 ) & vbTab
							' マーク
						Case 8
							qRetClp &= AppStartup.MarkTexts( 1 ) & vbTab
							' マーク
						Case 13
							qRetClp &= qDteNow & vbTab
							' 作成日
						Case 19
							qRetClp &= qDteNow & vbTab
							' 作成日
						Case 23
							qRetClp &= qRetIdz
							' 作成No
						Case Else
							qRetClp &= vbTab
					End Select
				Next nFig
			End With

			' INSERT文
			qSnt = "(" & qFld & ") VALUES ('" & qRetIdz & "'" _
					& qValSum & ",?" _
					& qVal & ")"

			' オープン
			With CMD
				.Connection = CON
				.CommandText = "INSERT INTO TblAax " & qSnt & ";"
				.CommandType = CommandType.Text
				' OLE DB binds ? placeholders by position, not by these names, so the three
				' AddWithValue calls must stay in the order qClpAas, qClpAaf2, qClpAao2.
				.Parameters.AddWithValue( "@qClpAas", qRetClp )
				' Header.qClp, as loaded by TryLoadHeader, is copied into every new record;
				' appending an empty string turns Nothing into an empty string.
				.Parameters.AddWithValue( "@qClpAaf2", Header.qClp & "" )
				.Parameters.AddWithValue( "@qClpAao2", qClpAaoMit )
				' The transaction starts only after the parameters are set; if ExecuteNonQuery
				' throws, Commit is skipped and Bye01 rolls back.
				TRN = CON.BeginTransaction()
				.Transaction = TRN
				.ExecuteNonQuery()
				TRN.Commit()
				.Dispose()
			End With
			' On success the connection is closed and disposed here, which is why Bye01 disposes
			' CON only when bRet is False.
			With CON
				.Close()
				.Dispose()
			End With

		Catch ex As Exception
			' Err is filled by VB when the exception is caught, so the caller receives a VB-style
			' number and description.
			With Err()
				nRetErr = .Number
				qRetErr = .Description
			End With
			GoTo Bye01
		End Try

		bRet = True

Bye01:
		' TRN is Nothing when the failure came before BeginTransaction; the call on Nothing then
		' throws and is swallowed by the empty Catch. After a successful Commit only Dispose runs.
		Try
			With TRN
				If Not bRet Then .Rollback()
				.Dispose()
			End With
		Catch ex As Exception
		End Try

		If Not bRet Then CON.Dispose()

		Return bRet

	End Function

	''' <summary>
	''' Copies three clip texts and the carried-over amount from the latest TblBil row with
	''' CurrentBill.qBilId into CurrentBill. If no row matches, CurrentBill is left as is and True
	''' is still returned.
	''' </summary>
	Private Function bZzf_NewBil (
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim bRet As Boolean = False
		Dim qSnt As String = ""
		Dim CON As New OleDbConnection
		Dim RDR As OleDbDataReader = Nothing

		Try
			' Rows are sorted by nDtePrc, newest first, with ties broken by the highest qIdz, and
			' only the first row is read.
			qSnt = "SELECT * FROM TblBil" _
				& " WHERE [qBilId]=?" _
				& " ORDER BY [nDtePrc]DESC,[qIdz]DESC;"

			Dim CMD As New OleDbCommand

			If Not AccessDb.bMdb_Open( _
					CON,
					AppStartup.FileNames( AppConfig.o1App.nGrpNow ),
					"YOUR_DB_PASSWORD",
					nRetErr,
					qRetErr  _
				) Then GoTo Bye01

			With CMD
				.Connection = CON
				.CommandText = qSnt
				.CommandType = CommandType.Text
				' Appending an empty string turns a Nothing qBilId into an empty string for the
				' parameter.
				.Parameters.AddWithValue( "@qBilId", CurrentBill.qBilId & "" )
				RDR = .ExecuteReader()
				If RDR.Read Then
					' CStr or CDec on a DBNull column throws, which is caught and returns False
					' with the VB error.
					CurrentBill.qClpAao1 = CStr( RDR.Item( "qClpAao1" ) )
					CurrentBill.qClpAao2 = CStr( RDR.Item( "qClpAao2" ) )
					CurrentBill.qClpMnyHed = CStr( RDR.Item( "qClpMnyHed" ) )
					CurrentBill.jMnyZan = CDec( RDR.Item( "jInnNxt" ) )	' 前回分残金はjInnNxtに入っているので
				End If
				RDR.Close()
				.Dispose()
			End With
			With CON
				.Close()
				.Dispose()
			End With

		Catch ex As Exception
			With Err()
				nRetErr = .Number
				qRetErr = .Description
			End With
			GoTo Bye01
		End Try

		bRet = True

Bye01:
		' On the success path the reader and connection were already closed inside the Try, so
		' this cleanup runs only after a failure.
		If Not bRet Then
			If RDR IsNot Nothing Then RDR.Close()
			CON.Dispose()
		End If

		Return bRet

	End Function

	''' <summary>
	''' Resets Master, then saves a fixed set of default document texts through SaveMasterSettings,
	''' one Master record per kind number.
	''' </summary>
	Private Function bZzf_NewMas(
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim N As Integer = 0
		Dim nRow As Integer = 0
		Dim qStr As String = ""

		With Master
			.nKnd = 0
			.nCtg = 0
			.nRowS = 0
			.qClpAll = ""
			' ReDim with nMasDivS + 1 as upper bound gives nMasDivS + 2 elements and discards
			' earlier contents.
			ReDim .qClpDivA( AppConfig.o1Max.nMasDivS + 1 )
			.Price = 0
			.Header = ""
			.ImeEnabled = False
			.nLen = 0
			.bEnt = False
			.qSel = ""
		End With

		' Some cases reassign N before the save, so the stored kind is the new value and the loop
		' resumes after it. Traced: 2116 is saved as 2118, the next pass is 2119, saved as 2120;
		' 2122 becomes 2130, and so on. Case 2182 jumps to 2239 and skips the save, so the loop
		' ends with 2240 and 2241. In all 24 records are written, and 2112 to 2115 each get the
		' same four lines.
		For N = 2110 To 2241
			Select Case N
				Case 2110 : qStr = "御見積書" & vbCrLf _
									& "お見積書" & vbCrLf _
									& "見積書" : nRow = 3
				Case 2111 : qStr = "下記のとおり御見積もり申しあげます。" & vbCrLf _
									& "下記のとおりお見積もり申しあげます。" & vbCrLf _
									& "内訳のとおり御見積もり申しあげます。" & vbCrLf _
									& "内訳のとおりお見積もり申しあげます。" : nRow = 4
				Case 2112, 2113, 2114, 2115 : qStr = "受渡期日：" & vbCrLf _
									& "受渡場所：" & vbCrLf _
									& "取引方法：" & vbCrLf _
									& "有効期限：" : nRow = 4
				Case 2116 : N = 2118 : qStr = "御用命をお待ちいたしております。" & vbCrLf _
									& "ご用命をお待ちいたしております。" : nRow = 2
' --------------------------------------------------
				Case 2119 : N = 2120 : qStr = "注文請書" : nRow = 1
				Case 2121 : qStr = "下記のとおりご注文をお請けいたしました。" & vbCrLf _
									& "内訳のとおりご注文をお請けいたしました。" : nRow = 2
' --------------------------------------------------
				Case 2122 : N = 2130 : qStr = "納品書" : nRow = 1
				Case 2131 : qStr = "下記のとおり納品いたしました。" & vbCrLf _
									& "内訳のとおり納品いたしました。" : nRow = 2
' --------------------------------------------------
				Case 2132 : N = 2140 : qStr = "請求書" : nRow = 1
				Case 2141 : qStr = "下記のとおりご請求申しあげます。" & vbCrLf _
									& "内訳のとおりご請求申しあげます。" : nRow = 2
				Case 2142 : qStr = "振込先口座：" & vbCrLf _
									& "振込先：" : nRow = 2
' --------------------------------------------------
				Case 2143 : N = 2150 : qStr = "領収書" : nRow = 1
				Case 2151 : qStr = "下記正に領収いたしました。" & vbCrLf _
									& "内訳通り領収いたしました。" : nRow = 2
' --------------------------------------------------
				Case 2152 : N = 2160 : qStr = "注文書" & vbCrLf _
									& "発注書" : nRow = 2
				Case 2161 : qStr = "下記のとおりご注文申しあげます。" & vbCrLf _
									& "内訳のとおりご注文申しあげます。" : nRow = 2
' --------------------------------------------------
				Case 2162 : N = 2170 : qStr = "受領書" & vbCrLf _
									& "領収書" & vbCrLf _
									& "受取書" : nRow = 3
				Case 2171 : qStr = "下記のとおり受領いたしました。" & vbCrLf _
									& "内訳のとおり受領いたしました。" & vbCrLf _
									& "下記のとおり領収いたしました。" & vbCrLf _
									& "内訳のとおり領収いたしました。" : nRow = 4
' --------------------------------------------------
				Case 2172 : N = 2180 : qStr = "検収書" : nRow = 1
				Case 2181 : qStr = "下記のとおり検収を完了いたしました。" & vbCrLf _
									& "内訳のとおり検収を完了いたしました。" & vbCrLf _
									& "ご査収のほどよろしくお願い申しあげます。" : nRow = 3
				Case 2182 : N = 2239 : Continue For
' --------------------------------------------------
				Case 2240 : qStr = "合計請求書" : nRow = 1
				Case 2241 : qStr = "下記のとおりご請求申しあげます。" & vbCrLf _
									& "内訳のとおりご請求申しあげます。" : nRow = 2

			End Select

			' nRowS equals the number of lines in qStr and qClpAll ends with a line break; for
			' example 2110 has three titles and nRowS 3. Master fields not set here keep the reset
			' values for every save.
			With Master
				.nKnd = N
				.nRowS = nRow
				.qClpAll = qStr & vbCrLf : MessageDialogs.b0Dmy = SaveMasterSettings( nRetErr, qRetErr )
			End With
		Next

		' True is returned whatever SaveMasterSettings reports, since each result goes only to
		' b0Dmy.
		Return True

	End Function

	''' <summary>
	''' Writes the current record back to TblAax with an UPDATE built by qZzf_SetSqlAax, then puts
	''' the resulting clip text into the active row of the list sheet.
	''' </summary>
	Private Function UpdateAax(
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim bRet As Boolean = False
		Dim nRow As Integer = 0

		Dim qClp As String = ""
		Dim qIdz As String = ""
		Dim qUpd As String = ""
		Dim TRN As OleDbTransaction = Nothing
		Dim CON As New OleDbConnection

		Try
			Dim CMD As New OleDbCommand

			' ファイル接続
			If Not AccessDb.bMdb_Open( _
					CON,
					AppStartup.FileNames( AppConfig.o1App.nGrpNow ),
					"YOUR_DB_PASSWORD",
					nRetErr,
					qRetErr  _
				) Then GoTo Bye01

			With CMD
				.Connection = CON

				' クエリー文作成
				ScreenRouter.StartForm.LeftExpandPanel.Focus()
				' The WHERE key and the later sheet text both use qIdz and qClp as they stand
				' after this call.
				qUpd = qZzf_SetSqlAax( qIdz, qClp )

				' オープン
				' ----------------------------------------------------------------
				.CommandText = "UPDATE TblAax SET " _
				    & qUpd & " WHERE [qIdz]='" & qIdz & "';"
				.CommandType = CommandType.Text
				' The single UPDATE runs in its own transaction, which Bye01 rolls back if it
				' fails before Commit.
				TRN = CON.BeginTransaction()
				.Transaction = TRN
				.ExecuteNonQuery()
				TRN.Commit()
				.Dispose()
			End With

			'クローズ
			'----------------------------------------------------------------
			If Not AccessDb.bMdb_Close( CON, nRetErr, qRetErr ) Then GoTo Bye01

		Catch ex As Exception
			With Err()
				nRetErr = .Number
				qRetErr = .Description
			End With
			GoTo Bye01
		End Try

		' The sheet changes only after the commit and close succeed, so a failure leaves the row
		' as it was. The grid row is the active row plus one: active row 4 writes row 5, columns 3
		' to 23.
		With ScreenRouter.ListForm
			With .DataSheet.ActivePosition
				nRow = .Row + 1
			End With
			SheetHelper.aXta_SetClpFlx( .DataSheet, 3, nRow, 23, nRow, qClp, 1, False )
		End With
		bRet = True

Bye01:
		' If bMdb_Close fails after Commit, bRet stays False: Rollback on the completed
		' transaction throws into the empty Catch, the update remains saved, and False is returned
		' without touching the sheet.
		Try
			With TRN
				If Not bRet Then .Rollback()
				.Dispose()
			End With
		Catch ex As Exception
		End Try

		If Not bRet Then CON.Dispose()

		Return bRet

	End Function

	''' <summary>
	''' Saves CurrentBill to TblBil. A record that already has a key is replaced by deleting its row
	''' and inserting a new one; an empty key first gets a new one from bMdb_Idz.
	''' </summary>
	Private Function SaveBill(
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim bInit As Boolean = False
		Dim bRet As Boolean = False
		Dim TRN As OleDbTransaction = Nothing
		Dim qIdz As String = ""
		Dim qSnt As String = ""
		Dim CON As New OleDbConnection

		Try
			Dim CMD As New OleDbCommand

			' ファイル接続
			If Not AccessDb.bMdb_Open( _
					CON,
					AppStartup.FileNames( AppConfig.o1App.nGrpNow ),
					"YOUR_DB_PASSWORD",
					nRetErr,
					qRetErr  _
				) Then GoTo Bye01

			' キー発行
			If CurrentBill.qIdz <> "" Then
				bInit = True
			Else
				If Not AccessDb.bMdb_Idz( CON, "TblBil", "[qIdz]", qIdz, nRetErr, qRetErr ) Then GoTo Bye01
				' The key stays in CurrentBill even if the insert later fails, so a retry takes
				' the delete-then-insert path.
				CurrentBill.qIdz = qIdz
			End If

			With CMD
				.Connection = CON
				' Delete and insert share one transaction, so a failed INSERT is rolled back
				' together with the DELETE and the old row returns. qZzf_SetSqlBil runs only once
				' CurrentBill.qIdz holds a key.
				TRN = CON.BeginTransaction()
				.Transaction = TRN
				.CommandType = CommandType.Text

				' クエリー文作成
				qSnt = qZzf_SetSqlBil()

				' オープン
				' ----------------------------------------------------------------
				If bInit Then
					.CommandText = "DELETE FROM TblBil" _
					    & " WHERE [qIdz]='" & CurrentBill.qIdz & "';"
					.ExecuteNonQuery()
				End If

				.CommandText = "INSERT INTO TblBil" & qSnt & ";"
				.ExecuteNonQuery()
				TRN.Commit()
				.Dispose()
			End With

			'クローズ
			'----------------------------------------------------------------
			If Not AccessDb.bMdb_Close( CON, nRetErr, qRetErr ) Then GoTo Bye01

		Catch ex As Exception
			With Err()
				nRetErr = .Number
				qRetErr = .Description
			End With
			GoTo Bye01
		End Try

		bRet = True

Bye01:
		Try
			With TRN
				If Not bRet Then .Rollback()
				.Dispose()
			End With
		Catch ex As Exception
		End Try

		If Not bRet Then CON.Dispose()

		Return bRet

	End Function

	''' <summary>
	''' Replaces the single TblHed row that TryLoadHeader reads, always in the database of
	''' FileNames(0) rather than the current group's file.
	''' </summary>
	Private Function SaveHeader(
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim bRet As Boolean = False
		Dim TRN As OleDbTransaction = Nothing
		Dim qSnt As String = ""
		Dim CON As New OleDbConnection

		Try
			Dim CMD As New OleDbCommand

			' ファイル接続
			' ------------------------------------------------------------------------
			If Not AccessDb.bMdb_Open( _
					CON,
					AppStartup.FileNames( 0 ),
					"YOUR_DB_PASSWORD",
					nRetErr,
					qRetErr  _
				) Then GoTo Bye01

			With CMD
				.Connection = CON
				' The DELETE and INSERT run in one transaction, so a failed INSERT leaves the old
				' header row in place after rollback.
				TRN = CON.BeginTransaction()
				.Transaction = TRN
				.CommandType = CommandType.Text

				' クエリー文作成
				' ------------------------------------------------------------------------
				qSnt = qZzf_SetSqlHed()

				' オープン
				' ------------------------------------------------------------------------
				.CommandText = "DELETE FROM TblHed" _
				    & " WHERE [qIdz]='1000000000000000';"
				.ExecuteNonQuery()

				.CommandText = "INSERT INTO TblHed" & qSnt & ";"
				.ExecuteNonQuery()
				TRN.Commit()
				.Dispose()
			End With

			'クローズ
			'------------------------------------------------------------------------
			If Not AccessDb.bMdb_Close( CON, nRetErr, qRetErr ) Then GoTo Bye01

		Catch ex As Exception
			With Err()
				nRetErr = .Number
				qRetErr = .Description
			End With
			GoTo Bye01
		End Try

		bRet = True

Bye01:
		Try
			With TRN
				If Not bRet Then .Rollback()
				.Dispose()
			End With
		Catch ex As Exception
		End Try

		If Not bRet Then CON.Dispose()

		Return bRet

	End Function

	''' <summary>
	''' Replaces the TblIni row that TryLoadIni reads, in the FileNames(0) database, using the same
	''' delete-then-insert transaction as SaveHeader.
	''' </summary>
	Private Function SaveIni(
			ByRef nRetErr As Integer ,
			ByRef qRetErr As String  _
		) As Boolean

		Dim bRet As Boolean = False
		Dim TRN As OleDbTransaction = Nothing
		Dim qSnt As String = ""
		Dim CON As New OleDbConnection

		Try
			Dim CMD As New OleDbCommand

			' ファイル接続
			' ------------------------------------------------------------------------
			If Not AccessDb.bMdb_Open( _
					CON,
					AppStartup.FileNames( 0 ),
					"YOUR_DB_PASSWORD",
					nRetErr,
					qRetErr  _
				) Then GoTo Bye01

			With CMD
				.Connection = CON
				TRN = CON.BeginTransaction()
				.Transaction = TRN
				.CommandType = CommandType.Text

				' クエリー文作成
				' ------------------------------------------------------------------------
				qSnt = qZzf_SetSqlIni()

				' オープン
				' ------------------------------------------------------------------------
				.CommandText = "DELETE FROM TblIni" _
				    & " WHERE [qIdz]='1000000000000000';"
				.ExecuteNonQuery()

				.CommandText = "INSERT INTO TblIni" & qSnt & ";"
				.ExecuteNonQuery()
				TRN.Commit()
				.Dispose()
			End With

			'クローズ
			'------------------------------------------------------------------------
			If Not AccessDb.bMdb_Close( CON, nRetErr, qRetErr ) Then GoTo Bye01

		Catch ex As Exception
			With Err()
				nRetErr = .Number
				qRetErr = .Description
			End With
			GoTo Bye01
		End Try

		bRet = True

' Rollback happens only on failure, and CON is disposed here only when the normal close inside the
' Try was not reached.
Bye01:
		Try
			With TRN
				If Not bRet Then .Rollback()
				.Dispose()
			End With
		Catch ex As Exception
		End Try

		If Not bRet Then CON.Dispose()

		Return bRet
	End Function

End Module
