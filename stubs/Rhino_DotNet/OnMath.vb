' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.OpenNURBS): points, vectors,
' intervals, boxes, planes and transforms, computed for real.
Namespace RMA.OpenNURBS

    ''' <summary>Enumerations shared by the geometry classes.</summary>
    Public Class IOn
        Public Enum object_type As Integer
            unknown_object_type = 0
            point_object = 1
            pointset_object = 2
            curve_object = 4
            surface_object = 8
            brep_object = 16
            mesh_object = 32
            annotation_object = 512
            instance_reference = 4096
            textdot_object = 8192
            any_object = -1
        End Enum

        Public Enum object_mode As Integer
            normal_object = 0
            hidden_object = 1
            locked_object = 2
            idef_object = 3
        End Enum
    End Class

    ''' <summary>A point; the operators live here so that they serve both point classes.</summary>
    Public Class IOn3dPoint
        Public x As Double
        Public y As Double
        Public z As Double

        Public Function DistanceTo(p As IOn3dPoint) As Double
            Return Math.Sqrt((x - p.x) ^ 2 + (y - p.y) ^ 2 + (z - p.z) ^ 2)
        End Function

        Public Function IsValid() As Boolean
            Return Not (Double.IsNaN(x) OrElse Double.IsNaN(y) OrElse Double.IsNaN(z))
        End Function

        Public Sub Transform(xform As OnXform)
            Dim p As On3dPoint = xform.Apply(Me)
            x = p.x : y = p.y : z = p.z
        End Sub

        Public Shared Operator -(a As IOn3dPoint, b As IOn3dPoint) As On3dVector
            Return New On3dVector(a.x - b.x, a.y - b.y, a.z - b.z)
        End Operator
        Public Shared Operator +(a As IOn3dPoint, b As IOn3dPoint) As On3dPoint
            Return New On3dPoint(a.x + b.x, a.y + b.y, a.z + b.z)
        End Operator
        Public Shared Operator -(a As IOn3dPoint, v As On3dVector) As On3dPoint
            Return New On3dPoint(a.x - v.x, a.y - v.y, a.z - v.z)
        End Operator
        Public Shared Operator +(a As IOn3dPoint, v As On3dVector) As On3dPoint
            Return New On3dPoint(a.x + v.x, a.y + v.y, a.z + v.z)
        End Operator
        Public Shared Operator *(a As IOn3dPoint, s As Double) As On3dPoint
            Return New On3dPoint(a.x * s, a.y * s, a.z * s)
        End Operator
        Public Shared Operator /(a As IOn3dPoint, s As Double) As On3dPoint
            Return New On3dPoint(a.x / s, a.y / s, a.z / s)
        End Operator

        Public Overrides Function ToString() As String
            Return Fmt(x) & "," & Fmt(y) & "," & Fmt(z)
        End Function

        Friend Shared Function Fmt(d As Double) As String
            Return Math.Round(d, 6).ToString("R", Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class On3dPoint
        Inherits IOn3dPoint

        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
        Public Sub New(p As IOn3dPoint)
            x = p.x : y = p.y : z = p.z
        End Sub
        Public Sub New(v As On3dVector)
            x = v.x : y = v.y : z = v.z
        End Sub

        Public Sub [Set](x As Double, y As Double, z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
    End Class

    Public Class On2dPoint
        Public x As Double
        Public y As Double

        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            Me.x = x : Me.y = y
        End Sub
        Public Sub [Set](x As Double, y As Double)
            Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class On3dVector
        Public x As Double
        Public y As Double
        Public z As Double

        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
        Public Sub New(v As On3dVector)
            x = v.x : y = v.y : z = v.z
        End Sub
        Public Sub New(p As IOn3dPoint)
            x = p.x : y = p.y : z = p.z
        End Sub

        Public Function Length() As Double
            Return Math.Sqrt(x * x + y * y + z * z)
        End Function

        Public Function Unitize() As Boolean
            Dim l As Double = Length()
            If l <= 1.0E-300 Then Return False
            x /= l : y /= l : z /= l
            Return True
        End Function

        Public Sub Reverse()
            x = -x : y = -y : z = -z
        End Sub

        Public Function Transform(xform As OnXform) As Boolean
            Dim v As On3dVector = xform.ApplyVector(Me)
            x = v.x : y = v.y : z = v.z
            Return True
        End Function

        ''' <summary>1 when parallel, -1 when anti-parallel, 0 otherwise.</summary>
        Public Function IsParallelTo(v As On3dVector, Optional angleTolerance As Double = Math.PI / 180.0) As Integer
            Dim a As Double = Length(), b As Double = v.Length()
            If a <= 0 OrElse b <= 0 Then Return 0
            Dim c As Double = (x * v.x + y * v.y + z * v.z) / (a * b)
            Dim ct As Double = Math.Cos(angleTolerance)
            If c >= ct Then Return 1
            If c <= -ct Then Return -1
            Return 0
        End Function

        Public Function IsTiny(Optional tolerance As Double = 1.0E-12) As Boolean
            Return Math.Abs(x) <= tolerance AndAlso Math.Abs(y) <= tolerance AndAlso Math.Abs(z) <= tolerance
        End Function

        Public Shared Operator *(v As On3dVector, s As Double) As On3dVector
            Return New On3dVector(v.x * s, v.y * s, v.z * s)
        End Operator
        Public Shared Operator *(s As Double, v As On3dVector) As On3dVector
            Return New On3dVector(v.x * s, v.y * s, v.z * s)
        End Operator
        Public Shared Operator /(v As On3dVector, s As Double) As On3dVector
            Return New On3dVector(v.x / s, v.y / s, v.z / s)
        End Operator
        Public Shared Operator +(a As On3dVector, b As On3dVector) As On3dVector
            Return New On3dVector(a.x + b.x, a.y + b.y, a.z + b.z)
        End Operator
        Public Shared Operator -(a As On3dVector, b As On3dVector) As On3dVector
            Return New On3dVector(a.x - b.x, a.y - b.y, a.z - b.z)
        End Operator
        Public Shared Operator -(a As On3dVector) As On3dVector
            Return New On3dVector(-a.x, -a.y, -a.z)
        End Operator

        Public Overrides Function ToString() As String
            Return IOn3dPoint.Fmt(x) & "," & IOn3dPoint.Fmt(y) & "," & IOn3dPoint.Fmt(z)
        End Function
    End Class

    Public Class OnInterval
        Public m_t() As Double = {0.0, 0.0}

        Public Sub New()
        End Sub
        Public Sub New(t0 As Double, t1 As Double)
            m_t(0) = t0 : m_t(1) = t1
        End Sub

        Public Sub [Set](t0 As Double, t1 As Double)
            m_t(0) = t0 : m_t(1) = t1
        End Sub
        Public Function Min() As Double
            Return Math.Min(m_t(0), m_t(1))
        End Function
        Public Function Max() As Double
            Return Math.Max(m_t(0), m_t(1))
        End Function
        Public Function Mid() As Double
            Return 0.5 * (m_t(0) + m_t(1))
        End Function
        Public Function Length() As Double
            Return m_t(1) - m_t(0)
        End Function
        Public Function IsIncreasing() As Boolean
            Return m_t(0) < m_t(1)
        End Function
        Public Function ParameterAt(s As Double) As Double
            Return m_t(0) + s * (m_t(1) - m_t(0))
        End Function
    End Class

    Public Class OnBoundingBox
        Public m_min As New On3dPoint(1.0E+308, 1.0E+308, 1.0E+308)
        Public m_max As New On3dPoint(-1.0E+308, -1.0E+308, -1.0E+308)

        Public Sub New()
        End Sub
        Public Sub New(box As OnBoundingBox)
            If box IsNot Nothing Then
                m_min = New On3dPoint(box.m_min) : m_max = New On3dPoint(box.m_max)
            End If
        End Sub
        Public Sub New(pmin As IOn3dPoint, pmax As IOn3dPoint)
            m_min = New On3dPoint(pmin) : m_max = New On3dPoint(pmax)
        End Sub

        Public Function IsValid() As Boolean
            Return m_min.x <= m_max.x AndAlso m_min.y <= m_max.y AndAlso m_min.z <= m_max.z
        End Function
        Public Function Min() As On3dPoint
            Return m_min
        End Function
        Public Function Max() As On3dPoint
            Return m_max
        End Function
        Public Function Center() As On3dPoint
            Return New On3dPoint(0.5 * (m_min.x + m_max.x), 0.5 * (m_min.y + m_max.y), 0.5 * (m_min.z + m_max.z))
        End Function
        Public Function Diagonal() As On3dVector
            Return m_max - m_min
        End Function

        Public Function Union(box As OnBoundingBox) As Boolean
            If box Is Nothing OrElse Not box.IsValid() Then Return IsValid()
            [Set](box.m_min, True)
            [Set](box.m_max, True)
            Return True
        End Function

        Public Function [Set](p As IOn3dPoint, bGrowBox As Boolean) As Boolean
            If Not bGrowBox OrElse Not IsValid() Then
                m_min = New On3dPoint(p) : m_max = New On3dPoint(p)
                Return True
            End If
            m_min.x = Math.Min(m_min.x, p.x) : m_min.y = Math.Min(m_min.y, p.y) : m_min.z = Math.Min(m_min.z, p.z)
            m_max.x = Math.Max(m_max.x, p.x) : m_max.y = Math.Max(m_max.y, p.y) : m_max.z = Math.Max(m_max.z, p.z)
            Return True
        End Function

        Friend Shared Function Of3dPoints(points As IEnumerable(Of On3dPoint)) As OnBoundingBox
            Dim box As New OnBoundingBox()
            For Each p As On3dPoint In points
                box.Set(p, True)
            Next
            Return box
        End Function

        Public Overrides Function ToString() As String
            If Not IsValid() Then Return "(empty)"
            Return m_min.ToString() & " .. " & m_max.ToString()
        End Function
    End Class

    Public Class OnLine
        Public from As On3dPoint
        Public [to] As On3dPoint

        Public Sub New()
            from = New On3dPoint() : [to] = New On3dPoint()
        End Sub
        Public Sub New(p0 As IOn3dPoint, p1 As IOn3dPoint)
            from = New On3dPoint(p0) : [to] = New On3dPoint(p1)
        End Sub

        Public Function PointAt(t As Double) As On3dPoint
            Return New On3dPoint(from.x + t * ([to].x - from.x), from.y + t * ([to].y - from.y), from.z + t * ([to].z - from.z))
        End Function
        Public Function Length() As Double
            Return from.DistanceTo([to])
        End Function
        Public Function Direction() As On3dVector
            Return [to] - from
        End Function
    End Class

    Public Class OnPlane
        Public origin As New On3dPoint(0, 0, 0)
        Public xaxis As New On3dVector(1, 0, 0)
        Public yaxis As New On3dVector(0, 1, 0)
        Public zaxis As New On3dVector(0, 0, 1)

        Public Shared ReadOnly Property World_xy As OnPlane
            Get
                Return New OnPlane()
            End Get
        End Property

        Public Sub New()
        End Sub
        Public Sub New(plane As OnPlane)
            If plane IsNot Nothing Then CopyFrom(plane)
        End Sub
        ''' <summary>A plane through a point with the given normal.</summary>
        Public Sub New(p As IOn3dPoint, normal As On3dVector)
            CreateFromNormal(p, normal)
        End Sub
        Public Sub New(p As IOn3dPoint, x As On3dVector, y As On3dVector)
            CreateFromFrame(p, x, y)
        End Sub
        ''' <summary>A plane through an origin, a point on its X axis and a point in its XY quadrant.</summary>
        Public Sub New(p As IOn3dPoint, px As IOn3dPoint, py As IOn3dPoint)
            CreateFromFrame(p, px - p, py - p)
        End Sub

        Friend Sub CopyFrom(plane As OnPlane)
            origin = New On3dPoint(plane.origin)
            xaxis = New On3dVector(plane.xaxis)
            yaxis = New On3dVector(plane.yaxis)
            zaxis = New On3dVector(plane.zaxis)
        End Sub

        Public Function CreateFromNormal(p As IOn3dPoint, normal As On3dVector) As Boolean
            origin = New On3dPoint(p)
            zaxis = New On3dVector(normal)
            If Not zaxis.Unitize() Then zaxis = New On3dVector(0, 0, 1)
            xaxis = OnUtil.PerpendicularTo(zaxis)
            yaxis = OnUtil.ON_CrossProduct(zaxis, xaxis)
            Return True
        End Function

        Public Function CreateFromFrame(p As IOn3dPoint, x As On3dVector, y As On3dVector) As Boolean
            origin = New On3dPoint(p)
            xaxis = New On3dVector(x)
            If Not xaxis.Unitize() Then Return False
            zaxis = OnUtil.ON_CrossProduct(xaxis, y)
            If Not zaxis.Unitize() Then Return False
            yaxis = OnUtil.ON_CrossProduct(zaxis, xaxis)
            Return True
        End Function

        Public Function Normal() As On3dVector
            Return zaxis
        End Function
        Public Function GetXaxis() As On3dVector
            Return xaxis
        End Function
        Public Function GetYaxis() As On3dVector
            Return yaxis
        End Function
        Public Sub SetOrigin(p As IOn3dPoint)
            origin = New On3dPoint(p)
        End Sub

        Public Function Transform(xform As OnXform) As Boolean
            Dim o As On3dPoint = xform.Apply(origin)
            Dim px As On3dPoint = xform.Apply(origin + xaxis)
            Dim py As On3dPoint = xform.Apply(origin + yaxis)
            Return CreateFromFrame(o, px - o, py - o)
        End Function

        Public Function PointAt(u As Double, v As Double) As On3dPoint
            Return origin + xaxis * u + yaxis * v
        End Function

        Public Function DistanceTo(p As IOn3dPoint) As Double
            Return OnUtil.ON_DotProduct(p - origin, zaxis)
        End Function

        ''' <summary>The point's coordinates in this plane's frame.</summary>
        Friend Function ToLocal(p As IOn3dPoint) As On3dPoint
            Dim d As On3dVector = p - origin
            Return New On3dPoint(OnUtil.ON_DotProduct(d, xaxis), OnUtil.ON_DotProduct(d, yaxis), OnUtil.ON_DotProduct(d, zaxis))
        End Function
    End Class

    ''' <summary>A 4x4 transform acting on column vectors.</summary>
    Public Class OnXform
        Public m_xform(3, 3) As Double

        Public Sub New()
            Identity()
        End Sub
        Public Sub New(xform As OnXform)
            Array.Copy(xform.m_xform, m_xform, 16)
        End Sub

        Public Sub Identity()
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    m_xform(i, j) = If(i = j, 1.0, 0.0)
                Next
            Next
        End Sub

        Default Public Property Item(i As Integer, j As Integer) As Double
            Get
                Return m_xform(i, j)
            End Get
            Set(value As Double)
                m_xform(i, j) = value
            End Set
        End Property

        Public Sub Translation(v As On3dVector)
            Translation(v.x, v.y, v.z)
        End Sub
        Public Sub Translation(dx As Double, dy As Double, dz As Double)
            Identity()
            m_xform(0, 3) = dx : m_xform(1, 3) = dy : m_xform(2, 3) = dz
        End Sub

        Public Sub Scale(center As IOn3dPoint, s As Double)
            Identity()
            For i As Integer = 0 To 2
                m_xform(i, i) = s
            Next
            m_xform(0, 3) = center.x * (1 - s) : m_xform(1, 3) = center.y * (1 - s) : m_xform(2, 3) = center.z * (1 - s)
        End Sub

        ''' <summary>Rotation by an angle in radians about an axis through a centre.</summary>
        Public Sub Rotation(angle As Double, axis As On3dVector, center As IOn3dPoint)
            Dim a As New On3dVector(axis)
            If Not a.Unitize() Then
                Identity()
                Return
            End If
            Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle), t As Double = 1 - c
            Dim r(,) As Double = {
                {t * a.x * a.x + c, t * a.x * a.y - s * a.z, t * a.x * a.z + s * a.y},
                {t * a.x * a.y + s * a.z, t * a.y * a.y + c, t * a.y * a.z - s * a.x},
                {t * a.x * a.z - s * a.y, t * a.y * a.z + s * a.x, t * a.z * a.z + c}}
            SetLinearAbout(r, center)
        End Sub

        ''' <summary>Reflection in the plane through a point with the given normal.</summary>
        Public Sub Mirror(pointOnPlane As IOn3dPoint, normal As On3dVector)
            Dim n As New On3dVector(normal)
            If Not n.Unitize() Then
                Identity()
                Return
            End If
            Dim nv() As Double = {n.x, n.y, n.z}
            Dim r(2, 2) As Double
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    r(i, j) = If(i = j, 1.0, 0.0) - 2 * nv(i) * nv(j)
                Next
            Next
            SetLinearAbout(r, pointOnPlane)
        End Sub

        Private Sub SetLinearAbout(r(,) As Double, center As IOn3dPoint)
            Identity()
            Dim c() As Double = {center.x, center.y, center.z}
            For i As Integer = 0 To 2
                Dim shift As Double = c(i)
                For j As Integer = 0 To 2
                    m_xform(i, j) = r(i, j)
                    shift -= r(i, j) * c(j)
                Next
                m_xform(i, 3) = shift
            Next
        End Sub

        ''' <summary>
        ''' Maps coordinates taken in plane0's frame to coordinates in plane1's frame; applied to
        ''' geometry it carries plane1 onto plane0's place when plane0 is the world plane.
        ''' </summary>
        Public Function ChangeBasis(plane0 As OnPlane, plane1 As OnPlane) As Boolean
            If plane0 Is Nothing OrElse plane1 Is Nothing Then Return False
            Dim f0 As OnXform = FrameToWorld(plane0)
            Dim inv1 As OnXform = WorldToFrame(plane1)
            Dim r As OnXform = inv1 * f0
            Array.Copy(r.m_xform, m_xform, 16)
            Return True
        End Function

        Private Shared Function FrameToWorld(p As OnPlane) As OnXform
            Dim x As New OnXform()
            Dim axes() As On3dVector = {p.xaxis, p.yaxis, p.zaxis}
            For j As Integer = 0 To 2
                x.m_xform(0, j) = axes(j).x : x.m_xform(1, j) = axes(j).y : x.m_xform(2, j) = axes(j).z
            Next
            x.m_xform(0, 3) = p.origin.x : x.m_xform(1, 3) = p.origin.y : x.m_xform(2, 3) = p.origin.z
            Return x
        End Function

        Private Shared Function WorldToFrame(p As OnPlane) As OnXform
            Dim x As New OnXform()
            Dim axes() As On3dVector = {p.xaxis, p.yaxis, p.zaxis}
            For i As Integer = 0 To 2
                x.m_xform(i, 0) = axes(i).x : x.m_xform(i, 1) = axes(i).y : x.m_xform(i, 2) = axes(i).z
                x.m_xform(i, 3) = -OnUtil.ON_DotProduct(axes(i), New On3dVector(p.origin))
            Next
            Return x
        End Function

        Public Shared Operator *(a As OnXform, b As OnXform) As OnXform
            Dim r As New OnXform()
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    Dim s As Double = 0
                    For k As Integer = 0 To 3
                        s += a.m_xform(i, k) * b.m_xform(k, j)
                    Next
                    r.m_xform(i, j) = s
                Next
            Next
            Return r
        End Operator

        Friend Function Apply(p As IOn3dPoint) As On3dPoint
            Dim w As Double = m_xform(3, 0) * p.x + m_xform(3, 1) * p.y + m_xform(3, 2) * p.z + m_xform(3, 3)
            If w = 0 Then w = 1
            Return New On3dPoint(
                (m_xform(0, 0) * p.x + m_xform(0, 1) * p.y + m_xform(0, 2) * p.z + m_xform(0, 3)) / w,
                (m_xform(1, 0) * p.x + m_xform(1, 1) * p.y + m_xform(1, 2) * p.z + m_xform(1, 3)) / w,
                (m_xform(2, 0) * p.x + m_xform(2, 1) * p.y + m_xform(2, 2) * p.z + m_xform(2, 3)) / w)
        End Function

        Friend Function ApplyVector(v As On3dVector) As On3dVector
            Return New On3dVector(
                m_xform(0, 0) * v.x + m_xform(0, 1) * v.y + m_xform(0, 2) * v.z,
                m_xform(1, 0) * v.x + m_xform(1, 1) * v.y + m_xform(1, 2) * v.z,
                m_xform(2, 0) * v.x + m_xform(2, 1) * v.y + m_xform(2, 2) * v.z)
        End Function

        ''' <summary>The scale a length gets: the cube root of the determinant of the linear part.</summary>
        Friend Function LinearScale() As Double
            Dim m = m_xform
            Dim det As Double = m(0, 0) * (m(1, 1) * m(2, 2) - m(1, 2) * m(2, 1)) -
                                m(0, 1) * (m(1, 0) * m(2, 2) - m(1, 2) * m(2, 0)) +
                                m(0, 2) * (m(1, 0) * m(2, 1) - m(1, 1) * m(2, 0))
            Return Math.Pow(Math.Abs(det), 1.0 / 3.0)
        End Function
    End Class

    Public Class OnColor
        Private m_argb As Integer

        Public Sub New()
        End Sub
        Public Sub New(color As OnColor)
            If color IsNot Nothing Then m_argb = color.m_argb
        End Sub
        Public Sub New(color As System.Drawing.Color)
            m_argb = color.ToArgb()
        End Sub
        Public Sub New(r As Integer, g As Integer, b As Integer)
            m_argb = System.Drawing.Color.FromArgb(r, g, b).ToArgb()
        End Sub

        Public Function Red() As Integer
            Return (m_argb >> 16) And 255
        End Function
        Public Function Green() As Integer
            Return (m_argb >> 8) And 255
        End Function
        Public Function Blue() As Integer
            Return m_argb And 255
        End Function
        Public Function ToColor() As System.Drawing.Color
            Return System.Drawing.Color.FromArgb(255, Red(), Green(), Blue())
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("{0},{1},{2}", Red(), Green(), Blue())
        End Function
    End Class

    ''' <summary>Growable arrays in the old SDK's style.</summary>
    Public Class OnArray(Of T)
        Implements IEnumerable(Of T)
        Protected m_items As New List(Of T)

        Public Function Count() As Integer
            Return m_items.Count
        End Function
        Default Public Property Item(i As Integer) As T
            Get
                Return m_items(i)
            End Get
            Set(value As T)
                m_items(i) = value
            End Set
        End Property
        Public Sub Append(value As T)
            m_items.Add(value)
        End Sub
        Public Sub Empty()
            m_items.Clear()
        End Sub
        Public Function ToArray() As T()
            Return m_items.ToArray()
        End Function
        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return m_items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_items.GetEnumerator()
        End Function
    End Class

    Public Class Arrayint
        Inherits OnArray(Of Integer)
    End Class

    Public Class Arraydouble
        Inherits OnArray(Of Double)
    End Class

    Public Class On3dPointArray
        Inherits IOn3dPointArray

        Public Sub New()
        End Sub
        Public Sub New(points As IEnumerable(Of On3dPoint))
            For Each p As On3dPoint In points
                m_items.Add(New On3dPoint(p))
            Next
        End Sub
        Public Overloads Sub Append(x As Double, y As Double, z As Double)
            m_items.Add(New On3dPoint(x, y, z))
        End Sub
    End Class

    Public NotInheritable Class OnUtil
        Private Sub New()
        End Sub

        Public Const On_DEGREES_TO_RADIANS As Double = Math.PI / 180.0
        Public Const On_RADIANS_TO_DEGREES As Double = 180.0 / Math.PI
        Public Const On_ZERO_TOLERANCE As Double = 2.3283064365386963E-10

        Public Shared ReadOnly Property On_xy_plane As OnPlane
            Get
                Return New OnPlane()
            End Get
        End Property

        Public Shared Function ON_CrossProduct(a As On3dVector, b As On3dVector) As On3dVector
            Return New On3dVector(a.y * b.z - a.z * b.y, a.z * b.x - a.x * b.z, a.x * b.y - a.y * b.x)
        End Function

        Public Shared Function ON_DotProduct(a As On3dVector, b As On3dVector) As Double
            Return a.x * b.x + a.y * b.y + a.z * b.z
        End Function

        ''' <summary>Intersects a line with a plane; t is the line parameter (0 at from, 1 at to).</summary>
        Public Shared Function ON_Intersect(line As OnLine, plane As OnPlane, ByRef t As Double) As Boolean
            Dim d0 As Double = plane.DistanceTo(line.from)
            Dim d1 As Double = plane.DistanceTo(line.to)
            If Math.Abs(d0 - d1) < 1.0E-300 Then Return False
            t = d0 / (d0 - d1)
            Return True
        End Function

        ''' <summary>
        ''' Trims a curve to an interval; on a closed curve a decreasing interval runs across the seam.
        ''' </summary>
        Public Shared Function ON_TrimCurve(curve As IOnCurve, interval As OnInterval) As OnCurve
            If curve Is Nothing Then Return Nothing
            Dim c As OnCurve = curve.DuplicateCurve()
            Dim a As Double = interval.m_t(0), b As Double = interval.m_t(1)
            If a < b Then
                If c.Trim(interval) Then Return c
                Return Nothing
            End If
            If Not c.IsClosed() OrElse a = b Then Return Nothing
            If Not c.ChangeClosedCurveSeam(a) Then Return Nothing
            Dim period As Double = c.Domain().Length()
            If c.Trim(New OnInterval(a, b + period)) Then Return c
            Return Nothing
        End Function

        ''' <summary>A unit vector square to n: the world axis least along n, less its part along n.</summary>
        Friend Shared Function PerpendicularTo(n As On3dVector) As On3dVector
            Dim u As New On3dVector(n)
            If Not u.Unitize() Then Return New On3dVector(1, 0, 0)
            Dim axis As On3dVector
            If Math.Abs(u.x) <= Math.Abs(u.y) AndAlso Math.Abs(u.x) <= Math.Abs(u.z) Then
                axis = New On3dVector(1, 0, 0)
            ElseIf Math.Abs(u.y) <= Math.Abs(u.z) Then
                axis = New On3dVector(0, 1, 0)
            Else
                axis = New On3dVector(0, 0, 1)
            End If
            Dim r As On3dVector = axis - u * ON_DotProduct(axis, u)
            r.Unitize()
            Return r
        End Function
    End Class
End Namespace
