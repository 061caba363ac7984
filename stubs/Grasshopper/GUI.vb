' Stand-in for Grasshopper: object attributes (Grasshopper.Kernel, Grasshopper.Kernel.Attributes)
' and the canvas pieces they use (Grasshopper.GUI, Grasshopper.GUI.Canvas). Layout and mouse
' handling work; drawing does nothing beyond what the objects' own code draws.
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas

Namespace Grasshopper.Kernel

    ''' <summary>How an object sits and reacts on the canvas.</summary>
    Public Interface IGH_Attributes
        Property Bounds As RectangleF
        Property Pivot As PointF
        Property Selected As Boolean
        ReadOnly Property HasInputGrip As Boolean
        ReadOnly Property HasOutputGrip As Boolean
        ReadOnly Property InputGrip As PointF
        ReadOnly Property OutputGrip As PointF
        ReadOnly Property DocObject As GH_DocumentObject
        Sub ExpireLayout()
        Sub PerformLayout()
        Sub RenderToCanvas(canvas As GH_Canvas, channel As GH_CanvasChannel)
        Function RespondToMouseDown(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse
        Function RespondToMouseUp(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse
        Function RespondToMouseMove(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse
        Function RespondToMouseDoubleClick(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse
    End Interface

End Namespace

Namespace Grasshopper.Kernel.Attributes

    Public MustInherit Class GH_Attributes(Of T As Class)
        Implements IGH_Attributes

        Private ReadOnly m_owner As T

        Protected Sub New(owner As T)
            m_owner = owner
            Bounds = New RectangleF(0, 0, 50, 20)
        End Sub

        Public ReadOnly Property Owner As T
            Get
                Return m_owner
            End Get
        End Property

        Public ReadOnly Property DocObject As GH_DocumentObject Implements IGH_Attributes.DocObject
            Get
                Return TryCast(m_owner, GH_DocumentObject)
            End Get
        End Property

        Public Property Bounds As RectangleF Implements IGH_Attributes.Bounds
        Public Property Pivot As PointF Implements IGH_Attributes.Pivot
        Public Property Selected As Boolean Implements IGH_Attributes.Selected

        Public Overridable ReadOnly Property HasInputGrip As Boolean Implements IGH_Attributes.HasInputGrip
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property HasOutputGrip As Boolean Implements IGH_Attributes.HasOutputGrip
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property InputGrip As PointF Implements IGH_Attributes.InputGrip
            Get
                Return New PointF(Bounds.Left, Bounds.Top + 0.5F * Bounds.Height)
            End Get
        End Property

        Public Overridable ReadOnly Property OutputGrip As PointF Implements IGH_Attributes.OutputGrip
            Get
                Return New PointF(Bounds.Right, Bounds.Top + 0.5F * Bounds.Height)
            End Get
        End Property

        Public Sub ExpireLayout() Implements IGH_Attributes.ExpireLayout
        End Sub

        Public Sub PerformLayout() Implements IGH_Attributes.PerformLayout
            Layout()
        End Sub

        Protected Overridable Sub Layout()
            Bounds = New RectangleF(Pivot, New SizeF(50, 20))
        End Sub

        ''' <summary>Lays the object out and lets it draw itself into the canvas's graphics.</summary>
        Public Sub RenderToCanvas(canvas As GH_Canvas, channel As GH_CanvasChannel) Implements IGH_Attributes.RenderToCanvas
            Layout()
            Render(canvas, canvas.Graphics, channel)
        End Sub

        Protected Overridable Sub Render(canvas As GH_Canvas, graphics As Graphics, channel As GH_CanvasChannel)
        End Sub

        Public Overridable Function RespondToMouseDown(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse Implements IGH_Attributes.RespondToMouseDown
            Return GH_ObjectResponse.Ignore
        End Function

        Public Overridable Function RespondToMouseUp(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse Implements IGH_Attributes.RespondToMouseUp
            Return GH_ObjectResponse.Ignore
        End Function

        Public Overridable Function RespondToMouseMove(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse Implements IGH_Attributes.RespondToMouseMove
            Return GH_ObjectResponse.Ignore
        End Function

        Public Overridable Function RespondToMouseDoubleClick(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse Implements IGH_Attributes.RespondToMouseDoubleClick
            Return GH_ObjectResponse.Ignore
        End Function
    End Class

    ''' <summary>The attributes of a component: a box with its inputs on the left and outputs on the right.</summary>
    Public Class GH_ComponentAttributes
        Inherits GH_Attributes(Of GH_Component)

        Public Sub New(component As GH_Component)
            MyBase.New(component)
        End Sub

        Protected Overrides Sub Layout()
            Dim rows As Integer = Math.Max(1, Math.Max(Owner.Params.Input.Count, Owner.Params.Output.Count))
            Bounds = New RectangleF(Pivot, New SizeF(80, 20 * rows))
        End Sub
    End Class

    ''' <summary>The attributes of a parameter that stands on its own on the canvas.</summary>
    Public Class GH_FloatingParamAttributes
        Inherits GH_Attributes(Of IGH_Param)

        Public Sub New(param As IGH_Param)
            MyBase.New(param)
        End Sub

        Protected Overrides Sub Layout()
            Bounds = New RectangleF(Pivot, New SizeF(50, 20))
        End Sub
    End Class

End Namespace

Namespace Grasshopper.GUI

    ''' <summary>A mouse event on the canvas, at a point in canvas coordinates.</summary>
    Public Class GH_CanvasMouseEvent
        Public Sub New(button As MouseButtons, canvasLocation As PointF)
            Me.Button = button
            Me.CanvasLocation = canvasLocation
        End Sub

        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property CanvasLocation As PointF

        Public ReadOnly Property CanvasX As Single
            Get
                Return CanvasLocation.X
            End Get
        End Property

        Public ReadOnly Property CanvasY As Single
            Get
                Return CanvasLocation.Y
            End Get
        End Property
    End Class

    Public NotInheritable Class GH_GraphicsUtil
        Private Sub New()
        End Sub

        ''' <summary>The balloon with the text above the location; nothing is drawn here.</summary>
        Public Shared Sub RenderBalloonTag(graphics As Graphics, text As String, location As PointF, visibleRegion As RectangleF)
        End Sub
    End Class

End Namespace

Namespace Grasshopper.GUI.Canvas

    Public Enum GH_CanvasChannel
        Groups = 0
        Wires = 1
        Objects = 2
        Overlay = 3
    End Enum

    Public Enum GH_ObjectResponse
        Ignore = 0
        Capture = 1
        Release = 2
        Handled = 3
    End Enum

    Public Enum GH_Palette
        Normal = 0
        Hidden = 1
        Locked = 2
        Warning = 3
        [Error] = 4
        White = 5
        Black = 6
        Grey = 7
        Transparent = 8
    End Enum

    ''' <summary>The part of the canvas on view.</summary>
    Public Class GH_Viewport
        Public Sub New(visibleRegion As RectangleF)
            Me.VisibleRegion = visibleRegion
            Zoom = 1.0F
        End Sub

        Public Property VisibleRegion As RectangleF
        Public Property Zoom As Single

        ''' <summary>True when the rectangle, grown by padding on each side, overlaps the visible region.</summary>
        Public Function IsVisible(rec As RectangleF, padding As Single) As Boolean
            Dim grown As RectangleF = rec
            grown.Inflate(padding, padding)
            Return VisibleRegion.IntersectsWith(grown)
        End Function
    End Class

    ''' <summary>The canvas: an off-screen picture the objects draw into, with its viewport.</summary>
    Public Class GH_Canvas
        Implements IDisposable

        Private ReadOnly m_bitmap As Bitmap

        Public Sub New()
            Me.New(800, 600)
        End Sub

        Public Sub New(width As Integer, height As Integer)
            m_bitmap = New Bitmap(width, height)
            Graphics = System.Drawing.Graphics.FromImage(m_bitmap)
            Viewport = New GH_Viewport(New RectangleF(0, 0, width, height))
        End Sub

        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Viewport As GH_Viewport

        Public Sub Dispose() Implements IDisposable.Dispose
            Graphics.Dispose()
            m_bitmap.Dispose()
        End Sub
    End Class

    ''' <summary>The rounded box a widget is drawn in; nothing is drawn here.</summary>
    Public Class GH_Capsule
        Implements IDisposable

        Private ReadOnly m_grips As New List(Of PointF)

        Private Sub New(box As RectangleF, palette As GH_Palette)
            Me.Box = box
            Me.Palette = palette
        End Sub

        Public ReadOnly Property Box As RectangleF
        Public ReadOnly Property Palette As GH_Palette

        Public Shared Function CreateCapsule(box As RectangleF, palette As GH_Palette) As GH_Capsule
            Return New GH_Capsule(box, palette)
        End Function

        Public Shared Function CreateCapsule(box As RectangleF, palette As GH_Palette, radius As Integer, highlight As Integer) As GH_Capsule
            Return New GH_Capsule(box, palette)
        End Function

        Public Sub AddInputGrip(grip As PointF)
            m_grips.Add(grip)
        End Sub

        Public Sub AddOutputGrip(grip As PointF)
            m_grips.Add(grip)
        End Sub

        Public Sub Render(graphics As Graphics, selected As Boolean, locked As Boolean, hidden As Boolean)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
