''' <summary>
''' One generated tooth flank of an elliptical gear: the flat x, y point array (x0, y0, x1, y1, ...)
''' returned by the leading or trailing spline generator.
''' </summary>
<Serializable()> Public Class Flank
    Public dblFlank As Double()
End Class
