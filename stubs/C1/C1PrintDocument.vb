' Stand-in for the ComponentOne print document C1.C1Preview.C1PrintDocument and the page layout
' types the program reads from it (PageLayout.PageSettings, Pages, Unit). It is a plain renderer:
' the document keeps what is put on each page (text, rectangles, images) in millimetres from
' the paper's top-left corner and draws those pages with System.Drawing, for the preview control
' (C1PrintPreviewControl.vb), for printing through System.Drawing.Printing, and for PDF export
' (PdfExport.vb).
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization

Namespace C1.C1Preview

    ''' <summary>A length in millimetres. ToString gives the value followed by "mm", e.g. "210mm".</summary>
    Public Structure Unit

        Public ReadOnly Value As Double

        Public Sub New(ByVal value As Double)
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Value.ToString(CultureInfo.InvariantCulture) & "mm"
        End Function

    End Structure

    Public Enum AlignHorzEnum
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertEnum
        Top
        Center
        Bottom
    End Enum

    ''' <summary>Paper of the pages made from now on: kind and orientation give the size.</summary>
    Public Class PageSettings

        Public Property PaperKind As PaperKind = PaperKind.A4
        Public Property Landscape As Boolean = False

        ''' <summary>Paper width in the page's orientation.</summary>
        Public ReadOnly Property Width As Unit
            Get
                Return New Unit(If(Landscape, PortraitSize.Height, PortraitSize.Width))
            End Get
        End Property

        ''' <summary>Paper height in the page's orientation.</summary>
        Public ReadOnly Property Height As Unit
            Get
                Return New Unit(If(Landscape, PortraitSize.Width, PortraitSize.Height))
            End Get
        End Property

        ' Portrait size in millimetres. B4 and B5 are the Japanese (JIS) sizes, as printer drivers
        ' there name them. Any other kind is taken as A4.
        Private ReadOnly Property PortraitSize As SizeF
            Get
                Select Case PaperKind
                    Case PaperKind.A3 : Return New SizeF(297, 420)
                    Case PaperKind.A5 : Return New SizeF(148, 210)
                    Case PaperKind.B4 : Return New SizeF(257, 364)
                    Case PaperKind.B5 : Return New SizeF(182, 257)
                    Case Else : Return New SizeF(210, 297)
                End Select
            End Get
        End Property

    End Class

    Public Class PageLayout
        Public ReadOnly Property PageSettings As New PageSettings()
    End Class

    ''' <summary>The document's pages; only the count is public.</summary>
    Public Class PageCollection

        Friend ReadOnly List As New List(Of Page)()

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

    End Class

    ''' <summary>One page: its paper size and what was put on it, in the order it was put.</summary>
    Friend Class Page

        Friend ReadOnly WidthMm As Double
        Friend ReadOnly HeightMm As Double
        Friend ReadOnly Items As New List(Of RenderItem)()

        Friend Sub New(ByVal widthMm As Double, ByVal heightMm As Double)
            Me.WidthMm = widthMm
            Me.HeightMm = heightMm
        End Sub

        Friend Sub Draw(ByVal g As Graphics, ByVal m As PageMap)
            For Each item As RenderItem In Items
                item.Draw(g, m)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' The Japanese Windows font names that layouts use (ＭＳ Ｐゴシック, ＭＳ 明朝, ...) are not installed
    ''' here; text in them is drawn with the IPA fonts (Debian packages fonts-ipafont-gothic and
    ''' fonts-ipafont-mincho) of the same kind: Gothic or Mincho, fixed or proportional pitch.
    ''' </summary>
    Friend Module FontFaces

        Private oInstalled As HashSet(Of String)

        ''' <summary>"gothic", "pgothic", "mincho" or "pmincho": the IPA face that stands for a font name.</summary>
        Friend Function FaceKey(ByVal familyName As String) As String
            Dim qNme As String = familyName.Replace("ＭＳ", "MS").Replace("　", "").Replace(" ", "").ToUpperInvariant()
            Dim bMincho As Boolean = qNme.Contains("明朝") OrElse qNme.Contains("MINCHO")
            Dim bFixed As Boolean = (qNme = "MSゴシック" OrElse qNme = "MSGOTHIC" OrElse qNme = "MS明朝" OrElse qNme = "MSMINCHO")
            Return If(bFixed, "", "p") & If(bMincho, "mincho", "gothic")
        End Function

        ''' <summary>The installed family to draw a font name with: the name itself when installed, else its IPA face.</summary>
        Friend Function GdiFamily(ByVal familyName As String) As String
            If oInstalled Is Nothing Then
                oInstalled = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each ff As FontFamily In FontFamily.Families
                    oInstalled.Add(ff.Name)
                Next
            End If
            If oInstalled.Contains(familyName) Then Return familyName
            Select Case FaceKey(familyName)
                Case "gothic" : Return "IPAGothic"
                Case "mincho" : Return "IPAMincho"
                Case "pmincho" : Return "IPAPMincho"
                Case Else : Return "IPAPGothic"
            End Select
        End Function

    End Module

    ''' <summary>
    ''' How millimetres on the page map to the units of the Graphics drawn on: x * Scale + OffsetX,
    ''' y * Scale + OffsetY; font sizes are points times FontZoom. (Drawing maps each value itself
    ''' rather than through a world transform, which printing under Mono does not apply to text.)
    ''' </summary>
    Friend Structure PageMap
        Friend Scale As Single
        Friend OffsetX As Single
        Friend OffsetY As Single
        Friend FontZoom As Single

        Friend Function Rect(ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal h As Double) As RectangleF
            Return New RectangleF(CSng(x * Scale + OffsetX), CSng(y * Scale + OffsetY), CSng(w * Scale), CSng(h * Scale))
        End Function

    End Structure

    ''' <summary>Something put on a page, placed by its top-left corner (millimetres).</summary>
    Friend MustInherit Class RenderItem

        Friend X As Double
        Friend Y As Double

        Friend MustOverride Sub Draw(ByVal g As Graphics, ByVal m As PageMap)

    End Class

    ''' <summary>Text in a box. A width or height of 0 leaves that side open (no clipping, top or left alignment edge).</summary>
    Friend Class TextItem
        Inherits RenderItem

        Friend Width As Double
        Friend Height As Double
        Friend Text As String
        Friend FontName As String
        Friend FontSizePt As Double
        Friend FontStyle As FontStyle
        Friend TextColor As Color
        Friend HorzAlign As AlignHorzEnum
        Friend VertAlign As AlignVertEnum

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal m As PageMap)
            Dim w As Double = If(Width > 0, Width, 10000)
            Dim h As Double = If(Height > 0, Height, 10000)
            Using f As New Font(FontFaces.GdiFamily(FontName), CSng(FontSizePt * m.FontZoom), FontStyle, GraphicsUnit.Point), _
                  b As New SolidBrush(TextColor), _
                  sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.Alignment = ToStringAlignment(CInt(HorzAlign))
                sf.LineAlignment = If(Height > 0, ToStringAlignment(CInt(VertAlign)), StringAlignment.Near)
                g.DrawString(Text, f, b, m.Rect(X, Y, w, h), sf)
            End Using
        End Sub

        Private Shared Function ToStringAlignment(ByVal n As Integer) As StringAlignment
            Select Case n
                Case 1 : Return StringAlignment.Center
                Case 2 : Return StringAlignment.Far
                Case Else : Return StringAlignment.Near
            End Select
        End Function

    End Class

    ''' <summary>A rectangle: filled unless FillColor is empty, outlined unless LineWidth is 0.</summary>
    Friend Class RectItem
        Inherits RenderItem

        Friend Width As Double
        Friend Height As Double
        Friend LineColor As Color
        Friend LineWidth As Double
        Friend FillColor As Color

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal m As PageMap)
            Dim r As RectangleF = m.Rect(X, Y, Width, Height)
            If Not FillColor.IsEmpty Then
                Using b As New SolidBrush(FillColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            If LineWidth > 0 Then
                Using p As New Pen(LineColor, CSng(LineWidth * m.Scale))
                    g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
        End Sub

    End Class

    Friend Class ImageItem
        Inherits RenderItem

        Friend Width As Double
        Friend Height As Double
        Friend Picture As Image

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal m As PageMap)
            g.DrawImage(Picture, m.Rect(X, Y, Width, Height))
        End Sub

    End Class

    ''' <summary>
    ''' A document made page by page: StartDoc begins it with one page, NewPage adds a page, and
    ''' EndDoc ends it. The RenderDirect* methods put things on the current page at positions in
    ''' millimetres from the paper's top-left corner. Something placed below the bottom of the page
    ''' is carried onto the following page (added if need be), so Pages.Count then exceeds the pages
    ''' begun with StartDoc/NewPage.
    ''' </summary>
    <DesignerCategory("Code")>
    Partial Public Class C1PrintDocument
        Inherits Component

        Public ReadOnly Property PageLayout As New PageLayout()
        Public ReadOnly Property Pages As New PageCollection()

        ''' <summary>Raised by StartDoc and EndDoc, so that a preview showing the document redraws.</summary>
        Friend Event Changed As EventHandler

        Private nCurrent As Integer = -1

        Public Sub StartDoc()
            Pages.List.Clear()
            nCurrent = -1
            AddPage()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub NewPage()
            AddPage()
        End Sub

        Public Sub EndDoc()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Text in the box x, y, width, height (mm), aligned in it and clipped to it. A width or
        ''' height of 0 leaves the box open on that side.
        ''' </summary>
        Public Sub RenderDirectText(ByVal x As Double, ByVal y As Double, ByVal text As String, _
                                    ByVal width As Double, ByVal height As Double, _
                                    ByVal font As Font, ByVal textColor As Color, _
                                    ByVal horzAlign As AlignHorzEnum, ByVal vertAlign As AlignVertEnum)
            Dim item As New TextItem()
            item.X = x : item.Y = y : item.Width = width : item.Height = height
            item.Text = If(text, "")
            item.FontName = If(font.OriginalFontName, font.Name)
            item.FontSizePt = font.SizeInPoints
            item.FontStyle = font.Style
            item.TextColor = textColor
            item.HorzAlign = horzAlign
            item.VertAlign = vertAlign
            Place(item)
        End Sub

        ''' <summary>A rectangle (mm). Color.Empty as fillColor leaves it unfilled; lineWidth 0 draws no outline.</summary>
        Public Sub RenderDirectRectangle(ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double, _
                                         ByVal lineColor As Color, ByVal lineWidth As Double, ByVal fillColor As Color)
            Dim item As New RectItem()
            item.X = x : item.Y = y : item.Width = width : item.Height = height
            item.LineColor = lineColor
            item.LineWidth = lineWidth
            item.FillColor = fillColor
            Place(item)
        End Sub

        ''' <summary>
        ''' An image stretched into the box x, y, width, height (mm). A width or height of 0 takes
        ''' the image's own size from its resolution.
        ''' </summary>
        Public Sub RenderDirectImage(ByVal x As Double, ByVal y As Double, ByVal image As Image, _
                                     ByVal width As Double, ByVal height As Double)
            Dim item As New ImageItem()
            item.X = x : item.Y = y
            item.Picture = image
            item.Width = If(width > 0, width, image.Width / image.HorizontalResolution * 25.4)
            item.Height = If(height > 0, height, image.Height / image.VerticalResolution * 25.4)
            Place(item)
        End Sub

        ''' <summary>
        ''' Prints every page with the given printer settings (printer, copies, paper, orientation,
        ''' colour). With showProgress False no progress dialog is shown.
        ''' </summary>
        Public Sub Print(ByVal printerSettings As PrinterSettings, ByVal showProgress As Boolean)
            If Pages.Count = 0 Then Exit Sub
            Using pd As New PrintDocument()
                Dim nPage As Integer = 0
                pd.PrinterSettings = printerSettings
                pd.DefaultPageSettings = CType(printerSettings.DefaultPageSettings.Clone(), System.Drawing.Printing.PageSettings)
                If Not showProgress Then pd.PrintController = New StandardPrintController()
                AddHandler pd.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        ' Drawn in points (the unit in which Mono's printing places text
                        ' correctly). The Graphics origin is the printable area's corner;
                        ' positions are from the paper's corner, so move back by the hard margins
                        ' (1/100 inch). Mono's printing draws a font 96/72 times its size in
                        ' points, so font sizes are taken 72/96 times.
                        Dim m As New PageMap()
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        m.Scale = 72.0! / 25.4!
                        m.OffsetX = -e.PageSettings.HardMarginX * 0.72!
                        m.OffsetY = -e.PageSettings.HardMarginY * 0.72!
                        m.FontZoom = 0.75!
                        Pages.List(nPage).Draw(e.Graphics, m)
                        nPage += 1
                        e.HasMorePages = nPage < Pages.Count
                    End Sub
                pd.Print()
            End Using
        End Sub

        Private Sub AddPage()
            With PageLayout.PageSettings
                Pages.List.Add(New Page(.Width.Value, .Height.Value))
            End With
            nCurrent = Pages.List.Count - 1
        End Sub

        ' Puts an item on the current page, or carries it onto a following page when it starts
        ' below the bottom of the paper.
        Private Sub Place(ByVal item As RenderItem)
            If nCurrent < 0 Then AddPage()
            Dim nTarget As Integer = nCurrent
            Dim dHei As Double = Pages.List(nCurrent).HeightMm
            Do While item.Y >= dHei AndAlso dHei > 0
                item.Y -= dHei
                nTarget += 1
                If nTarget >= Pages.List.Count Then
                    With PageLayout.PageSettings
                        Pages.List.Add(New Page(.Width.Value, .Height.Value))
                    End With
                End If
                dHei = Pages.List(nTarget).HeightMm
            Loop
            Pages.List(nTarget).Items.Add(item)
        End Sub

    End Class

End Namespace
