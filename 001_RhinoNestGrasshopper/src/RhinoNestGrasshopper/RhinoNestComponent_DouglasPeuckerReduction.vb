' A Grasshopper component that simplifies polyline curves with a given tolerance. For each input
' curve that can be read as a polyline, its vertices are copied as X/Y pairs into
' GlobalFunction.PointSimplify values and passed to
' GlobalFunction.Geometry.DouglasPeuckerReduction. The points that come back are rebuilt into a
' Polyline on the Z=0 plane. Curves that are not polylines produce no output, so the output list
' can be shorter than the input and no longer line up with it index by index.
Imports RhinoNestTools
Imports Grasshopper.Kernel
Imports Grasshopper
Imports Grasshopper.Kernel.Attributes
Imports System.Drawing
Imports Rhino.Geometry
Imports App.Resources

Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_DouglasPeuckerReduction
        Inherits GH_Component
        ''' <summary>
        ''' This is set by the attributes class only during a double-click recompute.
        ''' </summary>
        Friend DoubleClickActive As Boolean = False
#Region "constructor and instance variables"
        Public Sub New()
            MyBase.New("DouglasPeucker_Reduction", "DouglasPeucker_Reduction", "Reduce object complexity", "RhinoNest", "RhinoNestTools")

            ' http://www.grasshopper3d.com/video/updating-components-to-grasshopper-1-0
            ' update component --> ha canviat l'icona, la pots posar igual
            MyBase.SetIconOverride(ImageResources.reduction)

        End Sub

        Public Overrides Sub CreateAttributes()
            ' Nothing means the tag shows the default "RhinoNest" text.
            Me.m_attributes = New RhinoNestComponent_Attributes_DouglasPeuckerReduction(Me, Nothing)
        End Sub
#End Region

#Region "properties"
        Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            ' This GUID is how saved documents find the component again, so it must stay fixed.
            Return New Guid("bf943634-1772-11e5-1487-0032bad37ffd")
        End Get
    End Property
    Protected Overrides Sub RegisterInputParams(ByVal pManager As Kernel.GH_Component.GH_InputParamManager)
        pManager.Register_CurveParam("curves", "curves", "polyline", GH_ParamAccess.list)
        ' The default of 0.01 applies when nothing is connected to the tolerance input.
        pManager.Register_DoubleParam("tolerance", "tolerance", "tolerance", 0.01)

    End Sub

    Protected Overrides Sub RegisterOutputParams(ByVal pManager As Kernel.GH_Component.GH_OutputParamManager)
        pManager.Register_CurveParam("result", "curves", "reduction")
    End Sub
#End Region

    Protected Overrides Sub SolveInstance(ByVal DA As Kernel.IGH_DataAccess)


        #Region "Parameters"
        Dim curves As New List(Of Curve)
        If (DA.GetDataList(Of Curve)(0, curves) = False) Then Return

        Dim tolerance As Double
        ' The return value is ignored; if no value is read, tolerance stays 0 and the clamp below
        ' raises it.
        DA.GetData(Of Double)(1, tolerance)
        ' The tolerance is clamped to a minimum of 0.0001, so 0, a negative value, or 0.00005 all
        ' become 0.0001.
        If (tolerance < 0.0001) Then tolerance = 0.0001

        If (curves.Count = 0) Then Return
        #End Region

        Dim reduction_lines As New List(Of Polyline)

        For Each crv As Curve In curves

            Dim tmp_pline As New Polyline
            ' A curve that fails TryGetPolyline, such as an arc or a NURBS curve, is skipped
            ' without a warning.
            If crv.TryGetPolyline(tmp_pline) = False Then
            Else
                Dim pline_simplify As New List(Of GlobalFunction.PointSimplify)
                For i As Integer = 0 To tmp_pline.Count - 1
                    ' Only X and Y are kept, so any Z height in the input is lost; a vertex at (1,
                    ' 2, 5) comes back as (1, 2, 0).
                    pline_simplify.Add(New GlobalFunction.PointSimplify(tmp_pline(i).X, tmp_pline(i).Y))
                Next
                Dim tmp_list_reduction As New List(Of GlobalFunction.PointSimplify)
                tmp_list_reduction = GlobalFunction.Geometry.DouglasPeuckerReduction(pline_simplify, tolerance)
                Dim pts As New List(Of Point3d)
                For i As Integer = 0 To tmp_list_reduction.Count - 1
                    pts.Add(New Point3d(tmp_list_reduction(i).X, tmp_list_reduction(i).Y, 0))
                Next
                ' The reduced points are always rebuilt on the XY plane, whatever plane the input
                ' polyline lay in.
                Dim tmp_reduction_pline As New Polyline(pts)
                reduction_lines.Add(tmp_reduction_pline)
            End If
        Next

        DA.SetDataList(0, reduction_lines.ToArray)


    End Sub


End Class
End Namespace
