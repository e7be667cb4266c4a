' The common helper library of the program: shared work fields, the message box, the registry and
' the string, number and date converters. The screen, file and path helpers that the launcher
' shares are in MessageDialogs.ScreenAndPaths.vb, the dialog and form helpers in
' MessageDialogs.FormsAndFileDialogs.vb, and the file, web, mail, printer and start-up helpers in
' MessageDialogs.FilesWebMail.vb.
Partial Public Module MessageDialogs

#Region "Fields"

    Public q0Msg As String = ""                                                 'メッセージ本文
    Public q0Ttl As String = ""                                                 'メッセージタイトル
    Public q0Dmy As String = ""                                                 '戻り値の捨て場（文字列）
    Public b0Dmy As Boolean = False                                             '戻り値の捨て場（真偽）
    Public n0Dmy As Integer = 0                                                 '戻り値の捨て場（整数）
    Public q0DmyA As String() = New String(0) {}                                '戻り値の捨て場（文字列配列）
    ''' <summary>
    ''' Event switch of the forms: handlers return at once while it is False, so values can be
    ''' written into controls without running them.
    ''' </summary>
    Public b0Evt As Boolean = True                                              'イベント制御
    ''' <summary>
    ''' Link values handed between a caller and the form it opens: q0Lnk the kind, n0Lnk a count
    ''' and n0LnkA the numbers (1-based), q0LnkA texts (1-based).
    ''' </summary>
    Public q0Lnk As String = ""                                                 'リンク文字列
    Public n0Lnk As Integer = 0                                                 'リンク数
    Public n0LnkA As Integer() = New Integer(0) {}                              'リンク数値配列
    Public q0LnkA As String() = New String(0) {}                                'リンク文字列配列

#End Region

#Region "MsgBox"

    ''' <summary>
    ''' Shows q0Msg-style text in the program's message box and returns the answer.
    ''' nKnd: 1 information (OK), 2 question (OK / Cancel), -2 question (Yes / No / Cancel),
    ''' 3 warning (OK), 4 error (OK).
    ''' Returns 1 for OK or Yes, 2 for Cancel (kind 2) or No (kind -2), 3 for Cancel (kind -2).
    ''' nSec: the box closes by itself after this many seconds (0 or less: never). A box closed
    ''' that way, or with the close box or Esc, answers like its last button (OK for one-button
    ''' boxes, Cancel for questions).
    ''' bDefFst: True puts the focus on the first button, False on the second one (used where OK
    ''' would do something that can not be undone).
    ''' </summary>
    Function n_MsgBox(ByVal nKnd As Integer, ByVal qMsg As String, ByVal qTtl As String, _
            ByVal nSec As Integer, ByVal bDefFst As Boolean) As Integer

        Dim qBtn() As String
        Dim nAns() As Integer
        Dim oIco As Icon

        Select Case nKnd
            Case 2
                qBtn = New String() {"ＯＫ", "キャンセル"}
                nAns = New Integer() {1, 2}
                oIco = SystemIcons.Question
            Case -2
                qBtn = New String() {"はい(&Y)", "いいえ(&N)", "キャンセル"}
                nAns = New Integer() {1, 2, 3}
                oIco = SystemIcons.Question
            Case 3
                qBtn = New String() {"ＯＫ"}
                nAns = New Integer() {1}
                oIco = SystemIcons.Warning
            Case 4
                qBtn = New String() {"ＯＫ"}
                nAns = New Integer() {1}
                oIco = SystemIcons.Error
            Case Else
                qBtn = New String() {"ＯＫ"}
                nAns = New Integer() {1}
                oIco = SystemIcons.Information
        End Select

        Using oFrm As New MsgBoxForm(qMsg, qTtl, oIco, qBtn, nAns, nSec, If(bDefFst, 0, 1))
            oFrm.ShowDialog()
            n_MsgBox = oFrm.nAns
        End Using

    End Function

    ''' <summary>
    ''' The message box window of n_MsgBox: an icon, the text and up to three buttons.
    ''' </summary>
    Private Class MsgBoxForm
        Inherits Form

        Public nAns As Integer = 0

        Private ReadOnly nAnsA() As Integer
        Private WithEvents TmrCls As System.Windows.Forms.Timer

        Public Sub New(ByVal qMsg As String, ByVal qTtl As String, ByVal oIco As Icon, _
                ByVal qBtn() As String, ByVal nAnsBtn() As Integer, ByVal nSec As Integer, ByVal nDef As Integer)

            Dim oIcoBox As New PictureBox
            Dim oLbl As New Label
            Dim oPnl As New FlowLayoutPanel
            Dim i As Integer

            nAnsA = nAnsBtn
            ' Esc, the close box and the timer answer like the last button.
            nAns = nAnsA(nAnsA.Length - 1)

            Me.Text = If(qTtl, "")
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.TopMost = True
            Me.AutoSize = True
            Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
            Me.Padding = New Padding(12)
            Me.KeyPreview = True

            With oIcoBox
                .Image = oIco.ToBitmap()
                .SizeMode = PictureBoxSizeMode.AutoSize
                .Location = New Point(12, 12)
            End With

            With oLbl
                .AutoSize = True
                .MaximumSize = New Size(560, 0)
                .Text = If(qMsg, "")
                .Location = New Point(60, 14)
                .UseMnemonic = False
            End With

            With oPnl
                .FlowDirection = FlowDirection.LeftToRight
                .AutoSize = True
                .AutoSizeMode = AutoSizeMode.GrowAndShrink
                .WrapContents = False
            End With

            For i = 0 To qBtn.Length - 1
                Dim oBtn As New Button
                oBtn.Text = qBtn(i)
                oBtn.AutoSize = True
                oBtn.MinimumSize = New Size(88, 26)
                oBtn.Tag = i
                AddHandler oBtn.Click, AddressOf Btn_Click
                oPnl.Controls.Add(oBtn)
            Next

            Me.Controls.Add(oIcoBox)
            Me.Controls.Add(oLbl)
            Me.Controls.Add(oPnl)

            ' The buttons go below the text (or the icon, when the text is shorter), to the right.
            oLbl.AutoSize = False
            oLbl.Size = oLbl.GetPreferredSize(New Size(560, 0))
            If oLbl.Width > 560 Then oLbl.Size = New Size(560, oLbl.GetPreferredSize(New Size(560, 0)).Height)
            Dim nTop As Integer = Math.Max(oLbl.Bottom, oIcoBox.Bottom) + 16
            Dim nWid As Integer = Math.Max(oLbl.Right, oPnl.PreferredSize.Width + 12)
            oPnl.Location = New Point(Math.Max(12, nWid - oPnl.PreferredSize.Width), nTop)

            If nDef > qBtn.Length - 1 Then nDef = qBtn.Length - 1
            Me.AcceptButton = CType(oPnl.Controls(nDef), Button)
            Me.ActiveControl = oPnl.Controls(nDef)

            If nSec > 0 Then
                TmrCls = New System.Windows.Forms.Timer
                TmrCls.Interval = nSec * 1000
                TmrCls.Start()
            End If

        End Sub

        Private Sub Btn_Click(ByVal sender As Object, ByVal e As EventArgs)
            nAns = nAnsA(CInt(CType(sender, Button).Tag))
            Me.Close()
        End Sub

        Private Sub TmrCls_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TmrCls.Tick
            TmrCls.Stop()
            Me.Close()
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Escape Then
                Me.Close()
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso TmrCls IsNot Nothing Then TmrCls.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

