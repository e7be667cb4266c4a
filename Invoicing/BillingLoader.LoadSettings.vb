' Loads the program's saved settings into the module-level Header, Ini and Local values. Each load
' has its own Try function, which returns True on success, or False with the VB error number and
' text left in its optional ByRef nRetErr and qRetErr arguments. TryLoadHeader and TryLoadIni each
' open the database file FileNames(0) through bMdb_Open, read the single row of TblHed or TblIni
' whose qIdz matches a fixed key, and copy its columns field by field. TryLoadLocal reads a text
' file at LclFilePath in which each line holds one value, in a fixed order. Option Strict Off lets
' Object values from the reader and the file be assigned to typed fields through implicit
' conversion.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Management
Imports C1.C1Excel
Imports Microsoft.Win32
Imports C1.Win.C1Report
Imports System.Web.Mail
Partial Module BillingLoader

    ''' <summary>
    ''' Fills Header from the keyed TblHed row, and returns True even when no row matches; Header
    ''' then keeps whatever it held before.
    ''' </summary>
    Private Function TryLoadHeader(Optional ByRef nRetErr As Integer = 0,
                    Optional ByRef qRetErr As String = "") As Boolean
        Dim ls_SQL As String = ""
        Dim cm As OleDb.OleDbCommand
        Dim cn As OleDb.OleDbConnection
        Dim dr As OleDb.OleDbDataReader

        ' Starts as False so that every early Exit Function, whether after a failed open or a
        ' caught exception, reports failure; only the assignment after the Try turns it True.
        TryLoadHeader = False

        ' The query keys on one fixed qIdz value, and only the first row returned is read by the
        ' single dr.Read below.
        ls_SQL = "SELECT * FROM TblHed " & "WHERE [qIdz]='1000000000000000';"

        Try

            cn = New OleDb.OleDbConnection
            cm = New OleDb.OleDbCommand

            ' bMdb_Open receives the same ByRef error slots, so when it returns False its error
            ' details go straight back to the caller and this function exits with False.
            If bMdb_Open(cn, FileNames(0), "<db-password>", nRetErr, qRetErr) = False Then
                Exit Function
            End If

            cm.Connection = cn
            cm.CommandText = ls_SQL
            cm.CommandType = CommandType.Text

            dr = cm.ExecuteReader

            ' A single Read takes only the first row; if the table has no row with that key, the
            ' block is skipped and nothing in Header changes.
            If dr.Read Then

                ' Flag and count columns are assigned straight from the reader's Object value and
                ' converted implicitly to each field's type. A DBNull in any of them throws, and
                ' control lands in the Catch with Header only partly filled.
                Header.bAaoNbrIme = dr("bAaoNbrIme")
                Header.bAaoZipIme = dr("bAaoZipIme")
                Header.bAaoTelIme = dr("bAaoTelIme")
                ' Text columns go through CStr and TrimEnd to drop trailing spaces, so a stored
                ' "ABC   " ends up as "ABC"; CStr of a DBNull throws, so these columns must hold
                ' text.
                Header.qAamPrp = CStr(dr("qAamPrp")).TrimEnd
                Header.qAamHin1 = CStr(dr("qAamHin1")).TrimEnd
                Header.bAamHin1Ime = dr("bAamHin1Ime")
                Header.bAamHin2Use = dr("bAamHin2Use")
                Header.qAamHin2 = CStr(dr("qAamHin2")).TrimEnd
                Header.bAamHin2Ime = dr("bAamHin2Ime")
                Header.qAamSuu1 = CStr(dr("qAamSuu1")).TrimEnd
                Header.nAamSuu1Kta = dr("nAamSuu1Kta")
                Header.bAamSuu1Cma = dr("bAamSuu1Cma")
                Header.bAamTni1Use = dr("bAamTni1Use")
                Header.qAamTni1 = CStr(dr("qAamTni1")).TrimEnd
                Header.bAamTni1Ime = dr("bAamTni1Ime")
                Header.qAamTnk = CStr(dr("qAamTnk")).TrimEnd
                Header.nAamTnkKta = dr("nAamTnkKta")
                Header.bAamTnkCma = dr("bAamTnkCma")
                Header.qAamKin = CStr(dr("qAamKin")).TrimEnd
                Header.nAamKinKta = dr("nAamKinKta")
                Header.bAamKinCma = dr("bAamKinCma")
                Header.bAamTekUse = dr("bAamTekUse")
                Header.qAamTek = CStr(dr("qAamTek")).TrimEnd
                Header.bAamTekIme = dr("bAamTekIme")
                Header.bAamSuu2Use = dr("bAamSuu2Use")
                Header.qAamSuu2 = CStr(dr("qAamSuu2")).TrimEnd
                Header.nAamSuu2Kta = dr("nAamSuu2Kta")
                Header.bAamSuu2Cma = dr("bAamSuu2Cma")
                Header.bAamTni2Use = dr("bAamTni2Use")
                Header.qAamTni2 = CStr(dr("qAamTni2")).TrimEnd
                Header.bAamTni2Ime = dr("bAamTni2Ime")
                Header.bAamOboeUse = dr("bAamOboeUse")
                Header.qAamOboe = CStr(dr("qAamOboe")).TrimEnd
                Header.bAamOboeIme = dr("bAamOboeIme")
                Header.bAamTax1Use = dr("bAamTax1Use")
                Header.qAamTax1 = CStr(dr("qAamTax1")).TrimEnd
                Header.qAamTax2 = CStr(dr("qAamTax2")).TrimEnd
                Header.nAamTax2Kta = dr("nAamTax2Kta")
                Header.bAamTax2Cma = dr("bAamTax2Cma")
                Header.bAamHyoUse = dr("bAamHyoUse")
                Header.qAamHyo = CStr(dr("qAamHyo")).TrimEnd
                Header.nAamHyoKta = dr("nAamHyoKta")
                Header.bAamHyoCma = dr("bAamHyoCma")
                Header.bAamGenTUse = dr("bAamGenTUse")
                Header.qAamGenT = CStr(dr("qAamGenT")).TrimEnd
                Header.nAamGenTKta = dr("nAamGenTKta")
                Header.bAamGenTCma = dr("bAamGenTCma")
                Header.bAamGenKUse = dr("bAamGenKUse")
                Header.qAamGenK = CStr(dr("qAamGenK")).TrimEnd
                Header.nAamGenKKta = dr("nAamGenKKta")
                Header.bAamGenKCma = dr("bAamGenKCma")
                Header.bAamAraTUse = dr("bAamAraTUse")
                Header.qAamAraT = CStr(dr("qAamAraT")).TrimEnd
                Header.nAamAraTKta = dr("nAamAraTKta")
                Header.bAamAraTCma = dr("bAamAraTCma")
                Header.bAamAraKUse = dr("bAamAraKUse")
                Header.qAamAraK = CStr(dr("qAamAraK")).TrimEnd
                Header.nAamAraKKta = dr("nAamAraKKta")
                Header.bAamAraKCma = dr("bAamAraKCma")
                Header.bAamAraRUse = dr("bAamAraRUse")
                Header.qAamAraR = CStr(dr("qAamAraR")).TrimEnd
                Header.nAamAraRKta = dr("nAamAraRKta")
                Header.bAamAraRCma = dr("bAamAraRCma")
                ' Unlike the other text columns, qClp is assigned without TrimEnd, so any trailing
                ' spaces in it are kept.
                Header.qClp = dr("qClp")

            End If

            ' On the success path the reader is closed before its command and connection are
            ' released.
            dr.Close()
            cm.Dispose()
            cm = Nothing

            With cn
                .Close()
                .Dispose()
            End With
            cn = Nothing

        Catch ex As Exception
            ' Inside a VB Catch the Err object is filled from the exception, so its Number and
            ' Description are what the caller receives in nRetErr and qRetErr.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' Each object is checked for Nothing because the exception may come before it was
            ' created or assigned.
            If dr IsNot Nothing Then dr.Close()
            If cm IsNot Nothing Then cm.Dispose()
            If cn IsNot Nothing Then cn.Dispose()
            Exit Function
        End Try


        ' Reached only when the Try finished without an exception, including the case where no row
        ' matched.
        TryLoadHeader = True

    End Function
    ''' <summary>
    ''' Fills Ini from the TblIni row with the same fixed key, following the same pattern as
    ''' TryLoadHeader: open, single read, close, and report errors.
    ''' </summary>
    Private Function TryLoadIni(Optional ByRef nRetErr As Integer = 0,
                    Optional ByRef qRetErr As String = "") As Boolean
        Dim ls_SQL As String = ""
        Dim cm As OleDb.OleDbCommand
        Dim cn As OleDb.OleDbConnection
        Dim dr As OleDb.OleDbDataReader

        TryLoadIni = False

        ls_SQL = "SELECT * FROM TblIni " & _
                 "WHERE [qIdz]='1000000000000000';"

        Try

            cn = New OleDb.OleDbConnection
            cm = New OleDb.OleDbCommand

            If bMdb_Open(cn, FileNames(0), "<db-password>", nRetErr, qRetErr) = False Then
                Exit Function
            End If

            With cm
                .Connection = cn
                .CommandText = ls_SQL
                .CommandType = CommandType.Text
                dr = .ExecuteReader
            End With

            If dr.Read Then

                ' qClpGrp, qClpCop, qClpBun and qClpCtg are taken as they are, while the qPrp
                ' columns are trimmed of trailing spaces.
                Ini.qClpGrp = dr("qClpGrp")
                Ini.qClpCop = dr("qClpCop")
                Ini.qClpBun = dr("qClpBun")
                Ini.qPrpNor = CStr(dr("qPrpNor")).TrimEnd
                Ini.qPrpNeb = CStr(dr("qPrpNeb")).TrimEnd
                Ini.qPrpSumS = CStr(dr("qPrpSumS")).TrimEnd
                Ini.qPrpSumM = CStr(dr("qPrpSumM")).TrimEnd
                Ini.qPrpSumL = CStr(dr("qPrpSumL")).TrimEnd
                Ini.qPrpMmo = CStr(dr("qPrpMmo")).TrimEnd
                Ini.qPrpZap = CStr(dr("qPrpZap")).TrimEnd
                Ini.qPrpKil = CStr(dr("qPrpKil")).TrimEnd
                ' dRteZap is the one column here converted explicitly with CDbl; a DBNull or
                ' non-numeric value throws and sends control to the Catch, which returns False.
                Ini.dRteZap = CDbl(dr("dRteZap"))
                Ini.qClpCtg = dr("qClpCtg")

            End If

            dr.Close()
            cm.Dispose()
            cm = Nothing

            With cn
                .Close()
                .Dispose()
            End With
            cn = Nothing

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If dr IsNot Nothing Then dr.Close()
            If cm IsNot Nothing Then cm.Dispose()
            If cn IsNot Nothing Then cn.Dispose()
            Exit Function
        End Try

        TryLoadIni = True

    End Function

    '-- <summary>
    '-- LCLファイルが空或いはエラー時、TRUEが返ってきます。
    '-- </summary>
    '-- <remarks></remarks>
    Private Function TryLoadLocal(Optional ByRef nRetErr As Integer = 0,
                    Optional ByRef qRetErr As String = "") As Boolean
        Dim bExist As Boolean = False
        TryLoadLocal = False

        ' b_Dir1 reports through bExist whether the file at LclFilePath exists; if the check
        ' itself fails, its error is passed back and the function returns False.
        If b_Dir1(LclFilePath, bExist, nRetErr, qRetErr) = False Then
            Exit Function
        End If

        ' A missing file is not an error: the function returns True and every Local field keeps
        ' its current value.
        If bExist = False Then
            TryLoadLocal = True
            Exit Function
        End If

        Dim srd As StreamReader

        Try

            ' Every value below is taken by position, one ReadLine per field, so adding, removing
            ' or reordering a read shifts every later field onto the wrong line.
            srd = New StreamReader(LclFilePath)

            With srd

                ' Numeric and flag lines go through CInt, CDbl and CBool. Text that does not
                ' convert, such as "abc" on an integer line, raises a type-mismatch error that the
                ' outer Catch checks for as error 13.
                Local.JumpTargetAas = CInt(.ReadLine())
                Local.JumpTargetPrev = CInt(.ReadLine())
                Local.StartAaxIndex = CInt(.ReadLine())
                Local.FindImeEnabled = CBool(.ReadLine())
                Local.EraseEnabled = CBool(.ReadLine())
                Local.TaxKindIndex = CInt(.ReadLine())
                Local.TaxFractionIndex = CInt(.ReadLine())
                Local.TaxRate = CDbl(.ReadLine())

                Local.FractionKindIndex = CInt(.ReadLine())
                Local.FractionMoneyIndex = CInt(.ReadLine())
                Local.SelectedProfileIndex = CInt(.ReadLine())
                Local.SirCopyEnabled = CBool(.ReadLine())
                Local.SelectedCopyIndex = CInt(.ReadLine())

                Local.nAamRowS = CInt(.ReadLine())
                Local.nAamAddS = CInt(.ReadLine())

                Local.bChkNebGen = CBool(.ReadLine())
                Local.NebAraEnabled = CBool(.ReadLine())
                Local.NbxIniPath = CStr(.ReadLine())

                Local.bChkZipPrf = CBool(.ReadLine())
                Local.bChkZipWid = CBool(.ReadLine())

                Local.bChkAamTab = CBool(.ReadLine())
                Local.AamEntryEnabled = CBool(.ReadLine())

                Local.FolderPath = CStr(.ReadLine())

                Local.bChkUnique = CBool(.ReadLine())
                Local.DialogFinished = CBool(.ReadLine())

                Local.nCboCptFra = CInt(.ReadLine())
                Local.nCboBakAuto = CInt(.ReadLine())
                Local.ConnectionBackupIndex = CInt(.ReadLine())

                Local.MailAddress = CStr(.ReadLine())
                Local.MailName = CStr(.ReadLine())
                Local.MailTitle = CStr(.ReadLine())

                Local.MailNameEnabled = CBool(.ReadLine())

                Local.MailSmtpHost = CStr(.ReadLine())
                Local.qMlxPort = CStr(.ReadLine())
                Local.MailUser = CStr(.ReadLine())
                ' The raw line is not stored directly; it is passed through q_PwdDec with False,
                ' and that result is what MailPassword holds.
                Local.MailPassword = q_PwdDec(.ReadLine(), False)
                Local.MailBccEnabled = CBool(.ReadLine())

                Local.qClpAasCW = CStr(.ReadLine())
                Local.qClpAamCW = CStr(.ReadLine())
                Local.MasAaoClipWide = CStr(.ReadLine())
                Local.MasAamClipWide = CStr(.ReadLine())
                Local.DlsEnabled = CBool(.ReadLine())
                Local.DlmEnabled = CBool(.ReadLine())

                Local.MasFuzzy = CBool(.ReadLine())
                Local.MasLearn = CBool(.ReadLine())
                Local.bMasDel = CBool(.ReadLine())
                Local.Category = CInt(.ReadLine())
                Local.FilePath = CStr(.ReadLine())
                Local.MarkFieldIndex = CInt(.ReadLine())
                Local.MarkDataIndex = CInt(.ReadLine())
                Local.bDelCma = CBool(.ReadLine())

                Local.bFndFzy = CBool(.ReadLine()) 'あいまい検索
                Local.SortField1 = CInt(.ReadLine()) 'ソート1
                Local.SortOrder1 = CInt(.ReadLine())
                Local.SortField2 = CInt(.ReadLine()) 'ソート2
                Local.SortOrder2 = CInt(.ReadLine())
                Local.SortField3 = CInt(.ReadLine()) 'ソート3
                Local.SortOrder3 = CInt(.ReadLine())

                Local.qPrnFilHyousi = CStr(.ReadLine()) '標紙
                Local.PrintLogoFile01 = CStr(.ReadLine())
                Local.PrintLogoFile02 = CStr(.ReadLine())
                Local.PrintLogoFile03 = CStr(.ReadLine())
                Local.PrintLogoFile04 = CStr(.ReadLine())
                Local.PrintLogoFile05 = CStr(.ReadLine())
                Local.PrintLogoFile06 = CStr(.ReadLine())
                Local.PrintLogoFile07 = CStr(.ReadLine())
                Local.PrintLogoFile08 = CStr(.ReadLine())
                Local.PrintLogoFile09 = CStr(.ReadLine())
                Local.PrintLogoFile10 = CStr(.ReadLine())
                Local.PrintLogoFile11 = CStr(.ReadLine())
                Local.PrintLogoFile12 = CStr(.ReadLine())
                Local.PrintCopy1 = CStr(.ReadLine()) '発行元
                Local.PrintCopy2 = CStr(.ReadLine())
                Local.PrintCopy3 = CStr(.ReadLine())
                Local.PrintPerson1 = CStr(.ReadLine()) '発行者
                Local.PrintPerson2 = CStr(.ReadLine())
                Local.PrintPerson3 = CStr(.ReadLine())
                Local.nCboStampS = CInt(.ReadLine())
                Local.qPrnStampHed1 = CStr(.ReadLine()) '印鑑
                Local.qPrnStampHed2 = CStr(.ReadLine())
                Local.qPrnStampHed3 = CStr(.ReadLine())
                Local.qPrnStampHed4 = CStr(.ReadLine())
                Local.qPrnStampHed5 = CStr(.ReadLine())
                Local.qPrnMinus = CStr(.ReadLine()) '金額(↓-マイナス△)
                Local.qPrnMnyFront = CStr(.ReadLine()) '金額(▲金額)
                Local.qPrnPutFront = CStr(.ReadLine()) '未収(▼未収金)
                Local.qPrnPutBack = CStr(.ReadLine()) '現金(現金▲)
                Local.nCboPutStyle = CInt(.ReadLine()) '現金(現金( )
                Local.qPrnSumInc = CStr(.ReadLine()) '合計(税込)
                Local.qPrnSumNon = CStr(.ReadLine()) '合計(税抜)
                Local.qPrnSumTax = CStr(.ReadLine()) '合計(消費)
                Local.nCboSumOrder = CInt(.ReadLine())
                Local.PrintBottomIka = CStr(.ReadLine()) '左下(領収)
                Local.PrintBottomNext = CStr(.ReadLine()) '左下(請求)
                Local.PrintAarHead = CStr(.ReadLine()) '左下(合計行1)
                Local.bChkPaper = CBool(.ReadLine())
                Local.qPrnPutMit = CStr(.ReadLine()) '入金月(印字)
                Local.qPrnPutUke = CStr(.ReadLine())
                Local.PrintPutNou = CStr(.ReadLine())
                Local.qPrnPutSei = CStr(.ReadLine())
                Local.qPrnPutRyo = CStr(.ReadLine())
                Local.qPrnPutTyu = CStr(.ReadLine())
                Local.PrintPutZyu = CStr(.ReadLine())
                Local.qPrnPutKen = CStr(.ReadLine()) '入金月(検収日)
                Local.qPrnPutSta = CStr(.ReadLine()) '入金月(スタート)
                Local.DateFormatIndex = CInt(.ReadLine()) '日付表示種類
                Local.PrintDateNone = CStr(.ReadLine()) '日付未入力
                Local.bChkPdfDetail = CBool(.ReadLine())

                ' These three values sit near the end of the file; if converting them fails, fixed
                ' defaults are used instead of abandoning the whole load.
                Try
                    Local.bPrnMono = CBool(.ReadLine()) '印刷形式モノクロ
                    Local.bPrvCustom = CBool(.ReadLine()) ' 印刷プレビュー表示状態を記録
                    Local.dPrvZoom = CDbl(.ReadLine()) ' 印刷プレビューのズームレベル

                Catch ex As Exception
                    ' Defaults: monochrome printing off, custom preview off, and a zoom of 1.
                    Local.bPrnMono = False
                    Local.bPrvCustom = False
                    Local.dPrvZoom = 1

                End Try

                Local.bExpHed = CBool(.ReadLine())


                ' 特定の顧客は常にTrue、他は設定値
                Try
                    ' For the two customer names listed, PrintChanged is forced to True and no
                    ' line is read here, so the next ReadLine takes the line that would otherwise
                    ' hold this value.
                    Select Case CustomerName
                        Case "山田太郎", "サンプル商事株式会社"
                            Local.PrintChanged = True
                        Case Else
                            Local.PrintChanged = CBool(.ReadLine())
                    End Select

                Catch ex As Exception
                    ' A conversion failure leaves PrintChanged False and lets the load go on.
                    Local.PrintChanged = False

                End Try

                ' AarTxt行番号揃える機能　無効、有効
                Try
                    ' AraRateEnabled falls back to False when its line cannot be converted.
                    Local.AraRateEnabled = CBool(.ReadLine())
                Catch ex As Exception
                    Local.AraRateEnabled = False
                End Try

                .Close()
                .Dispose()
                srd = Nothing
            End With

        Catch ex As Exception
            ' The reader is disposed first because either branch below may leave the function.
            If srd IsNot Nothing Then srd.Dispose()
            ' Error 13 is VB's type mismatch, raised when a line does not convert. It is ignored
            ' and the function returns True: fields read before the bad line are already stored,
            ' and later ones stay unchanged.
            If Err.Number = 13 Then
                TryLoadLocal = True
                Exit Function
            End If

            ' Any other error, such as an I/O failure while opening or reading the file, leads to
            ' a prompt asking the user whether to ignore it; the prompt says that carrying on is
            ' mostly harmless.
            q0Msg = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbNewLine & vbNewLine & _
            "そのまま無視して続行しても、あまり問題ありません。" & vbNewLine & vbNewLine & _
            "無視して、続行しますか？" & vbNewLine & _
            "（無視しない場合、エラー内容の確認と再試行を選べます）"
            q0Ttl = "■ ファイルエラー ■"

            ' Only a result of 2 from n_MsgBox returns False with the error details; any other
            ' result falls through to return True, as if the load had succeeded.
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 2 Then
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                Exit Function
            End If
        End Try

        ' True is returned both after a full read and after an ignored error, so callers cannot
        ' tell the two apart by the result alone.
        TryLoadLocal = True
    End Function
End Module
