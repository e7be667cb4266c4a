' Stand-in for GrapeCity.Win.Containers.GcContainer: a Panel that draws its designer gradient
' background plainly.
Imports GrapeCity.Win.Common

Namespace GrapeCity.Win.Containers

    Public Class GcContainer
        Inherits System.Windows.Forms.Panel

        Private m_oGrd As GradientEffect

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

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

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If m_oGrd IsNot Nothing Then m_oGrd.Paint(e.Graphics, ClientRectangle)
        End Sub

    End Class

End Namespace
