' Stand-in for ComponentOne's PDF export of a print document (C1PrintDocument export to a .pdf
' file). It writes the document's pages through the PDFsharp package: text stays text (with the
' fonts embedded), rectangles are vector graphics, images are embedded.
' Fonts: PDFsharp is given the Japanese IPA fonts (Debian package fonts-ipafont-gothic, and
' fonts-ipafont-mincho for 明朝 names when it is installed) for every font name the document uses,
' since the Windows fonts the layouts name are not on this system.
Imports System.Drawing.Imaging
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace C1.C1Preview

    Partial Public Class C1PrintDocument

        ' Millimetres to PDF points.
        Private Const dPtPerMm As Double = 72.0 / 25.4

        ''' <summary>
        ''' Saves the pages as a PDF file. With highQuality images are stored losslessly; without
        ''' it they are stored as JPEG, which makes a smaller file.
        ''' </summary>
        Public Sub Export(ByVal fileName As String, ByVal highQuality As Boolean)
            PdfFonts.Register()
            Using pdf As New PdfDocument()
                ' PDFsharp writes an unreadable compressed stream for a page with nothing on it,
                ' so such a document is written uncompressed.
                pdf.Options.CompressContentStreams = Pages.List.TrueForAll(Function(p) p.Items.Count > 0)
                For Each pg As Page In Pages.List
                    Dim pdfPage As PdfPage = pdf.AddPage()
                    pdfPage.Width = XUnit.FromMillimeter(pg.WidthMm)
                    pdfPage.Height = XUnit.FromMillimeter(pg.HeightMm)
                    Using g As XGraphics = XGraphics.FromPdfPage(pdfPage)
                        For Each item As RenderItem In pg.Items
                            DrawPdf(g, item, highQuality)
                        Next
                    End Using
                Next
                pdf.Save(fileName)
            End Using
        End Sub

        Private Shared Sub DrawPdf(ByVal g As XGraphics, ByVal item As RenderItem, ByVal highQuality As Boolean)
            Dim x As Double = item.X * dPtPerMm
            Dim y As Double = item.Y * dPtPerMm

            If TypeOf item Is TextItem Then
                Dim t As TextItem = DirectCast(item, TextItem)
                DrawPdfText(g, t, x, y)

            ElseIf TypeOf item Is RectItem Then
                Dim r As RectItem = DirectCast(item, RectItem)
                Dim rect As New XRect(x, y, r.Width * dPtPerMm, r.Height * dPtPerMm)
                If Not r.FillColor.IsEmpty Then g.DrawRectangle(New XSolidBrush(ToXColor(r.FillColor)), rect)
                If r.LineWidth > 0 Then g.DrawRectangle(New XPen(ToXColor(r.LineColor), r.LineWidth * dPtPerMm), rect)

            ElseIf TypeOf item Is ImageItem Then
                Dim im As ImageItem = DirectCast(item, ImageItem)
                Using ms As New MemoryStream()
                    If highQuality Then
                        im.Picture.Save(ms, ImageFormat.Png)
                    Else
                        ' JPEG has no transparency: lay the image on white paper first.
                        Using bmp As New Bitmap(im.Picture.Width, im.Picture.Height)
                            Using gb As Graphics = Graphics.FromImage(bmp)
                                gb.Clear(Color.White)
                                gb.DrawImage(im.Picture, 0, 0, im.Picture.Width, im.Picture.Height)
                            End Using
                            bmp.Save(ms, ImageFormat.Jpeg)
                        End Using
                    End If
                    ms.Position = 0
                    Using xi As XImage = XImage.FromStream(ms)
                        g.DrawImage(xi, New XRect(x, y, im.Width * dPtPerMm, im.Height * dPtPerMm))
                    End Using
                End Using
            End If
        End Sub

        ' Draws text line by line (PDFsharp draws one line per call), aligned in the item's box and
        ' clipped to it when the box is closed.
        Private Shared Sub DrawPdfText(ByVal g As XGraphics, ByVal t As TextItem, ByVal x As Double, ByVal y As Double)
            If t.Text = "" Then Exit Sub

            Dim style As XFontStyleEx = XFontStyleEx.Regular
            If (t.FontStyle And FontStyle.Bold) <> 0 Then style = style Or XFontStyleEx.Bold
            If (t.FontStyle And FontStyle.Italic) <> 0 Then style = style Or XFontStyleEx.Italic
            If (t.FontStyle And FontStyle.Underline) <> 0 Then style = style Or XFontStyleEx.Underline
            If (t.FontStyle And FontStyle.Strikeout) <> 0 Then style = style Or XFontStyleEx.Strikeout

            Dim font As New XFont(t.FontName, t.FontSizePt, style, New XPdfFontOptions(PdfFontEncoding.Unicode))
            Dim brush As New XSolidBrush(ToXColor(t.TextColor))
            Dim lines() As String = t.Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
            Dim dLine As Double = font.GetHeight()
            Dim w As Double = If(t.Width > 0, t.Width * dPtPerMm, 10000)
            Dim h As Double = t.Height * dPtPerMm

            Dim fmt As New XStringFormat()
            fmt.LineAlignment = XLineAlignment.Near
            Select Case t.HorzAlign
                Case AlignHorzEnum.Center : fmt.Alignment = XStringAlignment.Center
                Case AlignHorzEnum.Right : fmt.Alignment = XStringAlignment.Far
                Case Else : fmt.Alignment = XStringAlignment.Near
            End Select

            Dim yTop As Double = y
            If h > 0 Then
                Select Case t.VertAlign
                    Case AlignVertEnum.Center : yTop = y + (h - dLine * lines.Length) / 2
                    Case AlignVertEnum.Bottom : yTop = y + h - dLine * lines.Length
                End Select
            End If

            Dim state As XGraphicsState = g.Save()
            If h > 0 AndAlso t.Width > 0 Then g.IntersectClip(New XRect(x, y, w, h))
            For i As Integer = 0 To lines.Length - 1
                g.DrawString(lines(i), font, brush, New XRect(x, yTop + dLine * i, w, dLine), fmt)
            Next
            g.Restore(state)
        End Sub

        Private Shared Function ToXColor(ByVal c As Color) As XColor
            Return XColor.FromArgb(c.A, c.R, c.G, c.B)
        End Function

    End Class

    ''' <summary>Hands PDFsharp the font files for the names the document uses.</summary>
    Friend Class PdfFonts
        Implements IFontResolver

        Private Shared bDone As Boolean = False

        ' Candidate files per face, first existing one wins. Mincho falls back to Gothic.
        Private Shared ReadOnly oFiles As New Dictionary(Of String, String()) From {
            {"gothic", {"/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf", "/usr/share/fonts/truetype/fonts-japanese-gothic.ttf"}},
            {"pgothic", {"/usr/share/fonts/opentype/ipafont-gothic/ipagp.ttf", "/usr/share/fonts/truetype/fonts-japanese-gothic.ttf"}},
            {"mincho", {"/usr/share/fonts/opentype/ipafont-mincho/ipam.ttf", "/usr/share/fonts/truetype/fonts-japanese-mincho.ttf", "/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf"}},
            {"pmincho", {"/usr/share/fonts/opentype/ipafont-mincho/ipamp.ttf", "/usr/share/fonts/truetype/fonts-japanese-mincho.ttf", "/usr/share/fonts/opentype/ipafont-gothic/ipagp.ttf"}}
        }

        Friend Shared Sub Register()
            If bDone Then Exit Sub
            GlobalFontSettings.FontResolver = New PdfFonts()
            bDone = True
        End Sub

        ' Every name takes the IPA face of its kind (see FontFaces).
        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(FontFaces.FaceKey(familyName), bold, italic)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            For Each qFil As String In oFiles(faceName)
                If File.Exists(qFil) Then Return File.ReadAllBytes(qFil)
            Next
            Throw New FileNotFoundException("No font file for " & faceName & " (install fonts-ipafont-gothic).")
        End Function

    End Class

End Namespace
