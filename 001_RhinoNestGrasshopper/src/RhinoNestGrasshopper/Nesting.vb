' Provides three Grasshopper settings parameters, each pairing a floating integer parameter with a
' custom canvas attributes class. Each control keeps a zero-based index, m_value, into its own
' label array and emits that index as its only output. The attributes class draws the current
' label with two arrow buttons, and a click calls the control's ChangeValue and then expires the
' solution. The index can also be picked from the right-click menu, and it is saved and restored
' under the "DropDownSelection" key.
Imports System

Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Attributes
Imports Grasshopper.Kernel.Data
Imports Grasshopper.Kernel.Types

Imports Rhino
Imports Rhino.Geometry
Imports Rhino.Collections

Imports System.Windows.Forms
Imports System.Drawing
Imports Grasshopper
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.Documentation
Imports GH_IO.Serialization
Imports App.Resources

Namespace RhinoNestGrasshopper
''' <summary>
''' Canvas attributes for Control_NestingCriterion: a fixed 180 by 20 capsule showing the selected
''' label, with two 16 pixel buttons on its right end.
''' </summary>
Public Class RN_NestingCriterionAttributes
    Inherits GH_FloatingParamAttributes


    Public Sub New(ByVal param As Control_NestingCriterion)
        MyBase.New(param)
    End Sub


    ''' <summary>
    ''' With no input grip the parameter cannot be wired from upstream, so its value comes only from
    ''' the buttons and the menu.
    ''' </summary>
    Public Overrides ReadOnly Property HasInputGrip As Boolean
        Get
            Return False
        End Get
    End Property


    Protected Overrides Sub Layout()
        ' Size is fixed rather than fitted to the label, so longer labels are cut short with an
        ' ellipsis in CustomUI.
        Bounds = New RectangleF(Pivot, New Size(180, 20))
    End Sub


    Private ReadOnly Property ButtonDown() As RectangleF
        Get
            ' Sits one button width plus a 2 pixel gap to the left of ButtonUp, so it spans canvas
            ' X from Right-36 to Right-20.
            Dim _rec = ButtonUp
            _rec.X -= 18
            Return _rec
        End Get
    End Property


    Private ReadOnly Property ButtonUp() As RectangleF
        Get
            Dim _rec As RectangleF = Bounds
            ' Inflating by -2 gives a 16 pixel tall square inset 2 pixels from the top and bottom.
            ' Example: for Bounds X 0 to 180, the button spans X 162 to 178 and Y 2 to 18.
            _rec.Inflate(-2, -2)
            _rec.Width = 16
            _rec.X = Bounds.Right - 18
            Return _rec
        End Get
    End Property


    Public Overrides Function RespondToMouseDown(ByVal sender As GUI.Canvas.GH_Canvas, ByVal e As GUI.GH_CanvasMouseEvent) As Canvas.GH_ObjectResponse
        ' Only the left button is handled here. Other buttons, and clicks outside both rectangles,
        ' fall through to the base class for selection and dragging.
        If e.Button = MouseButtons.Left Then
            If ButtonDown.Contains(e.CanvasLocation) Then
                ' The left-hand button moves the index forward by one, wrapping from the last
                ' label back to the first.
                DirectCast(Owner, Control_NestingCriterion).ChangeValue(1)
                ' Expiring with recompute set to True makes downstream components read the new
                ' index at once.
                Owner.ExpireSolution(True)
                Return GH_ObjectResponse.Handled
            End If

            If ButtonUp.Contains(e.CanvasLocation) Then
                ' The right-hand button moves the index back by one, wrapping from the first label
                ' to the last.
                DirectCast(Owner, Control_NestingCriterion).ChangeValue(-1)
                Owner.ExpireSolution(True)
                Return GH_ObjectResponse.Handled
            End If
        End If
        Return MyBase.RespondToMouseDown(sender, e)
    End Function


    Protected Overrides Sub Render(ByVal iCanvas As GH_Canvas, ByVal graphics As Graphics, ByVal iChannel As GH_CanvasChannel)
        ' Drawing happens only on the Objects channel, so wires and other channels are left to the
        ' base rendering.
        If iChannel = GH_CanvasChannel.Objects Then
            Dim _capsule = GH_Capsule.CreateCapsule(Bounds, GH_Palette.Normal)
            _capsule.AddOutputGrip(OutputGrip)
            _capsule.Render(graphics, Selected, Owner.Locked, True)
            ' The capsule is disposed as soon as it has been drawn, and the custom text and
            ' buttons are painted after it so they appear on top.
            _capsule.Dispose()

            CustomUI(graphics)
        End If
    End Sub


    Private Sub CustomUI(ByVal graphics As System.Drawing.Graphics)
        'Draw text into the box
        Dim _txt As String = DirectCast(Owner, Control_NestingCriterion).m_criterionText(DirectCast(Owner, Control_NestingCriterion).m_value)
        Dim _brush = Brushes.Black
        Dim _box = Bounds
        _box.Inflate(-3, 0)
        Dim _format As New StringFormat()
        _format.Trimming = StringTrimming.EllipsisCharacter
        _format.LineAlignment = StringAlignment.Center
        _format.Alignment = StringAlignment.Near
        ' The text box is the full Bounds less 3 pixels at each side, so the buttons drawn next
        ' sit over its right end.
        graphics.DrawString(_txt, GH_FontServer.Standard, _brush, _box, _format)
        graphics.DrawImage(ImageResources.bDown, ButtonDown)
        graphics.DrawImage(ImageResources.UpButton, ButtonUp)
        _format.Dispose()
    End Sub
