Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest
Partial Public Class RemapDlg
    Inherits Form

#Region "objects"

#Region "Remap Object"
    Public Enum remapObjectType
        curveObject
        surfaceObject
        brepObject
        instanceObject
        groupObject
    End Enum

    ''' <summary>
    ''' Value type: reading an entry from _remapObjects gives a copy, so every change must be
    ''' written back to the list at the same index, or it is lost.
    ''' </summary>
    Public Structure remapObject
        Public mObjectes As MRhinoObject()
        Public indexFace As Integer


        Public type As remapObjectType

        Public curve As OnCurve
        Public brep As OnBrep
        Public surface As OnSurface

        Public Plane As OnPlane
        Public renderMesh As OnMesh
        Public errorMessage As String

        Public remapXform As OnXform

        'origin trace object
        Public dotOriginal As OnTextDot
        Public anotOriginal As MRhinoAnnotationText
        Public textCurveOriginal As OnCurve()

        'remapped trace object
        Public dotRemapped As OnTextDot
        Public anotRemapped As MRhinoAnnotationText
        Public textCurveRemapped As OnCurve()

    End Structure

#End Region

#End Region

#Region "RepickFace"
    Private Sub PickFaceClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacesButton.Click
        'select a brep object
        Dim remapObject As remapObject = _remapObjects(_currentIndex)
        Dim brep As OnBrep = remapObject.brep
        If IsNothing(brep) Then Exit Sub
        If brep.m_F.Count < 1 Then Exit Sub

        ReleaseCapture()
        Dim getPoint As New MRhinoGetPoint
        getPoint.SetCommandPrompt("pick a face you want as template")
        getPoint.Constrain(brep)
        Dim result As IRhinoGet.result
        result = getPoint.GetPoint()


        Dim pickedPoint As On3dPoint
        Dim picpoint As On3dPoint

        If result = IRhinoGet.result.point Then
            'get a face
            pickedPoint = getPoint.Point()
            Dim srf As OnBrepFace
            For i As Integer = 0 To brep.m_F.Count - 1
                srf = brep.m_F.Item(i)
                Dim U, V As Double
                If srf.GetClosestPoint(pickedPoint, U, V) = True Then
                    picpoint = srf.PointAt(U, V)

                    Dim distance As Double
                    distance = picpoint.DistanceTo(pickedPoint)
                    ' A face counts as picked only if its closest point lies within the document's
                    ' absolute tolerance of the picked point. The first face that qualifies wins,
                    ' because of Exit For.
                    If distance < RhUtil.RhinoApp.ActiveDoc.AbsoluteTolerance Then
                        'get index from brep srf
                        remapObject.indexFace = i
                        'create a plane
                        Dim normal As New On3dVector
                        ' The template plane sits at the picked point, with its normal taken from
                        ' the face at the same U,V.
                        srf.EvNormal(U, V, normal)
                        Dim cPlane As New OnPlane(pickedPoint, normal)
                        remapObject.Plane = cPlane

                        'create mesh
                        Dim mesh As New OnMesh

                        Dim ei As OnMesh = srf.CreateMesh(GetMeshParameters(), mesh)
                        remapObject.renderMesh = mesh

                        ' Store the edited copy back, since the structure is a value type and the
                        ' edit would otherwise be lost.
                        _remapObjects(_currentIndex) = remapObject

                        If IsNothing(_conduit) = False Then
                            ' The conduit gets a fresh array copy, so it has to be handed the list
                            ' again after each change for the display to follow.
                            _conduit.setObjects(_remapObjects.ToArray())
                        End If
                        Exit For
                    End If
                End If
            Next

        End If
        ' Also runs when the pick was cancelled or no face matched.
        RhUtil.RhinoApp.ActiveDoc.Regen()

    End Sub
#End Region

    Private Sub OnEnableAngleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAdvanceCheckBox.CheckedChanged
        ' The prefix box is editable only while auto advance is checked.
        PrefixTextBox.Enabled = AutoAdvanceCheckBox.Checked

    End Sub

    Private Sub OnWizardPageShow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton2.Click
        ' The flag is set before RemapAllObjects runs. The Next button is released only when at
        ' least one object was collected.
        IsInitialized = True
        RemapAllObjects()
        If _remapObjects.Count > 0 Then
            CurrentWizardPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        End If
        ApplyRemap()

    End Sub

    Private Sub RotateClockwiseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim remapObject As remapObject = _remapObjects(_currentIndex)
        Dim pla As OnPlane = remapObject.Plane

        If IsNothing(pla) Then Exit Sub
        ' Turns the plane a quarter turn about its own z axis through its origin. 90 *
        ' degrees-to-radians is about 1.5708 rad.
        pla.Rotate((90 * OnUtil.On_DEGREES_TO_RADIANS), pla.zaxis, pla.origin)

        remapObject.Plane = pla
        ' Write the copy back, because changing pla alone does not reach the list entry.
        _remapObjects(_currentIndex) = remapObject
        _conduit.setObjects(_remapObjects.ToArray)
        RhUtil.RhinoApp.ActiveView.Redraw()

    End Sub

    Private Sub RotateCounterClockwiseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseButton.Click
        Dim remapObject As remapObject = _remapObjects(_currentIndex)
        Dim pla As OnPlane = remapObject.Plane
        If IsNothing(pla) Then Exit Sub
        ' A negative angle gives the same quarter turn in the opposite direction.
        pla.Rotate(-90 * OnUtil.On_DEGREES_TO_RADIANS, pla.zaxis, pla.origin)

        remapObject.Plane = pla
        ' Write the copy back, because changing pla alone does not reach the list entry.
        _remapObjects(_currentIndex) = remapObject
        _conduit.setObjects(_remapObjects.ToArray)
        RhUtil.RhinoApp.ActiveView.Redraw()

    End Sub

    Private Sub OnReuseFaceChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoApplyCheckBox.CheckedChanged
        ' Checked applies the current setting, unchecked shows the remap objects again. Either way
        ' the document is regenerated.
        If AutoApplyCheckBox.Checked Then
            ApplyCurrent()
        Else
            ShowRemapObjects()
        End If
        RhUtil.RhinoApp.ActiveDoc.Regen()

    End Sub

    Private Sub ShowHelpOnClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RemapWizard.HelpButtonClick
        CurveGeometryHelpers.RunCommand("RhinoNest.chm")
    End Sub
End Class

End Namespace
