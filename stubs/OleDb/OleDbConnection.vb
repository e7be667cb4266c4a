' Stand-in for System.Data.OleDb.OleDbConnection (Access .mdb files through the Jet OLE DB provider),
' which can't be had on Linux. The file named by "Data Source" in the connection string is opened as a
' SQLite database through Mono.Data.Sqlite; the provider and the database password are accepted and
' not used. Only the members the program calls are here.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private qCon As String = ""
        Private oLit As SqliteConnection = Nothing

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Jet-style connection string, e.g. "Provider=...;Data Source=C:\x\mib6x000.mdb;Jet OLEDB:Database Password=...".
        ''' Only Data Source is used. Like OleDb, it can't be changed while the connection is open.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                Return qCon
            End Get
            Set(ByVal value As String)
                If oLit IsNot Nothing Then Throw New InvalidOperationException("The connection is open.")
                qCon = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Opens the file named by Data Source. A missing file is an error, as with Jet (SQLite would
        ''' otherwise make a new empty file). A closed connection may be opened again, also on another file.
        ''' </summary>
        Public Sub Open()
            If oLit IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim qPth As String = qLit_Pth(qCon)
            If qPth = "" Then Throw New InvalidOperationException("The connection string names no Data Source.")
            If Not File.Exists(qPth) Then Throw New FileNotFoundException("Could not find file '" & qPth & "'.", qPth)
            Dim oBld As New SqliteConnectionStringBuilder()
            oBld.DataSource = qPth
            oBld.FailIfMissing = True
            Dim oNew As New SqliteConnection(oBld.ConnectionString)
            Try
                oNew.Open()
            Catch
                oNew.Dispose()
                Throw
            End Try
            oLit = oNew
        End Sub

        ''' <summary>Closes the connection; calling it again, or on a connection never opened, does nothing.</summary>
        Public Sub Close()
            If oLit Is Nothing Then Exit Sub
            Dim oOld As SqliteConnection = oLit
            oLit = Nothing
            oOld.Close()
            oOld.Dispose()
        End Sub

        ''' <summary>Same as Close; the object stays usable (the program closes and disposes it more than once).</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Lite.BeginTransaction())
        End Function

        ''' <summary>The open SQLite connection, for the command and the transaction.</summary>
        Friend ReadOnly Property Lite As SqliteConnection
            Get
                If oLit Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
                Return oLit
            End Get
        End Property

        ''' <summary>
        ''' The file path in the connection string. Paths written with "\" (as the program builds them)
        ''' are turned into this system's form, because SQLite opens the file itself, outside Mono's path mapping.
        ''' </summary>
        Private Shared Function qLit_Pth(ByVal qCst As String) As String
            Dim oBld As New DbConnectionStringBuilder()
            Dim oVal As Object = Nothing
            oBld.ConnectionString = qCst
            If Not oBld.TryGetValue("Data Source", oVal) OrElse oVal Is Nothing Then Return ""
            Dim qPth As String = oVal.ToString.Trim
            If Path.DirectorySeparatorChar <> "\"c Then qPth = qPth.Replace("\"c, Path.DirectorySeparatorChar)
            Return qPth
        End Function
    End Class

End Namespace
