' Adds a label naming each selected object's layer, after a license check, as a Rhino command.
' RunCommand first restores the last-used options from stored settings. It then loops on an object
' prompt whose options change that state. Once objects are picked, it labels each one and stores
' the options back. Curves get a copy of the curve; other objects get a duplicate. Either one is
' passed with the label text, a plane and a size to a CurveGeometryHelpers routine chosen by the
' Size list index.
Imports RMA.OpenNURBS
Imports RMA.Rhino

Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest
Public Class RhinoNestNameObjectsByLayerName
    Inherits RMA.Rhino.MRhinoCommand

    ''' <summary>
    ''' Fixed identifier Rhino uses to register this command; it must stay stable across builds.
    ''' </summary>
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("149d749e-5d3a-4053-9c39-5bf9f2fd2ed3")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("_RhinoNestNameObjectsByLayerName")
    End Function

    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("_RhinoNestNameObjectsByLayerName")
    End Function

    ''' <summary>
    ''' Returns failure without prompting when the license is not valid. It returns cancel when the
    ''' user cancels, and success either after labelling a selection or when the user presses Enter
    ''' with nothing selected.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        If Not GlobalFunction.license.IsValid() Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If

        Dim valueLayerOnly As String = ""
        Dim isInputFilterLayerOnly As Boolean = False
        Dim index As Integer = 0

        Dim size As Double = 1.0
        Dim defaultLayerName As String = ""

        Dim autoName As Boolean = True
        Dim valueAutoName As String = ""
        Dim resultLayerOverride As String = ""
        Dim layerOverride As Boolean = True

        ' Stored settings are strings. A non-empty stored value must convert with CInt, CDbl or
        ' CBool, and a missing value keeps the default. A stored size of 0 is replaced by 1.
        Dim valueIndex As String = CurveGeometryHelpers.ReadSetting("Index")
        If Not String.IsNullOrEmpty(valueIndex) Then index = CInt(valueIndex)
        Dim valueSize As String = CurveGeometryHelpers.ReadSetting("Size")
        If Not String.IsNullOrEmpty(valueSize) Then size = CDbl(valueSize)
        If size = 0 Then
            size = 1
        End If
        defaultLayerName = CurveGeometryHelpers.ReadSetting("Layer")

        valueLayerOnly = CurveGeometryHelpers.ReadSetting("FilterLayer")
        If String.IsNullOrEmpty(valueLayerOnly) Then
            isInputFilterLayerOnly = False
        Else
            isInputFilterLayerOnly = CBool(valueLayerOnly)
        End If

        valueAutoName = CurveGeometryHelpers.ReadSetting("AutoName")
        If String.IsNullOrEmpty(valueAutoName) Then
            autoName = False
        Else
            autoName = CBool(valueAutoName)
        End If


        resultLayerOverride = CurveGeometryHelpers.ReadSetting("LayerOverride")
        If String.IsNullOrEmpty(resultLayerOverride) Then
            layerOverride = False
        Else
            layerOverride = CBool(resultLayerOverride)
        End If

        ' List positions matter: 0 Normal gives a text dot, 1 ByArea gives text sized by the
        ' Distance value, and 2 SmartFit gives fitted text or placed copies.
        Dim listOption As MRhinoCommandOptionValue() = New MRhinoCommandOptionValue(2) {}
        listOption(0) = New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("Normal"))
        listOption(1) = New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("ByArea"))
        listOption(2) = New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("SmartFit"))

        Dim sizeNumberValue As New MRhinoGet.DoubleOption(size)

        Dim optionToggleAutoName As New MRhinoGet.BooleanOption(autoName)
        Dim optionToggleFilterLayer As New MRhinoGet.BooleanOption(isInputFilterLayerOnly)
        Dim optionToggleLayerOverride As New MRhinoGet.BooleanOption(layerOverride)

        ' Text shown as the "on" state of the LayerOverride toggle: the saved layer name if one
        ' exists, otherwise the localized word "Layer".
        Dim valueLayerName As String = CurveGeometryHelpers.GetLocalizedString("Layer")
        If Not String.IsNullOrEmpty(defaultLayerName) Then
            valueLayerName = defaultLayerName
        End If

        Dim picklist As New MRhinoGetObject()

        Dim msg As String = String.Format(CurveGeometryHelpers.GetLocalizedString("Select curves to nest"))

        picklist.SetCommandPrompt(msg)
        picklist.EnableSubObjectSelect(False)

        ' Options are cleared and re-added on each pass, so the Distance option appears only while
        ' the list index is 1 or 2.
        While True

            picklist.ClearCommandOptions()

            picklist.AcceptNothing()
            picklist.SetGeometryFilter(0)

            picklist.EnableGroupSelect(True)
            picklist.EnablePreSelect(True)
            picklist.EnableSubObjectSelect(False)
            picklist.AcceptString()

            ' The returned option indices are compared with picklist.Option().m_option_index below
            ' to tell which option the user clicked.
            Dim indexList As Integer = picklist.AddCommandOptionList(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("Size")), listOption, index)

            Dim indexSizeValue As Double
            If index = 1 Or index = 2 Then
                indexSizeValue = picklist.AddCommandOptionNumber(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("Distance")), sizeNumberValue)
            End If
            Dim indexToggleAutoName As Integer = picklist.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("AutoName")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("Off")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("On")), optionToggleAutoName.Value, optionToggleAutoName)
            Dim indexToggleFilterLayer As Integer = picklist.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("FilterLayer")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("Off")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("On")), optionToggleLayerOverride.Value, optionToggleLayerOverride)
            Dim indexToggleLayerOverride As Integer = picklist.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("LayerOverride")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("Off")), New MRhinoCommandOptionValue(valueLayerName), optionToggleFilterLayer.Value, optionToggleFilterLayer)

            ' At least one object is required, with no upper limit. Any result not handled below,
            ' such as a typed string, loops back to the prompt.
            Dim get_rc As IRhinoGet.result = picklist.GetObjects(1, 0)

            ' Pressing Enter with nothing selected exits the loop and returns success without
            ' writing any settings.
            If get_rc = IRhinoGet.result.[nothing] Then
                Exit While
            ElseIf get_rc = IRhinoGet.result.cancel Then
                Return IRhinoCommand.result.cancel
            ElseIf get_rc = IRhinoGet.result.[option] Then

                If picklist.Option().m_option_index = indexList Then
                    index = picklist.Option().m_list_option_current
                End If

                ' The option added with indexToggleLayerOverride is bound to
                ' optionToggleFilterLayer. When that toggle ends up on, the user is asked for a
                ' prefix name. Cancelling or leaving it empty restores the previous name, so
                ' defaultLayerName is never left empty here. For example, "Layer" stays "Layer".
                If picklist.Option().m_option_index = indexToggleLayerOverride Then
                    If optionToggleFilterLayer.Value Then
                        defaultLayerName = Interaction.InputBox(CurveGeometryHelpers.GetLocalizedString("Input Layer Name"), CurveGeometryHelpers.GetLocalizedString("Layer"), defaultLayerName)
                        If Not String.IsNullOrEmpty(defaultLayerName) Then
                            valueLayerName = defaultLayerName
                        Else
                            defaultLayerName = valueLayerName
                        End If
                    End If

                End If

                If picklist.Option().m_option_index = indexToggleAutoName Then
                    autoName = optionToggleAutoName.Value
                End If

                If picklist.Option().m_option_index = indexToggleFilterLayer Then
                    layerOverride = optionToggleLayerOverride.Value
                End If
            ElseIf get_rc = IRhinoGet.result.[object] Then
                'get the objects selected

                Dim listGroupId As New List(Of Integer)()

                Dim rs As MRhinoObjRef
                Dim count As Integer = picklist.ObjectCount()
                Dim idx As Integer
                ' Each group is labelled once. After an object is processed its top group is
                ' recorded, and a later grouped object with the same top group is skipped.
                For idx = 0 To count - 1

                    rs = picklist.Object(idx)

                    If rs.Object().Attributes().GroupCount() > 0 Then
                        Dim groupId As Integer = rs.Object().Attributes().TopGroup()
                        If listGroupId.Contains(groupId) Then
                            Continue For
                        End If
                    End If

                    If rs.GeometryType() = IRhinoObject.GEOMETRY_TYPE.curve_object Then
                        ' Curves that are not the outermost curve of their group get no label.
                        If Not CurveGeometryHelpers.IsOutermostInGroup(rs) Then
                            Continue For
                        End If

                        ' The helper receives a new curve object that carries the selected curve
                        ' and its attributes.
                        Dim cc As New MRhinoCurveObject()
                        Dim oldCurve As RMA.OpenNURBS.OnCurve = cc.SetCurve(rs.Curve())
                        Dim bl As Boolean = cc.ModifyAttributes(rs.Object().Attributes())

                        Dim plane As New RMA.OpenNURBS.OnPlane(RMA.Rhino.RhUtil.RhinoActiveCPlane())

                        ' If the curve is planar within 0.001, IsPlanar fills plane with the
                        ' curve's plane; otherwise the active CPlane stays. A plane whose normal
                        ' is world +Z or -Z is rebuilt on world X and Y at the same origin. This
                        ' gives a fixed text direction for flat curves.
                        Dim rsult As Boolean = rs.Curve().IsPlanar(plane, 0.001)
                        If plane.Normal().IsParallelTo(New RMA.OpenNURBS.On3dVector(0, 0, 1)) = 1 Or plane.Normal().IsParallelTo(New RMA.OpenNURBS.On3dVector(0, 0, -1)) = 1 Then
                            Dim newPlane As New RMA.OpenNURBS.OnPlane(plane.origin, New RMA.OpenNURBS.On3dVector(1, 0, 0), New RMA.OpenNURBS.On3dVector(0, 1, 0))
                            plane = newPlane
                        End If

                        Dim layerIndex As Integer = rs.Object().Attributes().m_layer_index

                        Dim table As RMA.Rhino.MRhinoLayerTable = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_layer_table

                        Dim layer As IRhinoLayer = table(layerIndex)
                        Dim layerName As String = layer.LayerName()

                        Dim NewLayer As RMA.OpenNURBS.OnLayer = Nothing
                        ' When layerOverride is on, the helpers receive a new layer named "Layer".
                        ' Otherwise they receive Nothing.
                        If layerOverride Then
                            NewLayer = New RMA.OpenNURBS.OnLayer()
                            Dim bool As Boolean = NewLayer.SetLayerName("Layer")
                        End If

                        ' The label is the prefix followed by the object's layer name. For
                        ' example, prefix "Cut_" and layer "Steel" give "Cut_Steel", and with the
                        ' toggle off the label is just "Steel".
                        Dim name As String = ""
                        If optionToggleFilterLayer.Value Then
                            name = defaultLayerName
                        End If

                        ' When the FilterLayer option is off, the prefix is cleared. Curves get the
                        ' bare layer name, and the Layer setting is deleted when settings are saved.
                        If Not optionToggleFilterLayer.Value Then
                            defaultLayerName = ""
                        End If

                        name += layerName


                        If index <= 0 Then
                            Dim bl2 As Boolean = CurveGeometryHelpers.AddTextDot(cc, name, autoName, NewLayer)
                        ElseIf index = 1 Then
                            ' The Distance value is read only for list indices 1 and 2, so the
                            ' size saved later keeps its earlier value when Normal is used.
                            size = sizeNumberValue.Value
                            Dim bl2 As Boolean = CurveGeometryHelpers.AddTextAlongCurve(cc, name, size, plane, autoName, NewLayer)
                        ElseIf index = 2 Then
                            size = sizeNumberValue.Value
                            CurveGeometryHelpers.PlaceTextAlongCurve(cc, name, size, plane, autoName, NewLayer)
                        End If
                        listGroupId.Add(rs.Object().Attributes().TopGroup())

                    Else

                        Dim layerIndex As Integer = rs.Object().Attributes().m_layer_index

                        Dim table As RMA.Rhino.MRhinoLayerTable = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_layer_table

                        Dim layer As IRhinoLayer = table(layerIndex)
                        Dim layerName As String = layer.LayerName()

                        ' Non-curve objects start from the active CPlane. When a BRep form is
                        ' built, TryGetLargestPlanarFacePlane is given the plane to set from the
                        ' object's largest planar face.
                        Dim plane As New RMA.OpenNURBS.OnPlane(RMA.Rhino.RhUtil.RhinoActiveCPlane())

                        Dim brep As New OnBrep(rs.Object().DuplicateRhinoObject().Geometry().BrepForm())

                        If Not brep Is Nothing Then
                            CurveGeometryHelpers.TryGetLargestPlanarFacePlane(brep, plane)
                        End If

                        Dim NewLayer As RMA.OpenNURBS.OnLayer = Nothing
                        If layerOverride Then
                            NewLayer = New RMA.OpenNURBS.OnLayer()
                            NewLayer.SetLayerName("Layer")
                        End If

                        ' In this branch only SmartFit puts the prefix in front of the layer name.
                        ' Normal and ByArea label with the bare layer name, and defaultLayerName
                        ' is not cleared here.
                        If index <= 0 Then
                            CurveGeometryHelpers.AddTextDot(rs.Object().DuplicateRhinoObject(), layerName, autoName, NewLayer)
                        ElseIf index = 1 Then
                            size = sizeNumberValue.Value
                            Dim n As Boolean = CurveGeometryHelpers.AddCenteredText(rs.Object().DuplicateRhinoObject(), layerName, plane, size, autoName, NewLayer)
                        ElseIf index = 2 Then
                            size = sizeNumberValue.Value
                            Dim name As String = ""
                            If optionToggleFilterLayer.Value Then
                                name = defaultLayerName
                            End If
                            name += layerName
                            Dim result As Boolean = CurveGeometryHelpers.PlaceObjectCopies(rs.Object().DuplicateRhinoObject(), name, plane, size, autoName, NewLayer)
                        End If
                        listGroupId.Add(rs.Object().Attributes().TopGroup())
                    End If

                Next idx
                ' Settings are written only after a selection has been labelled. The Layer setting
                ' is deleted whenever the prefix was cleared, so the next run falls back to the
                ' localized "Layer".
                CurveGeometryHelpers.WriteSetting("Index", index.ToString())
                CurveGeometryHelpers.WriteSetting("Size", size.ToString())
                If String.IsNullOrEmpty(defaultLayerName) Then
                    CurveGeometryHelpers.DeleteSetting("Layer")
                Else
                    CurveGeometryHelpers.WriteSetting("Layer", defaultLayerName)
                End If
                CurveGeometryHelpers.WriteSetting("FilterLayer", optionToggleFilterLayer.Value.ToString())
                CurveGeometryHelpers.WriteSetting("AutoName", autoName.ToString())
                CurveGeometryHelpers.WriteSetting("LayerOverride", layerOverride.ToString())

                ' Redraws the document so the new labels show before the command returns.
                RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Redraw()
                Return IRhinoCommand.result.success
            End If

        End While

        ' Reached only after the user pressed Enter with nothing selected.
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
