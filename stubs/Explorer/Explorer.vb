' Stand-in for Windows Explorer (EXPLORER.EXE), which the ヘルプ menu's folder commands start by that
' bare name with "/select, <file>" or "/e, <folder>"; Mono finds it in the current folder (the
' README's start commands run from bin/). Hands the folder to the desktop's file manager with
' xdg-open when there is one, and otherwise prints which folder (and selected file) it was asked
' to open.
Module Explorer
    Sub Main(qArg() As String)
        Dim qLin = String.Join(" ", qArg)
        Dim qPth = qLin.Substring(qLin.IndexOf(","c) + 1).Trim()
        Dim qFol = If(qLin.StartsWith("/select"), Path.GetDirectoryName(qPth), qPth)
        Try
            Process.Start(New ProcessStartInfo("xdg-open", """" & qFol & """") With {.UseShellExecute = False})
        Catch ex As ComponentModel.Win32Exception
            Console.WriteLine("EXPLORER.EXE: open folder " & qFol & If(qFol = qPth, "", ", select " & qPth))
        End Try
    End Sub
End Module
