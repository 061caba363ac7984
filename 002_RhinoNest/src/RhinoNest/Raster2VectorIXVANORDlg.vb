' Lets the user pick a raster image, edit a working copy of it, trace it into curves on a
' background thread, and add those curves to the Rhino document. Opening an image saves a BMP copy
' under a GUID-based name in the install path. Each mirror, rotate or invert step reads the
' current copy, writes a new one, and showPicture swaps the preview and deletes the old copy.
' Edits point the tracer's FileImage at the new copy and refresh the conduit's mesh and texture.
' OK merges the traced curves inside one undo record.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Public Class Raster2VectorIXVANORDlg


    Sub New(ByVal doc As RMA.Rhino.MRhinoDoc)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        m_doc = doc

        ' The tracer starts with no image, so its members can be read before any file has been
        ' opened.
        m_ixvanor = New IXVANOR_Raster2Vector.IXVANORRaster2Vector()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Private m_doc As MRhinoDoc

    ''' <summary>
    ''' Path of the current working copy. It stays empty until an image is opened, and the edit
    ''' handlers return early while it is empty.
    ''' </summary>
    Private m_fileName As String

    ''' <summary>
    ''' File whose bitmap is shown in pictureBox1. showPicture deletes it once a newer copy replaces
    ''' it.
    ''' </summary>
    Private m_pictureFile As String

    Private m_ixvanor As IXVANOR_Raster2Vector.IXVANORRaster2Vector

    ''' <summary>
    ''' Draws the image mesh, its texture and the traced curves in the viewport. It is enabled only
    ''' while the dialog is open.
    ''' </summary>
    Private m_drawCondui As Raster2VectorConduit = New Raster2VectorConduit()


    Private Sub Raster2VectorIXVANORDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_drawCondui.Enable()
        init()
    End Sub

    Private Sub Raster2VectorIXVANORDlg_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disabling the conduit and then redrawing removes the leftover preview from the viewport.
        m_drawCondui.Disable()
        m_doc.Redraw()
    End Sub

    '  预览
    Private Sub buttonPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonPreview.Click


        ' With no image yet, preview first runs the file picker. If the picker is cancelled,
        ' m_fileName stays empty and the trace below is skipped.
        If String.IsNullOrEmpty(m_fileName) Then
            '选择提取图片
            buttonOpen_Click()

            m_drawCondui.m_Mesh = m_ixvanor.MeshImage
            m_drawCondui.setTexture(m_fileName)

        End If

        If Not String.IsNullOrEmpty(m_fileName) = True Then
            '设置参数
            m_ixvanor.SmoothFactor = CInt(sliderSmothing.Value)
            m_ixvanor.CleaningPixel = CInt(sliderCleaning.Value)
            m_ixvanor.Tolerance = CDbl(numericTolerance.Value)
            m_ixvanor.CornerTolerance = CInt(sliderSharpness.Value)
            '开始线程
            buttonTrace_Click()
        End If

        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveDoc().Regen()
        RhUtil.RhinoApp().ActiveDoc().Redraw()


    End Sub

    ''' <summary>
    ''' Opening replaces m_ixvanor with a new object, so the conduit must take the mesh from that
    ''' new tracer.
    ''' </summary>
    Private Sub buttonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOpen.Click
        buttonOpen_Click()


        m_drawCondui.m_Mesh = m_ixvanor.MeshImage
        m_drawCondui.setTexture(m_fileName)
        m_doc.Redraw()
    End Sub

    '镜像
    Private Sub buttonMirrorHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMirrorHorizontal.Click
        If String.IsNullOrEmpty(m_fileName) Then Return
        Dim result As Boolean = mirror()
        ' The tracer is pointed at the newly written copy before the conduit takes its mesh and
        ' texture.
        m_ixvanor.FileImage = m_fileName
        m_drawCondui.m_Mesh = m_ixvanor.MeshImage
        m_drawCondui.setTexture(m_fileName)
        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    '镜像
    Private Sub buttonMirrorVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMirrorVertical.Click
        If String.IsNullOrEmpty(m_fileName) Then Return
        Dim result As Boolean = mirrorVertical()
        m_ixvanor.FileImage = m_fileName
        m_drawCondui.m_Mesh = m_ixvanor.MeshImage
        m_drawCondui.setTexture(m_fileName)
        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()

    End Sub

    '向右90旋转
    Private Sub buttonRotateToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonRotateToRight.Click
        If String.IsNullOrEmpty(m_fileName) Then Return
        Dim result As Boolean = rotateRight()
        m_ixvanor.FileImage = m_fileName
        m_drawCondui.m_Mesh = m_ixvanor.MeshImage
        m_drawCondui.setTexture(m_fileName)
        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    '向左90旋转
    Private Sub buttonRotateToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonRotateToLeft.Click
        If String.IsNullOrEmpty(m_fileName) Then Return
        Dim result As Boolean = rotateLeft()
        m_ixvanor.FileImage = m_fileName
        m_drawCondui.m_Mesh = m_ixvanor.MeshImage
        m_drawCondui.setTexture(m_fileName)
        m_doc.Redraw()

    End Sub

    '反色
    Private Sub buttonInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonInvert.Click
        If String.IsNullOrEmpty(m_fileName) Then Return
        Dim result As Boolean = negative()
        m_ixvanor.FileImage = m_fileName
        m_drawCondui.m_Mesh = m_ixvanor.MeshImage
        m_drawCondui.setTexture(m_fileName)
        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    Private Sub buttonShowPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonShowPicture.Click
        ' The button's Checked state is flipped here, and the conduit's picture flag follows it.
        buttonShowPicture.Checked = Not buttonShowPicture.Checked
        m_drawCondui.m_ShowPicture = buttonShowPicture.Checked
        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()

    End Sub

    Private Sub buttonTrace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTrace.Click
        ' This overload, with event arguments, only toggles whether the conduit draws traced
        ' curves. Tracing is started by the parameterless overload.
        buttonTrace.Checked = Not buttonTrace.Checked
        m_drawCondui.m_trace = buttonTrace.Checked
        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()

    End Sub

    Private Sub progressBarX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles progressBarX1.Click
        ' Clicking the progress bar asks the tracer to stop a running Compute.
        m_ixvanor.Cancel()

    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        ' The undo record is opened before any curve is added, so one undo removes them all. It is
        ' closed even when no curves exist.
        Dim result As Boolean = m_doc.BeginUndoRecord("Raster2Vector Command")
        If Not m_ixvanor.Curves Is Nothing Then
            If m_ixvanor.Curves.Count > 0 Then
                Dim curves() As IOnCurve
                curves = m_ixvanor.Curves.ToArray()
                Dim onCurves() As OnCurve = Nothing
                ' The traced curves are joined into onCurves. If that yields Nothing, the unmerged
                ' traced curves are added instead.
                Dim isSuccess As Boolean = RhUtil.RhinoMergeCurves(curves, onCurves)
                If onCurves Is Nothing Then
                    For Each crv As OnCurve In curves
                        Dim hft As MRhinoCurveObject = m_doc.AddCurveObject(crv)
                    Next
                Else
                    For Each crv As OnCurve In onCurves
                        m_doc.AddCurveObject(crv)
                    Next
                End If
            End If
        End If

        m_doc.EndUndoRecord()
        Close()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Close()
    End Sub

    Private Sub init()
        Text = CurveGeometryHelpers.GetLocalizedString("转换相关")


        groupPanelParameters.Text = String.Format("参数", CurveGeometryHelpers.GetLocalizedString("线"))

        buttonOpen.Text = CurveGeometryHelpers.GetLocalizedString("打开")


        groupPanelImage.Text = String.Format("对比", CurveGeometryHelpers.GetLocalizedString("文字"))
        sliderSmothing.Text = CurveGeometryHelpers.GetLocalizedString("光滑度")

        sliderCleaning.Text = CurveGeometryHelpers.GetLocalizedString("清洁度")
        sliderSharpness.Text = CurveGeometryHelpers.GetLocalizedString("锐度")

        labelXTolerance.Text = CurveGeometryHelpers.GetLocalizedString("去重阈值")

    End Sub

    '   预览
    Private Sub buttonTrace_Click()

        ' Only one run at a time. A second request while busy cancels the current run instead.
        If Not backgroundWorker1.IsBusy() Then
            ' The marquee runs until RunWorkerCompleted sets the bar back to Standard.
            progressBarX1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
            progressBarX1.Text = CurveGeometryHelpers.GetLocalizedString("执行命令中")
            backgroundWorker1.RunWorkerAsync()
        Else
            m_ixvanor.Cancel()
        End If


    End Sub

    '选择要转换的图片
    Private Sub buttonOpen_Click()

        Dim dlg As New OpenFileDialog()
        dlg.Filter = CurveGeometryHelpers.GetLocalizedString("TIFF格式|*.tif*|BMP|*.bmp|PNG |*.Png ")
        ' The filter lists three entries, and FilterIndex is 1-based, so 2 preselects BMP.
        dlg.FilterIndex = 2
        dlg.RestoreDirectory = True
        If dlg.ShowDialog() = DialogResult.OK Then

            ' The tracer is built from the user's original file, while every edit works on the BMP
            ' copy.
            m_ixvanor = New IXVANOR_Raster2Vector.IXVANORRaster2Vector(dlg.FileName)
            ' Copying to a fresh BMP means edits never write to the user's file. Disposing the
            ' bitmap releases the lock on the source.
            Dim bmp As Bitmap = New Bitmap(dlg.FileName)
            m_fileName = getTMPFileName()
            bmp.Save(m_fileName, System.Drawing.Imaging.ImageFormat.Bmp)
            bmp.Dispose()
            showPicture()
            buttonPreview.Checked = True

        End If

    End Sub

    Private Function mirror() As Boolean
        Dim temp As New Bitmap(m_fileName)
        ' The flip happens in memory. Saving under a new name avoids writing to the file this
        ' bitmap was loaded from, which stays locked until Dispose.
        temp.RotateFlip(RotateFlipType.RotateNoneFlipX)
        m_fileName = getTMPFileName()
        temp.Save(m_fileName)
        temp.Dispose()
        showPicture()
        Return True
    End Function

    '垂直镜像
    Private Function mirrorVertical() As Boolean
        Dim temp As New Bitmap(m_fileName)
        ' Rotating 180 degrees then flipping X is a top-to-bottom flip. In a W by H image, pixel
        ' (x, y) moves to (x, H-1-y).
        temp.RotateFlip(RotateFlipType.Rotate180FlipX)
        m_fileName = getTMPFileName()
        temp.Save(m_fileName)
        temp.Dispose()
        showPicture()
        Return True
    End Function

    '向左90旋转
    Private Function rotateLeft() As Boolean
        Dim temp As New Bitmap(m_fileName)
        ' Rotate270FlipNone turns the image 90 degrees counter-clockwise, so a 400 by 300 image
        ' becomes 300 by 400.
        temp.RotateFlip(RotateFlipType.Rotate270FlipNone)
        m_fileName = getTMPFileName()
        temp.Save(m_fileName)
        temp.Dispose()
        showPicture()
        Return True
    End Function

    '向右90旋转
    Private Function rotateRight() As Boolean
        Dim temp As New Bitmap(m_fileName)
        ' Rotate90FlipNone turns the image 90 degrees clockwise, swapping width and height.
        temp.RotateFlip(RotateFlipType.Rotate90FlipNone)
        m_fileName = getTMPFileName()
        temp.Save(m_fileName)
        temp.Dispose()
        showPicture()
        Return True
    End Function

    '反色
    Private Function negative() As Boolean
        Dim temp As New Bitmap(m_fileName)
        ' The 24bpp clone keeps only RGB, so alpha is dropped. The clone also lets the file-backed
        ' bitmap be disposed before the slow pixel loop.
        Dim temp2 As Bitmap = temp.Clone(New Rectangle(0, 0, temp.Width, temp.Height), Imaging.PixelFormat.Format24bppRgb)
        temp.Dispose()

        Dim x, y As Integer

        For x = 0 To temp2.Width - 1
            For y = 0 To temp2.Height - 1
                Dim pixel As Color = temp2.GetPixel(x, y)
                ' Each channel c becomes 255 - c. For example, (10, 200, 255) becomes (245, 55,
                ' 0). The three-argument FromArgb makes the pixel opaque.
                temp2.SetPixel(x, y, Color.FromArgb((255 - pixel.R), (255 - pixel.G), (255 - pixel.B)))
            Next y
        Next x

        m_fileName = getTMPFileName()
        temp2.Save(m_fileName)
        temp2.Dispose()

        showPicture()
        Return True
    End Function

    Private Function getTMPFileName() As String
        Dim result As String = String.Empty
        ' A new GUID on every call gives each edit a distinct file, never the one still shown in
        ' the picture box.
        Dim guidResult As String = System.Guid.NewGuid().ToString()
        guidResult = guidResult & SampleCleanup.Images
        result = System.IO.Path.Combine(CurveGeometryHelpers.InstallPath, guidResult)
        Return result
    End Function

    '   后台线程
    Private Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorker1.DoWork
        ' This runs on the worker thread and blocks until Compute returns. Invoke moves the view
        ' redraw onto the UI thread.
        m_ixvanor.Compute()
        Me.Invoke(New MethodInvoker(AddressOf redrawActiveView))


    End Sub

    Private Sub redrawActiveView()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    Private Sub showPicture()
        ' The order matters. The new bitmap is loaded first, then the old image is disposed to
        ' free its file lock, and only then is the old file deleted. Deleting before Dispose would
        ' fail.
        Dim oldImage As System.Drawing.Image = pictureBox1.Image
        Dim oldFileName As String = m_pictureFile
        pictureBox1.Image = New Bitmap(m_fileName)
        m_pictureFile = m_fileName
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' Deletion is skipped when the name is unchanged. Only IOException is swallowed, and any
        ' other exception propagates.
        If Not String.IsNullOrEmpty(oldFileName) AndAlso oldFileName <> m_fileName Then
            Try
                System.IO.File.Delete(oldFileName)
            Catch ex As System.IO.IOException
                ' The file may still be open elsewhere; it is left in place then.
            End Try
        End If
    End Sub

    Private Sub backgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorker1.RunWorkerCompleted

        ' RunWorkerCompleted runs on the UI thread, so the progress bar and conduit can be changed
        ' here directly.
        progressBarX1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
        progressBarX1.Text = String.Empty

        ' The list is cleared before refilling, so the preview shows only the curves from the
        ' latest run.
        m_drawCondui.m_curve.Clear()
        m_drawCondui.m_curve.AddRange(m_ixvanor.Curves)

        m_drawCondui.m_Mesh = m_ixvanor.MeshImage

        m_doc.Redraw()
        RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub


    Private Sub sliderSmothing_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sliderSmothing.ValueChanged

    End Sub


End Class
End Namespace
