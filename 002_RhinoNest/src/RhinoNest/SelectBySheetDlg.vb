' Shows a dialog that lists nest sheet numbers stored in user strings on document objects, and
' selects the objects that belong to the checked sheets. On load, NestNumberGleaner scans
' undeleted active and reference objects for two user-string keys and collects the distinct
' integers. The load handler then shows them in ascending order, each behind a localized prefix.
' Each check-related button, checkbox change or list selection change reruns SelectParts.
' SelectParts recovers the numbers by stripping that same prefix from the item text and reselects
' the matching objects. The print button repeats the selection for the first key only and prints a
' window around it.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports CurveTools

#End Region

Namespace RhinoNest
Public Class SelectBySheetDlg

#Region " Private Member Declarations "

    ''' <summary>
    ''' Distinct sheet numbers in the order they were found, filled once during Load.
    ''' </summary>
    Private pListOfInts As New List(Of Integer)
    ''' <summary>
    ''' Numbers of the currently checked sheets, rebuilt from the list text on every selection or
    ''' print.
    ''' </summary>
    Private pNestNumbers As New List(Of Integer)
    ''' <summary>
    ''' Prefix put before each list item; the selection code removes exactly this text before
    ''' parsing, so both sides must use the same value.
    ''' </summary>
    Private strSheet As String

#End Region

#Region " Form Events "

    Private Sub SelectBySheetDlg_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Me.Load
        Text = CurveGeometryHelpers.GetLocalizedString(My.Resources.gsSelectBySheetDlgTitle)
        CheckBox1.Text = CurveGeometryHelpers.GetLocalizedString(My.Resources.Parts)
        CheckBox2.Text = CurveGeometryHelpers.GetLocalizedString(My.Resources.Scrap_Text)
        ' For sheet 3 the item reads strSheet + "3", and Replace(strSheet, "") later turns it back
        ' into "3".
        strSheet = CurveGeometryHelpers.GetLocalizedString(My.Resources.gsFullSheet) + My.Resources.gsValue
        ButtonPrint.Text = CurveGeometryHelpers.GetLocalizedString(My.Resources.gsPrint)

        If Not NestNumberGleaner(pListOfInts) Then
            Me.Close()
        End If

        ' Sorting a copy leaves pListOfInts in discovery order; found numbers 5, 2, 9 are listed
        ' as 2, 5, 9.
        Dim arrInts As Integer() = pListOfInts.ToArray
        Array.Sort(arrInts)
        For Each nInt As Integer In arrInts
            CheckedListBox1.Items.Add(strSheet + nInt.ToString)
        Next
    End Sub

#End Region

#Region " NestNumberGleaner "

    ''' <summary>
    ''' Appends to listOfInts every distinct integer stored under either the nest-number key or the
    ''' sheet-number key of any undeleted, non-light, non-grip object, and reports success.
    ''' </summary>
    Private Function NestNumberGleaner(ByRef listOfInts As List(Of Integer)) As Boolean

        Dim ListOfNumbers As New List(Of Integer)
        Dim objectIt As New MRhinoObjectIterator( _
                RMA.Rhino.IRhinoObjectIterator.object_state.undeleted_objects, _
                RMA.Rhino.IRhinoObjectIterator.object_category.active_and_reference_objects)

        objectIt.IncludeLights(False)
        objectIt.IncludeGrips(False)

        For Each obj As MRhinoObject In objectIt

            Dim attributes As IRhinoObjectAttributes = obj.Attributes
            Dim userString As String = Nothing
            If attributes.GetUserString(gsNestNumber, userString) Then
                ' A value that is not an integer makes Integer.Parse throw, which aborts the scan.
                Dim SheetNumber As Integer = Integer.Parse(userString)
                ' Both keys feed one list, so parts tagged nest 4 and scrap tagged sheet 4 give a
                ' single entry 4.
                If Not ListOfNumbers.Contains(SheetNumber) Then
                    ListOfNumbers.Add(SheetNumber)
                End If
            End If

            'Added Scrap Number
            If attributes.GetUserString(gsSheetNumber, userString) Then
                Dim SheetNumber As Integer = Integer.Parse(userString)
                If Not ListOfNumbers.Contains(SheetNumber) Then
                    ListOfNumbers.Add(SheetNumber)
                End If
            End If
        Next

        listOfInts.AddRange(ListOfNumbers)

        Return True

    End Function

#End Region

#Region " Button Events "

    Private Sub Button3_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button3.Click
        ' Checking items does not call SelectParts, so it runs once after the loop rather than
        ' once per item.
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemCheckState(i, CheckState.Checked)
        Next
        SelectParts()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button4.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemCheckState(i, CheckState.Unchecked)
        Next
        SelectParts()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button5.Click
        ' Inverts every item, so with sheets 1 and 3 checked out of 1 to 4, only 2 and 4 end up
        ' checked.
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) = True Then
                CheckedListBox1.SetItemCheckState(i, CheckState.Unchecked)
            Else
                CheckedListBox1.SetItemCheckState(i, CheckState.Checked)
            End If
        Next
        SelectParts()
    End Sub

    Private Sub Sheets_Changed(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        SelectParts()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        SelectParts()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        SelectParts()
    End Sub

    ''' <summary>
    ''' Rebuilds pNestNumbers from the checked items, clears the document selection and then selects
    ''' objects whose user-string value is one of those numbers. CheckBox1 enables the nest-number
    ''' key and CheckBox2 enables the sheet-number key.
    ''' </summary>
    Private Sub SelectParts()

        'Clear old list
        pNestNumbers.Clear()

        'Get Checked Sheets
        Dim lngSheets As Integer = 0
        For lngSheets = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(lngSheets) = True Then
                Dim strNestNumber As String = _
                  CheckedListBox1.Items.Item(lngSheets).ToString
                ' Stripping the prefix leaves only the digits appended at load, so Integer.Parse
                ' gets the sheet number back.
                strNestNumber = strNestNumber.Replace(strSheet, "")
                pNestNumbers.Add(Integer.Parse(strNestNumber))
            End If
        Next

        ' Unselecting comes before the empty check, so unchecking every sheet still clears the
        ' previous selection.
        RhUtil.RhinoApp().ActiveDoc().UnselectAll()
        If pNestNumbers.Count < 1 Then Exit Sub

        'Select Parts From Checked Sheets
        Dim objectIt As New MRhinoObjectIterator( _
                RMA.Rhino.IRhinoObjectIterator.object_state.undeleted_objects, _
                RMA.Rhino.IRhinoObjectIterator.object_category.active_and_reference_objects)

        objectIt.IncludeLights(False)
        objectIt.IncludeGrips(False)

        For Each obj As MRhinoObject In objectIt

            Dim attributes As IRhinoObjectAttributes = obj.Attributes

            Dim userString As String = Nothing

            ' The two checkboxes are tested independently, so with both on an object is selected
            ' if either of its keys matches a checked sheet.
            If CheckBox1.Checked = True Then
                If attributes.GetUserString(gsNestNumber, userString) Then
                    Dim nestNumber As Integer = Integer.Parse(userString)
                    If pNestNumbers.Contains(nestNumber) Then
                        Dim objRef As New MRhinoObjRef(obj)
                        obj.Select(True)
                    End If
                End If
            End If

            If CheckBox2.Checked = True Then
                If attributes.GetUserString(gsSheetNumber, userString) Then
                    Dim nestNumber As Integer = Integer.Parse(userString)
                    If pNestNumbers.Contains(nestNumber) Then
                        Dim objRef As New MRhinoObjRef(obj)
                        obj.Select(True)
                    End If
                End If
            End If

        Next

        ' Redraws the views so the changed selection shows immediately.
        RhUtil.RhinoApp().ActiveDoc().Redraw()

    End Sub

    ''' <summary>
    ''' Reruns the selection when the highlighted item changes, using whatever check states the list
    ''' holds at that moment.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedValueChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedValueChanged
        SelectParts()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Uses the same checked-sheet collection as SelectParts, but only the nest-number key is
    ''' tested here. Scrap objects are therefore never selected or included in the print area,
    ''' whatever CheckBox2 shows.
    ''' </summary>
    Private Sub ButtonPrint_Click(sender As System.Object, e As System.EventArgs) Handles ButtonPrint.Click
        'Clear old list
        pNestNumbers.Clear()

        'Get Checked Sheets
        Dim lngSheets As Integer = 0
        For lngSheets = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(lngSheets) = True Then
                Dim strNestNumber As String = _
                  CheckedListBox1.Items.Item(lngSheets).ToString
                strNestNumber = strNestNumber.Replace(strSheet, "")
                pNestNumbers.Add(Integer.Parse(strNestNumber))
            End If
        Next

        RhUtil.RhinoApp().ActiveDoc().UnselectAll()
        If pNestNumbers.Count < 1 Then Exit Sub

        'Select Parts From Checked Sheets
        Dim objectIt As New MRhinoObjectIterator( _
                RMA.Rhino.IRhinoObjectIterator.object_state.undeleted_objects, _
                RMA.Rhino.IRhinoObjectIterator.object_category.active_and_reference_objects)

        objectIt.IncludeLights(False)
        objectIt.IncludeGrips(False)

        ' Starts empty and grows by each selected object's bounding box, giving the overall extent
        ' of the chosen parts.
        Dim bBox As New OnBoundingBox
        For Each obj As MRhinoObject In objectIt

            Dim attributes As IRhinoObjectAttributes = obj.Attributes

            Dim userString As String = Nothing

            If CheckBox1.Checked = True Then
                If attributes.GetUserString(gsNestNumber, userString) Then
                    Dim nestNumber As Integer = Integer.Parse(userString)
                    If pNestNumbers.Contains(nestNumber) Then
                        Dim objRef As New MRhinoObjRef(obj)
                        obj.Select(True)
                        bBox.Union(objRef.Object().BoundingBox())
                    End If
                End If
            End If

        Next

        ' Pads the box by one unit on each side and flattens it to z = 0; a box from (0,0) to
        ' (100,50) gives a window from (-1,-1) to (101,51).
        Dim pntMin As New On3dPoint(bBox.m_min.x - 1.0, bBox.m_min.y - 1.0, 0.0)
        Dim pntMax As New On3dPoint(bBox.m_max.x + 1.0, bBox.m_max.y + 1.0, 0.0)
        ' A null format string gives the general numeric format in the current culture.
        Dim strMinX As String = pntMin.x.ToString(vbNullString)
        Dim strMinY As String = pntMin.y.ToString(vbNullString)
        Dim strMaxX As String = pntMax.x.ToString(vbNullString)
        Dim strMaxY As String = pntMax.y.ToString(vbNullString)

        ' The leading dash runs the command-line form of Print, so the window corners come from
        ' this string instead of a dialog.
        Dim strCommand As String = _
            String.Format("-Print Window {0},{1} {2},{3}", strMinX, strMinY, strMaxX, strMaxY)
        RhUtil.RhinoApp().RunScript(strCommand, 1)

    End Sub

#End Region

End Class
End Namespace
