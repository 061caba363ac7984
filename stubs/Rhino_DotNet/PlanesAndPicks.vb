' Stand-in for the host's older SDK (Rhino_DotNet, namespaces RMA.Rhino and RMA.OpenNURBS): the
' plane moves, curve and polyline members, colour source and point constraints the list and slice
' dialogs use. A constrained point prompt answers the nearest point of the plane or the brep to
' the point typed.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Partial Public Class IOn
        Public Enum object_color_source As Integer
            color_from_layer = 0
            color_from_object = 1
            color_from_material = 2
            color_from_parent = 3
        End Enum
    End Class

    Partial Public Class OnUtil
        Public Shared ReadOnly Property On_origin As On3dPoint
            Get
                Return New On3dPoint(0, 0, 0)
            End Get
        End Property
    End Class

    Partial Public Class OnPlane
        Public Function Translate(delta As On3dVector) As Boolean
            If delta Is Nothing Then Return False
            origin = origin + delta
            Return True
        End Function
        ''' <summary>Rotation by an angle in radians about an axis through a centre.</summary>
        Public Function Rotate(angle As Double, axis As On3dVector, center As IOn3dPoint) As Boolean
            Dim xform As New OnXform()
            xform.Rotation(angle, axis, center)
            Return Transform(xform)
        End Function
        ''' <summary>Swaps the x and y axes, which turns the normal round.</summary>
        Public Function Flip() As Boolean
            Dim x As On3dVector = xaxis
            xaxis = yaxis : yaxis = x
            zaxis = New On3dVector(-zaxis.x, -zaxis.y, -zaxis.z)
            Return True
        End Function
    End Class

    Partial Public Class IOnCurve
        ''' <summary>The curve's box; the stand-in's boxes are tight already.</summary>
        Public Function GetTightBoundingBox(box As OnBoundingBox, Optional bGrowBox As Boolean = False) As Boolean
            Return GetBoundingBox(box, bGrowBox)
        End Function
    End Class

    Partial Public Class OnPolyline
        Public ReadOnly Property m_count As Integer
            Get
                Return Count()
            End Get
        End Property
        Public Function Transform(xform As OnXform) As Boolean
            If xform Is Nothing Then Return False
            For i As Integer = 0 To m_items.Count - 1
                m_items(i) = xform.Apply(m_items(i))
            Next
            Return True
        End Function
    End Class
End Namespace

Namespace RMA.Rhino

    Partial Public Class IRhinoObjectAttributes
        Friend m_color_source As IOn.object_color_source

        Public Sub SetColorSource(source As IOn.object_color_source)
            m_color_source = source
        End Sub
        Public Function ColorSource() As IOn.object_color_source
            Return m_color_source
        End Function
    End Class

    Partial Public Class IRhinoGroup
        Public ReadOnly Property m_group_name As String
            Get
                Return m_name
            End Get
        End Property
    End Class

    Partial Public Class MRhinoGetPoint
        Private m_constraint As Func(Of On3dPoint, On3dPoint)

        ''' <summary>Points given are taken to the plane, straight down its normal.</summary>
        Public Function Constrain(plane As OnPlane) As Boolean
            If plane Is Nothing Then Return False
            Dim p As New OnPlane(plane)
            m_constraint = Function(q) q - p.zaxis * p.DistanceTo(q)
            Return True
        End Function

        ''' <summary>Points given are taken to the nearest point of the brep's faces.</summary>
        Public Function Constrain(brep As IOnBrep) As Boolean
            If brep Is Nothing OrElse brep.m_F.Count() = 0 Then Return False
            Dim b As New OnBrep(brep)
            m_constraint = Function(q)
                               Dim best As On3dPoint = Nothing
                               For Each f As OnBrepFace In b.m_F
                                   Dim u As Double, v As Double
                                   If Not f.GetClosestPoint(q, u, v) Then Continue For
                                   Dim c As On3dPoint = f.PointAt(u, v)
                                   If best Is Nothing OrElse c.DistanceTo(q) < best.DistanceTo(q) Then best = c
                               Next
                               Return If(best, q)
                           End Function
            Return True
        End Function

        Private Function Constrained(p As On3dPoint) As On3dPoint
            If m_constraint Is Nothing OrElse p Is Nothing Then Return p
            Return m_constraint(p)
        End Function
    End Class
End Namespace
