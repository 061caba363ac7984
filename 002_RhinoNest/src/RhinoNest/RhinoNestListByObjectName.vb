' Adds a label to each picked object, built from the object's name attribute, through
' CurveGeometryHelpers. Saved settings seed a label mode, a number, a name prefix and three
' toggles. These are offered as options on a repeating selection prompt. Once objects are picked,
' curves are labeled only when they are outermost in their group. Other geometry gets a plane from
' the largest planar face of its brep form. Each group is labeled once, then the current option
' values are written back to settings so the next run starts from them.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools.GlobalFunction
Imports CurveTools

Namespace RhinoNest
Public Class RhinoNestListByObjectName
    Inherits MRhinoCommand
    ''' <summary>
    ''' Rhino identifies the command by this GUID, read from resource 27003; the string must parse
    ''' as a GUID or New Guid throws.
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid(StringResources2.GetString(27003))
    End Function

    ''' <summary>
    ''' Both command names come from resource 27080, the English one through LookupResource and the
    ''' local one through GetLocalizedString.
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource(StringResources2.GetString(27080))
    End Function

    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(27080))
    End Function

    ''' <summary>
    ''' Prompts for objects in a loop where option clicks update local state and re-prompt, and a
    ''' completed selection labels everything, saves settings and returns.
    ''' </summary>
    Public Overrides Function RunCommand(context As IRhinoCommandContext) As IRhinoCommand.result
        '授权判断
        If Not license.IsValid() Then
            license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If

        '列表排序选项
        Dim isByGroupText As String
        Dim addInputText As String
        Dim addLayerNameText As String
        Dim IsAddGroup As Boolean = False
        Dim _listvalues() As MRhinoCommandOptionValue
        Dim countdefault As Integer = 0
        Dim countValue As Double = 1
        Dim addNameBeforeNum As String = ""
        Dim addInputToPartName As Boolean = False
        Dim IsByGroup As Boolean = True
        Dim IsAddLayerName As Boolean = True


        ' countdefault is the label mode used by the dispatch below: 0 or less adds a dot, 1 adds
        ' text along or centered on the object, and 2 places copies.
        countdefault = CInt(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(26738)))
        countValue = CDbl(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(26753)))
        ' A saved value of 0 is treated as unset and replaced by 1, so the number option starts
        ' from a usable value.
        If countValue = 0 Then
            countValue = 1
        End If

        addNameBeforeNum = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(26768))

        '是否嵌套在名称之后
        addInputText = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(26785))
        ' An empty setting means False; otherwise CBool parses the "True"/"False" text that
        ' Boolean.ToString wrote at the end of a previous run.
        If String.IsNullOrEmpty(addInputText) Then
            addInputToPartName = False
        Else
            addInputToPartName = CBool(addInputText)
        End If

        '是否按组归类
        isByGroupText = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(27125))
        If String.IsNullOrEmpty(isByGroupText) Then
            IsByGroup = False
        Else
            IsByGroup = CBool(isByGroupText)
        End If
        '是否为零件添加图层名
        addLayerNameText = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(26806))
        If String.IsNullOrEmpty(addLayerNameText) Then
            IsAddLayerName = False
        Else
            IsAddLayerName = CBool(addLayerNameText)
        End If
        '输入数据列表
        ReDim _listvalues(2)
        _listvalues(0) = New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26827)))
        _listvalues(1) = New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26836)))
        _listvalues(2) = New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26847)))

        '设置参数输入值
        Dim sortOption As New MRhinoGet.DoubleOption(countValue)
        Dim optionDefault As Integer = 0
        Dim BooleanAddName As New MRhinoGet.BooleanOption(addInputToPartName)
        Dim BooleanAddGroup As New MRhinoGet.BooleanOption(IsByGroup)
        Dim BooleanAddLayerName As New MRhinoGet.BooleanOption(IsAddLayerName)
        ' A saved prefix takes precedence over the localized default name shown on the toggle.
        Dim _default_name As String = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13749))
        If Not String.IsNullOrEmpty(addNameBeforeNum) Then
            _default_name = addNameBeforeNum
        End If

        '选择零件
        Dim go As MRhinoGetObject
        go = New MRhinoGetObject
        Dim strMsg As String = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13968)))

        go.SetCommandPrompt(strMsg)
        ' Options are rebuilt on every pass because which options appear depends on the current
        ' mode.
        While True

            ' Clearing first keeps options from the previous pass from piling up alongside the new
            ' ones.
            go.ClearCommandOptions()
            go.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.any_object)    '整理是所有物体
            go.EnableGroupSelect(True)
            go.EnablePreSelect(True)
            go.EnableSubObjectSelect(False)
            ' A typed string matches none of the result branches below, so the loop simply prompts
            ' again.
            go.AcceptString()


            ' The returned index is compared with m_option_index after an option result to tell
            ' which option was clicked.
            Dim getListOption As Integer = go.AddCommandOptionList(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26872))), _listvalues, countdefault)
            Dim getNumberOption As Double
            ' The number option is offered only in modes 1 and 2; in mode 0 it is hidden and its
            ' value is not read.
            If (countdefault = 1 Or countdefault = 2) Then
                getNumberOption = go.AddCommandOptionNumber(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26883))), sortOption)
            End If

            '分组
            Dim getBooleanOption As Integer = go.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(27144))), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26087))), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26096))), BooleanAddGroup.Value, BooleanAddGroup)

            '是否添加图层名
            Dim getBooleanNameOption As Integer = go.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26894))), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26087))), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26096))), BooleanAddLayerName.Value, BooleanAddLayerName)
            'default_name
            Dim getDefaultNameOption As Integer = go.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26913))), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26087))), New MRhinoCommandOptionValue(_default_name), BooleanAddName.Value, BooleanAddName)

            ' At least one object is required and 0 sets no upper limit; pressing Enter with
            ' nothing picked leaves the loop without labeling or saving.
            Dim res As IRhinoGet.result = go.GetObjects(1, 0)
            If res = IRhinoGet.result.cancel Then
                Return IRhinoCommand.result.cancel
            ElseIf res = IRhinoGet.result.[nothing] Then
                Exit While
            ElseIf res = IRhinoGet.result.[option] Then

                ' A new mode takes effect on the next pass, which shows or hides the number option
                ' accordingly.
                If go.Option().m_option_index = getListOption Then
                    countdefault = go.Option().m_list_option_current
                End If
                If go.Option().m_option_index = getDefaultNameOption Then

                    ' Turning the name toggle on asks for a prefix; an empty answer falls back to
                    ' the current default name, so the prefix is never empty while enabled.
                    If BooleanAddName.Value Then

                        addNameBeforeNum = InputBox(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26928)), CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26959)), addNameBeforeNum)
                        If Not String.IsNullOrEmpty(addNameBeforeNum) Then
                            _default_name = addNameBeforeNum
                        Else
                            addNameBeforeNum = _default_name
                        End If

                    End If

                End If
                ' Toggle values are copied into locals because these locals drive the helpers and
                ' the saved settings.
                If go.Option().m_option_index = getBooleanOption Then
                    IsByGroup = BooleanAddGroup.Value
                End If
                If go.Option().m_option_index = getBooleanNameOption Then
                    '是否添加图层名
                    IsAddLayerName = BooleanAddLayerName.Value
                End If


            ElseIf res = IRhinoGet.result.[object] Then
                ' Holds the top-group index of each labeled object, so later members of an already
                ' labeled group are skipped.
                Dim alreadyGetGroup As New System.Collections.Generic.List(Of Integer)
                Dim count As Integer = go.ObjectCount()
                Dim ListCount As Integer = 0
                For i As Integer = 0 To count - 1

                    Dim rhobjRef As New MRhinoObjRef(go.Object(i))
                    ' The skip check applies only to grouped objects, so ungrouped objects are
                    ' always processed even though their TopGroup value is also recorded.
                    If rhobjRef.Object().Attributes().GroupCount() > 0 Then
                        If alreadyGetGroup.Contains(rhobjRef.Object().Attributes().TopGroup()) Then
                            Continue For
                        End If
                    End If

                    If rhobjRef.GeometryType() = IRhinoObject.GEOMETRY_TYPE.curve_object Then
                        ' Inner curves of a group are neither labeled nor recorded, so the group's
                        ' outermost curve can still be labeled when reached.
                        If CurveGeometryHelpers.IsOutermostInGroup(rhobjRef) Then
                            Dim _LayerName As String = rhobjRef.Object().Attributes().m_name

                            ' An object with no name is labeled with the fallback text from
                            ' resource 27157.
                            If _LayerName = "" Then
                                _LayerName = StringResources2.GetString(27157)
                            End If

                            ' The helpers receive a new curve object carrying the picked curve and
                            ' a copy of its attributes rather than the picked object itself.
                            Dim Cr As New MRhinoCurveObject()


                            Cr.SetCurve(rhobjRef.Curve())
                            Dim modified As Boolean = Cr.ModifyAttributes(rhobjRef.Object().Attributes())


                            ' The plane starts as the active CPlane; IsPlanar, with tolerance
                            ' 0.001, can replace it with the curve's own plane.
                            Dim normal As OnPlane
                            normal = New OnPlane(RhUtil.RhinoActiveCPlane())
                            Dim isPlanar As Boolean = rhobjRef.Curve().IsPlanar(normal, 0.001)
                            ' A plane facing up or down is swapped for one at the same origin with
                            ' world X and Y axes. For normal (0,0,-1), the first test gives -1 and
                            ' the second gives 1, so the plane is replaced.
                            If normal.Normal().IsParallelTo(New On3dVector(0, 0, 1)) = 1 Or normal.Normal().IsParallelTo(New On3dVector(0, 0, -1)) = 1 Then
                                Dim normalX As New OnPlane(normal.origin, New On3dVector(1, 0, 0), New On3dVector(0, 1, 0))
                                normal = normalX
                            End If
                            Dim _name As String = ""
                            ' The prefix is prepended only when the name toggle is on, so prefix
                            ' "P" and name "A" give "PA". With the toggle off, the prefix is
                            ' cleared, and that clears the saved setting at the end.
                            If BooleanAddName.Value Then
                                _name = addNameBeforeNum
                            End If
                            If BooleanAddName.Value = False Then
                                addNameBeforeNum = ""
                            End If
                            _name = _name + _LayerName
                            Dim LayerRhino As OnLayer = Nothing
                            ' A layer object is passed only when the layer toggle is on; otherwise
                            ' the helpers receive Nothing.
                            If IsAddLayerName Then
                                LayerRhino = New OnLayer
                                LayerRhino.SetLayerName(StringResources2.GetString(26980))
                            End If
                            ' In modes 1 and 2, countValue is refreshed from the prompt so that
                            ' the saved value matches what was used.
                            If countdefault <= 0 Then

                                CurveGeometryHelpers.AddTextDot(Cr, _name, IsByGroup, LayerRhino)
                            ElseIf countdefault = 1 Then
                                countValue = sortOption.Value
                                CurveGeometryHelpers.AddTextAlongCurve(Cr, _name, countValue, normal, IsByGroup, LayerRhino)
                            ElseIf countdefault = 2 Then
                                countValue = sortOption.Value
                                CurveGeometryHelpers.PlaceTextAlongCurve(Cr, _name, countValue, normal, IsByGroup, LayerRhino)
                            End If
                            alreadyGetGroup.Add(rhobjRef.Object().Attributes().TopGroup())
                        End If
                    Else
                        ' Non-curve objects use the bare name in modes 0 and 1; only mode 2 adds
                        ' the prefix.
                        Dim _LayerName As String = rhobjRef.Object().Attributes().m_name
                        Dim normal As OnPlane
                        normal = New OnPlane(RhUtil.RhinoActiveCPlane())

                        Dim brep As OnBrep
                        ' BrepForm is taken from a duplicate and is Nothing when the geometry has
                        ' no brep form; the plane then stays the CPlane.
                        Dim brepForm As OnBrep = rhobjRef.Object().DuplicateRhinoObject().Geometry().BrepForm()
                        If Not brepForm Is Nothing Then
                            brep = New OnBrep(brepForm)
                        End If

                        If Not brep Is Nothing Then
                            ' The helper may replace the plane with that of the brep's largest
                            ' planar face.
                            CurveGeometryHelpers.TryGetLargestPlanarFacePlane(brep, normal)
                        End If
                        Dim LayerRhino As OnLayer = Nothing
                        If IsAddLayerName Then
                            LayerRhino = New OnLayer

                            LayerRhino.SetLayerName(StringResources2.GetString(26980))
                        End If
                        If _LayerName = "" Then
                            _LayerName = StringResources2.GetString(27157)
                        End If
                        If countdefault <= 0 Then

                            ' Each helper call gets its own fresh duplicate of the picked object.
                            CurveGeometryHelpers.AddTextDot(rhobjRef.Object().DuplicateRhinoObject(), _LayerName, IsByGroup, LayerRhino)
                        ElseIf countdefault = 1 Then
                            countValue = sortOption.Value
                            CurveGeometryHelpers.AddCenteredText(rhobjRef.Object().DuplicateRhinoObject(), _LayerName, normal, countValue, IsByGroup, LayerRhino)
                        ElseIf countdefault = 2 Then
                            countValue = sortOption.Value

                            Dim _name As String = ""
                            If BooleanAddName.Value Then
                                _name = addNameBeforeNum
                            End If
                            _name = _name + _LayerName
                            CurveGeometryHelpers.PlaceObjectCopies(rhobjRef.Object().DuplicateRhinoObject(), _name, normal, countValue, IsByGroup, LayerRhino)
                        End If

                        ' Non-curve objects are recorded whether or not they belong to a group.
                        alreadyGetGroup.Add(rhobjRef.Object().Attributes().TopGroup())

                    End If
                Next

                '保存选项
                CurveGeometryHelpers.WriteSetting(StringResources2.GetString(26738), countdefault.ToString)

                ' Settings are saved only after a completed selection, so cancelling or pressing
                ' Enter discards option changes. In mode 0, countValue is never refreshed, so the
                ' loaded value is written back.
                CurveGeometryHelpers.WriteSetting(StringResources2.GetString(26753), countValue.ToString)
                ' An empty prefix deletes the setting, so the next run falls back to the localized
                ' default name.
                If String.IsNullOrEmpty(addNameBeforeNum) Then
                    CurveGeometryHelpers.DeleteSetting(StringResources2.GetString(26768))
                Else
                    CurveGeometryHelpers.WriteSetting(StringResources2.GetString(26768), addNameBeforeNum)
                End If
                CurveGeometryHelpers.WriteSetting(StringResources2.GetString(26785), BooleanAddName.Value.ToString)
                CurveGeometryHelpers.WriteSetting(StringResources2.GetString(27125), IsByGroup.ToString)
                CurveGeometryHelpers.WriteSetting(StringResources2.GetString(26806), IsAddLayerName.ToString)
                ' Redrawing shows the newly added labels at once.
                RhUtil.RhinoApp().ActiveDoc().Redraw()


                Return IRhinoCommand.result.success
            End If

        End While

        ' This point is reached only through Exit While, when nothing was selected.
        Return IRhinoCommand.result.success
    End Function

End Class


End Namespace
