' Holds the nesting wizard's fitting test, its thread-safe control updaters, and the Load handler
' that restores saved settings. TryFitItem builds a rectangle from the form's MinPoint and
' MaxPoint and centres it on a document object. It then turns the rectangle through the angle
' steps the item's orientation allows, asking FitsInsideBounds or IsCurveInside at each step
' whether the object's curve lies within it. Each Set... method first checks InvokeRequired and,
' when off the form's thread, re-invokes itself through a delegate before touching a control.
' LoadSavedSettings fills controls and shared CurveGeometryHelpers values from stored settings,
' falling back to defaults where some values are absent.
Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports System.Threading
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RhinoNestTools.RhinoNestObject
Imports CurveTools


Imports System.Text
Imports Rhino

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True as soon as one pose of the sheet rectangle holds the object's curve. Returns
    ''' False when the object is gone from the active document or every allowed pose fails. The
    ''' tester is rotated in place, so each test sees the sum of all earlier rotations.
    ''' </summary>
    Private Function TryFitItem(ByVal currentObb As CurveGeometryHelpers.NestItem) As Boolean

        ' A deleted object gives Nothing here, which ends the search with False before any
        ' geometry is built.
        Dim currRhObj As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(currentObb.ObjectId)
        If IsNothing(currRhObj) = True Then
            Return False
        End If

        Dim nestingTester1 As OnPolylineCurve
        Dim objRef As MRhinoObjRef = New MRhinoObjRef(currRhObj)

        ' Five points, the last repeating the first, make a closed polyline; all corners sit at
        ' MinPoint.z, so the rectangle is flat.
        Dim rectPts As On3dPointArray = New On3dPointArray()
        rectPts.Append(MinPoint.x, MinPoint.y, MinPoint.z)
        rectPts.Append(MaxPoint.x, MinPoint.y, MinPoint.z)
        rectPts.Append(MaxPoint.x, MaxPoint.y, MinPoint.z)
        rectPts.Append(MinPoint.x, MaxPoint.y, MinPoint.z)
        rectPts.Append(MinPoint.x, MinPoint.y, MinPoint.z)
        nestingTester1 = New OnPolylineCurve(rectPts)
        Dim xf1 As OnXform
        xf1 = New OnXform()
        ' Moving the rectangle's centre onto the object's box centre keeps both shapes concentric
        ' through later rotations about the tester's own centre. A rectangle centred at (50,25)
        ' and an object box centred at (10,10) gives a shift of (-40,-15).
        xf1.Translation(objRef.Object().BoundingBox().Center() - nestingTester1.BoundingBox().Center())
        nestingTester1.Transform(xf1)

        ' The first try uses the unrotated rectangle and the containment test alone, with no
        ' extent precheck; the tester is passed as the outer curve and the object's curve as the
        ' inner one.
        Dim resultCntmnt As Boolean = IsCurveInside(nestingTester1.DuplicateCurve(), objRef.Curve())
        If resultCntmnt = True Then
            Return resultCntmnt
        End If

        ' Orientation Fixed allows no rotation, so a failed first test is final.
        Select Case currentObb.Orientation

            Case ObjectOrientation.Fixed
                Return False

            Case ObjectOrientation.Mirror
                Dim rs2 As OnXform = New OnXform()

                ' Rotation is about the Z axis through the tester's box centre, which for a
                ' rectangle is its own centre, so it turns without drifting.
                rs2.Rotation(180 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                nestingTester1.Transform(rs2)
                ' Mirror has only this one extra try; its result falls through to the final Return.
                resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())


            ' Two extra tries: +90 degrees, then a further 180 on top, which leaves the rectangle
            ' at 270, that is -90.
            Case ObjectOrientation.Positive90Negative90
                Dim rs As OnXform = New OnXform()

                rs.Rotation(90 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                Dim xfeem As Boolean = nestingTester1.Transform(rs)
                resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                If resultCntmnt = True Then
                    Return resultCntmnt
                End If
                ' The rotation is reset to 180 but applied on top of the +90 already done; this
                ' last test uses IsCurveInside without the extent precheck.
                rs.Rotation(180 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                Dim rs4 As Boolean = nestingTester1.Transform(rs)
                resultCntmnt = IsCurveInside(nestingTester1.DuplicateCurve(), objRef.Curve())

            Case ObjectOrientation.Angle90
                Dim rs As OnXform = New OnXform()


                ' Turns of 90*i add to earlier ones, so the cumulative angles are 0, 90, 270 and
                ' 540, that is 0, 90, 270 and 180 degrees: each quarter turn once.
                For i As Integer = 0 To 3
                    rs.Rotation(90 * i * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                    Dim rs4 As Boolean = nestingTester1.Transform(rs)
                    resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                    If resultCntmnt = True Then
                        Return resultCntmnt
                    End If
                Next

            Case ObjectOrientation.Angle60
                Dim rs As OnXform = New OnXform()

                ' Each pass turns the tester on by one step from where the last one left it.
                For i As Integer = 0 To 5
                    ' Six fixed 60 degree steps give 60, 120 up to 360; the last repeats the
                    ' unrotated pose already tried.
                    rs.Rotation(60 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                    Dim rs4 As Boolean = nestingTester1.Transform(rs)

                    resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                    If resultCntmnt = True Then
                        Return resultCntmnt
                    End If
                Next

            Case ObjectOrientation.Angle45

                Dim rs As OnXform = New OnXform()

                ' As with Angle90, turns of 45*i accumulate: 0, 45, 135, 270, 450, 675, 945, 1260,
                ' which reduce to 0, 45, 135, 270, 90, 315, 225, 180, so each multiple of 45 is
                ' visited once.
                For i As Integer = 0 To 7
                    rs.Rotation(45 * i * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                    Dim rs4 As Boolean = nestingTester1.Transform(rs)
                    resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                    If resultCntmnt = True Then
                        Return resultCntmnt
                    End If
                Next

            Case ObjectOrientation.Angle30
                Dim rs As OnXform = New OnXform()
                ' Twelve fixed 30 degree steps cover 30 through 360.
                For i As Integer = 0 To 11

                    rs.Rotation(30 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                    Dim rs4 As Boolean = nestingTester1.Transform(rs)
                    resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                    If resultCntmnt = True Then
                        Return resultCntmnt
                    End If
                Next


            Case ObjectOrientation.Angle15
                Dim rs As OnXform = New OnXform()

                ' Twenty-four fixed 15 degree steps cover 15 through 360.
                For i As Integer = 0 To 23
                    rs.Rotation(15 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())
                    Dim rs4 As Boolean = nestingTester1.Transform(rs)
                    resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                    If resultCntmnt = True Then
                        Return resultCntmnt
                    End If
                Next

            ' Any other orientation value is searched in 1 degree steps, up to 360 tests, the
            ' slowest case.
            Case Else
                Dim rs As OnXform = New OnXform()

                For i As Integer = 0 To 359 Step 1
                    rs.Rotation(1 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), nestingTester1.BoundingBox().Center())

                    Dim rs3 As Boolean = nestingTester1.Transform(rs)

                    resultCntmnt = FitsInsideBounds(nestingTester1.DuplicateCurve(), objRef.Curve())
                    If resultCntmnt = True Then
                        Return resultCntmnt
                    End If
                Next
        End Select
        ' Holds the last test's result; after a loop runs out of steps that is False.
        Return resultCntmnt

    End Function

    ''' <summary>
    ''' Only result code 3 from the planar closed curve containment test counts as a fit; every
    ''' other code is treated as no fit.
    ''' </summary>
    Private Function IsCurveInside(ByVal boundingObject As IOnCurve, ByVal nestedObject As IOnCurve) As Boolean
        Return RhUtil.RhinoPlanarClosedCurveContainmentTest(boundingObject, nestedObject) = 3
    End Function

    ''' <summary>
    ''' Compares axis-aligned extents, then confirms with the planar containment test. A rotated
    ''' rectangle's box grows: a 10 by 10 square at 45 degrees spans about 14.14 on each axis.
    ''' </summary>
    Private Function FitsInsideBounds(ByVal boundingObject As IOnCurve, ByVal nestedObject As IOnCurve) As Boolean
        Dim outerBox As OnBoundingBox = boundingObject.BoundingBox()
        Dim innerBox As OnBoundingBox = New OnBoundingBox()
        ' The tight box hugs the part's curve, while the outer box is the tester's plain bounding
        ' box.
        Dim innBoxBool As Boolean = nestedObject.GetTightBoundingBox(innerBox)

        ' Each width is the distance from the box minimum to a corner moved along one axis only,
        ' so it equals Max minus Min on that axis.
        Dim outwidthX As Double = outerBox.Min.DistanceTo(New On3dPoint(outerBox.Max.x, outerBox.Min.y, outerBox.Min.z))
        Dim outwidthY As Double = outerBox.Min.DistanceTo(New On3dPoint(outerBox.Min.x, outerBox.Max.y, outerBox.Min.z))

        Dim inwidthX As Double = innerBox.Min.DistanceTo(New On3dPoint(innerBox.Max.x, innerBox.Min.y, innerBox.Min.z))
        Dim inwidthY As Double = innerBox.Min.DistanceTo(New On3dPoint(innerBox.Min.x, innerBox.Max.y, innerBox.Min.z))

        ' AndAlso binds looser than And, so the containment test runs only when both extents are
        ' strictly smaller; a 10 wide part in a 10 wide rectangle fails here at once.
        If inwidthX < outwidthX And inwidthY < outwidthY AndAlso IsCurveInside(boundingObject, nestedObject) Then

            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Writes the same orientation onto every entry of the shared Parts list.
    ''' </summary>
    Private Sub ApplyOrientationToAll(ByVal oso As ObjectOrientation)
        Dim objectCount As Integer = 0
        For index As Integer = objectCount To CurveGeometryHelpers.Parts.Count - 1
            Dim item As CurveGeometryHelpers.NestItem = CurveGeometryHelpers.Parts(index)
            item.Orientation = oso
            ' Removing and reinserting at the same index keeps list order and count unchanged
            ' while the entry takes the updated item, which matters if NestItem is a value type.
            CurveGeometryHelpers.Parts.RemoveAt(index)
            CurveGeometryHelpers.Parts.Insert(index, item)
        Next
    End Sub

    ''' <summary>
    ''' Values outside the bar's Minimum to Maximum range are dropped silently; with range 0 to 100
    ''' a value of 120 leaves the bar as it was.
    ''' </summary>
    Private Sub SetProgressValue(ByVal value As Integer)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.NestingProgressBar.InvokeRequired) Then
            Dim d As New SetProgressValueCallback(AddressOf SetProgressValue)
            ' Invoke blocks until the form's thread has run the call, so the caller resumes only
            ' after the bar is updated.
            Me.Invoke(d, New Object() {value})
        Else
            If ((value <= Me.NestingProgressBar.Maximum) And (value >= Me.NestingProgressBar.Minimum)) Then
                Me.NestingProgressBar.Value = value
            End If
        End If
    End Sub

    'SetProgress type
    Private Sub SetProgressType(ByVal progressType As Integer)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.NestingProgressBar.InvokeRequired) Then
            Dim d As New SetProgressTypeCallback(AddressOf SetProgressType)
            Me.Invoke(d, New Object() {progressType})
        Else
            ' 1 selects the marquee style; any other value returns the bar to the standard style.
            If (progressType = 1) Then
                Me.NestingProgressBar.ProgressType = Global.DevComponents.DotNetBar.eProgressItemType.Marquee
            Else
                Me.NestingProgressBar.ProgressType = Global.DevComponents.DotNetBar.eProgressItemType.Standard
            End If

        End If
    End Sub

    Private Sub SetProgressText(ByVal progressText As String, Optional ByVal addEvent As Boolean = False)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.NestingProgressBar.InvokeRequired) Then
            Dim d As New SetProgressTextCallback(AddressOf SetProgressText)
            ' Both arguments are packed so the optional flag survives the hop to the form's
            ' thread.
            Dim o As Object() = New Object() {progressText, addEvent}
            Me.Invoke(d, o)
        Else
            Me.NestingProgressBar.Text = progressText
            ' The Back button is set to Auto only when asked; False leaves its state unchanged.
            If (addEvent = True) Then
                Me.FinishPage.BackButtonEnabled = eWizardButtonState.Auto
            End If
        End If
    End Sub

    Private Sub SetButtonText(ByVal buttonText As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.StartButton.InvokeRequired) Then
            Dim d As New SetButtonTextCallback(AddressOf SetButtonText)
            Me.Invoke(d, New Object() {buttonText})
        Else
            Me.StartButton.Text = buttonText
        End If
    End Sub

    Private Sub SetProgressMaximum(ByVal value As Integer)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.NestingProgressBar.InvokeRequired) Then
            ' Reuses the progress value delegate type, since both methods take one Integer.
            Dim d As New SetProgressValueCallback(AddressOf SetProgressMaximum)
            Me.Invoke(d, New Object() {value})
        Else

            ' Set without a range check; SetProgressValue later compares values against it.
            Me.NestingProgressBar.Maximum = value
        End If
    End Sub

    Private Sub SetNextButtonEnabled(ByVal value As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.FinishPage.InvokeRequired) Then
            Dim d As New SetNextButtonCallback(AddressOf SetNextButtonEnabled)
            Me.Invoke(d, New Object() {value})
        Else
            ' Only True changes the button; False is a no-op, so this cannot disable Next.
            If value = True Then
                Me.FinishPage.NextButtonEnabled = eWizardButtonState.True
            End If
        End If
    End Sub

    Private Sub SetCancelButtonEnabled(ByVal value As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.FinishPage.InvokeRequired) Then
            Dim d As New SetCancelButtonCallback(AddressOf SetCancelButtonEnabled)
            Me.Invoke(d, New Object() {value})
        Else
            ' As with Next, only True has an effect.
            If value = True Then
                Me.FinishPage.CancelButtonEnabled = eWizardButtonState.True
            End If
        End If
    End Sub

    Private Sub SetBackButtonEnabled(ByVal value As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.FinishPage.InvokeRequired) Then
            Dim d As New SetBackButtonCallback(AddressOf SetBackButtonEnabled)
            Me.Invoke(d, New Object() {value})
        Else
            ' Unlike the Next and Cancel setters, this one handles False and can disable Back.
            If value = True Then
                Me.FinishPage.BackButtonEnabled = eWizardButtonState.True
            Else
                Me.FinishPage.BackButtonEnabled = eWizardButtonState.False
            End If

        End If
    End Sub

    Private Sub SetExecuteButtonEnabled(ByVal value As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If (Me.FinishPage.InvokeRequired) Then
            Dim d As New SetExecuteButtonCallback(AddressOf SetExecuteButtonEnabled)
            Me.Invoke(d, New Object() {value})
        Else
            Me.StartButton.Enabled = value
        End If
    End Sub


    ''' <summary>
    ''' Runs when the form loads, before the user sees any page.
    ''' </summary>
    Private Sub LoadSavedSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurveGeometryHelpers.Parts.Clear()
        ResetDlg()
        Dim objname As String
        ' Setting keys come from StringResources2. Empty or missing precision falls back to 6; a
        ' non-numeric stored value makes Int32.Parse throw.
        objname = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21515))
        If String.IsNullOrEmpty(objname) = True Then
            CurveGeometryHelpers.Precision = 6
        Else
            CurveGeometryHelpers.Precision = Int32.Parse(objname)
        End If

        Dim setRotation As String = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21532))
        If String.IsNullOrEmpty(setRotation) = True Then
            ' Counter defaults to 0 when nothing is stored.
            CurveGeometryHelpers.Counter = 0
        Else
            CurveGeometryHelpers.Counter = Int32.Parse(setRotation)
        End If

        Dim lastObjOrentation As String = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21549))

        ' These two values are converted without an empty check, unlike the two tolerance settings
        ' below, which keep the control's current value when absent.
        Me.IterationsNumeric.Value = CType(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21564)), Decimal)
        Me.MarginInput.Value = CType(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21571)), Decimal)
        If Not String.IsNullOrEmpty(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21578))) Then Me.AngleToleranceInput.Value = CType(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21578)), Decimal)
        If Not String.IsNullOrEmpty(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21613))) Then Me.CurveTolerance.Value = CType(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21613)), Decimal)
        Dim intSplines As Decimal = CType(CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21658)), Decimal)
        ' Clamped to at least 5: a stored 3 shows as 5.
        If intSplines < 5 Then intSplines = 5
        Me.MarginNumeric.Value = intSplines
        Dim setStumpy As String = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21673))
        ' Only Nothing triggers the resource default; an empty string still reaches Boolean.Parse.
        If setStumpy Is Nothing Then setStumpy = StringResources2.GetString(21702)
        Me.FlipAllowedCheck.Checked = Boolean.Parse(setStumpy)
        Dim xover As String = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21713))
        Dim yover As String = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(21734))
        Dim xoverval As Decimal
        Dim yoverval As Decimal
        ' Missing X and Y values become zero.
        If String.IsNullOrEmpty(xover) = True Then
            xoverval = Decimal.Zero
        Else
            xoverval = CType(xover, Decimal)
        End If
        If String.IsNullOrEmpty(yover) = True Then
            yoverval = Decimal.Zero
        Else
            yoverval = CType(yover, Decimal)
        End If

        ' The X value goes to SheetHeightNumeric and the Y value to HeightInput.
        Me.SheetHeightNumeric.Value = xoverval
        Me.HeightInput.Value = yoverval

        ' Parts is emptied again, along with NestedParts, and the conduit's dot is set to Nothing,
        ' so the wizard opens with empty part lists.
        CurveGeometryHelpers.Parts.Clear()
        Me.NestedParts.Clear()
        CurveGeometryHelpers.Conduit.setdot(Nothing)

        ' Both tolerance inputs follow the rebuild checkbox's current state.
        If Me.CheckRebuildCurve.Checked Then
            Me.AngleToleranceInput.Enabled = True
            Me.CurveTolerance.Enabled = True
        Else
            Me.AngleToleranceInput.Enabled = False
            Me.CurveTolerance.Enabled = False
        End If

        ' Next starts disabled on three pages; in this file only SetNextButtonEnabled(True)
        ' re-enables it, and only on the finish page.
        Me.SettingsPage.NextButtonEnabled = eWizardButtonState.False
        Me.FinishPage.NextButtonEnabled = eWizardButtonState.False
        Me.BrowsePage.NextButtonEnabled = eWizardButtonState.False
    End Sub

End Class
End Namespace
