' Grasshopper component that lays input curves and Breps flat on the world XY plane and packs them
' side by side along X. RemapObject maps each object from its own plane onto world XY and turns it
' so it is no wider than tall. It then moves the object's bounding-box corner to the origin and
' shifts it right by the total width of everything placed before. SolveInstance passes the input
' list to RemapObject and wraps each result as Grasshopper goo for the output. The attributes
' class adds a caption balloon and a double-click recompute that sets the component's
' IsDoubleClickActive flag while it runs.
Imports System.Linq
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Types

Imports Rhino.Geometry
Imports System.Drawing


Namespace RhinoNestGrasshopper
Public Class Control_Remap_Attributes
    Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes
    ''' <summary>
    ''' Caption shown in the balloon above the component; SetMessage replaces it for the next
    ''' redraw.
    ''' </summary>
    Public m_message As String = "RhinoNest"
    Public Sub New(comp As Control_Remap)
        MyBase.New(comp)
    End Sub
    Overloads Sub SetMessage(str As String)
        m_message = str
    End Sub

    Public Overrides Function RespondToMouseDoubleClick(sender As Grasshopper.GUI.Canvas.GH_Canvas, e As Grasshopper.GUI.GH_CanvasMouseEvent) As Grasshopper.GUI.Canvas.GH_ObjectResponse

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                ' The flag is true only while ExpireSolution(True) runs; Finally clears it even if
                ' the solve throws.
                CType(Me.Owner, Control_Remap).IsDoubleClickActive = True
                Me.Owner.ExpireSolution(True)
            Finally
                CType(Me.Owner, Control_Remap).IsDoubleClickActive = False
            End Try
        End If

        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function
    Protected Overrides Sub Render(iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, g As Drawing.Graphics, iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)

        If iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Wires Then

            Dim viewport As Grasshopper.GUI.Canvas.GH_Viewport = iCanvas.Viewport
            ' The balloon is drawn only when the bounds, grown by 5 pixels, are in view; the base
            ' render below always runs.
            If viewport.IsVisible(Bounds, 5.0F) Then

                Dim p As New Drawing.PointF(0.5F * (Bounds.Left + Bounds.Right), Bounds.Top)
                Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, p, iCanvas.Viewport.VisibleRegion)
            End If
        End If

        MyBase.Render(iCanvas, g, iChannel)
    End Sub
End Class

