' Grasshopper component that offsets each input curve to both sides in the curve's own plane and
' sorts the results into an "in" set and an "out" set on opposite sides, plus a combined list. The
' attributes class draws a caption balloon above the component. On a left double-click it also
' sets the component's IsDoubleClickActive flag around a forced recompute. SolveInstance does all
' the geometry work in one pass over the input list, filling two lists. These are copied into the
' combined output before any zero-offset side is emptied.
Imports System.Linq
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports System.Drawing

Namespace RhinoNestGrasshopper
Public Class Control_OffsetInOut_Attributes
    Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes
    ''' <summary>
    ''' Caption drawn in the balloon above the component; SetMessage replaces it, and the next
    ''' canvas redraw shows the new text.
    ''' </summary>
    Public m_message As String = "RhinoNest"
    Public Sub New(comp As Control_OffsetInOut)
        MyBase.New(comp)
    End Sub
    Overloads Sub SetMessage(str As String)
        m_message = str
    End Sub

    Public Overrides Function RespondToMouseDoubleClick(sender As Grasshopper.GUI.Canvas.GH_Canvas, e As Grasshopper.GUI.GH_CanvasMouseEvent) As Grasshopper.GUI.Canvas.GH_ObjectResponse

        ' Only the left button triggers the recompute; every double-click still falls through to
        ' the base handler afterwards.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                ' The flag is true only while ExpireSolution(True) runs, so only a solve started
                ' by this call sees it; Finally clears it even if that solve throws.
                CType(Me.Owner, Control_OffsetInOut).IsDoubleClickActive = True
                Me.Owner.ExpireSolution(True)
            Finally
                CType(Me.Owner, Control_OffsetInOut).IsDoubleClickActive = False
            End Try
        End If

        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function
    Protected Overrides Sub Render(iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, g As Drawing.Graphics, iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)

        If iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Wires Then

            Dim viewport As Grasshopper.GUI.Canvas.GH_Viewport = iCanvas.Viewport
            ' Skips the balloon when the component bounds, grown by 5 pixels, lie outside the
            ' visible view.
            If viewport.IsVisible(Bounds, 5.0F) Then

                ' Anchor is the top centre of the component bounds, so the balloon sits above the
                ' component.
                Dim p As New Drawing.PointF(0.5F * (Bounds.Left + Bounds.Right), Bounds.Top)
                Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, p, iCanvas.Viewport.VisibleRegion)
            End If
        End If

        ' Base rendering runs on every channel, so the component itself is drawn whether or not a
        ' balloon was added.
        MyBase.Render(iCanvas, g, iChannel)

    End Sub

End Class


