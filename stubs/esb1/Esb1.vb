' Stand-in for esb1.exe, the maker's e-stamp program that the 設定 menu starts with " /mit /onn"
' (認印) or " /kak /onn" (角印): shows in a small window which stamp it was asked to make, until the
' user closes it.
Module Esb1
    Sub Main(qArg() As String)
        MessageBox.Show(If(qArg.Contains("/kak"), "角印", "認印") & "を作成します。", "esb1")
    End Sub
End Module