Public Class Control_Remap
    Inherits GH_Component

    ''' <summary>
    ''' Set by the attributes class only for the duration of a double-click recompute.
    ''' </summary>
    Friend IsDoubleClickActive As Boolean = False
    Public Sub New()
        MyBase.New("Remap Objects", "Remap", "Remap Object", "RhinoNest", "Tools")
        Me.SetIconOverride(App.Resources.ImageResources.remap)
    End Sub

    Public Overrides Sub CreateAttributes()
        m_attributes = New Control_Remap_Attributes(Me)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("f4fe28c9-3208-4f4c-a1d0-80afe5ca3c06")
        End Get
    End Property
    Protected Overrides Sub RegisterInputParams(ByVal pManager As Grasshopper.Kernel.GH_Component.GH_InputParamManager)
        pManager.Register_GeometryParam("Geom", "G", "Object to remapping", GH_ParamAccess.list)
    End Sub
    Protected Overrides Sub RegisterOutputParams(ByVal pManager As Grasshopper.Kernel.GH_Component.GH_OutputParamManager)
        pManager.Register_GeometryParam("Geom", "G", "Object remapping")
    End Sub

    Protected Overrides Sub SolveInstance(ByVal DA As Grasshopper.Kernel.IGH_DataAccess)


        ' With an invalid license the output is never set.
        If RhinoNestTools.GlobalFunction.license.IsValid() Then
            Dim l_GeomInList As New List(Of GeometryBase)
            Dim l_GeomOutList As New List(Of GeometryBase)
            If Not DA.GetDataList(0, l_GeomInList) Then Return
            ' An empty list returns early, leaving the output unset.
            If l_GeomInList.Count = 0 Then Return
            Dim checkRemap = RemapObject(l_GeomInList.ToArray, l_GeomOutList)
            Dim l_GeomOutListGoo As List(Of IGH_GeometricGoo)
            l_GeomOutListGoo = New List(Of IGH_GeometricGoo)
            ' RemapObject only returns curves and Breps, so these two cases cover its output; any
            ' other type would be dropped.
            For Each l_Geom In l_GeomOutList

                If l_Geom.ObjectType = Rhino.DocObjects.ObjectType.Brep Then
                    Dim l_Brep As Brep = l_Geom
                    Dim l_GhBrep As New GH_Brep(l_Brep)
                    l_GeomOutListGoo.Add(l_GhBrep)
                End If
                If l_Geom.ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                    Dim l_Curve As Curve = l_Geom
                    Dim l_GhCurve As New GH_Curve(l_Curve)
                    l_GeomOutListGoo.Add(l_GhCurve)
                End If
            Next
            Dim a = DA.SetDataList(0, l_GeomOutListGoo)

        End If
    End Sub

    Public Function RemapObject2(ByVal GeomIn() As GeometryBase, ByRef GeomOut As List(Of GeometryBase)) As Boolean

        GeomOut = New List(Of GeometryBase)
        For i As Integer = 0 To GeomIn.Length - 1
            If GeomIn(i) Is Nothing Then
                Continue For
            End If


            Dim l_CurveGeom = GeomIn(i).Duplicate
            Dim l_Xform As Transform
            l_Xform = Transform.Translation(New Vector3d(10, 0, 0))
            Dim checkMove = l_CurveGeom.Transform(l_Xform)


        Next


        Return True

    End Function

    ''' <summary>
    ''' Fills GeomOut with laid-out duplicates in input order. It skips null entries and anything
    ''' without a usable plane, and returns True only when at least one object was placed.
    ''' </summary>
    Public Function RemapObject(ByVal GeomIn() As GeometryBase, ByRef GeomOut As List(Of GeometryBase)) As Boolean

        GeomOut = New List(Of GeometryBase)
        Dim l_plane As New Plane(New Point3d(0, 0, 0), New Vector3d(1, 0, 0), New Vector3d(0, 1, 0))
        ' Running x-offset: the summed widths of all objects placed so far.
        Dim X As Double = 0

        Dim l_Point As New Point3d(l_plane.Origin.X, l_plane.Origin.Y, l_plane.Origin.Z)
        Dim l_Point2 As New Point3d(l_plane.Origin.X, l_plane.Origin.Y, l_plane.Origin.Z)

        Dim l_Geom As New List(Of GeometryBase)
        Dim l_Xform2 As New List(Of Transform)
        Dim l_diag2 As Double = 0

        For i As Integer = 0 To GeomIn.Length - 1

            If GeomIn(i) Is Nothing Then
                Continue For
            End If

            ' Every transform below acts on this duplicate, so the caller's geometry is left
            ' unchanged.
            Dim l_CurveGeom = GeomIn(i).Duplicate
            Dim l_Brep As Brep = Nothing
            Dim l_Curve As Curve = Nothing
            Dim l_CurvePlane As New Plane

            Dim l_Brep2 As Brep = Nothing
            Dim l_Curve2 As Curve = Nothing

            ' Curves must be planar; a curve for which no plane is found is skipped.
            If GeomIn(i).ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                l_Curve = GeomIn(i)

                If Not l_Curve Is Nothing Then
                    l_Curve2 = l_Curve
                    If l_Curve2.TryGetPlane(l_CurvePlane) = False Then
                        Continue For
                    End If
                End If
            End If

            If GeomIn(i).ObjectType = Rhino.DocObjects.ObjectType.Brep Then

                l_Brep = GeomIn(i)
                If Not l_Brep Is Nothing Then
                    l_Brep2 = l_Brep
                    ' For a Brep the plane comes from the helper's largest planar face; if the
                    ' helper reports failure, the Brep is skipped.
                    If App.Resources.GlyphCurves.FindLargestPlanarFace(l_Brep2, l_CurvePlane) = False Then
                        Continue For
                    End If

                End If

            End If

            ' Any other object type leaves the plane at its default value and is skipped here.
            If l_CurvePlane = Nothing Then
                Continue For
            End If

            Dim l_Plane3 As New Plane(New Point3d(0, 0, 0), New Vector3d(1, 0, 0), New Vector3d(0, 1, 0))


            Dim l_Xform1 As New Transform
            ' Maps the object's plane onto world XY, so a planar curve or face ends up flat with
            ' its plane origin at the world origin.
            l_Xform1 = Transform.PlaneToPlane(l_CurvePlane, l_Plane3)

            Dim a2 = l_CurveGeom.Transform(l_Xform1)
            Dim l_BBX As New BoundingBox
            l_BBX = l_CurveGeom.GetBoundingBox(True)
            ' Extents of the flattened object along X and Y.
            Dim XX As Double = System.Math.Abs(l_BBX.Min.X - l_BBX.Max.X)
            Dim YY As Double = System.Math.Abs(l_BBX.Min.Y - l_BBX.Max.Y)

            Dim l_RXFORM As New Transform
            Dim X2 As Double = Rhino.RhinoMath.ToRadians(90)
            Dim l_Origin As New Point3d(0, 0, 0)
            l_RXFORM = Transform.Rotation(X2, l_Origin)

            ' Objects wider than tall are turned 90 degrees about the Z axis through the origin.
            ' The box is then read again, so the width used below is the rotated one. Example: an
            ' 8 by 2 object becomes 2 by 8.
            If XX > YY Then
                Dim a3 = l_CurveGeom.Transform(l_RXFORM)
                l_BBX = l_CurveGeom.GetBoundingBox(True)
            End If

            ' Translating by the negated box minimum puts the box's lower corner, Z included, at
            ' the origin.
            Dim l_Point3d As New Point3d(l_BBX.Min.X, l_BBX.Min.Y, l_BBX.Min.Z)
            Dim l_Vector3d As New Vector3d(l_Point3d)
            l_Vector3d.Reverse()

            Dim l_Xform As New Transform
            l_Xform = Transform.Translation(l_Vector3d)

            Dim a1 = l_CurveGeom.Transform(l_Xform)

            Dim l_Move As New Transform
            ' The object then slides right by the widths already used, so boxes touch with no gap.
            ' Example: after a 3 by 5 object, X is 3, so a rotated 2 by 8 object spans x 3 to 5
            ' and X becomes 5.
            l_Move = Transform.Translation(New Vector3d(X, 0, 0))

            Dim a12 = l_CurveGeom.Transform(l_Move)

            X = X + System.Math.Abs(l_BBX.Min.X - l_BBX.Max.X)

            Dim l_GeomOut As GeometryBase
            l_GeomOut = l_CurveGeom


            GeomOut.Add(l_GeomOut)

        Next

        ' False tells the caller that every input was skipped.
        If GeomOut.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
End Namespace
