' Stand-in for the raster-to-vector engine (IXVANOR_Raster2Vector), which can't be had here: it
' loads the image, gives the image's rectangle as a mesh, and Compute traces the boundaries of the
' dark areas into closed polylines in image units (a plain threshold-and-trace). The smoothing and
' corner settings are kept but not applied.
Imports System.Drawing.Imaging
Imports RMA.OpenNURBS

Namespace IXVANOR_Raster2Vector

    Public Class IXVANORRaster2Vector
        Private m_file As String
        Private m_width As Integer
        Private m_height As Integer
        ' Dark pixels, row 0 at the bottom of the image.
        Private m_dark(,) As Boolean
        Private m_cancel As Boolean

        Public Property SmoothFactor As Integer
        ''' <summary>Dark specks of fewer pixels than this are dropped.</summary>
        Public Property CleaningPixel As Integer
        ''' <summary>A corner closer than this to the line through its neighbours is dropped.</summary>
        Public Property Tolerance As Double
        Public Property CornerTolerance As Integer
        ''' <summary>The traced boundaries; Nothing until Compute has run.</summary>
        Public ReadOnly Property Curves As List(Of IOnCurve)

        Public Sub New()
        End Sub

        Public Sub New(file As String)
            FileImage = file
        End Sub

        ''' <summary>The image file; setting it loads the image (the file is not kept open).</summary>
        Public Property FileImage As String
            Get
                Return m_file
            End Get
            Set(value As String)
                m_file = value
                Using bmp As New Bitmap(value)
                    m_width = bmp.Width
                    m_height = bmp.Height
                    ReDim m_dark(m_width - 1, m_height - 1)
                    Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, m_width, m_height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                    Dim row(m_width * 4 - 1) As Byte
                    For r As Integer = 0 To m_height - 1
                        Runtime.InteropServices.Marshal.Copy(data.Scan0 + r * data.Stride, row, 0, row.Length)
                        For x As Integer = 0 To m_width - 1
                            Dim b As Integer = row(4 * x), g As Integer = row(4 * x + 1), red As Integer = row(4 * x + 2), a As Integer = row(4 * x + 3)
                            m_dark(x, m_height - 1 - r) = a >= 128 AndAlso (299 * red + 587 * g + 114 * b) < 128000
                        Next
                    Next
                    bmp.UnlockBits(data)
                End Using
            End Set
        End Property

        ''' <summary>The image's rectangle, (0,0) to (width,height), as a mesh of two triangles; Nothing without an image.</summary>
        Public ReadOnly Property MeshImage As OnMesh
            Get
                If m_file Is Nothing Then Return Nothing
                Dim mesh As New OnMesh()
                mesh.SetVertex(0, 0, 0, 0)
                mesh.SetVertex(1, m_width, 0, 0)
                mesh.SetVertex(2, m_width, m_height, 0)
                mesh.SetVertex(3, 0, m_height, 0)
                mesh.SetTriangle(0, 0, 1, 2)
                mesh.SetTriangle(1, 0, 2, 3)
                Return mesh
            End Get
        End Property

        Public Sub Cancel()
            m_cancel = True
        End Sub

        ''' <summary>Traces every dark area (after cleaning) into closed polylines along the pixel edges.</summary>
        Public Sub Compute()
            m_cancel = False
            _Curves = New List(Of IOnCurve)
            If m_dark Is Nothing Then Return
            Dim dark(,) As Boolean = CType(m_dark.Clone(), Boolean(,))
            Clean(dark)

            ' Boundary edges, each with the dark pixel on its left, keyed by their start corner.
            Dim edges As New Dictionary(Of Point, List(Of Size))
            Dim isDark As Func(Of Integer, Integer, Boolean) = Function(i, j) i >= 0 AndAlso j >= 0 AndAlso i < m_width AndAlso j < m_height AndAlso dark(i, j)
            Dim addEdge As Action(Of Integer, Integer, Integer, Integer) =
                Sub(x, y, dx, dy)
                    Dim list As List(Of Size) = Nothing
                    If Not edges.TryGetValue(New Point(x, y), list) Then
                        list = New List(Of Size)
                        edges(New Point(x, y)) = list
                    End If
                    list.Add(New Size(dx, dy))
                End Sub
            For i As Integer = 0 To m_width - 1
                For j As Integer = 0 To m_height - 1
                    If Not dark(i, j) Then Continue For
                    If Not isDark(i, j - 1) Then addEdge(i, j, 1, 0)
                    If Not isDark(i + 1, j) Then addEdge(i + 1, j, 0, 1)
                    If Not isDark(i, j + 1) Then addEdge(i + 1, j + 1, -1, 0)
                    If Not isDark(i - 1, j) Then addEdge(i, j + 1, 0, -1)
                Next
            Next

            ' Each edge leads on to the one leaving its end corner; where two dark pixels touch only at
            ' a corner, the left turn keeps them apart.
            Dim done As New HashSet(Of KeyValuePair(Of Point, Size))
            For Each first As KeyValuePair(Of Point, List(Of Size)) In edges
                For Each firstDir As Size In first.Value
                    If m_cancel Then Return
                    If done.Contains(New KeyValuePair(Of Point, Size)(first.Key, firstDir)) Then Continue For
                    Dim corners As New List(Of Point) From {first.Key}
                    Dim p As Point = first.Key, dir As Size = firstDir
                    Do
                        done.Add(New KeyValuePair(Of Point, Size)(p, dir))
                        p += dir
                        corners.Add(p)
                        Dim outgoing As List(Of Size) = edges(p)
                        Dim left As New Size(-dir.Height, dir.Width)
                        dir = If(outgoing.Contains(left), left, outgoing(0))
                    Loop Until p = first.Key AndAlso dir = firstDir
                    _Curves.Add(New OnPolylineCurve(Reduce(corners)))
                Next
            Next
        End Sub

        ''' <summary>Clears the dark areas (four-connected) of fewer pixels than CleaningPixel.</summary>
        Private Sub Clean(dark(,) As Boolean)
            Dim seen(m_width - 1, m_height - 1) As Boolean
            For i As Integer = 0 To m_width - 1
                For j As Integer = 0 To m_height - 1
                    If Not dark(i, j) OrElse seen(i, j) Then Continue For
                    Dim area As New List(Of Point)
                    Dim stack As New Stack(Of Point)
                    stack.Push(New Point(i, j))
                    seen(i, j) = True
                    While stack.Count > 0
                        Dim q As Point = stack.Pop()
                        area.Add(q)
                        For Each n As Point In {New Point(q.X + 1, q.Y), New Point(q.X - 1, q.Y), New Point(q.X, q.Y + 1), New Point(q.X, q.Y - 1)}
                            If n.X >= 0 AndAlso n.Y >= 0 AndAlso n.X < m_width AndAlso n.Y < m_height AndAlso dark(n.X, n.Y) AndAlso Not seen(n.X, n.Y) Then
                                seen(n.X, n.Y) = True
                                stack.Push(n)
                            End If
                        Next
                    End While
                    If area.Count < CleaningPixel Then
                        For Each q As Point In area
                            dark(q.X, q.Y) = False
                        Next
                    End If
                Next
            Next
        End Sub

        ''' <summary>The closed corner loop without the corners that lie within Tolerance of the line through their neighbours.</summary>
        Private Function Reduce(corners As List(Of Point)) As List(Of On3dPoint)
            Dim loopPoints As List(Of Point) = corners.Take(corners.Count - 1).ToList()
            Dim kept As New List(Of Point)
            Dim tol As Double = Math.Max(Tolerance, 1.0E-09)
            For k As Integer = 0 To loopPoints.Count - 1
                Dim a As Point = If(kept.Count > 0, kept(kept.Count - 1), loopPoints((k + loopPoints.Count - 1) Mod loopPoints.Count))
                Dim b As Point = loopPoints(k), c As Point = loopPoints((k + 1) Mod loopPoints.Count)
                Dim length As Double = Math.Sqrt((c.X - a.X) ^ 2 + (c.Y - a.Y) ^ 2)
                Dim distance As Double = If(length = 0, Double.MaxValue, Math.Abs((c.X - a.X) * (b.Y - a.Y) - (c.Y - a.Y) * (b.X - a.X)) / length)
                If distance > tol Then kept.Add(b)
            Next
            Dim points As List(Of On3dPoint) = kept.Select(Function(q) New On3dPoint(q.X, q.Y, 0)).ToList()
            points.Add(New On3dPoint(points(0)))
            Return points
        End Function
    End Class
End Namespace
