Imports System.IO
Imports C1.C1Preview
Imports C1.Win.C1Preview

' Print primitives of the print renderers (PrintComposer) and of print/PDF output (AppConfig): they
' set up the C1 print document, read the printer margins, convert the stored colour text, put text,
' table cells, frames, boxes and images on the current page, and save the document as PDF.
' Positions, sizes and line widths are millimetres from the paper's top-left corner; font sizes are
' points. Colours are RGB() integers; -1 as a background colour means no fill.
Public Module PrintPreviewHelper

#Region "Ini"
    ''' <summary>
    ''' Sets the paper of the document from the layout's paper text (Ａ４縦, Ａ５横, Ａ３縦, Ｂ４横,
    ''' Ｂ５縦, ...: size then 縦 portrait or 横 landscape). With bChkPaper (用紙 A4) the paper is A4
    ''' in the layout's orientation, and qPprSiz is changed to say so. Unknown text gives A4
    ''' portrait. bPrn comes back False when the document could not be set up.
    ''' </summary>
    Public Sub aXpv_Ini(ByRef oXpd As C1PrintDocument, _
                        ByRef bPrn As Boolean, _
                        ByVal bChkPaper As Boolean, _
                        ByRef qPprSiz As String)

        Dim bLandscape As Boolean = False
        Dim nKnd As Printing.PaperKind = Printing.PaperKind.A4
        Dim qSiz As String = ""

        If qPprSiz Is Nothing Then qPprSiz = ""
        qSiz = Left(qPprSiz, 2)
        bLandscape = (Mid(qPprSiz, 3, 1) = "横")

        If bChkPaper Then
            qSiz = "Ａ４"
            qPprSiz = qSiz & If(bLandscape, "横", "縦")
        End If

        Select Case qSiz
            Case "Ａ３" : nKnd = Printing.PaperKind.A3
            Case "Ａ５" : nKnd = Printing.PaperKind.A5
            Case "Ｂ４" : nKnd = Printing.PaperKind.B4
            Case "Ｂ５" : nKnd = Printing.PaperKind.B5
            Case Else : nKnd = Printing.PaperKind.A4
        End Select

        Try
            With oXpd.PageLayout.PageSettings
                .PaperKind = nKnd
                .Landscape = bLandscape
            End With
            bPrn = True
        Catch ex As Exception
            bPrn = False
        End Try

    End Sub
#End Region

#Region "Margin"
    ''' <summary>
    ''' Reads the unprintable margins of the paper on the preview's printer (left, top, right,
    ''' bottom) and the printable width and height, all in millimetres. Printing draws from the
    ''' paper's corner, so the renderers add the left and top margins to their start point. Without
    ''' a usable printer every value is 0.
    ''' </summary>
    Public Sub aXpv_Margin(ByRef oXpv As C1PrintPreviewControl, _
                           ByRef sRetL As Single, _
                           ByRef sRetT As Single, _
                           ByRef sRetR As Single, _
                           ByRef sRetB As Single, _
                           ByRef sRetWid As Single, _
                           ByRef sRetHei As Single)

        ' Printer page settings are in hundredths of an inch.
        Const sMmPer As Single = 0.254!

        sRetL = 0! : sRetT = 0! : sRetR = 0! : sRetB = 0! : sRetWid = 0! : sRetHei = 0!

        Try
            Dim oPge As Printing.PageSettings = oXpv.PreviewPane.PrinterSettings.DefaultPageSettings
            Dim oAra As RectangleF = oPge.PrintableArea
            Dim oBnd As Rectangle = oPge.Bounds

            sRetL = oPge.HardMarginX * sMmPer
            sRetT = oPge.HardMarginY * sMmPer
            If oAra.Width > 0 AndAlso oAra.Height > 0 Then
                sRetWid = oAra.Width * sMmPer
                sRetHei = oAra.Height * sMmPer
                sRetR = Math.Max(0!, oBnd.Width * sMmPer - sRetL - sRetWid)
                sRetB = Math.Max(0!, oBnd.Height * sMmPer - sRetT - sRetHei)
            End If
        Catch ex As Exception
            sRetL = 0! : sRetT = 0! : sRetR = 0! : sRetB = 0! : sRetWid = 0! : sRetHei = 0!
        End Try

    End Sub
#End Region

