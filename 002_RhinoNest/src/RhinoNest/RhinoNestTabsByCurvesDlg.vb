' Trims a first set of picked curves wherever a second set of picked curves crosses them, cutting
' a gap one pen diameter wide around each crossing. While the form is hidden, the user picks both
' sets in the viewport. Only their object ids are stored, and every later step looks the objects
' up again by id. preview() runs the trim on duplicates, hands the resulting curve objects to a
' display conduit and hides the originals. OkButton_Click runs the same trim, adds the pieces to
' the document inside one undo record and can delete the source curves. Closing the form disables
' the conduit and shows all picked objects again.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports CurveTools

Namespace RhinoNest
Public Class RhinoNestTabsByCurvesDlg

    ''' <summary>
    ''' Combo entry holding display text, a color and a bold flag; ToString returns only Text, so a
    ''' list control that shows the item displays that text.
    ''' </summary>
    Public Structure ColoredComboboxItem
        Dim Text As String
        Dim Color As Color
        Dim Bold As Boolean
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Structure


    ''' <summary>
    ''' Ids of the curves to be trimmed, filled by PickFirstButton_Click; a new pick or
    ''' FirstClearButton empties it first.
    ''' </summary>
    Dim primers_items As New List(Of Guid)
    ''' <summary>
    ''' Ids of the cutting curves, filled by PickSecondButton_Click; a new pick or SecondClearButton
    ''' empties it first.
    ''' </summary>
    Dim segons_items As New List(Of Guid)
    ''' <summary>
    ''' Pen diameter, read again from OffsetNumeric each time preview or OK runs; the cutting
    ''' circle's radius is half of it.
    ''' </summary>
    Dim mydiameter As Double
    ''' <summary>
    ''' Receives the first-set ids on every first pick and is not cleared when a new pick starts.
    ''' </summary>
    Dim tots_items As New List(Of Guid)
    ''' <summary>
    ''' Conduit that draws the preview curves; enabled on Load, disabled on FormClosed, and fed
    ''' arrays by preview or Nothing to blank it.
    ''' </summary>
    Dim dspcd As New DisplayConduitTabsByCurves


    Private Sub RhinoNestTabsByCurvesDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        OkButton.Text = CurveGeometryHelpers.GetLocalizedString("Retallar")
        PreviewButton.Text = CurveGeometryHelpers.GetLocalizedString("Carregar")
        CancelButton.Text = CurveGeometryHelpers.GetLocalizedString("Cancel·lar")
        HelpButton.Text = CurveGeometryHelpers.GetLocalizedString("bHelp")
        Me.Text = CurveGeometryHelpers.GetLocalizedString("Retallar el contorn d'enganxos segons línies  ")
        FirstPanel.Text = CurveGeometryHelpers.GetLocalizedString("Tab")
        SecondPanel.Text = CurveGeometryHelpers.GetLocalizedString("Seleccionar tots els trets")
        OptionsPanel.Text = CurveGeometryHelpers.GetLocalizedString("Opcions")
        PickFirstButton.Text = CurveGeometryHelpers.GetLocalizedString("Definir Tall")
        PickSecondButton.Text = CurveGeometryHelpers.GetLocalizedString("Definir Tall")
        DeleteSourcesCheckBox.Text = CurveGeometryHelpers.GetLocalizedString("Eliminar el contorn retallat.")
        TabsCheckBox.Text = CurveGeometryHelpers.GetLocalizedString("Definir color tots els trets:")
        FirstLabel.Text = CurveGeometryHelpers.GetLocalizedString("Definir els trets de tall.")
        SecondLabel.Text = CurveGeometryHelpers.GetLocalizedString("Definir el que cal retallar.")
        OffsetLabel.Text = CurveGeometryHelpers.GetLocalizedString("Diámetre del llapis:")

        ' Start each dialog session with no picked curves, so preview exits early until both sets
        ' are chosen.
        primers_items.Clear()
        segons_items.Clear()


        'activem preview
        dspcd.Enable()

        Dim ilayer As Integer
        Dim layers As New List(Of IRhinoLayer)
        Dim indexcolorinicial As Integer
        ' Layers are collected in table order, so a combo index equals a layer index; OK and
        ' preview rely on this when they assign SelectedIndex to m_layer_index.
        llegir_entitats_de_capa(layers, indexcolorinicial)
        Dim mycolor As OnColor
        FirstLayerCombo.Items.Clear()
        SecondLayerCombo.Items.Clear()
        Dim item As DevComponents.Editors.ComboItem
        Dim myimage As Image
        ' Each layer becomes one item with a 16x16 swatch of its color; the same item object is
        ' added to both combos.
        For ilayer = 0 To (layers.Count - 1)
            mycolor = New OnColor
            mycolor = layers(ilayer).Color()
            ' The layer color is rebuilt as a fully opaque .NET color for the swatch.
            Dim mycolr As Color = Color.FromArgb(255, mycolor.Red, mycolor.Green, mycolor.Blue)
            myimage = Nothing
            Dim boolresult As Boolean = getRectangleImage(mycolr, myimage)
            item = New DevComponents.Editors.ComboItem
            item.Image = myimage
            item.Text = layers(ilayer).m_name
            FirstLayerCombo.Items.Add(item)
            SecondLayerCombo.Items.Add(item)
        Next
        ' Both combos start on the current layer. Setting SelectedIndex raises
        ' SelectedIndexChanged, whose preview call returns at once because both id lists are still
        ' empty.
        FirstLayerCombo.SelectedIndex = indexcolorinicial
        SecondLayerCombo.SelectedIndex = indexcolorinicial


    End Sub

    ''' <summary>
    ''' Fills a 16x16 bitmap one pixel at a time with the given color and returns it through the
    ''' ByRef argument; the result is always True.
    ''' </summary>
    Public Function getRectangleImage(mycolor As Color, ByRef ima As Image) As Boolean

        Dim theimage = New Bitmap(16, 16)
        For irx = 0 To 15
            For iry = 0 To 15
                theimage.SetPixel(irx, iry, mycolor)
            Next iry
        Next irx
        ima = theimage
        Return True
    End Function

    ''' <summary>
    ''' Reads the active document's layer table into the list and writes the current layer's index
    ''' to capaactiva before the loop, so that index is set even when the function returns False. At
    ''' the first Nothing entry it stops, returns False and keeps the layers already added.
    ''' </summary>
    Private Function llegir_entitats_de_capa(ByRef layers As List(Of IRhinoLayer), ByRef capaactiva As Integer) As Boolean
        Dim layer_table As MRhinoLayerTable
        layer_table = RhUtil.RhinoApp().ActiveDoc().m_layer_table
        capaactiva = layer_table.CurrentLayer().m_layer_index
        Dim layer As IRhinoLayer
        For i = 0 To layer_table.LayerCount() - 1
            layer = layer_table(i)
            If layer Is Nothing Then Return False
            layers.Add(layer)
        Next i
        Return True
    End Function


    Private Sub PickFirstButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PickFirstButton.Click
        ' Hide the cutting curves so that only the first set can be picked.
        hide_show_geometry(False, groups.segon)
        ' Show the first set so the user can pick from it.
        Me.Visible = False 'desapareixem el formulario para poder seleccionar las capas que faltan
        hide_show_geometry(True, groups.primer)
        primers_items.Clear()
        ' Reset the thumbnail to the background image until a new capture succeeds.
        FirstPreview.Image = Resources3.FONS_QUADRETS

        Dim go As New MRhinoGetObject

        go.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("tabline"))
        go.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object)
        ' Asks for at least one curve with no upper limit.
        Dim rc As IRhinoGet.result = go.GetObjects(1, 0)
        ' On cancel or failure, bring the form back and show the second set again; primers_items
        ' stays empty.
        If (go.CommandResult() <> IRhinoCommand.result.success) Then 'OK  
            Me.Visible = True
            hide_show_geometry(True, groups.segon)
            Return
        End If
        If (go.GetResult() <> IRhinoGet.result.object) Then
            hide_show_geometry(True, groups.segon)
            Return
        End If
        ' Only references that resolve to a curve are kept. Each object is selected so the
        ' viewport capture below shows the picked curves highlighted.
        For i As Integer = 0 To go.ObjectCount() - 1

            Dim pCurve As IOnCurve
            Dim objref As MRhinoObjRef = go.Object(i)
            pCurve = Nothing
            pCurve = objref.Curve()
            Dim cola As Integer = objref.Object().Select(True)
            If pCurve IsNot Nothing Then
                primers_items.Add(objref.m_uuid)
                tots_items.Add(objref.m_uuid)
            End If


        Next

        ' Captures the viewport at the size of the preview box to use as its thumbnail.
        Dim mybitmap As New Bitmap(FirstPreview.Width, FirstPreview.Height)
        CurveGeometryHelpers.CaptureViewport(FirstPreview.Width, FirstPreview.Height, mybitmap)
        FirstPreview.Image = mybitmap


        ' Clear the selection only after the capture, otherwise the highlight would be lost from
        ' the thumbnail.
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().UnselectAll()

        'desparagonem el formulario
        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Mirror of PickFirstButton_Click for the cutting curves. Ids go only to segons_items, not to
    ''' tots_items.
    ''' </summary>
    Private Sub PickSecondButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PickSecondButton.Click

        hide_show_geometry(False, groups.primer)
        Me.Visible = False 'desapareixem el formulario para poder seleccionar las capas que faltan
        hide_show_geometry(True, groups.segon)
        segons_items.Clear()
        SecondPreview.Image = Resources3.FONS_QUADRETS

        Dim go As New MRhinoGetObject

        go.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("tabcurve"))
        go.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object)
        Dim rc As IRhinoGet.result = go.GetObjects(1, 0)
        ' On cancel, show the form and the first set again; segons_items stays empty.
        If (go.CommandResult() <> IRhinoCommand.result.success) Then 'OK  
            Me.Visible = True
            hide_show_geometry(True, groups.primer)
            Return
        End If
        If (go.GetResult() <> IRhinoGet.result.object) Then
            hide_show_geometry(True, groups.primer)
            Return
        End If
        ' Keeps each picked object that resolves to a curve and selects it for the thumbnail
        ' capture.
        For i As Integer = 0 To go.ObjectCount() - 1

            Dim pCurve As IOnCurve
            Dim objref As MRhinoObjRef = go.Object(i)
            pCurve = Nothing
            pCurve = objref.Curve()
            Dim cola As Integer = objref.Object().Select(True)
            If pCurve IsNot Nothing Then
                segons_items.Add(objref.m_uuid)
            End If


        Next

        Dim mybitmap As New Bitmap(SecondPreview.Width, SecondPreview.Height)
        CurveGeometryHelpers.CaptureViewport(SecondPreview.Width, SecondPreview.Height, mybitmap)
        SecondPreview.Image = mybitmap


        Dim dummy As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().UnselectAll()

        'desparagonem el formulario
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Order: show the sources, read the diameter, duplicate both sets, open an undo record, trim,
    ''' add the pieces, blank the conduit, optionally delete the sources, close the undo record,
    ''' then close the form.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        'Tallar els contorns seleccionats
        Dim listbaixdefinicio As List(Of OnCurve)
        Dim listultradefinicio As List(Of OnCurve)
        Dim listcrvobjbaix As List(Of MRhinoCurveObject)
        Dim listcrvobjultra As List(Of MRhinoCurveObject)

        ' preview hid the picked objects, so they are shown again before anything is added or
        ' deleted.
        For Each iguid In primers_items
            Dim ob As MRhinoObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)

            If ob Is Nothing Then Continue For
            Dim objref As New MRhinoObjRef(ob)
            If objref Is Nothing Then
                Continue For
            End If

            Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ShowObject(objref)

        Next

        ' Same as above for the cutting curves.
        For Each iguid In segons_items
            Dim ob As MRhinoObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)

            If ob Is Nothing Then Continue For
            Dim objref As New MRhinoObjRef(ob)
            If objref Is Nothing Then
                Continue For
            End If

            Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ShowObject(objref)
        Next

        ' OffsetNumeric yields a Decimal; the trim works in Double.
        mydiameter = Convert.ToDouble(OffsetNumeric.Value)

        'la taula contindrà les corbes opcionals per generar els Tabs. Es la poligonal
        Dim listcurvesdef As New List(Of OnCurve)
        ' Duplicates are trimmed so the document's own curves are not modified by the split.
        For Each iguid In primers_items
            Dim mcurve As OnCurve
            Dim ob As MRhinoObject = Nothing
            ob = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
            If ob Is Nothing Then Continue For
            Dim objref As New MRhinoObjRef(ob)
            If objref Is Nothing Then Continue For
            If objref.Curve() IsNot Nothing Then
                mcurve = objref.Curve().DuplicateCurve()
            End If
            If mcurve IsNot Nothing Then
                listcurvesdef.Add(mcurve)
            End If
        Next

        Dim listcurvesdelimitadores As New List(Of OnCurve)
        For Each iguid In segons_items
            Dim mcurve As OnCurve
            Dim ob As MRhinoObject = Nothing
            ob = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
            If ob Is Nothing Then Continue For
            Dim objref As New MRhinoObjRef(ob)
            If objref Is Nothing Then Continue For
            ' Unlike the first loop, the result of Curve() is duplicated without a Nothing check.
            mcurve = objref.Curve().DuplicateCurve()
            If mcurve IsNot Nothing Then
                listcurvesdelimitadores.Add(mcurve)
            End If
        Next

        'opcio1: trencar definicio per definitiva
        listultradefinicio = New List(Of OnCurve)
        listbaixdefinicio = New List(Of OnCurve)

        listcrvobjbaix = New List(Of MRhinoCurveObject)
        listcrvobjultra = New List(Of MRhinoCurveObject)

        ' The additions and deletions below fall between BeginUndoRecord and EndUndoRecord, so a
        ' single undo reverts the whole operation.
        Dim undo_flag As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().BeginUndoRecord(CurveGeometryHelpers.GetLocalizedString("Retallar contorn segons marca"))
        If Me.retallar_contorn(listcurvesdef, listcurvesdelimitadores, mydiameter, listultradefinicio, listbaixdefinicio) Then


            ' The pieces left over from the trimmed curves go on the layer chosen in
            ' FirstLayerCombo.
            For i As Integer = 0 To listultradefinicio.Count - 1
                Dim ncurve As New MRhinoCurveObject
                ncurve.SetCurve(listultradefinicio(i))
                Dim ma3dmobject_att As New On3dmObjectAttributes()
                RhUtil.RhinoApp().ActiveDoc().GetDefaultObjectAttributes(ma3dmobject_att)
                ma3dmobject_att.m_layer_index = FirstLayerCombo.SelectedIndex
                ncurve.ModifyAttributes(ma3dmobject_att)
                RhUtil.RhinoApp().ActiveDoc().AddObject(ncurve)
            Next i


            ' The cut-out pieces are placed on the SecondLayerCombo layer, but they are added only
            ' when TabsCheckBox is checked; otherwise they are dropped.
            For i As Integer = 0 To listbaixdefinicio.Count - 1
                Dim ncurve As New MRhinoCurveObject
                ncurve.SetCurve(listbaixdefinicio(i))
                Dim ma3dmobject_att As New On3dmObjectAttributes()
                RhUtil.RhinoApp().ActiveDoc().GetDefaultObjectAttributes(ma3dmobject_att)
                ma3dmobject_att.m_layer_index = SecondLayerCombo.SelectedIndex
                Dim boolresult As Boolean = ncurve.ModifyAttributes(ma3dmobject_att)
                If TabsCheckBox.Checked Then
                    boolresult = RhUtil.RhinoApp().ActiveDoc().AddObject(ncurve)
                End If

            Next

            ' Blank the conduit so preview curves are not drawn over the objects just added.
            dspcd.setTrimmedCurves(Nothing)
            dspcd.setTabCurves(Nothing)
        End If

        'finalment, si esta marcat, eliminar les entitats que han originat els Tabs
        If DeleteSourcesCheckBox.Checked Then

            For Each iguid In primers_items
                Dim ob As MRhinoObject = Nothing
                ob = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
                If ob Is Nothing Then Continue For
                Dim objref As New MRhinoObjRef(ob)
                If objref Is Nothing Then Continue For
                Dim boolresult As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(objref)

            Next iguid
            For Each iguid In segons_items
                Dim ob As MRhinoObject = Nothing
                ob = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
                If ob Is Nothing Then Continue For
                Dim objref As New MRhinoObjRef(ob)
                If objref Is Nothing Then Continue For
                Dim boolresult As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(objref)

            Next iguid
        End If
        ' The undo record is closed whether or not the sources were deleted.
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().EndUndoRecord()

        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Regen()
        ' Closing raises FormClosed, which disables the conduit and shows any picked objects that
        ' remain.
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each contour curve, it collects every point where a cutting curve crosses it, then
    ''' splits it using a work list. Each piece is tested against every point. A circle of radius
    ''' diameter/2 is built around the point on the active construction plane. When the piece meets
    ''' that circle at exactly two interior points, SplitCurveBetween replaces the piece with its
    ''' kept parts and the cut part goes to the tab list. The scan then restarts at the first piece.
    ''' It ends when a full pass makes no cut.
    ''' </summary>
    Private Function retallar_contorn(ByVal corbescontor As List(Of OnCurve), ByVal corbesseccio As List(Of OnCurve), ByVal diameter As Double, ByRef corbesultradefinicio As List(Of OnCurve), ByRef corbesbaixdefinicio As List(Of OnCurve)) As Boolean
        Dim listcalcularestalla As New List(Of OnCurve)
        Dim listretallaresultant As New List(Of OnCurve)
        For i As Integer = 0 To corbescontor.Count - 1
            Dim listpoints As New List(Of On3dPoint)
            For Each corba1 In corbesseccio
                Dim lpnt As New List(Of On3dPoint)
                ' Crossings with every cutting curve are pooled, so one contour can be cut at
                ' several places.
                If buscar_punts_int_corbes(corbescontor(i), corba1, lpnt) Then
                    listpoints.AddRange(lpnt) 'conservem tots els punts amb interseccio de corbes
                End If

            Next corba1
            Dim lcorbesctorn As New List(Of OnCurve)
            lcorbesctorn.Add(corbescontor(i)) 'guardam com que ja hi ha punts d'interseccio
            Dim j As Integer = 0
            While lcorbesctorn.Count > j
                Dim myoncurve As OnCurve = Nothing
                myoncurve = lcorbesctorn(j)
                Dim tall_realitzat As Boolean = False
                For Each mptcol In listpoints
                    ' Example: a crossing at (4,0) with diameter 2 gives a circle of radius 1,
                    ' which meets a straight contour along the x axis at (3,0) and (5,0); those
                    ' become the split points.
                    Dim retall_cercle As New OnCircle(RMA.Rhino.RhUtil.RhinoApp().ActiveView().ActiveViewport().ConstructionPlane().m_plane, mptcol, diameter / 2)
                    Dim pol2dia As New On3dPoint
                    Dim pol2dib As New On3dPoint
                    Dim myncircle As New OnNurbsCurve
                    Dim ginf = retall_cercle.GetNurbForm(myncircle)

                    ' A circle with no NURBS form is skipped and cannot cut.
                    If myncircle Is Nothing Then Continue For
                    Dim nres As Boolean = False
                    Dim listpol As New List(Of On3dPoint)


                    If buscar_punts_int_corbes(myoncurve, myncircle, listpol) Then
                        ' One or three or more hits, such as a circle that runs past a curve end,
                        ' leave the piece uncut by that point.
                        If listpol.Count = 2 Then
                            Dim Lcrvrecortada As New List(Of OnCurve)
                            Dim Lcrvtrencadaresultant As New List(Of OnCurve)
                            nres = CurveGeometryHelpers.SplitCurveBetween(myoncurve, listpol(0), listpol(1), Lcrvrecortada, Lcrvtrencadaresultant)
                            ' If the split fails, the next point is tried on the same piece.
                            If Not nres Then Continue For
                            lcorbesctorn.RemoveAt(j)
                            lcorbesctorn.AddRange(Lcrvrecortada)
                            listretallaresultant.AddRange(Lcrvtrencadaresultant)
                            tall_realitzat = True
                            ' The list order changed, so scanning restarts from the first piece.
                            ' Pieces that end on a circle no longer report those end hits, because
                            ' buscar_punts_int_corbes drops points near curve ends, so the same
                            ' circle does not cut them again.
                            j = 0
                            Exit For
                        End If
                    End If
                Next mptcol
                ' The index advances only after no point has cut the current piece.
                If Not tall_realitzat Then j = j + 1
            End While
            ' Whatever pieces remain after all cuts, including an uncut original, count as the
            ' trimmed result.
            listcalcularestalla.AddRange(lcorbesctorn) 'les corbes no tallades passen incolumnes
        Next i

        corbesultradefinicio.AddRange(listcalcularestalla)
        corbesbaixdefinicio.AddRange(listretallaresultant)

        ' Always returns True, so callers always take their result branch.
        Return True
    End Function

    ''' <summary>
    ''' Intersects corba1 with corba2 using a tolerance of 0.001 and takes each event's point on
    ''' corba1. Points are appended to the caller's list without clearing it. Returns True when that
    ''' list is non-empty afterwards; callers pass a new list each time.
    ''' </summary>
    Private Function buscar_punts_int_corbes(ByVal corba1 As OnCurve, ByVal corba2 As OnCurve, ByRef listpunts As List(Of On3dPoint)) As Boolean

        Dim xev As New ArrayOnX_EVENT
        Dim inters_tol As Double = 0.001
        Dim overlap_tol As Double = 0.0
        Dim nx As Integer = corba1.IntersectCurve(corba2, xev, inters_tol, overlap_tol)
        Dim myx_event As IOnX_EVENT
        If nx > 0 Then
            For i As Integer = 0 To xev.Count() - 1
                myx_event = xev(i)
                Dim point_de_tall As New On3dPoint(myx_event.m_pointA(0))
                ' Hits within 0.01 of corba1's start or end are dropped. For example, a crossing
                ' 0.005 from the start is ignored, so touching ends do not count as crossings.
                If corba1.PointAtStart().DistanceTo(point_de_tall) > 0.01 And corba1.PointAtEnd().DistanceTo(point_de_tall) > 0.01 Then
                    listpunts.Add(point_de_tall)
                End If
            Next i
            If listpunts.Count > 0 Then Return True
        End If




        Return False

    End Function

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The tab layer only matters when tabs are kept, so its combo follows the checkbox; the
    ''' preview is then refreshed.
    ''' </summary>
    Private Sub TabsCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabsCheckBox.CheckedChanged
        SecondLayerCombo.Enabled = TabsCheckBox.Checked
        preview()
    End Sub


    ''' <summary>
    ''' Runs after both OK and Cancel: stops conduit drawing and shows every object still in either
    ''' list.
    ''' </summary>
    Private Sub RhinoNestTabsByCurvesDlg_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        dspcd.Disable()
        hide_show_geometry(True, groups.All)
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Redraw()

    End Sub


    ''' <summary>
    ''' Runs the same trim as OkButton_Click on duplicates, but wraps the results in curve objects
    ''' that are not added to the document and hands them to the conduit. It exits without change
    ''' unless both sets are picked.
    ''' </summary>
    Public Sub preview()
        If primers_items.Count < 1 Then Exit Sub
        If segons_items.Count < 1 Then Exit Sub
        mydiameter = Convert.ToDouble(OffsetNumeric.Value)

        'la taula contindrà les corbes opcionals per generar els Tabs. Es la poligonal
        Dim tallaralta As Boolean
        Dim listcurvesdef As New List(Of OnCurve)
        For Each iguid In primers_items
            Dim ob As MRhinoObject = Nothing
            ob = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
            If ob Is Nothing Then Continue For
            Dim objref As New MRhinoObjRef(ob)

            If objref Is Nothing Then Continue For
            Dim mcurve As OnCurve
            mcurve = objref.Curve().DuplicateCurve()
            If mcurve IsNot Nothing Then
                listcurvesdef.Add(mcurve)
            End If
        Next
        Dim listcurvesdelimitadores As New List(Of OnCurve)
        For Each iguid In segons_items
            Dim ob As MRhinoObject = Nothing
            ob = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
            If ob Is Nothing Then Continue For
            Dim objref As New MRhinoObjRef(ob)
            If objref Is Nothing Then Continue For
            Dim mcurve As OnCurve
            mcurve = objref.Curve().DuplicateCurve()
            If mcurve IsNot Nothing Then
                listcurvesdelimitadores.Add(mcurve)
            End If
        Next

        'opcio1: trencar definicio per definitiva
        Dim listultradefinicio As New List(Of OnCurve)
        Dim listbaixdefinicio As New List(Of OnCurve)

        Dim listcrvobjbaix As New List(Of MRhinoCurveObject)
        Dim listcrvobjultra As New List(Of MRhinoCurveObject)


        tallaralta = False
        ' With both combos on one layer, the tab pieces would look like the trimmed curves, so in
        ' the preview they get a YellowGreen object color instead of a layer.
        If FirstLayerCombo.SelectedIndex = SecondLayerCombo.SelectedIndex Then tallaralta = True

        If retallar_contorn(listcurvesdef, listcurvesdelimitadores, mydiameter, listultradefinicio, listbaixdefinicio) Then

            For i As Integer = 0 To listultradefinicio.Count - 1
                Dim ncurve As New MRhinoCurveObject
                ncurve.SetCurve(listultradefinicio(i))
                Dim ma3dmobject_att As New On3dmObjectAttributes()
                RhUtil.RhinoApp().ActiveDoc().GetDefaultObjectAttributes(ma3dmobject_att)
                ma3dmobject_att.m_layer_index = FirstLayerCombo.SelectedIndex
                ncurve.ModifyAttributes(ma3dmobject_att)
                listcrvobjultra.Add(ncurve)
            Next i


            For i As Integer = 0 To listbaixdefinicio.Count - 1
                Dim ncurve As New MRhinoCurveObject
                ncurve.SetCurve(listbaixdefinicio(i))
                Dim ma3dmobject_att As New On3dmObjectAttributes()
                RhUtil.RhinoApp().ActiveDoc().GetDefaultObjectAttributes(ma3dmobject_att)
                If tallaralta Then
                    ma3dmobject_att.m_color = New OnColor(Color.YellowGreen)
                    ma3dmobject_att.SetColorSource(IOn.object_color_source.color_from_object)
                Else
                    ma3dmobject_att.m_layer_index = SecondLayerCombo.SelectedIndex
                End If
                Dim boolresult As Boolean = ncurve.ModifyAttributes(ma3dmobject_att)
                listcrvobjbaix.Add(ncurve)
            Next
            ' Trimmed pieces are always shown; tab pieces are shown only when TabsCheckBox is
            ' checked.
            dspcd.setTrimmedCurves(listcrvobjultra.ToArray)
            If TabsCheckBox.Checked Then
                dspcd.setTabCurves(listcrvobjbaix.ToArray)
            Else
                dspcd.setTabCurves(Nothing)
            End If
        End If

        ' Originals are hidden so only the conduit's curves are seen; OK, Cancel and the clear
        ' buttons show them again.
        hide_show_geometry(False, groups.All)
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Regen()
    End Sub

    Private Sub PreviewButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewButton.Click
        preview()
    End Sub

    ''' <summary>
    ''' Selects which id list hide_show_geometry acts on; All means both.
    ''' </summary>
    Enum groups
        All
        primer
        segon
    End Enum

    ''' <summary>
    ''' Shows or hides every object still found for the chosen ids, skipping ids whose objects no
    ''' longer exist, then redraws once.
    ''' </summary>
    Private Sub hide_show_geometry(ByVal isvisible As Boolean, ByVal agroup As groups)

        If agroup = groups.primer Or agroup = groups.All Then
            For Each iguid In primers_items
                Dim ob As MRhinoObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
                If ob Is Nothing Then Continue For
                Dim objref As New MRhinoObjRef(ob)
                If objref Is Nothing Then Continue For
                If isvisible Then
                    Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ShowObject(objref)
                Else
                    Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().HideObject(objref)
                End If

            Next
        End If

        If agroup = groups.segon Or agroup = groups.All Then
            For Each iguid In segons_items
                Dim ob As MRhinoObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(iguid)
                If ob Is Nothing Then Continue For
                Dim objref As New MRhinoObjRef(ob)
                If objref Is Nothing Then Continue For
                If isvisible Then
                    Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ShowObject(objref)
                Else
                    Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().HideObject(objref)
                End If
            Next
        End If
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Redraw()
    End Sub

    ''' <summary>
    ''' Changing a layer changes the preview colors, so the preview is rebuilt.
    ''' </summary>
    Private Sub FirstLayerCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FirstLayerCombo.SelectedIndexChanged
        preview()
    End Sub

    Private Sub SecondLayerCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecondLayerCombo.SelectedIndexChanged
        preview()
    End Sub


    ''' <summary>
    ''' A new diameter changes the circle radius and so the cut positions.
    ''' </summary>
    Private Sub OffsetNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OffsetNumeric.ValueChanged
        preview()
    End Sub

    ''' <summary>
    ''' Shows every picked object, empties the first set and blanks the conduit. preview is not
    ''' rerun, so nothing is drawn until both sets are picked again and the preview is refreshed.
    ''' </summary>
    Private Sub FirstClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstClearButton.Click
        hide_show_geometry(True, groups.All)
        primers_items.Clear()
        FirstPreview.Image = Resources3.FONS_QUADRETS
        dspcd.setTrimmedCurves(Nothing)
        dspcd.setTabCurves(Nothing)
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Regen()
    End Sub
    ''' <summary>
    ''' Same as FirstClearButton_Click for the cutting curves.
    ''' </summary>
    Private Sub SecondClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondClearButton.Click
        hide_show_geometry(True, groups.All)
        segons_items.Clear()
        SecondPreview.Image = Resources3.FONS_QUADRETS
        dspcd.setTrimmedCurves(Nothing)
        dspcd.setTabCurves(Nothing)
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Regen()
    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        CurveGeometryHelpers.RunCommand("Rhinonest_tabs_by_curves")

    End Sub
End Class
End Namespace
