' Slices each input Brep into stacked slabs of thickness u along the normal of the given plane.
' For each level, the code cuts a contour, extrudes the section curves by u, and resolves nested
' regions with boolean union and difference. SolveInstance loops over the solids. The first
' sliceCubeBySize overload walks the levels, and the curve overload builds one slab from the
' extrusion helpers. The attributes class shows a balloon tag message, and on a left double-click
' it forces a recompute while the component's IsRefreshing flag is set.
Imports System.Drawing
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports App.Resources

Namespace RhinoNestGrasshopper

Public Class Control_Slice3D_Attributes
    Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes

    Public m_message As String = ""

    Public Sub New(ByVal comp As Control_Slice3D)
        MyBase.New(comp)
    End Sub

    Public Sub SetMessage(ByVal str As String)
        m_message = str
    End Sub

    ''' <summary>
    ''' On a left double-click the component is expired and recomputed. The base response is still
    ''' returned afterward.
    ''' </summary>
    Public Overrides Function RespondToMouseDoubleClick(sender As Grasshopper.GUI.Canvas.GH_Canvas, e As Grasshopper.GUI.GH_CanvasMouseEvent) As Grasshopper.GUI.Canvas.GH_ObjectResponse

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                CType(Owner, Control_Slice3D).IsRefreshing = True
                Owner.ExpireSolution(True)
            Finally
                CType(Owner, Control_Slice3D).IsRefreshing = False
            End Try
        End If

        Return MyBase.RespondToMouseDoubleClick(sender, e)

    End Function

    Protected Overrides Sub Render(ByVal iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, ByVal g As System.Drawing.Graphics, ByVal iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)

        If iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Wires Then

            If (iCanvas.Viewport.IsVisible(Me.Bounds, 5)) Then

                Dim center As New PointF(0.5F * (Me.Bounds.Left + Me.Bounds.Right), Me.Bounds.Top)

                Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, Me.m_message, center, iCanvas.Viewport.VisibleRegion)

            End If
        End If

        MyBase.Render(iCanvas, g, iChannel)

    End Sub

End Class