#Region "Clr"
    ''' <summary>
    ''' Turns the stored colour text RRRGGGBBB (nine digits, e.g. "255128000") into an RGB()
    ''' colour. Empty or unreadable text gives 0 (black).
    ''' </summary>
    Public Function nXpv_Clr(ByVal qClr As String) As Integer

        Dim nR As Integer = 0
        Dim nG As Integer = 0
        Dim nB As Integer = 0

        nXpv_Clr = 0

        If qClr Is Nothing OrElse qClr.Trim() = "" Then Exit Function

        Try
            nR = CInt(Val(Mid(qClr, 1, 3)))                                  'Ｒ
            nG = CInt(Val(Mid(qClr, 4, 3)))                                  'Ｇ
            nB = CInt(Val(Mid(qClr, 7, 3)))                                  'Ｂ
            nXpv_Clr = RGB(Math.Min(Math.Max(nR, 0), 255), Math.Min(Math.Max(nG, 0), 255), Math.Min(Math.Max(nB, 0), 255))
        Catch ex As Exception
            nXpv_Clr = 0
        End Try

    End Function

    ' RGB() colour to a drawing colour. -1 means none (Color.Empty).
    Private Function oXpv_Clr(ByVal nClr As Integer) As Color

        If nClr = -1 Then Return Color.Empty
        Return ColorTranslator.FromOle(nClr)

    End Function
#End Region

#Region "Txt"
    ''' <summary>
    ''' One line of text with its top at sCoY. Left-aligned text starts at sCoX and may run to the
    ''' paper width sPprWid; with bRit the text is right-aligned and ends at sCoX.
    ''' </summary>
    Public Function bXpv_Txt(ByVal oXpd As C1PrintDocument, _
                             ByVal bRit As Boolean, _
                             ByVal sCoX As Single, _
                             ByVal sCoY As Single, _
                             ByVal sPprWid As Single, _
                             ByVal qTxt As String, _
                             ByVal qFntNme As String, _
                             ByVal sFntSiz As Single, _
                             ByVal nTxtClr As Integer, _
                             ByVal bFntB As Boolean, _
                             ByVal bFntU As Boolean, _
                             ByVal bFntI As Boolean, _
                             Optional ByRef nRetErr As Integer = 0, _
                             Optional ByRef qRetErr As String = "") As Boolean

        bXpv_Txt = False

        Try
            Using oFnt As Font = oXpv_Fnt(qFntNme, sFntSiz, bFntB, bFntU, bFntI)
                If bRit Then
                    oXpd.RenderDirectText(0, sCoY, qTxt, sCoX, 0, oFnt, oXpv_Clr(nTxtClr), AlignHorzEnum.Right, AlignVertEnum.Top)
                Else
                    oXpd.RenderDirectText(sCoX, sCoY, qTxt, Math.Max(0!, sPprWid - sCoX), 0, oFnt, oXpv_Clr(nTxtClr), AlignHorzEnum.Left, AlignVertEnum.Top)
                End If
            End Using
            bXpv_Txt = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

    End Function
#End Region

