' Turns the objects in _listObjects into planar outlines and reports progress on the dialog's
' ProgressBar. ClassifyObjects and ComputeAreas each walk the list once and update the bar for
' every entry. Both then pass the whole array to _conduit and redraw the active view.
' TryBuildGroup and TryBuildInstance gather duplicated curve and brep geometry from a group's
' members or an exploded block instance and keep the closed planar curves. They compare the
' biggest brep face against the biggest enclosed curve area using the two FindLargestArea
' overloads, and TrySetBrepObject or TrySetCurveObject packs the winner into a ListObject.
Namespace RhinoNest
Partial Public Class ListDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses elsewhere in the partial
    ''' class can bind to their events.
    ''' </summary>
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents PrimaryButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SecondaryButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ThemeManager As DevComponents.DotNetBar.StyleManager

    ''' <summary>
    ''' Runs ComputeObjectListPlane on every entry and counts successes in i1 and failures in i2.
    ''' The bar's Maximum equals the list count, so Value reaches Maximum exactly on the last entry.
    ''' Clearing _isRefreshing comes last, after the conduit has the new objects and the view has
    ''' been redrawn.
    ''' </summary>
    Private Sub ClassifyObjects()
        Dim i1 As Integer
        Dim i2 As Integer
        i1 = 0
        i2 = 0

        ProgressBar.Value = 0
        ProgressBar.Maximum = _listObjects.Count

        For r As Integer = 0 To _listObjects.Count - 1
            If ComputeObjectListPlane(r) Then
                i1 += 1
            Else
                i2 += 1
            End If

            ' ch0201 receives the 1-based position and the total, so the third of five entries
            ' shows 3 and 5.
            Dim tls As String = String.Format(IXVANORTools.IXVANORLanguage.Curr.ch0201, r + 1, _listObjects.Count)
            ProgressBar.Text = tls
            ProgressBar.Value = r + 1
            ' Refresh repaints the bar at once, because the loop runs on the UI thread and gives
            ' no chance for a normal paint.
            ProgressBar.Refresh()
        Next

        ' The summary text shows the counts, for example 7 and 2 when seven entries got a plane
        ' and two did not.
        Dim mesg As String = String.Format(IXVANORTools.IXVANORLanguage.Curr.ch0202, i1, i2)

        ProgressBar.Text = mesg

        ' The conduit gets an array snapshot of the list, so later changes to _listObjects reach
        ' the display only through another setObjects call.
        _conduit.setObjects(_listObjects.ToArray())
        RMA.Rhino.RhUtil.RhinoApp.ActiveView.Redraw()

        _isRefreshing = False
    End Sub

    ''' <summary>
    ''' Returns the layer name of obj1, or the ch0203 text when obj1 is Nothing or its layer has an
    ''' empty name.
    ''' </summary>
    Private Function GetLayerName(ByVal obj1 As RMA.Rhino.MRhinoObject) As String
        Dim lname As String = IXVANORTools.IXVANORLanguage.Curr.ch0203
        If obj1 Is Nothing Then Return lname
        Dim il As Integer = obj1.Attributes.m_layer_index
        Dim slayer As String = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table(il).LayerName
        If String.IsNullOrEmpty(slayer) Then Return lname
        Return slayer
    End Function

    ''' <summary>
    ''' Same fallback rule as GetLayerName, applied to the object's own name attribute.
    ''' </summary>
    Private Function GetObjectName(ByVal obj1 As RMA.Rhino.MRhinoObject) As String
        Dim lname As String = IXVANORTools.IXVANORLanguage.Curr.ch0203
        If obj1 Is Nothing Then Return lname
        Dim oname As String = obj1.Attributes.m_name
        If String.IsNullOrEmpty(oname) Then Return lname
        Return oname
    End Function

    ''' <summary>
    ''' Aligns every entry that already has a plane and keeps a running total in sum1. The current
    ''' total goes into each align call, and the value that call returns is added to it. Instance
    ''' and group entries may hold both a curve and a brep, so both calls can run for one entry, the
    ''' curve first.
    ''' </summary>
    Private Sub ComputeAreas()

        ProgressBar.Value = 0
        ProgressBar.Maximum = _listObjects.Count

        Dim sum1 As Double = 0

        For r As Integer = 0 To _listObjects.Count - 1

            Dim lstObj As ListObject = _listObjects(r)
            ' Entries with no plane, such as those ComputeObjectListPlane rejected, are skipped
            ' here but still advance the progress bar.
            If _listObjects(r).pla Is Nothing Then
                Continue For
            Else
                Select Case _listObjects(r).type

                    Case ListObjectType.curveObject
                        sum1 = sum1 + AlignCurveAndMeasureWidth(sum1, lstObj)
                    Case ListObjectType.brepObject
                        sum1 = sum1 + AlignBrepAndMeasureWidth(sum1, lstObj)

                    Case ListObjectType.instanceObject
                        If lstObj.curve IsNot Nothing Then
                            sum1 = sum1 + AlignCurveAndMeasureWidth(sum1, lstObj)
                        End If

                        If lstObj.brep IsNot Nothing Then
                            sum1 = sum1 + AlignBrepAndMeasureWidth(sum1, lstObj)
                        End If

                    Case ListObjectType.groupObject
                        If lstObj.curve IsNot Nothing Then
                            sum1 = sum1 + AlignCurveAndMeasureWidth(sum1, lstObj)
                        End If

                        If lstObj.brep IsNot Nothing Then
                            sum1 = sum1 + AlignBrepAndMeasureWidth(sum1, lstObj)
                        End If

                End Select
            End If
            ' Writes lstObj back into its list slot, so changes made through the local variable
            ' are kept even when ListObject is a value type.
            _listObjects(r) = lstObj
            Dim tls As String = String.Format(IXVANORTools.IXVANORLanguage.Curr.ch0201, r + 1, _listObjects.Count)
            ProgressBar.Text = tls
            ProgressBar.Value = r + 1
            ProgressBar.Refresh()
        Next

        ' The bar is cleared here instead of showing a summary as ClassifyObjects does.
        ProgressBar.Text = String.Empty
        ProgressBar.Value = 0

        _conduit.setObjects(_listObjects.ToArray())
        RMA.Rhino.RhUtil.RhinoApp.ActiveView.Redraw()

    End Sub

    ''' <summary>
    ''' Builds one ListObject for the top-level group that rhinoObject belongs to. It returns False
    ''' when the object has no group, the group has no members, or no usable closed planar curve or
    ''' brep is found.
    ''' </summary>
    Private Function TryBuildGroup(rhinoObject As RMA.Rhino.MRhinoObject, ByRef target As ListObject) As Boolean

        ' A negative index means the object is in no group.
        Dim gid As Integer = rhinoObject.Attributes.TopGroup()
        If gid < 0 Then
            Return False
        End If

        Dim grp As RMA.Rhino.IRhinoGroup = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table(gid)
        Dim groupObjs As RMA.Rhino.MRhinoObject() = Nothing
        grp.Members(groupObjs)
        If groupObjs Is Nothing Then
            Return False
        End If

        If groupObjs.Length <= 0 Then
            Return False
        End If

        Dim groupName As String = grp.m_group_name
        If String.IsNullOrEmpty(groupName) Then groupName = IXVANORTools.IXVANORLanguage.Curr.ch0203

        Dim il As Integer = rhinoObject.Attributes.m_layer_index
        Dim layerName As String = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table(il).LayerName
        If String.IsNullOrEmpty(layerName) Then layerName = IXVANORTools.IXVANORLanguage.Curr.ch0203

        Dim ClosedCurve As List(Of RMA.OpenNURBS.OnCurve) = New List(Of RMA.OpenNURBS.OnCurve)()
        Dim ClosedBrep As List(Of RMA.OpenNURBS.OnBrep) = New List(Of RMA.OpenNURBS.OnBrep)()

        ' Duplicates each curve and brep member, so the merge and area steps below never change
        ' the document's own geometry. Members of other types are ignored.
        For Each mObj As RMA.Rhino.MRhinoObject In groupObjs
            Dim objRef As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef(mObj)

            If mObj.Geometry.ObjectType = RMA.OpenNURBS.IOn.object_type.curve_object Then
                Dim curve As RMA.OpenNURBS.OnCurve = objRef.Curve

                If curve IsNot Nothing Then
                    ClosedCurve.Add(curve.Duplicate())
                End If
            End If

            If mObj.Geometry.ObjectType = RMA.OpenNURBS.IOn.object_type.brep_object Then
                Dim brep As RMA.OpenNURBS.OnBrep = objRef.Brep
                If brep IsNot Nothing Then
                    Dim dub As RMA.OpenNURBS.OnBrep = brep.Duplicate()
                    ClosedBrep.Add(dub)
                End If
            End If

        Next

        If ClosedCurve.Count > 0 Then
            Dim pResultCurveArray As RMA.OpenNURBS.OnCurve() = Nothing
            ' When RhinoMergeCurves succeeds, its joined result replaces the member curves. When
            ' it fails, the original curves are used. In both cases only curves that are closed
            ' and planar are kept.
            If RMA.Rhino.RhUtil.RhinoMergeCurves(ClosedCurve.ToArray(), pResultCurveArray) Then
                ClosedCurve.Clear()

                For Each crv As RMA.OpenNURBS.OnCurve In pResultCurveArray
                    If crv.IsClosed And crv.IsPlanar() Then
                        ClosedCurve.Add(crv.Duplicate())
                    End If
                Next
            Else
                pResultCurveArray = ClosedCurve.ToArray()
                ClosedCurve.Clear()
                For Each crv As RMA.OpenNURBS.OnCurve In pResultCurveArray
                    If crv.IsClosed And crv.IsPlanar() Then
                        ClosedCurve.Add(crv.Duplicate())
                    End If
                Next

            End If
        End If

        Dim index1 As Integer
        Dim index2 As Integer

        ' An empty list makes FindLargestArea return 0.0. With no breps, area1 is 0, so the brep
        ' branch can only win when curve area is below zero, and after Math.Abs it never is.
        Dim area1 As Double = Me.FindLargestArea(ClosedBrep.ToArray(), index1)
        Dim area2 As Double = Me.FindLargestArea(ClosedCurve.ToArray(), index2)

        area1 = Math.Abs(area1)
        area2 = Math.Abs(area2)

        ' Strictly larger brep area wins. For example, a largest face of 50 against an enclosed
        ' curve area of 40 picks the brep, and 40 against 40 falls through to the curve branch.
        If area1 > area2 Then
            Dim brepResult As ListObject = Nothing
            If TrySetBrepObject(ClosedBrep(index1), rhinoObject.Attributes.m_uuid, brepResult) Then
                target = brepResult
                ' TrySetBrepObject filled in single-object data. Here the type, member array and
                ' names are replaced with the group's, so mObjectes holds every group member.
                target.type = ListObjectType.groupObject
                target.mObjectes = groupObjs
                target.ObjectName = groupName
                target.LayerName = layerName
                Return True
            End If

        ElseIf ClosedCurve.Count > 0 Then
            Dim curveResult As ListObject = Nothing
            If TrySetCurveObject(ClosedCurve(index2), rhinoObject.Attributes.m_uuid, curveResult) Then
                target = curveResult
                target.type = ListObjectType.groupObject
                target.mObjectes = groupObjs
                target.ObjectName = groupName
                target.LayerName = layerName
                Return True
            End If

        End If

        Return False
    End Function

    ''' <summary>
    ''' Same selection as TryBuildGroup, but the geometry comes from the pieces of an exploded block
    ''' instance. It returns False when rhinoObject is not an instance object.
    ''' </summary>
    Private Function TryBuildInstance(rhinoObject As RMA.Rhino.MRhinoObject, ByRef target As ListObject) As Boolean

        Dim ie As RMA.Rhino.IRhinoInstanceObject = RMA.Rhino.MRhinoInstanceObject.ConstCast(rhinoObject)

        If ie Is Nothing Then
            Return False
        End If

        Dim instanceName As String = ie.Attributes.m_name
        Dim il As Integer = ie.Attributes.m_layer_index

        If String.IsNullOrEmpty(instanceName) Then instanceName = IXVANORTools.IXVANORLanguage.Curr.ch0203
        Dim layerName As String = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table(il).LayerName
        If String.IsNullOrEmpty(layerName) Then layerName = IXVANORTools.IXVANORLanguage.Curr.ch0203

        Dim Transform As RMA.OpenNURBS.IOnXform = ie.InstanceXform()
        Dim instanceAdoPoint As RMA.OpenNURBS.On3dPoint = New RMA.OpenNURBS.On3dPoint(RMA.OpenNURBS.OnUtil.On_origin)
        instanceAdoPoint.Transform(ie.InstanceXform)

        Dim components As RMA.Rhino.ArrayMRhinoInstanceObjectPiece = New RMA.Rhino.ArrayMRhinoInstanceObjectPiece()
        ' The pieces are expanded with the Boolean argument set to True, and their geometry is
        ' then moved with the instance transform below.
        Dim numIns As Integer = ie.Explode(components, True)

        Dim ClosedCurve As List(Of RMA.OpenNURBS.OnCurve) = New List(Of RMA.OpenNURBS.OnCurve)()
        Dim ClosedBrep As List(Of RMA.OpenNURBS.OnBrep) = New List(Of RMA.OpenNURBS.OnBrep)()

        For Each pIe As RMA.Rhino.MRhinoInstanceObjectPiece In components
            ' Each piece's object is duplicated, and then its curve or brep is duplicated again
            ' before being transformed. This keeps the block definition's geometry unchanged.
            Dim mObj As RMA.Rhino.MRhinoObject = pIe.m_Object.DuplicateRhinoObject()
            Dim objRef As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef(mObj)

            If mObj.Geometry.ObjectType = RMA.OpenNURBS.IOn.object_type.curve_object Then
                Dim curve As RMA.OpenNURBS.OnCurve = objRef.Curve
                If curve IsNot Nothing Then
                    Dim xcurve As RMA.OpenNURBS.OnCurve = curve.Duplicate()
                    ' Applying InstanceXform places the copy where the instance sits in the model,
                    ' not at its location in the block definition.
                    Dim bl As Boolean = xcurve.Transform(Transform)
                    ClosedCurve.Add(xcurve)
                End If
            End If

            If mObj.Geometry.ObjectType = RMA.OpenNURBS.IOn.object_type.brep_object Then
                Dim brep As RMA.OpenNURBS.OnBrep = objRef.Brep
                If brep IsNot Nothing Then
                    Dim dub As RMA.OpenNURBS.OnBrep = brep.Duplicate()
                    Dim bl As Boolean = dub.Transform(Transform)
                    ClosedBrep.Add(dub)
                End If
            End If

        Next

        Dim pResultCurveArray As RMA.OpenNURBS.OnCurve() = Nothing
        ' Unlike TryBuildGroup, the merge is called even when no curves were collected, and a null
        ' result array is guarded against.
        If (RMA.Rhino.RhUtil.RhinoMergeCurves(ClosedCurve.ToArray(), pResultCurveArray)) Then
            ClosedCurve.Clear()
            If pResultCurveArray IsNot Nothing Then
                For Each crv As RMA.OpenNURBS.OnCurve In pResultCurveArray
                    If crv.IsClosed And crv.IsPlanar() Then
                        ClosedCurve.Add(crv.Duplicate())
                    End If
                Next
            End If
        Else
            pResultCurveArray = ClosedCurve.ToArray()
            ClosedCurve.Clear()
            For Each crv As RMA.OpenNURBS.OnCurve In pResultCurveArray
                If crv.IsClosed And crv.IsPlanar() Then
                    ClosedCurve.Add(crv.Duplicate())
                End If
            Next

        End If

        Dim index1 As Integer
        Dim index2 As Integer

        Dim area1 As Double = Me.FindLargestArea(ClosedBrep.ToArray(), index1)
        Dim area2 As Double = Me.FindLargestArea(ClosedCurve.ToArray(), index2)

        area1 = Math.Abs(area1)
        area2 = Math.Abs(area2)

        ' On a tie the curve branch is taken, provided at least one closed planar curve remains.
        If area1 > area2 Then
            Dim brepResult As ListObject = Nothing
            If TrySetBrepObject(ClosedBrep(index1), rhinoObject.Attributes.m_uuid, brepResult) Then
                ' The ListObject keeps a one-element array holding the instance object itself, not
                ' the exploded pieces.
                Dim mObj As RMA.Rhino.MRhinoObject() = New RMA.Rhino.MRhinoObject(0) {}
                mObj(0) = rhinoObject
                brepResult.mObjectes = mObj
                brepResult.type = ListObjectType.instanceObject
                brepResult.ObjectName = instanceName
                brepResult.LayerName = layerName
                target = brepResult
                Return True
            End If
        ElseIf ClosedCurve.Count > 0 Then
            Dim curveResult As ListObject = Nothing
            If TrySetCurveObject(ClosedCurve(index2), rhinoObject.Attributes.m_uuid, curveResult) Then
                curveResult.type = ListObjectType.instanceObject
                Dim mObj As RMA.Rhino.MRhinoObject() = New RMA.Rhino.MRhinoObject(0) {}
                mObj(0) = rhinoObject
                curveResult.mObjectes = mObj
                curveResult.ObjectName = instanceName
                curveResult.LayerName = layerName
                target = curveResult

                Return True
            End If

        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns the largest single face area found over all breps, with index set to the brep that
    ''' holds that face. Face areas are compared one by one and never summed. For breps with faces
    ''' of 10 and 30 and of 20, the result is 30 with index 0.
    ''' </summary>
    Private Function FindLargestArea(breps As RMA.OpenNURBS.OnBrep(), ByRef index As Integer) As Double

        Dim area1 As Double = Double.MinValue
        If breps Is Nothing Then Return 0.0
        If breps.Length = 0 Then Return 0.0

        ' index is reset to -1 only after the null and empty checks, so those early exits leave
        ' the caller's value unchanged.
        index = -1

        For i1 As Integer = 0 To breps.Length - 1

            Dim mMassProperties As RMA.OpenNURBS.OnMassProperties
            Dim brep1 As RMA.OpenNURBS.OnBrep = breps(i1)

            Dim FaceCount As Integer = brep1.m_F.Count()
            ' Returns 0.0 as soon as a brep with no faces is reached, dropping any area already
            ' found in earlier breps.
            If FaceCount < 1 Or brep1 Is Nothing Then Return 0.0

            mMassProperties = New RMA.OpenNURBS.OnMassProperties()
            For i2 As Integer = 0 To FaceCount - 1

                Dim area As Double = 0.0
                Dim face As RMA.OpenNURBS.IOnBrepFace = brep1.m_F(i2)
                ' Each face is treated as a surface to get its area, and the same mass-properties
                ' object is reused for every face.
                Dim bl As Boolean = (CType(face, RMA.OpenNURBS.IOnSurface)).AreaMassProperties(mMassProperties)
                area = mMassProperties.Area()
                If area > area1 Then
                    area1 = area
                    index = i1
                End If
            Next

        Next

        Return area1

    End Function

    ''' <summary>
    ''' Returns the largest enclosed area among the curves that are closed and planar within 0.001,
    ''' with index set to that curve's position. Skipped curves never change the result. If none
    ''' qualify, Double.MinValue is returned. Unlike the brep overload, index is not reset here and
    ''' keeps the caller's value when nothing qualifies.
    ''' </summary>
    Private Function FindLargestArea(curves As RMA.OpenNURBS.OnCurve(), ByRef index As Integer) As Double

        Dim area1 As Double = Double.MinValue
        If curves Is Nothing Then Return 0.0
        If curves.Length = 0 Then Return 0.0

        For i1 As Integer = 0 To curves.Length - 1
            Dim curve1 As RMA.OpenNURBS.OnCurve = curves(i1)

            If curve1 Is Nothing Then
                Continue For
            End If

            If Not curve1.IsClosed() Then
                Continue For
            End If

            Dim plane As RMA.OpenNURBS.OnPlane = New RMA.OpenNURBS.OnPlane()

            If Not (curve1.IsPlanar(plane, 0.001)) Then
                Continue For
            End If

            Dim mp As RMA.OpenNURBS.OnMassProperties = New RMA.OpenNURBS.OnMassProperties()
            ' The area is measured in the curve's own plane, using the origin and normal found by
            ' IsPlanar.
            Dim bl As Boolean = curve1.AreaMassProperties(plane.origin, plane.Normal(), mp)
            plane.SetOrigin(mp.Centroid())

            If mp.Area() > area1 Then
                area1 = mp.Area()
                index = i1
            End If
        Next

        Return area1

    End Function

    ''' <summary>
    ''' Fills target as a brep entry using a copy of brep and the document object with objectId. Any
    ''' exception while filling it gives False instead of being thrown.
    ''' </summary>
    Private Function TrySetBrepObject(brep As RMA.OpenNURBS.OnBrep, objectId As Guid, ByRef target As ListObject) As Boolean
        If brep Is Nothing Then Return False

        Try
            ' The type and brep copy are written before the lookup. A False result for an unknown
            ' id can therefore still leave target partly filled.
            target.type = ListObjectType.brepObject
            target.brep = brep.Duplicate()
            Dim mobj As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.LookupObject(objectId)

            If mobj Is Nothing Then Return False

            ' The single document object is wrapped in an array, so mObjectes has the same shape
            ' for single objects and for groups.
            target.mObjectes = New RMA.Rhino.MRhinoObject() {mobj}
            target.indexFace = 0
            target.LayerName = GetLayerName(mobj)
            target.ObjectName = GetObjectName(mobj)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Surface version of TrySetBrepObject, without the exception guard. The surface is copied with
    ''' DuplicateSurface.
    ''' </summary>
    Private Function TrySetSurfaceObject(surface As RMA.OpenNURBS.OnSurface, objectId As Guid, ByRef target As ListObject) As Boolean
        If surface Is Nothing Then Return False

        target.type = ListObjectType.surfaceObject
        target.surface = surface.DuplicateSurface()

        Dim mobj As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.LookupObject(objectId)

        If mobj Is Nothing Then Return False
        target.mObjectes = New RMA.Rhino.MRhinoObject() {mobj}

        target.indexFace = 0

        target.LayerName = GetLayerName(mobj)
        target.ObjectName = GetObjectName(mobj)

        Return True
    End Function

    ''' <summary>
    ''' Curve version of the same pattern. The curve is copied with DuplicateCurve, and target is
    ''' partly written before the document lookup can fail.
    ''' </summary>
    Private Function TrySetCurveObject(curve As RMA.OpenNURBS.OnCurve, objectId As Guid, ByRef target As ListObject) As Boolean
        If curve Is Nothing Then Return False

        target.type = ListObjectType.curveObject
        target.curve = curve.DuplicateCurve()

        Dim mobj As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.LookupObject(objectId)

        If mobj Is Nothing Then Return False
        target.mObjectes = New RMA.Rhino.MRhinoObject() {mobj}

        target.indexFace = 0

        target.LayerName = GetLayerName(mobj)
        target.ObjectName = GetObjectName(mobj)

        Return True
    End Function

End Class
End Namespace
