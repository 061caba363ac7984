Imports System.ComponentModel
Imports System.IO
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools
Imports CurveTools
Imports RhinoNest

''' <summary>
''' Part 002: the raster-to-vector dialog, the sheet manager (Form1), the licence release (Release,
''' Form5) from the options page, and the update dialog. The licence stays refused.
''' </summary>
<Collection("Forms")>
Public Class RasterSheetReleaseTests
    Private ReadOnly m_folder As String = Path.Combine(Path.GetTempPath(), "rasterSheetRelease")

    Public Sub New()
        ClearLicenseRegistry()
        GlobalFunction.license = New RhinoNestTools.License()
        Directory.CreateDirectory(m_folder)
        ' As the plug-in's load hook leaves them: the temporary folder, the settings key.
        CurveGeometryHelpers.InstallPath = m_folder
        CurveGeometryHelpers.ReadSetting("CHECKUPDATES")
    End Sub

    ''' <summary>Closes the next message box and hands back its text.</summary>
    Private Shared Function CloseMessageBox() As Func(Of String)
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If f.GetType().FullName.EndsWith("MessageBoxForm") AndAlso f.Visible Then
                                           timer.Stop()
                                           text = Member(Of String)(f, "msgbox_text")
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return Function() text
    End Function

    ''' <summary>A 20 x 12 white image with two black rectangles and a one-pixel speck.</summary>
    Private Function BlackAndWhiteImage() As String
        Dim file As String = Path.Combine(m_folder, "shapes.png")
        Using bmp As New Bitmap(20, 12), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 2, 2, 6, 4)
            g.FillRectangle(Brushes.Black, 10, 6, 8, 4)
            bmp.SetPixel(15, 1, Color.Black)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Shared Function Box(curve As IOnCurve) As String
        Dim b As OnBoundingBox = curve.BoundingBox()
        Return String.Format("{0},{1}-{2},{3}", b.m_min.x, b.m_min.y, b.m_max.x, b.m_max.y)
    End Function

    Private Shared Function Traced(dlg As Raster2VectorIXVANORDlg) As List(Of IOnCurve)
        Dim conduit As Raster2VectorConduit = Member(Of Raster2VectorConduit)(dlg, "m_drawCondui")
        Dim worker As BackgroundWorker = Member(Of BackgroundWorker)(dlg, "backgroundWorker1")
        Assert.True(PumpUntil(Function() Not worker.IsBusy AndAlso conduit.m_curve.Count > 0))
        Return conduit.m_curve
    End Function

    <Fact>
    Public Sub RasterDialogTracesAnImageAndAddsTheCurvesToTheDocument()
        Dim doc As New MRhinoDoc()
        Using dlg As New Raster2VectorIXVANORDlg(doc)
            dlg.Show()
            PumpUntil(Function() dlg.Visible)
            ' The speck of one pixel is cleaned away at a cleaning size of 2.
            Member(Of DevComponents.DotNetBar.Controls.Slider)(dlg, "sliderCleaning").Value = 2
            AnswerFileDialog(BlackAndWhiteImage())
            Member(Of Button)(dlg, "buttonPreview").PerformClick()
            Assert.Equal(2, Traced(dlg).Count)

            Member(Of Button)(dlg, "buttonOK").PerformClick()
            Assert.False(dlg.Visible)
        End Using
        ' In image units, the image's top row at y = 12.
        Dim curves As IEnumerable(Of IOnCurve) = doc.Objects().Select(Function(o) CType(o.Geometry(), IOnCurve))
        Assert.All(curves, Sub(c) Assert.True(c.IsClosed()))
        Assert.Equal({"2,6-8,10", "10,2-18,6"}, curves.Select(Function(c) Box(c)).OrderBy(Function(s) s.Length).ThenBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub RasterStepsWorkOnBitmapCopiesAndFeedTheTrace()
        Dim image As String = BlackAndWhiteImage()
        Dim original() As Byte = File.ReadAllBytes(image)
        Using dlg As New Raster2VectorIXVANORDlg(New MRhinoDoc())
            dlg.Show()
            PumpUntil(Function() dlg.Visible)
            AnswerFileDialog(image)
            Member(Of Button)(dlg, "buttonOpen").PerformClick()
            Dim conduit As Raster2VectorConduit = Member(Of Raster2VectorConduit)(dlg, "m_drawCondui")
            Assert.Equal("20,12,0", conduit.m_Mesh.BoundingBox().m_max.ToString())

            ' Turned right, the image is 12 wide and 20 high; the user's file is left as it was.
            Member(Of Button)(dlg, "buttonRotateToRight").PerformClick()
            Assert.Equal("12,20,0", conduit.m_Mesh.BoundingBox().m_max.ToString())
            Assert.Equal(New Size(12, 20), Member(Of PictureBox)(dlg, "pictureBox1").Image.Size)
            Assert.Equal(original, File.ReadAllBytes(image))
            Dim stepFile As String = Member(Of String)(dlg, "m_fileName")
            Assert.Equal(m_folder, Path.GetDirectoryName(stepFile))
            Assert.Equal(SampleCleanup.Images, Path.GetExtension(stepFile))

            ' Inverted, the white ground is what is traced: the image's outline, with the rectangles as holes.
            Member(Of Button)(dlg, "buttonInvert").PerformClick()
            Member(Of Button)(dlg, "buttonPreview").PerformClick()
            Dim boxes As List(Of String) = Traced(dlg).Select(Function(c) Box(c)).ToList()
            Assert.Contains("0,0-12,20", boxes)
            Assert.Contains("6,12-10,18", boxes)
        End Using
    End Sub

    <Fact>
    Public Sub SheetTableIsSavedToAFileAndOpenedAgain()
        Dim file As String = Path.Combine(m_folder, "sheets.ini")
        IO.File.Delete(file)
        Using manager As New Form1()
            manager.Show()
            PumpUntil(Function() manager.Visible)
            Assert.Equal({"Material", "X", "Y", "Z", "Stock", "Description"}, manager.SheetGrid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText))
            manager.SheetGrid.Rows.Add("Steel", "1000", "500", "3", "10", "Plate")
            manager.SheetGrid.Rows.Add("Wood", "2440", "1220", "18", "4")

            ' Unnamed, Save asks for the file.
            AnswerFileDialog(file)
            manager.SaveButton.PerformClick()
            Assert.True(IO.File.Exists(file))

            manager.NewMenuItem.PerformClick()
            Assert.Equal(1, manager.SheetGrid.RowCount)

            AnswerFileDialog(file)
            manager.OpenButton.PerformClick()
            Dim rows = manager.SheetGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value))).ToList()
            Assert.Equal({"Steel|1000|500|3|10|Plate", "Wood|2440|1220|18|4|"}, rows)
            Assert.Contains("last access", manager.FileLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SheetFileRecordsThatDoNotReadAreDroppedAndANamedTableSavesWithoutAsking()
        Dim file As String = Path.Combine(m_folder, "mixed.ini")
        IO.File.WriteAllText(file, "Steel;1000;500;3;10;Plate;\" & vbCrLf & "Glass;wide;500;3;1;\" & vbCrLf & "Felt;100;50;\" & vbCrLf & "Wood;2440;1220;18;4;\" & vbCrLf)
        Using manager As New Form1()
            manager.Show()
            PumpUntil(Function() manager.Visible)
            AnswerFileDialog(file)
            manager.SaveMenuItem.PerformClick()
            Assert.Equal({"Steel", "Wood"}, manager.SheetGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value))

            ' The file now has a name, so Save writes it at once; an emptied cell keeps its place.
            manager.SheetGrid.Rows(1).Cells(4).Value = "7"
            manager.SheetGrid.Rows(0).Cells(3).Value = Nothing
            manager.SaveButton.PerformClick()
            Assert.Equal("Steel;1000;500;;10;Plate;\" & vbCrLf & "Wood;2440;1220;18;7;;\" & vbCrLf, IO.File.ReadAllText(file))
        End Using
    End Sub

    <Fact>
    Public Sub ReleaseFromTheOptionsPageShowsTheKeyAndTheServerRefuses()
        CurveGeometryHelpers.WriteSetting("Not_Approved", "abcd-1234#!")
        Dim key As String = Nothing, machine As String = Nothing, message As Func(Of String) = Nothing
        Dim formText As String = Nothing, activationSeen As Boolean = False
        Using page As New Form(), info As New LicenseInfoControl()
            page.Controls.Add(info)
            page.Show()
            info.AddLicenseInfoToUI()
            ' The refused licence hides the release button; behind that check it opens Release.
            Assert.False(info.ButtonRelease.Visible)
            info.ButtonRelease.Visible = True
            WhenShown(Of Release)(Sub(release)
                                      key = Member(Of TextBox)(release, "LicenseKeyTextBox").Text
                                      machine = Member(Of TextBox)(release, "ProductCodeTextBox").Text
                                      message = CloseMessageBox()
                                      Member(Of Button)(release, "ReleaseButton").PerformClick()
                                      Member(Of Button)(release, "ShowFormButton").PerformClick()
                                      Dim form5 As Form5 = Application.OpenForms.OfType(Of Form5)().Single()
                                      formText = Member(Of RichTextBox)(form5, "ContentBox").Text
                                      form5.Close()
                                      release.Close()
                                  End Sub)
            info.ButtonRelease.PerformClick()

            WhenShown(Of LicenseSetupDlg)(Sub(d)
                                              activationSeen = True
                                              d.Close()
                                          End Sub)
            info.ButtonLicenseManager.PerformClick()
        End Using
        Assert.Equal("ABCD-1234", key)
        Assert.Equal(Environment.MachineName, machine)
        Assert.Equal("ReleaseForm_Msg15", message())
        Assert.True(String.IsNullOrEmpty(CurveGeometryHelpers.ReadSetting("License_Approved")))
        Assert.StartsWith("Licence release form", formText)
        Assert.True(activationSeen)
    End Sub

    <Fact>
    Public Sub UpdateDialogShowsTheNewVersionAndItsBoxWritesTheSetting()
        Using dlg As New UpdateDlg()
            dlg.newVersion = "1205"
            dlg.linkDownload = "https://example.org/download"
            dlg.Show()
            PumpUntil(Function() dlg.Visible)
            Assert.EndsWith("1205", Member(Of Control)(dlg, "StatusLabel").Text)
            Dim box As CheckBox = Member(Of CheckBox)(dlg, "SkipUpdateCheckBox")
            box.Checked = True
            Assert.Equal("TRUE", CurveGeometryHelpers.ReadSetting("CHECKUPDATES"))
            box.Checked = False
            Assert.Equal("FALSE", CurveGeometryHelpers.ReadSetting("CHECKUPDATES"))
        End Using
    End Sub
End Class
