' Draws a set of slice results as temporary preview geometry in Rhino viewports without adding
' anything to the document. setSliced hands over the slice array, and the display pipeline then
' calls ExecConduit once per registered channel: the bounding-box channel widens the scene bounds
' so the preview is not clipped, and the post-draw channel renders the parts of each slice. The
' public flags are read on every pass, so changing them takes effect at the next redraw. While no
' slice array is set, both channels do nothing.
Imports RMA.Rhino
Imports RMA.OpenNURBS

Namespace RhinoNest
    Public Class Conduit
        Inherits MRhinoDisplayConduit
        ''' <summary>
        ''' Shared shaded material for every brep. The constructor sets it to half-transparent
        ''' orange.
        ''' </summary>
        Private m_pMat As New MDisplayPipelineMaterial
        Public xForm As OnXform
        Public m_ShowTags As Boolean = False
        Public m_ShowBreps As Boolean = False
        Public m_ShowCurveBase As Boolean = False
        Public m_ShowSubCurves As Boolean = False
        ''' <summary>
        ''' With this mode on, only the slice whose position equals m_OneByOneIndex is bounded and
        ''' drawn. An index outside 0 to Length-1 matches no slice, so the preview is empty.
        ''' </summary>
        Public m_EnableOneByOneMode As Boolean = False
        Public m_OneByOneIndex As Integer = 0
        Public m_line As OnLine = Nothing


        ''' <summary>
        ''' Array of slice results passed in by setSliced. Nothing here disables both channels.
        ''' </summary>
        Private m_AllSlices() As SliceDlg.slicedObject

        Private feedbackcolor As OnColor

        Public Sub New()
            ' Only the bounding-box and post-draw-objects channels are requested, and ExecConduit
            ' handles nothing else.
            MyBase.New(New MSupportChannels(MSupportChannels.SC_CALCBOUNDINGBOX Or MSupportChannels.SC_POSTDRAWOBJECTS), False)

            feedbackcolor = New OnColor(RhUtil.RhinoApp.AppSettings.AppearanceSettings.m_feedback_color)
            Dim col As System.Drawing.Color = Drawing.Color.Orange
            ' The colour bytes are divided by 255.0 to get fractions from 0 to 1. For Orange
            ' (255,165,0) this gives 1.0, about 0.647 and 0.0. The same colour is used for
            ' ambient, diffuse and specular.
            CType(m_pMat.m_FrontMaterial, RMA.OpenNURBS.OnMaterial).m_ambient.SetFractionalRGB(col.R / 255.0, col.G / 255.0, col.B / 255.0)
            CType(m_pMat.m_FrontMaterial, RMA.OpenNURBS.OnMaterial).m_diffuse.SetFractionalRGB(col.R / 255.0, col.G / 255.0, col.B / 255.0)
            CType(m_pMat.m_FrontMaterial, RMA.OpenNURBS.OnMaterial).m_specular.SetFractionalRGB(col.R / 255.0, col.G / 255.0, col.B / 255.0)
            ' A transparency of 0.5 lets the sliced geometry behind the breps stay visible through
            ' them.
            CType(m_pMat.m_FrontMaterial, RMA.OpenNURBS.OnMaterial).SetTransparency(0.5)
            xForm = New OnXform
        End Sub
        ''' <summary>
        ''' Always returns True, so the pipeline carries on with its normal drawing after this
        ''' conduit. termination_flag is never set.
        ''' </summary>
        Public Overrides Function ExecConduit(ByRef dp As MRhinoDisplayPipeline, ByVal current_channel As UInteger, ByRef termination_flag As Boolean) As Boolean

            If (m_AllSlices IsNot Nothing) Then
                ' The bounds must include everything the post-draw pass may draw. Otherwise the
                ' view's clipping or zoom-extents could cut the preview off.
                If current_channel = MSupportChannels.SC_CALCBOUNDINGBOX Then


                    Dim brep As OnBrep = Nothing
                    Dim nCont As Integer = 0
                    For nCont = 0 To m_AllSlices.Length - 1
                        ' Shared filter for both channels. For example, with one-by-one mode on
                        ' and m_OneByOneIndex = 2, only nCont = 2 passes. With the mode off, every
                        ' slice passes.
                        If m_EnableOneByOneMode = False OrElse m_OneByOneIndex = nCont Then
                            Dim curve As OnCurve = m_AllSlices(nCont).CurveBase

                            If curve IsNot Nothing Then
                                ' The base curve adds to the bounds only when it will be drawn.
                                ' The brep's bounds below are added whenever a brep exists,
                                ' whatever m_ShowBreps says.
                                If m_ShowCurveBase Then
                                    Dim bboxtmp As Boolean = m_pChannelAttrs.m_BoundingBox.Union(curve.BoundingBox)
                                End If
                            End If
                            brep = m_AllSlices(nCont).brep
                            If brep IsNot Nothing Then
                                m_pChannelAttrs.m_BoundingBox.Union(brep.BoundingBox)
                            End If
                        End If
                    Next
                ElseIf current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                    ' Drawing needs an active view. If there is none, nothing is drawn on this
                    ' pass.
                    Dim pView As MRhinoView = RhUtil.RhinoApp.ActiveView
                    If pView IsNot Nothing Then
                        Dim nCont As Integer = 0
                        For nCont = 0 To m_AllSlices.Length - 1
                            If m_EnableOneByOneMode = False OrElse m_OneByOneIndex = nCont Then
                                If m_ShowCurveBase Then
                                    Dim curveBase As OnCurve = m_AllSlices(nCont).CurveBase
                                    If curveBase IsNot Nothing Then
                                        ' The raw curve is wrapped in a curve object that is never
                                        ' added to the document. This lets it carry its own
                                        ' display colour, white here.
                                        Dim new_obj As New MRhinoCurveObject
                                        ' Set the curve geometry of my curve object.
                                        new_obj.SetCurve(curveBase)

                                        ' Modify some object attributes.
                                        Dim new_att As New MRhinoObjectAttributes(new_obj.Attributes)
                                        Dim col As OnColor = new_att.m_color
                                        col.SetRGB(255, 255, 255)
                                        new_att.m_color = col
                                        ' Taking the colour from the object makes the pipeline use
                                        ' m_color instead of the layer colour.
                                        new_att.SetColorSource(RMA.OpenNURBS.IOn.object_color_source.color_from_object)
                                        Dim bModified As Boolean = new_obj.ModifyAttributes(new_att)

                                        dp.DrawObject(new_obj)
                                    End If
                                End If

                                If m_ShowCurveBase Then
                                    Dim curveBase As OnCurve = m_AllSlices(nCont).CurveBase
                                    If curveBase IsNot Nothing Then
                                        Dim new_obj As New MRhinoCurveObject
                                        ' Set the curve geometry of my curve object.
                                        new_obj.SetCurve(curveBase)

                                        ' Modify some object attributes.
                                        Dim new_att As New MRhinoObjectAttributes(new_obj.Attributes)
                                        Dim col As OnColor = new_att.m_color
                                        col.SetRGB(255, 255, 255)
                                        new_att.m_color = col
                                        new_att.SetColorSource(RMA.OpenNURBS.IOn.object_color_source.color_from_object)
                                        Dim bModified As Boolean = new_obj.ModifyAttributes(new_att)

                                        dp.DrawObject(new_obj)
                                    End If
                                End If

                                ' Each internal curve of the slice is drawn the same way as the
                                ' base curve but in blue. A Nothing array is skipped.
                                If m_ShowSubCurves Then
                                    Dim subcurves() As OnCurve = m_AllSlices(nCont).CurvesInternal
                                    If subcurves IsNot Nothing Then
                                        For Each oncurve As OnCurve In subcurves
                                            Dim new_obj As New MRhinoCurveObject
                                            ' Set the curve geometry of my curve object.
                                            new_obj.SetCurve(oncurve)

                                            ' Modify some object attributes.
                                            Dim new_att As New MRhinoObjectAttributes(new_obj.Attributes)
                                            Dim col As OnColor = new_att.m_color
                                            col.SetRGB(0, 0, 255)
                                            new_att.m_color = col
                                            new_att.SetColorSource(RMA.OpenNURBS.IOn.object_color_source.color_from_object)
                                            new_obj.ModifyAttributes(new_att)

                                            dp.DrawObject(new_obj)
                                        Next
                                    End If
                                End If

                                ' Breps are drawn shaded rather than as wireframe objects, so they
                                ' need the material rather than object attributes.
                                If m_ShowBreps Then
                                    Dim brep As OnBrep = m_AllSlices(nCont).brep
                                    If brep IsNot Nothing Then
                                        ' Drawn with the half-transparent orange material built in
                                        ' the constructor.
                                        dp.DrawShadedBrep(brep, m_pMat)
                                    End If
                                End If

                                ' A tag can have up to three parts: a text dot, an annotation and
                                ' a set of text curves. Each part is drawn only if the slice has
                                ' it.
                                If m_ShowTags Then
                                    Dim textDot As OnTextDot = m_AllSlices(nCont).TagTextDot
                                    If textDot IsNot Nothing Then
                                        ' The OnTextDot geometry is wrapped in a temporary Rhino
                                        ' object so that DrawObject can render it.
                                        Dim newDot As New MRhinoTextDot
                                        newDot.SetDot(textDot)
                                        dp.DrawObject(newDot)
                                    End If
                                    If m_AllSlices(nCont).TagTextAnnotation IsNot Nothing Then
                                        Dim newResult As New MRhinoAnnotationText
                                        newResult.SetAnnotation(m_AllSlices(nCont).TagTextAnnotation)
                                        dp.DrawObject(newResult)
                                    End If

                                    If m_AllSlices(nCont).TafTextCurve IsNot Nothing Then
                                        ' Text curves are drawn in red so they stand apart from
                                        ' the white base curves and blue internal curves.
                                        For Each oncurve As OnCurve In m_AllSlices(nCont).TafTextCurve
                                            Dim new_obj As New MRhinoCurveObject
                                            ' Set the curve geometry of my curve object.
                                            new_obj.SetCurve(oncurve)

                                            ' Modify some object attributes.
                                            Dim new_att As New MRhinoObjectAttributes(new_obj.Attributes)
                                            Dim col As OnColor = new_att.m_color
                                            col.SetRGB(255, 0, 0)
                                            new_att.m_color = col
                                            new_att.SetColorSource(RMA.OpenNURBS.IOn.object_color_source.color_from_object)
                                            Dim msgtmp As Boolean = new_obj.ModifyAttributes(new_att)

                                            dp.DrawObject(new_obj)
                                        Next
                                    End If


                                End If
                            End If
                        Next
                    End If

                End If
            End If


            Return True
        End Function
        ''' <summary>
        ''' Stores the caller's array itself rather than a copy, so changes made later to its
        ''' elements appear at the next redraw. Passing Nothing clears the preview. The caller still
        ''' has to trigger a redraw for the change to show.
        ''' </summary>
        Public Sub setSliced(slices As SliceDlg.slicedObject())
            If slices IsNot Nothing Then
                If Me.m_AllSlices IsNot Nothing Then
                    m_AllSlices = Nothing
                End If
                m_AllSlices = slices
            Else
                m_AllSlices = Nothing
            End If
        End Sub
    End Class
End Namespace
