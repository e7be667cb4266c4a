' Stand-in for System.Data.OleDb.OleDbTransaction (Access .mdb files through the Jet OLE DB provider),
' which can't be had on Linux. It is a transaction on the SQLite connection behind the
' OleDbConnection stand-in, through Mono.Data.Sqlite; every command of that connection runs in it.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbTransaction
        Implements IDisposable

        Private oLit As SqliteTransaction

        Friend Sub New(ByVal oTrn As SqliteTransaction)
            oLit = oTrn
        End Sub

        Public Sub Commit()
            oLit_Trn().Commit()
            oLit = Nothing
        End Sub

        ''' <summary>Throws after Commit or when the connection has closed, as OleDb does; the program catches it.</summary>
        Public Sub Rollback()
            oLit_Trn().Rollback()
            oLit = Nothing
        End Sub

        ''' <summary>Rolls back what is not committed yet; calling it again does nothing.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If oLit Is Nothing Then Exit Sub
            Dim oOld As SqliteTransaction = oLit
            oLit = Nothing
            Try
                oOld.Dispose()
            Catch ex As Exception
                ' The connection was closed first, which has already rolled the transaction back.
            End Try
        End Sub

        Private Function oLit_Trn() As SqliteTransaction
            If oLit Is Nothing Then Throw New InvalidOperationException("This transaction has completed; it is no longer usable.")
            Return oLit
        End Function
    End Class

End Namespace