End Class


''' <summary>
''' Integer parameter holding the chosen nesting fitness criterion as an index into m_criterionText.
''' </summary>
Public Class Control_NestingCriterion
    Inherits GH_Param(Of GH_Integer)

    ''' <summary>
    ''' Must stay within 0 to m_criterionText.GetUpperBound(0), because CustomUI uses it directly as
    ''' an array index.
    ''' </summary>
    Public m_value As Int32 = 0
    Public m_criterionText() As String


    Sub New()
        MyBase.New(New GH_InstanceDescription("Nesting criterion", "Criterion", "Fitness criterion", "rnNest", "Settings"))
        ' The array has 15 labels, so valid indices run from 0 to 14. The output is the position
        ' in this list, not the text.
        m_criterionText = New String(14) {"Input order", "Area", "X size", "Y size", "Diagonal", "Diagonal", _
                                           "Combined convex vertex", "Combined simplified", "Combined convex", _
                                           "Combined concave", "Perimeter", "Perimetral", "Top Right", "Bottom Left", _
                                           "Circular distance"}
        SetIconOverride(ImageResources.nesting_criterion)
    End Sub

    Public Overrides Sub CreateAttributes()
        MyBase.m_attributes = New RN_NestingCriterionAttributes(Me)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            ' This fixed identifier is how saved documents find this parameter type again, so
            ' changing it stops existing files from loading it.
            Return New Guid("75b59691-7df6-4916-af20-525963901447")
        End Get
    End Property


    Protected Overrides Sub CollectVolatileData_Custom()
        ' Clearing first makes the output exactly one integer on every solution instead of adding
        ' to the previous value.
        MyBase.m_data.Clear()
        MyBase.m_data.Append(New GH_Integer(m_value))
    End Sub

    Public Sub ChangeValue(ByVal shift As Int32)
        ' The undo record is taken before m_value changes, so undo brings back the previous
        ' selection.
        RecordUndoEvent("Change Value")
        m_value += shift
        ' Wraps at both ends. Example: at 14, a shift of +1 gives 15, which resets to 0; at 0, a
        ' shift of -1 gives -1, which jumps to 14. A larger shift goes to the opposite end rather
        ' than wrapping by modulo.
        If m_value < 0 Then m_value = m_criterionText.GetUpperBound(0)
        If m_value > m_criterionText.GetUpperBound(0) Then m_value = 0
    End Sub


    Public Overrides Sub AppendAdditionalMenuItems(ByVal menu As ToolStripDropDown)
        For i = 0 To m_criterionText.Length - 1
            ' Passes i as the item's tag, which DropDown_ItemClicked reads back, and the last
            ' argument ticks the entry that matches the current index.
            GH_DocumentObject.Menu_AppendGenericMenuItem(menu, m_criterionText(i), AddressOf DropDown_ItemClicked, Nothing, i, True, m_value = i)
        Next
    End Sub

    Private Sub DropDown_ItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' The tag is an Object holding the menu index, and late-bound conversion turns it into
        ' Int32. Unlike ChangeValue, this path records no undo event.
        m_value = DirectCast(sender, ToolStripMenuItem).Tag
        ExpireSolution(True)
    End Sub
    Public Overrides Function Write(writer As GH_IO.Serialization.GH_IWriter) As Boolean
        ' The index is written before the base data so that it persists with the document.
        writer.SetInt32("DropDownSelection", m_value)
        Return (MyBase.Write(writer))
    End Function

    Public Overrides Function Read(reader As GH_IO.Serialization.GH_IReader) As Boolean
        ' Reset before the lookup so that the index is 0 when the file has no "DropDownSelection"
        ' entry.
        m_value = 0
        reader.TryGetInt32("DropDownSelection", m_value)
        Return MyBase.Read(reader)
    End Function

End Class

''' <summary>
''' Canvas attributes for Control_NestingFreedom, with the same button layout and behaviour as the
''' criterion attributes but a narrower 100 pixel capsule.
''' </summary>
Public Class RN_ObjectFreedomAttributes
    Inherits GH_FloatingParamAttributes


    Public Sub New(ByVal param As Control_NestingFreedom)
        MyBase.New(param)
    End Sub


    Public Overrides ReadOnly Property HasInputGrip As Boolean
        Get
            Return False
        End Get
    End Property


    Protected Overrides Sub Layout()
        Bounds = New RectangleF(Pivot, New Size(100, 20))
    End Sub


    Private ReadOnly Property ButtonDown() As RectangleF
        Get
            ' Example: for Bounds X 0 to 100, ButtonUp spans X 82 to 98 and this button spans X 64
            ' to 80, which leaves about 60 pixels of label visible before the buttons.
            Dim _rec = ButtonUp
            _rec.X -= 18
            Return _rec
        End Get
    End Property


    Private ReadOnly Property ButtonUp() As RectangleF
        Get
            Dim _rec As RectangleF = Bounds
            _rec.Inflate(-2, -2)
            _rec.Width = 16
            _rec.X = Bounds.Right - 18
            Return _rec
        End Get
    End Property


    Public Overrides Function RespondToMouseDown(ByVal sender As GUI.Canvas.GH_Canvas, ByVal e As GUI.GH_CanvasMouseEvent) As Canvas.GH_ObjectResponse
        If e.Button = MouseButtons.Left Then
            If ButtonDown.Contains(e.CanvasLocation) Then
                ' Left-hand button advances the freedom index by one, and the right-hand button
                ' below steps it back.
                DirectCast(Owner, Control_NestingFreedom).ChangeValue(1)
                Owner.ExpireSolution(True)
                Return GH_ObjectResponse.Handled
            End If

            If ButtonUp.Contains(e.CanvasLocation) Then
                DirectCast(Owner, Control_NestingFreedom).ChangeValue(-1)
                Owner.ExpireSolution(True)
                Return GH_ObjectResponse.Handled
            End If
        End If
        Return MyBase.RespondToMouseDown(sender, e)
    End Function


    Protected Overrides Sub Render(ByVal iCanvas As GH_Canvas, ByVal graphics As Graphics, ByVal iChannel As GH_CanvasChannel)
        If iChannel = GH_CanvasChannel.Objects Then
            Dim _capsule = GH_Capsule.CreateCapsule(Bounds, GH_Palette.Normal)
            _capsule.AddOutputGrip(OutputGrip)
            _capsule.Render(graphics, Selected, Owner.Locked, True)
            _capsule.Dispose()

            CustomUI(graphics)
        End If
    End Sub


    ''' <summary>
    ''' Looks up the label with the owner's m_value, so the index must already be within
    ''' m_freedomText's bounds.
    ''' </summary>
    Private Sub CustomUI(ByVal graphics As System.Drawing.Graphics)
        'Draw text into the box
        Dim _txt As String = DirectCast(Owner, Control_NestingFreedom).m_freedomText(DirectCast(Owner, Control_NestingFreedom).m_value)
        Dim _brush = Brushes.Black
        Dim _box = Bounds
        _box.Inflate(-3, 0)
        Dim _format As New StringFormat()
        _format.Trimming = StringTrimming.EllipsisCharacter
        _format.LineAlignment = StringAlignment.Center
        _format.Alignment = StringAlignment.Near
        graphics.DrawString(_txt, GH_FontServer.Standard, _brush, _box, _format)
        graphics.DrawImage(ImageResources.bDown, ButtonDown)
        graphics.DrawImage(ImageResources.UpButton, ButtonUp)
        _format.Dispose()
    End Sub
End Class


''' <summary>
''' Integer parameter holding the chosen object freedom mode as an index into m_freedomText.
''' </summary>
Public Class Control_NestingFreedom
    Inherits GH_Param(Of GH_Integer)
    Public m_value As Int32 = 0
    Public m_freedomText() As String

    Sub New()
        MyBase.New(New GH_InstanceDescription("Object freedom", "Freedom", "Object freedom in X, Y, Z", "rnNest", "Settings"))
        ' Nine labels, so valid indices are 0 to 8. ChangeValue wraps 8 plus 1 to 0 and 0 minus 1
        ' to 8.
        m_freedomText = New String(8) {"6 degree of freedom", "Flat XY freedom", "Flat XZ freedom", "Flat YZ freedom", "Sliding X", "Sliding Y", _
                                        "Sliding Z", "No X movement", "No Y movement"}
        SetIconOverride(ImageResources.nesting_freedom)
    End Sub

    Public Overrides Sub CreateAttributes()
        MyBase.m_attributes = New RN_ObjectFreedomAttributes(Me)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("bac8d79e-454a-4cef-85c3-2165305c14bd")
        End Get
    End Property

    Protected Overrides Sub CollectVolatileData_Custom()
        MyBase.m_data.Clear()
        ' Emits a single integer equal to the current index on each solution.
        MyBase.m_data.Append(New GH_Integer(m_value))
    End Sub

    Public Sub ChangeValue(ByVal shift As Int32)
        RecordUndoEvent("Change Value")
        m_value += shift
        If m_value < 0 Then m_value = m_freedomText.GetUpperBound(0)
        If m_value > m_freedomText.GetUpperBound(0) Then m_value = 0
    End Sub


    Public Overrides Sub AppendAdditionalMenuItems(ByVal iMenu As ToolStripDropDown)
        For i = 0 To m_freedomText.Length - 1
            ' Each menu item carries its own index as its tag, and the item that equals m_value is
            ' shown checked.
            Dim item = GH_DocumentObject.Menu_AppendGenericMenuItem(iMenu, m_freedomText(i), AddressOf DropDown_ItemClicked, Nothing, i, True, m_value = i)
        Next
    End Sub

    Private Sub DropDown_ItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        m_value = DirectCast(sender, ToolStripMenuItem).Tag
        ExpireSolution(True)
    End Sub
    Public Overrides Function Write(writer As GH_IO.Serialization.GH_IWriter) As Boolean
        writer.SetInt32("DropDownSelection", m_value)
        Return (MyBase.Write(writer))
    End Function

    Public Overrides Function Read(reader As GH_IO.Serialization.GH_IReader) As Boolean
        m_value = 0
        ' The Boolean result is discarded. Because m_value was reset first, the index is 0 when
        ' the key is missing.
        Dim dummy As Boolean = reader.TryGetInt32("DropDownSelection", m_value)
        Return MyBase.Read(reader)
    End Function

