' A stand-in for Solid Edge's 2D geometry API (Solid Edge is a CAD system and is not rebuilt here):
' only the types and members that LinesToSpline uses, doing the plain work.

Namespace SolidEdgeFrameworkSupport

    Public Class Line2d
        Private ReadOnly x1, y1, x2, y2 As Double

        Public Sub New(ByVal StartX As Double, ByVal StartY As Double, ByVal EndX As Double, ByVal EndY As Double)
            x1 = StartX : y1 = StartY : x2 = EndX : y2 = EndY
        End Sub

        Public Sub GetStartPoint(ByRef x As Double, ByRef y As Double)
            x = x1 : y = y1
        End Sub

        Public Sub GetEndPoint(ByRef x As Double, ByRef y As Double)
            x = x2 : y = y2
        End Sub

        Public Overrides Function ToString() As String
            Return String.Join(" ", "Line", x1, y1, x2, y2)
        End Function
    End Class

    Public Class BSplineCurves2d
        ' Adds a curve of the given order through the first PointCount points of the interleaved
        ' x, y values, which here prints its order and points.
        Public Sub AddByPoints(ByVal Order As Integer, ByVal PointCount As Integer, ByVal Points As Double())
            Console.WriteLine("BSplineCurve2d order " & Order & " points " & String.Join(" ", Points.Take(2 * PointCount)))
        End Sub
    End Class

End Namespace
