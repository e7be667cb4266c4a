' The database helpers of the program: open, close and create the .mdb files, issue new record keys
' and look up postcodes. The files are reached through System.Data.OleDb (here the stand-in in
' stubs/OleDb, which keeps each .mdb as a SQLite file). Every function returns True on success and
' False on failure, with the error in nRetErr/qRetErr; none of them throws.
Public Module AccessDb

    ''' <summary>The fixed key of the single-row tables; new keys are issued above it, 16 digits wide.</summary>
    Private Const jIdzBas As Decimal = 1000000000000000D

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：データベースファイルを開く
    '戻り値　：
    '備考　　：A missing file is an error; it is never made here (bMdb_CreDbx does that).
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function bMdb_Open(ByRef oCon As OleDb.OleDbConnection _
                            , ByVal qPthFil As String _
                            , ByVal qPwd As String _
                            , ByRef nRetErr As Integer _
                            , ByRef qRetErr As String) As Boolean
        bMdb_Open = False
        '
        Dim oBld As Common.DbConnectionStringBuilder
        '
        Try
            ' The same object is opened in place, because commands may already be bound to it. A
            ' connection still open on an earlier file is closed first.
            oCon.Close()
            If Not IO.File.Exists(qPthFil) Then
                Throw New IO.FileNotFoundException("ファイルが見つかりません。（" & qPthFil & "）", qPthFil)
            End If
            oBld = New Common.DbConnectionStringBuilder()
            oBld("Provider") = "Microsoft.Jet.OLEDB.4.0"
            oBld("Data Source") = qPthFil
            oBld("Jet OLEDB:Database Password") = qPwd
            oCon.ConnectionString = oBld.ConnectionString
            oCon.Open()
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bMdb_Open_Exit
        End Try
        '
        bMdb_Open = True

bMdb_Open_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：データベースファイルを閉じる
    '戻り値　：
    '備考　　：Quiet on a connection that never opened or is already closed.
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function bMdb_Close(ByRef oCon As OleDb.OleDbConnection _
                            , ByRef nRetErr As Integer _
                            , ByRef qRetErr As String) As Boolean
        bMdb_Close = False
        '
        Try
            oCon.Close()
            oCon.Dispose()
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bMdb_Close_Exit
        End Try
        '
        bMdb_Close = True

bMdb_Close_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：空のデータベースファイルを作成
    '戻り値　：
    '備考　　：The tables are added afterwards with bMdb_CreTbl. An existing file is an error and is
    '          left as it is. The only caller passes False as the third argument; its meaning can't
    '          be told from the callers, and it is not used (nor is the password).
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function bMdb_CreDbx(ByVal qPthFil As String _
                            , ByVal qPwd As String _
                            , ByVal bFlg As Boolean _
                            , ByRef nRetErr As Integer _
                            , ByRef qRetErr As String) As Boolean
        bMdb_CreDbx = False
        '
        Try
            If IO.File.Exists(qPthFil) Then
                Throw New IO.IOException("ファイルが既にあります。（" & qPthFil & "）")
            End If
            ' An empty file is an empty database for the OleDb stand-in (a SQLite file).
            IO.File.Create(qPthFil).Close()
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bMdb_CreDbx_Exit
        End Try
        '
        bMdb_CreDbx = True

bMdb_CreDbx_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：テーブル作成
    '戻り値　：
    '備考　　：qFld is the column list without the surrounding parentheses (qZzf_Sql).
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function bMdb_CreTbl(ByVal oCon As OleDb.OleDbConnection _
                            , ByVal qTbl As String _
                            , ByVal qFld As String _
                            , ByRef nRetErr As Integer _
                            , ByRef qRetErr As String) As Boolean
        bMdb_CreTbl = False
        '
        Dim oCmd As OleDb.OleDbCommand
        '
        Try
            oCmd = New OleDb.OleDbCommand
            With oCmd
                .Connection = oCon
                .CommandText = "CREATE TABLE " & qTbl & " (" & qFld & ");"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bMdb_CreTbl_Exit
        End Try
        '
        bMdb_CreTbl = True

bMdb_CreTbl_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：キー発行
    '戻り値　：
    '備考　　：qRetIdz is a 16-digit key above every key in the table (the first is
    '          1000000000000001). Callers use it for a new row and also add 1, 2, ... to it for
    '          further rows, so every key above it is unused as well. Keys are compared and sorted
    '          as text, which matches their numeric order because all have 16 digits.
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function bMdb_Idz(ByVal oCon As OleDb.OleDbConnection _
                            , ByVal qTbl As String _
                            , ByVal qFld As String _
                            , ByRef qRetIdz As String _
                            , ByRef nRetErr As Integer _
                            , ByRef qRetErr As String) As Boolean
        bMdb_Idz = False
        '
        Dim jMax As Decimal
        Dim oMax As Object
        Dim oCmd As OleDb.OleDbCommand
        '
        jMax = jIdzBas
        Try
            oCmd = New OleDb.OleDbCommand
            With oCmd
                .Connection = oCon
                .CommandText = "SELECT MAX(CAST(" & qFld & " AS INTEGER)) FROM " & qTbl & ";"
                .CommandType = CommandType.Text
                oMax = .ExecuteScalar()
                .Dispose()
            End With
            ' An empty table gives DBNull; keys below the fixed key are never issued.
            If oMax IsNot Nothing AndAlso Not TypeOf oMax Is DBNull Then
                If CDec(oMax) > jMax Then jMax = CDec(oMax)
            End If
            qRetIdz = (jMax + 1).ToString("0000000000000000", Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bMdb_Idz_Exit
        End Try
        '
        bMdb_Idz = True

bMdb_Idz_Exit:
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：郵便番号住所変換
    '戻り値　：nRetHit = number of hits (0 = none), qRetHitA(1..nRetHit) = the hits
    '備考　　：The dictionary zipNN.mde is a database of the stand-in with one table
    '            TblZip ([qZip] nchar(7) = the 7 postcode digits, [qPrf] nchar(10) = prefecture,
    '                    [qAdr] ntext = city and town, both in full-width characters).
    '          nKnd 2 looks up the postcodes of an address: the key starts with a dictionary
    '          address (with or without its prefecture), and each hit is "NNN-NNNN" & qSep &
    '          address, so its first 8 characters are the postcode. Any other nKnd looks up the
    '          addresses of a postcode (digits, with or without a hyphen, in either width), and
    '          each hit is the address. bPrf puts the prefecture in front of the address; bWid
    '          gives its letters, digits and signs full-width, else half-width.
    '          With no dictionary file, the result is True with no hit.
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function bMdb_ZipAdr(ByVal nKnd As Integer _
                            , ByVal bPrf As Boolean _
                            , ByVal bWid As Boolean _
                            , ByVal qPthFil As String _
                            , ByVal qKey As String _
                            , ByVal qSep As String _
                            , ByRef nRetHit As Integer _
                            , ByRef qRetHitA() As String _
                            , ByRef nRetErr As Integer _
                            , ByRef qRetErr As String) As Boolean
        bMdb_ZipAdr = False
        '
        Dim nHit As Integer
        Dim qAdr As String
        Dim qZip As String
        Dim oHit As New List(Of String)
        Dim oCon As OleDb.OleDbConnection
        Dim oCmd As OleDb.OleDbCommand
        Dim oRdr As OleDb.OleDbDataReader
        '
        nRetHit = 0
        ReDim qRetHitA(1)
        '
        oCon = New OleDb.OleDbConnection
        Try
            If IO.File.Exists(qPthFil) Then
                If bMdb_Open(oCon, qPthFil, "", nRetErr, qRetErr) = False Then GoTo bMdb_ZipAdr_Exit
                '
                oCmd = New OleDb.OleDbCommand
                With oCmd
                    .Connection = oCon
                    .CommandType = CommandType.Text
                    Select Case nKnd
                        Case 2
                            .CommandText = "SELECT [qZip],[qPrf],[qAdr] FROM TblZip" _
                                & " WHERE substr(?,1,length([qPrf]||[qAdr]))=[qPrf]||[qAdr]" _
                                & " OR (length([qAdr])>0 AND substr(?,1,length([qAdr]))=[qAdr])" _
                                & " ORDER BY [qZip],[qAdr];"
                            .Parameters.AddWithValue("@qAdr", qZip_Wid(qKey.Trim, True))
                            .Parameters.AddWithValue("@qAdr", qZip_Wid(qKey.Trim, True))
                        Case Else
                            .CommandText = "SELECT [qZip],[qPrf],[qAdr] FROM TblZip WHERE [qZip]=? ORDER BY [qAdr];"
                            ' Only the digits of the key count, so "123-4567", "1234567" and "〒１２３－４５６７" are one postcode.
                            .Parameters.AddWithValue("@qZip", New String(qZip_Wid(qKey, False).Where(Function(c) c >= "0"c AndAlso c <= "9"c).ToArray))
                    End Select
                    oRdr = .ExecuteReader()
                    With oRdr
                        While .Read
                            qAdr = .Item("qAdr").ToString.Trim
                            If bPrf Then qAdr = .Item("qPrf").ToString.Trim & qAdr
                            qAdr = qZip_Wid(qAdr, bWid)
                            Select Case nKnd
                                Case 2
                                    qZip = .Item("qZip").ToString.Trim
                                    qZip = qZip.Substring(0, 3) & "-" & qZip.Substring(3)
                                    oHit.Add(qZip & qSep & qAdr)
                                Case Else
                                    oHit.Add(qAdr)
                            End Select
                        End While
                        .Close()
                    End With
                    .Dispose()
                End With
                '
                If bMdb_Close(oCon, nRetErr, qRetErr) = False Then GoTo bMdb_ZipAdr_Exit
            End If
            '
            ReDim qRetHitA(oHit.Count + 1)
            For nHit = 1 To oHit.Count
                qRetHitA(nHit) = oHit(nHit - 1)
            Next nHit
            nRetHit = oHit.Count
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo bMdb_ZipAdr_Exit
        End Try
        '
        bMdb_ZipAdr = True

bMdb_ZipAdr_Exit:
        If bMdb_ZipAdr = False Then
            Try
                oCon.Close()
            Catch ex As Exception
            End Try
        End If
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '処理概要：英数字・記号・空白の全角／半角変換
    '戻り値　：qTxt with letters, digits, signs and spaces full-width (bWid) or half-width
    '備考　　：Other characters (kana, kanji) are left as they are.
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function qZip_Wid(ByVal qTxt As String, ByVal bWid As Boolean) As String
        Dim oChr() As Char = qTxt.ToCharArray
        Dim nChr As Integer
        For nChr = 0 To oChr.Length - 1
            Dim nCod As Integer = AscW(oChr(nChr))
            If bWid Then
                If nCod >= &H21 AndAlso nCod <= &H7E Then
                    oChr(nChr) = ChrW(nCod + &HFEE0)
                ElseIf nCod = &H20 Then
                    oChr(nChr) = ChrW(&H3000)
                End If
            Else
                If nCod >= &HFF01 AndAlso nCod <= &HFF5E Then
                    oChr(nChr) = ChrW(nCod - &HFEE0)
                ElseIf nCod = &H3000 Then
                    oChr(nChr) = " "c
                End If
            End If
        Next nChr
        Return New String(oChr)
    End Function

End Module
