Imports System.Windows.Forms

Imports RMA
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RhinoNestTools
Imports TDMTools
Imports CurveTools

Namespace RhinoNest
Partial Public Class ListDlg
    Inherits Form
    Public Enum ListObjectType
        curveObject = 0
        surfaceObject = 1
        brepObject = 2
        instanceObject = 3
        groupObject = 4
    End Enum
    Public Structure ListObject
        Public mObjectes() As MRhinoObject
        Public indexFace As Integer
        Public type As ListObjectType
        Public curve As OnCurve
        Public brep As OnBrep
        Public surface As OnSurface
        Public pla As OnPlane
        Public renderMesh As OnMesh
        Public errorMessage As String
        Public ListXform As OnXform

        Public dotOriginal As OnTextDot
        Public anotOriginal As MRhinoAnnotationText
        Public textCurveOriginal() As OnCurve

        Public dotListped As OnTextDot
        Public anotListped As MRhinoAnnotationText
        Public textCurveListped() As OnCurve

        Public textAngle As Double
        Public textHeight As Double
        Public LayerName As String
        Public ObjectName As String
        Public descriptionTag As String
    End Structure

    Private Sub PickFaceButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim listObj As ListObject
        Dim brep As OnBrep
        Dim face As OnBrepFace
        Dim index As Integer

        listObj = _listObjects.Item(_currentIndex)
        brep = listObj.brep

        If IsNothing(brep) Then
            Exit Sub
        End If

        If Not brep.m_F.Count() >= 1 Then
            Exit Sub
        End If

        ReleaseCapture()

        Dim gp As New MRhinoGetPoint()
        gp.SetCommandPrompt("Pic position to List text")

        Dim enabIO = gp.Constrain(brep)
        Dim getRes As IRhinoGet.result = gp.GetPoint()

        If (getRes = IRhinoGet.result.point) Then                'When Input Prompt
            Dim ptOrigin = gp.Point()
            For index = 0 To brep.m_F.Count() - 1
                face = brep.m_F.Item(index)
                Dim u As Double
                Dim v As Double
                Dim topPt As On3dPoint


                If (face.GetClosestPoint(ptOrigin, u, v)) Then
                    topPt = face.PointAt(u, v)
                    If (topPt.DistanceTo(ptOrigin) < RhUtil.RhinoApp.ActiveDoc.AbsoluteTolerance) Then
                        listObj.indexFace = index

                        Dim vec As New On3dVector

                        face.EvNormal(u, v, vec)

                        Dim newpla As New OnPlane(ptOrigin, vec)
                        listObj.pla = newpla
                        Dim mesh As New OnMesh()
                        face.CreateMesh(CreateMeshParameters(), mesh)
                        listObj.renderMesh = mesh

                        _listObjects.Item(_currentIndex) = listObj

                        Me.RebuildItems(False)
                        _conduit.setObjects(_listObjects.ToArray())

                        Exit For
                    End If
                End If
            Next
        End If
        RhUtil.RhinoApp.ActiveDoc.Regen()
    End Sub

    Private Sub ToggleCustomAngleBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomAngleCheckBox.CheckedChanged
        CustomAngleBox.Enabled = CustomAngleCheckBox.Checked
    End Sub

    Private Sub UpdateNextButtonState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpButton.Click
        Me.RebuildItems(False)
        If _listObjects.Count > 0 Then
            ResultPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        End If
    End Sub

    Private Sub RotateTextPlus15(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        Dim Index As Integer


        If ApplyToAllCheckBox.Checked Then
            For Index = 0 To _listObjects.Count - 1
                Dim listObj As ListObject = _listObjects.Item(Index)
                Dim angle As Double = listObj.textAngle

                angle = angle + 15
                listObj.textAngle = angle
                _listObjects.Item(Index) = listObj
            Next
        Else
            Dim listObj = _listObjects.Item(_currentIndex)
            Dim angle = listObj.textAngle
            angle = angle + 15
            listObj.textAngle = angle
            _listObjects.Item(_currentIndex) = listObj
        End If

        Me.RebuildItems(False)
        RhUtil.RhinoApp.ActiveDoc.Redraw()
    End Sub

    Private Sub RotateTextMinus15(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        Dim Index As Integer


        If ApplyToAllCheckBox.Checked Then
            For Index = 0 To _listObjects.Count - 1
                Dim listObj As ListObject = _listObjects.Item(Index)
                Dim angle As Double = listObj.textAngle

                angle = angle - 15
                listObj.textAngle = angle
                _listObjects.Item(Index) = listObj
            Next
        Else
            Dim listObj = _listObjects.Item(_currentIndex)
            Dim angle = listObj.textAngle
            angle = angle - 15
            listObj.textAngle = angle
            _listObjects.Item(_currentIndex) = listObj

        End If

        Me.RebuildItems(False)
        RhUtil.RhinoApp.ActiveDoc.Redraw()
    End Sub

    Private Sub ToggleObjectMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjectModeCheckBox.CheckedChanged
        If ObjectModeCheckBox.Checked Then
            ApplyAutoPreview()
        Else
            ShowAllObjects()
        End If
        RhUtil.RhinoApp.ActiveDoc.Regen()
    End Sub

    Private Sub DecreaseTextHeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestButton.Click
        Dim Index As Integer


        If ApplyToAllCheckBox.Checked Then
            For Index = 0 To _listObjects.Count - 1
                Dim listObj As ListObject = _listObjects.Item(Index)
                Dim height As Double = listObj.textHeight
                If height > 1 Then
                    height = height - 1
                    listObj.textHeight = height
                    _listObjects.Item(Index) = listObj
                End If
            Next
        Else
            Dim listObj = _listObjects.Item(_currentIndex)
            Dim height = listObj.textHeight
            If height > 1 Then
                height = height - 1
                listObj.textHeight = height
                _listObjects.Item(_currentIndex) = listObj
            End If
        End If

        Me.RebuildItems(False)
        Me.RefreshCurrentEntry()
        RhUtil.RhinoApp.ActiveDoc.Redraw()
    End Sub

    Private Sub IncreaseTextHeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click


        Dim Index As Integer


        If ApplyToAllCheckBox.Checked Then
            For Index = 0 To _listObjects.Count - 1
                Dim listObj As ListObject = _listObjects.Item(Index)
                Dim height As Double = listObj.textHeight
                height = height + 1
                listObj.textHeight = height
                _listObjects.Item(Index) = listObj
            Next
        Else
            Dim listObj = _listObjects.Item(_currentIndex)
            Dim height = listObj.textHeight
            height = height + 1
            listObj.textHeight = height
            _listObjects.Item(_currentIndex) = listObj
        End If

        Me.RebuildItems(False)
        Me.RefreshCurrentEntry()
        RhUtil.RhinoApp.ActiveDoc.Redraw()

    End Sub

    Private Sub HandlePreviewRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportRadio.CheckedChanged
        Me.RebuildItems(True)
    End Sub

    Private Sub HandleRefreshRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortRadio.CheckedChanged
        Me.RebuildItems(True)
    End Sub

    Private Sub PreviewOnShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupRadio.CheckedChanged
        Me.RebuildItems(True)
    End Sub

    Private Sub PreviewOnChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterRadio.CheckedChanged
        Me.RebuildItems(True)
    End Sub

    Private Sub PreviewOnLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomRadio.CheckedChanged
        Me.RebuildItems(True)
    End Sub

    Private Sub ClearPreview(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedRadio.CheckedChanged
        Me.RebuildItems(False)
    End Sub

    Private Sub ClearPreviewOnLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllRadio.CheckedChanged
        Me.RebuildItems(False)
    End Sub

    Private Sub ToggleDescriptionEnabled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyToAllCheckBox.CheckedChanged
        If ApplyToAllCheckBox.Checked Then
            DescriptionBox.Enabled = False
        Else
            DescriptionBox.Enabled = True
        End If
    End Sub

    Private Sub ApplyTextHeightFromInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountUpDown.ValueChanged
        If _listObjects Is Nothing Then Exit Sub
        Dim Index As Integer
        Dim height As Double

        If ApplyToAllCheckBox.Checked Then
            For Index = 0 To _listObjects.Count - 1
                Dim listObj As ListObject = _listObjects.Item(Index)
                height = Convert.ToDouble(CountUpDown.Value)
                listObj.textHeight = height
                _listObjects.Item(Index) = listObj
            Next
        Else
            Dim listObj = _listObjects.Item(_currentIndex)
            height = Convert.ToDouble(CountUpDown.Value)
            listObj.textHeight = height
            _listObjects.Item(_currentIndex) = listObj
        End If

        Me.RebuildItems(False)
        Me.RefreshCurrentEntry()
        RhUtil.RhinoApp.ActiveDoc.Redraw()
    End Sub

    Private Sub HandleUnusedEventOne(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomAngleBox.Leave

    End Sub

    Private Sub HandleUnusedEventTwo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescriptionBox.MouseLeave
    End Sub

    Private Sub HandleUnusedEventThree(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomAngleBox.MouseLeave
    End Sub

    Private Sub SaveDescription(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondaryButton.Click
        Dim listObj = _listObjects.Item(_currentIndex)
        listObj.descriptionTag = DescriptionBox.Text
        _listObjects.Item(_currentIndex) = listObj
        Me.RebuildItems(False)
    End Sub

    Private Sub PreviewOnValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrimaryButton.Click
        Me.RebuildItems(True)
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.HelpButtonClick
        CurveGeometryHelpers.RunCommand("Listping")
    End Sub
End Class
End Namespace