#Region "Tbl"
    ''' <summary>
    ''' A table of nColS × nRowS cells with its top-left corner at sCoL, sCoT and sHei high (rows
    ''' share it equally). qClpCol holds the column widths separated by tabs; columns without a
    ''' width are left out. qTxt holds the rows separated by line breaks and the cells by tabs;
    ''' each cell may start with 4: (left), 5: (centre) or 6: (right), and text is centred
    ''' vertically. The table is filled with nBakClr (-1: none) and every cell is framed with
    ''' nLinClr at line width sLin (0: no frame).
    ''' </summary>
    Public Function bXpv_TblFraTxt(ByRef oXpd As C1PrintDocument, _
                                   ByVal nColS As Integer, _
                                   ByVal nRowS As Integer, _
                                   ByVal sCoL As Single, _
                                   ByVal sCoT As Single, _
                                   ByVal sHei As Single, _
                                   ByVal qClpCol As String, _
                                   ByVal qTxt As String, _
                                   ByVal qFntNme As String, _
                                   ByVal sFntSiz As Single, _
                                   ByVal nTxtClr As Integer, _
                                   ByVal bFntB As Boolean, _
                                   ByVal bFntU As Boolean, _
                                   ByVal bFntI As Boolean, _
                                   ByVal nBakClr As Integer, _
                                   ByVal nLinClr As Integer, _
                                   ByVal sLin As Single, _
                                   Optional ByRef nRetErr As Integer = 0, _
                                   Optional ByRef qRetErr As String = "") As Boolean

        Dim nCol As Integer = 0
        Dim nRow As Integer = 0

        Dim qCel As String = ""
        Dim qColA() As String
        Dim qRowA() As String
        Dim qCelA() As String

        Dim sWid() As Single
        Dim sWidAll As Single = 0!
        Dim sRowHei As Single = 0!
        Dim sX As Single = 0!

        bXpv_TblFraTxt = False

        If nColS <= 0 OrElse nRowS <= 0 Then Return True

        Try
            '列幅
            qColA = If(qClpCol, "").Split(CChar(vbTab))
            ReDim sWid(nColS)
            For nCol = 1 To nColS
                If nCol <= qColA.Length Then sWid(nCol) = sXpv_Num(qColA(nCol - 1))
                sWidAll += sWid(nCol)
            Next
            sRowHei = sHei / nRowS

            '背景
            If nBakClr <> -1 AndAlso sWidAll > 0 Then
                oXpd.RenderDirectRectangle(sCoL, sCoT, sWidAll, sHei, Color.Empty, 0, oXpv_Clr(nBakClr))
            End If

            qRowA = If(qTxt, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))

            Using oFnt As Font = oXpv_Fnt(qFntNme, sFntSiz, bFntB, bFntU, bFntI)
                For nRow = 1 To nRowS
                    If nRow <= qRowA.Length Then
                        qCelA = qRowA(nRow - 1).Split(CChar(vbTab))
                    Else
                        qCelA = New String() {}
                    End If
                    sX = sCoL
                    For nCol = 1 To nColS
                        If sWid(nCol) > 0 Then
                            '枠
                            If sLin > 0 Then
                                oXpd.RenderDirectRectangle(sX, sCoT + sRowHei * (nRow - 1), sWid(nCol), sRowHei, oXpv_Clr(nLinClr), sLin, Color.Empty)
                            End If
                            '文字
                            If nCol <= qCelA.Length Then
                                qCel = qCelA(nCol - 1)
                                If qCel <> "" Then
                                    Call aXpv_CelTxt(oXpd, qCel, sX, sCoT + sRowHei * (nRow - 1), sWid(nCol), sRowHei, oFnt, nTxtClr)
                                End If
                            End If
                        End If
                        sX += sWid(nCol)
                    Next nCol
                Next nRow
            End Using

            bXpv_TblFraTxt = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

    End Function

    ''' <summary>
    ''' One cell from sX1, sY1 to sX2, sY2 holding qTxt as it is, aligned by nPos (4 left, 5
    ''' centre, 6 right) and centred vertically. The cell is filled with nBakClr (-1: none) and
    ''' framed with nLinClr at line width sLin (0: no frame).
    ''' </summary>
    Public Function bXpv_TblTxt(ByRef oXpd As C1PrintDocument, _
                                ByVal nPos As Integer, _
                                ByVal sX1 As Single, _
                                ByVal sY1 As Single, _
                                ByVal sX2 As Single, _
                                ByVal sY2 As Single, _
                                ByVal qTxt As String, _
                                ByVal qFntNme As String, _
                                ByVal sFntSiz As Single, _
                                ByVal nTxtClr As Integer, _
                                ByVal bFntB As Boolean, _
                                ByVal bFntU As Boolean, _
                                ByVal bFntI As Boolean, _
                                ByVal nBakClr As Integer, _
                                ByVal nLinClr As Integer, _
                                ByVal sLin As Single, _
                                Optional ByRef nRetErr As Integer = 0, _
                                Optional ByRef qRetErr As String = "") As Boolean

        bXpv_TblTxt = False

        Try
            If nBakClr <> -1 Then
                oXpd.RenderDirectRectangle(sX1, sY1, sX2 - sX1, sY2 - sY1, Color.Empty, 0, oXpv_Clr(nBakClr))
            End If
            If sLin > 0 Then
                oXpd.RenderDirectRectangle(sX1, sY1, sX2 - sX1, sY2 - sY1, oXpv_Clr(nLinClr), sLin, Color.Empty)
            End If
            If sX2 > sX1 AndAlso sY2 > sY1 AndAlso If(qTxt, "") <> "" Then
                Using oFnt As Font = oXpv_Fnt(qFntNme, sFntSiz, bFntB, bFntU, bFntI)
                    oXpd.RenderDirectText(sX1, sY1, qTxt, sX2 - sX1, sY2 - sY1, oFnt, oXpv_Clr(nTxtClr), eXpv_Pos(nPos), AlignVertEnum.Center)
                End Using
            End If
            bXpv_TblTxt = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

    End Function

    ' Puts one cell's text, after taking off its 4:/5:/6: alignment prefix.
    Private Sub aXpv_CelTxt(ByVal oXpd As C1PrintDocument, ByVal qCel As String, _
                            ByVal sX As Single, ByVal sY As Single, ByVal sWid As Single, ByVal sHei As Single, _
                            ByVal oFnt As Font, ByVal nTxtClr As Integer)

        Dim nPos As Integer = 4

        If qCel.Length >= 2 AndAlso qCel.Chars(1) = ":"c Then
            Select Case qCel.Chars(0)
                Case "4"c, "5"c, "6"c
                    nPos = AscW(qCel.Chars(0)) - AscW("0"c)
                    qCel = qCel.Substring(2)
            End Select
        End If

        If qCel = "" Then Exit Sub

        oXpd.RenderDirectText(sX, sY, qCel, sWid, sHei, oFnt, oXpv_Clr(nTxtClr), eXpv_Pos(nPos), AlignVertEnum.Center)

    End Sub

    ' Alignment code (4 left, 5 centre, 6 right) to the horizontal alignment.
    Private Function eXpv_Pos(ByVal nPos As Integer) As AlignHorzEnum

        Select Case nPos
            Case 5 : Return AlignHorzEnum.Center
            Case 6 : Return AlignHorzEnum.Right
            Case Else : Return AlignHorzEnum.Left
        End Select

    End Function

    ' A width written with Single.ToString(); empty, unreadable or endless values give 0.
    Private Function sXpv_Num(ByVal qNum As String) As Single

        Dim sRet As Single = 0!

        If Single.TryParse(qNum, sRet) = False Then sRet = 0!
        If Single.IsNaN(sRet) OrElse Single.IsInfinity(sRet) Then sRet = 0!
        Return sRet

    End Function
#End Region

#Region "Box"
    ''' <summary>A rectangle framed with nLinClr at line width sLin and filled with nBakClr (-1: none).</summary>
    Public Function bXpv_Box(ByRef oXpd As C1PrintDocument, _
                             ByVal sCoX As Single, _
                             ByVal sCoY As Single, _
                             ByVal sWid As Single, _
                             ByVal sHei As Single, _
                             ByVal nLinClr As Integer, _
                             ByVal nBakClr As Integer, _
                             ByVal sLin As Single, _
                             Optional ByRef nRetErr As Integer = 0, _
                             Optional ByRef qRetErr As String = "") As Boolean

        bXpv_Box = False

        Try
            oXpd.RenderDirectRectangle(sCoX, sCoY, sWid, sHei, oXpv_Clr(nLinClr), sLin, oXpv_Clr(nBakClr))
            bXpv_Box = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

    End Function
#End Region

#Region "Img"
    ''' <summary>
    ''' The image file qImg with its top-left corner at sCoX, sCoY: stretched into sWid × sHei
    ''' with bStr, else at its own size. Returns False when the file can't be read.
    ''' </summary>
    Public Function bXpv_Img(ByVal oXpd As C1PrintDocument, _
                             ByVal sCoX As Single, _
                             ByVal sCoY As Single, _
                             ByVal sWid As Single, _
                             ByVal sHei As Single, _
                             ByVal qImg As String, _
                             ByVal bStr As Boolean, _
                             Optional ByRef nRetErr As Integer = 0, _
                             Optional ByRef qRetErr As String = "") As Boolean

        Dim oImg As Image

        bXpv_Img = False

        Try
            ' Read through a memory stream, so the file stays free and a \ path works.
            oImg = Image.FromStream(New MemoryStream(File.ReadAllBytes(qImg)))
            If bStr Then
                oXpd.RenderDirectImage(sCoX, sCoY, oImg, sWid, sHei)
            Else
                oXpd.RenderDirectImage(sCoX, sCoY, oImg, 0, 0)
            End If
            bXpv_Img = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

    End Function
#End Region

#Region "Pdf"
    ''' <summary>Saves the document as the PDF file qFil; bPdfDetail (高品質) keeps images lossless.</summary>
    Public Function bXpv_Pdf(ByVal oXpd As C1PrintDocument, _
                             ByVal bPdfDetail As Boolean, _
                             ByVal qFil As String, _
                             Optional ByRef nRetErr As Integer = 0, _
                             Optional ByRef qRetErr As String = "") As Boolean

        bXpv_Pdf = False

        Try
            oXpd.Export(qFil, bPdfDetail)
            bXpv_Pdf = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

    End Function
#End Region

#Region "Fnt"
    ' The font of a text item; a size of 0 or less gives 10 points, as the renderers' own default.
    Private Function oXpv_Fnt(ByVal qFntNme As String, ByVal sFntSiz As Single, _
                              ByVal bFntB As Boolean, ByVal bFntU As Boolean, ByVal bFntI As Boolean) As Font

        Dim eSty As FontStyle = FontStyle.Regular

        If bFntB Then eSty = eSty Or FontStyle.Bold
        If bFntU Then eSty = eSty Or FontStyle.Underline
        If bFntI Then eSty = eSty Or FontStyle.Italic
        If sFntSiz <= 0 Then sFntSiz = 10

        Return New Font(qFntNme, sFntSiz, eSty, GraphicsUnit.Point)

    End Function
#End Region

End Module
