' Finds a reference plane for each object the dialog remaps, as part of the RemapDlg form. Groups
' and block instances are reduced to one planar feature: either their largest brep face or their
' largest closed planar curve. The Set*Object helpers package that feature into a remapObject.
' ComputeRemapItem later dispatches on the stored type to the curve, brep or surface routine.
' Those routines write Plane, indexFace, renderMesh or errorMessage back into the matching
' _remapObjects entry.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Partial Public Class RemapDlg
    Inherits System.Windows.Forms.Form

#Region "Compute plane from curves or breps"

    ''' <summary>
    ''' Builds a groupObject remap from obj1's top group. It gathers the members' curves and breps,
    ''' keeps only closed planar curves, and picks whichever of the largest brep face and the
    ''' largest curve area is bigger. It returns False when obj1 is ungrouped, the group is empty,
    ''' or neither candidate can be packaged.
    ''' </summary>
    Private Function TryGetGroupObject(ByVal obj1 As MRhinoObject, ByRef outRemp As remapObject) As Boolean

        Dim rg As IRhinoGroup
        Dim objc As MRhinoObject()
        Dim curves() As OnCurve

        ' A negative TopGroup index means obj1 belongs to no group.
        Dim iGroup As Integer = obj1.Attributes.TopGroup
        If iGroup < 0 Then Return False
        rg = RhUtil.RhinoApp.ActiveDoc.m_group_table(iGroup)
        objc = Nothing
        ' Members fills objc by reference, so it is reset to Nothing first so that an empty result
        ' can be detected.
        rg.Members(objc)
        If objc Is Nothing Then Return False
        If objc.Length <= 0 Then Return False

        Dim m_objects As List(Of OnCurve) = New List(Of OnCurve)()
        Dim m_breps As List(Of OnBrep) = New List(Of OnBrep)()
        ' Only curve and brep members are collected. Any other geometry type in the group is
        ' ignored when choosing the plane.
        For Each mObj As MRhinoObject In objc
            Dim rObj As MRhinoObjRef = New MRhinoObjRef(mObj)

            If mObj.Geometry.ObjectType = IOn.object_type.curve_object Then
                Dim curve As OnCurve = rObj.Curve()
                If Not curve Is Nothing Then
                    m_objects.Add(curve.Duplicate)
                End If
            End If

            If mObj.Geometry.ObjectType = IOn.object_type.brep_object Then
                Dim brep As OnBrep = rObj.Brep()
                If Not brep Is Nothing Then
                    Dim duplicatebrep As OnBrep = brep.Duplicate
                    m_breps.Add(duplicatebrep)
                End If
            End If
        Next

        ' Merging joins curves that meet end to end, so an outline drawn in segments can become
        ' one closed curve. If merging fails, the unmerged curves go through the same
        ' closed-and-planar filter.
        If m_objects.Count > 0 Then
            If RhUtil.RhinoMergeCurves(m_objects.ToArray, curves) Then
                m_objects.Clear()
                For Each c As OnCurve In curves
                    If c.IsClosed And c.IsPlanar Then
                        m_objects.Add(c.Duplicate)
                    End If
                Next

            Else
                curves = m_objects.ToArray()
                m_objects.Clear()
                For Each c As OnCurve In curves
                    If c.IsClosed And c.IsPlanar Then
                        m_objects.Add(c.Duplicate)
                    End If
                Next
            End If
        End If


        Dim a1 As Double
        Dim bigBrep As Integer
        Dim bigCurve As Integer

        a1 = GetLargestBrepFaceArea(m_breps.ToArray, bigBrep)
        Dim a2 As Double
        a2 = GetLargestClosedPlanarArea(m_objects.ToArray, bigCurve)


        a1 = Math.Abs(a1)
        a2 = Math.Abs(a2)

        ' Areas are compared as absolute values. For example, a largest face of 12 against a curve
        ' area of 20 takes the curve branch, and a tie also goes to the curve. When neither branch
        ' returns, the function ends with the default False.
        If a1 > a2 Then
            Dim mRem As remapObject
            ' The helper looks up obj1 by its id and stores it alone, so mObjectes is then
            ' replaced by the full group member list.
            If SetBrepObject(m_breps(bigBrep), obj1.Attributes.m_uuid, mRem) Then
                outRemp = mRem
                outRemp.type = remapObjectType.groupObject
                outRemp.mObjectes = objc
                Return True
            End If


        ElseIf m_objects.Count > 0 Then
            Dim mRem As remapObject
            If SetCurveObject(m_objects(bigCurve), obj1.Attributes.m_uuid, mRem) Then
                outRemp = mRem
                outRemp.type = remapObjectType.groupObject
                outRemp.mObjectes = objc
                Return True
            End If

        End If
    End Function

    ''' <summary>
    ''' Builds an instanceObject remap from a block instance by exploding it. It picks the largest
    ''' brep face or the largest closed planar curve in the same way as the group case. It returns
    ''' False when obj1 is not an instance object.
    ''' </summary>
    Private Function TryGetInstanceObject(ByVal obj1 As MRhinoObject, ByRef outRemp As remapObject) As Boolean

        Dim instObj As IRhinoInstanceObject = MRhinoInstanceObject.ConstCast(obj1)
        If instObj Is Nothing Then Return False

        Dim matrix As IOnXform = instObj.InstanceXform()
        Dim myXform As IOnXform = matrix

        Dim curves() As OnCurve
        Dim origin As On3dPoint 'origin of local CS translatet to global CS

        origin = New On3dPoint(OnUtil.On_origin)
        origin.Transform(instObj.InstanceXform)

        'explode
        Dim pieceCurves As ArrayMRhinoInstanceObjectPiece
        Dim count As Integer

        pieceCurves = New ArrayMRhinoInstanceObjectPiece
        ' Explode returns the instance's pieces in pieceCurves, and each piece carries its own
        ' Rhino object.
        count = instObj.Explode(pieceCurves, True)


        Dim m_objects As List(Of OnCurve) = New List(Of OnCurve)()
        Dim m_breps As List(Of OnBrep) = New List(Of OnBrep)()
        For Each rObj As MRhinoInstanceObjectPiece In pieceCurves

            Dim mObj As IRhinoObject = rObj.m_Object
            ' Each piece's object and geometry are duplicated before the transform is applied to
            ' the copies.
            Dim newObj As MRhinoObject = mObj.DuplicateRhinoObject()

            Dim rObjRef As MRhinoObjRef = New MRhinoObjRef(newObj)

            If newObj.Geometry.ObjectType = IOn.object_type.curve_object Then
                Dim curve As OnCurve = rObjRef.Curve()
                If Not curve Is Nothing Then

                    Dim c2 As OnCurve = curve.Duplicate
                    ' The instance transformation is applied to the curve copy, which the plane is
                    ' later computed from.
                    c2.Transform(myXform)
                    m_objects.Add(c2)
                End If
            End If

            If newObj.Geometry.ObjectType = IOn.object_type.brep_object Then
                Dim brep As OnBrep = rObjRef.Brep()
                If Not brep Is Nothing Then
                    Dim duplicatebrep As OnBrep = brep.Duplicate
                    duplicatebrep.Transform(myXform)
                    m_breps.Add(duplicatebrep)
                End If
            End If
        Next

        ' Starts curves as an empty array so that it has a value before the merge fills it.
        ReDim curves(-1)

        If RhUtil.RhinoMergeCurves(m_objects.ToArray, curves) Then
            m_objects.Clear()
            For Each c As OnCurve In curves
                If c.IsClosed And c.IsPlanar Then m_objects.Add(c.Duplicate)
            Next

        Else
            curves = m_objects.ToArray()
            m_objects.Clear()
            For Each c As OnCurve In curves
                If c.IsClosed And c.IsPlanar Then m_objects.Add(c.Duplicate)
            Next
        End If

        Dim a1 As Double
        Dim bigBrep As Integer

        Dim bigCurve As Integer
        a1 = GetLargestBrepFaceArea(m_breps.ToArray, bigBrep)
        Dim a2 As Double
        a2 = GetLargestClosedPlanarArea(m_objects.ToArray, bigCurve)

        ' Unlike the group case, the raw areas are compared here, and a tie again falls to the
        ' curve branch.
        If a1 > a2 Then
            Dim mRem As remapObject
            If SetBrepObject(m_breps(bigBrep), obj1.Attributes.m_uuid, mRem) Then
                ' The remap references only the instance object itself, not its exploded pieces.
                ReDim mRem.mObjectes(0)
                mRem.mObjectes(0) = obj1
                mRem.type = remapObjectType.instanceObject
                outRemp = mRem
                Return True
            End If

        ElseIf m_objects.Count > 0 Then
            Dim mRem As remapObject
            If SetCurveObject(m_objects(bigCurve), obj1.Attributes.m_uuid, mRem) Then
                mRem.type = remapObjectType.instanceObject
                ReDim mRem.mObjectes(0)
                mRem.mObjectes(0) = obj1
                outRemp = mRem
                Return True
            End If

        End If

    End Function


    ''' <summary>
    ''' Returns the largest enclosed area among closed curves that are planar within 0.001 and sets
    ''' outIndex to that curve. For areas 3, 8 and 5 it returns 8 with outIndex 1. Null or empty
    ''' input returns 0; if no curve qualifies, the result stays Double.MinValue and outIndex is
    ''' unchanged.
    ''' </summary>
    Private Function GetLargestClosedPlanarArea(ByVal curves As OnCurve(), ByRef outIndex As Integer) As Double

        GetLargestClosedPlanarArea = Double.MinValue
        If curves Is Nothing Then Return 0
        If curves.Length = 0 Then Return 0

        For i As Integer = 0 To curves.Length - 1
            Dim c As OnCurve = curves(i)
            If Not c Is Nothing Then
                If c.IsClosed Then
                    Dim pla As New OnPlane
                    If c.IsPlanar(pla, 0.001) Then
                        Dim mp As New OnMassProperties
                        ' Area is measured on the curve's own plane, using that plane's origin and
                        ' normal.
                        c.AreaMassProperties(pla.origin, pla.Normal, mp)
                        pla.SetOrigin(mp.Centroid)

                        If mp.Area() > GetLargestClosedPlanarArea Then
                            GetLargestClosedPlanarArea = mp.Area()
                            outIndex = i
                        End If

                    End If
                End If
            End If
        Next


    End Function

    ''' <summary>
    ''' Returns the largest single face area found across all breps, with outIndex set to the brep
    ''' holding that face, not to the face. For brep 0 with faces 4 and 9 and brep 1 with a face of
    ''' 6, it returns 9 with outIndex 0. Null or empty input returns 0.
    ''' </summary>
    Private Function GetLargestBrepFaceArea(ByVal breps As OnBrep(), ByRef outIndex As Integer) As Double

        GetLargestBrepFaceArea = Double.MinValue
        If breps Is Nothing Then Return 0
        If breps.Length = 0 Then Return 0

        outIndex = -1
        For i As Integer = 0 To breps.Length - 1
            Dim b As OnBrep = breps(i)

            Dim iC As Integer = b.m_F.Count
            ' Reaching a brep with no faces ends the whole search with 0, even if earlier breps
            ' had faces.
            If iC < 1 Or b Is Nothing Then Return 0
            Dim mp As New OnMassProperties

            For j As Integer = 0 To iC - 1
                Dim dArea As Double = 0
                Dim fa As IOnBrepFace = b.m_F(j)
                fa.AreaMassProperties(mp)
                dArea = mp.Area

                If dArea > GetLargestBrepFaceArea Then
                    GetLargestBrepFaceArea = dArea
                    outIndex = i
                End If
            Next
        Next


    End Function

    ''' <summary>
    ''' Fills outRemap with a duplicate of the brep and the document object found by OGUID, and
    ''' resets indexFace to 0. The type and geometry are written before the lookup, so a False
    ''' return can still leave them set.
    ''' </summary>
    Private Function SetBrepObject(ByVal brp As OnBrep, ByVal OGUID As Guid, ByRef outRemap As remapObject) As Boolean

        If brp Is Nothing Then Return False

        outRemap.type = remapObjectType.brepObject
        outRemap.brep = brp.Duplicate


        Dim obj As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(OGUID)
        If obj Is Nothing Then Return False
        ReDim outRemap.mObjectes(0)
        outRemap.mObjectes(0) = obj

        outRemap.indexFace = 0

        Return True
    End Function

    ''' <summary>
    ''' Does the same as SetBrepObject for a surface, storing a duplicate in the surface field.
    ''' </summary>
    Private Function SetSurfaceObject(ByVal srf As OnSurface, ByVal OGUID As Guid, ByRef outRemap As remapObject) As Boolean

        If srf Is Nothing Then Return False

        outRemap.type = remapObjectType.surfaceObject
        outRemap.surface = srf.DuplicateSurface


        Dim obj As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(OGUID)
        If obj Is Nothing Then Return False
        ReDim outRemap.mObjectes(0)
        outRemap.mObjectes(0) = obj

        outRemap.indexFace = 0

        Return True
    End Function

    ''' <summary>
    ''' Does the same as SetBrepObject for a curve, storing a duplicate in the curve field.
    ''' </summary>
    Private Function SetCurveObject(ByVal crv As OnCurve, ByVal OGUID As Guid, ByRef outRemap As remapObject) As Boolean

        If crv Is Nothing Then Return False


        outRemap.type = remapObjectType.curveObject
        outRemap.curve = crv.DuplicateCurve
        Dim obj As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(OGUID)
        If obj Is Nothing Then Return False
        ReDim outRemap.mObjectes(0)
        outRemap.mObjectes(0) = obj

        outRemap.indexFace = 0

        Return True
    End Function

    ''' <summary>
    ''' Requires a closed curve that is planar within 0.001, and otherwise sets errorMessage. It
    ''' keeps the orientation of the fitted plane and moves its origin to the area centroid. For
    ''' example, a rectangle from (0,0) to (10,4) gets the origin (5,2).
    ''' </summary>
    Private Function ComputeCurvePlane(ByRef remap As remapObject) As Boolean


        If Not remap.curve.IsClosed Then
            remap.errorMessage = "The curve is not closed!"
            Return False

        End If

        Dim pla As New OnPlane
        If Not remap.curve.IsPlanar(pla, 0.001) Then
            remap.errorMessage = "The curve is not planar!"
            Return False
        End If


        Dim mp As New OnMassProperties
        Dim bReturn As Boolean = remap.curve.AreaMassProperties(pla.origin, pla.Normal, mp)
        pla.SetOrigin(mp.Centroid)
        remap.Plane = pla
        Return True
    End Function

    ''' <summary>
    ''' Takes the plane, face index and mesh from GetBiggestAreaPlaneFromBrep. When that call fails,
    ''' Plane keeps the value it had on entry, and True is still returned.
    ''' </summary>
    Private Function ComputeBrepPlane(ByRef remap As remapObject) As Boolean

        If remap.brep Is Nothing Then
            remap.errorMessage = "Can't remap this object."
            Return False
        End If


        Dim pla As New OnPlane
        Dim mesh As OnMesh = Nothing
        Dim outIface As Integer
        If GetBiggestAreaPlaneFromBrep(False, remap.brep, outIface, pla, mesh) Then
            remap.Plane = pla
            remap.indexFace = outIface
        End If

        remap.renderMesh = mesh.Duplicate
        Return True

    End Function

    ''' <summary>
    ''' Fails with an error message when no surface is stored; otherwise it meshes the surface with
    ''' GetMeshParameters and returns True.
    ''' </summary>
    Public Function ComputeRemapSurface(ByRef myObject As remapObject) As Boolean

        If myObject.surface Is Nothing Then
            myObject.errorMessage = "Can't remap this object."
            Return False
        End If

        Dim outMesh As New OnMesh()
        Dim test As OnMesh = myObject.surface.CreateMesh(GetMeshParameters(), outMesh)


        Return True

    End Function



