' Runs an interactive Rhino selection loop that turns picked closed curves, groups and block
' instances into nesting entries in the shared CurveGeometryHelpers.Parts list, each tagged with
' the current quantity k and a text dot drawn by the conduit. Block instances are exploded, their
' curve pieces merged, and copies are added to the document as a new group at the instance's
' insertion point, so they then follow the same group path as ordinary groups. Each group is
' registered in _groupIndices the first time it is seen; later picks of it only refresh an
' existing entry. After selection ends, the quantities are summed into RetryCount and the preview
' label is rewritten. AddOrUpdateEntry is the single place where entries get their dot and are
' inserted or replaced by ObjectId.
Imports RMA
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False on cancel, when a picked group reports no members, or when no parts were
    ''' collected; otherwise True. It resets blocksABorrar and clears NestedParts before picking
    ''' starts.
    ''' </summary>
    Private Function PickObjects() As Boolean
        blocksABorrar = New List(Of MRhinoObject)
        ReleaseCapture()
        CurveGeometryHelpers.Conduit.Enable()
        ' k is the quantity given to every object picked after it is set; it starts at 1 and stays
        ' until the user changes the option.
        Dim k As Integer = 1
        NestedParts.Clear()
        Dim get1 As New MRhinoGetObject
        get1.EnableGroupSelect(True)
        get1.EnablePreSelect(False)
        Dim hasoption As Boolean = False
        Dim NumberOpt As New MRhinoGet.IntegerOption(k)
        While True
            Dim result As IRhinoGet.result

            ' Options are cleared and re-added on every pass, so IndexOp always matches the option
            ' index that this GetObjects call reports.
            get1.ClearCommandOptions()
            Dim IndexOp As Integer = get1.AddCommandOptionInteger(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(17237))), NumberOpt)
            Dim prompt As String = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(20524))
            get1.SetCommandPrompt(prompt)
            get1.EnableSubObjectSelect(False)
            get1.EnableSubObjectSelect(False)
            Dim geometryfilter(1) As IRhinoGetObject.GEOMETRY_TYPE_FILTER
            ' filter curves and block instances
            geometryfilter(0) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object
            geometryfilter(1) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.instance_reference
            get1.SetGeometryFilter(geometryfilter)
            ' AcceptNothing lets Enter with an empty selection return the nothing result, which is
            ' the normal way to finish the loop.
            get1.AcceptNothing()

            result = CType(get1.GetObjects(1, 0), IRhinoGet.result)

            ' Nothing finishes picking, cancel returns False, an option may update k, and objects
            ' are processed.
            If (result = IRhinoGet.result.[nothing]) Then
                Exit While
            ElseIf (result = IRhinoGet.result.cancel) Then
                Return False
            ElseIf result = IRhinoGet.result.[option] Then
                ' A new k affects only objects picked later; entries already in Parts keep their
                ' earlier quantity.
                If get1.Option.m_option_index = IndexOp Then
                    k = CInt(get1.Option.m_number_option_value)
                End If
            End If
            If (result = IRhinoGet.result.[object]) Then
                Dim i As Integer
                For i = 0 To get1.ObjectCount() - 1
                    Dim obj_ref As MRhinoObjRef = get1.Object(i)
                    Dim item As New CurveGeometryHelpers.NestItem
                    ' The geometry filter admits only curves and instance references, so a
                    ' reference without a curve is handled as a block instance.
                    If obj_ref.Curve() Is Nothing Then
                        Dim iref As IRhinoInstanceObject = MRhinoInstanceObject.ConstCast(get1.Object(i).Object())
                        ' Transforming the origin by InstanceXform yields the instance's insertion
                        ' point, mp, which is used later to position the exploded pieces.
                        Dim mp As New OpenNURBS.On3dPoint(OpenNURBS.OnUtil.On_origin)
                        mp.Transform(iref.InstanceXform)
                        Dim j As Integer

                        Dim arrayobj As New RMA.Rhino.ArrayMRhinoInstanceObjectPiece
                        Dim ni As Integer = iref.Explode(arrayobj, True)
                        Dim lst As New List(Of OpenNURBS.OnCurve)
                        Dim atts As OpenNURBS.On3dmObjectAttributes = New OpenNURBS.On3dmObjectAttributes

                        ' A fresh empty group is created for each instance; all rebuilt pieces
                        ' join it, so the code below treats the block like any picked group.
                        Dim index As Integer = (RhUtil.RhinoApp().ActiveDoc.m_group_table).AddGroup(New OpenNURBS.OnGroup)
                        Dim lados As New List(Of MRhinoObject)

                        ' Invisible pieces and invalid curves are skipped. Non-curve pieces go
                        ' straight to lados, and atts ends up holding the attributes of the last
                        ' curve piece, which are then applied to every merged curve.
                        For j = 0 To arrayobj.Count - 1
                            Dim o As MRhinoObject = arrayobj(j).m_Object.DuplicateRhinoObject()
                            If Not o.IsVisible() Then
                                Continue For
                            End If
                            If o.Geometry.ObjectType() = OpenNURBS.IOn.object_type.curve_object Then
                                Dim objref As New MRhinoObjRef(o)
                                atts = New MRhinoObjectAttributes(o.Attributes)
                                Dim op As OpenNURBS.OnCurve = objref.Curve.DuplicateCurve()
                                If op.IsValid() = False Then
                                    Continue For
                                End If
                                lst.Add(op)
                            Else
                                lados.Add(o)
                            End If
                        Next
                        Dim newicurvearra As OpenNURBS.OnCurve() = Nothing

                        If lst.Count >= 1 Then
                            ' All curve pieces are merged in a single call; if the merge fails or
                            ' returns no array, the instance is skipped and the loop moves to the
                            ' next picked object.
                            Dim mi As Boolean = RhUtil.RhinoMergeCurves(lst.ToArray(), newicurvearra)
                            If Not mi OrElse newicurvearra Is Nothing Then
                                Continue For
                            End If

                            For z As Integer = 0 To newicurvearra.Length - 1
                                Dim objmlar As New MRhinoCurveObject
                                objmlar.SetCurve(newicurvearra(z))
                                Dim pass As Boolean = objmlar.ModifyAttributes(atts)
                                lados.Add(objmlar)
                            Next
                        Else
                            ' An instance with no usable curve pieces is reported by its id, moved
                            ' 500 units along X, turned white and selected, then skipped, so it
                            ' never becomes a part.
                            RhUtil.RhinoApp.Print(String.Format(StringResources2.GetString(20571), obj_ref.ObjectUuid.ToString))

                            Dim attrs As IRhinoObjectAttributes = obj_ref.Object.Attributes
                            Dim m_attr As New MRhinoObjectAttributes(attrs)
                            m_attr.m_color = New OpenNURBS.OnColor(255, 255, 255)
                            Dim m_xform As New OpenNURBS.OnXform()
                            m_xform.Translation(New OpenNURBS.On3dVector(500, 0, 0))
                            RhUtil.RhinoApp().ActiveDoc.TransformObject(obj_ref, m_xform, False)
                            Dim res As Boolean = RhUtil.RhinoApp().ActiveDoc.ModifyObjectAttributes(obj_ref, m_attr)
                            Dim sel As Integer = obj_ref.Object.Select(True)
                            Continue For

                        End If
                        ' Each piece joins the new group, is moved by the vector from the origin
                        ' to mp, and is added to the document and to blocksABorrar. For example,
                        ' an insertion point of (100,50,0) shifts each piece by (100,50,0).
                        ' obj_ref ends up pointing at the last piece, so the group check below
                        ' sees the new group.
                        For j = 0 To lados.Count - 1

                            Dim objlado As MRhinoObject = lados(j)

                            Dim atributos As New MRhinoObjectAttributes(objlado.Attributes)
                            atributos.AddToGroup(index)
                            Dim xf As New OpenNURBS.OnXform
                            xf.Translation(mp - OpenNURBS.OnUtil.On_origin)
                            Dim ot As Boolean = objlado.ModifyAttributes(atributos)
                            objlado = RhUtil.RhinoApp.ActiveDoc.TransformObject(objlado, xf, True, True, True)
                            Dim bb As Boolean = RhUtil.RhinoApp.ActiveDoc.AddObject(objlado)
                            blocksABorrar.Add(objlado)
                            obj_ref = New MRhinoObjRef(objlado)
                        Next
                        ' blockStruct pairs the new group index with the original instance, and
                        ' the pair is kept in blocksList.
                        Dim nn As New blockStruct
                        nn.grupIndex = index
                        nn.iref = iref

                        blocksList.Add(nn)
                    End If
                    ' For a grouped object, TopGroup decides whether this group already has an
                    ' entry. In that case the code updates the entry whose ObjectId equals the
                    ' picked object's uuid, which works only when the pick is the group's largest
                    ' closed curve.
                    If obj_ref.Object.Attributes.GroupCount() > 0 Then
                        Dim topgro As Integer = obj_ref.Object.Attributes.TopGroup()
                        If (_groupIndices.Contains(topgro) = True) Then
                            Dim id As Guid = obj_ref.Object.Attributes.m_uuid

                            For j As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1

                                If (CurveGeometryHelpers.Parts.Item(j).ObjectId = id) Then
                                    Dim object1 As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(id)
                                    If object1 Is Nothing Then
                                        Exit For
                                    End If
                                    Dim dot1 As New OpenNURBS.OnTextDot

                                    dot1.SetPoint(object1.BoundingBox.Center())

                                    dot1.SetTextString(k.ToString)

                                    item = CurveGeometryHelpers.Parts(j)
                                    item.Quantity = k
                                    item.TextDot = dot1
                                    CurveGeometryHelpers.Parts.Item(j) = item
                                    Exit For
                                End If
                            Next

                        Else
                            ' On first sight the members are fetched twice: members is filtered in
                            ' place down to closed curves, while members2 keeps them all. For a
                            ' group of 3 members with 2 closed, ObjectIds holds 3 ids, GroupIndex
                            ' is 3, and 2 objects go to _nestedObjects.
                            _groupIndices.Add(topgro)

                            Dim g As IRhinoGroup = RhUtil.RhinoApp().ActiveDoc().m_group_table(topgro)
                            Dim members As MRhinoObject() = Nothing
                            Dim members2 As MRhinoObject() = Nothing
                            g.Members(members)
                            ' A group with no members ends the whole pick with False, not only
                            ' this object.
                            If members Is Nothing Then
                                Return False
                            End If
                            g.Members(members2)
                            If CurveGeometryHelpers.FilterClosedCurves(members, members) = False Then
                                Continue For
                            End If
                            ' The largest closed curve becomes the entry's ObjectId, which
                            ' AddOrUpdateEntry later uses to find duplicates and to place the dot.
                            Dim mainobject As MRhinoObject = CurveGeometryHelpers.FindLargestClosedCurve(members)
                            If mainobject Is Nothing Then
                                Continue For
                            End If
                            Dim reff As New MRhinoObjRef(mainobject)
                            item.ObjectId = reff.m_uuid
                            item.Quantity = k

                            item.GroupIndex = members2.Length
                            item.ObjectIds = New List(Of System.Guid)
                            For q As Integer = 0 To members2.Length - 1
                                Dim reff2 As New MRhinoObjRef(members2(q))
                                Dim vv As Guid = reff2.m_uuid
                                item.ObjectIds.Add(vv)
                            Next
                            Dim uy As Boolean = AddOrUpdateEntry(item)
                            For q As Integer = 0 To members.Length - 1
                                _nestedObjects.Add(members(q))
                            Next

                        End If
                    Else
                        ' A loose curve is accepted only if it is closed. Criterion and
                        ' Orientation are reset to 0, and a duplicate of the object, not the
                        ' object itself, is stored in _nestedObjects.
                        Dim tmp11 As OpenNURBS.OnCurve = Nothing
                        tmp11 = obj_ref.Curve.DuplicateCurve()
                        If Not tmp11.IsClosed Then
                            Continue For
                        End If
                        item.ObjectId = obj_ref.Object.Attributes.m_uuid
                        item.Quantity = k
                        item.Criterion = 0
                        item.Orientation = 0
                        AddOrUpdateEntry(item)
                        _nestedObjects.Add(obj_ref.Object.DuplicateRhinoObject())

                    End If
                Next
                ' After each batch, the dots of every entry, not only the new ones, go to the
                ' conduit, and Regen redraws them.
                Dim lista As New List(Of OpenNURBS.OnTextDot)
                For Each jkl As CurveGeometryHelpers.NestItem In CurveGeometryHelpers.Parts
                    lista.Add(jkl.TextDot)
                Next
                If lista.Count > 0 Then
                    CurveGeometryHelpers.Conduit.setdot(lista.ToArray())

                End If
                RhUtil.RhinoApp.ActiveDoc.Regen()
            End If
        End While
        ' With no parts collected, a message is printed and the dialog does not proceed.
        If CurveGeometryHelpers.Parts.Count = 0 Then

            Dim msg As String = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(20634)) & StringResources2.GetString(601)
            RhUtil.RhinoApp.Print(msg)
            Return False
        End If
        ' The message includes _currentSheet and is printed only when that value is nonzero.
        If _currentSheet <> 0 Then
            Dim msg As String = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(20745)) & StringResources2.GetString(601), _currentSheet)
            RhUtil.RhinoApp.Print(msg)
        End If
        ' RetryCount becomes the sum of all quantities; two parts with quantities 2 and 3 give 5.
        CurveGeometryHelpers.RetryCount = 0
        For i As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1
            Dim hh As Integer = CurveGeometryHelpers.RetryCount
            Dim ty As CurveGeometryHelpers.NestItem = CurveGeometryHelpers.Parts(i)
            CurveGeometryHelpers.RetryCount = hh + ty.Quantity

        Next
        ' The label shows the number of distinct parts followed by the total quantity computed
        ' above.
        PreviewLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14245)) & StringResources2.GetString(8832) & CurveGeometryHelpers.Parts.Count.ToString & StringResources2.GetString(20866) _
            & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(20871)) & StringResources2.GetString(8832) & CurveGeometryHelpers.RetryCount.ToString & StringResources2.GetString(20898)
        Return True

    End Function
    ''' <summary>
    ''' Returns False without touching Parts when ObjectId is not found in the document. Otherwise
    ''' the entry gets a dot at the bounding-box center showing its quantity, every entry with the
    ''' same ObjectId is replaced, and the entry is appended only when none matched.
    ''' </summary>
    Private Function AddOrUpdateEntry(ByVal entry As CurveGeometryHelpers.NestItem) As Boolean
        Dim object1 As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(entry.ObjectId)

        If object1 Is Nothing Then
            Return False
        End If
        Dim dot1 As New OpenNURBS.OnTextDot

        dot1.SetPoint(object1.BoundingBox.Center())

        dot1.SetTextString(entry.Quantity.ToString)

        entry.TextDot = dot1

        Dim y2 As Boolean = False
        For i As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1
            If (CurveGeometryHelpers.Parts.Item(i).ObjectId = entry.ObjectId) Then
                CurveGeometryHelpers.Parts.Item(i) = entry
                y2 = True
            End If
        Next

        If (y2 = False) Then
            CurveGeometryHelpers.Parts.Add(entry)
        End If
        Return True
    End Function

End Class
End Namespace
