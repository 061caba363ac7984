Namespace RhinoNestTools

''' <summary>
''' What the plug-ins share: the licence, the point type of the polyline reduction and the nesting
''' report.
''' </summary>
Public Class GlobalFunction

    ''' <summary>The licence every gated job checks; the plug-in's load hook makes a new one.</summary>
    Public Shared license As License = New License()

    Public Class PointSimplify
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Double
        Public Property Y As Double
    End Class

    Public Class Geometry

        ''' <summary>
        ''' Douglas-Peucker reduction: keeps the end points and every point farther than tolerance
        ''' from the chord of the points it would be dropped between.
        ''' </summary>
        Public Shared Function DouglasPeuckerReduction(points As List(Of PointSimplify), tolerance As Double) As List(Of PointSimplify)
            If points Is Nothing OrElse points.Count < 3 Then Return New List(Of PointSimplify)(If(points, New List(Of PointSimplify)))
            Dim keep(points.Count - 1) As Boolean
            keep(0) = True
            keep(points.Count - 1) = True
            Reduce(points, 0, points.Count - 1, tolerance, keep)
            Dim result As New List(Of PointSimplify)
            For i As Integer = 0 To points.Count - 1
                If keep(i) Then result.Add(points(i))
            Next
            Return result
        End Function

        Private Shared Sub Reduce(points As List(Of PointSimplify), first As Integer, last As Integer, tolerance As Double, keep() As Boolean)
            Dim maxDistance As Double = 0
            Dim farthest As Integer = 0
            For i As Integer = first + 1 To last - 1
                Dim distance As Double = DistanceToChord(points(i), points(first), points(last))
                If distance > maxDistance Then
                    maxDistance = distance
                    farthest = i
                End If
            Next
            If maxDistance > tolerance Then
                keep(farthest) = True
                Reduce(points, first, farthest, tolerance, keep)
                Reduce(points, farthest, last, tolerance, keep)
            End If
        End Sub

        ''' <summary>Distance from p to the segment a-b (to a itself where a and b coincide).</summary>
        Private Shared Function DistanceToChord(p As PointSimplify, a As PointSimplify, b As PointSimplify) As Double
            Dim dx As Double = b.X - a.X
            Dim dy As Double = b.Y - a.Y
            Dim lengthSquared As Double = dx * dx + dy * dy
            Dim t As Double = 0
            If lengthSquared > 0 Then t = Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / lengthSquared))
            Return Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2)
        End Function
    End Class

    ''' <summary>What one nested sheet holds.</summary>
    Public Class ReportObjectSheet
        Public area As Double
        Public numObjects As Integer
        Public MaxHeight As Double
    End Class

    ''' <summary>The nesting report: one line per sheet.</summary>
    Public Class RhinoNestReport
        Private ReadOnly _sheets As New List(Of ReportObjectSheet)

        Public Sub AddSheet(sheet As ReportObjectSheet)
            _sheets.Add(sheet)
        End Sub

        ''' <summary>
        ''' One line per sheet: "sheet number;part count;area;height;parts so far", the five
        ''' ';'-separated fields that the report component reads.
        ''' </summary>
        Public Function Texte() As String()
            Dim lines As New List(Of String)
            Dim partsSoFar As Integer = 0
            For i As Integer = 0 To _sheets.Count - 1
                partsSoFar += _sheets(i).numObjects
                lines.Add(String.Join(";", (i + 1).ToString(), _sheets(i).numObjects.ToString(), _sheets(i).area.ToString(), _sheets(i).MaxHeight.ToString(), partsSoFar.ToString()))
            Next
            Return lines.ToArray()
        End Function
    End Class
End Class
End Namespace