Public Class Control_Slice3D
    Inherits GH_Component

    ''' <summary>
    ''' True only while a double-click-triggered ExpireSolution call is in progress.
    ''' </summary>
    Friend IsRefreshing As Boolean = False


    Public Sub New()
        MyBase.New("Slice By Plane", "Slice By Plane", _
                   "3D对象切片, 在创建第一个对象之后, 后续的所有对象将按照个对象的长宽高自适应切片.", "RhinoNest", "Control_3D对象切片")
        Me.SetIconOverride(ImageResources.Slice3d)
    End Sub

    Public Overrides Sub CreateAttributes()
        Me.m_attributes = New Control_Slice3D_Attributes(Me)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid As Guid
        Get
            Return New Guid("989767DC-B1EB-441B-A182-6498C3408DB8")
        End Get
    End Property

    Protected Overrides Sub RegisterInputParams(pManager As GH_Component.GH_InputParamManager)
        pManager.Register_BRepParam("3D实体", "3D实体", "3D实体", GH_ParamAccess.list)
        pManager.Register_DoubleParam("单层高度", "单层高度", "单层高度", GH_ParamAccess.item)
        pManager.Register_PlaneParam("切片平面", "切片平面", "切片平面", GH_ParamAccess.item)
    End Sub

    Protected Overrides Sub RegisterOutputParams(pManager As GH_Component.GH_OutputParamManager)
        pManager.Register_BRepParam("3D实体", "3D实体", "3D实体")
    End Sub

    Protected Overrides Sub SolveInstance(DA As Grasshopper.Kernel.IGH_DataAccess)

        ' Without a valid license the component produces no output.
        If Not RhinoNestTools.GlobalFunction.license.IsValid Then Return

        Dim solidsList As New List(Of Brep)
        Dim slicedSolids As New List(Of Brep)
        Dim u As Double
        Dim basePlane As New Plane

        If Not DA.GetDataList(0, solidsList) Then Return
        If Not DA.GetData(1, u) Then Return
        If Not DA.GetData(2, basePlane) Then Return

        If solidsList.Count = 0 Then Return
        ' A zero or negative height is rejected here because it would make the level count in the
        ' slicing loop non-finite.
        If u <= 0 Then Return

        ' Each solid is sliced independently, and all slabs go into one flat output list.
        For Each _solid As Brep In solidsList
            sliceCubeBySize(_solid, basePlane, u, slicedSolids)
        Next

        DA.SetDataList(0, slicedSolids)
    End Sub

#Region "Slice Cube By Size"

    ''' <summary>
    ''' Finds the solid's extent along the plane normal, then cuts one contour per level at steps of
    ''' u and turns each level's curves into a slab of thickness u. The slabs are appended to
    ''' slicedSolids only after every level is done. It returns False only for a null solid.
    ''' </summary>
    Private Function sliceCubeBySize(ByVal _solid As Brep, ByVal _basePlane As Plane, ByVal u As Double, ByRef slicedSolids As List(Of Brep)) As Boolean
        Dim solid_BoundingBox As BoundingBox
        Dim solidIsSliced As New List(Of Brep)

        If _solid Is Nothing Then Return False
        ' Taking the box in plane coordinates makes Min.Z and Max.Z the solid's lowest and highest
        ' heights along the plane normal.
        solid_BoundingBox = _solid.GetBoundingBox(_basePlane)

        ' PointAt maps back to world space, giving the bottom and top of the bounding box's centre
        ' column.
        Dim minP As Point3d = _basePlane.PointAt(solid_BoundingBox.Center.X, solid_BoundingBox.Center.Y, solid_BoundingBox.Min.Z)
        Dim maxP As Point3d = _basePlane.PointAt(solid_BoundingBox.Center.X, solid_BoundingBox.Center.Y, solid_BoundingBox.Max.Z)

        Dim unix As Vector3d = _basePlane.Normal
        unix.Unitize()

        ' The start point is moved up and the end point down by twice the model tolerance, so the
        ' first and last cut planes lie strictly inside the solid rather than on its extreme
        ' faces.
        Dim toMovevec As New Vector3d(unix * Rhino.RhinoDoc.ActiveDoc.ModelAbsoluteTolerance * 2)
        Dim mTr, rTr As New Rhino.Geometry.Transform
        mTr = Rhino.Geometry.Transform.Translation(toMovevec)
        minP.Transform(mTr)
        rTr = Rhino.Geometry.Transform.Translation(-toMovevec)
        maxP.Transform(rTr)

        ' The result is the solid's height minus four times the tolerance.
        Dim sliceDistance As Double = minP.DistanceTo(maxP)

        ' For example, a height of 10, a tolerance of 0.01 and u = 3 give a distance of 9.96 and
        ' 9.96/3 = 3.32. Levels i = 0..3 are then cut at 0, 3, 6 and 9 above minP.
        For i = 0 To sliceDistance / u

            Dim slicedCubes() As Brep = Nothing
            Dim currP As Point3d = minP
            Dim tcurveP As Point3d = minP
            Dim aPlane As Plane = New Plane(_basePlane)
            Dim rcurves As Curve() = Nothing

            Dim mT1 As New Rhino.Geometry.Transform
            ' The cut plane for level i sits i*u along the normal from minP.
            mT1 = Rhino.Geometry.Transform.Translation(unix * u * i)
            Dim rT1 As New Rhino.Geometry.Transform
            rT1 = Rhino.Geometry.Transform.Translation(unix * u * (i + 1))

            currP.Transform(mT1)
            tcurveP.Transform(rT1)
            aPlane.Origin = currP
            ' aPlane keeps the base plane's axes, so the contour curves are the solid's section at
            ' this level.
            rcurves = Brep.CreateContourCurves(_solid, aPlane)

            ' The section is extruded by unix*u, so each slab starts at its cut plane and is u
            ' thick. A level whose slab fails is skipped rather than aborting the solid.
            If sliceCubeBySize(rcurves, aPlane, unix * u, slicedCubes) AndAlso slicedCubes IsNot Nothing Then

                solidIsSliced.AddRange(slicedCubes)
            End If


        Next
        slicedSolids.AddRange(solidIsSliced)
        Return True
    End Function

#End Region

