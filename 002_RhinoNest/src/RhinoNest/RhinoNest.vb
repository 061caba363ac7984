' Exports selected Rhino objects that carry a nest sheet number to HPGL plotter files, one file
' per sheet. RunCommand turns each selected object into an ExportItem through convertPartGeometry,
' which reads the sheet number from the object's "RhinoNest" user string and records its layer.
' SortArray then orders the list by sheet and layer. For each sheet from 1 up to the highest
' number, ExportSheet writes a file and calls convertHPG to turn each part's curve into pen-up and
' pen-down commands. _Geometry is shared state that is cleared and refilled on every run.
Imports System
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Public Class RhinoNestHPGLExport 
  Inherits MRhinoCommand

	''' <summary>
	''' Parts gathered by the current run; cleared at its start and read by ExportSheet after
	''' sorting.
	''' </summary>
	Private _Geometry As List(Of ExportItem)
	Private _dScale	As Double = 0.1			'curve convert tolerance

	''' <summary>
	''' Coordinates are divided by this, so one model unit becomes 40 plotter units.
	''' </summary>
	Private _dResolution As Double = 0.025 	'resolution for export

	Public Sub New()
		_Geometry = New List(Of ExportItem)()
	End Sub

#Region "Overrides"

	Public Overrides Function CommandUUID() as Guid
		Return New Guid("250406E0-3782-4662-8419-F4DBDEAC190F")
	End Function

	Public Overrides Function EnglishCommandName() as String
		Return CurveGeometryHelpers.LookupResource("RhinoNestHPGLExport")
	End Function

	Public Overrides Function LocalCommandName() as String
		Return CurveGeometryHelpers.GetLocalizedString("RhinoNestHPGLExport")
	End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result

        ' Without a valid license the activation dialog is shown and nothing is exported.
        If (Not RhinoNestTools.GlobalFunction.license.IsValid()) Then
            RhinoNestTools.GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If

        _Geometry.Clear()

        ' Locked and hidden objects are visited as well as normal ones, and reference objects are
        ' included too, so a selected part is not skipped because of its state.
        Dim iterator = New MRhinoObjectIterator(IRhinoObjectIterator.object_state.normal_objects Or _
                                                IRhinoObjectIterator.object_state.locked_objects Or _
                                                IRhinoObjectIterator.object_state.hidden_objects, _
                                                IRhinoObjectIterator.object_category.active_and_reference_objects)
        iterator.IncludeLights(False)
        iterator.IncludeGrips(False)

        Dim count = 0

        For Each rhinoObject As MRhinoObject In iterator
            ' Only objects that are both selected and selectable become parts; the empty Then
            ' branch skips all others.
            If (rhinoObject.IsSelected() = 0) Or Not rhinoObject.IsSelectable(True) Then
            Else
                Dim part As New ExportItem()
                ' Objects without a usable RhinoNest sheet number are left out of _Geometry.
                If convertPartGeometry(rhinoObject, part) Then
                    _Geometry.Add(part)
                End If

                count += 1
            End If
        Next

        ' Reached when no selected object carried a sheet number; the command still ends with
        ' success.
        If _Geometry.Count = 0 Then
            RhUtil.RhinoApp().Print(CurveGeometryHelpers.GetLocalizedString("No objects selected") & vbLf)
            Return IRhinoCommand.result.success
        End If

        ' The same list is passed in and out, so it is sorted in place; SortArray works on its own
        ' copy, which lets it clear the output list safely.
        If Not SortArray(_Geometry, _Geometry) Then
            Return IRhinoCommand.result.failure
        End If

        Dim defaultFilename = "hpgl"

        Dim dlg = New System.Windows.Forms.FolderBrowserDialog()
        With dlg
            .RootFolder = System.Environment.SpecialFolder.Desktop
            .Description = CurveGeometryHelpers.GetLocalizedString("Select folder for HPGL files export")

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                Dim iSheet As Integer

                ' After sorting, the last item has the highest sheet number, so sheets 1 to that
                ' number are tried; a highest number below 1 runs no sheet, and a gap in the
                ' numbering is reported as a failed sheet.
                For iSheet = 1 To _Geometry(_Geometry.Count - 1).GetOrder()

                    Dim iParts As Integer
                    If ExportSheet(.SelectedPath, defaultFilename, iSheet, iParts) Then
                        RhUtil.RhinoApp().Print(String.Format(CurveGeometryHelpers.GetLocalizedString("Sheet {0} has {1} parts"), iSheet, iParts) & vbLf)
                    Else
                        RhUtil.RhinoApp().Print(String.Format(CurveGeometryHelpers.GetLocalizedString("Export sheet {0} failed"), iSheet) & vbLf)
                    End If

                Next iSheet

            End If
        End With

        Return IRhinoCommand.result.success
    End Function

	''' <summary>
	''' Bubble-sorts by sheet number, then a second bubble pass orders neighbours on the same sheet
	''' by layer. Swaps happen only on strict less-than, so equal items keep their order. Example:
	''' sheet/layer pairs (2,5),(1,0),(2,3) become (1,0),(2,5),(2,3) after the first pass and
	''' (1,0),(2,3),(2,5) after the second. Returns False only for an empty list.
	''' </summary>
	Private Function SortArray(geometrySorted As List(Of ExportItem), ByRef geometryOut As List(Of ExportItem)) As Boolean

		If geometrySorted.Count = 1 Then
			' With a single item and a separate output list, the item is appended; when both are
			' the same list it is left as it is.
			If geometryOut IsNot geometrySorted Then
				geometryOut.AddRange(geometrySorted)
			End If
			Return True
		End If

		If geometrySorted.Count < 1 Then
			Return False
		End If

		Dim iParsed As New List(Of ExportItem)()
		'Copy geometry into sorted geometry
		iParsed.AddRange(geometrySorted)

		Dim bSorted = False
		Dim temp = New ExportItem()
		While bSorted = False

			bSorted = True
			For i = 1 To iParsed.Count - 1
				temp = New ExportItem()
				If iParsed(i).GetOrder() < iParsed(i - 1).GetOrder() Then

					temp = iParsed(i)
					iParsed(i) = iParsed(i - 1)
					iParsed(i - 1) = temp
					bSorted = False
				End If
			Next i
		End While


		bSorted = False
		Dim position = New ExportItem()
		While bSorted = False

			bSorted = True
			For i = 1 To iParsed.Count - 1
				position = New ExportItem()
				' Only items on the same sheet are compared, so the sheet grouping from the first
				' pass stays intact.
				If iParsed(i).GetOrder() = iParsed(i - 1).GetOrder() Then
					If iParsed(i).GetLayer() < iParsed(i - 1).GetLayer() Then

						position = iParsed(i)
						iParsed(i) = iParsed(i - 1)
						iParsed(i - 1) = position
						bSorted = False
					End If
				End If
			Next i
		End While

		' Clearing is harmless even when geometryOut is the input list, because iParsed holds its
		' own copy.
		geometryOut.Clear()
		geometryOut.AddRange(iParsed)
		Return True
	End Function

    ''' <summary>
    ''' Writes one file named from the folder, base name and sheet number, e.g. sheet 3 gives
    ''' hpgl3.hpg in the chosen folder, overwriting any existing file. count is set only when at
    ''' least one part was written. A sheet with no parts returns False, although its header has
    ''' already been written to the file.
    ''' </summary>
    Private Function ExportSheet(folderName As String, defaultFileName As String, iSheet As Integer, ByRef count As Integer) As Boolean

        'Create filename
        Dim filename As String = folderName & "\" & defaultFileName & iSheet.ToString() & ".hpg"

        Dim geoStream = New IO.StreamWriter(filename, False, System.Text.Encoding.ASCII)

        If geoStream Is Nothing Then
            Return False
        End If

        ' HPGL header: initialize the plotter, lift the pen at the origin, then select pen 1.
        geoStream.WriteLine("IN;")
        geoStream.WriteLine("PU0,0;")
        geoStream.WriteLine("SP1;")

        Dim partCount As Integer = 0
        For Each [object] As ExportItem In _Geometry
            ' The difference converts to True whenever it is non-zero, so parts of every other
            ' sheet are skipped.
            If [object].GetOrder() - iSheet Then
                Continue For
            End If

            Dim listPart As String() = Nothing
            ' Parts whose curve cannot be converted are left out and are not counted.
            If convertHPG([object], listPart) Then
                partCount = partCount + 1
                For Each line As String In listPart
                    geoStream.WriteLine(line)
                Next
            End If
        Next


        If partCount < 1 Then
            geoStream.Close()
            Return False
        End If

        count = partCount
        geoStream.Close()

        Return True
    End Function

    ''' <summary>
    ''' Each part starts with the pen lifted and moved to its first point. The first point is then
    ''' written twice: it ends the PU command and starts the list of points after PD. The last point
    ''' is repeated with ";" to end the pen-down run. CInt rounds, so (1.0, 2.51) becomes "40,100".
    ''' </summary>
    Private Function convertHPG(partToConvert As ExportItem, ByRef stringOut As String()) As Boolean

        Dim listOut = New List(Of String)()

        'Convert object to line
		Dim object_out As New MRhinoObjRef(RhUtil.RhinoApp().ActiveDoc().LookupObject(partToConvert.GetObjectId()))

		If object_out Is Nothing Then
			Return False
		End If

		Dim curveOut As RMA.OpenNURBS.OnPolylineCurve = Nothing
        If object_out.Curve() Is Nothing Then
            Return False
        End If

        ' The object's curve is approximated by a polyline using _dScale as the tolerance; the
        ' polyline's vertices become the plotted points.
        If Not RhUtil.RhinoConvertCurveToPolyline(object_out.Curve(), 0, 0, 0, 0, 0, _dScale, 0, 0, curveOut) Then
            Return False
		End If

		If curveOut Is Nothing Then
			Return False
		End If

		Dim ponts As New RMA.OpenNURBS.OnPolyline(curveOut.m_pline)
		If ponts Is Nothing Then
			Return False
        End If

        listOut.Add("PU")

        'First point is pull-up and pull down

        Dim line As String = String.Format("{0},{1};", CInt(ponts(0).x / _dResolution), CInt(ponts(0).y / _dResolution))
        listOut.Add(line)
        listOut.Add("PD")

        Dim line2 As String = String.Format("{0},{1},", CInt(ponts(0).x / _dResolution), CInt(ponts(0).y / _dResolution))
        listOut.Add(line2)

        ' Each remaining vertex is written with a trailing comma, continuing the pen-down point
        ' list.
        For i As Integer = 1 To ponts.Count() - 1
            listOut.Add(String.Format("{0},{1},", CInt(ponts(i).x / _dResolution), CInt(ponts(i).y / _dResolution)))
        Next


        'last point is close
        listOut.Add(String.Format("{0},{1};", CInt(ponts(ponts.Count() - 1).x / _dResolution), CInt(ponts(ponts.Count() - 1).y / _dResolution)))

        stringOut = listOut.ToArray()

        Return True
    End Function

    ''' <summary>
    ''' The sheet number comes from the object's "RhinoNest" user string and must be a whole number.
    ''' An absent or empty string rejects the object, and a non-numeric one makes Int32.Parse throw.
    ''' The object id is set on partOut before these checks run.
    ''' </summary>
    Private Function convertPartGeometry(rhinoObject As MRhinoObject, ByRef partOut As ExportItem) As Boolean

		If rhinoObject Is Nothing Then
			Return False
		End If


		Dim objectRef As New MRhinoObjRef(rhinoObject)
		partOut.SetObjectId(objectRef.m_uuid)

		Dim pstrNest As String = Nothing


		If Not objectRef.Object().Attributes().GetUserString("RhinoNest", pstrNest) Then
			Return False
		End If

		If pstrNest = "" Then
			Return False
		End If

		partOut.SetOrder(Int32.Parse(pstrNest))
        ' The layer index is the secondary sort key in SortArray.
        partOut.SetLayer(objectRef.Object().Attributes().m_layer_index)

		Return True
	End Function

#End Region

End Class
End Namespace

Namespace CurveTools
''' <summary>
''' Holds one part's object id, sheet number (order) and layer index.
''' </summary>
Friend Class ExportItem

    Private _objectId As System.Guid
    Private _order As Integer
	Private _layer As Integer

	''' <summary>
	''' Arguments come in the order id, layer, order, which differs from the order of the
	''' assignments.
	''' </summary>
	Public Sub New(objectId As System.Guid, layer As Integer, order As Integer)
		_objectId = objectId
		_order = order
		_layer = layer
	End Sub

	Public Sub New()
	End Sub

	Public Function GetObjectId() As System.Guid
		Return _objectId
	End Function

	Public Function GetLayer() As Integer
		Return _layer
	End Function

    Public Function GetOrder() As Integer
		Return _order
	End Function

	Public Sub SetObjectId(objectId As System.Guid)
		_objectId = objectId
	End Sub

	Public Sub SetLayer(layer As Integer)
		_layer = layer
	End Sub

	Public Sub SetOrder(order As Integer)
		_order = order
	End Sub
End Class
End Namespace
