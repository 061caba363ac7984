' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.OpenNURBS): breps made of planar
' faces (boxes), triangle meshes, points, text dots, text annotations, layers, groups and viewports.
Namespace RMA.OpenNURBS

    Public Class OnPoint
        Inherits OnGeometry
        Public point As New On3dPoint()

        Public Sub New()
        End Sub
        Public Sub New(p As IOn3dPoint)
            point = New On3dPoint(p)
        End Sub

        Public Overrides Function BoundingBox() As OnBoundingBox
            Return New OnBoundingBox(point, point)
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            point = xform.Apply(point)
            Return True
        End Function
        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.point_object
        End Function
        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Dim p As New OnPoint(point)
            p.CopyUserStrings(Me)
            Return p
        End Function
    End Class

    Public Class OnTextDot
        Inherits OnGeometry
        Public m_point As New On3dPoint()
        Public m_text As String = ""

        Public Sub New()
        End Sub
        Public Sub New(dot As OnTextDot)
            m_point = New On3dPoint(dot.m_point) : m_text = dot.m_text
            CopyUserStrings(dot)
        End Sub

        Public Sub SetPoint(p As IOn3dPoint)
            m_point = New On3dPoint(p)
        End Sub
        Public Function Point() As On3dPoint
            Return m_point
        End Function
        Public Sub SetTextString(text As String)
            m_text = If(text, "")
        End Sub
        Public Function TextString() As String
            Return m_text
        End Function

        Public Overrides Function BoundingBox() As OnBoundingBox
            Return New OnBoundingBox(m_point, m_point)
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            m_point = xform.Apply(m_point)
            Return True
        End Function
        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.textdot_object
        End Function
        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Return New OnTextDot(Me)
        End Function
    End Class

    ''' <summary>A text annotation: a string on a plane at a height; its box is estimated from the character count.</summary>
    Public Class OnTextEntity2
        Inherits OnGeometry
        Friend m_plane As New OnPlane()
        Friend m_text As String = ""
        Friend m_height As Double = 1.0
        Friend m_font_index As Integer
        Friend m_justification As UInteger

        Public Sub New()
        End Sub
        Public Sub New(text As OnTextEntity2)
            m_plane = New OnPlane(text.m_plane) : m_text = text.m_text : m_height = text.m_height
            m_font_index = text.m_font_index : m_justification = text.m_justification
            CopyUserStrings(text)
        End Sub

        Public Sub SetPlane(plane As OnPlane)
            m_plane = New OnPlane(plane)
        End Sub
        Public Function Plane() As OnPlane
            Return m_plane
        End Function
        Public Sub SetHeight(height As Double)
            m_height = height
        End Sub
        Public Function Height() As Double
            Return m_height
        End Function
        Public Sub SetUserText(text As String)
            m_text = If(text, "")
        End Sub
        Public Function UserText() As String
            Return m_text
        End Function
        Public Sub SetFontIndex(index As Integer)
            m_font_index = index
        End Sub
        Public Function FontIndex() As Integer
            Return m_font_index
        End Function
        Public Sub SetJustification(justification As UInteger)
            m_justification = justification
        End Sub

        Public Overrides Function BoundingBox() As OnBoundingBox
            Dim w As Double = 0.6 * m_height * Math.Max(1, m_text.Length)
            Dim box As New OnBoundingBox()
            For Each c As On3dPoint In {m_plane.PointAt(0, 0), m_plane.PointAt(w, 0), m_plane.PointAt(0, m_height), m_plane.PointAt(w, m_height)}
                box.Set(c, True)
            Next
            Return box
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            m_height *= xform.LinearScale()
            Return m_plane.Transform(xform)
        End Function
        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.annotation_object
        End Function
        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Return New OnTextEntity2(Me)
        End Function
    End Class

    ''' <summary>A planar brep face given by its outer loop (a closed polygon, first point not repeated).</summary>
    Public Class OnBrepFace
        Friend m_loop As New List(Of On3dPoint)

        Public Function IsPlanar(Optional plane As OnPlane = Nothing, Optional tolerance As Double = OnUtil.On_ZERO_TOLERANCE) As Boolean
            If m_loop.Count < 3 Then Return False
            Dim n As On3dVector = Geometry.NewellNormal(m_loop)
            If Not n.Unitize() Then Return False
            Dim p As New OnPlane(m_loop(0), n)
            If plane IsNot Nothing Then plane.CopyFrom(p)
            For Each q As On3dPoint In m_loop
                If Math.Abs(p.DistanceTo(q)) > Math.Max(tolerance, 1.0E-09) Then Return False
            Next
            Return True
        End Function

        Public Function AreaMassProperties(mp As OnMassProperties, Optional bArea As Boolean = True, Optional bFirstMoments As Boolean = True, Optional bSecondMoments As Boolean = True, Optional bProductMoments As Boolean = True, Optional relTolerance As Double = 1.0E-06, Optional absTolerance As Double = 1.0E-06) As Boolean
            If mp Is Nothing OrElse m_loop.Count < 3 Then Return False
            If Not mp.SetFromPolygon(m_loop, m_loop(0), Geometry.NewellNormal(m_loop)) Then Return False
            mp.m_mass = Math.Abs(mp.m_mass)
            Return True
        End Function

        Public Function Loop3d() As OnPolylineCurve
            Dim pts As New List(Of On3dPoint)(m_loop)
            pts.Add(m_loop(0))
            Return New OnPolylineCurve(pts)
        End Function
    End Class

    Public Class OnBrepFaceArray
        Inherits OnArray(Of OnBrepFace)
    End Class

    Public MustInherit Class IOnBrep
        Inherits OnGeometry
        Public m_F As New OnBrepFaceArray()

        Public Overrides Function BoundingBox() As OnBoundingBox
            Return OnBoundingBox.Of3dPoints(m_F.SelectMany(Function(f) f.m_loop))
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            For Each f As OnBrepFace In m_F
                f.Transform(xform)
            Next
            Return True
        End Function
        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.brep_object
        End Function
        Public Overrides Function IsValid() As Boolean
            Return m_F.Count() > 0
        End Function
        Public Overrides Function BrepForm() As OnBrep
            Return New OnBrep(Me)
        End Function
        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Return New OnBrep(Me)
        End Function
        Public Function FaceCount() As Integer
            Return m_F.Count()
        End Function
    End Class

    Public Class OnBrep
        Inherits IOnBrep

        Public Sub New()
        End Sub
        ''' <summary>A copy; Nothing gives an empty brep.</summary>
        Public Sub New(brep As IOnBrep)
            If brep Is Nothing Then Return
            For Each f As OnBrepFace In brep.m_F
                Dim g As New OnBrepFace()
                For Each p As On3dPoint In f.m_loop
                    g.m_loop.Add(New On3dPoint(p))
                Next
                m_F.Append(g)
            Next
            CopyUserStrings(brep)
        End Sub

        Friend Sub AddFace(ParamArray corners() As On3dPoint)
            Dim f As New OnBrepFace()
            For Each c As On3dPoint In corners
                f.m_loop.Add(New On3dPoint(c))
            Next
            m_F.Append(f)
        End Sub

        ''' <summary>
        ''' The box with these 8 corners: bottom face counter-clockwise, then the top face above them.
        ''' </summary>
        Public Shared Function ON_BrepBox(corners() As On3dPoint) As OnBrep
            If corners Is Nothing OrElse corners.Length <> 8 Then Return Nothing
            Dim b As New OnBrep()
            Dim c = corners
            b.AddFace(c(0), c(3), c(2), c(1))
            b.AddFace(c(4), c(5), c(6), c(7))
            b.AddFace(c(0), c(1), c(5), c(4))
            b.AddFace(c(1), c(2), c(6), c(5))
            b.AddFace(c(2), c(3), c(7), c(6))
            b.AddFace(c(3), c(0), c(4), c(7))
            Return b
        End Function
    End Class

    ''' <summary>A mesh of triangles and quads.</summary>
    Public Class OnMesh
        Inherits OnGeometry
        Public m_V As New List(Of On3dPoint)
        Public m_F As New List(Of Integer())

        Public Sub New()
        End Sub
        Public Sub New(mesh As OnMesh)
            For Each p As On3dPoint In mesh.m_V
                m_V.Add(New On3dPoint(p))
            Next
            For Each f As Integer() In mesh.m_F
                m_F.Add(CType(f.Clone(), Integer()))
            Next
            CopyUserStrings(mesh)
        End Sub

        Public Function VertexCount() As Integer
            Return m_V.Count
        End Function
        Public Function FaceCount() As Integer
            Return m_F.Count
        End Function
        Public Function SetVertex(index As Integer, x As Double, y As Double, z As Double) As Boolean
            While m_V.Count <= index
                m_V.Add(New On3dPoint())
            End While
            m_V(index) = New On3dPoint(x, y, z)
            Return True
        End Function
        Public Function SetTriangle(index As Integer, a As Integer, b As Integer, c As Integer) As Boolean
            While m_F.Count <= index
                m_F.Add(New Integer() {0, 0, 0})
            End While
            m_F(index) = New Integer() {a, b, c}
            Return True
        End Function

        Public Overrides Function BoundingBox() As OnBoundingBox
            Return OnBoundingBox.Of3dPoints(m_V)
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            For i As Integer = 0 To m_V.Count - 1
                m_V(i) = xform.Apply(m_V(i))
            Next
            Return True
        End Function
        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.mesh_object
        End Function
        Public Overrides Function IsValid() As Boolean
            Return m_F.Count > 0
        End Function
        ''' <summary>A brep with one planar face for each mesh face.</summary>
        Public Overrides Function BrepForm() As OnBrep
            Dim b As New OnBrep()
            For Each f As Integer() In m_F
                Dim corners As New List(Of On3dPoint)
                For Each i As Integer In f
                    corners.Add(m_V(i))
                Next
                b.AddFace(corners.ToArray())
            Next
            Return b
        End Function
        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Return New OnMesh(Me)
        End Function
    End Class

    Public Class OnLayer
        Public m_name As String = ""
        Public m_color As New OnColor()
        Public m_layer_index As Integer = -1

        Public Sub New()
        End Sub
        Public Sub New(layer As OnLayer)
            m_name = layer.m_name : m_color = New OnColor(layer.m_color) : m_layer_index = layer.m_layer_index
        End Sub

        Public Function SetLayerName(name As String) As Boolean
            If String.IsNullOrEmpty(name) Then Return False
            m_name = name
            Return True
        End Function
        Public Function LayerName() As String
            Return m_name
        End Function
        Public Function LayerIndex() As Integer
            Return m_layer_index
        End Function
    End Class

    Public Class OnGroup
        Friend m_name As String = ""
        Public m_group_index As Integer = -1

        Public Sub New()
        End Sub
        Public Function SetGroupName(name As String) As Boolean
            m_name = If(name, "")
            Return True
        End Function
        Public Function GroupName() As String
            Return m_name
        End Function
    End Class

    Public Class OnViewport
        Friend m_target As New On3dPoint()
        Friend m_width As Double = 100

        Public Sub New()
        End Sub
        Public Sub New(vp As OnViewport)
            If vp Is Nothing Then Return
            m_target = New On3dPoint(vp.m_target) : m_width = vp.m_width
        End Sub
    End Class
End Namespace
