' Lets the user pick objects from the Rhino document, stores each as a list entry, and works out a
' reference plane for each entry. On load, the wizard buttons and labels get localized captions,
' _listObjects starts empty and the conduit is enabled with index -1. PickListObjects hides the
' form during selection and fills _listObjects: plain closed curves and breps become single
' entries, while groups and block instances go through their own builders. ComputeObjectListPlane
' picks a plane routine by entry type: curves use their own plane centred on the area centroid,
' and breps use their largest face. PickPlaneOrigin and the Align methods read the pla (and, for
' breps, renderMesh) those routines set, so the plane must be computed first. The Align methods
' map an entry from its plane onto world XY and shift it so it starts at a given x offset.
#Region "Imports"

Imports DevComponents.DotNetBar

Imports RMA.OpenNURBS
Imports RMA.Rhino

Imports CurveTools

#End Region

Namespace RhinoNest
Partial Public Class ListDlg
    Inherits System.Windows.Forms.Form

#Region "PageListDistinture"

    ''' <summary>
    ''' Runs on form Load. The list is recreated here, so each opening of the form starts with no
    ''' entries. _currentIndex is set to -1, which is not a valid list position, before it is passed
    ''' to the conduit, so no entry is current until one is chosen.
    ''' </summary>
    Private Sub OnWizardPageShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.WizardControl.BackButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13931))
        Me.WizardControl.NextButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13942))
        Me.WizardControl.CancelButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13953))
        Me.WizardControl.HelpButtonText = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(8593))
        Me.ListPage.NextButtonEnabled = eWizardButtonState.True

        _listObjects = New List(Of ListDlg.ListObject)
        ApplyLocalizedTexts()

        Me._conduit.Enable()
        Me._currentIndex = -1
        Me._conduit.SetIndex(Me._currentIndex)

    End Sub

    ''' <summary>
    ''' Every caption comes from the same pattern: a resource string id is looked up and then passed
    ''' through the localization helper. Id 13968 is shared with the selection prompt in
    ''' PickListObjects.
    ''' </summary>
    Private Sub ApplyLocalizedTexts()

        Me.HeaderLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13968))
        Me.SelectButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13997))
        Me.ApplyCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14012))
        Me.ObjectModeCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14039))
        Me.NoteLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14064))
        Me.CountLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14095))
        Me.SingleRadio.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13749))
        Me.PathLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14114))
        Me.EnableCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14133))
        Me.CustomAngleCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14154))
        Me.BrowseButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14175))
        Me.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14192))
        Me.ApplyToAllCheckBox.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14203))

    End Sub

    ''' <summary>
    ''' The form is hidden and the conduit's objects are cleared, then the view is redrawn, so the
    ''' old preview disappears while the user picks in the viewport.
    ''' </summary>
    Private Sub PickListObjects()

        Dim released As Boolean = ReleaseCapture()
        Me.Visible = False
        Me._conduit.setObjects(Nothing)
        RhUtil.RhinoApp().ActiveView().Redraw()

        ' A VB upper bound of 3 gives four filter slots: surfaces, polysurfaces, curves and block
        ' instances.
        Dim filters = New IRhinoGetObject.GEOMETRY_TYPE_FILTER(3) {}
        filters(0) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.surface_object
        filters(1) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.polysrf_filter
        filters(2) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object
        filters(3) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.instance_reference

        Dim getObjects = New MRhinoGetObject()
        getObjects.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13968)))
        getObjects.SetGeometryFilter(filters)
        getObjects.EnableSubObjectSelect(False)
        getObjects.EnableGroupSelect(True)
        ' Asks for at least one object; in the Rhino SDK a maximum of 0 means there is no upper
        ' limit.
        getObjects.GetObjects(1, 0)

        ' Both early exits show the form again before _listObjects is cleared, so a cancelled pick
        ' keeps the previous list.
        If (getObjects.CommandResult() <> IRhinoCommand.result.success) Then
            Me.Visible = True
            Return
        End If
        If getObjects.GetResult() <> IRhinoGet.result.[object] Then
            Me.Visible = True
            Return
        End If

        ' Holds the top-level group index of every group already turned into an entry, so a group
        ' counts once even when several of its members were picked.
        Dim cAddedGroups = New List(Of Integer)
        _listObjects.Clear()

        ' Reused as the ByRef output of every Try/Build helper. It is added to the list only when
        ' the helper returns True.
        Dim myObject As ListDlg.ListObject = Nothing

        For i As Integer = 0 To getObjects.ObjectCount() - 1
            Dim objectRef = New MRhinoObjRef(getObjects.[Object](i))

            Dim instanceObj As IRhinoInstanceObject = MRhinoInstanceObject.ConstCast(objectRef.[Object]())
            Dim isInstance = False
            Dim isGrouped = False
            If objectRef.[Object]().Attributes().GroupCount() > 0 Then isGrouped = True
            If instanceObj IsNot Nothing Then isInstance = True

            ' An object that is both grouped and an instance matches none of the branches below
            ' and is skipped.
            If Not isInstance And Not isGrouped Then

                Dim curve As IOnCurve = objectRef.Curve()
                If curve IsNot Nothing Then 'estrazione curve

                    ' An open curve leaves the loop here, so it never reaches the brep check below
                    ' either.
                    If Not curve.IsClosed() Then
                        Continue For
                    End If

                    If TrySetCurveObject(CType(objectRef.Curve(), OnCurve), objectRef.ObjectUuid(), myObject) Then
                        _listObjects.Add(myObject)
                    End If

                End If

                ' Runs for any plain object. A closed curve already added above is also checked
                ' here, and it is added again only if Brep() returns something for it.
                Dim brep As IOnBrep = objectRef.Brep() 'estrazione superfici
                If brep IsNot Nothing Then
                    If TrySetBrepObject(objectRef.Brep().BrepForm(), _
                                        objectRef.ObjectUuid(), myObject) Then _listObjects.Add(myObject)
                End If

            Else

                'aggiunta raggruppamento
                If isGrouped And Not isInstance Then
                    ' Example: three members of one group are picked. The first builds the entry
                    ' and records its top group, and the other two find that index and add
                    ' nothing. If TryBuildGroup fails, the index is not recorded, so the next
                    ' member of the group tries again.
                    Dim ca As Integer = objectRef.[Object]().Attributes().TopGroup()
                    If Not cAddedGroups.Contains(ca) Then
                        If TryBuildGroup(CType(objectRef.[Object](), MRhinoObject), myObject) Then
                            _listObjects.Add(myObject)
                            cAddedGroups.Add(ca)
                        End If
                    End If
                End If

                'aggiunta componenti
                If isInstance And Not isGrouped Then
                    If TryBuildInstance(CType(objectRef.[Object](), MRhinoObject), myObject) Then _listObjects.Add(myObject)
                End If
            End If
        Next

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Wired to BrowseButton's Click event. It classifies the objects first, then computes areas,
    ''' in that order.
    ''' </summary>
    Private Sub OnWizardFinish(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click

        ClassifyObjects()
        ComputeAreas()

    End Sub

#End Region

#Region "GET BIGGEST AREA PLANE FROM BREP"

    ''' <summary>
    ''' For a non-planar surface, the plane sits at the area centroid with the surface normal at the
    ''' closest surface point, and mesh is not assigned. For a planar surface, IsPlanar (tolerance
    ''' 0.001) fills outPlane, its origin moves to the centroid, and a mesh is built.
    ''' </summary>
    Public Function GetBiggestAreaPlaneFromSurface(ByVal justPlanar As Boolean, _
                                                   ByVal surface As OnSurface, _
                                                   ByRef outPlane As OnPlane, _
                                                   ByRef mesh As OnMesh) As Boolean

        Dim props = New OnMassProperties()

        If surface Is Nothing Then Return False

        If Not surface.IsPlanar(outPlane, 0.001) Then

            'Calcolo le proprieta' della superficie
            Dim bmpRes As Boolean = surface.AreaMassProperties(props)
            'Calcolo il punto di intersezione
            Dim pointInters = New On3dPoint(props.Centroid())
            ' The centroid of a curved surface can lie off the surface (for example, inside a
            ' half-cylinder). GetClosestPoint gives the u,v parameters of the nearest surface
            ' point, and the normal is taken there, while the plane origin stays at the centroid.
            Dim cu As Double, cv As Double
            Dim gs As Boolean = surface.GetClosestPoint(pointInters, cu, cv)

            'Setto l'origine
            outPlane.SetOrigin(pointInters)

            'Calcolo la normale
            Dim normal As On3dVector = surface.NormalAt(cu, cv)
            ' A new plane is built from origin and normal, so the axes come only from the normal.
            outPlane = New OnPlane(pointInters, normal)
            Return True

        Else 'SE E' PIANA LA SUPERFICIE

            'Calcolo le proprieta' della superficie
            Dim bmpRes As Boolean = surface.AreaMassProperties(props)

            'Calcolo il punto di intersezione
            outPlane.SetOrigin(props.Centroid())

            'Creazione mesh
            mesh = New OnMesh()
            Dim mout As OnMesh = surface.CreateMesh(Me.CreateMeshParameters(), mesh)

        End If

        Return True
    End Function

    ''' <summary>
    ''' Chooses the face with the largest area and returns its index through index. area starts at
    ''' Double.MinValue, so the first face checked wins even with zero area. Ties keep the earlier
    ''' face because the test is strictly greater: areas 4, 10, 10 give index 1.
    ''' </summary>
    Public Function GetBiggestAreaPlaneFromBrep(ByVal justPlanar As Boolean, _
                                                ByVal pBrep As IOnBrep, _
                                                ByRef index As Integer, _
                                                ByRef outPlane As OnPlane, _
                                                ByRef mesh As OnMesh) As Boolean

        Dim brepFace As IOnBrepFace = Nothing

        'Verifico se il brep ha delle facce
        Dim faces As Integer = pBrep.m_F.Count()
        'Se le superfici sono nulle esco
        If faces < 1 Or pBrep Is Nothing Then Return False

        Dim area As Double = Double.MinValue
        Dim props = New OnMassProperties()

        ' When justPlanar is True and every face is non-planar, area stays at MinValue and
        ' brepFace stays Nothing, so the check below returns False.
        For i As Integer = 0 To faces - 1
            Dim tempA As Double = 0.0
            Dim face As IOnBrepFace = pBrep.m_F(i)
            'Verifico la planarita della superficie nel caso sia richiesto
            If justPlanar Then
                If Not face.IsPlanar() Then Continue For
            End If
            'Verifico la superficie piu grande
            Dim bmpRes As Boolean = face.AreaMassProperties(props)
            tempA = props.Area()
            If tempA > area Then
                area = tempA
                brepFace = face
                index = i
            End If
        Next

        'Controllo il risultato e ritorno false
        If area = 0.0 Then
            ' A best area of exactly 0 prints a localized message to the command line and fails,
            ' because no usable face exists.
            RhUtil.RhinoApp().Print(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13871)) & StringResources2.GetString(601))
            Return False
        End If

        If brepFace Is Nothing Then Return False

        If Not brepFace.IsPlanar(outPlane, 0.001) Then

            'Calcolo le proprieta' della superficie
            Dim bmpRes As Boolean = brepFace.AreaMassProperties(props)
            'Calcolo il punto di intersezione
            Dim pointInters = New On3dPoint(props.Centroid())
            Dim cu As Double, cv As Double
            Dim gs As Boolean = brepFace.GetClosestPoint(pointInters, cu, cv)
            'Setto l'origine
            outPlane.SetOrigin(pointInters)
            'Calcolo la normale
            Dim normal As On3dVector = brepFace.NormalAt(cu, cv)
            outPlane = New OnPlane(pointInters, normal)

            'In caso di brep solido cerco di capire se flippare la normale
            If pBrep.SolidOrientation() = -1 Then
                Dim flipped As Boolean = outPlane.Flip()
            End If

        Else 'SE E' PIANA LA SUPERFICIE

            'Calcolo le proprieta' della superficie
            Dim bmpRes As Boolean = brepFace.AreaMassProperties(props)
            'Calcolo il punto di intersezione
            outPlane.SetOrigin(props.Centroid())

        End If

        'Creazione mesh
        mesh = New OnMesh()
        ' Both branches end here, so the chosen face is meshed whether or not it is planar.
        ' ComputeBrepListPlane keeps a copy of this mesh as renderMesh.
        brepFace.CreateMesh(Me.CreateMeshParameters(), mesh)
        Return True
    End Function

    ''' <summary>
    ''' Builds the parameters once and caches them in _meshParameters. Every later call returns that
    ''' same instance, so changing one of its fields affects all later meshes. The tolerance is 0.1
    ''' and curvature is not computed.
    ''' </summary>
    Private Function CreateMeshParameters() As IOnMeshParameters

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

#End Region

#Region "PageView"

    ''' <summary>
    ''' An index at or past Count returns False. For instance and group entries, exactly one of
    ''' curve or brep must be set; if both or neither are set, no case returns and the result is
    ''' False.
    ''' </summary>
    Private Function ComputeObjectListPlane(ByVal index As Integer) As Boolean

        If index >= _listObjects.Count Then
            Return False
        End If

        Dim tempObjet As ListDlg.ListObject = _listObjects.Item(index)
        tempObjet.pla = Nothing

        Select Case tempObjet.type

            Case ListObjectType.curveObject 'se l'oggetto è curva
                Return Me.ComputeCurveListPlane(_listObjects(index))

            Case ListObjectType.surfaceObject 'se l'oggetto è superficie
                Return Me.ComputeListSurface(_listObjects(index))

            Case ListObjectType.brepObject
                Return Me.ComputeBrepListPlane(_listObjects(index))

            Case ListObjectType.instanceObject

                If tempObjet.curve Is Nothing And Not tempObjet.brep Is Nothing Then
                    Return Me.ComputeBrepListPlane(_listObjects(index))
                ElseIf Not tempObjet.curve Is Nothing And tempObjet.brep Is Nothing Then
                    Return Me.ComputeCurveListPlane(_listObjects(index))
                End If

            Case ListObjectType.groupObject

                If tempObjet.curve Is Nothing And Not tempObjet.brep Is Nothing Then
                    Return Me.ComputeBrepListPlane(_listObjects(index))
                ElseIf Not tempObjet.curve Is Nothing And tempObjet.brep Is Nothing Then
                    Return Me.ComputeCurveListPlane(_listObjects(index))
                End If

        End Select

        Return False

    End Function


    ''' <summary>
    ''' Lets the user click a point constrained to the entry's plane. The plane is copied with the
    ''' clicked point as its origin, so the axes are unchanged, and the copy is written back into
    ''' the list. It returns False when there is no plane or no point was picked.
    ''' </summary>
    Private Function PickPlaneOrigin(ByVal index As Integer) As Boolean

        Dim tempObject As ListDlg.ListObject = _listObjects.Item(index)

        If tempObject.pla Is Nothing Then
            Return False
        Else
            Dim gp = New MRhinoGetPoint()
            Dim boo As Boolean = gp.Constrain(tempObject.pla)

            gp.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13908)))
            Dim gpr As IRhinoGet.result = gp.GetPoint()
            Dim p As New On3dPoint()

            If gpr = IRhinoGet.result.point Then
                p = gp.Point()
                Dim cm As New OnPlane(tempObject.pla)
                cm.SetOrigin(p)
                tempObject.pla = cm
                Me._listObjects.Item(index) = tempObject
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' ChangeBasis(World_xy, pla) re-expresses the curve in plane coordinates, so a curve lying in
    ''' pla ends up flat in world XY. Example: the tight box runs from (-2,-3,0) to (5,1,0) and
    ''' offset is 10; the translation is (10,0,0)-(-2,-3,0) = (12,3,0) and the returned width is 7.
    ''' </summary>
    Private Function AlignCurveAndMeasureWidth(ByVal offset As Double, ByRef myObject As ListDlg.ListObject) As Double

        Dim bb As OnBoundingBox
        Dim curvaOnZero As OnCurve
        Dim boxDim As Double
        Dim tempListMRhinoObject As List(Of MRhinoObject)
        Dim C1 As New OnPlane(OnPlane.World_xy)
        C1.SetOrigin(New On3dPoint(offset, 0.0, 0.0))


        Dim tempXform As New OnXform
        tempXform.ChangeBasis(OnPlane.World_xy, myObject.pla)
        ' Only a duplicate is transformed, so the document curve is left unchanged. The stored
        ' ListXform repeats the same two steps.
        curvaOnZero = myObject.curve.Duplicate()
        curvaOnZero.Transform(tempXform)
        bb = New OnBoundingBox
        Dim gotBox = curvaOnZero.GetTightBoundingBox(bb)

        Dim t1 As New OnXform()
        t1.Translation(C1.origin - bb.Min())

        ' t1 * tempXform applies the change of basis first and the translation second.
        Dim txform As OnXform = New OnXform(t1 * tempXform)

        myObject.ListXform = txform

        tempListMRhinoObject = New List(Of MRhinoObject)()

        ' mObjectes is replaced by a new array holding the same objects in the same order.
        For Each tempObject As MRhinoObject In myObject.mObjectes
            tempListMRhinoObject.Add(tempObject)
        Next

        myObject.mObjectes = tempListMRhinoObject.ToArray()

        boxDim = bb.Max().x - bb.Min().x
        Return boxDim

    End Function

    ''' <summary>
    ''' Works like the curve version, but the box and width come from the transformed renderMesh.
    ''' renderMesh must already have been set by ComputeBrepListPlane, or Duplicate is called on
    ''' Nothing.
    ''' </summary>
    Private Function AlignBrepAndMeasureWidth(ByVal offset As Double, ByRef myObject As ListDlg.ListObject) As Double

        Dim breptmp As OnBrep
        Dim bb As OnBoundingBox
        Dim boxDim As Double
        Dim tempListMRhinoObject As List(Of MRhinoObject)
        Dim C1 As New OnPlane(OnPlane.World_xy)
        C1.SetOrigin(New On3dPoint(offset, 0.0, 0.0))

        Dim tempXform As New OnXform
        tempXform.ChangeBasis(OnPlane.World_xy, myObject.pla)
        breptmp = myObject.brep.Duplicate()
        Dim tempBrep = breptmp.Transform(tempXform)

        bb = New OnBoundingBox
        Dim tempre As OnMesh = myObject.renderMesh.Duplicate()
        Dim transformed = tempre.Transform(tempXform)

        bb = tempre.BoundingBox()


        Dim t1 As New OnXform()
        t1.Translation(C1.origin - bb.Min())

        Dim txform As OnXform = New OnXform(t1 * tempXform)

        myObject.ListXform = txform

        tempListMRhinoObject = New List(Of MRhinoObject)()

        For Each tempObject As MRhinoObject In myObject.mObjectes
            tempListMRhinoObject.Add(tempObject)
        Next

        myObject.mObjectes = tempListMRhinoObject.ToArray()

        boxDim = bb.Max().x - bb.Min().x
        Return boxDim

    End Function

#End Region


#Region " PageSetup HadleButtonsClick "

    ''' <summary>
    ''' Needs a closed curve that is planar within 0.001. Either failure stores a resource message
    ''' in errorMessage and returns False.
    ''' </summary>
    Private Function ComputeCurveListPlane(ByRef myObject As ListDlg.ListObject) As Boolean

        'Step0: check if the curve is closed
        If Not myObject.curve.IsClosed() Then
            myObject.errorMessage = StringResources2.GetString(13760)
            Return False
        End If


        'Step1

        Dim compPlane As OnPlane = New OnPlane()
        If Not myObject.curve.IsPlanar(compPlane, 0.001) Then

            myObject.errorMessage = StringResources2.GetString(13807)
            Return False

        End If

        Dim props As OnMassProperties = New OnMassProperties()
        ' The area centroid is computed in the curve's own plane, and only the origin moves there.
        ' Example: a 4 by 2 rectangle with one corner at (0,0,0) gets its origin at (2,1,0), with
        ' axes unchanged.
        Dim bbmpRes As Boolean = myObject.curve.AreaMassProperties(compPlane.origin, compPlane.Normal(), props)
        compPlane.SetOrigin(props.Centroid())

        'setting the current plane
        If compPlane Is Nothing Then
            Dim bvmpRes As Boolean = RhUtil.RhinoApp().ActiveDoc().ActiveConstructionPlane(compPlane)
        End If
        myObject.pla = compPlane

        Return True

    End Function

    ''' <summary>
    ''' Passes justPlanar False, so every face can be chosen. On success it stores the plane, the
    ''' face index and a copy of the face mesh as renderMesh, which AlignBrepAndMeasureWidth reads.
    ''' </summary>
    Private Function ComputeBrepListPlane(ByRef myObject As ListDlg.ListObject) As Boolean

        Dim cboolian As Boolean
        Dim index As Integer

        If myObject.brep Is Nothing Then
            myObject.errorMessage = StringResources2.GetString(13856)
            Return False
        End If

        Dim meshOut As OnMesh = Nothing
        Dim outPlane = New OnPlane()
        cboolian = Me.GetBiggestAreaPlaneFromBrep(False, myObject.brep, index, outPlane, meshOut)

        If cboolian Then
            myObject.pla = outPlane
            myObject.indexFace = index
        Else
            Return False
        End If

        myObject.renderMesh = meshOut.Duplicate()
        Return True

    End Function


    ''' <summary>
    ''' A Nothing surface stores the resource message in errorMessage and returns False. Otherwise
    ''' the surface is meshed with the shared parameters, and the result is True.
    ''' </summary>
    Public Function ComputeListSurface(ByRef myObject As ListDlg.ListObject) As Boolean

        If myObject.surface Is Nothing Then
            myObject.errorMessage = StringResources2.GetString(13856)
            Return False
        End If

        Dim meshOut As OnMesh = New OnMesh()
        Dim tempmesh As OnMesh = myObject.surface.CreateMesh(Me.CreateMeshParameters(), meshOut)
        Return True

    End Function

#End Region


End Class
End Namespace
