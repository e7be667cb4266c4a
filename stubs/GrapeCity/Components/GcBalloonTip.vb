' Stand-in for GrapeCity.Win.Components.GcBalloonTip and BalloonTipInformation: a balloon ToolTip
' that shows the caption and text set for a control beside it.
Namespace GrapeCity.Win.Components

    Public Enum BalloonShape
        Rectangle = 0
        Balloon = 1
    End Enum

    Public Enum IconType
        None = 0
        Information = 1
        Warning = 2
        [Error] = 3
    End Enum

    Public Enum TipPosition
        TopCenter = 0
        RightCenter = 1
    End Enum

    ''' <summary>What a balloon shows for one control.</summary>
    Public Class BalloonTipInformation
        Public Property Caption As String = ""
        Public Property CaptionForeColor As Color
        Public Property CaptionFont As Font
        Public Property Text As String = ""
        Public Property TextForeColor As Color
        Public Property TextFont As Font
        ''' <summary>Milliseconds the balloon stays up (0: until hidden).</summary>
        Public Property Delay As Integer
        Public Property IconType As IconType
        Public Property Shape As BalloonShape
        Public Property ShowCloseButton As Boolean
    End Class

    Public Class GcBalloonTip
        Inherits System.ComponentModel.Component

        Private ReadOnly m_oTip As New ToolTip()
        Private ReadOnly m_oInf As New Dictionary(Of Control, BalloonTipInformation)
        Private m_oCtl As Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetBalloonTipInformation(ByVal control As Control, ByVal info As BalloonTipInformation)
            m_oInf(control) = info
        End Sub

        ''' <summary>Shows the balloon of the control beside it.</summary>
        Public Sub Show(ByVal control As Control, ByVal position As TipPosition)
            Dim oInf As BalloonTipInformation = Nothing
            If control Is Nothing OrElse Not m_oInf.TryGetValue(control, oInf) Then Exit Sub
            Hide()
            ' Only Caption, Text, IconType, Shape and Delay reach the WinForms ToolTip. The
            ' caption and text fonts and colours and ShowCloseButton are kept but never used, so
            ' this stub shows the balloon in the system's own tooltip font and colours, with no
            ' close button.
            m_oTip.IsBalloon = (oInf.Shape = BalloonShape.Balloon)
            m_oTip.ToolTipTitle = oInf.Caption
            Select Case oInf.IconType
                Case IconType.Information : m_oTip.ToolTipIcon = ToolTipIcon.Info
                Case IconType.Warning : m_oTip.ToolTipIcon = ToolTipIcon.Warning
                Case IconType.Error : m_oTip.ToolTipIcon = ToolTipIcon.Error
                Case Else : m_oTip.ToolTipIcon = ToolTipIcon.None
            End Select
            Dim pt As Point = If(position = TipPosition.RightCenter, New Point(control.Width, control.Height \ 2), New Point(0, -control.Height))
            m_oCtl = control
            If oInf.Delay > 0 Then
                m_oTip.Show(oInf.Text, control, pt, oInf.Delay)
            Else
                m_oTip.Show(oInf.Text, control, pt)
            End If
        End Sub

        Public Sub Hide()
            If m_oCtl IsNot Nothing Then m_oTip.Hide(m_oCtl)
            m_oCtl = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_oTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