#End Region

#Region "main computing code"

    ''' <summary>
    ''' Computes the plane for one entry of _remapObjects. Plane is cleared and written back first,
    ''' so a computation that does not set it leaves no old plane behind. Types not handled below,
    ''' and group or instance entries holding both or neither of a curve and a brep, return the
    ''' default False.
    ''' </summary>
    Private Function ComputeRemapItem(ByVal index As Integer) As Boolean

        If index >= _remapObjects.Count Then Return False
        Dim curRemap As remapObject = _remapObjects(index)
        curRemap.Plane = Nothing
        _remapObjects(index) = curRemap

        Select Case curRemap.type

            Case remapObjectType.curveObject
                Return ComputeCurvePlane(_remapObjects(index))

            Case remapObjectType.surfaceObject
                Return ComputeRemapSurface(_remapObjects(index))

            Case remapObjectType.brepObject
                Return ComputeBrepPlane(_remapObjects(index))

            Case remapObjectType.instanceObject
                ' Group and instance entries are routed by which geometry field is filled: a brep
                ' alone uses the brep routine and a curve alone uses the curve routine.
                If curRemap.curve Is Nothing And Not curRemap.brep Is Nothing Then
                    Return ComputeBrepPlane(_remapObjects(index))

                ElseIf Not curRemap.curve Is Nothing And curRemap.brep Is Nothing Then
                    Return ComputeCurvePlane(_remapObjects(index))

                End If

            Case remapObjectType.groupObject
                If curRemap.curve Is Nothing And Not curRemap.brep Is Nothing Then
                    Return ComputeBrepPlane(_remapObjects(index))

                ElseIf Not curRemap.curve Is Nothing And curRemap.brep Is Nothing Then
                    Return ComputeCurvePlane(_remapObjects(index))

                End If

        End Select

    End Function


