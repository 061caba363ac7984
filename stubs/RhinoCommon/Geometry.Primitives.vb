' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.Geometry: points, vectors,
' intervals, planes, transforms, bounding boxes, boxes and lines, computed for real.
Namespace Rhino.Geometry

    ''' <summary>A point in the plane.</summary>
    Public Structure Point2d
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Double
        Public Property Y As Double

        Public Function DistanceTo(other As Point2d) As Double
            Return Math.Sqrt((X - other.X) ^ 2 + (Y - other.Y) ^ 2)
        End Function

        Public Shared Operator =(a As Point2d, b As Point2d) As Boolean
            Return a.X = b.X AndAlso a.Y = b.Y
        End Operator

        Public Shared Operator <>(a As Point2d, b As Point2d) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1}", X, Y)
        End Function
    End Structure

    ''' <summary>A single-precision point, as mesh vertices are kept.</summary>
    Public Structure Point3f
        Public Sub New(x As Single, y As Single, z As Single)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Property X As Single
        Public Property Y As Single
        Public Property Z As Single

        Public Shared Widening Operator CType(p As Point3f) As Point3d
            Return New Point3d(p.X, p.Y, p.Z)
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1},{2}", X, Y, Z)
        End Function
    End Structure

    ''' <summary>A location in space.</summary>
    Public Structure Point3d
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Sub New(point As Point3d)
            Me.New(point.X, point.Y, point.Z)
        End Sub

        Public Sub New(vector As Vector3d)
            Me.New(vector.X, vector.Y, vector.Z)
        End Sub

        Public Sub New(point As Point3f)
            Me.New(point.X, point.Y, point.Z)
        End Sub

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return Not (Double.IsNaN(X) OrElse Double.IsNaN(Y) OrElse Double.IsNaN(Z) OrElse Double.IsInfinity(X) OrElse Double.IsInfinity(Y) OrElse Double.IsInfinity(Z))
            End Get
        End Property

        Public Function DistanceTo(other As Point3d) As Double
            Return Math.Sqrt((X - other.X) ^ 2 + (Y - other.Y) ^ 2 + (Z - other.Z) ^ 2)
        End Function

        Public Function EpsilonEquals(other As Point3d, epsilon As Double) As Boolean
            Return Math.Abs(X - other.X) <= epsilon AndAlso Math.Abs(Y - other.Y) <= epsilon AndAlso Math.Abs(Z - other.Z) <= epsilon
        End Function

        ''' <summary>Moves this point by the transform.</summary>
        Public Sub Transform(xform As Transform)
            Dim p As Point3d = xform.Apply(Me)
            X = p.X
            Y = p.Y
            Z = p.Z
        End Sub

        Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z)
        End Operator

        Public Shared Operator +(p As Point3d, q As Point3d) As Point3d
            Return New Point3d(p.X + q.X, p.Y + q.Y, p.Z + q.Z)
        End Operator

        Public Shared Operator -(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X - v.X, p.Y - v.Y, p.Z - v.Z)
        End Operator

        Public Shared Operator -(p As Point3d, q As Point3d) As Vector3d
            Return New Vector3d(p.X - q.X, p.Y - q.Y, p.Z - q.Z)
        End Operator

        Public Shared Operator -(p As Point3d) As Point3d
            Return New Point3d(-p.X, -p.Y, -p.Z)
        End Operator

        Public Shared Operator *(p As Point3d, t As Double) As Point3d
            Return New Point3d(p.X * t, p.Y * t, p.Z * t)
        End Operator

        Public Shared Operator *(t As Double, p As Point3d) As Point3d
            Return New Point3d(p.X * t, p.Y * t, p.Z * t)
        End Operator

        Public Shared Operator /(p As Point3d, t As Double) As Point3d
            Return New Point3d(p.X / t, p.Y / t, p.Z / t)
        End Operator

        Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator

        Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Point3d AndAlso DirectCast(obj, Point3d) = Me
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return X.GetHashCode() Xor (Y.GetHashCode() << 7) Xor (Z.GetHashCode() << 14)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1},{2}", X, Y, Z)
        End Function
    End Structure

    ''' <summary>A direction and length in space.</summary>
    Public Structure Vector3d
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Sub New(vector As Vector3d)
            Me.New(vector.X, vector.Y, vector.Z)
        End Sub

        Public Sub New(point As Point3d)
            Me.New(point.X, point.Y, point.Z)
        End Sub

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Shared ReadOnly Property XAxis As Vector3d
            Get
                Return New Vector3d(1, 0, 0)
            End Get
        End Property

        Public Shared ReadOnly Property YAxis As Vector3d
            Get
                Return New Vector3d(0, 1, 0)
            End Get
        End Property

        Public Shared ReadOnly Property ZAxis As Vector3d
            Get
                Return New Vector3d(0, 0, 1)
            End Get
        End Property

        Public Shared ReadOnly Property Zero As Vector3d
            Get
                Return New Vector3d(0, 0, 0)
            End Get
        End Property

        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property

        Public ReadOnly Property SquareLength As Double
            Get
                Return X * X + Y * Y + Z * Z
            End Get
        End Property

        Public ReadOnly Property IsZero As Boolean
            Get
                Return X = 0 AndAlso Y = 0 AndAlso Z = 0
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return Not (Double.IsNaN(X) OrElse Double.IsNaN(Y) OrElse Double.IsNaN(Z))
            End Get
        End Property

        ''' <summary>Scales this vector to length 1; False for the zero vector.</summary>
        Public Function Unitize() As Boolean
            Dim len As Double = Length
            If len = 0 OrElse Double.IsNaN(len) Then Return False
            X /= len
            Y /= len
            Z /= len
            Return True
        End Function

        Public Function Reverse() As Boolean
            X = -X
            Y = -Y
            Z = -Z
            Return True
        End Function

        Public Sub Transform(xform As Transform)
            Dim v As Vector3d = xform.ApplyToVector(Me)
            X = v.X
            Y = v.Y
            Z = v.Z
        End Sub

        Public Function IsTiny(tolerance As Double) As Boolean
            Return Math.Abs(X) <= tolerance AndAlso Math.Abs(Y) <= tolerance AndAlso Math.Abs(Z) <= tolerance
        End Function

        ''' <summary>1 when parallel, -1 when anti-parallel, 0 otherwise (within 1 degree).</summary>
        Public Function IsParallelTo(other As Vector3d) As Integer
            Dim a As Vector3d = Me
            Dim b As Vector3d = other
            If Not a.Unitize() OrElse Not b.Unitize() Then Return 0
            Dim d As Double = a * b
            If d >= Math.Cos(Math.PI / 180) Then Return 1
            If d <= -Math.Cos(Math.PI / 180) Then Return -1
            Return 0
        End Function

        Public Shared Function CrossProduct(a As Vector3d, b As Vector3d) As Vector3d
            Return New Vector3d(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X)
        End Function

        Public Shared Function Multiply(a As Vector3d, b As Vector3d) As Double
            Return a.X * b.X + a.Y * b.Y + a.Z * b.Z
        End Function

        ''' <summary>The angle between two vectors in radians.</summary>
        Public Shared Function VectorAngle(a As Vector3d, b As Vector3d) As Double
            If Not a.Unitize() OrElse Not b.Unitize() Then Return Double.NaN
            Return Math.Acos(Math.Max(-1.0, Math.Min(1.0, a * b)))
        End Function

        Public Shared Operator +(a As Vector3d, b As Vector3d) As Vector3d
            Return New Vector3d(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
        End Operator

        Public Shared Operator -(a As Vector3d, b As Vector3d) As Vector3d
            Return New Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator

        Public Shared Operator -(a As Vector3d) As Vector3d
            Return New Vector3d(-a.X, -a.Y, -a.Z)
        End Operator

        Public Shared Operator *(a As Vector3d, t As Double) As Vector3d
            Return New Vector3d(a.X * t, a.Y * t, a.Z * t)
        End Operator

        Public Shared Operator *(t As Double, a As Vector3d) As Vector3d
            Return New Vector3d(a.X * t, a.Y * t, a.Z * t)
        End Operator

        ''' <summary>The dot product.</summary>
        Public Shared Operator *(a As Vector3d, b As Vector3d) As Double
            Return a.X * b.X + a.Y * b.Y + a.Z * b.Z
        End Operator

        Public Shared Operator /(a As Vector3d, t As Double) As Vector3d
            Return New Vector3d(a.X / t, a.Y / t, a.Z / t)
        End Operator

        Public Shared Operator =(a As Vector3d, b As Vector3d) As Boolean
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator

        Public Shared Operator <>(a As Vector3d, b As Vector3d) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Vector3d AndAlso DirectCast(obj, Vector3d) = Me
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return X.GetHashCode() Xor (Y.GetHashCode() << 7) Xor (Z.GetHashCode() << 14)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1},{2}", X, Y, Z)
        End Function
    End Structure

    ''' <summary>A range of numbers from T0 to T1 (either may be the larger).</summary>
    Public Structure Interval
        Public Sub New(t0 As Double, t1 As Double)
            Me.T0 = t0
            Me.T1 = t1
        End Sub

        Public Property T0 As Double
        Public Property T1 As Double

        Public ReadOnly Property Min As Double
            Get
                Return Math.Min(T0, T1)
            End Get
        End Property

        Public ReadOnly Property Max As Double
            Get
                Return Math.Max(T0, T1)
            End Get
        End Property

        Public ReadOnly Property Mid As Double
            Get
                Return 0.5 * (T0 + T1)
            End Get
        End Property

        ''' <summary>T1 - T0, negative for a decreasing interval.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return T1 - T0
            End Get
        End Property

        Public ReadOnly Property IsIncreasing As Boolean
            Get
                Return T0 < T1
            End Get
        End Property

        Public ReadOnly Property IsSingleton As Boolean
            Get
                Return T0 = T1
            End Get
        End Property

        Public Function IncludesParameter(t As Double) As Boolean
            Return t >= Min AndAlso t <= Max
        End Function

        Public Function ParameterAt(normalizedParameter As Double) As Double
            Return T0 + normalizedParameter * (T1 - T0)
        End Function

        Public Function NormalizedParameterAt(intervalParameter As Double) As Double
            If T1 = T0 Then Return 0
            Return (intervalParameter - T0) / (T1 - T0)
        End Function

        Public Sub Grow(value As Double)
            If value < Min Then
                If T0 <= T1 Then T0 = value Else T1 = value
            ElseIf value > Max Then
                If T0 <= T1 Then T1 = value Else T0 = value
            End If
        End Sub

        Public Sub MakeIncreasing()
            If T0 > T1 Then
                Dim t As Double = T0
                T0 = T1
                T1 = t
            End If
        End Sub

        Public Shared Operator =(a As Interval, b As Interval) As Boolean
            Return a.T0 = b.T0 AndAlso a.T1 = b.T1
        End Operator

        Public Shared Operator <>(a As Interval, b As Interval) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1}", T0, T1)
        End Function
    End Structure

    ''' <summary>
    ''' An origin with three orthonormal axes. The default value (Nothing) has zero axes and is not
    ''' valid, so callers compare a plane with Nothing to see whether it was ever found.
    ''' </summary>
    Public Structure Plane
        ''' <summary>X follows xDirection; Y is yDirection made perpendicular to X.</summary>
        Public Sub New(origin As Point3d, xDirection As Vector3d, yDirection As Vector3d)
            Dim x As Vector3d = xDirection
            x.Unitize()
            Dim z As Vector3d = Vector3d.CrossProduct(x, yDirection)
            z.Unitize()
            Dim y As Vector3d = Vector3d.CrossProduct(z, x)
            y.Unitize()
            Me.Origin = origin
            Me.XAxis = x
            Me.YAxis = y
            Me.ZAxis = z
        End Sub

        ''' <summary>A plane through origin with the given normal; X lies level where it can.</summary>
        Public Sub New(origin As Point3d, normal As Vector3d)
            Dim z As Vector3d = normal
            z.Unitize()
            Dim x As Vector3d = Vector3d.CrossProduct(Vector3d.ZAxis, z)
            If x.Length < 0.000001 Then x = Vector3d.XAxis
            x.Unitize()
            Dim y As Vector3d = Vector3d.CrossProduct(z, x)
            y.Unitize()
            Me.Origin = origin
            Me.XAxis = x
            Me.YAxis = y
            Me.ZAxis = z
        End Sub

        Public Sub New(other As Plane)
            Me.Origin = other.Origin
            Me.XAxis = other.XAxis
            Me.YAxis = other.YAxis
            Me.ZAxis = other.ZAxis
        End Sub

        Public Property Origin As Point3d
        Public Property XAxis As Vector3d
        Public Property YAxis As Vector3d
        Public Property ZAxis As Vector3d

        Public ReadOnly Property Normal As Vector3d
            Get
                Return ZAxis
            End Get
        End Property

        Public Shared ReadOnly Property WorldXY As Plane
            Get
                Return New Plane(Point3d.Origin, Vector3d.XAxis, Vector3d.YAxis)
            End Get
        End Property

        Public Shared ReadOnly Property WorldYZ As Plane
            Get
                Return New Plane(Point3d.Origin, Vector3d.YAxis, Vector3d.ZAxis)
            End Get
        End Property

        Public Shared ReadOnly Property WorldZX As Plane
            Get
                Return New Plane(Point3d.Origin, Vector3d.ZAxis, Vector3d.XAxis)
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return Origin.IsValid AndAlso Math.Abs(XAxis.Length - 1) < 0.000001 AndAlso Math.Abs(YAxis.Length - 1) < 0.000001 AndAlso Math.Abs(ZAxis.Length - 1) < 0.000001
            End Get
        End Property

        Public Function PointAt(u As Double, v As Double) As Point3d
            Return Origin + XAxis * u + YAxis * v
        End Function

        Public Function PointAt(u As Double, v As Double, w As Double) As Point3d
            Return Origin + XAxis * u + YAxis * v + ZAxis * w
        End Function

        Public Function ClosestParameter(testPoint As Point3d, ByRef s As Double, ByRef t As Double) As Boolean
            Dim d As Vector3d = testPoint - Origin
            s = d * XAxis
            t = d * YAxis
            Return IsValid
        End Function

        Public Function ClosestPoint(testPoint As Point3d) As Point3d
            Dim s, t As Double
            ClosestParameter(testPoint, s, t)
            Return PointAt(s, t)
        End Function

        ''' <summary>Signed distance along the normal.</summary>
        Public Function DistanceTo(testPoint As Point3d) As Double
            Return (testPoint - Origin) * ZAxis
        End Function

        ''' <summary>The point's coordinates along X, Y and Z of this plane.</summary>
        Public Function RemapToPlaneSpace(ptSample As Point3d, ByRef ptPlane As Point3d) As Boolean
            Dim d As Vector3d = ptSample - Origin
            ptPlane = New Point3d(d * XAxis, d * YAxis, d * ZAxis)
            Return IsValid
        End Function

        ''' <summary>Swaps X and Y and reverses the normal.</summary>
        Public Sub Flip()
            Dim x As Vector3d = XAxis
            XAxis = YAxis
            YAxis = x
            ZAxis = -ZAxis
        End Sub

        Public Function Transform(xform As Transform) As Boolean
            Dim o As Point3d = xform.Apply(Origin)
            Dim x As Vector3d = xform.Apply(Origin + XAxis) - o
            Dim y As Vector3d = xform.Apply(Origin + YAxis) - o
            If x.Length = 0 OrElse y.Length = 0 Then Return False
            Dim p As New Plane(o, x, y)
            Origin = p.Origin
            XAxis = p.XAxis
            YAxis = p.YAxis
            ZAxis = p.ZAxis
            Return IsValid
        End Function

        Public Shared Operator =(a As Plane, b As Plane) As Boolean
            Return a.Origin = b.Origin AndAlso a.XAxis = b.XAxis AndAlso a.YAxis = b.YAxis AndAlso a.ZAxis = b.ZAxis
        End Operator

        Public Shared Operator <>(a As Plane, b As Plane) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Plane AndAlso DirectCast(obj, Plane) = Me
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Origin.GetHashCode() Xor ZAxis.GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("Origin={0} XAxis={1} YAxis={2} ZAxis={3}", Origin, XAxis, YAxis, ZAxis)
        End Function
    End Structure

    ''' <summary>
    ''' A 4x4 matrix acting on homogeneous points. The default value (New Transform()) is the zero
    ''' matrix; Identity is the one that leaves everything in place.
    ''' </summary>
    Public Structure Transform
        Public Property M00 As Double
        Public Property M01 As Double
        Public Property M02 As Double
        Public Property M03 As Double
        Public Property M10 As Double
        Public Property M11 As Double
        Public Property M12 As Double
        Public Property M13 As Double
        Public Property M20 As Double
        Public Property M21 As Double
        Public Property M22 As Double
        Public Property M23 As Double
        Public Property M30 As Double
        Public Property M31 As Double
        Public Property M32 As Double
        Public Property M33 As Double

        ''' <summary>A diagonal matrix with the value on its diagonal.</summary>
        Public Sub New(diagonalValue As Double)
            M00 = diagonalValue
            M11 = diagonalValue
            M22 = diagonalValue
            M33 = diagonalValue
        End Sub

        Default Public Property Item(row As Integer, column As Integer) As Double
            Get
                Select Case row * 4 + column
                    Case 0 : Return M00
                    Case 1 : Return M01
                    Case 2 : Return M02
                    Case 3 : Return M03
                    Case 4 : Return M10
                    Case 5 : Return M11
                    Case 6 : Return M12
                    Case 7 : Return M13
                    Case 8 : Return M20
                    Case 9 : Return M21
                    Case 10 : Return M22
                    Case 11 : Return M23
                    Case 12 : Return M30
                    Case 13 : Return M31
                    Case 14 : Return M32
                    Case 15 : Return M33
                End Select
                Throw New IndexOutOfRangeException()
            End Get
            Set(value As Double)
                Select Case row * 4 + column
                    Case 0 : M00 = value
                    Case 1 : M01 = value
                    Case 2 : M02 = value
                    Case 3 : M03 = value
                    Case 4 : M10 = value
                    Case 5 : M11 = value
                    Case 6 : M12 = value
                    Case 7 : M13 = value
                    Case 8 : M20 = value
                    Case 9 : M21 = value
                    Case 10 : M22 = value
                    Case 11 : M23 = value
                    Case 12 : M30 = value
                    Case 13 : M31 = value
                    Case 14 : M32 = value
                    Case 15 : M33 = value
                    Case Else : Throw New IndexOutOfRangeException()
                End Select
            End Set
        End Property

        Public Shared ReadOnly Property Identity As Transform
            Get
                Return New Transform(1.0)
            End Get
        End Property

        Public ReadOnly Property IsIdentity As Boolean
            Get
                Return Me = Identity
            End Get
        End Property

        ''' <summary>Builds a transform from a 3x3 linear part (rows) and a translation.</summary>
        Private Shared Function FromLinear(r0 As Vector3d, r1 As Vector3d, r2 As Vector3d, t As Vector3d) As Transform
            Dim x As New Transform(1.0)
            x.M00 = r0.X : x.M01 = r0.Y : x.M02 = r0.Z : x.M03 = t.X
            x.M10 = r1.X : x.M11 = r1.Y : x.M12 = r1.Z : x.M13 = t.Y
            x.M20 = r2.X : x.M21 = r2.Y : x.M22 = r2.Z : x.M23 = t.Z
            Return x
        End Function

        Public Shared Function Translation(motion As Vector3d) As Transform
            Return Translation(motion.X, motion.Y, motion.Z)
        End Function

        Public Shared Function Translation(dx As Double, dy As Double, dz As Double) As Transform
            Dim x As Transform = Identity
            x.M03 = dx
            x.M13 = dy
            x.M23 = dz
            Return x
        End Function

        Public Shared Function Scale(anchor As Point3d, scaleFactor As Double) As Transform
            Dim s As New Transform(scaleFactor)
            s.M33 = 1
            Return Translation(New Vector3d(anchor)) * s * Translation(-New Vector3d(anchor))
        End Function

        ''' <summary>Rotation by angleRadians about the axis through center (right-hand rule).</summary>
        Public Shared Function Rotation(angleRadians As Double, rotationAxis As Vector3d, rotationCenter As Point3d) As Transform
            Dim a As Vector3d = rotationAxis
            If Not a.Unitize() Then Return Identity
            Dim c As Double = Math.Cos(angleRadians)
            Dim s As Double = Math.Sin(angleRadians)
            Dim t As Double = 1 - c
            Dim r0 As New Vector3d(t * a.X * a.X + c, t * a.X * a.Y - s * a.Z, t * a.X * a.Z + s * a.Y)
            Dim r1 As New Vector3d(t * a.X * a.Y + s * a.Z, t * a.Y * a.Y + c, t * a.Y * a.Z - s * a.X)
            Dim r2 As New Vector3d(t * a.X * a.Z - s * a.Y, t * a.Y * a.Z + s * a.X, t * a.Z * a.Z + c)
            Dim p As New Vector3d(rotationCenter)
            Dim moved As New Vector3d(r0 * p, r1 * p, r2 * p)
            Return FromLinear(r0, r1, r2, p - moved)
        End Function

        ''' <summary>Rotation about the world Z axis through center.</summary>
        Public Shared Function Rotation(angleRadians As Double, rotationCenter As Point3d) As Transform
            Return Rotation(angleRadians, Vector3d.ZAxis, rotationCenter)
        End Function

        ''' <summary>Reflection in the plane through pointOnMirrorPlane with the given normal.</summary>
        Public Shared Function Mirror(pointOnMirrorPlane As Point3d, normalToMirrorPlane As Vector3d) As Transform
            Dim n As Vector3d = normalToMirrorPlane
            If Not n.Unitize() Then Return Identity
            Dim r0 As New Vector3d(1 - 2 * n.X * n.X, -2 * n.X * n.Y, -2 * n.X * n.Z)
            Dim r1 As New Vector3d(-2 * n.Y * n.X, 1 - 2 * n.Y * n.Y, -2 * n.Y * n.Z)
            Dim r2 As New Vector3d(-2 * n.Z * n.X, -2 * n.Z * n.Y, 1 - 2 * n.Z * n.Z)
            Return FromLinear(r0, r1, r2, n * (2 * (New Vector3d(pointOnMirrorPlane) * n)))
        End Function

        Public Shared Function Mirror(mirrorPlane As Plane) As Transform
            Return Mirror(mirrorPlane.Origin, mirrorPlane.ZAxis)
        End Function

        ''' <summary>Projects straight onto the plane along its normal.</summary>
        Public Shared Function PlanarProjection(plane As Plane) As Transform
            Dim n As Vector3d = plane.ZAxis
            If Not n.Unitize() Then Return Identity
            Dim r0 As New Vector3d(1 - n.X * n.X, -n.X * n.Y, -n.X * n.Z)
            Dim r1 As New Vector3d(-n.Y * n.X, 1 - n.Y * n.Y, -n.Y * n.Z)
            Dim r2 As New Vector3d(-n.Z * n.X, -n.Z * n.Y, 1 - n.Z * n.Z)
            Return FromLinear(r0, r1, r2, n * (New Vector3d(plane.Origin) * n))
        End Function

        ''' <summary>
        ''' Maps plane0 onto plane1: a point with coordinates (u, v, w) in plane0 lands at the point
        ''' with the same coordinates in plane1.
        ''' </summary>
        Public Shared Function PlaneToPlane(plane0 As Plane, plane1 As Plane) As Transform
            Dim x0 As Vector3d = plane0.XAxis, y0 As Vector3d = plane0.YAxis, z0 As Vector3d = plane0.ZAxis
            Dim x1 As Vector3d = plane1.XAxis, y1 As Vector3d = plane1.YAxis, z1 As Vector3d = plane1.ZAxis
            ' M = [x1 y1 z1] * [x0 y0 z0]^T
            Dim r0 As New Vector3d(x1.X * x0.X + y1.X * y0.X + z1.X * z0.X, x1.X * x0.Y + y1.X * y0.Y + z1.X * z0.Y, x1.X * x0.Z + y1.X * y0.Z + z1.X * z0.Z)
            Dim r1 As New Vector3d(x1.Y * x0.X + y1.Y * y0.X + z1.Y * z0.X, x1.Y * x0.Y + y1.Y * y0.Y + z1.Y * z0.Y, x1.Y * x0.Z + y1.Y * y0.Z + z1.Y * z0.Z)
            Dim r2 As New Vector3d(x1.Z * x0.X + y1.Z * y0.X + z1.Z * z0.X, x1.Z * x0.Y + y1.Z * y0.Y + z1.Z * z0.Y, x1.Z * x0.Z + y1.Z * y0.Z + z1.Z * z0.Z)
            Dim o0 As New Vector3d(plane0.Origin)
            Dim moved As New Vector3d(r0 * o0, r1 * o0, r2 * o0)
            Return FromLinear(r0, r1, r2, New Vector3d(plane1.Origin) - moved)
        End Function

        ''' <summary>
        ''' Re-expresses geometry given in plane1's coordinates in plane0's: the point at (u, v, w)
        ''' of plane1 goes to the point at (u, v, w) of plane0.
        ''' </summary>
        Public Shared Function ChangeBasis(plane0 As Plane, plane1 As Plane) As Transform
            Return PlaneToPlane(plane1, plane0)
        End Function

        Public Function TryGetInverse(ByRef inverseTransform As Transform) As Boolean
            ' Gauss-Jordan on the 4x4 matrix.
            Dim a(3, 7) As Double
            For r As Integer = 0 To 3
                For c As Integer = 0 To 3
                    a(r, c) = Me(r, c)
                Next
                a(r, r + 4) = 1
            Next
            For c As Integer = 0 To 3
                Dim pivot As Integer = c
                For r As Integer = c + 1 To 3
                    If Math.Abs(a(r, c)) > Math.Abs(a(pivot, c)) Then pivot = r
                Next
                If Math.Abs(a(pivot, c)) < 0.000000000001 Then Return False
                For k As Integer = 0 To 7
                    Dim t As Double = a(c, k)
                    a(c, k) = a(pivot, k)
                    a(pivot, k) = t
                Next
                Dim d As Double = a(c, c)
                For k As Integer = 0 To 7
                    a(c, k) /= d
                Next
                For r As Integer = 0 To 3
                    If r <> c Then
                        Dim f As Double = a(r, c)
                        For k As Integer = 0 To 7
                            a(r, k) -= f * a(c, k)
                        Next
                    End If
                Next
            Next
            Dim inv As New Transform()
            For r As Integer = 0 To 3
                For c As Integer = 0 To 3
                    inv(r, c) = a(r, c + 4)
                Next
            Next
            inverseTransform = inv
            Return True
        End Function

        ''' <summary>The point moved by this transform.</summary>
        Friend Function Apply(p As Point3d) As Point3d
            Dim x As Double = M00 * p.X + M01 * p.Y + M02 * p.Z + M03
            Dim y As Double = M10 * p.X + M11 * p.Y + M12 * p.Z + M13
            Dim z As Double = M20 * p.X + M21 * p.Y + M22 * p.Z + M23
            Dim w As Double = M30 * p.X + M31 * p.Y + M32 * p.Z + M33
            If w <> 0 AndAlso w <> 1 Then Return New Point3d(x / w, y / w, z / w)
            Return New Point3d(x, y, z)
        End Function

        Friend Function ApplyToVector(v As Vector3d) As Vector3d
            Return New Vector3d(M00 * v.X + M01 * v.Y + M02 * v.Z, M10 * v.X + M11 * v.Y + M12 * v.Z, M20 * v.X + M21 * v.Y + M22 * v.Z)
        End Function

        Public Shared Operator *(a As Transform, b As Transform) As Transform
            Dim m As New Transform()
            For r As Integer = 0 To 3
                For c As Integer = 0 To 3
                    Dim s As Double = 0
                    For k As Integer = 0 To 3
                        s += a(r, k) * b(k, c)
                    Next
                    m(r, c) = s
                Next
            Next
            Return m
        End Operator

        Public Shared Operator *(m As Transform, p As Point3d) As Point3d
            Return m.Apply(p)
        End Operator

        Public Shared Operator *(m As Transform, v As Vector3d) As Vector3d
            Return m.ApplyToVector(v)
        End Operator

        Public Shared Operator =(a As Transform, b As Transform) As Boolean
            For r As Integer = 0 To 3
                For c As Integer = 0 To 3
                    If a(r, c) <> b(r, c) Then Return False
                Next
            Next
            Return True
        End Operator

        Public Shared Operator <>(a As Transform, b As Transform) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>
    ''' A box aligned with the world axes. Empty is the invalid box (Min above Max) that a union
    ''' starts from; the default value is the single point at the origin.
    ''' </summary>
    Public Structure BoundingBox
        Public Sub New(min As Point3d, max As Point3d)
            Me.Min = min
            Me.Max = max
        End Sub

        Public Sub New(minX As Double, minY As Double, minZ As Double, maxX As Double, maxY As Double, maxZ As Double)
            Me.New(New Point3d(minX, minY, minZ), New Point3d(maxX, maxY, maxZ))
        End Sub

        Public Sub New(points As IEnumerable(Of Point3d))
            Min = Empty.Min
            Max = Empty.Max
            If points Is Nothing Then Return
            For Each p As Point3d In points
                Union(p)
            Next
        End Sub

        Public Property Min As Point3d
        Public Property Max As Point3d

        Public Shared ReadOnly Property Empty As BoundingBox
            Get
                Return New BoundingBox(New Point3d(1, 1, 1), New Point3d(-1, -1, -1))
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return Min.X <= Max.X AndAlso Min.Y <= Max.Y AndAlso Min.Z <= Max.Z
            End Get
        End Property

        Public ReadOnly Property Center As Point3d
            Get
                Return New Point3d(0.5 * (Min.X + Max.X), 0.5 * (Min.Y + Max.Y), 0.5 * (Min.Z + Max.Z))
            End Get
        End Property

        Public ReadOnly Property Diagonal As Vector3d
            Get
                Return Max - Min
            End Get
        End Property

        Public ReadOnly Property Volume As Double
            Get
                If Not IsValid Then Return 0
                Return (Max.X - Min.X) * (Max.Y - Min.Y) * (Max.Z - Min.Z)
            End Get
        End Property

        ''' <summary>Grows this box to hold the point.</summary>
        Public Sub Union(point As Point3d)
            If Not IsValid Then
                Min = point
                Max = point
                Return
            End If
            Min = New Point3d(Math.Min(Min.X, point.X), Math.Min(Min.Y, point.Y), Math.Min(Min.Z, point.Z))
            Max = New Point3d(Math.Max(Max.X, point.X), Math.Max(Max.Y, point.Y), Math.Max(Max.Z, point.Z))
        End Sub

        ''' <summary>Grows this box to hold the other one; an invalid box adds nothing.</summary>
        Public Sub Union(other As BoundingBox)
            If Not other.IsValid Then Return
            If Not IsValid Then
                Min = other.Min
                Max = other.Max
                Return
            End If
            Union(other.Min)
            Union(other.Max)
        End Sub

        Public Shared Function Union(a As BoundingBox, b As BoundingBox) As BoundingBox
            Dim r As BoundingBox = a
            r.Union(b)
            Return r
        End Function

        ''' <summary>The eight corners: the bottom four counter-clockwise from Min, then the top four.</summary>
        Public Function GetCorners() As Point3d()
            Return {New Point3d(Min.X, Min.Y, Min.Z), New Point3d(Max.X, Min.Y, Min.Z), New Point3d(Max.X, Max.Y, Min.Z), New Point3d(Min.X, Max.Y, Min.Z),
                    New Point3d(Min.X, Min.Y, Max.Z), New Point3d(Max.X, Min.Y, Max.Z), New Point3d(Max.X, Max.Y, Max.Z), New Point3d(Min.X, Max.Y, Max.Z)}
        End Function

        Public Function Contains(point As Point3d) As Boolean
            Return IsValid AndAlso point.X >= Min.X AndAlso point.X <= Max.X AndAlso point.Y >= Min.Y AndAlso point.Y <= Max.Y AndAlso point.Z >= Min.Z AndAlso point.Z <= Max.Z
        End Function

        Public Sub Inflate(amount As Double)
            If Not IsValid Then Return
            Min = Min - New Vector3d(amount, amount, amount)
            Max = Max + New Vector3d(amount, amount, amount)
        End Sub

        ''' <summary>Becomes the box around its transformed corners.</summary>
        Public Function Transform(xform As Transform) As Boolean
            If Not IsValid Then Return False
            Dim corners As Point3d() = GetCorners()
            Min = Empty.Min
            Max = Empty.Max
            For Each c As Point3d In corners
                Union(xform.Apply(c))
            Next
            Return True
        End Function

        Public Function ToBrep() As Brep
            Return Brep.CreateFromBox(Me)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("{0} - {1}", Min, Max)
        End Function
    End Structure

    ''' <summary>A box given by a plane and its extent along the plane's three axes.</summary>
    Public Structure Box
        Public Sub New(basePlane As Plane, xSize As Interval, ySize As Interval, zSize As Interval)
            Me.Plane = basePlane
            Me.X = xSize
            Me.Y = ySize
            Me.Z = zSize
        End Sub

        ''' <summary>The smallest box on basePlane's axes that holds all the points.</summary>
        Public Sub New(basePlane As Plane, points As IEnumerable(Of Point3d))
            Me.Plane = basePlane
            Dim first As Boolean = True
            For Each p As Point3d In points
                Dim q As Point3d
                basePlane.RemapToPlaneSpace(p, q)
                If first Then
                    X = New Interval(q.X, q.X)
                    Y = New Interval(q.Y, q.Y)
                    Z = New Interval(q.Z, q.Z)
                    first = False
                Else
                    Dim ix As Interval = X, iy As Interval = Y, iz As Interval = Z
                    ix.Grow(q.X)
                    iy.Grow(q.Y)
                    iz.Grow(q.Z)
                    X = ix
                    Y = iy
                    Z = iz
                End If
            Next
        End Sub

        Public Sub New(bbox As BoundingBox)
            Me.Plane = Plane.WorldXY
            Me.X = New Interval(bbox.Min.X, bbox.Max.X)
            Me.Y = New Interval(bbox.Min.Y, bbox.Max.Y)
            Me.Z = New Interval(bbox.Min.Z, bbox.Max.Z)
        End Sub

        Public Property Plane As Plane
        Public Property X As Interval
        Public Property Y As Interval
        Public Property Z As Interval

        Public Shared ReadOnly Property Empty As Box
            Get
                Return New Box(Plane.WorldXY, New Interval(0, 0), New Interval(0, 0), New Interval(0, 0))
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return Plane.IsValid AndAlso X.T0 <= X.T1 AndAlso Y.T0 <= Y.T1 AndAlso Z.T0 <= Z.T1
            End Get
        End Property

        Public ReadOnly Property Center As Point3d
            Get
                Return Plane.PointAt(X.Mid, Y.Mid, Z.Mid)
            End Get
        End Property

        Public ReadOnly Property Volume As Double
            Get
                Return Math.Abs(X.Length * Y.Length * Z.Length)
            End Get
        End Property

        Public ReadOnly Property Area As Double
            Get
                Dim a As Double = Math.Abs(X.Length), b As Double = Math.Abs(Y.Length), c As Double = Math.Abs(Z.Length)
                Return 2 * (a * b + b * c + c * a)
            End Get
        End Property

        ''' <summary>The world-aligned box around this box.</summary>
        Public ReadOnly Property BoundingBox As BoundingBox
            Get
                Return New BoundingBox(GetCorners())
            End Get
        End Property

        ''' <summary>The point at normalized parameters (0..1 along each axis).</summary>
        Public Function PointAt(x As Double, y As Double, z As Double) As Point3d
            Return Plane.PointAt(Me.X.ParameterAt(x), Me.Y.ParameterAt(y), Me.Z.ParameterAt(z))
        End Function

        ''' <summary>The eight corners: the four at Z.Min counter-clockwise from (X.Min, Y.Min), then the four at Z.Max.</summary>
        Public Function GetCorners() As Point3d()
            Dim p As Plane = Plane
            Return {p.PointAt(X.Min, Y.Min, Z.Min), p.PointAt(X.Max, Y.Min, Z.Min), p.PointAt(X.Max, Y.Max, Z.Min), p.PointAt(X.Min, Y.Max, Z.Min),
                    p.PointAt(X.Min, Y.Min, Z.Max), p.PointAt(X.Max, Y.Min, Z.Max), p.PointAt(X.Max, Y.Max, Z.Max), p.PointAt(X.Min, Y.Max, Z.Max)}
        End Function

        Public Function Contains(point As Point3d) As Boolean
            Dim q As Point3d
            Plane.RemapToPlaneSpace(point, q)
            Return X.IncludesParameter(q.X) AndAlso Y.IncludesParameter(q.Y) AndAlso Z.IncludesParameter(q.Z)
        End Function

        ''' <summary>Moves, turns or scales the box; False for a transform that skews it.</summary>
        Public Function Transform(xform As Transform) As Boolean
            Dim o As Point3d = xform.Apply(Plane.Origin)
            Dim vx As Vector3d = xform.Apply(Plane.Origin + Plane.XAxis) - o
            Dim vy As Vector3d = xform.Apply(Plane.Origin + Plane.YAxis) - o
            Dim vz As Vector3d = xform.Apply(Plane.Origin + Plane.ZAxis) - o
            Dim sx As Double = vx.Length, sy As Double = vy.Length, sz As Double = vz.Length
            If sx = 0 OrElse sy = 0 OrElse sz = 0 Then Return False
            If Math.Abs(vx * vy) > 0.000000001 * sx * sy OrElse Math.Abs(vy * vz) > 0.000000001 * sy * sz OrElse Math.Abs(vz * vx) > 0.000000001 * sz * sx Then Return False
            Dim p As New Plane(o, vx, vy)
            Dim zSign As Double = If(p.ZAxis * vz < 0, -1.0, 1.0)
            Plane = p
            X = New Interval(X.T0 * sx, X.T1 * sx)
            Y = New Interval(Y.T0 * sy, Y.T1 * sy)
            Z = If(zSign > 0, New Interval(Z.T0 * sz, Z.T1 * sz), New Interval(-Z.T1 * sz, -Z.T0 * sz))
            Return True
        End Function

        ''' <summary>A brep of six planar faces; Nothing for a flat box, as the host gives.</summary>
        Public Function ToBrep() As Brep
            Return Brep.CreateFromBox(Me)
        End Function

        Public Overrides Function ToString() As String
            Dim b As BoundingBox = BoundingBox
            Return String.Format("Box {0} - {1}", b.Min, b.Max)
        End Function
    End Structure

    ''' <summary>A straight segment from From to To.</summary>
    Public Structure Line
        Public Sub New(from As Point3d, [to] As Point3d)
            Me.From = from
            Me.To = [to]
        End Sub

        Public Sub New(x0 As Double, y0 As Double, z0 As Double, x1 As Double, y1 As Double, z1 As Double)
            Me.New(New Point3d(x0, y0, z0), New Point3d(x1, y1, z1))
        End Sub

        Public Property From As Point3d
        Public Property [To] As Point3d

        Public ReadOnly Property Length As Double
            Get
                Return From.DistanceTo([To])
            End Get
        End Property

        Public ReadOnly Property Direction As Vector3d
            Get
                Return [To] - From
            End Get
        End Property

        Public ReadOnly Property UnitTangent As Vector3d
            Get
                Dim d As Vector3d = Direction
                d.Unitize()
                Return d
            End Get
        End Property

        Public ReadOnly Property BoundingBox As BoundingBox
            Get
                Return New BoundingBox({From, [To]})
            End Get
        End Property

        Public Function PointAt(t As Double) As Point3d
            Return From + Direction * t
        End Function

        Public Function ClosestParameter(testPoint As Point3d) As Double
            Dim d As Vector3d = Direction
            Dim l2 As Double = d.SquareLength
            If l2 = 0 Then Return 0
            Return ((testPoint - From) * d) / l2
        End Function

        Public Function ClosestPoint(testPoint As Point3d, limitToFiniteSegment As Boolean) As Point3d
            Dim t As Double = ClosestParameter(testPoint)
            If limitToFiniteSegment Then t = Math.Max(0, Math.Min(1, t))
            Return PointAt(t)
        End Function

        Public Function DistanceTo(testPoint As Point3d, limitToFiniteSegment As Boolean) As Double
            Return ClosestPoint(testPoint, limitToFiniteSegment).DistanceTo(testPoint)
        End Function

        Public Sub Flip()
            Dim f As Point3d = From
            From = [To]
            [To] = f
        End Sub

        Public Function Transform(xform As Transform) As Boolean
            From = xform.Apply(From)
            [To] = xform.Apply([To])
            Return True
        End Function

        Public Function ToNurbsCurve() As NurbsCurve
            Return New NurbsCurve(1, {From, [To]})
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("{0} - {1}", From, [To])
        End Function
    End Structure

End Namespace
