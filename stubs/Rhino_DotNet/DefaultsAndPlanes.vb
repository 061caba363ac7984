' Stand-in for the host's older SDK (Rhino_DotNet): the document's default object attributes, the
' viewport's construction plane and the layer colour that the tabs-by-curves dialog reads.
Imports RMA.Rhino
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    ''' <summary>A construction plane: the plane itself.</summary>
    Public Class On3dmConstructionPlane
        Public m_plane As New OnPlane()
    End Class

    Partial Public Class OnLayer
        Public Function Color() As OnColor
            Return m_color
        End Function
    End Class
End Namespace

Namespace RMA.Rhino

    Partial Public Class MRhinoDoc
        ''' <summary>The attributes a new object gets: the current layer, no name, no groups.</summary>
        Public Function GetDefaultObjectAttributes(attributes As IRhinoObjectAttributes) As Boolean
            If attributes Is Nothing Then Return False
            attributes.CopyFrom(New MRhinoObjectAttributes())
            attributes.m_layer_index = m_layer_table.CurrentLayerIndex()
            Return True
        End Function
    End Class

    Partial Public Class MRhinoViewport
        ''' <summary>The view's construction plane: the document's active one.</summary>
        Public Function ConstructionPlane() As On3dmConstructionPlane
            Dim cplane As New On3dmConstructionPlane()
            RhUtil.RhinoApp().ActiveDoc().ActiveConstructionPlane(cplane.m_plane)
            Return cplane
        End Function
    End Class
End Namespace