#End Region


#Region "Compute the biggest plane from a surface/brepFace"

    ''' <summary>
    ''' Returns a plane at the surface's area centroid. A surface that is planar within 0.001 keeps
    ''' its fitted orientation and is also meshed into mesh. Otherwise the normal is taken at the
    ''' closest surface point, and no mesh is made.
    ''' </summary>
    Public Function GetBiggestAreaPlaneFromSurface(ByVal justPlanar As Boolean, ByVal surface As OnSurface, ByRef outPlane As OnPlane, ByRef mesh As OnMesh) As Boolean

        Dim mp As OnMassProperties
        Dim maxArea As Double = Double.MinValue

        mp = New OnMassProperties

        If maxArea = 0 Then

            RhUtil.RhinoApp().Print(CurveGeometryHelpers.GetLocalizedString("no face found!") & vbLf)
            Return False
        End If


        If surface Is Nothing Then Return False

        ' For a curved surface, the plane passes through the centroid itself, which can lie off
        ' the surface; only the normal comes from the closest point.
        If Not surface.IsPlanar(outPlane, 0.001) Then

            surface.AreaMassProperties(mp)
            Dim origin As New On3dPoint(mp.Centroid)
            Dim coord1 As Double
            Dim coord2 As Double
            Dim bNothig As Boolean = surface.GetClosestPoint(origin, coord1, coord2)
            outPlane.SetOrigin(origin)

            Dim vector As On3dVector
            vector = surface.NormalAt(coord1, coord2)

            outPlane = New OnPlane(origin, vector)
            Return True

        End If

        ' For a planar surface, outPlane already holds the fitted plane from IsPlanar, and only
        ' its origin is moved to the centroid.
        Dim ou As Boolean
        ou = surface.AreaMassProperties(mp)
        outPlane.SetOrigin(mp.Centroid)

        ' A new mesh object is created here, so the caller's mesh reference is replaced only on
        ' this planar path.
        mesh = New OnMesh
        If Not IsNothing(surface) Then

            surface.CreateMesh(GetMeshParameters(), mesh)

        End If
        Return True

    End Function

#End Region

End Class
End Namespace
