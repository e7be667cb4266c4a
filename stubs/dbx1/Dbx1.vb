' Stand-in for dbx1.exe, the maker's database tool that ＤＢ最適化 starts with "<folder> <password>":
' compacts each of the program's databases in that folder (mib6x*.mdb, SQLite files under the OleDb
' stand-in) with VACUUM. The password is taken and not used, as in the OleDb stand-in. A missing
' folder or a file that can't be opened is reported on standard error, with exit code 1.
Imports Mono.Data.Sqlite

Module Dbx1
    Function Main(qArg() As String) As Integer
        Dim qFol = qArg(0)
        If Not Directory.Exists(qFol) Then
            Console.Error.WriteLine("dbx1: no folder """ & qFol & """")
            Return 1
        End If
        Dim nRet = 0
        For Each qMdb In Directory.GetFiles(qFol, "mib6x*.mdb")
            Try
                Using oCon As New SqliteConnection("Data Source=" & qMdb & ";FailIfMissing=True")
                    oCon.Open()
                    Call New SqliteCommand("VACUUM", oCon).ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Console.Error.WriteLine("dbx1: " & qMdb & ": " & ex.Message)
                nRet = 1
            End Try
        Next
        Return nRet
    End Function
End Module