#End Region

#Region "Reg"

    ''' <summary>
    ''' Reads, writes or deletes one value of the program's settings in the user's registry, under
    ''' Software\VB and VBA Program Settings\qApp\qSec (Mono keeps it in ~/.mono/registry).
    ''' nKnd: 1 reads the value into qVal ("" when there is none), 2 writes qVal, 4 deletes the
    ''' value (a missing value is no error). Returns False with the error when the registry fails.
    ''' </summary>
    Function b_Reg(ByVal nKnd As Integer, ByVal qApp As String, ByVal qSec As String, ByVal qKey As String, _
            ByRef qVal As String, _
            Optional ByRef nRetErr As Integer = 0, _
            Optional ByRef qRetErr As String = "" _
    ) As Boolean

        Dim qPth As String = "Software\VB and VBA Program Settings\" & qApp & "\" & qSec
        Dim oKey As Microsoft.Win32.RegistryKey = Nothing

        b_Reg = False

        Try
            Select Case nKnd
                Case 1
                    qVal = ""
                    oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(qPth, False)
                    If oKey IsNot Nothing Then
                        Dim oVal As Object = oKey.GetValue(qKey)
                        If oVal IsNot Nothing Then qVal = oVal.ToString()
                    End If
                Case 2
                    oKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(qPth)
                    oKey.SetValue(qKey, If(qVal, ""))
                Case 4
                    oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(qPth, True)
                    If oKey IsNot Nothing Then oKey.DeleteValue(qKey, False)
                Case Else
                    nRetErr = 5
                    qRetErr = "b_Reg: unknown kind " & nKnd.ToString()
                    Exit Function
            End Select
            b_Reg = True

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
        Finally
            If oKey IsNot Nothing Then oKey.Close()
        End Try

    End Function

