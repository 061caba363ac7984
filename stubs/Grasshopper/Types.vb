' Stand-in for Grasshopper, namespace Grasshopper.Kernel.Types: the goo that wraps every value a
' parameter carries, with the casts between them.
Imports System.Globalization
Imports Rhino.Geometry

Namespace Grasshopper.Kernel.Types

    ''' <summary>A value a parameter carries.</summary>
    Public Interface IGH_Goo
        ReadOnly Property IsValid As Boolean
        ReadOnly Property TypeName As String
        ReadOnly Property TypeDescription As String
        Function Duplicate() As IGH_Goo
        ''' <summary>The plain value inside.</summary>
        Function ScriptVariable() As Object
        Function CastFrom(source As Object) As Boolean
        Function CastTo(Of Q)(ByRef target As Q) As Boolean
    End Interface

    Public Interface IGH_GeometricGoo
        Inherits IGH_Goo
        ReadOnly Property Boundingbox As BoundingBox
        Function DuplicateGeometry() As IGH_GeometricGoo
        ''' <summary>A transformed copy.</summary>
        Function Transform(xform As Transform) As IGH_GeometricGoo
    End Interface

    Public MustInherit Class GH_Goo(Of T)
        Implements IGH_Goo

        Protected m_value As T

        Protected Sub New()
        End Sub

        Protected Sub New(value As T)
            m_value = value
        End Sub

        Public Overridable Property Value As T
            Get
                Return m_value
            End Get
            Set(v As T)
                m_value = v
            End Set
        End Property

        Public Overridable ReadOnly Property IsValid As Boolean Implements IGH_Goo.IsValid
            Get
                Return m_value IsNot Nothing
            End Get
        End Property

        Public MustOverride ReadOnly Property TypeName As String Implements IGH_Goo.TypeName
        Public MustOverride ReadOnly Property TypeDescription As String Implements IGH_Goo.TypeDescription
        Public MustOverride Function Duplicate() As IGH_Goo Implements IGH_Goo.Duplicate

        Public Overridable Function ScriptVariable() As Object Implements IGH_Goo.ScriptVariable
            Return m_value
        End Function

        ''' <summary>Takes a value of the wrapped type as it is.</summary>
        Public Overridable Function CastFrom(source As Object) As Boolean Implements IGH_Goo.CastFrom
            If TypeOf source Is T Then
                m_value = DirectCast(source, T)
                Return True
            End If
            Return False
        End Function

        ''' <summary>Gives the value when the target type can hold it, and its text for a string.</summary>
        Public Overridable Function CastTo(Of Q)(ByRef target As Q) As Boolean Implements IGH_Goo.CastTo
            Dim boxed As Object = m_value
            If boxed Is Nothing Then Return False
            If GetType(Q).IsInstanceOfType(boxed) Then
                target = DirectCast(boxed, Q)
                Return True
            End If
            If GetType(Q) Is GetType(String) Then
                target = DirectCast(CObj(ToString()), Q)
                Return True
            End If
            Return False
        End Function

        Protected Shared Function Assign(Of Q)(value As Object, ByRef target As Q) As Boolean
            If value Is Nothing OrElse Not GetType(Q).IsInstanceOfType(value) Then Return False
            target = DirectCast(value, Q)
            Return True
        End Function

        Public Overrides Function ToString() As String
            If m_value Is Nothing Then Return "Null"
            Return Convert.ToString(m_value, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public MustInherit Class GH_GeometricGoo(Of T)
        Inherits GH_Goo(Of T)
        Implements IGH_GeometricGoo

        Protected Sub New()
        End Sub

        Protected Sub New(value As T)
            MyBase.New(value)
        End Sub

        Public MustOverride ReadOnly Property Boundingbox As BoundingBox Implements IGH_GeometricGoo.Boundingbox
        Public MustOverride Function DuplicateGeometry() As IGH_GeometricGoo Implements IGH_GeometricGoo.DuplicateGeometry
        Public MustOverride Function Transform(xform As Transform) As IGH_GeometricGoo Implements IGH_GeometricGoo.Transform

        Public Overrides Function Duplicate() As IGH_Goo
            Return DuplicateGeometry()
        End Function
    End Class

    Public Class GH_Number
        Inherits GH_Goo(Of Double)

        Public Sub New()
        End Sub

        Public Sub New(value As Double)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Number"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A double precision floating point number"
            End Get
        End Property

        Public Overrides Function Duplicate() As IGH_Goo
            Return New GH_Number(m_value)
        End Function

        Public Overrides Function CastFrom(source As Object) As Boolean
            Select Case True
                Case TypeOf source Is Double, TypeOf source Is Single, TypeOf source Is Integer, TypeOf source Is Long, TypeOf source Is Short, TypeOf source Is Decimal
                    m_value = Convert.ToDouble(source, CultureInfo.InvariantCulture)
                    Return True
                Case TypeOf source Is Boolean
                    m_value = If(CBool(source), 1.0, 0.0)
                    Return True
                Case TypeOf source Is String
                    Return Double.TryParse(CStr(source), NumberStyles.Float, CultureInfo.InvariantCulture, m_value)
            End Select
            Return False
        End Function

        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If GetType(Q) Is GetType(Integer) Then Return Assign(CInt(Math.Round(m_value)), target)
            If GetType(Q) Is GetType(Boolean) Then Return Assign(m_value <> 0, target)
            If GetType(Q) Is GetType(Single) Then Return Assign(CSng(m_value), target)
            If GetType(Q) Is GetType(Decimal) Then Return Assign(CDec(m_value), target)
            If GetType(Q) Is GetType(GH_Integer) Then Return Assign(New GH_Integer(CInt(Math.Round(m_value))), target)
            Return MyBase.CastTo(target)
        End Function
    End Class

    Public Class GH_Integer
        Inherits GH_Goo(Of Integer)

        Public Sub New()
        End Sub

        Public Sub New(value As Integer)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Integer"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A 32-bit signed integer"
            End Get
        End Property

        Public Overrides Function Duplicate() As IGH_Goo
            Return New GH_Integer(m_value)
        End Function

        Public Overrides Function CastFrom(source As Object) As Boolean
            Select Case True
                Case TypeOf source Is Integer, TypeOf source Is Short, TypeOf source Is Long
                    m_value = Convert.ToInt32(source)
                    Return True
                Case TypeOf source Is Double, TypeOf source Is Single, TypeOf source Is Decimal
                    m_value = CInt(Math.Round(Convert.ToDouble(source, CultureInfo.InvariantCulture)))
                    Return True
                Case TypeOf source Is Boolean
                    m_value = If(CBool(source), 1, 0)
                    Return True
                Case TypeOf source Is String
                    Dim d As Double
                    If Not Double.TryParse(CStr(source), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return False
                    m_value = CInt(Math.Round(d))
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If GetType(Q) Is GetType(Double) Then Return Assign(CDbl(m_value), target)
            If GetType(Q) Is GetType(Boolean) Then Return Assign(m_value <> 0, target)
            If GetType(Q) Is GetType(GH_Number) Then Return Assign(New GH_Number(m_value), target)
            Return MyBase.CastTo(target)
        End Function
    End Class

    Public Class GH_Boolean
        Inherits GH_Goo(Of Boolean)

        Public Sub New()
        End Sub

        Public Sub New(value As Boolean)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Boolean"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A true or false value"
            End Get
        End Property

        Public Overrides Function Duplicate() As IGH_Goo
            Return New GH_Boolean(m_value)
        End Function

        Public Overrides Function CastFrom(source As Object) As Boolean
            If TypeOf source Is Boolean Then
                m_value = CBool(source)
                Return True
            End If
            If TypeOf source Is Integer OrElse TypeOf source Is Double Then
                m_value = Convert.ToDouble(source) <> 0
                Return True
            End If
            If TypeOf source Is String Then Return Boolean.TryParse(CStr(source), m_value)
            Return False
        End Function
    End Class

    Public Class GH_String
        Inherits GH_Goo(Of String)

        Public Sub New()
        End Sub

        Public Sub New(value As String)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Text"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A piece of text"
            End Get
        End Property

        Public Overrides Function Duplicate() As IGH_Goo
            Return New GH_String(m_value)
        End Function

        ''' <summary>Any plain value is taken as its text.</summary>
        Public Overrides Function CastFrom(source As Object) As Boolean
            If source Is Nothing Then Return False
            If TypeOf source Is String OrElse source.GetType().IsPrimitive OrElse TypeOf source Is Decimal Then
                m_value = Convert.ToString(source, CultureInfo.InvariantCulture)
                Return True
            End If
            Return False
        End Function

        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If GetType(Q) Is GetType(Double) Then
                Dim d As Double
                Return Double.TryParse(m_value, NumberStyles.Float, CultureInfo.InvariantCulture, d) AndAlso Assign(d, target)
            End If
            If GetType(Q) Is GetType(Integer) Then
                Dim i As Integer
                Return Integer.TryParse(m_value, i) AndAlso Assign(i, target)
            End If
            Return MyBase.CastTo(target)
        End Function

        Public Overrides Function ToString() As String
            Return If(m_value, "Null")
        End Function
    End Class

    ''' <summary>Reads "x,y,z" (invariant numbers) into a point.</summary>
    Friend Module GooText
        Friend Function TryParsePoint(text As String, ByRef point As Point3d) As Boolean
            If text Is Nothing Then Return False
            Dim parts As String() = text.Split(","c)
            If parts.Length < 2 OrElse parts.Length > 3 Then Return False
            Dim v(2) As Double
            For i As Integer = 0 To parts.Length - 1
                If Not Double.TryParse(parts(i).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, v(i)) Then Return False
            Next
            point = New Point3d(v(0), v(1), v(2))
            Return True
        End Function
    End Module

    Public Class GH_Point
        Inherits GH_GeometricGoo(Of Point3d)

        Public Sub New()
        End Sub

        Public Sub New(value As Point3d)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Point"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A 3D point"
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                Return New BoundingBox(m_value, m_value)
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_Point(m_value)
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            Dim p As Point3d = m_value
            p.Transform(xform)
            Return New GH_Point(p)
        End Function

        Public Overrides Function CastFrom(source As Object) As Boolean
            If TypeOf source Is Point3d Then
                m_value = DirectCast(source, Point3d)
                Return True
            End If
            If TypeOf source Is Point3f Then
                m_value = DirectCast(source, Point3f)
                Return True
            End If
            If TypeOf source Is Plane Then
                m_value = DirectCast(source, Plane).Origin
                Return True
            End If
            If TypeOf source Is String Then Return TryParsePoint(CStr(source), m_value)
            Return False
        End Function

        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If GetType(Q) Is GetType(Vector3d) Then Return Assign(New Vector3d(m_value), target)
            If GetType(Q) Is GetType(Plane) Then Return Assign(New Plane(m_value, Vector3d.XAxis, Vector3d.YAxis), target)
            Return MyBase.CastTo(target)
        End Function
    End Class

    Public Class GH_Plane
        Inherits GH_GeometricGoo(Of Plane)

        Public Sub New()
        End Sub

        Public Sub New(value As Plane)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Plane"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A plane"
            End Get
        End Property

        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return m_value.IsValid
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                Return New BoundingBox(m_value.Origin, m_value.Origin)
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_Plane(m_value)
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            Dim p As Plane = m_value
            p.Transform(xform)
            Return New GH_Plane(p)
        End Function

        ''' <summary>A point gives the world XY plane through it.</summary>
        Public Overrides Function CastFrom(source As Object) As Boolean
            If TypeOf source Is Plane Then
                m_value = DirectCast(source, Plane)
                Return True
            End If
            Dim p As Point3d
            If TypeOf source Is Point3d Then
                p = DirectCast(source, Point3d)
            ElseIf Not (TypeOf source Is String AndAlso TryParsePoint(CStr(source), p)) Then
                Return False
            End If
            m_value = New Plane(p, Vector3d.XAxis, Vector3d.YAxis)
            Return True
        End Function

        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If GetType(Q) Is GetType(Point3d) Then Return Assign(m_value.Origin, target)
            Return MyBase.CastTo(target)
        End Function
    End Class

    Public Class GH_Box
        Inherits GH_GeometricGoo(Of Box)

        Public Sub New()
        End Sub

        Public Sub New(value As Box)
            MyBase.New(value)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Box"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A box oriented by a plane"
            End Get
        End Property

        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return m_value.IsValid
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                Return m_value.BoundingBox
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_Box(m_value)
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            Dim b As Box = m_value
            b.Transform(xform)
            Return New GH_Box(b)
        End Function

        Public Overrides Function CastFrom(source As Object) As Boolean
            If TypeOf source Is Box Then
                m_value = DirectCast(source, Box)
                Return True
            End If
            If TypeOf source Is BoundingBox Then
                m_value = New Box(DirectCast(source, BoundingBox))
                Return True
            End If
            If TypeOf source Is GeometryBase Then
                Dim bbox As BoundingBox = DirectCast(source, GeometryBase).GetBoundingBox(True)
                If Not bbox.IsValid Then Return False
                m_value = New Box(bbox)
                Return True
            End If
            Return False
        End Function

        ''' <summary>A box also reads as its bounding box, and as a brep (Nothing for a flat box).</summary>
        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If GetType(Q) Is GetType(BoundingBox) Then Return Assign(m_value.BoundingBox, target)
            If GetType(Q).IsAssignableFrom(GetType(Brep)) AndAlso GetType(Q) IsNot GetType(Object) Then
                Dim b As Brep = m_value.ToBrep()
                Return b IsNot Nothing AndAlso Assign(b, target)
            End If
            Return MyBase.CastTo(target)
        End Function

        Public Overrides Function ToString() As String
            Return m_value.ToString()
        End Function
    End Class

    Public Class GH_Curve
        Inherits GH_GeometricGoo(Of Curve)

        Public Sub New()
        End Sub

        Public Sub New(curve As Curve)
            MyBase.New(curve)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Curve"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A curve"
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                If m_value Is Nothing Then Return BoundingBox.Empty
                Return m_value.GetBoundingBox(True)
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_Curve(If(m_value Is Nothing, Nothing, m_value.DuplicateCurve()))
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            If m_value Is Nothing Then Return New GH_Curve()
            Dim c As Curve = m_value.DuplicateCurve()
            c.Transform(xform)
            Return New GH_Curve(c)
        End Function

        ''' <summary>Curves, polylines and lines.</summary>
        Public Overrides Function CastFrom(source As Object) As Boolean
            If TypeOf source Is Curve Then
                m_value = DirectCast(source, Curve)
            ElseIf TypeOf source Is Polyline Then
                m_value = New PolylineCurve(DirectCast(source, Polyline))
            ElseIf TypeOf source Is Line Then
                m_value = New LineCurve(DirectCast(source, Line))
            Else
                Return False
            End If
            Return True
        End Function

        Public Overrides Function CastTo(Of Q)(ByRef target As Q) As Boolean
            If m_value IsNot Nothing AndAlso GetType(Q) Is GetType(Polyline) Then
                Dim p As Polyline = Nothing
                Return m_value.TryGetPolyline(p) AndAlso Assign(p, target)
            End If
            Return MyBase.CastTo(target)
        End Function

        Public Overrides Function ToString() As String
            If m_value Is Nothing Then Return "Null curve"
            Dim p As Polyline = Nothing
            If m_value.TryGetPolyline(p) Then
                Return String.Format("{0} polyline of {1} points: {2}", If(p.IsClosed, "Closed", "Open"), p.Count, String.Join(" ", p.Select(Function(q) q.ToString())))
            End If
            Return "Free-form curve"
        End Function
    End Class

    Public Class GH_Brep
        Inherits GH_GeometricGoo(Of Brep)

        Public Sub New()
        End Sub

        Public Sub New(brep As Brep)
            MyBase.New(brep)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Brep"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A boundary representation"
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                If m_value Is Nothing Then Return BoundingBox.Empty
                Return m_value.GetBoundingBox(True)
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_Brep(If(m_value Is Nothing, Nothing, m_value.DuplicateBrep()))
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            If m_value Is Nothing Then Return New GH_Brep()
            Dim b As Brep = m_value.DuplicateBrep()
            b.Transform(xform)
            Return New GH_Brep(b)
        End Function

        ''' <summary>Breps, boxes and surfaces.</summary>
        Public Overrides Function CastFrom(source As Object) As Boolean
            Dim b As Brep = Nothing
            If TypeOf source Is Brep Then
                b = DirectCast(source, Brep)
            ElseIf TypeOf source Is Box Then
                b = DirectCast(source, Box).ToBrep()
            ElseIf TypeOf source Is BoundingBox Then
                b = Brep.CreateFromBox(DirectCast(source, BoundingBox))
            ElseIf TypeOf source Is Surface Then
                b = DirectCast(source, Surface).ToBrep()
            End If
            If b Is Nothing Then Return False
            m_value = b
            Return True
        End Function

        Public Overrides Function ToString() As String
            If m_value Is Nothing Then Return "Null brep"
            Return String.Format("{0} brep of {1} faces, {2}", If(m_value.IsSolid, "Closed", "Open"), m_value.Faces.Count, m_value.GetBoundingBox(True))
        End Function
    End Class

    Public Class GH_Mesh
        Inherits GH_GeometricGoo(Of Mesh)

        Public Sub New()
        End Sub

        Public Sub New(mesh As Mesh)
            MyBase.New(mesh)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Mesh"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "A polygon mesh"
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                If m_value Is Nothing Then Return BoundingBox.Empty
                Return m_value.GetBoundingBox(True)
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_Mesh(If(m_value Is Nothing, Nothing, m_value.DuplicateMesh()))
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            If m_value Is Nothing Then Return New GH_Mesh()
            Dim m As Mesh = m_value.DuplicateMesh()
            m.Transform(xform)
            Return New GH_Mesh(m)
        End Function

        Public Overrides Function ToString() As String
            If m_value Is Nothing Then Return "Null mesh"
            Return String.Format("Mesh of {0} vertices and {1} faces, {2}", m_value.Vertices.Count, m_value.Faces.Count, m_value.GetBoundingBox(True))
        End Function
    End Class

    ''' <summary>Any other geometry (text dots, point clouds ...).</summary>
    Public Class GH_GeometryWrapper
        Inherits GH_GeometricGoo(Of GeometryBase)

        Public Sub New()
        End Sub

        Public Sub New(geometry As GeometryBase)
            MyBase.New(geometry)
        End Sub

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Geometry"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeDescription As String
            Get
                Return "Geometry of another kind"
            End Get
        End Property

        Public Overrides ReadOnly Property Boundingbox As BoundingBox
            Get
                If m_value Is Nothing Then Return BoundingBox.Empty
                Return m_value.GetBoundingBox(True)
            End Get
        End Property

        Public Overrides Function DuplicateGeometry() As IGH_GeometricGoo
            Return New GH_GeometryWrapper(If(m_value Is Nothing, Nothing, m_value.Duplicate()))
        End Function

        Public Overrides Function Transform(xform As Transform) As IGH_GeometricGoo
            If m_value Is Nothing Then Return New GH_GeometryWrapper()
            Dim g As GeometryBase = m_value.Duplicate()
            g.Transform(xform)
            Return New GH_GeometryWrapper(g)
        End Function

        Public Overrides Function ToString() As String
            If m_value Is Nothing Then Return "Null geometry"
            Return String.Format("{0} {1}", m_value.ObjectType, m_value.GetBoundingBox(True))
        End Function
    End Class

End Namespace
