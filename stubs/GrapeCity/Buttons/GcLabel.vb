' Stand-in for GrapeCity.Win.Buttons.GcLabel: a Label (the code casts it to Label) that keeps the
' designer's gradient background, alignment, wrap and text effect settings and draws them plainly.
Imports GrapeCity.Win.Common

Namespace GrapeCity.Win.Buttons

    Public Class GcLabel
        Inherits System.Windows.Forms.Label

        Private m_oGrd As GradientEffect
        Private m_eHAl As TextHAlign = TextHAlign.Default
        Private m_eVAl As TextVAlign = TextVAlign.Default
        Private m_eWrp As TextWrapMode = TextWrapMode.Default

        ''' <summary>Gradient background (Nothing: the plain BackColor).</summary>
        Public Property GradientEffect As GradientEffect
            Get
                Return m_oGrd
            End Get
            Set(value As GradientEffect)
                m_oGrd = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Text effect (shadow, glow); drawn as plain text.</summary>
        Public Property TextEffect As TextEffect

        Public Property TextHAlign As TextHAlign
            Get
                Return m_eHAl
            End Get
            Set(value As TextHAlign)
                m_eHAl = value
                Invalidate()
            End Set
        End Property

        Public Property TextVAlign As TextVAlign
            Get
                Return m_eVAl
            End Get
            Set(value As TextVAlign)
                m_eVAl = value
                Invalidate()
            End Set
        End Property

        Public Property WrapMode As TextWrapMode
            Get
                Return m_eWrp
            End Get
            Set(value As TextWrapMode)
                m_eWrp = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If m_oGrd IsNot Nothing Then m_oGrd.Paint(e.Graphics, ClientRectangle)
        End Sub

        ''' <summary>
        ''' Text goes through TextRenderer with NoPrefix always set, so an ampersand shows as
        ''' itself, unlike a WinForms Label with UseMnemonic left True. TextEffect is never read.
        ''' Image is drawn at the top-left corner whatever ImageAlign says, where a Label places it
        ''' by that setting.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim flg As TextFormatFlags = TextFormatFlags.NoPrefix
            Select Case m_eHAl
                Case TextHAlign.Center : flg = flg Or TextFormatFlags.HorizontalCenter
                Case TextHAlign.Right : flg = flg Or TextFormatFlags.Right
                Case Else : flg = flg Or TextFormatFlags.Left
            End Select
            Select Case m_eVAl
                Case TextVAlign.Middle : flg = flg Or TextFormatFlags.VerticalCenter
                Case TextVAlign.Bottom : flg = flg Or TextFormatFlags.Bottom
                Case Else : flg = flg Or TextFormatFlags.Top
            End Select
            If m_eWrp <> TextWrapMode.None Then flg = flg Or TextFormatFlags.WordBreak
            Dim rc As Rectangle = New Rectangle(Padding.Left, Padding.Top, ClientSize.Width - Padding.Horizontal, ClientSize.Height - Padding.Vertical)
            TextRenderer.DrawText(e.Graphics, Text, Font, rc, If(Enabled, ForeColor, SystemColors.GrayText), flg)
            If Image IsNot Nothing Then e.Graphics.DrawImage(Image, 0, 0)
        End Sub

    End Class

End Namespace
