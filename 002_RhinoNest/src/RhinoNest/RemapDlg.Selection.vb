' Dialog code that turns selected curves, surfaces, groups and block instances into a list of
' remap entries, and steps through that list one entry at a time. SelectObjects fills
' _remapObjects, and _currentIndex marks the current entry; -1 means there is none. The display
' conduit gets the same index so it can draw that entry. The Arrange functions give each entry a
' transform that lays its plane flat on world XY, starting at a given x, and return its width.
' GetBiggestAreaPlaneFromBrep and PickPlaneOrigin supply or adjust the plane that this transform
' uses.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Partial Public Class RemapDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans every face, or only the planar ones when justPlanar is set, and keeps the face with
    ''' the largest area. index is written only when a face beats the current maximum, so the
    ''' caller's value stays as it was when no face qualifies. For a planar face, outPlane is the
    ''' face's own plane moved to the face centroid. For a curved face, the plane sits at the point
    ''' on the face closest to the centroid and is normal to the face there. mesh is a fresh mesh of
    ''' the winning face.
    ''' </summary>
    Public Function GetBiggestAreaPlaneFromBrep(justPlanar As Boolean, pBrep As IOnBrep, ByRef index As Integer, ByRef outPlane As OnPlane, ByRef mesh As OnMesh) As Boolean
        Dim lFaces As New List(Of OnCurve)()
        Dim lCurves As New List(Of IOnCurve)()
        Dim bestFace As IOnBrepFace = Nothing
        Dim nFaces As Integer = If(pBrep Is Nothing, 0, pBrep.m_F.Count())

        ' A missing brep or a brep with no faces gives False, and the ByRef outputs are left
        ' untouched.
        If nFaces < 1 Or pBrep Is Nothing Then
            Return False
        End If

        ' MinValue lets the first face with any area win. If justPlanar skips every face, the
        ' value stays MinValue and bestFace stays Nothing.
        Dim maxA As Double = Double.MinValue
        Dim amp As New OnMassProperties()
        Dim u As Double, v As Double
        ' find the plane that has largest area
        For f As Integer = 0 To nFaces - 1
            Dim area As Double = 0.0

            Dim face As IOnBrepFace = pBrep.m_F(f)
            If justPlanar Then
                If face.IsPlanar() Then
                Else
                    'if only using planar faces
                    Continue For
                End If
            End If

            Dim recursive As Boolean = face.AreaMassProperties(amp)
            area = amp.Area()
            If area > maxA Then
                maxA = area
                bestFace = face
                index = f
            End If
        Next

        ' The largest area found is exactly zero, so the best face is degenerate; a localized
        ' message is printed and no plane is returned.
        If maxA = 0.0 Then
            RhUtil.RhinoApp().Print(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13871)) & StringResources2.GetString(601))
            Return False
        End If
        If bestFace Is Nothing Then
            Return False
        End If

        ' IsPlanar fills outPlane for a planar face within 0.001 tolerance. A non-planar face
        ' needs a plane built from its centroid and surface normal.
        If Not bestFace.IsPlanar(outPlane, 0.001) Then
            Dim recursive As Boolean = bestFace.AreaMassProperties(amp)
            Dim pt As New On3dPoint(amp.Centroid())
            Dim bClosestPoint As Boolean = bestFace.GetClosestPoint(pt, u, v)
            outPlane.SetOrigin(pt)
            Dim normalVector As On3dVector = Nothing
            normalVector = bestFace.NormalAt(u, v)

            outPlane = New OnPlane(pt, normalVector)

            ' When SolidOrientation reports -1, the plane is flipped so its normal is reversed
            ' relative to the face normal.
            If pBrep.SolidOrientation() = -1 Then
                Dim bFlip As Boolean = outPlane.Flip()
            End If
        Else
            Dim recursive As Boolean = bestFace.AreaMassProperties(amp)
            outPlane.SetOrigin(amp.Centroid())
        End If

        'new construct mesh
        mesh = New OnMesh
        ' Meshes the face using the shared cached parameters from GetMeshParameters.
        Dim bMesher As Boolean = bestFace.CreateMesh(GetMeshParameters(), mesh) IsNot Nothing
        Return True
    End Function

    ''' <summary>
    ''' Asks the user for a point on the entry's plane and keeps the plane's axes while moving its
    ''' origin there. It returns False without change when the entry has no plane or no point is
    ''' picked.
    ''' </summary>
    Private Function PickPlaneOrigin(c As Integer) As Boolean
        Dim ro As remapObject = _remapObjects(c)
        If ro.Plane Is Nothing Then
            Return False
        End If
        Dim gp As New MRhinoGetPoint()
        Dim b As Boolean = gp.Constrain(ro.Plane)
        gp.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13908)))
        Dim res As IRhinoGet.result = gp.GetPoint()
        Dim pt As New On3dPoint()
        If res = IRhinoGet.result.point Then
            pt = gp.Point()
            ' A copy with the new origin is stored back into both the entry and the list, so the
            ' list holds the updated plane.
            Dim p As New OnPlane(ro.Plane)
            p.SetOrigin(pt)
            ro.Plane = p
            _remapObjects(c) = ro
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds the entry's remapXform: a change of basis between world XY and ro.Plane, followed by
    ''' a translation. The translation puts the minimum corner of the transformed curve's tight
    ''' bounding box at (lx, 0, 0). Example: lx = 50 and a transformed box from (3,-2,0) to (23,5,0)
    ''' give a translation of (47,2,0) and a return value of 20. The stored curve is not changed;
    ''' only a duplicate is transformed to measure it.
    ''' </summary>
    Private Function ArrangeCurveObject(lx As Double, ByRef ro As remapObject) As Double
        Dim plOld As New OnPlane(OnPlane.World_xy)
        plOld.SetOrigin(New On3dPoint(lx, 0, 0))
        Dim xform As New OnXform()
        Dim b As Boolean = xform.ChangeBasis(OnPlane.World_xy, ro.Plane)
        Dim crv As OnCurve = ro.curve.Duplicate()
        Dim bTrans As Boolean = crv.Transform(xform)
        Dim bbox As New OnBoundingBox()
        Dim bExtry As Boolean = crv.GetTightBoundingBox(bbox)

        Dim remapTo2020xform As New OnXform()
        remapTo2020xform.Translation(plOld.origin - bbox.Min())
        ' In OpenNURBS, the product applies xform first and then the translation.
        Dim remapxform As New OnXform(remapTo2020xform * xform)
        ro.remapXform = remapxform

        'refresh 
        Dim newObjects As New List(Of MRhinoObject)()
        ' Replaces mObjectes with a new array holding the same objects in the same order.
        For Each obj As MRhinoObject In ro.mObjectes
            newObjects.Add(obj)
        Next
        ro.mObjectes = newObjects.ToArray()

        ' return vector .x
        Dim xlength As Double = bbox.Max().x - bbox.Min().x
        Return xlength
    End Function

    ''' <summary>
    ''' Same layout as ArrangeCurveObject, but the box comes from the transformed duplicate of the
    ''' render mesh, not from the brep. The width and the placement therefore follow the mesh
    ''' vertices. The brep duplicate is transformed, but nothing reads it afterwards.
    ''' </summary>
    Private Function ArrangeBrepObject(lx As Double, ByRef ro As remapObject) As Double
        Dim plOld As New OnPlane(OnPlane.World_xy)
        plOld.SetOrigin(New On3dPoint(lx, 0, 0))
        Dim xform As New OnXform()
        Dim bChange As Boolean = xform.ChangeBasis(OnPlane.World_xy, ro.Plane)
        Dim brep As OnBrep = ro.brep.Duplicate()
        Dim bTrans As Boolean = brep.Transform(xform)
        Dim bbox As New OnBoundingBox()

        Dim copyMeshes As OnMesh = ro.renderMesh.Duplicate()

        Dim o As Boolean = copyMeshes.Transform(xform)
        bbox = copyMeshes.BoundingBox()

        ' bounding box
        Dim remapTo2020xform As New OnXform()
        remapTo2020xform.Translation(plOld.origin - bbox.Min())
        Dim remapxform As New OnXform(remapTo2020xform * xform)
        ro.remapXform = remapxform

        'refresh 
        Dim newObjects As New List(Of MRhinoObject)()
        For Each obj As MRhinoObject In ro.mObjectes
            newObjects.Add(obj)
        Next
        ro.mObjectes = newObjects.ToArray()

        ' return vector .x
        Dim xlength As Double = bbox.Max().x - bbox.Min().x
        Return xlength
    End Function

    ''' <summary>
    ''' Builds the mesh settings on the first call and caches them in _meshParameters. Every later
    ''' call returns that same instance, so a change to it affects all later meshing. Settings:
    ''' custom mode, tolerance 0.1, no refinement, no curvature, no jagged seams, no simple planes.
    ''' </summary>
    Private Function GetMeshParameters() As IOnMeshParameters
        If _meshParameters IsNot Nothing Then
            Return _meshParameters
        End If
        _meshParameters = New OnMeshParameters()
        _meshParameters.m_bComputeCurvature = False
        _meshParameters.m_bCustomSettings = True
        _meshParameters.m_bJaggedSeams = False
        _meshParameters.m_bRefine = False
        _meshParameters.m_bSimplePlanes = False
        _meshParameters.m_tolerance = 0.1
        Return _meshParameters
    End Function

    ''' <summary>
    ''' Runs when the form loads. It sets localized wizard texts, starts with an empty entry list,
    ''' and enables the conduit with index -1, so no entry is current yet.
    ''' </summary>
    Private Sub OnWizardEnter(sender As Object, e As System.EventArgs) Handles MyBase.Load
        RemapWizard.BackButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13931))
        RemapWizard.NextButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13942))
        RemapWizard.CancelButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13953))
        RemapWizard.HelpButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(8593))
        FirstPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[True]
        _remapObjects = New List(Of remapObject)()
        InitializeLabels()

        _conduit.Enable()
        _currentIndex = -1
        _conduit.SetIndex(_currentIndex)
    End Sub

    Private Sub InitializeLabels()
        StatusLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(35529))
        DescriptionLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(35562))
        BrowseButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13997))
        EnableRemapCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14012))
        AutoApplyCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14039))
        CurveLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14064))
        BrepLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14095))
        CurvesRadio.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13749))
        DescriptionLabel2.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14114))
        GroupCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14133))
        AutoAdvanceCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14154))
        ApplyButton2.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14175))
    End Sub

    ''' <summary>
    ''' Hides the dialog while the user picks at least one surface, polysurface, curve or block
    ''' instance. Whole groups can be picked at once. A cancel or a non-object result shows the
    ''' dialog again and keeps the previous list; the list is cleared only after a successful pick.
    ''' </summary>
    Private Sub SelectObjects()
        Dim _handle As Boolean = ReleaseCapture()
        Visible = False
        ' Clears the conduit's objects so the old preview is gone from the redrawn view while
        ' picking.
        _conduit.setObjects(Nothing)
        ' Refresh Conduit
        RhUtil.RhinoApp().ActiveView().Redraw()
        Dim f As IRhinoGetObject.GEOMETRY_TYPE_FILTER() = {IRhinoGetObject.GEOMETRY_TYPE_FILTER.surface_object, _
        IRhinoGetObject.GEOMETRY_TYPE_FILTER.polysrf_filter, _
        IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object, _
        IRhinoGetObject.GEOMETRY_TYPE_FILTER.instance_reference}
        Dim getR As New MRhinoGetObject()
        getR.SetCommandPrompt(StringResources2.GetString(35603))
        getR.SetGeometryFilter(f)
        getR.EnableSubObjectSelect(False)
        getR.EnableGroupSelect(True)
        Dim g1 As IRhinoGet.result = getR.GetObjects(1, 0)
        If getR.CommandResult() <> IRhinoCommand.result.success Then
            Visible = True
            ' show
            Return
        End If
        If getR.GetResult() <> IRhinoGet.result.[object] Then
            Visible = True
            Return
        End If
        Dim groupNums As New List(Of Integer)()
        ' ro is reused for every pick. Each Set/TryGet helper fills it by reference, and it is
        ' added only when the helper succeeds.
        Dim ro As remapObject = Nothing
        _remapObjects.Clear()
        For i As Integer = 0 To getR.ObjectCount() - 1
            Dim objRef As New MRhinoObjRef(getR.[Object](i))
            Dim instanceRef As IRhinoInstanceObject = MRhinoInstanceObject.ConstCast(objRef.[Object]())
            Dim isInstnace As Boolean = False
            Dim isInGroup As Boolean = False
            If objRef.[Object]().Attributes().GroupCount() > 0 Then
                isInGroup = True
            End If
            If instanceRef IsNot Nothing Then
                isInstnace = True
            End If
            ' A plain object is tried as a curve and then as a brep, and each success adds its own
            ' entry.
            If Not isInstnace And Not isInGroup Then
                Dim curveObj As IOnCurve = objRef.Curve()
                If curveObj IsNot Nothing Then
                    If SetCurveObject(DirectCast(objRef.Curve(), OnCurve), objRef.ObjectUuid(), ro) Then
                        _remapObjects.Add(ro)
                    End If
                End If
                Dim brepObj As IOnBrep = objRef.Brep()
                If brepObj IsNot Nothing Then
                    If SetBrepObject(objRef.Brep().BrepForm(), objRef.ObjectUuid(), ro) Then
                        _remapObjects.Add(ro)
                    End If
                End If

            Else
                ' For grouped objects, only the first member of each top group that yields an
                ' entry adds one. The group number is recorded only on success, so a later member
                ' of a failed group can still try.
                If isInGroup And Not isInstnace Then
                    Dim groupNum As Integer = objRef.[Object]().Attributes().TopGroup()
                    If Not groupNums.Contains(groupNum) Then
                        If TryGetGroupObject(DirectCast(objRef.[Object](), MRhinoObject), ro) Then
                            _remapObjects.Add(ro)
                            groupNums.Add(groupNum)
                        End If
                    End If
                End If
                ' An object that is both grouped and an instance matches neither branch and is
                ' skipped.
                If isInstnace And Not isInGroup Then
                    ' instance
                    If TryGetInstanceObject(DirectCast(objRef.[Object](), MRhinoObject), ro) Then
                        _remapObjects.Add(ro)
                    End If
                End If
            End If
        Next
        ' show dlg;
        Visible = True
    End Sub

    Private Sub OnSelectButtonClick(sender As Object, e As System.EventArgs) Handles SelectButton.Click
        UpdateObjectCounts()
    End Sub

    Private Sub OnEnableRemapChanged(sender As Object, e As System.EventArgs) Handles EnableRemapCheckBox.CheckedChanged
        OptionsPanel.Visible = EnableRemapCheckBox.Checked
        If EnableRemapCheckBox.Checked Then
            ' Turning stepping on starts at the first part but keeps a position that is already
            ' set and still within the list. With no parts, no part is current.
            If _currentIndex < 0 OrElse _currentIndex >= _remapObjects.Count Then
                _currentIndex = If(_remapObjects.Count > 0, 0, -1)
            End If
            _conduit.SetIndex(_currentIndex)
            UpdateProgressDisplay()
            RhUtil.RhinoApp().ActiveView().Redraw()
        Else
            ' Turning stepping off clears the current entry and clears auto apply (below), so auto
            ' apply cannot stay on without stepping.
            _currentIndex = -1
            _conduit.SetIndex(_currentIndex)
            UpdateProgressDisplay()
            RhUtil.RhinoApp().ActiveView().Redraw()
        End If

        ' reset auto apply
        If Not EnableRemapCheckBox.Checked Then
            AutoApplyCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the position as current index + 1 out of the count, so index -1 shows position 0. The
    ''' faces button is visible only when the current entry has a brep with at least one face. With
    ''' no current entry the method returns early and the button keeps its previous state.
    ''' </summary>
    Private Sub UpdateProgressDisplay()
        Dim strP0 As String = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14222))
        CountLabel.Text = String.Format(strP0, _currentIndex + 1, _remapObjects.Count)
        If _currentIndex = -1 Then
            Return
        End If
        Dim brep As OnBrep = _remapObjects(_currentIndex).brep
        If brep Is Nothing Then
            FacesButton.Visible = False
            Return
        End If
        If brep.m_F.Count() > 0 Then
            FacesButton.Visible = True
        Else
            FacesButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Hides every document object behind every entry, skipping null slots. The result of each hide
    ''' call is ignored.
    ''' </summary>
    Private Sub HideRemapObjects()
        For Each ro As remapObject In _remapObjects
            For Each obj As MRhinoObject In ro.mObjectes
                If obj Is Nothing Then
                    Continue For
                End If
                Dim objRef = New MRhinoObjRef(obj)
                Dim res As Boolean = RhUtil.RhinoApp().ActiveDoc().HideObject(objRef)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Opposite of HideRemapObjects: shows every document object behind every entry, skipping null
    ''' slots.
    ''' </summary>
    Private Sub ShowRemapObjects()
        For Each ro As remapObject In _remapObjects
            For Each obj As MRhinoObject In ro.mObjectes
                If obj Is Nothing Then
                    Continue For
                End If

                Dim objRef = New MRhinoObjRef(obj)
                Dim res As Boolean = RhUtil.RhinoApp().ActiveDoc().ShowObject(objRef)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Shows the objects of entry c. When b is set, all entries are hidden first, so only entry c
    ''' stays visible. A c at or past the count shows nothing.
    ''' </summary>
    Private Sub ShowRemapObject(c As Integer, b As Boolean)
        If b Then
            HideRemapObjects()
        End If
        If c < _remapObjects.Count Then
            Dim ro As remapObject = _remapObjects(c)
            For Each obj As MRhinoObject In ro.mObjectes
                If obj Is Nothing Then
                    Continue For
                End If
                Dim objRef = New MRhinoObjRef(obj)
                Dim res As Boolean = RhUtil.RhinoApp().ActiveDoc().ShowObject(objRef)
            Next
        End If
    End Sub
End Class
End Namespace
