' Stand-in for the ComponentOne print preview control C1.Win.C1Preview.C1PrintPreviewControl and
' its preview pane. The pane shows the pages of the C1PrintDocument given as Document one below the
' other on a grey ground, scrollable, at the zoom set through ZoomMode / ZoomFactor (Ctrl + mouse
' wheel changes it), and holds the PrinterSettings that printing uses.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports C1.C1Preview

Namespace C1.Win.C1Preview

    ''' <summary>
    ''' A print preview control whose C1PreviewPane draws the Document's pages as white sheets
    ''' stacked top to bottom, each centred, with 12-pixel gaps on a dim grey ground. The zoom comes
    ''' from CurrentZoom, which in PageWidth and WholePage fits the widest and tallest page to the
    ''' client area. UpdateLayout turns that zoom into the scroll area and repaints whenever the
    ''' document, its Changed event or the zoom changes, and on resize in those two fit modes.
    ''' </summary>
    Public Enum ZoomModeEnum
        ''' <summary>ZoomFactor as set.</summary>
        Custom
        ''' <summary>Real size (zoom 1).</summary>
        ActualSize
        ''' <summary>The widest page fills the pane's width.</summary>
        PageWidth
        ''' <summary>A whole page fits in the pane.</summary>
        WholePage
    End Enum

    Public Class C1PrintPreviewControl
        Inherits UserControl

        Public ReadOnly Property PreviewPane As New C1PreviewPane()

        ''' <summary>
        ''' The control holds only the preview pane, which fills its whole area; the library's
        ''' control also brings a toolbar, a navigation panel and a status bar, which this stub does
        ''' not have.
        ''' </summary>
        Public Sub New()
            PreviewPane.Dock = DockStyle.Fill
            Controls.Add(PreviewPane)
        End Sub

        ''' <summary>The document shown.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Document As C1PrintDocument
            Get
                Return PreviewPane.Document
            End Get
            Set(ByVal value As C1PrintDocument)
                PreviewPane.Document = value
            End Set
        End Property

    End Class

    Public Class C1PreviewPane
        Inherits ScrollableControl

        Private Const nGap As Integer = 12                                  'pixels around and between pages

        Private oDoc As C1PrintDocument
        Private eZoomMode As ZoomModeEnum = ZoomModeEnum.PageWidth
        Private dZoom As Double = 1.0

        ''' <summary>Printer, paper and copies used when the document is printed.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property PrinterSettings As New PrinterSettings()

        Public Sub New()
            AutoScroll = True
            SetStyle(ControlStyles.Selectable, True)
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.DimGray
        End Sub

        Friend Property Document As C1PrintDocument
            Get
                Return oDoc
            End Get
            Set(ByVal value As C1PrintDocument)
                If oDoc IsNot Nothing Then RemoveHandler oDoc.Changed, AddressOf Document_Changed
                oDoc = value
                If oDoc IsNot Nothing Then AddHandler oDoc.Changed, AddressOf Document_Changed
                AutoScrollPosition = Point.Empty
                UpdateLayout()
            End Set
        End Property

        Public Property ZoomMode As ZoomModeEnum
            Get
                Return eZoomMode
            End Get
            Set(ByVal value As ZoomModeEnum)
                eZoomMode = value
                UpdateLayout()
            End Set
        End Property

        ''' <summary>Zoom (1 = real size). Setting it switches ZoomMode to Custom; reading it gives the zoom in use.</summary>
        Public Property ZoomFactor As Double
            Get
                Return CurrentZoom()
            End Get
            Set(ByVal value As Double)
                If value > 0 Then dZoom = value
                eZoomMode = ZoomModeEnum.Custom
                UpdateLayout()
            End Set
        End Property

        ' Ctrl + mouse wheel zooms (ZoomMode becomes Custom); the wheel alone scrolls.
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If (ModifierKeys And Keys.Control) = Keys.Control Then
                ZoomFactor = Math.Min(8.0, Math.Max(0.1, CurrentZoom() * Math.Pow(1.1, e.Delta / 120.0)))
            Else
                MyBase.OnMouseWheel(e)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Private Sub Document_Changed(ByVal sender As Object, ByVal e As EventArgs)
            UpdateLayout()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If eZoomMode = ZoomModeEnum.PageWidth OrElse eZoomMode = ZoomModeEnum.WholePage Then UpdateLayout()
        End Sub

        ' Pixels per millimetre at zoom 1 on this screen.
        Private Function PixelsPerMm() As Double
            Using g As Graphics = CreateGraphics()
                Return g.DpiX / 25.4
            End Using
        End Function

        Private Function CurrentZoom() As Double
            If oDoc Is Nothing OrElse oDoc.Pages.Count = 0 Then Return dZoom
            Dim dMaxW As Double = 0
            Dim dMaxH As Double = 0
            For Each pg As Page In oDoc.Pages.List
                dMaxW = Math.Max(dMaxW, pg.WidthMm)
                dMaxH = Math.Max(dMaxH, pg.HeightMm)
            Next
            Dim dPx As Double = PixelsPerMm()
            Dim dFitW As Double = (ClientSize.Width - 2 * nGap - SystemInformation.VerticalScrollBarWidth) / (dMaxW * dPx)
            Dim dFitH As Double = (ClientSize.Height - 2 * nGap) / (dMaxH * dPx)
            Select Case eZoomMode
                Case ZoomModeEnum.ActualSize : Return 1.0
                Case ZoomModeEnum.PageWidth : Return Math.Max(0.05, dFitW)
                Case ZoomModeEnum.WholePage : Return Math.Max(0.05, Math.Min(dFitW, dFitH))
                Case Else : Return dZoom
            End Select
        End Function

        ' Sets the scrolling area to the pages at the current zoom and redraws.
        Private Sub UpdateLayout()
            Dim nW As Integer = 0
            Dim nH As Integer = nGap
            If oDoc IsNot Nothing Then
                Dim dK As Double = CurrentZoom() * PixelsPerMm()
                For Each pg As Page In oDoc.Pages.List
                    nW = Math.Max(nW, CInt(pg.WidthMm * dK) + 2 * nGap)
                    nH += CInt(pg.HeightMm * dK) + nGap
                Next
            End If
            AutoScrollMinSize = New Size(nW, nH)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If oDoc Is Nothing Then Exit Sub
            Dim g As Graphics = e.Graphics
            Dim dZm As Double = CurrentZoom()
            Dim dK As Double = dZm * PixelsPerMm()
            Dim nTop As Integer = nGap + AutoScrollPosition.Y
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            For Each pg As Page In oDoc.Pages.List
                Dim nW As Integer = CInt(pg.WidthMm * dK)
                Dim nH As Integer = CInt(pg.HeightMm * dK)
                Dim nLeft As Integer = Math.Max(nGap, (ClientSize.Width - nW) \ 2) + AutoScrollPosition.X
                Dim rPage As New Rectangle(nLeft, nTop, nW, nH)
                If rPage.IntersectsWith(e.ClipRectangle) Then
                    g.FillRectangle(Brushes.Black, nLeft + 3, nTop + 3, nW, nH)
                    g.FillRectangle(Brushes.White, rPage)
                    Dim state As Drawing2D.GraphicsState = g.Save()
                    Dim m As New PageMap()
                    m.Scale = CSng(dK)
                    m.OffsetX = nLeft
                    m.OffsetY = nTop
                    m.FontZoom = CSng(dZm)
                    g.PageUnit = GraphicsUnit.Pixel
                    g.SetClip(rPage, Drawing2D.CombineMode.Intersect)
                    pg.Draw(g, m)
                    g.Restore(state)
                End If
                nTop += nH + nGap
            Next
        End Sub

    End Class

End Namespace