#Region "Slice By Curves"
    ''' <summary>
    ''' Builds one slab from a level's section curves. A single curve is extruded directly.
    ''' Otherwise each curve is ranked by how many other curves contain it, each rank is extruded as
    ''' a group, and the groups are combined by alternating union and difference.
    ''' </summary>
    Private Function sliceCubeBySize(ByVal rcurves As Curve(), ByVal _basePlane As Plane, ByVal unix As Vector3d, ByRef slicedCubes As Brep()) As Boolean
        Dim newcurves As New List(Of Curve)
        Dim solidList As New List(Of List(Of Curve))
        Dim slicedCubesList As New List(Of Brep())
        If rcurves Is Nothing Then Return False
        If rcurves.Length = 0 Then Return False
        ' If extruding the single curve fails, execution falls through to the general path below.
        If rcurves.Length = 1 Then
            Dim solid As Brep = Nothing
            extrudeCurve(rcurves(0), unix, solid)
            If solid IsNot Nothing Then
                Dim slicedCubesL As New List(Of Brep)
                slicedCubesL.Add(solid)
                slicedCubes = slicedCubesL.ToArray
                Return True
            End If
        End If
        For Each rc As Curve In rcurves
            If rc Is Nothing = False Then
                newcurves.Add(rc)
            End If
        Next
        Dim relat As New List(Of Integer)
        ' relat(ci) counts the other curves that contain curve ci, which is its nesting depth. For
        ' a square plate with a round hole, the square gets 0 and the circle gets 1.
        For ci = 0 To rcurves.Length - 1
            Dim crv As Curve = rcurves(ci)
            Dim ggrelat As Integer = 0
            For i = 0 To rcurves.Length - 1
                If i <> ci Then
                    If Curve.PlanarClosedCurveRelationship(crv, rcurves(i), _basePlane, Rhino.RhinoDoc.ActiveDoc.ModelAbsoluteTolerance) = RegionContainment.AInsideB Then

                        ggrelat = ggrelat + 1
                    End If


                End If
            Next
            relat.Add(ggrelat)

        Next

        ' relat is built over all of rcurves, while newcurves has no null entries. A count
        ' mismatch therefore means a null curve was present, which would misalign the indexes, so
        ' the slab is abandoned.
        If relat.Count <> newcurves.Count Then
            Return False
        End If

        Dim rmax As Integer = 0
        For i = 0 To relat.Count - 1
            If relat(i) > rmax Then
                rmax = relat(i)
            End If
        Next
        ' Curves are grouped by depth, shallowest first, so solidList(s) holds the curves of depth
        ' s.
        For i = 0 To rmax

            Dim slist As New List(Of Curve)
            For kk = 0 To relat.Count - 1
                If relat(kk) = i Then
                    slist.Add(newcurves(kk))
                End If
            Next
            If slist.Count > 0 Then
                solidList.Add(slist)
            End If
        Next


        For s = 0 To rmax
            Dim slicedCubes1 As Brep() = Nothing
            ' A null result aborts the whole slab.
            extrudeCurvesandBool(solidList(s).ToArray(), unix, slicedCubes1)
            If slicedCubes1 Is Nothing Then Return False
            slicedCubesList.Add(slicedCubes1)
        Next

        'solidList里包含了用于Boolean合并的uniform solid set
        'slicedCubesList:包含了经过一个boolean合并之后生成的solid数据

        If rmax = 0 Then
            slicedCubes = slicedCubesList(rmax)
            Return True
        End If
        Dim rbrep As Brep() = Nothing
        ' Even depths are treated as material and odd depths as holes. Each even group is unioned
        ' with the result so far, and the next odd group is subtracted. With depths 0, 1 and 2
        ' (plate, hole, island in the hole), the steps are union 0, subtract 1, then union 2,
        ' giving a ring plus the island. A fixed tolerance of 0.01 is used.
        For i = 0 To slicedCubesList.Count - 1 Step 2
            If rbrep Is Nothing Then
                rbrep = slicedCubesList(i)
                rbrep = Brep.CreateBooleanUnion(rbrep, 0.01)
            Else
                Dim bu As New List(Of Brep)
                bu.AddRange(rbrep)
                bu.AddRange(slicedCubesList(i))
                rbrep = Brep.CreateBooleanUnion(bu, 0.01)
            End If
            ' A failed union or difference discards the whole slab.
            If rbrep Is Nothing Then Return False
            If slicedCubesList.Count > i + 1 Then
                rbrep = Brep.CreateBooleanDifference(rbrep, slicedCubesList(i + 1), 0.01)
                If rbrep Is Nothing Then Return False
            End If

        Next
        slicedCubes = rbrep

        Return True
    End Function

    ''' <summary>
    ''' Extrudes one curve along unix, caps its planar ends at a tolerance of 0.001, and returns a
    ''' duplicate of the capped Brep through rbrep.
    ''' </summary>
    Private Function extrudeCurve(ByVal rc As Curve, ByVal unix As Vector3d, ByRef rbrep As Brep) As Boolean
        If rc Is Nothing Then Return False
        Dim sfc As Surface = Surface.CreateExtrusion(rc, unix)
        If Not sfc Is Nothing Then
            Dim rlBrep As Brep = sfc.ToBrep
            Dim cplaHBrep As Brep = rlBrep.CapPlanarHoles(0.001)
            rbrep = cplaHBrep.DuplicateBrep
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Extrudes and caps each curve the same way as extrudeCurve, flipping inward-oriented results
    ''' so the later booleans get outward-facing solids. Curves whose extrusion fails are skipped,
    ''' and True is returned even when no Brep is produced.
    ''' </summary>
    Private Function extrudeCurvesandBool(ByVal rc As Curve(), ByVal unix As Vector3d, ByRef rbrep As Brep()) As Boolean
        If rc Is Nothing Then Return False
        Dim rbl As New List(Of Brep)
        For Each c In rc
            Dim sfc As Surface = Surface.CreateExtrusion(c, unix)
            If Not sfc Is Nothing Then
                Dim rlBrep As Brep = sfc.ToBrep
                Dim cplaHBrep As Brep = rlBrep.CapPlanarHoles(0.001)
                Dim rft As Integer = cplaHBrep.SolidOrientation
                If rft = BrepSolidOrientation.Inward Then
                    cplaHBrep.Flip()
                End If
                rbl.Add(cplaHBrep.DuplicateBrep)

            End If
        Next
        rbrep = rbl.ToArray
        Return True
    End Function

