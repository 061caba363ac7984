' Builds text labels for Rhino geometry: text dots, annotation text objects, text entities and
' text outline curves. Each label is placed at a given point, at a plane origin, or at the center
' of a bounding box. The CreateTextDot helpers return a dot that is not attached to any document.
' AddTextDot adds the dot to the active document, records it in CreatedObjects, and can put it on
' a layer found by name and into a new group shared with the source object. The annotation helpers
' rotate a placement plane about its normal by an angle in degrees and use one fixed font face
' from the document's font table.
Imports RMA.Rhino
Imports RMA.OpenNURBS


Namespace CurveTools
Partial Module CurveGeometryHelpers

    ''' <summary>
    ''' Returns False and leaves 文字物件 unassigned when the curve is Nothing or the text is empty.
    ''' Otherwise the curve is used only for its bounding-box center, and only when no base point is
    ''' passed. The dot is returned but not added to any document.
    ''' </summary>
    Public Function CreateTextDot(ByVal 曲線 As OnCurve, ByVal 基準點 As On3dPoint, _
                         ByVal 文字內容 As String, ByRef 文字物件 As OnTextDot) As Boolean
        If 曲線 Is Nothing Then Return False
        If String.IsNullOrEmpty(文字內容) Then Return False

        Dim 文字點 As New OnTextDot
        If 基準點 IsNot Nothing Then
            文字點.SetPoint(基準點)
        Else
            文字點.SetPoint(曲線.BoundingBox.Center)
        End If
        文字點.SetTextString(文字內容)

        文字物件 = 文字點
        Return True
    End Function

    ''' <summary>
    ''' Same contract as the curve overload, but the dot sits at the plane origin.
    ''' </summary>
    Public Function CreateTextDot(ByVal 平面 As OnPlane, ByVal 文字內容 As String, ByRef 文字物件 As OnTextDot) As Boolean
        If 平面 Is Nothing Then Return False
        If String.IsNullOrEmpty(文字內容) Then Return False
        Dim 文字點 As New OnTextDot
        文字點.SetPoint(平面.origin)
        文字點.SetTextString(文字內容)
        文字物件 = 文字點
        Return True
    End Function

    ''' <summary>
    ''' Group work runs before the dot is made. A new empty group is created, and the curve is added
    ''' to it, or every member of its top group if it has one, so the dot can join that same group
    ''' at the end. Returns False if the group yields no member array, the curve is not found by id,
    ''' or no label point is found.
    ''' </summary>
    Public Function AddTextDot(ByVal 曲線 As MRhinoCurveObject, ByVal 文字內容 As String, ByVal 加入群組 As Boolean, _
                         ByVal 圖層 As OnLayer) As Boolean

        ' 若要加入群組
        Dim 群組索引 As Integer
        If 加入群組 Then
            群組索引 = RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New OnGroup)
            Dim 主群組 As Integer = 曲線.Attributes.TopGroup
            ' 如果原本已經有主群組, 加入到原本的主群組內
            If 主群組 <> -1 Then
                Dim obj_group As IRhinoGroup = RhUtil.RhinoApp.ActiveDoc.m_group_table(主群組)
                Dim 物件們() As MRhinoObject = Nothing
                obj_group.Members(物件們)
                If 物件們 Is Nothing Then Return False
                Dim obj_end_id As Integer = 物件們.Length - 1
                For i As Integer = 0 To obj_end_id
                    Dim obj As MRhinoObject = 物件們(i)
                    ' Each object's attributes are copied, given the new group, and written back
                    ' through ModifyAttributes rather than edited in place.
                    Dim obj_att As New MRhinoObjectAttributes(obj.Attributes)
                    obj_att.AddToGroup(群組索引)
                    obj.ModifyAttributes(obj_att)
                Next
            Else
                Dim obj As MRhinoObject = _
                    RhUtil.RhinoApp.ActiveDoc.LookupObject(曲線.Attributes.m_uuid)
                If obj Is Nothing Then Return False
                Dim obj_att As New MRhinoObjectAttributes(obj.Attributes)
                obj_att.AddToGroup(群組索引)
                obj.ModifyAttributes(obj_att)
            End If
        End If

        Dim 文字點 As New OnTextDot
        Dim 基準點 As On3dPoint = Nothing
        GetCentroidOrInteriorPoint(曲線.Curve, 基準點)
        ' A failure here returns False after the group changes above have already been applied.
        If 基準點 Is Nothing Then Return False

        文字點.SetPoint(基準點)
        文字點.SetTextString(文字內容)

        ' 建立文字點物件
        Dim 團試文字點 As New MRhinoTextDot
        團試文字點.SetDot(文字點)
        ' The layer and group steps below go through ModifyObjectAttributes with a reference to
        ' this dot, so the dot has to be in the document first.
        RhUtil.RhinoApp.ActiveDoc.AddObject(團試文字點, False, False)
        ' Like the other overload, the dot is recorded once, whether or not a layer or group is given.
        CreatedObjects.Add(New MRhinoObjRef(團試文字點))

        ' 指定圖層
        Dim x_obj As MRhinoObjRef
        If 圖層 IsNot Nothing Then
            ' Layers are matched by name only. When no match is found, the passed layer is added
            ' and its new index is used, so repeated calls with the same name reuse one layer.
            Dim layer_index As Integer = RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(圖層.LayerName)
            If layer_index < 0 Then
                layer_index = RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(圖層)
            End If
            ' 取連結之物件
            x_obj = New MRhinoObjRef(團試文字點)
            ' 取物件的屬性
            Dim obj_att As New MRhinoObjectAttributes(團試文字點.Attributes)
            obj_att.m_layer_index = layer_index

            ' 設定物件之屬性
            Dim mm_ok As Boolean = RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(x_obj, obj_att)
        End If

        ' 若要加入群組
        If 加入群組 Then
            ' The dot joins the group created at the top, which already holds the source object or
            ' its old group's members.
            Dim add_att As New MRhinoObjectAttributes(團試文字點.Attributes)
            add_att.AddToGroup(群組索引)
            x_obj = New MRhinoObjRef(團試文字點)
            Dim modify_ok As Boolean = RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(x_obj, add_att)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same steps as the curve overload, except the dot is placed at the center of the object's
    ''' bounding box. Because no label-point search is needed, nothing can fail after the group
    ''' work.
    ''' </summary>
    Public Function AddTextDot(ByVal 物件 As MRhinoObject, ByVal 文字內容 As String, ByVal 加入群組 As Boolean, ByVal 圖層 As OnLayer) As Boolean
        Dim 群組索引 As Integer
        If 加入群組 Then
            群組索引 = RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New OnGroup)
            Dim 主群組 As Integer = 物件.Attributes.TopGroup
            If 主群組 <> -1 Then
                Dim obj_group As IRhinoGroup = _
                    RhUtil.RhinoApp.ActiveDoc.m_group_table(主群組)
                Dim 物件們() As MRhinoObject = Nothing
                obj_group.Members(物件們)
                If 物件們 Is Nothing Then Return False
                Dim obj_end_id As Integer = 物件們.Length - 1
                For i As Integer = 0 To obj_end_id
                    Dim obj As MRhinoObject = 物件們(i)
                    Dim obj_att As New MRhinoObjectAttributes(obj.Attributes)
                    obj_att.AddToGroup(群組索引)
                    obj.ModifyAttributes(obj_att)
                Next
            Else
                Dim obj As MRhinoObject = _
                    RhUtil.RhinoApp.ActiveDoc.LookupObject(物件.Attributes.m_uuid)
                If obj Is Nothing Then Return False
                Dim obj_att As New MRhinoObjectAttributes(obj.Attributes)
                obj_att.AddToGroup(群組索引)
                obj.ModifyAttributes(obj_att)
            End If
        End If

        Dim 文字點 As New OnTextDot
        Dim 基準點 As New On3dPoint(物件.BoundingBox.Center)
        文字點.SetPoint(基準點)
        文字點.SetTextString(文字內容)

        ' 建立文字點物件
        Dim 團試文字點 As New MRhinoTextDot
        團試文字點.SetDot(文字點)
        RhUtil.RhinoApp.ActiveDoc.AddObject(團試文字點, False, False)
        CreatedObjects.Add(New MRhinoObjRef(團試文字點))

        ' 指定圖層
        Dim x_obj As MRhinoObjRef
        If 圖層 IsNot Nothing Then
            Dim layer_index As Integer = RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(圖層.LayerName)
            If layer_index < 0 Then
                layer_index = RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(圖層)
            End If
            Dim obj_att As New MRhinoObjectAttributes(團試文字點.Attributes)
            obj_att.m_layer_index = layer_index
            Dim mm_ok As Boolean = RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes( _
                New MRhinoObjRef(團試文字點), obj_att)
        End If

        ' 若要加入群組
        If 加入群組 Then
            Dim add_att As New MRhinoObjectAttributes(團試文字點.Attributes)
            add_att.AddToGroup(群組索引)
            x_obj = New MRhinoObjRef(團試文字點)
            RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(x_obj, add_att)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds a dot at the object's bounding-box center but does not add it to the document; adding
    ''' it is left to the caller.
    ''' </summary>
    Public Function CreateFormattedTextDot(ByVal 物件 As IRhinoObject, ByVal 文字內容 As String, ByVal 編號 As Integer) As MRhinoTextDot
        Dim 文字點 As New OnTextDot
        Dim 基準點 As On3dPoint = 物件.BoundingBox.Center
        文字點.SetPoint(基準點)
        ' The number fills {0} and the text is appended to the format string, so number 3 and text
        ' "A" give "第 3 號物件A"; braces in the text are kept as they are.
        Dim msg As String = String.Format("第 {0} 號物件", 編號) + 文字內容
        文字點.SetTextString(msg)
        ' 建立文字點物件
        Dim 團試文字點 As New MRhinoTextDot
        團試文字點.SetDot(文字點)
        Return 團試文字點
    End Function

    '建立文字 (一)
    Public Function CreatePlaneAnnotation(ByVal 平面 As OnPlane, ByVal 文字內容 As String, ByVal 高度 As Double, ByVal 角度 As Double, ByRef 文字物件 As MRhinoAnnotationText) As Boolean
        Dim msg As String = 文字內容
        Dim xform As New OnXform
        ' Degrees become radians, so 90 gives about 1.5708. The plane turns about its own normal
        ' through its origin, so the origin stays put and only the text direction changes.
        xform.Rotation(角度 * OnUtil.On_DEGREES_TO_RADIANS, 平面.Normal, 平面.origin)
        平面 = New OnPlane(平面)
        Dim o_rc As Boolean = 平面.Transform(xform)
        Dim b As Boolean = False
        Dim i As Boolean = False
        ' Bold and italic are both False, so the regular face of this font is found, or added to
        ' the document's font table if missing.
        Dim font_face_index As Integer = RhUtil.RhinoApp.ActiveDoc.m_font_table.FindOrCreateFont("新細明體", b, i)

        Dim annotation As New OnTextEntity2
        annotation.SetFontIndex(font_face_index)
        annotation.SetJustification(1UI)

        Dim MR As New MRhinoAnnotationText
        ' Font and justification are set on the entity before it is handed over; height, plane and
        ' text are then set on the annotation object itself.
        MR.SetAnnotation(annotation)
        MR.SetTextHeight(高度) ' ATTACH.Height
        DirectCast(MR, MRhinoAnnotationObject).SetPlane(平面)
        MR.SetString(文字內容) 'ATTACH.PlainText
        文字物件 = MR
        Return True
    End Function

    '建立文字 (二)
    Public Function CreateCurveAnnotation(ByVal 曲線 As OnCurve, ByVal 基準點 As On3dPoint, ByVal 文字內容 As String, ByVal 高度 As Double, ByVal 角度 As Double, ByRef 文字物件 As MRhinoAnnotationText) As Boolean
        Dim msg As String = 文字內容
        ' The placement plane starts parallel to world XY. The curve is read only when no base
        ' point is given, so it may be Nothing whenever a point is passed.
        Dim 平面 As New OnPlane(New On3dPoint(0.0, 0.0, 0.0), _
        New On3dVector(1.0, 0.0, 0.0), New On3dVector(0.0, 1.0, 0.0))
        If 基準點 IsNot Nothing Then
            平面.SetOrigin(基準點)
        Else
            平面.SetOrigin(曲線.BoundingBox.Center)
        End If

        ' With angle 30, the plane's X axis turns 30 degrees toward its Y axis around a line
        ' parallel to world Z through the placement point.
        Dim xform As New OnXform
        xform.Rotation(角度 * OnUtil.On_DEGREES_TO_RADIANS, 平面.Normal, 平面.origin)
        平面.Transform(xform)


        Dim annotation As New OnTextEntity2
        Dim MR As New MRhinoAnnotationText
        MR.SetAnnotation(annotation)
        MR.SetTextHeight(高度) ' ATTACH.Height
        MR.SetString(msg) 'ATTACH.PlainText
        DirectCast(MR, MRhinoAnnotationObject).SetPlane(平面)

        Dim b As Boolean = False
        Dim i As Boolean = False
        Dim font_face_index As Integer = RhUtil.RhinoApp.ActiveDoc.m_font_table.FindOrCreateFont("新細明體", b, i)
        ' Unlike (一), the font is set on the annotation object after the plane and text, and no
        ' justification is set.
        MR.SetFontIndex(font_face_index)


        文字物件 = MR
        Return True
    End Function

    '建立文字 (三)
    Public Function CreateCurveEntity(ByVal 曲線 As OnCurve, ByVal 基準點 As On3dPoint, ByVal 文字內容 As String, ByVal 高度 As Double, ByVal 角度 As Double, ByRef 文字物件 As OnTextEntity2) As Boolean
        ' Returns a bare OnTextEntity2 with height, text, plane, justification and font already
        ' set, without wrapping it in a document object.
        Dim msg As String = 文字內容
        Dim 平面 As New OnPlane(New On3dPoint(0.0, 0.0, 0.0), _
        New On3dVector(1.0, 0.0, 0.0), New On3dVector(0.0, 1.0, 0.0))
        If 基準點 IsNot Nothing Then
            平面.SetOrigin(基準點)
        Else
            平面.SetOrigin(曲線.BoundingBox.Center)
        End If

        Dim xform As New OnXform
        xform.Rotation(角度 * OnUtil.On_DEGREES_TO_RADIANS, 平面.Normal, 平面.origin)
        Dim o_rc As Boolean = 平面.Transform(xform)

        Dim annotation As New OnTextEntity2
        annotation.SetHeight(高度) ' ATTACH.Height
        annotation.SetUserText(msg)  'ATTACH.PlainText
        annotation.SetPlane(平面)
        annotation.SetJustification(1UI)

        Dim b As Boolean = False
        Dim i As Boolean = False
        Dim font_face_index As Integer = RhUtil.RhinoApp.ActiveDoc.m_font_table.FindOrCreateFont("新細明體", b, i)
        annotation.SetFontIndex(font_face_index)

        文字物件 = annotation
        Return True
    End Function

    '建立文字曲線
    Public Function TransformCurvesToPlane(ByVal 平面 As OnPlane, ByVal 文字內容 As String, ByVal 高度 As Double, ByVal 角度 As Double, ByRef 曲線陣列 As OnCurve()) As Boolean
        If 平面 Is Nothing Then Return False
        ' bas is built as the change of basis between 平面 and world XY and is applied to every text
        ' curve.
        Dim dp_plane As New OnPlane(OnPlane.World_xy)
        Dim s As OnCurve() = Nothing
        ' Height is converted to Decimal for CreateTextCurves. A failure there returns False with
        ' 曲線陣列 left untouched.
        If Not CreateTextCurves(文字內容, CDec(高度), s) Then Return False
        Dim bas As New OnXform
        Dim changeok As Boolean = bas.ChangeBasis(平面, dp_plane)
        ' 切換到原來的立面上旋轉
        Dim xform_rot As New OnXform
        xform_rot.Rotation(角度 * OnUtil.On_DEGREES_TO_RADIANS, 平面.Normal, 平面.origin)
        Dim c_list As New List(Of OnCurve)
        For Each c As OnCurve In s
            Dim sub_c As OnCurve = c.Duplicate
            ' In xform_rot * bas, the basis change applies first and the rotation second. Each
            ' curve is a duplicate, so the curves from CreateTextCurves stay unchanged.
            Dim tf_ok As Boolean = sub_c.Transform(xform_rot * bas)
            c_list.Add(sub_c)
        Next
        曲線陣列 = c_list.ToArray
        ' An empty result returns False even though 曲線陣列 has already been set to the empty array.
        If 曲線陣列 Is Nothing Then Return False
        If 曲線陣列.Length = 0 Then Return False
        Return True
    End Function

End Module
End Namespace
