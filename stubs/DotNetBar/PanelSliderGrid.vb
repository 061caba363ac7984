' Stand-in for the DevComponents DotNetBar controls, which can't be had here: the panel, the
' slider, the grid and the button's checked state that the raster dialog and the sheet manager use.
Namespace DevComponents.DotNetBar

    Public Enum eBorderType
        None
        SingleLine
    End Enum

    Public Enum eSliderLabelPosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Class ItemStyleColor
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    ''' <summary>The panel's style values; kept, not drawn.</summary>
    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ItemStyleColor
        Public ReadOnly Property BackColor2 As New ItemStyleColor
        Public Property Border As eBorderType
        Public ReadOnly Property BorderColor As New ItemStyleColor
        Public ReadOnly Property ForeColor As New ItemStyleColor
        Public Property GradientAngle As Integer
    End Class

    Public Class PanelEx
        Inherits Panel
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ItemStyle
    End Class

    Partial Public Class ButtonX
        ''' <summary>A plain value: the button does not toggle it itself.</summary>
        Public Property Checked As Boolean
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A track bar running from 0 to 100 unless set; its label text is kept, not drawn.</summary>
    Public Class Slider
        Inherits TrackBar
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property LabelPosition As eSliderLabelPosition

        Public Sub New()
            Maximum = 100
            TickStyle = TickStyle.None
        End Sub
    End Class

    Public Class DataGridViewX
        Inherits DataGridView
    End Class
End Namespace
