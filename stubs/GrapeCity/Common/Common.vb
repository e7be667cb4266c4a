' Stand-in for the GrapeCity.Win.Common types (GradientEffect, Margins and the text, image and
' gradient enums) that the designers of the GrapeCity controls set. They only describe looks.
Namespace GrapeCity.Win.Common

    ''' <summary>A two-colour gradient painted as the background of a control.</summary>
    Public Class GradientEffect
        Public Property Style As GradientStyle
        Public Property Direction As GradientDirection
        Public Property Color1 As Color
        Public Property Color2 As Color

        Public Sub New(ByVal style As GradientStyle, ByVal direction As GradientDirection, ByVal color1 As Color, ByVal color2 As Color)
            Me.Style = style
            Me.Direction = direction
            Me.Color1 = color1
            Me.Color2 = color2
        End Sub

        ''' <summary>Fills the rectangle with the gradient (plainly: a linear one, across or down).</summary>
        Public Sub Paint(ByVal g As Graphics, ByVal rc As Rectangle)
            If rc.Width <= 0 OrElse rc.Height <= 0 Then Exit Sub
            If Color1.IsEmpty AndAlso Color2.IsEmpty Then Exit Sub
            Dim c1 As Color = If(Color1.IsEmpty, Color2, Color1)
            Dim c2 As Color = If(Color2.IsEmpty, Color1, Color2)
            ' Style is never read, and Direction is read only for being even or odd: even values
            ' give a left-to-right blend and odd ones a top-to-bottom blend. Radial, path and
            ' other shaped GrapeCity gradient styles therefore come out here as one of these two
            ' linear blends.
            Dim mode As Drawing2D.LinearGradientMode = If(CInt(Direction) Mod 2 = 0, Drawing2D.LinearGradientMode.Horizontal, Drawing2D.LinearGradientMode.Vertical)
            Using br As New Drawing2D.LinearGradientBrush(rc, c1, c2, mode)
                g.FillRectangle(br, rc)
            End Using
        End Sub
    End Class

    ''' <summary>Margins of a tab text.</summary>
    Public Class Margins
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub
    End Class

    Public Enum EllipsisMode
        [Default] = 0
        None = 1
        [End] = 2
    End Enum

    Public Enum GradientDirection
        [Default] = 0
        Horizontal = 1
        Vertical = 2
        ForwardDiagonal = 3
        Forward = 4
        Direct = 5
        Rightward = 6
        Downward = 7
        RightBottom = 8
        BottomTop = 9
        Bottom = 10
        BottomLeft = 11
        Centered = 12
        RightToLeft = 13
        BottomToTop = 14
        Custom = 15
        Tile = 16
        FromRightTop = 17
        DiagonalLeft = 18
        Downwards = 19
        Rightwards = 20
        DiagonalRight = 21
        Inverse = 22
        ToCenter = 23
        ToRight = 24
    End Enum

    Public Enum GradientStyle
        None = 0
        [Default] = 1
        Linear = 2
        Convex = 3
        Vertical = 4
        Horizontal = 5
        ToBottomLeft = 6
        Raised = 7
        ToRight = 8
        VerticalReflex = 9
        Path = 10
        RadialOuter = 11
        Elliptical = 12
        Reflected = 13
        [Double] = 14
        Lowered = 15
        PathToCenter = 16
        Rectangle = 17
    End Enum

    Public Enum ImageAlign
        [Default] = 0
        TopLeft = 1
        TopNear = 1
    End Enum

    Public Enum TextEffect
        None = 0
        Emphasis = 2
        OuterGlow = 4
    End Enum

    Public Enum TextHAlign
        [Default] = 0
        Left = 1
        Near = 1
        Center = 2
        Right = 3
        Far = 3
    End Enum

    Public Enum TextVAlign
        [Default] = 0
        Top = 1
        Middle = 2
        Center = 2
        Bottom = 3
        Far = 3
    End Enum

    Public Enum TextWrapMode
        [Default] = 0
        None = 1
        NoWrap = 1
        Word = 2
        WordWrap = 2
    End Enum

End Namespace
