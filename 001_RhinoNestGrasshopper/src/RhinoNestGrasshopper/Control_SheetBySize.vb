' Grasshopper component that turns a width and a depth into a flat sheet outline for nesting. It
' outputs a Box in the world XY plane that spans from the origin to (width, depth, 0).
' SolveInstance reads inputs 0 and 1 in the order RegisterInputParams declares them, and writes
' output 0. Canvas drawing is handed to the custom attributes class created in CreateAttributes.
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports App.Resources

Namespace RhinoNestGrasshopper
Public Class Control_SheetBySize
    Inherits GH_Component

    Public Sub New()
        MyBase.New("SheetBySize", "SheetBySize", _
                   "lorleza板材(通过尺寸)", "RhinoNest", "Control_板_通过尺寸")
        Me.SetIconOverride(ImageResources.SheetBySize)

    End Sub

    Public Overrides Sub CreateAttributes()
        Me.m_attributes = New RhinoNestComponent_Attributes_SheetBySize(Me)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid As Guid
        Get
            ' Grasshopper uses this fixed GUID to find the component again when it loads saved
            ' definitions, so changing it orphans existing instances.
            Return New Guid("ebd42e23-3bae-4e6d-8471-09366faf6ba1")
        End Get
    End Property

    Protected Overrides Sub RegisterInputParams(pManager As GH_Component.GH_InputParamManager)
        pManager.Register_DoubleParam("宽度(X)", "宽度(X)", "宽度(X)", GH_ParamAccess.item)
        pManager.Register_DoubleParam("深度(Y)", "深度(Y)", "深度(Y)", GH_ParamAccess.item)
    End Sub

    Protected Overrides Sub RegisterOutputParams(pManager As GH_Component.GH_OutputParamManager)
        pManager.Register_BoxParam("定义", "定义", "板材")
    End Sub

    Protected Overrides Sub SolveInstance(DA As Grasshopper.Kernel.IGH_DataAccess)
        Dim _width As Double = 0
        Dim _height As Double = 0
        Dim _boxList As List(Of Point3d)
        Dim box As Box

        If Not DA.GetData(0, _width) Then Return
        If Not DA.GetData(1, _height) Then Return
        ' A missing, zero or negative size leaves the output empty rather than producing a
        ' degenerate sheet.
        If _width <= 0 Then Return
        If _height <= 0 Then Return

        _boxList = New List(Of Point3d)
        _boxList.Add(New Point3d(0, 0, 0))
        _boxList.Add(New Point3d(_width, _height, 0))

        ' The Box is fitted around the two corner points in plane coordinates. Both points have z
        ' 0, so the box has zero height. For example, width 1200 and depth 600 give X [0,1200], Y
        ' [0,600] and Z [0,0].
        box = New Box(New Plane(New Point3d(0, 0, 0), New Vector3d(1, 0, 0), New Vector3d(0, 1, 0)), _boxList)

        DA.SetData(0, box)
    End Sub


End Class


End Namespace
