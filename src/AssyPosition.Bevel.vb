Imports System.ComponentModel

Partial Public Class AssyPosition

    ''' <summary>
    ''' The bevel screen's shaft angle box (on objAPBevel02): dblSumofPitchAngles in degrees.
    ''' </summary>
    <Category("a Mating Component"), Description("Shaft angle of a bevel pair, the sum of its pitch angles."),
    OrderedPropertyGrid.PropertyOrder(111)>
    Public Property Sum_of_Pitch_Angles As String
        Get
            Return Format(dblSumofPitchAngles, "0.0000°")
        End Get
        Set(value As String)
            Dim d As Double, b As Boolean
            Default1.ExtractDegreeValue(value, d, 5, b)
            If b Then dblSumofPitchAngles = d
        End Set
    End Property

End Class
