' Implements the first step of a slicing wizard on a Rhino dialog. On load, a display conduit is
' enabled, every caption is filled from localized resources, Next is disabled and the shared
' created-objects list is cleared. The browse handler hides the form while the user picks one
' surface, polysurface or mesh. Breps are meshed with cached parameters, and all results are
' merged into _combinedMesh; the handler then reports the count and height and enables Next. The
' page-changing handler reacts only to user-driven page changes and regenerates the document on
' most of them.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports CurveTools

Namespace RhinoNest
Partial Public Class SliceDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shadows the inherited Form.CancelButton property with a DotNetBar button; its caption is set
    ''' in OnDialogLoad.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' Read as the meshing tolerance, but only on the first call to BuildMeshParameters.
    ''' </summary>
    Friend WithEvents MeshToleranceBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToleranceLabel As System.Windows.Forms.Label
    Friend WithEvents LayerCheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' run when dlg is activated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnDialogLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The conduit is switched on before the dialog appears, and its curve-base display flag is
        ' turned on with it.
        _conduit.Enable()
        _conduit.m_ShowCurveBase = True

        ' Each caption is a resource string passed through GetLocalizedString. The labels built by
        ' concatenation localize their two outer pieces and insert resource 9138 between them
        ' unlocalized.
        Me.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37815))
        MainWizard.BackButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13931))
        MainWizard.NextButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13942))
        MainWizard.CancelButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13953))
        MainWizard.HelpButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(8593))

        LabelEight.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37832))
        ToleranceLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(28201))
        BrowseButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13997))
        LabelFour.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37815)) & StringResources2.GetString(9138) & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(17214))
        LabelOne.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37873))
        CapWithBrepCheck.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37922))
        CheckDisplayMesh.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37947))
        CheckOptionFour.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(37988))
        ActionButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38019))
        LabelFive.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14192)) & StringResources2.GetString(9138) & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(17214))
        LabelMeshOptions.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26872))
        ModeRadioFour.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13749))
        LabelObjectCount.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26883))
        CheckOptionTwo.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26913))
        LabelNine.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38036))
        CheckOptionEleven.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38065))
        CheckOptionNine.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38088))
        CheckOptionEight.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38117))
        CheckOptionSix.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38156))
        CheckOptionSeven.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38175))
        LabelStepThree.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38196))
        CheckOptionThree.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23293))
        LayerCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38223))
        CheckOptionTen.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14012))
        CenterViewCheck.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38258))
        CancelButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38277))
        ApplyToAllCheck.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14203))

        ' Next stays disabled until a browse yields at least one usable mesh.
        FirstPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[False]

        ' Clears the shared list so objects recorded by an earlier run do not carry into this one.
        CurveGeometryHelpers.CreatedObjects.Clear()

    End Sub

    ''' <summary>
    ''' select object to slice
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnMeshObjectsSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim BoundingBoxString As String
        Dim countText As String

        ' Hidden so the user can pick in the viewports. It is shown again on a failed command,
        ' when no mesh results and at the end of a successful pick.
        Me.Visible = False

        Dim list_index As New List(Of MRhinoObjRef)
        Dim captureReleased As Boolean = ReleaseCapture()

        ' Points, curves and other geometry types cannot be picked; only surfaces, polysurfaces
        ' and meshes pass this filter.
        Dim gObjects As IRhinoGetObject.GEOMETRY_TYPE_FILTER() = {IRhinoGetObject.GEOMETRY_TYPE_FILTER.surface_object, _
                                                                  IRhinoGetObject.GEOMETRY_TYPE_FILTER.polysrf_filter, _
                                                                  IRhinoGetObject.GEOMETRY_TYPE_FILTER.mesh_object}

        Dim getObjects1 As New MRhinoGetObject
        getObjects1.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("Please_select_a_mesh_or_a_surface_object_to_slice"))
        getObjects1.SetGeometryFilter(gObjects)
        ' Minimum and maximum are both 1, so exactly one object is requested.
        getObjects1.GetObjects(1, 1)

        ' On cancel or any other non-success result, the dialog reappears, and the previous
        ' combined mesh and Next state are left as they were.
        If getObjects1.CommandResult() <> IRhinoCommand.result.success Then
            Me.Visible = True
            Return
        End If

        If getObjects1.GetResult() <> IRhinoGet.result.[object] Then
            Return
        End If

        Dim meshList As New List(Of IOnMesh)

        Dim mesh As MRhinoObjRef
        Dim mesh_obj As OnMesh
        Dim brep_obj As IOnBrep

        Dim Sliced_mesh() As OnMesh
        Dim dupeMesh As OnMesh

        list_index.Clear()
        For i As Integer = 0 To getObjects1.ObjectCount() - 1

            mesh = New MRhinoObjRef(getObjects1.Object(0))
            ' Overwritten on each pass, so ObjectId holds the uuid of the last object processed.
            ObjectId = mesh.ObjectUuid()
            If mesh.[Object]().ObjectType() = IOn.object_type.mesh_object Then
                mesh_obj = New OnMesh(mesh.Mesh())

                If Not (mesh_obj Is Nothing) Then
                    meshList.Add(mesh_obj)
                End If
            Else

                ' Non-mesh picks are handled as breps; if no brep is available, the object is
                ' skipped.
                brep_obj = mesh.Brep()
                If brep_obj Is Nothing Then
                    Continue For
                End If

                Sliced_mesh = Nothing
                dupeMesh = New OnMesh
                ' CreateMesh can return several meshes. All of them are appended into dupeMesh, so
                ' a polysurface always contributes a single entry to meshList.
                Dim bVal As Integer = brep_obj.CreateMesh(BuildMeshParameters(), Sliced_mesh)

                If Not Sliced_mesh Is Nothing AndAlso Sliced_mesh.Length > 0 Then
                    For Each tmpMesh As OnMesh In Sliced_mesh
                        dupeMesh.Append(tmpMesh)
                    Next
                End If

                ' A merged mesh that fails validation, for example when meshing produced nothing,
                ' is dropped and not added.
                If dupeMesh.IsValid() Then
                    meshList.Add(dupeMesh)
                End If
            End If
        Next

        ' If nothing usable was picked, the dialog returns without touching _combinedMesh, so the
        ' earlier pick and its labels stay in effect.
        If meshList.Count < 1 Then
            Me.Visible = True
            Return
        End If

        ' Each successful browse starts a new combined mesh, so repeated picks replace the earlier
        ' result instead of adding to it.
        _combinedMesh = New OnMesh

        For Each partMesh As OnMesh In meshList
            _combinedMesh.Append(partMesh)
        Next

        ' The count is the number of entries in meshList, so a single picked mesh or brep shows 1.
        countText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14245)) & ": " & meshList.Count.ToString()

        LabelMeshCount.Text = countText

        '************************************************************************
        'Measure distance from the point of the object to the next point
        '************************************************************************

        Dim boundingbox As New OnBoundingBox
        ' Taken over the merged mesh, so the box spans every appended part.
        boundingbox = _combinedMesh.BoundingBox()

        ' The two points differ only in z, so the distance equals max.z minus min.z, the height of
        ' the box.
        Dim ptMin As New On3dPoint(boundingbox.m_min.x, boundingbox.m_min.y, boundingbox.m_min.z)

        Dim ptAxisX As New On3dPoint(boundingbox.m_min.x, boundingbox.m_min.y, boundingbox.m_max.z)

        Dim distance1 As Double = ptMin.DistanceTo(ptAxisX)

        ' The height is formatted to at most two decimals; for example, a box from z = 2 to z =
        ' 12.456 gives 10.456, shown as "10.46".
        BoundingBoxString = CurveGeometryHelpers.GetLocalizedString("The_dimensions_of_the_largest_part_are") & String.Format("{0:#.##}", System.Math.Abs(distance1))

        LabelMeshSize.Text = BoundingBoxString

        If meshList.Count > 0 Then
            ' The combined mesh now exists, so the user may move to the next step.
            FirstPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[True]
        End If

        'deselect all objects
        Dim nToUnSelect As Integer
        ' Clears the selection left by the pick; the returned count is not used.
        nToUnSelect = RhUtil.RhinoApp().ActiveDoc().UnselectAll()

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' ensure that user has sliced an object
    ''' before proceeding to step 2
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnWizardBeforePageChange(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.WizardCancelPageChangeEventArgs) Handles MainWizard.WizardPageChanging
        ' Only button-driven changes are handled here; page changes made from code skip this
        ' block, including the regen.
        If e.PageChangeSource <> DevComponents.DotNetBar.eWizardPageChangeSource.Code Then
            If e.OldPage Is FirstPage Then
                'check to see if a slice has been made before proceeding to step 2
                ConfirmPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[False]
                Return
            ElseIf e.OldPage Is MeshPage Then
                ' Leaving MeshPage calls UpdateTextTags with -1 before the regen below.
                UpdateTextTags(-1)
            End If
            'regen doc to avoid shift in coordinates
            RhUtil.RhinoApp().ActiveDoc().Regen()
        End If
    End Sub

    ''' <summary>
    ''' Creates the parameters lazily and caches them in _meshParameters. Custom settings are on,
    ''' while curvature, jagged seams, refinement and simple planes are off. Because the cached
    ''' object is reused, later edits to MeshToleranceBox have no effect while the field stays set.
    ''' </summary>
    Private Function BuildMeshParameters() As IOnMeshParameters
        If _meshParameters IsNot Nothing Then Return _meshParameters

        _meshParameters = New OnMeshParameters()
        _meshParameters.m_bComputeCurvature = False
        _meshParameters.m_bCustomSettings = True

        _meshParameters.m_bJaggedSeams = False
        _meshParameters.m_bRefine = False

        _meshParameters.m_bSimplePlanes = False

        ' The NumericUpDown holds a Decimal, which is converted to the Double the mesh parameters
        ' expect.
        _meshParameters.m_tolerance = Convert.ToDouble(MeshToleranceBox.Value)

        Return _meshParameters
    End Function
End Class
End Namespace