#End Region

#Region "ERROR"

    Private Function handleSliceCubeBySize(ByVal _solid As Brep, ByVal _basePlane As Plane, ByVal u As Double, ByRef slicedCurves As List(Of Curve)) As Boolean

        If _solid Is Nothing Then Return False
        If _basePlane = Nothing Then Return False
        Dim boundX As BoundingBox = _solid.GetBoundingBox(_basePlane)
        Dim minP As Point3d = New Point3d(boundX.Center.X, boundX.Center.Y, boundX.Min.Z)

        Dim unix As Vector3d = _basePlane.Normal

        Dim Completion As Boolean = unix.Unitize

        Dim interval1 As Point3d = minP
        Dim interval2 As Point3d = minP
        Dim moveTr As New Rhino.Geometry.Transform
        moveTr = Rhino.Geometry.Transform.Translation(unix * u)
        interval2.Transform(moveTr)
        Dim interval3 As Point3d = interval2
        interval3.Transform(moveTr)
        Dim crv1() As Curve = Nothing
        Dim crv2() As Curve = Nothing
        crv1 = Brep.CreateContourCurves(_solid, interval1, interval2, u + 1)
        crv2 = Brep.CreateContourCurves(_solid, interval2, interval3, u + 1)

        Dim bbx As New Transform
        bbx = Transform.PlanarProjection(_basePlane)

        '可以将crv2精确的投影到_basePlane
        Dim alllist2Boolean As New List(Of Curve)
        alllist2Boolean.AddRange(crv1)
        For Each curveToProject As Curve In crv2
            curveToProject.Transform(bbx)
            alllist2Boolean.Add(curveToProject)
        Next

        Dim exSet As New List(Of Brep)
        For Each ict As Curve In alllist2Boolean

            Dim surfaceExtrusionTemp As Surface = Surface.CreateExtrusion(ict, unix * 30)
            Dim rlBrep As Brep = surfaceExtrusionTemp.ToBrep
            Dim cplaHBrep As Brep = rlBrep.CapPlanarHoles(Rhino.RhinoDoc.ActiveDoc.ModelAbsoluteTolerance)
            exSet.Add(rlBrep)
            '也许不需要延展
        Next


    End Function

#End Region


End Class
End Namespace