End Class

''' <summary>
''' Canvas attributes for Control_ObjectCriterion: a taller 225 by 40 capsule with its two buttons
''' stacked vertically on the right, the upper one drawn with the up image and the lower one with
''' the down image.
''' </summary>
Public Class RN_ObjectCriterioAttributes
    Inherits GH_FloatingParamAttributes


    Public Sub New(ByVal param As Control_ObjectCriterion)
        MyBase.New(param)
    End Sub


    Public Overrides ReadOnly Property HasInputGrip As Boolean
        Get
            Return False
        End Get
    End Property


    Protected Overrides Sub Layout()
        ' The base layout runs first, but its Bounds are then replaced with a fixed size.
        MyBase.Layout()
        Bounds = New RectangleF(Pivot, New Size(225, 40))
    End Sub


    Private ReadOnly Property ButtonDown() As RectangleF
        Get
            Dim _rect As RectangleF = Bounds
            ' Starts as an 18 pixel square in the bottom-right corner and is then inflated by -1
            ' to 16 pixels. Example: Bounds X 0 to 225 and Y 0 to 40 give X 207 to 223 and Y 22 to
            ' 38.
            _rect.X = _rect.Right - 19
            _rect.Y = _rect.Bottom - 19
            _rect.Width = 18
            _rect.Height = 18
            _rect.Inflate(-1, -1)
            Return _rect
        End Get
    End Property


    Private ReadOnly Property ButtonUp() As RectangleF
        Get
            Dim _rect As RectangleF = Bounds
            ' Same column as ButtonDown but near the top edge: X 207 to 223 and Y 2 to 18 for a
            ' capsule at the origin.
            _rect.X = _rect.Right - 19
            _rect.Y += 1
            _rect.Width = 18
            _rect.Height = 18
            _rect.Inflate(-1, -1)
            Return _rect
        End Get
    End Property


    Public Overrides Function RespondToMouseDown(ByVal sender As GUI.Canvas.GH_Canvas, ByVal e As GUI.GH_CanvasMouseEvent) As Canvas.GH_ObjectResponse
        If e.Button = MouseButtons.Left Then
            If ButtonDown.Contains(e.CanvasLocation) Then
                ' The lower button advances the direction index by one, and the upper button below
                ' moves it back by one.
                DirectCast(Owner, Control_ObjectCriterion).ChangeValue(1)
                Owner.ExpireSolution(True)
                Return GH_ObjectResponse.Handled
            End If

            If ButtonUp.Contains(e.CanvasLocation) Then
                DirectCast(Owner, Control_ObjectCriterion).ChangeValue(-1)
                Owner.ExpireSolution(True)
                Return GH_ObjectResponse.Handled
            End If
        End If
        Return MyBase.RespondToMouseDown(sender, e)
    End Function


    Protected Overrides Sub Render(ByVal canvas As GH_Canvas, ByVal graphics As Graphics, ByVal channel As GH_CanvasChannel)
        If channel = GH_CanvasChannel.Objects Then
            Dim _capsule = GH_Capsule.CreateCapsule(Bounds, GH_Palette.Normal)
            _capsule.AddOutputGrip(OutputGrip)
            _capsule.Render(graphics, Selected, Owner.Locked, True)
            _capsule.Dispose()

            CustomUI(graphics)
        End If
    End Sub


    Private Sub CustomUI(ByVal graphics As System.Drawing.Graphics)
        Dim _txt As String = DirectCast(Owner, Control_ObjectCriterion).m_criterionText(
                               DirectCast(Owner, Control_ObjectCriterion).m_value)
        Dim _brush = Brushes.Black

        Dim textRect = Bounds
        ' The text area is inset by 2 pixels on each side, and the width reduction below keeps the
        ' label clear of the button column.
        textRect.Inflate(-2, 0)

        Dim _format As New StringFormat()
        _format.Trimming = StringTrimming.EllipsisCharacter
        _format.LineAlignment = StringAlignment.Center
        _format.Alignment = StringAlignment.Near

        ' Example: a width of 225 becomes 221 after the inset and 203 here, so the text ends at X
        ' 205, before the buttons that start at X 207.
        textRect.Width -= 18

        graphics.DrawString(_txt, GH_FontServer.Standard, _brush, textRect, _format)
        graphics.DrawImage(ImageResources.bDown, ButtonDown)
        graphics.DrawImage(ImageResources.UpButton, ButtonUp)
        _format.Dispose()
    End Sub
End Class


''' <summary>
''' Integer parameter holding the chosen object direction criterion as an index into
''' m_criterionText.
''' </summary>
Public Class Control_ObjectCriterion
    Inherits GH_Param(Of GH_Integer)
    Public m_value As Int32 = 0
    Public m_criterionText() As String

    Sub New()
        MyBase.New(New GH_InstanceDescription("Object criterion", "Direction", "Object direction", "rnNest", "Settings"))
        ' Fifteen labels, indices 0 to 14. Some labels carry an angle range in parentheses, but
        ' that range is only display text, and the output stays the bare index.
        m_criterionText = New String(14) {"Optimum area direction (0-120)", "Minimum X Size direction (0-90)", "Minimum Y Size direction (0-90)", _
                                           "Horizontal size direction", "Vertical size direction", "Minimum size direction", _
                                           "Horizontal packing direction", "Vertical packing direction", _
                                           "Minimum packing distance direction", "Low profile direction", _
                                           "Touching perimeter direction (0-120)", "Touching perimeter direction (0-60)", "Top right direction", _
                                           "Bottom left direction", "Bottom contour direction"}
        SetIconOverride(ImageResources.ObjectCriterion)
    End Sub

    Public Overrides Sub CreateAttributes()
        MyBase.m_attributes = New RN_ObjectCriterioAttributes(Me)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("d5709af9-d566-4a13-a4cc-d3445d18f62a")
        End Get
    End Property

    Protected Overrides Sub CollectVolatileData_Custom()
        MyBase.m_data.Clear()
        ' The output is always one item whose value is the current index.
        MyBase.m_data.Append(New GH_Integer(m_value))
    End Sub

    Public Sub ChangeValue(ByVal shift As Int32)
        ' The undo event is recorded before the change so undo restores the earlier direction
        ' choice.
        RecordUndoEvent("Change Value")
        m_value += shift
        If m_value < 0 Then m_value = m_criterionText.GetUpperBound(0)
        If m_value > m_criterionText.GetUpperBound(0) Then m_value = 0
    End Sub


    Public Overrides Sub AppendAdditionalMenuItems(ByVal iMenu As ToolStripDropDown)
        For i = 0 To m_criterionText.Length - 1
            Dim item = GH_DocumentObject.Menu_AppendGenericMenuItem(iMenu, m_criterionText(i), AddressOf DropDown_ItemClicked, Nothing, i, True, m_value = i)
        Next
    End Sub

    Private Sub DropDown_ItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Sets the index from the clicked item's tag and recomputes the solution without recording
        ' an undo event.
        m_value = DirectCast(sender, ToolStripMenuItem).Tag
        ExpireSolution(True)
    End Sub
    Public Overrides Function Write(writer As GH_IO.Serialization.GH_IWriter) As Boolean
        ' Uses the same "DropDownSelection" key as the other two controls. They do not clash
        ' because each parameter instance writes to its own chunk.
        writer.SetInt32("DropDownSelection", m_value)
        Return (MyBase.Write(writer))
    End Function

    Public Overrides Function Read(reader As GH_IO.Serialization.GH_IReader) As Boolean
        m_value = 0
        ' No range check follows, so a stored index is used as read when the label is drawn.
        Dim dummy As Boolean = reader.TryGetInt32("DropDownSelection", m_value)
        Return MyBase.Read(reader)
    End Function

End Class
End Namespace
