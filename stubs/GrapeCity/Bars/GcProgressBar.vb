' Stand-in for GrapeCity.Win.Bars.GcProgressBar: a ProgressBar; the designer's BorderStyle and
' DisplayTextFormat are kept.
Namespace GrapeCity.Win.Bars

    Public Class GcProgressBar
        Inherits System.Windows.Forms.ProgressBar

        Public Property BorderStyle As BorderStyle = BorderStyle.FixedSingle

        ''' <summary>Format of a text shown on the bar ("" none).</summary>
        Public Property DisplayTextFormat As String = ""

    End Class

End Namespace