#End Region

#Region "Conversion"

    ' Numbers are read with the invariant culture (the program writes them with "." and "," the
    ' same way on every machine).
    Private ReadOnly o0NumCul As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

    ''' <summary>
    ''' Text (or any value) to Decimal: blanks and text that is no number give 0.
    ''' Thousands separators, a sign and a decimal point are allowed.
    ''' </summary>
    Function j_Cchg(ByVal oVal As Object) As Decimal
        Dim jRet As Decimal = 0D
        If oVal Is Nothing OrElse TypeOf oVal Is DBNull Then Return 0D
        If TypeOf oVal Is Decimal Then Return CDec(oVal)
        If TypeOf oVal Is Boolean Then Return If(CBool(oVal), -1D, 0D)
        Dim qVal As String = Convert.ToString(oVal, o0NumCul).Trim()
        If qVal = "" Then Return 0D
        If Decimal.TryParse(qVal, System.Globalization.NumberStyles.Number Or System.Globalization.NumberStyles.AllowExponent, o0NumCul, jRet) Then
            Return jRet
        End If
        ' Full-width digits as typed in Japanese text.
        qVal = StrConv(qVal, VbStrConv.Narrow)
        If Decimal.TryParse(qVal, System.Globalization.NumberStyles.Number Or System.Globalization.NumberStyles.AllowExponent, o0NumCul, jRet) Then
            Return jRet
        End If
        Return 0D
    End Function

    ''' <summary>
    ''' Text to Integer, rounded half away from zero; blanks, text that is no number and values
    ''' outside the Integer range give 0.
    ''' </summary>
    Function n_Cchg(ByVal oVal As Object) As Integer
        Dim jVal As Decimal = j_Cchg(oVal)
        jVal = Math.Round(jVal, 0, MidpointRounding.AwayFromZero)
        If jVal > Integer.MaxValue OrElse jVal < Integer.MinValue Then Return 0
        Return CInt(jVal)
    End Function

    ''' <summary>
    ''' Text to Double; blanks and text that is no number give 0.
    ''' </summary>
    Function d_Cchg(ByVal oVal As Object) As Double
        Dim dRet As Double = 0
        If oVal Is Nothing OrElse TypeOf oVal Is DBNull Then Return 0
        If TypeOf oVal Is Double Then Return CDbl(oVal)
        Dim qVal As String = StrConv(Convert.ToString(oVal, o0NumCul).Trim(), VbStrConv.Narrow)
        If qVal = "" Then Return 0
        If Double.TryParse(qVal, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, o0NumCul, dRet) Then
            Return dRet
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Text to Single; blanks and text that is no number give 0.
    ''' </summary>
    Function s_Cchg(ByVal oVal As Object) As Single
        Return CSng(d_Cchg(oVal))
    End Function

    ''' <summary>
    ''' Text (or any value) to Boolean: "True"/"False" in any case, numbers (0 is False, any other
    ''' number True); anything else is False.
    ''' </summary>
    Function b_Cchg(ByVal oVal As Object) As Boolean
        If oVal Is Nothing OrElse TypeOf oVal Is DBNull Then Return False
        If TypeOf oVal Is Boolean Then Return CBool(oVal)
        Dim qVal As String = Convert.ToString(oVal, o0NumCul).Trim()
        Dim bRet As Boolean = False
        If Boolean.TryParse(qVal, bRet) Then Return bRet
        Dim dVal As Double = 0
        If Double.TryParse(qVal, System.Globalization.NumberStyles.Float, o0NumCul, dVal) Then Return dVal <> 0
        Return False
    End Function

    ''' <summary>
    ''' Double to a money value (Decimal with four decimals, like the Currency type).
    ''' </summary>
    Function j_Cmny(ByVal dVal As Double) As Decimal
        If Double.IsNaN(dVal) OrElse Double.IsInfinity(dVal) Then Return 0D
        If dVal > CDbl(Decimal.MaxValue) OrElse dVal < CDbl(Decimal.MinValue) Then Return 0D
        Return Math.Round(CDec(dVal), 4, MidpointRounding.AwayFromZero)
    End Function

#End Region

#Region "Round"

    ''' <summary>
    ''' Rounds jVal to nDcl decimals (0: whole numbers; a negative count counts as 0) the way the
    ''' fraction setting nKnd says: 1 rounds up (away from zero), 3 cuts off (towards zero), 2 and
    ''' any other kind round half up (4 down, 5 up, away from zero).
    ''' </summary>
    Function j_Num45(ByVal nKnd As Integer, ByVal jVal As Decimal, ByVal nDcl As Integer) As Decimal

        Dim jPow As Decimal = 1D
        Dim jAbs As Decimal = Math.Abs(jVal)
        Dim jRet As Decimal
        Dim i As Integer

        If nDcl < 0 Then nDcl = 0
        If nDcl > 20 Then nDcl = 20
        For i = 1 To nDcl
            jPow = jPow * 10D
        Next

        Select Case nKnd
            Case 1                                                              '切上
                jRet = Decimal.Ceiling(jAbs * jPow) / jPow
            Case 3                                                              '切捨
                jRet = Decimal.Truncate(jAbs * jPow) / jPow
            Case Else                                                           '四捨五入
                jRet = Math.Round(jAbs, nDcl, MidpointRounding.AwayFromZero)
        End Select

        If jVal < 0D Then jRet = -jRet
        Return jRet

    End Function

    ''' <summary>
    ''' Splits jMny into tax-inclusive, net and tax amounts at the rate jRte (a fraction: 0.1 for
    ''' 10 %). nKnd 1 to 3: jMny is the net amount and the tax is added; 4 to 6: jMny includes the
    ''' tax and the tax is taken out; the fraction of the tax is rounded up (1, 4), half up (2, 5)
    ''' or cut off (3, 6) to nDcl decimals. 7 and any other kind: no tax, all three amounts but the
    ''' tax are jMny.
    ''' </summary>
    Sub a_MnyTax(ByVal nKnd As Integer, ByVal nDcl As Integer, ByVal jRte As Decimal, ByVal jMny As Decimal, _
            ByRef jRetInc As Decimal, ByRef jRetNon As Decimal, ByRef jRetTax As Decimal)

        Select Case nKnd
            Case 1, 2, 3                                                        '外税
                jRetNon = jMny
                jRetTax = j_Num45(nKnd, jMny * jRte, nDcl)
                jRetInc = jRetNon + jRetTax
            Case 4, 5, 6                                                        '内税
                jRetInc = jMny
                jRetTax = j_Num45(nKnd - 3, jMny * jRte / (1D + jRte), nDcl)
                jRetNon = jRetInc - jRetTax
            Case Else                                                           '税なし
                jRetInc = jMny
                jRetNon = jMny
                jRetTax = 0D
        End Select

    End Sub

    ''' <summary>
    ''' Formats jVal with nDcl decimals (rounded half up; a negative count counts as 0), with
    ''' thousands separators when bCma is set. bZero False gives "" for zero. nKta is the number
    ''' of whole digits the field is made for; longer numbers are still printed in full.
    ''' </summary>
    Function q_NumFmt(ByVal bCma As Boolean, ByVal bZero As Boolean, ByVal nKta As Integer, _
            ByVal nDcl As Integer, ByVal jVal As Decimal) As String

        Dim qFmt As String

        If nDcl < 0 Then nDcl = 0
        If (Not bZero) AndAlso jVal = 0D Then Return ""

        qFmt = If(bCma, "#,##0", "0")
        If nDcl > 0 Then qFmt = qFmt & "." & New String("0"c, nDcl)

        Return Math.Round(jVal, Math.Min(nDcl, 28), MidpointRounding.AwayFromZero).ToString(qFmt, o0NumCul)

    End Function

#End Region

#Region "Date"

    ''' <summary>
    ''' Today ("now") or a date text (yyyy/m/d, yyyy-m-d, yyyymmdd, yyyy年m月d日, full-width digits
    ''' too) as the number yyyymmdd; anything else, the empty mask ____/__/__ included, is 0.
    ''' </summary>
    Function n_Dte(ByVal qDte As String) As Integer

        Dim oDte As Date
        Dim qVal As String

        If qDte Is Nothing Then Return 0
        qVal = StrConv(qDte.Trim(), VbStrConv.Narrow)
        If qVal = "" Then Return 0

        If qVal.ToLowerInvariant() = "now" Then
            oDte = Date.Today
        ElseIf Not Date.TryParseExact(qVal, _
                New String() {"yyyy/M/d", "yyyy-M-d", "yyyy.M.d", "yyyyMMdd", "yyyy年M月d日", "yyyy/M/d H:m:s", "yyyy/M/d H:m"}, _
                o0NumCul, System.Globalization.DateTimeStyles.AllowWhiteSpaces, oDte) Then
            Return 0
        End If

        Return oDte.Year * 10000 + oDte.Month * 100 + oDte.Day

    End Function

    ''' <summary>
    ''' The time now ("now") or a time text (H:m:s, H:m, HHmmss) as the number hhmmss; anything
    ''' else is 0.
    ''' </summary>
    Function n_Tme(ByVal qTme As String) As Integer

        Dim oTme As Date

        If qTme Is Nothing Then Return 0
        qTme = StrConv(qTme.Trim(), VbStrConv.Narrow)
        If qTme.ToLowerInvariant() = "now" Then
            oTme = Date.Now
        ElseIf Not Date.TryParseExact(qTme, New String() {"H:m:s", "H:m", "HHmmss"}, o0NumCul, _
                System.Globalization.DateTimeStyles.AllowWhiteSpaces, oTme) Then
            Return 0
        End If

        Return oTme.Hour * 10000 + oTme.Minute * 100 + oTme.Second

    End Function

    ''' <summary>
    ''' The number hhmmss as "hh:mm:ss"; a number that is no time gives "".
    ''' </summary>
    Function q_Tme(ByVal nTme As Integer) As String
        Dim nHou As Integer = nTme \ 10000
        Dim nMin As Integer = (nTme \ 100) Mod 100
        Dim nSec As Integer = nTme Mod 100
        If nTme < 0 OrElse nHou > 23 OrElse nMin > 59 OrElse nSec > 59 Then Return ""
        Return nHou.ToString("00") & ":" & nMin.ToString("00") & ":" & nSec.ToString("00")
    End Function

    ''' <summary>
    ''' The date number yyyymmdd (-1: today) as text. It is returned as Object so that callers can
    ''' both join it to text and hand it to date functions (DateDiff reads "yyyy/MM/dd").
    ''' nFmt: 11 "2024/05/01", 12 "2024/5/1", 21 "2024年5月1日", 22 "２０２４年　５月　１日"
    ''' (full-width, month and day two wide), 23 "2024年05月01日"; any other format is 11.
    ''' bEra writes the year as a Japanese era year (令和6 and so on) instead.
    ''' A number that is no date gives "".
    ''' </summary>
    Function q_Dte(ByVal nDte As Integer, ByVal bEra As Boolean, ByVal nFmt As Integer) As Object

        Dim oDte As Date
        Dim qYer As String
        Dim nYer As Integer
        Dim qEra As String = ""
        Dim qRet As String

        If nDte = -1 Then
            oDte = Date.Today
        Else
            Try
                oDte = New Date(nDte \ 10000, (nDte \ 100) Mod 100, nDte Mod 100)
            Catch ex As ArgumentOutOfRangeException
                Return ""
            End Try
        End If

        nYer = oDte.Year
        If bEra Then a_EraYer(oDte, qEra, nYer)

        Select Case nFmt
            Case 12
                qRet = qEra & nYer.ToString() & "/" & oDte.Month.ToString() & "/" & oDte.Day.ToString()
            Case 21
                qRet = qEra & nYer.ToString() & "年" & oDte.Month.ToString() & "月" & oDte.Day.ToString() & "日"
            Case 22
                qYer = If(bEra, nYer.ToString().PadLeft(2), nYer.ToString())
                qRet = qEra & qYer & "年" & oDte.Month.ToString().PadLeft(2) & "月" & oDte.Day.ToString().PadLeft(2) & "日"
                qRet = StrConv(qRet, VbStrConv.Wide)
            Case 23
                qYer = If(bEra, nYer.ToString("00"), nYer.ToString("0000"))
                qRet = qEra & qYer & "年" & oDte.Month.ToString("00") & "月" & oDte.Day.ToString("00") & "日"
            Case Else
                qYer = If(bEra, nYer.ToString("00"), nYer.ToString("0000"))
                qRet = qEra & qYer & "/" & oDte.Month.ToString("00") & "/" & oDte.Day.ToString("00")
        End Select

        Return qRet

    End Function

    ''' <summary>
    ''' The Japanese era name and year of a date (from 明治 on; earlier dates keep the western year).
    ''' </summary>
    Private Sub a_EraYer(ByVal oDte As Date, ByRef qRetEra As String, ByRef nRetYer As Integer)
        Dim oStt() As Date = {New Date(2019, 5, 1), New Date(1989, 1, 8), New Date(1926, 12, 25), New Date(1912, 7, 30), New Date(1868, 1, 25)}
        Dim qNme() As String = {"令和", "平成", "昭和", "大正", "明治"}
        Dim i As Integer
        qRetEra = ""
        nRetYer = oDte.Year
        For i = 0 To oStt.Length - 1
            If oDte >= oStt(i) Then
                qRetEra = qNme(i)
                nRetYer = oDte.Year - oStt(i).Year + 1
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "String"

    ' Byte lengths are counted in Shift-JIS, the code page of the program's printed widths.
    Private ReadOnly o0Sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' Doubles each apostrophe, so the text can stand inside '...' in SQL.
    ''' </summary>
    Function q_RplApo(ByVal qVal As String) As String
        If qVal Is Nothing Then Return ""
        Return qVal.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The first nLen characters (nKnd 0) or Shift-JIS bytes (nKnd 1) of qVal; all of it when it is
    ''' shorter, "" for a length of 0 or less.
    ''' </summary>
    Function q_StrLft(ByVal qVal As String, ByVal nLen As Integer, ByVal nKnd As Integer) As String
        If qVal Is Nothing OrElse nLen <= 0 Then Return ""
        If nKnd = 1 Then Return q_MidB(qVal, 1, nLen)
        If nLen >= qVal.Length Then Return qVal
        Return qVal.Substring(0, nLen)
    End Function

    ''' <summary>
    ''' The last nLen characters (nKnd 0) or Shift-JIS bytes (nKnd 1) of qVal; all of it when it is
    ''' shorter, "" for a length of 0 or less.
    ''' </summary>
    Function q_StrRit(ByVal qVal As String, ByVal nLen As Integer, ByVal nKnd As Integer) As String
        If qVal Is Nothing OrElse nLen <= 0 Then Return ""
        If nKnd = 1 Then
            Dim nAll As Integer = n_LenB(qVal)
            If nLen >= nAll Then Return qVal
            Return q_MidB(qVal, nAll - nLen + 1, nLen)
        End If
        If nLen >= qVal.Length Then Return qVal
        Return qVal.Substring(qVal.Length - nLen)
    End Function

    ''' <summary>
    ''' nLen characters of qVal from the 1-based position nStt; "" where the text ends earlier.
    ''' </summary>
    Function q_Mid(ByVal qVal As String, ByVal nStt As Integer, ByVal nLen As Integer) As String
        If qVal Is Nothing OrElse nLen <= 0 Then Return ""
        If nStt < 1 Then nStt = 1
        If nStt > qVal.Length Then Return ""
        Return qVal.Substring(nStt - 1, Math.Min(nLen, qVal.Length - nStt + 1))
    End Function

    ''' <summary>
    ''' Length of qVal in Shift-JIS bytes (full-width characters count 2).
    ''' </summary>
    Function n_LenB(ByVal qVal As String) As Integer
        If qVal Is Nothing Then Return 0
        Return o0Sjis.GetByteCount(qVal)
    End Function

    ''' <summary>
    ''' The part of qVal from Shift-JIS byte nStt (1-based) that is nLen bytes long. A character
    ''' belongs to the part where its first byte lies, so cutting a text into parts of nLen bytes
    ''' keeps every character once (a part ending in the middle of a full-width character takes
    ''' the whole character).
    ''' </summary>
    Function q_MidB(ByVal qVal As String, ByVal nStt As Integer, ByVal nLen As Integer) As String

        Dim oSb As New System.Text.StringBuilder
        Dim nPos As Integer = 1
        Dim nEnd As Integer
        Dim i As Integer
        Dim nChr As Integer

        If qVal Is Nothing OrElse nLen <= 0 Then Return ""
        If nStt < 1 Then nStt = 1
        nEnd = nStt + nLen - 1

        i = 0
        Do While i < qVal.Length
            ' A surrogate pair is one character.
            nChr = If(Char.IsHighSurrogate(qVal(i)) AndAlso i + 1 < qVal.Length, 2, 1)
            If nPos > nEnd Then Exit Do
            If nPos >= nStt Then oSb.Append(qVal, i, nChr)
            nPos += o0Sjis.GetByteCount(qVal.Substring(i, nChr))
            i += nChr
        Loop

        Return oSb.ToString()

    End Function

    ''' <summary>
    ''' Replaces every qOld in qVal by qNew (nKnd 0: exact case; any other kind ignores case).
    ''' </summary>
    Function q_StrRpl(ByVal qVal As String, ByVal qOld As String, ByVal qNew As String, ByVal nKnd As Integer) As String
        If qVal Is Nothing Then Return ""
        If qOld Is Nothing OrElse qOld = "" Then Return qVal
        Return Replace(qVal, qOld, If(qNew, ""), 1, -1, If(nKnd = 0, CompareMethod.Binary, CompareMethod.Text))
    End Function

    ''' <summary>
    ''' Adds qAdd to qBas as a new row (nKnd 0, CR LF between) or a new cell (any other kind, tab
    ''' between); an empty qBas gives qAdd alone.
    ''' </summary>
    Function q_StrAdd(ByVal qBas As String, ByVal qAdd As String, ByVal nKnd As Integer) As String
        If qBas Is Nothing OrElse qBas = "" Then Return If(qAdd, "")
        Return qBas & If(nKnd = 0, vbCrLf, vbTab) & If(qAdd, "")
    End Function

    ''' <summary>
    ''' 1-based position of qFnd in qVal from position nStt (0: not found). bFzy ignores the
    ''' difference of upper and lower case, full and half width, and hiragana and katakana.
    ''' </summary>
    Function n_Instr(ByVal qVal As String, ByVal qFnd As String, ByVal bFzy As Boolean, ByVal nStt As Integer) As Integer

        Dim nPos As Integer

        If qVal Is Nothing Then qVal = ""
        If qFnd Is Nothing Then qFnd = ""
        If nStt < 1 Then nStt = 1
        If nStt > qVal.Length + 1 Then Return 0
        If qFnd = "" Then Return nStt

        If bFzy Then
            nPos = System.Globalization.CultureInfo.InvariantCulture.CompareInfo.IndexOf(qVal, qFnd, nStt - 1, _
                    System.Globalization.CompareOptions.IgnoreCase Or _
                    System.Globalization.CompareOptions.IgnoreWidth Or _
                    System.Globalization.CompareOptions.IgnoreKanaType)
        Else
            nPos = qVal.IndexOf(qFnd, nStt - 1, StringComparison.Ordinal)
        End If

        Return nPos + 1

    End Function

    ''' <summary>
    ''' The number after qNbr: the last run of digits is counted up by one, keeping its width
    ''' ("A-0099" gives "A-0100", "99" gives "100"). Text without digits gives "".
    ''' </summary>
    Function q_NbrNxt(ByVal qNbr As String) As String

        Dim nEnd As Integer
        Dim nStt As Integer
        Dim oDig() As Char
        Dim i As Integer

        If qNbr Is Nothing Then Return ""
        qNbr = qNbr.TrimEnd()

        nEnd = qNbr.Length - 1
        Do While nEnd >= 0 AndAlso Not (qNbr(nEnd) >= "0"c AndAlso qNbr(nEnd) <= "9"c)
            nEnd -= 1
        Loop
        If nEnd < 0 Then Return ""
        nStt = nEnd
        Do While nStt > 0 AndAlso qNbr(nStt - 1) >= "0"c AndAlso qNbr(nStt - 1) <= "9"c
            nStt -= 1
        Loop

        ' Counts up digit by digit from the right, so runs of any length work.
        oDig = qNbr.Substring(nStt, nEnd - nStt + 1).ToCharArray()
        For i = oDig.Length - 1 To 0 Step -1
            If oDig(i) = "9"c Then
                oDig(i) = "0"c
            Else
                oDig(i) = ChrW(AscW(oDig(i)) + 1)
                Exit For
            End If
        Next
        ' All nines: one more digit in front ("99" gives "100").
        Return qNbr.Substring(0, nStt) & If(i < 0, "1", "") & New String(oDig) & qNbr.Substring(nEnd + 1)

    End Function

#End Region

#Region "Clip"

    ' Clip text is the sheet's copy text: a tab between cells and CR LF between rows.

    ''' <summary>
    ''' The rows of a text, split at each line break (CR LF, or LF alone).
    ''' </summary>
    Private Function qZz_Lin(ByVal qTxt As String) As String()
        Return qTxt.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
    End Function

    ''' <summary>
    ''' Splits clip text into its rows: qRetAry(1) to qRetAry(nRetRowS), index 0 unused.
    ''' An empty text gives nRetRowS = -1 and qRetAry with the single empty slot 0.
    ''' </summary>
    Sub a_ClpAryRow(ByVal qClp As String, ByRef nRetRowS As Integer, ByRef qRetAry() As String)
        Dim qLin() As String
        If qClp Is Nothing OrElse qClp = "" Then
            nRetRowS = -1
            qRetAry = New String(0) {""}
            Exit Sub
        End If
        qLin = qZz_Lin(qClp)
        nRetRowS = qLin.Length
        ReDim qRetAry(nRetRowS)
        qRetAry(0) = ""
        Array.Copy(qLin, 0, qRetAry, 1, nRetRowS)
    End Sub

    ''' <summary>
    ''' Splits one row of clip text into its cells: qRetAry(1) to qRetAry(nRetColS), index 0
    ''' unused. An empty text gives nRetColS = -1 and qRetAry with the single empty slot 0. The
    ''' line break that closes a row of clip text is not part of its last cell.
    ''' </summary>
    Sub a_ClpAryCol(ByVal qClp As String, ByRef nRetColS As Integer, ByRef qRetAry() As String)
        Dim qCel() As String
        If qClp IsNot Nothing AndAlso qClp.EndsWith(vbCrLf) Then qClp = qClp.Substring(0, qClp.Length - 2)
        If qClp Is Nothing OrElse qClp = "" Then
            nRetColS = -1
            qRetAry = New String(0) {""}
            Exit Sub
        End If
        qCel = qClp.Split(CChar(vbTab))
        nRetColS = qCel.Length
        ReDim qRetAry(nRetColS)
        qRetAry(0) = ""
        Array.Copy(qCel, 0, qRetAry, 1, nRetColS)
    End Sub

    ''' <summary>
    ''' Number of rows in clip text; 0 for an empty text. The line break that closes every row
    ''' of clip text starts no further row.
    ''' </summary>
    Function n_ClpRowS(ByVal qClp As String) As Integer
        If qClp Is Nothing OrElse qClp = "" Then Return 0
        If qClp.EndsWith(vbLf) Then qClp = qClp.Substring(0, qClp.Length - If(qClp.EndsWith(vbCrLf), 2, 1))
        Return qZz_Lin(qClp).Length
    End Function

    ''' <summary>
    ''' Number of lines in a text read from a file (the same lines a_ClpAryRow gives); 0 for an
    ''' empty text. Callers cut one closing line break first when it ends a file.
    ''' </summary>
    Function n_TxtRowS(ByVal qTxt As String) As Integer
        If qTxt Is Nothing OrElse qTxt = "" Then Return 0
        Return qZz_Lin(qTxt).Length
    End Function

#End Region

#Region "Small"

    ''' <summary>
    ''' Puts n1 and n2 in ascending order (bAsc True) or swaps them (bAsc False).
    ''' </summary>
    Sub a_SwapInt(ByVal bAsc As Boolean, ByRef n1 As Integer, ByRef n2 As Integer)
        Dim nWrk As Integer
        If bAsc AndAlso n1 <= n2 Then Exit Sub
        nWrk = n1
        n1 = n2
        n2 = nWrk
    End Sub

    ''' <summary>
    ''' The red, green and blue parts (0 to 255) of a colour.
    ''' </summary>
    Sub a_DivRGB(ByVal oClr As Color, ByRef nRetR As Integer, ByRef nRetG As Integer, ByRef nRetB As Integer)
        nRetR = oClr.R
        nRetG = oClr.G
        nRetB = oClr.B
    End Sub

    ''' <summary>
    ''' Waits dSec seconds (the screen is not redrawn meanwhile).
    ''' </summary>
    Sub a_Sleep(ByVal dSec As Double)
        If dSec <= 0 Then Exit Sub
        System.Threading.Thread.Sleep(CInt(Math.Min(dSec * 1000, Integer.MaxValue)))
    End Sub

#End Region

#Region "PwdEnc"

    ' The program's own reversible encoding of data it writes and reads back itself (master .msx
    ' files, the mail password line of the .lcl file, some registry values): the UTF-8 bytes of the
    ' text are mixed with a running key and written as one line of Base64 text. It keeps the data
    ' from being read at a glance; it is no protection against a determined reader.
    Private Const q0PwdKey As String = "mib6-own-encoding"

    Private Function bZz_PwdMix(ByVal bytDat() As Byte) As Byte()
        Dim bytKey() As Byte = System.Text.Encoding.ASCII.GetBytes(q0PwdKey)
        Dim bytRet(bytDat.Length - 1) As Byte
        Dim i As Integer
        For i = 0 To bytDat.Length - 1
            bytRet(i) = CByte(bytDat(i) Xor bytKey(i Mod bytKey.Length) Xor CByte((i * 31 + 7) And &HFF))
        Next
        Return bytRet
    End Function

    ''' <summary>
    ''' Encodes qTxt (any text, line breaks too) as one line. bRetErr is set to True when it fails.
    ''' </summary>
    Function q_PwdEnc(ByVal qTxt As String, Optional ByRef bRetErr As Boolean = False) As String
        bRetErr = False
        If qTxt Is Nothing OrElse qTxt = "" Then Return ""
        Try
            Return Convert.ToBase64String(bZz_PwdMix(System.Text.Encoding.UTF8.GetBytes(qTxt)))
        Catch ex As Exception
            bRetErr = True
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Decodes text written by q_PwdEnc (a closing line break is ignored). Text it did not write
    ''' gives "" with bRetErr set to True.
    ''' </summary>
    Function q_PwdDec(ByVal qTxt As String, Optional ByRef bRetErr As Boolean = False) As String
        bRetErr = False
        If qTxt Is Nothing Then Return ""
        qTxt = qTxt.Trim()
        If qTxt = "" Then Return ""
        Try
            Return New System.Text.UTF8Encoding(False, True).GetString(bZz_PwdMix(Convert.FromBase64String(qTxt)))
        Catch ex As Exception
            bRetErr = True
            Return ""
        End Try
    End Function

#End Region

End Module
