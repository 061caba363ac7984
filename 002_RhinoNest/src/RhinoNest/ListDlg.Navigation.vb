Imports System.ComponentModel
Imports CurveTools
Imports DevComponents.DotNetBar
Imports RMA.OpenNURBS
Imports RMA.Rhino
Namespace RhinoNest
Partial Public Class ListDlg
    Inherits System.Windows.Forms.Form

#Region "页"

    ''' <summary>
    ''' 刻字页转到完成页设置
    ''' </summary>
    Private Sub OnWizardPageChanged(sender As Object, e As WizardPageChangeEventArgs) Handles WizardControl.WizardPageChanged
        If e.OldPage Is ListPage And e.NewPage Is ResultPage Then
            ResultPage.NextButtonEnabled = eWizardButtonState.True
            ClassifyObjects()
            ComputeAreas()
            Dim i As Boolean = RebuildItems(True)
            Return
        End If
    End Sub
    ''' <summary>
    ''' 加工列表页设置
    ''' </summary>
    Private Sub OnReviewPageShown(sender As Object, e As EventArgs)
        ComputeAreas()
        If _listObjects.Count > 0 Then
            ResultPage.NextButtonEnabled = eWizardButtonState.Auto
        End If
    End Sub
#End Region

#Region "按钮事件"
    Private Sub ShowItemAt(iSel As Integer, bShow As Boolean)
        If bShow Then
            HideAllObjects()
        End If
        If iSel < _listObjects.Count Then
            'show sel group
            Dim listItem2 = _listObjects(iSel)
            For Each nCurve In listItem2.mObjectes
                If nCurve Is Nothing Then
                    Continue For
                End If
                Dim objref As New MRhinoObjRef(nCurve)
                Dim bok As Boolean = RhUtil.RhinoApp().ActiveDoc().ShowObject(objref)

            Next

        End If
    End Sub

    ''' <summary>
    ''' 根据选项重新生成各项的标记
    ''' </summary>
    Private Function RebuildItems(bAsText As Boolean) As Boolean
        If _listObjects Is Nothing Then
            Return False
        End If
        Dim i As Integer
        Dim listItem2 As ListObject
        Dim sStr As String
        Dim strShow As String = String.Empty
        If CustomAngleCheckBox.Checked Then
            strShow = CustomAngleBox.Text
        End If
        ProgressBar.Text = String.Empty
        ProgressBar.Maximum = _listObjects.Count
        For i = 0 To _listObjects.Count - 1
            listItem2 = CType(_listObjects.Item(i), ListObject)
            sStr = String.Empty
            If ExportRadio.Checked Then
                sStr = strShow + (i + 1).ToString
            End If
            If SortRadio.Checked Then
                sStr = strShow + listItem2.ObjectName
            End If
            If GroupRadio.Checked Then
                sStr = strShow + listItem2.LayerName
            End If
            If FilterRadio.Checked Then
                sStr = strShow + listItem2.ObjectName

            End If
            If bAsText Then
                listItem2.descriptionTag = sStr
            Else
                If String.IsNullOrEmpty(listItem2.descriptionTag) Then
                    listItem2.descriptionTag = sStr
                End If
            End If

            Dim pla = New OnPlane
            If listItem2.pla Is Nothing Then
                RhUtil.RhinoApp().ActiveDoc().ActiveConstructionPlane(pla)
            Else
                pla = New OnPlane(listItem2.pla)
            End If
            listItem2.dotOriginal = Nothing
            listItem2.dotListped = Nothing
            listItem2.anotOriginal = Nothing
            listItem2.anotListped = Nothing
            listItem2.textCurveOriginal = Nothing
            listItem2.textCurveListped = Nothing
            If CustomRadio.Checked Then
                Dim rhinoTextDot As OnTextDot = Nothing
                If CurveGeometryHelpers.CreateTextDot(pla, listItem2.descriptionTag, rhinoTextDot) Then
                    listItem2.dotOriginal = rhinoTextDot
                End If
            End If
            If listItem2.textHeight = 0.0 Then
                listItem2.textHeight = 1.0
            End If
            If SelectedRadio.Checked Then
                Dim rhinoAnnotationText1 As MRhinoAnnotationText = Nothing

                If CurveGeometryHelpers.CreatePlaneAnnotation(pla, listItem2.descriptionTag, listItem2.textHeight, listItem2.textAngle, rhinoAnnotationText1) Then
                    listItem2.anotOriginal = rhinoAnnotationText1
                End If
            End If


            If AllRadio.Checked Then
                Dim txtcurves1() As OnCurve = Nothing
                Dim txtcurves2() As OnCurve = Nothing

                If CurveGeometryHelpers.TransformCurvesToPlane(pla, listItem2.descriptionTag, listItem2.textHeight, listItem2.textAngle, txtcurves1) Then

                    listItem2.textCurveOriginal = txtcurves1
                End If
            End If

            Dim sType As String = String.Format(CurveGeometryHelpers.GetLocalizedString("1422"), i + 1, _listObjects.Count)
            ProgressBar.Text = sType
            ProgressBar.Value = i + 1
            ProgressBar.Refresh()

            _listObjects.Item(i) = listItem2
        Next
        ProgressBar.Text = String.Empty
        ProgressBar.Value = 0
        _conduit.setObjects(_listObjects.ToArray)
        RhUtil.RhinoApp().ActiveView().Redraw()
        Return True
    End Function

    ''' <summary>
    ''' 预加工按键功能
    ''' </summary>
    Private Sub CommitObjectsToDocument()
        Dim bok = RhUtil.RhinoApp().ActiveDoc().BeginUndoRecord("Prepare")
        Try

        Dim preGroup = EnableCheckBox.Checked
        For i As Integer = 0 To _listObjects.Count - 1

            Dim grpIndex = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
            For j As Integer = 0 To _listObjects(i).mObjectes.Length - 1
                Dim objref As New MRhinoObjRef(_listObjects(i).mObjectes(j))

                If _listObjects(i).ListXform Is Nothing Then
                    Continue For
                Else
                    Dim curveAttributes = New MRhinoObjectAttributes(objref.Object().Attributes())
                    Dim topgroup = curveAttributes.TopGroup()
                    If topgroup > -1 Then
                        curveAttributes.RemoveFromAllGroups()
                    End If
                    curveAttributes.AddToGroup(grpIndex)
                    Dim bok03 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref, curveAttributes)
                End If
                ' A part's labels are added once, with its first object, not again for each member.
                If j > 0 Then Continue For
                Dim curveAttributes0 = New MRhinoObjectAttributes(objref.Object().Attributes())

                '添加原始标记点
                If Not _listObjects(i).dotOriginal Is Nothing Then
                    Dim MRDot2 As New MRhinoTextDot
                    MRDot2.SetDot(_listObjects(i).dotOriginal)
                    RhUtil.RhinoApp().ActiveDoc().AddObject(MRDot2)
                    Dim objref1 As MRhinoObjRef
                    objref1 = New MRhinoObjRef(MRDot2)
                    If preGroup Then
                        If curveAttributes0.TopGroup() > -1 Then
                            Dim curveAttributes1 = New MRhinoObjectAttributes(objref1.Object().Attributes())
                            Dim grpIndex01 = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
                            curveAttributes1.AddToGroup(curveAttributes0.TopGroup())
                            RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref1, curveAttributes1)
                        Else
                            Dim curveAttributes1 = New MRhinoObjectAttributes(objref1.Object().Attributes())
                            Dim grpIndex01 = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
                            curveAttributes1.AddToGroup(grpIndex01)
                            Dim bok01 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref1, curveAttributes1)

                            Dim curveAttributes3 = New MRhinoObjectAttributes(objref.Object().Attributes())
                            curveAttributes3.AddToGroup(grpIndex01)
                            Dim bok013 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref, curveAttributes3)
                        End If
                    End If
                End If
                '获取原始文字点标记
                If Not _listObjects(i).anotOriginal Is Nothing Then
                    Dim bok05 = RhUtil.RhinoApp().ActiveDoc().AddObject(_listObjects(i).anotOriginal)

                    Dim objref1 As New MRhinoObjRef(_listObjects(i).anotOriginal)
                    If preGroup Then
                        If curveAttributes0.TopGroup() > -1 Then
                            Dim curveAttributes1 = New MRhinoObjectAttributes(objref1.Object().Attributes())
                            Dim grpIndex01 = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
                            curveAttributes1.AddToGroup(curveAttributes0.TopGroup())
                            RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref1, curveAttributes1)
                        Else
                            Dim curveAttributes1 = New MRhinoObjectAttributes(objref1.Object().Attributes())
                            Dim grpIndex01 = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
                            curveAttributes1.AddToGroup(grpIndex01)
                            Dim bok01 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref1, curveAttributes1)

                            Dim curveAttributes3 = New MRhinoObjectAttributes(objref.Object().Attributes())
                            curveAttributes3.AddToGroup(grpIndex01)
                            Dim bok013 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref, curveAttributes3)
                        End If
                    End If
                End If

                '获取原始文字线标记
                If Not _listObjects(i).textCurveOriginal Is Nothing Then
                    Dim grpIndex1 = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
                    For Each crv In _listObjects(i).textCurveOriginal
                        Dim bok03 = RhUtil.RhinoApp().ActiveDoc().AddCurveObject(crv)
                        Dim objref2 = New MRhinoObjRef(bok03)
                        If preGroup Then
                            If curveAttributes0.TopGroup() > -1 Then
                                Dim curveAttributes1 = New MRhinoObjectAttributes(objref2.Object().Attributes())
                                Dim grpIndex01 = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup)
                                curveAttributes1.AddToGroup(curveAttributes0.TopGroup())
                                Dim bok01 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref2, curveAttributes1)
                            Else
                                Dim curveAttributes1 = New MRhinoObjectAttributes(objref2.Object().Attributes())
                                curveAttributes1.AddToGroup(grpIndex1)
                                RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref2, curveAttributes1)

                                Dim curveAttributes3 = New MRhinoObjectAttributes(objref.Object().Attributes())
                                curveAttributes3.AddToGroup(grpIndex1)
                                Dim bok013 = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref, curveAttributes3)
                            End If
                        End If
                    Next

                End If

            Next

        Next
        Finally
        Dim bok00 = RhUtil.RhinoApp().ActiveDoc().EndUndoRecord()
        End Try
        Close()
    End Sub

    ''' <summary>
    ''' 勾选时只显示当前项的物体
    ''' </summary>
    Private Sub ApplyAutoPreview()
        If Not ObjectModeCheckBox.Checked Then
            Return
        End If
        ShowItemAt(_currentIndex, True)
    End Sub

#End Region

#Region "控件"

    ''' <summary>
    ''' 显示或隐藏当前项
    ''' </summary>
    Private Sub OnShowListCheckedChanged(sender As Object, e As EventArgs) Handles ApplyCheckBox.CheckedChanged
        ContentPanel.Visible = ApplyCheckBox.Checked
        If ApplyCheckBox.Checked Then
            If _currentIndex < 0 Then
                _currentIndex = 0
            End If
            _conduit.SetIndex(_currentIndex)
            RefreshCurrentEntry()
            RhUtil.RhinoApp().ActiveView().Redraw()
        Else
            _currentIndex = -1
            _conduit.SetIndex(_currentIndex)
            RefreshCurrentEntry()
            RhUtil.RhinoApp().ActiveView().Redraw()
        End If
        If Not ApplyCheckBox.Checked Then
            ObjectModeCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' 选择第一个
    ''' </summary>
    Private Sub GoToFirst(sender As Object, e As EventArgs) Handles DeleteButton.Click
        _currentIndex = 0
        ApplyAutoPreview()
        _conduit.SetIndex(_currentIndex)
        RhUtil.RhinoApp().ActiveView().Redraw()
        RefreshCurrentEntry()
    End Sub


    ''' <summary>
    ''' 选择上一个
    ''' </summary>
    Private Sub GoToPrevious(sender As Object, e As EventArgs) Handles EditButton.Click
        If _currentIndex > 0 Then
            _currentIndex -= 1
        End If
        ApplyAutoPreview()
        _conduit.SetIndex(_currentIndex)
        RefreshCurrentEntry()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub
    ''' <summary>
    ''' 选择下一个
    ''' </summary>
    Private Sub GoToNext(sender As Object, e As EventArgs) Handles AddButton.Click
        If _currentIndex < _listObjects.Count - 1 Then
            _currentIndex += 1
        End If
        ApplyAutoPreview()
        _conduit.SetIndex(_currentIndex)
        RefreshCurrentEntry()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub
    ''' <summary>
    ''' 选择最后一个
    ''' </summary>
    Private Sub GoToLast(sender As Object, e As EventArgs) Handles RemoveButton.Click
        _currentIndex = _listObjects.Count - 1
        ApplyAutoPreview()
        _conduit.SetIndex(_currentIndex)
        RefreshCurrentEntry()
        RhUtil.RhinoApp().ActiveView().Redraw()

    End Sub

    Private Sub RefreshCurrentEntry()
        Dim str1 = CurveGeometryHelpers.GetLocalizedString("1422")
        FooterLabel.Text = String.Format(str1, _currentIndex + 1, _listObjects.Count)
        If _currentIndex = -1 Then
            Return
        End If
        Try
            CountUpDown.Value = CDec(_listObjects.Item(_currentIndex).textHeight)
        Catch ex As Exception
            CountUpDown.Value = 1D
        End Try

        DescriptionBox.Text = _listObjects.Item(_currentIndex).descriptionTag

        Dim bre = _listObjects.Item(_currentIndex).brep

        If bre Is Nothing Then
            NextButton.Visible = False
            Return
        End If
        If bre.m_F.Count() > 0 Then
            NextButton.Visible = True
            Return
        End If
        NextButton.Visible = False

    End Sub

    ''' <summary>
    ''' 隐藏所有物体
    ''' </summary>
    Private Sub HideAllObjects()
        For Each obj In _listObjects
            For Each ii In obj.mObjectes
                If ii Is Nothing Then
                    Continue For
                End If
                Dim objref As New MRhinoObjRef(ii)
                Dim bok As Boolean = RhUtil.RhinoApp().ActiveDoc().HideObject(objref)

            Next
        Next
    End Sub
    ''' <summary>
    ''' 显示所有物体
    ''' </summary>
    Private Sub ShowAllObjects()
        For Each obj In _listObjects
            For Each ii In obj.mObjectes
                If ii Is Nothing Then
                    Continue For
                End If
                Dim objref As New MRhinoObjRef(ii)
                Dim bok As Boolean = RhUtil.RhinoApp().ActiveDoc().ShowObject(objref)

            Next
        Next
    End Sub

    ''' <summary>
    ''' 取消时关闭窗口
    ''' </summary>
    Private Sub OnDialogClosing(sender As Object, e As CancelEventArgs) Handles WizardControl.CancelButtonClick
        Close()
    End Sub

    ''' <summary>
    ''' 窗口关闭后停用显示
    ''' </summary>
    Private Sub OnFormClosedCleanup(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        _conduit.Disable()
        _conduit = Nothing
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    ''' <summary>
    ''' 第二步
    ''' </summary>
    Private Sub OnRunPreviewClicked(sender As Object, e As EventArgs) Handles BackButton.Click
        Dim bbool As Boolean = ReleaseCapture()
        Me.Visible = False
        If PickPlaneOrigin(_currentIndex) Then
            Dim listItem10 As Boolean = RebuildItems(False)
            _conduit.setObjects(_listObjects.ToArray)
            RhUtil.RhinoApp().ActiveView().Redraw()
        End If
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' 第三步
    ''' </summary>
    Private Sub OnSelectionPageShown(sender As Object, e As EventArgs) Handles SelectButton.Click
        ListPage.NextButtonEnabled = eWizardButtonState.True
        PickListObjects()
        Dim str As String = CurveGeometryHelpers.GetLocalizedString("1441") & "    " & _listObjects.Count.ToString
        DescriptionLabel.Text = str
        If _listObjects.Count > 0 Then
            ListPage.NextButtonEnabled = eWizardButtonState.Auto
        End If
    End Sub

    ''' <summary>
    ''' 旋转上下表面对换重新选择
    ''' </summary>
    Private Sub FlipCurrentPlane(sender As Object, e As EventArgs) Handles MoveDownButton.Click
        Dim LayListItem As ListObject = _listObjects.Item(_currentIndex)
        Dim pla As OnPlane = LayListItem.pla
        If pla Is Nothing Then
            Return

        End If
        pla.Rotate(180.0 * OnUtil.On_DEGREES_TO_RADIANS, pla.xaxis, pla.origin)
        Dim oke As Boolean = pla.Rotate(180.0 * OnUtil.On_DEGREES_TO_RADIANS, pla.zaxis, pla.origin)


        LayListItem.pla = pla
        _listObjects.Item(_currentIndex) = LayListItem
        Dim bbool As Boolean = RebuildItems(False)
        _conduit.setObjects(_listObjects.ToArray)
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub


    ''' <summary>
    ''' 第四步 预加工
    ''' </summary>
    Private Sub OnWizardFinishing(sender As Object, e As CancelEventArgs) Handles WizardControl.FinishButtonClick
        ShowAllObjects()
        If Not SingleRadio.Checked And Not _isRefreshing Then
            Dim bbool As Boolean = RebuildItems(False)

        End If
        CommitObjectsToDocument()

    End Sub

#End Region

End Class
End Namespace