Public Class Control_OffsetInOut
    Inherits GH_Component

    ''' <summary>
    ''' Set by the attributes class only for the duration of a double-click recompute.
    ''' </summary>
    Friend IsDoubleClickActive As Boolean = False

    Public Sub New()
        MyBase.New("Offset in out", "offsetIO", "Offset curves in out", "RhinoNest", "Tools")
        Me.SetIconOverride(App.Resources.ImageResources.offset)

    End Sub

    Public Overrides Sub CreateAttributes()
        m_attributes = New Control_OffsetInOut_Attributes(Me)
    End Sub
    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("fc96dabe-7133-4f0d-b91a-ece5da2c9d99")
        End Get
    End Property
    Protected Overrides Sub RegisterInputParams(ByVal pManager As Grasshopper.Kernel.GH_Component.GH_InputParamManager)
        pManager.Register_CurveParam("CurbesBase", "CU", "Curves to offset", GH_ParamAccess.list)
        pManager.Register_DoubleParam("Offset In", "Oin", "Base Offset Value", 1.0)
        pManager.Register_DoubleParam("Offset Out", "Oout", "Base Offset Out Value", 1.0)
    End Sub
    Protected Overrides Sub RegisterOutputParams(ByVal pManager As Grasshopper.Kernel.GH_Component.GH_OutputParamManager)
        pManager.Register_CurveParam("Curves", "G", "Offsetted Generic Curves")
        pManager.Register_CurveParam("CurvesIn", "Oin", "Inside Curves")
        pManager.Register_CurveParam("CurvesOut", "Oout", "Inside Curves")
    End Sub
    Protected Overrides Sub SolveInstance(ByVal DA As Grasshopper.Kernel.IGH_DataAccess)

        ' With an invalid license nothing is read or written, so all outputs stay empty.
        If RhinoNestTools.GlobalFunction.license.IsValid() Then
            Dim l_CurvesBase As New List(Of Curve)
            If Not DA.GetDataList(0, l_CurvesBase) Then Return

            Dim l_CurvesOut As List(Of Curve)
            Dim l_Offset_In As Double
            If Not DA.GetData(1, l_Offset_In) Then Return
            Dim l_Offset_Out As Double
            If Not DA.GetData(2, l_Offset_Out) Then Return

            If l_CurvesBase.Count = 0 Then Return

            l_CurvesOut = New List(Of Curve)
            Dim l_OffsetSet As List(Of Curve)
            Dim l_Offset_In1 As Double = l_Offset_In
            Dim l_Offset_Out1 As Double = l_Offset_Out

            ' A zero distance is replaced by 0.5 for the offset itself, so the combined output
            ' still gets curves; the matching side list is emptied after the combined list is
            ' built. Example: Oin 0 and Oout 2 give 0.5-unit in curves in output 0 only, and
            ' 2-unit out curves in outputs 0 and 2.
            If l_Offset_In = 0 Then l_Offset_In1 = 0.5
            If l_Offset_Out = 0 Then l_Offset_Out1 = 0.5

            l_OffsetSet = New List(Of Curve)

            Dim l_OffCurve_In As Curve()
            Dim l_OffCurve_Out As Curve()
            Dim t_offCurve_In1 As Curve()
            Dim t_offCurve_Out1 As Curve()
            Dim l_Tolerance As Double = Rhino.RhinoDoc.ActiveDoc.ModelAbsoluteTolerance
            Dim l_AngleTolerance As Double = Rhino.RhinoDoc.ActiveDoc.ModelAngleToleranceRadians

            For Each l_Curve In l_CurvesBase

                Dim l_Plane As Plane
                ' If no plane is found and the plane still equals its default value, world XY is
                ' used instead.
                l_Curve.TryGetPlane(l_Plane)
                If l_Plane = Nothing Then
                    l_Plane = New Plane(New Point3d(0, 0, 0), New Vector3d(1, 0, 0), New Vector3d(0, 1, 0))
                End If
                ' Only the origin moves to the box centre; the plane normal, which decides which
                ' offset sign goes to which side, is kept from the fit.
                l_Plane.Origin = l_Curve.GetBoundingBox(True).Center

                ' A failed offset returns Nothing, which is turned into an empty array so the
                ' Length comparison below still works.
                t_offCurve_In1 = If(l_Curve.Offset(l_Plane, l_Offset_In1, l_Tolerance, CurveOffsetCornerStyle.Sharp), New Curve() {})
                l_OffCurve_In = If(l_Curve.Offset(l_Plane, -l_Offset_In1, l_Tolerance, CurveOffsetCornerStyle.Sharp), New Curve() {})

                t_offCurve_Out1 = If(l_Curve.Offset(l_Plane, l_Offset_Out1, l_Tolerance, CurveOffsetCornerStyle.Sharp), New Curve() {})
                l_OffCurve_Out = If(l_Curve.Offset(l_Plane, -l_Offset_Out1, l_Tolerance, CurveOffsetCornerStyle.Sharp), New Curve() {})
                ' The side where the In offset yields more pieces becomes the in side, and the Out
                ' offset is taken with the opposite sign. Example: +In gives 2 curves and -In
                ' gives 1, so +In goes to the in list and -Out to the out list; on a tie the
                ' negative In side wins.
                If t_offCurve_In1.Length > l_OffCurve_In.Length Then
                    l_CurvesOut.AddRange(t_offCurve_In1)
                    l_OffsetSet.AddRange(l_OffCurve_Out)
                Else
                    l_CurvesOut.AddRange(l_OffCurve_In)
                    l_OffsetSet.AddRange(t_offCurve_Out1)
                End If

            Next
            ' Built before the clears below, so zero-offset sides still appear in output 0.
            Dim l_Joined As New List(Of Curve)
            l_Joined.AddRange(l_CurvesOut)
            l_Joined.AddRange(l_OffsetSet)
            If l_Offset_In = 0 Then l_CurvesOut.Clear()
            If l_Offset_Out = 0 Then l_OffsetSet.Clear()
            Dim a = DA.SetDataList(0, l_Joined)
            Dim b = DA.SetDataList(1, l_CurvesOut)
            Dim c = DA.SetDataList(2, l_OffsetSet)
        End If
    End Sub
End Class
End Namespace
