' Three Rhino commands. The first moves objects tagged with the user strings "sl" and "p" onto
' numbered layers, creating those layers when needed. When its toggle is on, it also shifts each
' numbered sheet so that the bounding-box minimum of that sheet's "p" object lands at the origin,
' and it caches one offset per sheet in sheetMove so every object on a sheet moves by the same
' vector. The second flattens each selected curve to a polyline if it is not one already, reduces
' its XY vertices with DouglasPeuckerReduction, and replaces the document object with the NURBS
' form of the result. The third registers a TrueType font from the Windows Fonts folder, copying
' it there first if it is absent, and broadcasts the font change.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools
Imports RhinoNestTools.GlobalFunction
Imports CurveTools
Imports System.IO
Imports System.Runtime.InteropServices

Namespace RhinoNest
    Public Class RhinoNestOrganizeNesting
        Inherits MRhinoCommand

        ''' <summary>
        ''' Pairs a sheet number with the translation computed for it; entries are only ever added
        ''' by GetTranslationFromSheet.
        ''' </summary>
        Public Structure sheetAndMove
            Dim sheet As Integer
            Dim move As On3dVector
        End Structure
        ''' <summary>
        ''' Per-sheet offset cache. GetTranslationFromSheet returns a cached entry before it
        ''' searches, so each sheet number appears at most once.
        ''' </summary>
        Private sheetMove As New List(Of sheetAndMove)
        Public Overrides Function CommandUUID() As Guid
            ' Fixed identifier under which Rhino registers this command; it has to stay distinct
            ' from the other commands' identifiers.
            Return New Guid(New Byte() {35, 197, 211, 72, 191, 155, 188, 70, 146, 134, 246, 233, 106, 43, 217, 34})
        End Function
        Public Overrides Function EnglishCommandName() As String
            ' Both names come from the same key: the English one through the resource lookup and
            ' the local one through the localized-string helper.
            Return CurveGeometryHelpers.LookupResource("rhinonestOrganizeNesting")
        End Function
        Public Overrides Function LocalCommandName() As String
            Return CurveGeometryHelpers.GetLocalizedString("rhinonestOrganizeNesting")
        End Function
        ''' <summary>
        ''' Runs in this order: license check, option prompt, layer assignment for every tagged
        ''' object, then, only if the toggle is Yes, the two translation passes and a redraw.
        ''' </summary>
        Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
            If GlobalFunction.license.IsValid() = False Then
                GlobalFunction.license.ShowActivationDialog()
                Return IRhinoCommand.result.failure
            End If
            ' AcceptNothing lets the user press Enter to finish; each option click flips giveColor
            ' and loops back to the prompt.
            Dim gOpt As New MRhinoGetOption()
            gOpt.SetCommandPrompt("设置是否对输出的物体进行着色")
            gOpt.AcceptNothing()
            Dim giveColor As New MRhinoGet.BooleanOption(False)
            While True
                ' The options are cleared and re-added on every pass so the toggle shows the value
                ' giveColor holds after the last click.
                gOpt.ClearCommandOptions()
                Dim colorFlag As Integer = gOpt.AddCommandOptionToggle(New MRhinoCommandOptionName("SetGiveColor"), New MRhinoCommandOptionValue("No"), New MRhinoCommandOptionValue("Yes"), giveColor.Value, giveColor)

                ' Enter leaves the loop, Esc cancels the command, an option click only repeats the
                ' loop, and any other result is a failure.
                Select Case gOpt.GetOption()
                    Case IRhinoGet.result.nothing
                        Exit While
                    Case IRhinoGet.result.cancel
                        Return IRhinoCommand.result.cancel
                    Case IRhinoGet.result.option
                    Case Else
                        Return IRhinoCommand.result.failure
                End Select

                Dim opt As IRhinoCommandOption = gOpt.Option()
                ' set a local variable based on a command line option 
                Dim index As Integer = opt.m_option_index
            End While
            ' Covers undeleted active and reference objects but skips lights and grips. The same
            ' iterator is walked again in the first translation pass.
            Dim rh_objects As New MRhinoObjectIterator(IRhinoObjectIterator.object_state.undeleted_objects, IRhinoObjectIterator.object_category.active_and_reference_objects)
            rh_objects.IncludeLights(False)
            rh_objects.IncludeGrips(False)

            For Each rh_object As MRhinoObject In rh_objects

                Dim attr As IRhinoObjectAttributes = rh_object.Attributes()
                Dim ref_Layer As New MRhinoObjRef(rh_object)


                Dim stringValueLayer As String = Nothing
                Dim idsLayer As String()
                Dim numIdsLayer As Integer = attr.GetUserStringKeys(idsLayer)
                ' "sl" holds a sheet number as text; Integer.Parse throws on non-numeric text,
                ' which ends the command there.
                If attr.GetUserString("sl", stringValueLayer) Then
                    Dim sliceLayerIndex As Integer = Integer.Parse(stringValueLayer)
                    Dim layer_index As Integer = -1
                    ' Reuses an existing layer when one is found. If creation fails, Continue For
                    ' skips the rest of this object, including its "p" check.
                    If LayerExist(sliceLayerIndex, layer_index) = False Then
                        If LayerCreate(sliceLayerIndex, layer_index) = False Then
                            Continue For
                        End If
                    End If
                    ' Copies the object's attributes and changes only the layer index before
                    ' writing them back to the document.
                    Dim new_attr As New MRhinoObjectAttributes(attr)
                    new_attr.m_layer_index = layer_index
                    Dim setLayerResult As Boolean = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(ref_Layer, new_attr)
                End If

                ' The "p" tag is handled like "sl". Because this block runs second, an object
                ' carrying both tags ends up on the "p" layer.
                If attr.GetUserString("p", stringValueLayer) Then
                    Dim plateLayerIndex As Integer = Integer.Parse(stringValueLayer)
                    Dim layer_index As Integer = -1
                    If LayerExist(plateLayerIndex, layer_index) = False Then
                        If LayerCreate(plateLayerIndex, layer_index) = False Then
                            Continue For
                        End If
                    End If
                    Dim new_attr As New MRhinoObjectAttributes(attr)
                    new_attr.m_layer_index = layer_index
                    Dim setLayerResult As Boolean = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(ref_Layer, new_attr)
                End If


            Next
            '把NC点恢复到0位置
            If Not giveColor.Value Then
                Return IRhinoCommand.result.success
            End If
            ' Clearing the cache makes each run measure offsets from the current geometry rather
            ' than from a previous run.
            sheetMove.Clear()
            ' The "sl" objects move first, while the "p" objects are still in place. For example,
            ' a "p" object whose box minimum is (120, 40, 0) yields (-120, -40, 0) for its sheet,
            ' and every slice on that sheet moves by that amount.
            For Each rh_object As MRhinoObject In rh_objects
                Dim attr As IRhinoObjectAttributes = rh_object.Attributes()
                Dim ref_Layer As New MRhinoObjRef(rh_object)

                Dim stringValueLayer As String = Nothing
                If attr.GetUserString("sl", stringValueLayer) Then
                    Dim sliceLayerIndex As Integer = Integer.Parse(stringValueLayer)
                    Dim vec As New On3dVector
                    If GetTranslationFromSheet(sliceLayerIndex, vec) Then
                        Dim xForm As New OnXform
                        xForm.Translation(vec)
                        Dim rh_transform As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().TransformObject(ref_Layer, xForm)
                    End If
                End If

            Next

            ' A fresh iterator is used for the pass over the "p" objects.
            Dim rh_objects_1 As New MRhinoObjectIterator(IRhinoObjectIterator.object_state.undeleted_objects, IRhinoObjectIterator.object_category.active_and_reference_objects)
            rh_objects_1.IncludeLights(False)
            rh_objects_1.IncludeGrips(False)
            For Each rh_object As MRhinoObject In rh_objects_1
                Dim attr As IRhinoObjectAttributes = rh_object.Attributes()
                Dim ref_Layer As New MRhinoObjRef(rh_object)

                Dim stringValueNCpoint As String = Nothing
                If attr.GetUserString("p", stringValueNCpoint) Then
                    Dim sliceLayerIndex As Integer = Integer.Parse(stringValueNCpoint)
                    Dim vec As New On3dVector
                    ' The vector is normally already cached from the slice pass, so the reference
                    ' object moves by exactly the same amount as its slices.
                    If GetTranslationFromSheet(sliceLayerIndex, vec) Then
                        Dim xForm As New OnXform
                        xForm.Translation(vec)
                        Dim rh_transform As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().TransformObject(ref_Layer, xForm)
                    End If
                End If
            Next


            ' Redraws once, after all transforms are done.
            RhUtil.RhinoApp().ActiveDoc().Redraw()
            Return IRhinoCommand.result.success
        End Function
        ''' <summary>
        ''' Returns the cached vector if the sheet has one. Otherwise it takes the first "p" object
        ''' whose number matches, negates its bounding-box minimum, caches the result and returns
        ''' True. It returns False with vec untouched when no object matches.
        ''' </summary>
        Public Function GetTranslationFromSheet(ByVal sheet As Integer, ByRef vec As On3dVector) As Boolean
            For Each line As sheetAndMove In sheetMove
                If line.sheet = sheet Then
                    vec = line.move
                    Return True
                End If
            Next
            Dim objects As New MRhinoObjectIterator(IRhinoObjectIterator.object_state.undeleted_objects, IRhinoObjectIterator.object_category.active_and_reference_objects)
            objects.IncludeLights(False)
            objects.IncludeGrips(False)

            For Each rh_object As MRhinoObject In objects

                Dim attr As IRhinoObjectAttributes = rh_object.Attributes()
                Dim ref_Layer As New MRhinoObjRef(rh_object)

                Dim stringValueNCpoint As String = Nothing
                If attr.GetUserString("p", stringValueNCpoint) Then
                    Dim sliceLayerIndex As Integer = Integer.Parse(stringValueNCpoint)
                    If sheet = sliceLayerIndex Then

                        ' The minimum corner of the box becomes a vector, and Reverse negates it
                        ' so that translating by it brings that corner to the origin.
                        Dim boundingBox_ As New OnBoundingBox(rh_object.BoundingBox())
                        Dim moveVector As New On3dVector(boundingBox_.m_min)
                        moveVector.Reverse()
                        Dim data As sheetAndMove
                        data.sheet = sliceLayerIndex
                        ' The cache and the caller each receive their own vector built from
                        ' moveVector.
                        data.move = New On3dVector(moveVector)
                        vec = New On3dVector(moveVector)
                        sheetMove.Add(data)
                        Return True
                    End If
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' Builds the name "&lt;parent&gt;::&lt;number&gt;" and adds it as a new layer. Numbers
        ''' below 10 get a leading zero, so 7 gives "07", 42 gives "42" and 150 gives "150"; -3 also
        ''' passes the below-10 test and gives "0-3".
        ''' </summary>
        Public Function LayerCreate(ByVal layerName As Integer, ByRef layerIndex As Integer) As Boolean
            Dim parentLayerName As String = CurveGeometryHelpers.GetLocalizedString("!")
            Dim worklayername As String = String.Format("{0}", layerName)
            If layerName < 10 Then worklayername = String.Format("0{0}", layerName)
            If layerName < 100 And layerName > 9 Then worklayername = String.Format("{0}", layerName)
            Dim name As String = String.Format("{0}::{1}", parentLayerName, worklayername)
            ' get rid of any leading or trailing spaces in the layer
            ' name.
            name = name.Trim()
            If String.IsNullOrEmpty(name) Then Return False

            ' get access to Rhino's layer table
            Dim layer_table As MRhinoLayerTable = RhUtil.RhinoApp().ActiveDoc().m_layer_table

            ' define a new layer
            Dim layer As New OnLayer()
            ' The whole joined string, separator included, is set as the layer name.
            layer.SetLayerName(name)
            ' add the new layer to the document
            Dim index As Integer = layer_table.AddLayer(layer)
            ' was the new layer added successfully?
            If index < 0 Then
                ' The name may be illegal ("bad:name::here")
                ' or a layer with the same was added previously
                Return False
            End If
            ' layerIndex is written only on success, so callers start it at -1.
            layerIndex = index
            Return True
        End Function
        ''' <summary>
        ''' Must build exactly the same name as LayerCreate. If the two differed, an existing layer
        ''' would not be found, and adding it again would fail as a duplicate.
        ''' </summary>
        Public Function LayerExist(ByVal layerName As Integer, ByRef layerIndex As Integer) As Boolean
            Dim parentLayerName As String = CurveGeometryHelpers.GetLocalizedString("!")
            Dim worklayername As String = String.Format("{0}", layerName)
            If layerName < 10 Then worklayername = String.Format("0{0}", layerName)
            If layerName < 100 And layerName > 9 Then worklayername = String.Format("{0}", layerName)
            Dim name As String = String.Format("{0}::{1}", parentLayerName, worklayername)
            ' get rid of any leading or trailing spaces in the layer
            ' name.
            name = name.Trim()
            If String.IsNullOrEmpty(name) Then Return False

            ' get access to Rhino's layer table
            Dim layer_table As MRhinoLayerTable = RhUtil.RhinoApp().ActiveDoc().m_layer_table

            ' FindLayer returns a negative index when no layer has this name.
            Dim index As Integer = layer_table.FindLayer(name)
            If index < 0 Then
                Return False
            End If
            layerIndex = index
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Command that simplifies selected curves in place, using one tolerance for both the polyline
    ''' conversion and the vertex reduction.
    ''' </summary>
    Public Class RhinoNestReducePolyline
        Inherits MRhinoCommand
        Public Overrides Function CommandUUID() As Guid
            ' Fixed registration identifier for this command, distinct from the other two.
            Return New Guid(New Byte() {171, 21, 105, 124, 132, 157, 109, 67, 139, 54, 39, 1, 238, 226, 26, 56})

        End Function
        Public Overrides Function EnglishCommandName() As String
            Return CurveGeometryHelpers.LookupResource("rhinonestReducePolyline")
        End Function

        Public Overrides Function LocalCommandName() As String
            Return CurveGeometryHelpers.GetLocalizedString("rhinonestReducePolyline")
        End Function

        ''' <summary>
        ''' Runs in this order: license check, curve selection with a tolerance option, per-curve
        ''' conversion and reduction, a printed count of changed curves, then deselection and
        ''' redraw.
        ''' </summary>
        Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
            If GlobalFunction.license.IsValid() = False Then
                GlobalFunction.license.ShowActivationDialog()
                Return IRhinoCommand.result.failure
            End If
            Dim counter As Integer = 0
            ' Only whole curve objects can be picked; sub-object selection is off.
            Dim go As New MRhinoGetObject
            go.EnableSubObjectSelect(False)
            go.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("选择需要简化的曲线"))
            go.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object)

            ' 0.1 is the starting tolerance until the user changes the option.
            Dim simplifyValue As Double = 0.1
            Dim simplify As New MRhinoGet.DoubleOption(simplifyValue)

            ' Holds the option index so that a later option result can be matched to the tolerance
            ' option.
            Dim simplifyFinder As Integer
            While True
                go.ClearCommandOptions()

                ' Set command options
                simplifyFinder = go.AddCommandOptionNumber(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("Simplify 简化")), simplify)

                ' GetObjects(1, 0) asks for at least one curve with no upper limit; each change to
                ' the tolerance option comes back as an option result and repeats the prompt.
                Dim r As IRhinoGet.result = go.GetObjects(1, 0)
                If r = IRhinoGet.result.nothing Then
                    Exit While
                End If
                If r = IRhinoGet.result.cancel Then
                    ' Esc is reported to Rhino as a failure rather than a cancel.
                    Return IRhinoCommand.result.failure
                ElseIf r = IRhinoGet.result.option Then
                    If go.Option().m_option_index = simplifyFinder Then
                        ' Copies the newly typed number into simplifyValue, which the conversion
                        ' and the reduction below both use.
                        simplifyValue = CDbl(go.Option().m_number_option_value)
                    End If
                End If
                If r = IRhinoGet.result.object Then
                    Exit While
                End If
            End While

            counter = 0
            For i As Integer = 0 To go.ObjectCount() - 1

                Dim ref_getObject As MRhinoObjRef = go.Object(i)
                Dim rh_object As IRhinoObject = ref_getObject.Object()
                Dim attr As New MRhinoObjectAttributes(rh_object.Attributes())
                Dim co As OnColor = attr.m_color
                Dim darrt As New On3dPointArray
                Dim doubarr As New Arraydouble
                ' A nonzero result means the curve is already a polyline, and darrt then holds its
                ' vertices.
                Dim curveType As Integer = ref_getObject.Curve().IsPolyline(darrt, doubarr)
                Dim curve As IOnCurve = ref_getObject.Curve()

                If curveType = 0 Then
                    Dim newPolylineCurve As OnPolylineCurve = New OnPolylineCurve
                    ' Curves that are not polylines are converted first with simplifyValue among
                    ' the arguments; a result that is still not a polyline is skipped and not
                    ' counted.
                    Dim crvconvert As Boolean = RhUtil.RhinoConvertCurveToPolyline(curve, 0, 0, 10, 0.0, 0.0, simplifyValue, 0.0, 0.0, newPolylineCurve)
                    curveType = newPolylineCurve.IsPolyline(darrt, doubarr)
                    If curveType = 0 Then
                        Continue For
                    End If
                End If


                Dim pListSimplify As New List(Of GlobalFunction.PointSimplify)
                ' Only X and Y are kept, so a vertex at (3, 4, 7) comes back as (3, 4, 0).
                For indexpts As Integer = 0 To darrt.Count() - 1
                    Dim ponitSimplify As New GlobalFunction.PointSimplify(darrt(indexpts).x, darrt(indexpts).y)
                    pListSimplify.Add(ponitSimplify)
                Next
                Dim pointListRes As List(Of GlobalFunction.PointSimplify) = New List(Of GlobalFunction.PointSimplify)
                ' The kept points are what DouglasPeuckerReduction returns for the flattened list
                ' at the current tolerance.
                pointListRes = GlobalFunction.Geometry.DouglasPeuckerReduction(pListSimplify, simplifyValue)
                Dim pointALLSimplify As On3dPointArray = New On3dPointArray()
                For indexList As Integer = 0 To pointListRes.Count - 1
                    pointALLSimplify.Append(New On3dPoint(pointListRes(indexList).X, pointListRes(indexList).Y, 0))
                Next
                Dim newPolylineCurveSimplify As OnPolylineCurve = New OnPolylineCurve(pointALLSimplify)

                Dim curvetemp As OnNurbsCurve = New OnNurbsCurve()
                ' A zero result from GetNurbForm skips the curve, and the counter is not
                ' increased.
                Dim nurbresult As Integer = newPolylineCurveSimplify.GetNurbForm(curvetemp)
                If nurbresult = 0 Then
                    Continue For
                End If
                If curvetemp IsNot Nothing Then
                    ' ReplaceObject puts the NURBS curve in the selected object's place instead of
                    ' adding a new object.
                    Dim curve_object As IRhinoCurveObject = RhUtil.RhinoApp().ActiveDoc().ReplaceObject(ref_getObject, curvetemp)
                End If
                counter += 1
            Next

            ' The count includes only curves that reached the replacement step.
            Dim info As String = String.Format(CurveGeometryHelpers.GetLocalizedString("简化曲线: {0}"), counter)
            RhUtil.RhinoApp().Print(info + " Curves changed.")

            ' Clears the selection and then redraws so that the replaced curves show.
            Dim unselectCount As Integer = RhUtil.RhinoApp().ActiveDoc().UnselectAll()
            RhUtil.RhinoApp().ActiveDoc().Redraw()

            ' Return success
            Return IRhinoCommand.result.success
        End Function
        ''' <summary>
        ''' Does the same XY flattening and Douglas-Peucker reduction as the loop body and returns
        ''' the kept points at z = 0.
        ''' </summary>
        Private Function simplifyCurve(ByVal pts As On3dPointArray, ByVal simplifyValue As Double) As On3dPointArray
            Dim pListSimplify As New List(Of GlobalFunction.PointSimplify)
            For indexpts As Integer = 0 To pts.Count() - 1
                Dim ponitSimplify As New GlobalFunction.PointSimplify(pts(indexpts).x, pts(indexpts).y)
                pListSimplify.Add(ponitSimplify)
            Next
            Dim pointListRes As List(Of GlobalFunction.PointSimplify) = New List(Of GlobalFunction.PointSimplify)
            pointListRes.AddRange(GlobalFunction.Geometry.DouglasPeuckerReduction(pListSimplify, simplifyValue))
            Dim pointALLSimplify As On3dPointArray = New On3dPointArray()
            For indexList As Integer = 0 To pointListRes.Count - 1
                pointALLSimplify.Append(New On3dPoint(pointListRes(indexList).X, pointListRes(indexList).Y, 0))
            Next
            Return pointALLSimplify
        End Function
    End Class

    ''' <summary>
    ''' Command that makes IXVANOR_Font.ttf available to Windows applications.
    ''' </summary>
    Public Class RhinoNestRegisterFont
        Inherits MRhinoCommand

        Public Overrides Function CommandUUID() As Guid
            Return New Guid(New Byte() {65, 181, 207, 132, 125, 113, 22, 79, 156, 164, 120, 44, 12, 216, 180, 101})
        End Function
        Public Overrides Function EnglishCommandName() As String
            Return "rhinonestRegisterFont"
        End Function

        Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
            ' Reads each running process name and checks it for "Rhino5".
            Dim pTargets() As Process = Process.GetProcesses()
            For i As Integer = 0 To pTargets.Length - 1
                Dim t As String = pTargets(i).ProcessName.ToString()
                Dim isRhino5 As Boolean = t.Contains("Rhino5")
            Next
            ' Standard Win32 values: message 29 (0x1D) is WM_FONTCHANGE, and window handle 0xFFFF
            ' broadcasts to all top-level windows.
            Const WM_FONTCHANGE As UInteger = 29
            Const HWND_BROADCAST As Integer = &HFFFF
            Dim lngResult As Integer
            Dim strFontfile As String = Nothing
            Dim windowDirectory As String
            ' The Windows folder comes from the windir environment variable, with a backslash
            ' appended before "Fonts".
            windowDirectory = System.Environment.GetEnvironmentVariable("windir") + "\"
            strFontfile = windowDirectory & "Fonts\IXVANOR_Font.ttf"
            ' If the font is already in the Fonts folder, it is only registered; otherwise it is
            ' first copied from the folder named by CurveGeometryHelpers.DisplayName, and
            ' File.Copy throws if that source file is missing.
            If IO.File.Exists(strFontfile) Then
                ' Three steps in order: AddFontResource loads the font for the session, the
                ' broadcast tells open windows to refresh their font lists, and WriteProfileString
                ' records the path under the "SeRHINOHFile" section.
                lngResult = AddFontResource(strFontfile)
                lngResult = SendMessage(HWND_BROADCAST, WM_FONTCHANGE, 0, 0)
                lngResult = WriteProfileString("SeRHINOHFile", "Font", strFontfile)
            Else
                '拷贝字体
                IO.File.Copy(CurveGeometryHelpers.DisplayName + "\IXVANOR_Font.ttf", strFontfile)
                lngResult = AddFontResource(strFontfile)
                lngResult = SendMessage(HWND_BROADCAST, WM_FONTCHANGE, 0, 0)
                lngResult = WriteProfileString("SeRHINOHFile", "Font", strFontfile)
            End If

            Return IRhinoCommand.result.success
        End Function

        ''' <summary>
        ''' Platform declarations; with the default ANSI character set the runtime binds to each
        ''' function's ANSI entry point.
        ''' </summary>
        <DllImport("gdi32")> _
        Public Shared Function AddFontResource(ByVal lpFileName As String) _
                              As Integer
        End Function
        <DllImport("user32.dll")> _
        Public Shared Function SendMessage(ByVal hWnd As Integer, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        End Function
        ''' <summary>
        ''' SetLastError keeps the Win32 error code so that Marshal.GetLastWin32Error can read it
        ''' after a failed write.
        ''' </summary>
        <DllImport("kernel32.dll", SetLastError:=True)> _
        Public Shared Function WriteProfileString(ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Integer
        End Function

    End Class


End Namespace
