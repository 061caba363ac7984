' Defines a Rhino command that offsets selected curves on both sides by two separate distances. It
' uses one selection prompt and then an option prompt that loops until the user presses Enter or
' cancels. On Enter, each planar curve is offset inward and outward in its own plane. The pieces
' of each offset are merged and added to the document with the source curve's attributes. The
' optional grouping and deletion of the source curves rely on state set during that loop.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RMA.Rhino.RhUtil
Imports CurveTools

Namespace RhinoNest
''' <summary>
''' The public fields live on the command instance, so the distances and preset index carry over
''' from one run of the command to the next.
''' </summary>
Public Class RhinoNestOffset
    Inherits MRhinoCommand

    ''' <summary>
    ''' A stored zero becomes 1 at the start of each run, so the first run starts with both
    ''' distances at 1.
    ''' </summary>
    Public inValue, outValue As Double
    ''' <summary>
    ''' This is the index into the Preset list, and 0 means Value (manual entry); it starts on the
    ''' 1.22 preset.
    ''' </summary>
    Public m_list_index As Integer = 1
    Public rebuil As Integer

    Public Overrides Function CommandUUID() As Guid
        Dim a As New Guid("EA84FC31-E5FC-4212-8AB2-4D4D40372E14")
        Return a
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "OffsetCurve"
    End Function

    Public Overrides Function LocalCommandName() As String
        Return Me.EnglishCommandName()
    End Function

    ''' <summary>
    ''' The steps run in order: license check, curve selection, the option loop, then optional
    ''' deletion of the sources and a redraw.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        If Not RhinoNestTools.GlobalFunction.license.IsValid() Then
            RhinoNestTools.GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If

        Dim rc As IRhinoGet.result
        Dim go As MRhinoGetObject
        Dim go2 As MRhinoGet.DoubleOption
        Dim go3 As MRhinoGet.DoubleOption

        ' Each entry of options lines up with the entry at the same index in presets; the zero at
        ' index 0 is never applied, because Value leaves the typed distances alone.
        Dim options(4) As MRhinoCommandOptionValue
        options(0) = New MRhinoCommandOptionValue("Value")
        options(1) = New MRhinoCommandOptionValue("1.22mm")
        options(2) = New MRhinoCommandOptionValue("1.27mm")
        options(3) = New MRhinoCommandOptionValue("1.32mm")
        options(4) = New MRhinoCommandOptionValue("1.52mm")
        Dim presets() As Double = {0, 1.22, 1.27, 1.32, 1.52}

        go = New MRhinoGetObject()

        Dim new_objects As List(Of MRhinoObjRef) = New List(Of MRhinoObjRef)
        go.SetCommandPrompt("Select curves to offset")
        go.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object)

        go.EnablePreSelect(True)
        go.EnableSubObjectSelect(False)
        ' At least one curve is required, and 0 as the maximum allows any number; pre-selected
        ' curves are accepted.
        rc = go.GetObjects(1, 0)
        If go.CommandResult() <> IRhinoCommand.result.success Then Return go.CommandResult()
        If outValue = 0 Then outValue = 1
        If inValue = 0 Then inValue = 1

        go2 = New MRhinoGet.DoubleOption(outValue)
        go3 = New MRhinoGet.DoubleOption(inValue)
        Dim boolcheck As MRhinoGet.BooleanOption = New MRhinoGet.BooleanOption(False)
        Dim boolcheck2 As MRhinoGet.BooleanOption = New MRhinoGet.BooleanOption(False)

        Dim go0 As MRhinoGetOption = New MRhinoGetOption()
        ' Accepting nothing lets a bare Enter return the nothing result, which is the only result
        ' that runs the offsets.
        go0.AcceptNothing(True)
        Dim rs0 As IRhinoGet.result
        Dim option_boolean, idx_list, option_boolean2, idx_outer, idx_inner As Integer
        ' Holds one flag per selected curve, set only when at least one offset curve from that
        ' source was added; SameObject deletion reads these flags.
        Dim offset_done(go.ObjectCount - 1) As Boolean

        ' Changing an option sets the distances and loops back to the prompt without offsetting;
        ' only Enter reaches the offset code and exits, and cancel leaves the command without
        ' changes.
        Do
            go0.ClearCommandOptions()

            go0.SetCommandPrompt("Enter offset distance through mouse click")

            ' Both distance options are limited to 0 through 99.9.
            idx_outer = go0.AddCommandOptionNumber(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(27551))), go2, CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(27582)), False, 0, 99.9)

            idx_inner = go0.AddCommandOptionNumber(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(27607))), go3, CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(27582)), False, 0, 99.9)

            idx_list = go0.AddCommandOptionList(New MRhinoCommandOptionName("Preset"), options, m_list_index)

            option_boolean = go0.AddCommandOptionToggle(New MRhinoCommandOptionName("SameObject"), New MRhinoCommandOptionValue("Yes"), New MRhinoCommandOptionValue("No"), boolcheck.Value, boolcheck)

            option_boolean2 = go0.AddCommandOptionToggle(New MRhinoCommandOptionName("Group"), New MRhinoCommandOptionValue("Yes"), New MRhinoCommandOptionValue("No"), boolcheck2.Value, boolcheck2)

            rs0 = go0.GetOption
            If rs0 = IRhinoGet.result.cancel Then Return IRhinoCommand.result.cancel

            If rs0 = RMA.Rhino.IRhinoGet.result.option Then
                Dim opt As RMA.Rhino.IRhinoCommandOption = go0.Option()
                Dim idx_option As Integer = opt.m_option_index

                ' A preset other than Value sets both distances, then re-shows the prompt with the
                ' new index current.
                If idx_option = idx_list Then
                    ' For example, picking the third entry (index 2) sets both the outer and inner
                    ' distances to 1.27.
                    m_list_index = opt.m_list_option_current
                    If m_list_index > 0 Then
                        go2.Value = presets(m_list_index)
                        go3.Value = presets(m_list_index)
                    End If

                    Continue Do
                End If

                ' The prompt repeats only when both distances are non-positive; one zero distance
                ' just skips that side.
                If go2.Value <= 0 And go3.Value <= 0 Then
                    RhinoApp.Print("Please enter correct offset distance ")
                    Continue Do
                End If
            End If

            outValue = go2.Value
            inValue = go3.Value

            Dim count As Integer = 0
            Dim count_fail As Integer = 0

            Dim new_offset_list As List(Of OnCurve) = New List(Of OnCurve)

            If rs0 = IRhinoGet.result.nothing Then

                For i As Integer = 0 To go.ObjectCount - 1
                    Dim objref As MRhinoObjRef = New MRhinoObjRef(go.Object(i))

                    Dim attr As MRhinoObjectAttributes = Nothing
                    attr = New MRhinoObjectAttributes(objref.Object.Attributes)

                    ' Uses the curve's top group, or a new group if it has none, so every new
                    ' curve without a group gets its own group. The source joins the group, and
                    ' its offsets share it through attr.
                    If boolcheck2.Value Then
                        Dim param_group As Integer = objref.Object.Attributes.TopGroup()

                        If param_group < 0 Then

                            param_group = RhinoApp.ActiveDoc().m_group_table.AddGroup(New OnGroup)
                        End If

                        attr.AddToGroup(param_group)

                        RhinoApp.ActiveDoc().ModifyObjectAttributes(objref, attr)

                    End If

                    Dim curve As IOnCurve = go.Object(i).Curve()
                    Dim objrhc() As RMA.OpenNURBS.OnCurve = Nothing
                    Dim direction_switch As New On3dVector
                    Dim temp_dir As New On3dVector
                    Dim Myplane As New OnPlane
                    Dim tan_plane As On3dVector
                    Dim interval_cur_offset As On3dPoint
                    Dim temp_tangent As On3dVector

                    Dim t_param As Double
                    ' Curves that are not planar within 0.001 are skipped and counted in
                    ' count_fail.
                    If curve.IsPlanar(Myplane, 0.001) Then

                        'calculate negative offset value
                        interval_cur_offset = New On3dPoint
                        temp_tangent = New On3dVector

                        Dim param_interval As OnInterval = curve.Domain()

                        ' Samples at 5.1% into the domain, so a domain of [0, 10] gives t_param =
                        ' 0.51; the tangent and point found there pick the offset sides.
                        t_param = param_interval.Min() + (param_interval.Max() - param_interval.Min()) * 0.051
                        curve.EvTangent(t_param, interval_cur_offset, temp_tangent)
                        ' Tangent crossed with the plane normal gives an in-plane vector
                        ' perpendicular to the curve at that point, normalized to unit length.
                        direction_switch = OnUtil.ON_CrossProduct(temp_tangent, Myplane.Normal)
                        direction_switch.Unitize()

                        If go3.Value > 0 Then

                            ' The side point lies one unit along the negative of that vector, and
                            ' the plane normal is passed unchanged. Both sides take sharp corners
                            ' (corner style 1).
                            Dim idx_intype As Integer = RhUtil.RhinoOffsetCurve(curve, go3.Value, interval_cur_offset - direction_switch, Myplane.Normal, 1, RhinoApp.ActiveDoc.AbsoluteTolerance, objrhc)

                            ' The same array is passed in both positions, so a successful merge
                            ' replaces objrhc with the merged curves, and a failed merge leaves
                            ' the original pieces.
                            Dim checkObjectMerged As Boolean = fncAllCurveMerge(objrhc, objrhc)

                            ' A null result gives an upper bound of -1, so the loop body is
                            ' skipped.
                            For z As Integer = 0 To If(objrhc Is Nothing, 0, objrhc.Length) - 1
                                If objrhc(z).IsValid Then
                                    Dim new_obj = context.m_doc.AddCurveObject(objrhc(z), attr)
                                    If new_obj IsNot Nothing Then offset_done(i) = True

                                End If

                            Next

                        End If
                        'calculate offset opposite direction

                        tan_plane = New On3dVector(Myplane.Normal)
                        ' The outer offset uses the reversed normal and a side point go2.Value
                        ' units along the positive perpendicular, the side opposite the inner
                        ' offset.
                        tan_plane.Reverse()
                        Dim new_offset() As OnCurve = Nothing

                        If go2.Value > 0 Then
                            RhUtil.RhinoOffsetCurve(curve, go2.Value, interval_cur_offset + direction_switch * go2.Value, tan_plane, 1, RhinoApp.ActiveDoc.AbsoluteTolerance, new_offset)

                            Dim checkObjectMerged As Boolean = fncAllCurveMerge(new_offset, new_offset)

                            For z As Integer = 0 To If(new_offset Is Nothing, 0, new_offset.Length) - 1
                                If new_offset(z).IsValid Then
                                    Dim new_obj = context.m_doc.AddCurveObject(new_offset(z), attr)
                                    If new_obj IsNot Nothing Then offset_done(i) = True

                                End If

                            Next

                        End If

                    Else
                        ' A skipped curve also leaves its offset_done flag false, so SameObject
                        ' never deletes it.
                        count_fail += 1
                    End If

                Next
                If count_fail > 0 Then
                    RhinoApp.Print(String.Format("Number of curves can be offset {0}", count_fail))
                End If

                ' Leaving the loop here means the offsets run only once per command.
                Exit Do

            End If
        Loop

        ' Deletes only the sources that produced at least one offset, so curves that failed or
        ' were skipped stay in the document.
        If boolcheck.Value = True Then

            Dim x As Integer
            For x = 0 To go.ObjectCount - 1
                If Not offset_done(x) Then Continue For
                Dim objref As MRhinoObjRef = New MRhinoObjRef(go.Object(x))
                Dim rc2 As Boolean = RhinoApp.ActiveDoc().DeleteObject(objref)

            Next

        End If

        RhinoApp.ActiveDoc().Redraw()
        Return IRhinoCommand.result.success

    End Function

    ''' <summary>
    ''' Returns False and leaves curveMerge unassigned for a null array. A single curve is returned
    ''' as is. Otherwise the curves are joined within the document's absolute tolerance.
    ''' </summary>
    Private Function fncAllCurveMerge(ByVal _allcurves_() As OnCurve, ByRef curveMerge() As OnCurve) As Boolean
        If _allcurves_ Is Nothing Then Return False
        If _allcurves_.Length = 1 Then
            curveMerge = _allcurves_
            Return True
        End If
        Dim merged() As OnCurve = Nothing
        ' On a failed merge curveMerge is not assigned, so a caller passing the same array keeps
        ' its unmerged pieces.
        If RhUtil.RhinoMergeCurves(_allcurves_, merged, RhinoApp.ActiveDoc.AbsoluteTolerance) AndAlso merged IsNot Nothing Then
            curveMerge = merged
            Return True
        End If
        Return False

    End Function

End Class

End Namespace
