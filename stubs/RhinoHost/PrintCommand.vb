' Stand-in for the CAD program itself: its Print command. It asks for the print area (Window and
' two corners, or Enter for the drawing's extents), shows the framework's print dialog, and on OK
' prints the curves in the area fitted to one page.
Imports System.Drawing.Printing
Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace RhinoHost

    Partial Public Class Host

        Private Function PrintCommand() As Boolean
            Dim area As New OnBoundingBox()
            Dim answer As String = MRhinoApp.Prompt("Print area (Window) <Extents>")
            If answer Is Nothing OrElse String.Equals(answer.Trim(), "esc", StringComparison.OrdinalIgnoreCase) Then Return False
            If String.Equals(answer.Trim(), "Window", StringComparison.OrdinalIgnoreCase) Then
                For Each prompt As String In {"First corner of the window", "Other corner of the window"}
                    Dim gp As New MRhinoGetPoint()
                    gp.SetCommandPrompt(prompt)
                    If gp.GetPoint() <> IRhinoGet.result.point Then Return False
                    area.Set(gp.Point(), area.IsValid())
                Next
            Else
                For Each o As MRhinoObject In Document.Objects()
                    If o.IsVisible() Then area.Union(o.BoundingBox())
                Next
            End If
            If Not area.IsValid() Then Return False
            PrintLine(String.Format("Print area {0}", area))
            Using page As New PrintDocument(), dialog As New PrintDialog With {.Document = page, .UseEXDialog = True}
                If dialog.ShowDialog(m_main) <> DialogResult.OK Then
                    PrintLine("Print cancelled")
                    Return False
                End If
                AddHandler page.PrintPage, Sub(sender, e) DrawArea(e.Graphics, e.MarginBounds, area)
                page.Print()
            End Using
            PrintLine("Printed")
            Return True
        End Function

        ''' <summary>Draws the curves that lie in the area, seen from the top, fitted to the bounds.</summary>
        Private Sub DrawArea(g As Graphics, bounds As Rectangle, area As OnBoundingBox)
            Dim w As Double = Math.Max(area.m_max.x - area.m_min.x, 0.000001), h As Double = Math.Max(area.m_max.y - area.m_min.y, 0.000001)
            Dim s As Double = Math.Min(bounds.Width / w, bounds.Height / h)
            Dim map As Func(Of On3dPoint, PointF) = Function(p) New PointF(CSng(bounds.Left + s * (p.x - area.m_min.x)), CSng(bounds.Bottom - s * (p.y - area.m_min.y)))
            For Each o As MRhinoObject In Document.Objects()
                Dim curve As IOnCurve = TryCast(o.Geometry(), IOnCurve)
                If curve Is Nothing OrElse Not o.IsVisible() Then Continue For
                Dim box As OnBoundingBox = o.BoundingBox()
                If box.m_min.x < area.m_min.x OrElse box.m_min.y < area.m_min.y OrElse box.m_max.x > area.m_max.x OrElse box.m_max.y > area.m_max.y Then Continue For
                Dim d As OnInterval = curve.Domain()
                Dim points As New List(Of PointF)
                For i As Integer = 0 To 64
                    points.Add(map(curve.PointAt(d.ParameterAt(i / 64.0))))
                Next
                g.DrawLines(Pens.Black, points.ToArray())
            Next
        End Sub
    End Class
End Namespace
