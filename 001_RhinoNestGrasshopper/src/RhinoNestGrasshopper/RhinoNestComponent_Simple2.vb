' Nests flat parts (curves, meshes or breps) onto rectangular sheets with the RhinoNest library,
' then outputs the placed parts, the parts still left to place, one box per used sheet and label
' curves. SolveInstance reads the inputs in their registered order and checks the licence flags
' and sheet size. It turns each part into a planar outline through getContourFromCurve or
' getContourFromMesh and builds one RhinoNestObject per part, with settings taken from the part's
' user strings. After DoNest, each result is traced back to its source part by ident. The part is
' rotated and moved into place, while a duplicate list counts down each part's "copy" value to
' find parts not yet fully laid out.
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Types

Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.DocObjects

Imports System.Collections.Specialized
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports App.Resources

Imports Result = Rhino.Commands.Result

Namespace RhinoNestGrasshopper

    ''' <summary>
    ''' Grasshopper component whose whole job happens in SolveInstance; the two private helpers only
    ''' turn geometry into point outlines for it.
    ''' </summary>
    Public Class RhinoNestComponent_Simple2

        Inherits GH_Component

        ''' <summary>
        ''' Licence gate checked first in SolveInstance; this class never assigns it, so it stays
        ''' False unless other code in the assembly sets it.
        ''' </summary>
        Friend IsInitialized As Boolean = False

        Public Sub New()
            MyBase.New("B... Nesting2", "Opt-Nest", "RhinoNest mit Optingset und Trennkantenoptimierung", Strings.RhinoNestTabName, Strings.PlatinenteilGroupName)
            Me.SetIconOverride(ImageResources.RHINONEST_NEWICON)
        End Sub

        Public Overrides Sub CreateAttributes()
            ' Swaps Grasshopper's default attributes for RhinoNestComponent_Attributes2, which
            ' takes over how the component is drawn and handled on the canvas.
            m_attributes = New RhinoNestComponent_Attributes2(Me)
        End Sub

        Public Overrides ReadOnly Property ComponentGuid() As Guid
            Get
                ' Grasshopper uses this fixed id to match saved definitions to the component, so
                ' changing it stops existing files from finding it.
                Return New Guid("39576747fc57609cb96c3427c1732693")
            End Get
        End Property

        Public Overrides ReadOnly Property Exposure() As GH_Exposure
            Get
                ' Hidden components do not appear in the toolbar panels but can still be placed
                ' through search.
                Return GH_Exposure.hidden
            End Get
        End Property

        ''' <summary>
        ''' The registration order fixes the indices SolveInstance reads: 0 parts, 1 W, 2 H, 3 sheet
        ''' box, 4 spacing, 5 orientation, 6 angle, 7 criterion, 8 slope, 9 label value; reordering
        ''' here needs matching changes there.
        ''' </summary>
        Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_InputParamManager)
            pManager.Register_GeometryParam("Baugruppen", Strings.PlatinenteilParamName, "Zu verschachtelnde Baugruppen", GH_ParamAccess.list)
            pManager.Register_DoubleParam("W", "Breite", "Breite des Rohmaterials", 0)
            pManager.Register_DoubleParam("H", "Höhe", "Höhe des Rohmaterials", 0)
            pManager.Register_BoxParam("R", "Rohmaterial", "Verwendete Rohmaterial Größe (Angabe unter 'W/H' wird hierdurch überschrieben)")
            pManager.Register_IntegerParam("A", "Abstand", "Abstand der Teile (Default: 10)", 10)
            pManager.Register_IntegerParam("Rotation", "Orientierung", "Rotations-Optimierung" + vbNewLine + "Horizontal = 1; Vertikal = 2; Optimiertes Ergebniss = 0, Tetris=3", 0)
            pManager.Register_IntegerParam("Winkel", "Winkeloption", "Winkel", 0, GH_ParamAccess.item)
            ' SolveInstance reads this value into nestopt and casts it to GlobalNestingCriterion
            ' for the whole nesting run.
            pManager.Register_IntegerParam("R_multible", " Orientierungen", "Erlaubte Rotationswinkel: '0'=0° / '1'=90° / '2'=90°+180° / '3'=180° / '4'=45°-Schritte / '5'=15°-Schritte / '6'=1°Schritte / '7'=custom angle ", 7)
            pManager.Register_DoubleParam("S", "Steigung", "Steigung des Sortierkriteriums", 0.05)
            ' A value above zero turns on label curves, and the same value is passed as the
            ' decimal size argument to the GlyphCurves calls.
            pManager.Register_DoubleParam("Einbauten", "Tetris Einbauten", "Platzierung von Einbauten beim in Tetris, da kein Stapelung möglich.", 1.0)
            ' Turns off viewport preview for input 3, the sheet box, so it is not drawn on top of
            ' the nesting.
            pManager.HideParameter(3)
        End Sub

        ''' <summary>
        ''' Output indices used by SetData: 0 placed parts, 1 report text, 2 parts still to place, 3
        ''' sheet boxes, 4 label curves.
        ''' </summary>
        Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_OutputParamManager)
            pManager.Register_GeometryParam("Baugruppen", Strings.PlatinenteilParamName, "Ausgabe aller übergebenen Baugruppen, die ausgelegt wurden.")
            pManager.Register_StringParam("Bericht", "HTML-Bericht", "Ausgabe eines HTML-Berichts über das erstellte Nestlayout")
            pManager.Register_GeometryParam("Schnittline", "Schnittline", "Schnittline")
            pManager.Register_BoxParam("R", "Rohmaterial", "R")
            pManager.Register_CurveParam("KL", "KL", "Ausgabe der Kantenlinie(n) eines Teils")
        End Sub

        ''' <summary>
        ''' Progress callback handed to DoNest through callbackSafe; it ignores its argument and
        ''' returns 0 on every call.
        ''' </summary>
        Private Shared Function RhinoNestCallBack(ByVal num_obsolete As Integer) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Any missing input or failed check ends the solve early, and only some of these exits
        ''' leave a runtime message or report text behind.
        ''' </summary>
        Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)
            ' CHECK FOR RHINONEST LICENSE
            If Me.IsInitialized = False Then
                Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "ERROR: no valid license found. Please load the RhinoNest package.")
                Exit Sub
            End If

            ' This exit shows a modal message box instead of a runtime message, and all outputs
            ' stay empty.
            If RhinoNestTools.GlobalFunction.license.IsValid() = False Then
                Dim dr As MsgBoxResult = MsgBox("Die Funktion ist nicht Bestandteil der Demo-Version. Um diese zu nutzen wenden Sie sich an info@nesting-vendor.example, um einen Freischaltcode zu erhalten, oder schalten Sie ihr RhinoNest-Lizenzmodul frei. Das Frei-Schalten erfolgt unter RhinoNest->RhinoNest Einstellungen->Lizenz (Product key: )", vbCritical, Strings.PlatinenteilGroupName)
                Exit Sub
            End If


            Dim parts As New List(Of GeometryBase) ' Liste aller zu nestenden Platinenteile
            ' A missing part list is reported on output 1, the report text, not as a runtime
            ' message.
            If DA.GetDataList(0, parts) = False Then ' Abfragen der übergebenen Platinenteile
                DA.SetData(1, "Error: no parts found.")
                Exit Sub
            End If

            Dim rohw As Double = 0.0
            ' W and H have defaults, so these reads fail only when the inputs are disconnected
            ' from a null source; the sheet itself is later taken from the box.
            If DA.GetData(1, rohw) = False Then Exit Sub

            Dim rohh As Double = 0.0
            If DA.GetData(2, rohh) = False Then Exit Sub

            Dim rohmaterial As New Box
            ' The box input has no default, so without a connected box the solve stops with a
            ' message on the report output.
            If DA.GetData(3, rohmaterial) = False Then
                DA.SetData(1, "Error: no blanks found.")
                Exit Sub
            End If


            Dim siz As Integer = 0
            If DA.GetData(4, siz) = False Then Exit Sub

            Dim rotationopt As Integer = 0
            If DA.GetData(5, rotationopt) = False Then Exit Sub

            Dim winkel As Integer = 0
            If DA.GetData(6, winkel) = False Then Exit Sub

            Dim nestopt As Integer = 0
            If DA.GetData(7, nestopt) = False Then Exit Sub

            Dim story As Double = 0.0
            If DA.GetData(8, story) = False Then Exit Sub

            Dim einbauten As Double = 0.0
            If DA.GetData(9, einbauten) = False Then Exit Sub

            ' ***********************************************************************************************
            ' *********************************** RHINONEST-SETUP *******************************************
            ' ***********************************************************************************************

            Dim innenteile As New List(Of List(Of PointF))

            ' The sheet origin is the first corner GetCorners returns, and Abs keeps the size
            ' positive even for a reversed interval; for a box spanning X 0..3000 and Y 0..1500
            ' the sheet is 3000 by 1500 at (0,0).
            Dim sheetmin As New PointF(rohmaterial.GetCorners()(0).X, rohmaterial.GetCorners()(0).Y)
            Dim sheetdx As Double = Math.Abs(rohmaterial.X.Max - rohmaterial.X.Min)
            Dim sheetdy As Double = Math.Abs(rohmaterial.Y.Max - rohmaterial.Y.Min)


            ' ALS ERGEBNISS ERHALTENE SCHNITTKURVEN
            Dim cut_curves As New List(Of Curve)


            ' An empty part list ends the solve silently, with no message.
            If parts.Count = 0 Then
                Exit Sub
            End If

            ' Only the box sets the sheet size, so a zero-width box fails here even when W is
            ' non-zero.
            If sheetdx = 0.0 Then
                Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "No Sheet defined 'W'")
                Exit Sub
            End If
            If sheetdy = 0.0 Then
                Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "No Sheet defined 'H'")
                Exit Sub
            End If
            ' Spacing must be a positive whole number; the default 10 passes.
            If siz <= 0 Then
                Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "No default spacing defined 'A'")
                Exit Sub
            End If
            ' ==============================================================================================
            ' RHINONEST OBJEKTE ERZEUGEN
            Dim rhinonestobjects As New List(Of RhinoNestTools.RhinoNestObject)
            ' One-based part id; it goes up before any skip, so ids stay aligned with positions in
            ' parts even when a part yields no outline.
            Dim icii As Integer = 0

            ' Geometry types other than curve, mesh and brep leave contour empty, so no nesting
            ' object is created for them.
            For Each obj As GeometryBase In parts

                icii += 1

                ' Per-part defaults: one copy, the global orientation, the criterion
                ' GivenOrientationAsBasicOne and priority 0; user strings on the part override
                ' them below.
                Dim copies As Integer = 1
                Dim layout_winkel As RhinoNestTools.RhinoNestObject.ObjectOrientation = CType(rotationopt, RhinoNestTools.RhinoNestObject.ObjectOrientation)
                Dim parameters As RhinoNestTools.RhinoNestObject.ObjectCriterion = RhinoNestTools.RhinoNestObject.ObjectCriterion.GivenOrientationAsBasicOne
                Dim querlegen As Integer = 0

                Dim norocu As String = Nothing
                Dim orientatocu As String = Nothing
                Dim priorocu As String = Nothing
                Dim querlegenocu As String = Nothing

                Dim contour As New List(Of PointF)

                If obj.ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                    Dim curve As Curve = obj
                    ' Continue For skips a part whose outline cannot be built; its id has already
                    ' been used, so the ids of later parts do not shift.
                    If getContourFromCurve(curve, contour) = False Then Continue For
                    norocu = curve.GetUserString("copy")
                    orientatocu = curve.GetUserString("orientation")
                    querlegenocu = curve.GetUserString("querlegen")
                    priorocu = curve.GetUserString("prior")
                End If
                If obj.ObjectType = Rhino.DocObjects.ObjectType.Mesh Then
                    Dim mesh As Mesh = obj

                    If getContourFromMesh(mesh, contour) = False Then Continue For
                    norocu = mesh.GetUserString("copy")
                    orientatocu = mesh.GetUserString("orientation")
                    querlegenocu = mesh.GetUserString("querlegen")
                    priorocu = mesh.GetUserString("prior")
                End If
                If obj.ObjectType = Rhino.DocObjects.ObjectType.Brep Then
                    Dim obj_brep As Brep = obj
                    ' The brep's meshes are merged into one mesh so the outline covers every face
                    ' together; a Nothing result means meshing failed and the part is skipped.
                    Dim obj_brep_meshes As Mesh() = Rhino.Geometry.Mesh.CreateFromBrep(obj_brep)
                    If obj_brep_meshes Is Nothing Then Continue For
                    Dim objbrepmesh As New Rhino.Geometry.Mesh

                    For Each x As Mesh In obj_brep_meshes
                        objbrepmesh.Append(x)
                    Next
                    If getContourFromMesh(objbrepmesh, contour) = False Then Continue For

                    norocu = obj_brep.GetUserString("copy")
                    orientatocu = obj_brep.GetUserString("orientation")
                    querlegenocu = obj_brep.GetUserString("querlegen")
                    priorocu = obj_brep.GetUserString("prior")
                End If

                ' The user strings must hold whole numbers, because Integer.Parse throws on
                ' anything else and that ends the solve.
                If String.IsNullOrEmpty(norocu) = False Then
                    copies = Integer.Parse(norocu)
                End If

                ' A per-part "orientation" string replaces the global Rotation input for this part
                ' only.
                If String.IsNullOrEmpty(orientatocu) = False Then
                    Dim helpinstance As Integer = Integer.Parse(orientatocu)
                    layout_winkel = CType(helpinstance, RhinoNestTools.RhinoNestObject.ObjectOrientation)
                End If

                ' The "querlegen" string ends up in Priority, while the "prior" string below picks
                ' the ObjectCriterion.
                If String.IsNullOrEmpty(querlegenocu) = False Then
                    querlegen = Integer.Parse(querlegenocu)
                End If

                If String.IsNullOrEmpty(priorocu) = False Then
                    Dim helpinstance As Integer = Integer.Parse(priorocu)
                    parameters = CType(helpinstance, RhinoNestTools.RhinoNestObject.ObjectCriterion)
                End If

                ' Any part with at least one outline point becomes a nesting object carrying its
                ' one-based id.
                If contour.Count >= 1 Then
                    ' BLECHTEIL HINZUFÜGEN
                    Dim rno As New RhinoNestTools.RhinoNestObject(icii, contour.ToArray)
                    ' Orientation is assigned twice; the later assignment from layout_winkel wins,
                    ' and it differs from rotationopt only when an "orientation" user string was
                    ' present.
                    rno.Orientation = CType(rotationopt, RhinoNestTools.RhinoNestObject.ObjectOrientation)
                    rno.Copies = copies
                    rno.Parameters = parameters
                    rno.Priority = querlegen
                    rno.Orientation = layout_winkel
                    rhinonestobjects.Add(rno)

                    ' Labels are also drawn on the unplaced outline, lifted back to z = 0, with
                    ' the one-based id as text; for example, the third part gets "3".
                    If einbauten > 0.0 Then
                        Dim breptest6 As Curve() = Nothing
                        Dim contourpolycurv As New List(Of Rhino.Geometry.Point3d)

                        For Each point2f As PointF In contour
                            contourpolycurv.Add(New Point3d(point2f.X, point2f.Y, 0.0))
                        Next
                        Dim contourcurva As Curve = Nothing
                        contourcurva = New PolylineCurve(contourpolycurv)

                        If contourcurva Is Nothing = False Then
                            ' *********************** RHINOLABELS *************************************************************
                            If GlyphCurves.TextOnCurve(contourcurva, icii.ToString, CDec(einbauten), breptest6) = True Then
                                cut_curves.AddRange(breptest6)
                            End If
                        End If
                    End If
                End If

            Next

            ' ============================================================================================== 
            ' *********************** RHINONEST ***************************************************************

            Dim sheet As New RhinoNestTools.RhinoNestSheet(sheetmin, sheetdx, sheetdy)
            Dim callback1 As New RhinoNestTools.RhinoNestNesting.callbackSafe(AddressOf RhinoNestCallBack)
            ' The raw W and H values, spacing and slope go to the constructor, while the sheet
            ' geometry from the box is passed separately through Sheet.
            Dim rhinnest As New RhinoNestTools.RhinoNestNesting(rohw, rohh, siz, story)
            Dim results As RhinoNestTools.RhinoNestNesting.Result() = Nothing
            ' The list is cleared before it is filled, so only this solve's objects are nested.
            rhinnest.ObjectList.Clear()
            rhinnest.ObjectList.AddRange(rhinonestobjects)
            rhinnest.Sheet = sheet
            rhinnest.Criterion = CType(nestopt, RhinoNestTools.RhinoNestNesting.GlobalNestingCriterion)

            ' DoNest fills results through its ByRef argument; each entry is one placed copy, with
            ' its ident, angle and offset.
            Dim nested As Boolean = rhinnest.DoNest(results, callback1)
            Dim sheetresult() As RhinoNestTools.RhinoNestSheet = rhinnest.GetSheetResult

            ' =========================================================================================
            ' BOX LIST ERZEUGEN
            Dim boxlist As New List(Of Box)
            ' Builds a zero-height box from each sheet's Min and Max corners at z = 0; Min (0,0)
            ' and Max (3000,1500) give a flat 3000 by 1500 box.
            For Each sh As RhinoNestTools.RhinoNestSheet In sheetresult
                Dim ptcl As New PointCloud
                ptcl.Add(New Point3d(sh.Min.X, sh.Min.Y, 0.0))
                ptcl.Add(New Point3d(sh.Max.X, sh.Max.Y, 0.0))
                Dim temp3 As New Box(ptcl.GetBoundingBox(True))
                boxlist.Add(temp3)
            Next

            ' OBJEKT LISTE INNENTEILE
            Dim obj_rohblech As New List(Of GeometryBase)
            ' World Z axis through the origin, used as the rotation axis for every placed part.
            Dim vektor_move As New Vector3d(0.0, 0.0, 1.0)

            Dim movebasept As New Point3d(0.0, 0.0, 0.0)


            For Each res As RhinoNestTools.RhinoNestNesting.Result In results

                ' Nesting ids come from icii, which starts at 1, so subtracting 1 gives back the
                ' index into parts. For example, a result with item_ident 3 refers to parts(2).
                Dim ik1 As Integer = res.item_ident - 1
                ' Duplicate keeps the input geometry unchanged while the copy is transformed.
                Dim temp1 As GeometryBase = parts(ik1).Duplicate
                Dim myrot As Rhino.Geometry.Transform = New Rhino.Geometry.Transform
                ' Transform.Rotation takes radians; the part turns about the world origin first
                ' and is then moved by (x, y), so the offset applies to the already rotated part.
                myrot = Rhino.Geometry.Transform.Rotation(res.angle, vektor_move, movebasept)
                Dim translate2 As Rhino.Geometry.Transform = New Rhino.Geometry.Transform
                Dim temp2Vect As Vector3d = New Vector3d(res.x, res.y, 0.0)
                translate2 = Rhino.Geometry.Transform.Translation(temp2Vect)
                Dim result1 As Boolean = temp1.Transform(myrot)
                Dim result2 As Boolean = temp1.Transform(translate2)
                ' The bounding box of the placed part gives the area where its label is placed.
                Dim bb_piece_contour As BoundingBox = temp1.GetBoundingBox(True)
                ' ------------------------------------------
                ' **************** RHINOLABELS ***************************************
                If einbauten > 0.0 Then
                    Dim breptest6 As Curve() = Nothing
                    ' The label text is the zero-based index ik1, so a result with item_ident 3 is
                    ' labelled "2".
                    If GlyphCurves.TextInBoundingBox(bb_piece_contour, ik1.ToString, CDec(einbauten), breptest6) = True Then
                        cut_curves.AddRange(breptest6)
                    End If
                End If

                obj_rohblech.Add(temp1)
            Next
            Dim obj_listcopy As New List(Of GeometryBase)
            obj_listcopy.AddRange(parts)

            ' Kopie der Objekte erzeugen
            Dim obj_listcopy_1 As New List(Of GeometryBase)
            ' Independent copies let the "copy" counters be changed without touching the input
            ' geometry.
            For Each tempobj As GeometryBase In parts
                obj_listcopy_1.Add(tempobj.Duplicate)
            Next

            Dim norrocu As String
            ' Each result uses up one copy of its part; with "copy" set to 3 and two results, the
            ' count drops to 1 and the part stays in the list.
            For Each res1 As RhinoNestTools.RhinoNestNesting.Result In results
                Dim ik1 As Integer = res1.item_ident - 1
                Dim temp1 As GeometryBase = obj_listcopy_1(ik1)
                norrocu = temp1.GetUserString("copy")
                ' Assigning Nothing to an Integer gives 0, so a part with no "copy" string drops
                ' to -1 after its first placement and is removed.
                Dim mynor As Integer = Nothing
                If String.IsNullOrEmpty(norrocu) = False Then mynor = Integer.Parse(norrocu)
                mynor = mynor - 1
                Dim res2 As Boolean = temp1.SetUserString("copy", mynor.ToString)
                obj_listcopy_1(ik1) = temp1
                ' A count below 1 means every copy has been placed, so the slot is set to Nothing
                ' and removed below.
                If mynor < 1 Then
                    obj_listcopy_1(ik1) = Nothing
                End If
            Next

            ' Restarting at 0 after each removal re-scans the list, which leaves it without any
            ' Nothing entry while keeping the order of the rest.
            Dim ib As Integer = 0
            While ib < obj_listcopy_1.Count
                If obj_listcopy_1(ib) Is Nothing Then
                    obj_listcopy_1.RemoveAt(ib)
                    ib = 0
                Else
                    ib += 1
                End If
            End While

            ' =============================================================================================
            ' ***********************************************************************************************
            ' ************************************** GRASSHOPPER ********************************************
            ' ***********************************************************************************************

            Dim gh_breps As New List(Of IGH_GeometricGoo)

            ' =======================================
            ' SPEICHER innenliegendes Rohblech
            For Each obj As GeometryBase In obj_rohblech
                Dim temp1 As GeometryBase = obj.Duplicate

                If obj.ObjectType = ObjectType.Brep Then
                    Dim temp_rohblechBrep As Brep = obj
                    Dim temp_rohblechBrep_clone As Brep = temp_rohblechBrep.DuplicateBrep

                    Dim blechobjekt As New Grasshopper.Kernel.Types.GH_Brep(temp_rohblechBrep)
                    gh_breps.Add(blechobjekt)
                End If
                If obj.ObjectType = ObjectType.Mesh Then
                    Dim temp_rohblechMesh As Mesh = obj

                    Dim rhinoObj_Blech As New Grasshopper.Kernel.Types.GH_Mesh(temp_rohblechMesh)
                    gh_breps.Add(rhinoObj_Blech)
                End If

                If obj.ObjectType = ObjectType.Curve Then
                    Dim temp_brepCurv As Curve = obj
                    Dim temp_rohblechCurv As Curve = temp_brepCurv.DuplicateCurve
                    Dim rhinoObj_Blech As New Grasshopper.Kernel.Types.GH_Curve(temp_rohblechCurv)
                    gh_breps.Add(rhinoObj_Blech)
                End If

            Next

            ' =========================================
            ' nur die RhinoNestobjekte, die noch nicht ausgelegt sind

            Dim gh_breps2 As New List(Of IGH_GeometricGoo)
            ' These are the parts with copies still left; each one gets its user strings written
            ' back onto itself, including the decremented "copy" value.
            For Each obj As GeometryBase In obj_listcopy_1
                Dim objname As NameValueCollection = obj.GetUserStrings
                If obj.ObjectType = ObjectType.Brep Then
                    Dim temp4 As Rhino.Geometry.Brep = obj
                    For a = 0 To objname.Count - 1
                        Dim wahlbrep As Boolean = temp4.SetUserString(objname.GetKey(a), objname(a))
                    Next
                    Dim rhobj1 As New Grasshopper.Kernel.Types.GH_Brep(temp4)
                    gh_breps2.Add(rhobj1)

                End If
                If obj.ObjectType = ObjectType.Mesh Then
                    Dim temp4 As Rhino.Geometry.Mesh = obj
                    For a = 0 To objname.Count - 1
                        Dim wahlmesh As Boolean = temp4.SetUserString(objname.GetKey(a), objname(a))
                    Next
                    Dim temp3_gh As New Grasshopper.Kernel.Types.GH_Mesh(temp4)
                    gh_breps2.Add(temp3_gh)
                End If
                If obj.ObjectType = ObjectType.Curve Then
                    Dim temp4 As Rhino.Geometry.Curve = obj
                    For a = 0 To objname.Count - 1
                        Dim wahlmesh As Boolean = temp4.SetUserString(objname.GetKey(a), objname(a))
                    Next
                    Dim temp3_gh As New Grasshopper.Kernel.Types.GH_Curve(temp4)
                    gh_breps2.Add(temp3_gh)
                End If

            Next

            DA.SetDataList(0, gh_breps)
            ' Parts still to place go to output 2, even though that output is registered as
            ' "Schnittline".
            Dim rotbelegung_m As Boolean = DA.SetDataList(2, gh_breps2)

            ' The report output always gets this fixed text, overwriting any earlier error text.
            DA.SetData(1, "HTML-Report is only in plus version.")

            ' REPOSITIONING OF ROHMATERIAL BOX

            Dim repo_rohmaterial As Box = rohmaterial
            Dim myrot8 As Rhino.Geometry.Transform = New Rhino.Geometry.Transform
            Dim translate9 As Vector3d = New Vector3d(sheetdx, 0.0, 0.0)
            myrot8 = Rhino.Geometry.Transform.Translation(translate9)

            Dim erg8 As Boolean = repo_rohmaterial.Transform(myrot8)


            ' One box per sheet reported by GetSheetResult.
            Dim huidi As Boolean = DA.SetDataList(3, boxlist.ToArray)

            ' Label curves from both the unplaced outlines and the placed parts, in the order they
            ' were created.
            Dim rhct As Boolean = DA.SetDataList(4, cut_curves.ToArray)
            ' =======================================================================================
            ' *********************************** END-RHINONEST *************************************
            ' ****************************************************************************************
        End Sub

        ''' <summary>
        ''' Replaces the caller's list and fills it with the X and Y of each vertex, dropping Z and
        ''' narrowing to single precision. A curve that already is a polyline is used as it is; any
        ''' other curve is first approximated into a polyline. It returns False, with an empty list,
        ''' when both ways fail.
        ''' </summary>
        Private Function getContourFromCurve(ByVal contourcurve As Curve, ByRef contour As List(Of PointF)) As Boolean

            contour = New List(Of PointF)
            Dim pline As New Polyline
            If contourcurve.TryGetPolyline(pline) Then
                Dim temp_pcl As New List(Of PointF)
                For Each pt As Point3d In pline
                    contour.Add(New PointF(pt.X, pt.Y))
                Next
                Return True
            End If

            ' A 1 degree angle limit, given in radians, controls how finely arcs and splines are
            ' split; the active document's model tolerance also goes into the call.
            Dim deviation As Double = Rhino.RhinoMath.ToRadians(1)
            Dim newCrv As PolylineCurve = contourcurve.ToPolyline(0, 0, deviation, Rhino.RhinoDoc.ActiveDoc.ModelAbsoluteTolerance, 0, 0, 0, 0, True)
            If newCrv Is Nothing = False Then
                If newCrv.TryGetPolyline(pline) Then
                    Dim temp_pcl As New List(Of PointF)
                    For Each pt As Point3d In pline
                        contour.Add(New PointF(pt.X, pt.Y))
                    Next
                    Return True
                End If
            End If

            Return False

        End Function


        ''' <summary>
        ''' Takes the outlines of the mesh as seen on the world XY plane and keeps the one with the
        ''' largest area, so holes and smaller separate pieces are ignored. For example, outlines
        ''' with areas 100 and 400 give the 400 one. It returns False for a null mesh or when no
        ''' outline exists.
        ''' </summary>
        Private Function getContourFromMesh(ByVal mesh As Mesh, ByRef contour As List(Of PointF)) As Boolean
            If mesh Is Nothing Then Return False
            contour = New List(Of PointF)

            Dim cont() As Polyline = mesh.GetOutlines(New Plane(New Point3d(0, 0, 0), New Vector3d(1, 0, 0), New Vector3d(0, 1, 0)))
            Dim poly1 As Polyline = Nothing

            If cont.Length = 0 Then Return False
            If cont.Length = 1 Then
                poly1 = cont(0)
            Else
                poly1 = cont(0)
                Dim contflaeche As Double = AreaMassProperties.Compute(poly1.ToNurbsCurve).Area
                ' A later outline replaces the current choice only when its area is strictly
                ' larger, so on equal areas the first one stays.
                For x = 1 To cont.Length - 1
                    Dim contflaeche1 As Double = AreaMassProperties.Compute(cont(x).ToNurbsCurve).Area
                    If contflaeche1 > contflaeche Then
                        contflaeche = contflaeche1
                        poly1 = cont(x)
                    End If
                Next
            End If

            If poly1 Is Nothing Then Return False

            ' Only X and Y are kept, as in getContourFromCurve, so the outline matches the flat
            ' sheet used by the nesting.
            For Each pt As Point3d In poly1
                contour.Add(New PointF(pt.X, pt.Y))
            Next

            Return True

        End Function

    End Class

End Namespace
