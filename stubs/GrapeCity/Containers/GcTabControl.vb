' Stand-in for GrapeCity.Win.Containers.GcTabControl / GcTabPage, their TabStyle, event args and
' enums: a TabControl and TabPages. The designer's looks (appearance, hot tracking, tab style,
' gradients) are kept as properties; a page's Visible takes it off the tab strip and back.
Imports GrapeCity.Win.Common

Namespace GrapeCity.Win.Containers

    Public Enum HotTrackEffect
        None = 0
        Color = 1
        Text = 2
        Shadow = 3
        UnderlineFromCenter = 4
    End Enum

    Public Enum TabAppearance
        Normal = 0
        FlatButtons = 1
        Folder = 8
        ExcelStyle = 9
        ViewTabRootRemoval = 13
        Inverse = 14
    End Enum

    Public Enum TabSizeMode
        Normal = 0
        Fixed = 1
        Fill = 2
        IncreaseWidthByContent = 3
    End Enum

    ''' <summary>Looks of the tabs (colours, font, alignment, size).</summary>
    Public Class TabStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property TextEffect As TextEffect
        Public Property TextHAlign As TextHAlign
        Public Property TextVAlign As TextVAlign
        Public Property ImageAlign As ImageAlign
        Public Property WrapMode As TextWrapMode
        Public Property EllipsisMode As EllipsisMode
        Public Property Image As Image
        Public Property GradientEffect As GradientEffect
        Public Property Margins As Margins
        Public Property Size As Size

        Public Sub New(ByVal backColor As Color, ByVal foreColor As Color, ByVal font As Font, ByVal textEffect As TextEffect, ByVal textHAlign As TextHAlign, ByVal textVAlign As TextVAlign, ByVal imageAlign As ImageAlign, ByVal wrapMode As TextWrapMode, ByVal ellipsisMode As EllipsisMode, ByVal image As Image, ByVal gradientEffect As GradientEffect, ByVal margins As Margins, ByVal size As Size)
            Me.BackColor = backColor
            Me.ForeColor = foreColor
            Me.Font = font
            Me.TextEffect = textEffect
            Me.TextHAlign = textHAlign
            Me.TextVAlign = textVAlign
            Me.ImageAlign = imageAlign
            Me.WrapMode = wrapMode
            Me.EllipsisMode = ellipsisMode
            Me.Image = image
            Me.GradientEffect = gradientEffect
            Me.Margins = margins
            Me.Size = size
        End Sub
    End Class

    ''' <summary>Arguments of GcTabControl.Selected: the page that was selected.</summary>
    Public Class TabControlEventArgs
        Inherits EventArgs

        Public ReadOnly Property TabPage As GcTabPage
        Public ReadOnly Property TabPageIndex As Integer

        Public Sub New(ByVal page As GcTabPage, ByVal index As Integer)
            TabPage = page
            TabPageIndex = index
        End Sub
    End Class

    Public Class GcTabControl
        Inherits System.Windows.Forms.TabControl

        Private m_eApp As TabAppearance = TabAppearance.Normal
        Private m_eSiz As TabSizeMode = TabSizeMode.Normal
        Private m_oStl As TabStyle
        Private ReadOnly m_oPgs As GcTabPageCollection

        Public Sub New()
            m_oPgs = New GcTabPageCollection(Me)
        End Sub

        ''' <summary>All pages in their designer order, hidden ones included.</summary>
        Public Shadows ReadOnly Property TabPages As GcTabPageCollection
            Get
                Return m_oPgs
            End Get
        End Property

        ''' <summary>Number of pages, hidden ones included.</summary>
        Public Shadows ReadOnly Property TabCount As Integer
            Get
                Return m_oPgs.Count
            End Get
        End Property

        ''' <summary>Index of the selected page among all pages (-1: none).</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                If SelectedTab Is Nothing Then Return -1
                Return m_oPgs.IndexOf(TryCast(SelectedTab, GcTabPage))
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= m_oPgs.Count Then Exit Property
                If m_oPgs(value).Visible Then SelectedTab = m_oPgs(value)
            End Set
        End Property

        ''' <summary>The page was selected (after the change).</summary>
        Public Shadows Event Selected(ByVal sender As Object, ByVal e As TabControlEventArgs)

        Public Shadows Property Appearance As TabAppearance
            Get
                Return m_eApp
            End Get
            Set(value As TabAppearance)
                m_eApp = value
                ' Only FlatButtons reaches the WinForms tab strip. Folder, ExcelStyle and the
                ' other GrapeCity looks are stored and shown as normal tabs in this stub.
                MyBase.Appearance = If(value = TabAppearance.FlatButtons, System.Windows.Forms.TabAppearance.FlatButtons, System.Windows.Forms.TabAppearance.Normal)
            End Set
        End Property

        Public Shadows Property SizeMode As TabSizeMode
            Get
                Return m_eSiz
            End Get
            Set(value As TabSizeMode)
                m_eSiz = value
                Select Case value
                    Case TabSizeMode.Fixed : MyBase.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
                    Case TabSizeMode.Fill : MyBase.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
                    Case Else : MyBase.SizeMode = System.Windows.Forms.TabSizeMode.Normal
                End Select
            End Set
        End Property

        ''' <summary>Tab looks; its Size gives the tab size of fixed-size tabs.</summary>
        Public Property TabStyle As TabStyle
            Get
                Return m_oStl
            End Get
            Set(value As TabStyle)
                m_oStl = value
                ' Of the whole style, only Size is used, and only when both its sides are
                ' positive. The tab colours, font, alignment, image, margins and gradient are kept
                ' but not drawn in this stub.
                If value IsNot Nothing AndAlso value.Size.Width > 0 AndAlso value.Size.Height > 0 Then ItemSize = value.Size
            End Set
        End Property

        ''' <summary>
        ''' These five are stored only: in this stub, hot tracking, indentation, spacing,
        ''' transparent background and mnemonics change nothing on the tab strip.
        ''' </summary>
        Public Property HotTrackEffect As HotTrackEffect
        Public Property TabIndentation As Integer
        Public Property TabSpace As Integer
        Public Property TransparentBackground As Boolean
        Public Property UseMnemonic As Boolean

        Protected Overrides Sub OnSelected(e As System.Windows.Forms.TabControlEventArgs)
            MyBase.OnSelected(e)
            Dim oPge As GcTabPage = TryCast(e.TabPage, GcTabPage)
            RaiseEvent Selected(Me, New TabControlEventArgs(oPge, m_oPgs.IndexOf(oPge)))
        End Sub


    End Class

    ''' <summary>The pages of a GcTabControl in their designer order, hidden ones included.</summary>
    Public Class GcTabPageCollection
        Private ReadOnly m_oOwn As GcTabControl
        Private ReadOnly m_oLst As New List(Of GcTabPage)

        Friend Sub New(ByVal owner As GcTabControl)
            m_oOwn = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As GcTabPage
            Get
                Return m_oLst(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_oLst.Count
            End Get
        End Property

        Public Sub Add(ByVal page As GcTabPage)
            m_oLst.Add(page)
            page.Owner = m_oOwn
            If page.Visible Then DirectCast(m_oOwn, TabControl).TabPages.Insert(nVisIdx(page), page)
        End Sub

        Public Function IndexOf(ByVal page As GcTabPage) As Integer
            If page Is Nothing Then Return -1
            Return m_oLst.IndexOf(page)
        End Function

        ' Place of a page on the tab strip: the number of visible pages before it.
        Friend Function nVisIdx(ByVal page As GcTabPage) As Integer
            Dim n As Integer = 0
            For Each o As GcTabPage In m_oLst
                If o Is page Then Exit For
                If o.Visible Then n += 1
            Next
            Return n
        End Function
    End Class

    ''' <summary>A page of a GcTabControl. Visible False takes it off the tab strip (kept in its
    ''' place), True puts it back.</summary>
    Public Class GcTabPage
        Inherits System.Windows.Forms.TabPage

        Private m_oGrd As GradientEffect
        Private m_bHid As Boolean

        Public Property GradientEffect As GradientEffect
            Get
                Return m_oGrd
            End Get
            Set(value As GradientEffect)
                m_oGrd = value
                Invalidate()
            End Set
        End Property

        Friend Property Owner As GcTabControl

        Public Shadows Property Visible As Boolean
            Get
                Return Not m_bHid
            End Get
            Set(value As Boolean)
                If value = Not m_bHid Then Exit Property
                m_bHid = Not value
                If Owner Is Nothing Then Exit Property
                Dim oBas As TabControl.TabPageCollection = DirectCast(Owner, TabControl).TabPages
                If m_bHid Then
                    oBas.Remove(Me)
                Else
                    oBas.Insert(Owner.TabPages.nVisIdx(Me), Me)
                End If
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If m_oGrd IsNot Nothing Then m_oGrd.Paint(e.Graphics, ClientRectangle)
        End Sub

    End Class

End Namespace
