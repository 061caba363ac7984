' Drives the wizard pages of the nesting dialog: persisting the options, starting or stopping the
' background nesting thread, and moving stock sheets between the stock list (ResultsListView) and
' the chosen list (PartsListView). Rows in both lists share a column layout: sub-item 0 holds the
' material, sub-item 1 the size text and sub-item 2 an integer count, and rows are matched across
' lists by the first two columns. PlacedSheets mirrors the chosen list as Sheet objects, and its
' count decides whether the import page may move on. StockSheets holds every sheet parsed from the
' loaded file.
Imports System.Threading
Imports CurveTools
Imports DevComponents.DotNetBar

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits Form

    ''' <summary>
    ''' A single button both starts and stops nesting: the branch taken depends on whether
    ''' _nestingThread exists and is still running.
    ''' </summary>
    Private Sub OnStartClick(sender As Object, e As EventArgs) Handles StartButton.Click

        'save settings
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21564), IterationsNumeric.Value.ToString())
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21571), MarginInput.Value.ToString())
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21658), MarginNumeric.Value.ToString())
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21673), FlipAllowedCheck.Checked.ToString())

        Dim widthText As String = String.Format(StringResources2.GetString(23481), SheetHeightNumeric.Value)
        Dim heightText As String = String.Format(StringResources2.GetString(23481), HeightInput.Value)

        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21713), widthText)
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21734), heightText)
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21578), AngleToleranceInput.Value.ToString())
        CurveGeometryHelpers.WriteSetting(StringResources2.GetString(21613), CurveTolerance.Value.ToString())

        ' The conduit is switched off, and orientation and criteria are captured from the combos,
        ' before any branch starts a thread, so a new run sees the current selections.
        CurveGeometryHelpers.Conduit.Disable()

        OrientationIndex = OrientationCombo.SelectedIndex
        _layoutCount = ComboObjectCriterion.SelectedIndex
        Criterion = CType(ComboNestingCriterion.SelectedIndex, RhinoNestTools.RhinoNestNesting.GlobalNestingCriterion)

        Try
            ' A running thread means the click is a stop request: the progress bar is reset,
            ' Cancel and Back are enabled again, and the thread is aborted and dropped so the next
            ' click takes the start path.
            If _nestingThread IsNot Nothing Then
                If _nestingThread.IsAlive Then
                    CurveGeometryHelpers.IsInitialized = True
                    _isLoaded = True
                    m_callback.Invoke(1)
                    GC.Collect()
                    NestingProgressBar.ProgressType = eProgressItemType.Standard
                    m_isOptimizingProgress = False
                    NestingProgressBar.Text = ""
                    NestingProgressBar.Value = 0
                    StartButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21479))
                    FinishPage.CancelButtonEnabled = eWizardButtonState.True
                    FinishPage.BackButtonEnabled = eWizardButtonState.True
                    _nestingThread.Abort()
                    _nestingThread = Nothing
                Else
                    ' The thread exists but has finished, so a new run is started. Unlike the
                    ' first-run branch, the progress bar's Maximum and value are left as they
                    ' were.
                    m_callback.Invoke(0)
                    CurveGeometryHelpers.IsInitialized = False
                    StartButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23494))
                    _nestingThread = New Thread(AddressOf RunNesting)
                    _nestingThread.Start()
                    FinishPage.CancelButtonEnabled = eWizardButtonState.False
                End If
            Else
                ' First run: the progress Maximum comes from MarginNumeric, and Convert.ToInt32
                ' rounds a decimal to the nearest even integer (2.5 gives 2). Back is disabled
                ' while the run is going.
                m_callback.Invoke(0)
                CurveGeometryHelpers.IsInitialized = False
                NestingProgressBar.Value = 0
                NestingProgressBar.Maximum = Convert.ToInt32(MarginNumeric.Value)
                FinishPage.BackButtonEnabled = eWizardButtonState.False
                NestingProgressBar.ProgressType = eProgressItemType.Standard
                StartButton.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23494))
                _nestingThread = New Thread(AddressOf RunNesting)
                _nestingThread.Start()
                FinishPage.CancelButtonEnabled = eWizardButtonState.False
            End If
        Catch ex As Exception
            ' Any exception from the three branches is shown to the user; the settings saved above
            ' remain written.
            MsgBox(String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23505)), ex.Message), MsgBoxStyle.OkOnly)
        End Try

        GC.Collect()

    End Sub


    ''' <summary>
    ''' 设置加载板材表
    ''' </summary>
    Private Function PopulateSheetItems() As Boolean

        ResultsListView.Items.Clear()

        Dim idx As Integer
        For idx = 0 To StockSheets.Count - 1

            Dim lvi As ListViewItem = New ListViewItem(StockSheets(idx).toArrayList())
            lvi.ToolTipText = StockSheets(idx).getDesc()

            Dim newItem As ListViewItem = ResultsListView.Items.Add(lvi)

        Next

        Return True

    End Function

    ''' <summary>
    ''' 加载库存表
    ''' </summary>
    ''' <param name="cdir"></param>
    Private Sub LoadSheetsFromText(cdir As String)
        StockSheets.Clear()

        Dim chuan() As String = cdir.Split(New [Char]() {"\"c})

        For Each substring As String In chuan

            Dim material As Sheet = Nothing

            Try

                material = New Sheet(substring)

            Catch ex As Exception
                Continue For

            End Try


            StockSheets.Add(material)

        Next
    End Sub

    Private Sub OnWidthChanged(sender As Object, e As EventArgs) Handles SheetHeightNumeric.ValueChanged
        ' VB's And evaluates both sides. Next on the browse page is enabled only when both
        ' dimensions are positive, and the bounds are recomputed only while _hasSelection is
        ' False.
        If SheetHeightNumeric.Value > 0 And HeightInput.Value > 0 Then
            If Not _hasSelection Then
                ApplySheetSize()
            End If

            BrowsePage.NextButtonEnabled = eWizardButtonState.True
        Else
            BrowsePage.NextButtonEnabled = eWizardButtonState.False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors OnWidthChanged, so the same check runs whichever of the two inputs changes.
    ''' </summary>
    Private Sub OnHeightChanged(sender As Object, e As EventArgs) Handles HeightInput.ValueChanged
        If SheetHeightNumeric.Value > 0 And HeightInput.Value > 0 Then
            If Not _hasSelection Then
                ApplySheetSize()
            End If

            BrowsePage.NextButtonEnabled = eWizardButtonState.True
        Else
            BrowsePage.NextButtonEnabled = eWizardButtonState.False
        End If

    End Sub

    Private Sub OnOrientationChanged(sender As Object, e As EventArgs) Handles OrientationCombo.SelectedIndexChanged
        ' The combo's items are the orientations themselves.
        If _isNesting Then ApplyOrientationToAll(OrientationCombo.SelectedItem)
    End Sub

    ''' <summary>
    ''' Has no effect unless _isNesting is set. Each entry is read, changed and stored back at the
    ''' same index, so the new criterion persists in Parts.
    ''' </summary>
    Private Sub OnObjectCriterionChanged(sender As Object, e As EventArgs) Handles ComboObjectCriterion.SelectedIndexChanged
        If Not _isNesting Then Return
        For index As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1
            Dim item As CurveGeometryHelpers.NestItem = CurveGeometryHelpers.Parts(index)
            item.Criterion = ComboObjectCriterion.SelectedItem
            CurveGeometryHelpers.Parts(index) = item
        Next
    End Sub

    ''' <summary>
    ''' 初始化零件排版边界
    ''' </summary>
    Private Sub ApplySheetSize()
        MinPoint.Set(0.0, 0.0, 0.0)
        MaxPoint.Set(Convert.ToDouble(SheetHeightNumeric.Value), Convert.ToDouble(HeightInput.Value), 0)
    End Sub

    ''' <summary>
    ''' 增加库存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OnAddToNestClick(sender As Object, e As EventArgs) Handles NextButton.Click
        ' Moves GapNumeric's amount from each selected stock row to the chosen list. An amount of
        ' 0 only shows a message, and a row holding less than the amount shows a message and is
        ' left unchanged.
        Dim selectItems As ListView.SelectedListViewItemCollection = ResultsListView.SelectedItems

        Dim listViewItem As ListViewItem = Nothing
        Dim userInputAmount As Integer = Convert.ToInt32(GapNumeric.Value)

        If userInputAmount = 0 Then
            MsgBox(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23637)), MsgBoxStyle.OkOnly)
        Else

            For i As Integer = 0 To selectItems.Count - 1

                Dim oldStock As Integer = Integer.Parse(selectItems(i).SubItems(2).Text)

                If userInputAmount > oldStock Then
                    MsgBox(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23690)), MsgBoxStyle.OkOnly)
                Else
                    ' Worked case: a stock row of 10 with an amount of 3 drops to 7. A new chosen
                    ' row is cloned from it, which copies the 7, and is then set to 3.
                    selectItems(i).SubItems(2).Text = (oldStock - userInputAmount).ToString()

                    listViewItem = FindInNestList(selectItems(i))


                    '左侧表不存在添加一项
                    If listViewItem Is Nothing Then

                        listViewItem = CType(selectItems(i).Clone(), ListViewItem)
                        Dim newItem As ListViewItem = PartsListView.Items.Add(listViewItem)

                        ' The count must be set to the amount before FindSheetForItem runs,
                        ' because a sheet cloned from StockSheets takes its stock from sub-item 2
                        ' of this row.
                        listViewItem.SubItems(2).Text = userInputAmount.ToString()
                        Dim slectItem As Sheet = FindSheetForItem(listViewItem)
                        If slectItem IsNot Nothing Then
                            PlacedSheets.Add(slectItem)
                        End If

                    Else

                        ' An existing chosen row grows by the amount (3 plus 2 gives 5), and the
                        ' matching placed sheet's stock is raised by the same amount.
                        listViewItem.SubItems(2).Text = (Integer.Parse(listViewItem.SubItems(2).Text) + userInputAmount).ToString()

                        Dim slectSheet As Sheet = FindSheetForItem(listViewItem)
                        slectSheet.setStock(CInt(slectSheet.getStock()) + userInputAmount)

                    End If

                End If

                ' Recomputed on every pass of the loop, so after the loop it reflects the final
                ' PlacedSheets count.
                If PlacedSheets.Count > 0 Then
                    ImportPage.NextButtonEnabled = eWizardButtonState.True
                Else
                    ImportPage.NextButtonEnabled = eWizardButtonState.False
                End If

            Next

        End If

        ' The amount is reset after every click, including the rejected zero case.
        GapNumeric.Value = 0

    End Sub

    ''' <summary>
    ''' 从库存表中删除材料
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OnRemoveFromNestClick(sender As Object, e As EventArgs) Handles PreviousButton.Click

        ' An amount of 0 removes whole rows. A positive amount moves only that many units from
        ' each selected row back to the stock list.
        Dim selectItems As ListView.SelectedListViewItemCollection = PartsListView.SelectedItems

        Dim userInputAmount As Integer = Convert.ToInt32(GapNumeric.Value)
        Dim listViewItem As ListViewItem

        If userInputAmount = 0 Then

            ' Iterates backwards because removing a row from PartsListView also removes it from
            ' SelectedItems, which would shift later indices in a forward loop.
            For i As Integer = selectItems.Count - 1 To 0 Step -1

                Dim userInputAmountItem As Integer = Integer.Parse(selectItems(i).SubItems(2).Text)
                Dim stockitem As ListViewItem = FindInStockList(selectItems(i))

                Dim item As Sheet = FindSheetForItem(selectItems(i))
                Dim isRemove As Boolean = PlacedSheets.Remove(item)

                PartsListView.Items.Remove(selectItems(i))

                ' The removed row's full count is returned to the matching stock row, for example
                ' 4 back onto a stock row of 6, giving 10.
                stockitem.SubItems(2).Text = (Integer.Parse(stockitem.SubItems(2).Text) + userInputAmountItem).ToString()
            Next


        Else

            '如果存在人为设置数,则完全删除的材料按照用户输入删除
            For i As Integer = 0 To selectItems.Count - 1

                ' A partial removal leaves the chosen row in place even when its count reaches 0,
                ' so PlacedSheets still holds its sheet.
                Dim oldStock As Integer = Integer.Parse(selectItems(i).SubItems(2).Text)

                If userInputAmount > oldStock Then
                    MsgBox(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23751)), MsgBoxStyle.OkOnly)
                    Continue For
                Else

                    listViewItem = FindInStockList(selectItems(i))

                    Dim slectSheet As Sheet = FindSheetForItem(selectItems(i))
                    slectSheet.setStock(CInt(slectSheet.getStock()) - userInputAmount)

                    selectItems(i).SubItems(2).Text = (oldStock - userInputAmount).ToString()

                    listViewItem.SubItems(2).Text = (Integer.Parse(listViewItem.SubItems(2).Text) + userInputAmount).ToString()
                End If

            Next

        End If

        If PlacedSheets.Count > 0 Then
            ImportPage.NextButtonEnabled = eWizardButtonState.True
        Else
            ImportPage.NextButtonEnabled = eWizardButtonState.False
        End If
    End Sub

    ''' <summary>
    ''' 生成库存Sheet
    ''' </summary>
    Private Function FindSheetForItem(listViewItem As ListViewItem) As Sheet
        Dim slectItem As Sheet = Nothing
        ' The match is on equal material and size, and the last match wins. PlacedSheets is
        ' searched first so that the live placed instance is returned.
        For i As Integer = 0 To PlacedSheets.Count - 1

            If PlacedSheets(i).getMaterial() = listViewItem.SubItems(0).Text _
                And PlacedSheets(i).sizeToString() = listViewItem.SubItems(1).Text Then

                slectItem = PlacedSheets(i)

            End If

        Next

        If slectItem IsNot Nothing Then
            Return slectItem
        End If

        For i As Integer = 0 To StockSheets.Count - 1

            If StockSheets(i).getMaterial() = listViewItem.SubItems(0).Text _
                And StockSheets(i).sizeToString() = listViewItem.SubItems(1).Text Then

                ' Cloning keeps StockSheets unchanged when the caller edits the returned sheet's
                ' stock.
                slectItem = StockSheets(i).clone()

            End If

        Next

        If slectItem IsNot Nothing Then
            slectItem.setStock(Integer.Parse(listViewItem.SubItems(2).Text))
        End If


        Return slectItem
    End Function


    ''' <summary>
    ''' Returns Nothing when no stock row matches, which callers use to tell a missing row apart.
    ''' </summary>
    Private Function FindInStockList(item As ListViewItem) As ListViewItem

        For i As Integer = 0 To ResultsListView.Items.Count - 1
            ' Returns the first row with the given item's material and size.
            If ResultsListView.Items(i).SubItems(0).Text = item.SubItems(0).Text _
            And ResultsListView.Items(i).SubItems(1).Text = item.SubItems(1).Text Then
                Return ResultsListView.Items(i)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first chosen row with the same material and size, or Nothing if none exists.
    ''' </summary>
    Private Function FindInNestList(item As ListViewItem) As ListViewItem

        For i As Integer = 0 To PartsListView.Items.Count - 1
            If PartsListView.Items(i).SubItems(0).Text = item.SubItems(0).Text _
            And PartsListView.Items(i).SubItems(1).Text = item.SubItems(1).Text Then
                Return PartsListView.Items(i)
            End If
        Next

        Return Nothing
    End Function

    Private Sub OnBrowseClick(sender As Object, e As EventArgs) Handles ExportButton.Click

        Dim openFileDialog1 As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()


        openFileDialog1.InitialDirectory = _appDirectory
        openFileDialog1.Filter = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(23804))
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        openFileDialog1.Multiselect = False

        ' A confirmed pick clears both lists and the stock collection before parsing, so sheets
        ' from an earlier file never mix with the new ones. PlacedSheets is not cleared here.
        If (openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            ResultsListView.Items.Clear()
            PartsListView.Items.Clear()
            StockSheets.Clear()

            _outputPath = openFileDialog1.FileName
            Dim fileText As String = My.Computer.FileSystem.ReadAllText(_outputPath)

            LoadSheetsFromText(fileText)

            Dim chuan() As String = _outputPath.Split(New [Char]() {"\"c})

            Dim loaded As Boolean = PopulateSheetItems()
            ' Keeps only the file name, taken as the last backslash-separated segment of the full
            ' path.
            _selectedFile = chuan(chuan.Length - 1)

        End If
    End Sub

    Private Sub OnMoveUpClick(sender As Object, e As EventArgs) Handles SaveButton.Click

        ' Each selected row is removed and reinserted one position higher. The row's index is read
        ' before Remove because Remove resets it, and a row already at the top stays put.
        For i As Integer = 0 To PartsListView.SelectedItems.Count - 1
            Dim item As ListViewItem = PartsListView.Items(PartsListView.SelectedItems(i).Index)
            Dim index As Integer = item.Index

            If index > 0 Then
                PartsListView.Items.Remove(item)
                PartsListView.Items.Insert(index - 1, item)
            End If
        Next

    End Sub

    Private Sub OnMoveDownClick(sender As Object, e As EventArgs) Handles ClearButton.Click

        ' Mirror of moving up: a row already at the bottom is left in place.
        For i As Integer = 0 To PartsListView.SelectedItems.Count - 1
            Dim item As ListViewItem = PartsListView.Items(PartsListView.SelectedItems(i).Index)
            Dim index As Integer = item.Index

            If index < PartsListView.Items.Count - 1 Then
                PartsListView.Items.Remove(item)
                PartsListView.Items.Insert(index + 1, item)
            End If
        Next

    End Sub

    '删除零件
    Private Sub OnResetClick(sender As Object, e As EventArgs) Handles OpenButton.Click
        ' Deletes from the active document each nested object that still exists and carries a
        ' non-empty user string under the resource key. Objects that are missing or unmarked are
        ' skipped.
        For idx As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1


            Dim part As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(CurveGeometryHelpers.Parts(idx).ObjectId)
            Dim value As String = Nothing

            If part Is Nothing Then
                Continue For
            End If

            part.Attributes().GetUserString(StringResources2.GetString(20901), value)
            ' VB string equality treats Nothing as equal to "", so an object with no such user
            ' string is also skipped.
            If value = "" Then
                Continue For
            End If

            Dim objref As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef(part)

            If objref Is Nothing Then
                Continue For
            End If

            Dim isDel As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(objref)


        Next

        ' After the document cleanup, every in-memory record of parts and groups is cleared, the
        ' settings page's Next is disabled, and the view is regenerated to drop any remaining
        ' display.
        CurveGeometryHelpers.Parts.Clear()
        _nestedObjects.Clear()
        _groupIndices.Clear()
        SettingsPage.NextButtonEnabled = eWizardButtonState.False
        CurveGeometryHelpers.Conduit.setdot(Nothing)

        PreviewLabel.Text = ""
        ButtonGraphSelDlg.Visible = False
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().Regen()

    End Sub

    Private Sub OnWizardMouseClick(sender As Object, e As MouseEventArgs) Handles PickButton.MouseDown
        ' The wizard is hidden while PickBoundaryCurve runs and shown again afterwards. A failed
        ' pick leaves the Next button's state as it was.
        Visible = False

        Dim isOk As Boolean = False

        isOk = PickBoundaryCurve()
        If isOk Then
            BrowsePage.NextButtonEnabled = eWizardButtonState.True
        End If

        Visible = True

    End Sub


    ''' <summary>
    ''' 添加零件到主排版界面
    ''' </summary>
    Private Sub OnSelectGraphicClick(sender As Object, e As EventArgs) Handles ButtonGraphSelDlg.Click

        ' The wizard stays hidden while the selector dialog is open. Its result is not checked, so
        ' the summary is rebuilt from Parts whatever the user chose.
        Me.Visible = False

        Dim selectorDlg As New GraphicSelectorDlg

        Dim result As DialogResult = selectorDlg.ShowDialog()

        Dim allAmount As Integer = 0

        ' Sums Quantity over all parts for the summary label: three parts with quantities 2, 5 and
        ' 1 give a part count of 3 and a total of 8.
        For i As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1
            Dim partInfo As CurveGeometryHelpers.NestItem = CurveGeometryHelpers.Parts(i)

            allAmount += partInfo.Quantity

        Next

        Me.PreviewLabel.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14245)) & _
            StringResources2.GetString(8832) & _
            CurveGeometryHelpers.Parts.Count.ToString() & _
            StringResources2.GetString(20866) & _
            CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(20871)) & _
            StringResources2.GetString(8832) & _
            allAmount.ToString() & _
            StringResources2.GetString(20898)

        Me.Visible = True

    End Sub
End Class
End Namespace
