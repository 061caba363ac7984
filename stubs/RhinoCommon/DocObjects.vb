' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.DocObjects: the kinds of
' objects a geometry reports.
Namespace Rhino.DocObjects

    <Flags>
    Public Enum ObjectType
        None = 0
        Point = 1
        PointSet = 2
        Curve = 4
        Surface = 8
        Brep = 16
        Mesh = 32
        Annotation = 64
        TextDot = 128
        InstanceReference = 256
        Extrusion = 512
        AnyObject = -1
    End Enum

End Namespace
