' Stand-in for the DevComponents DotNetBar style manager and check box, which can't be had here.
' The style manager keeps the chosen style as a plain value; nothing is restyled.
Namespace DevComponents.DotNetBar

    Public Enum eStyle
        Office2007Blue
        Office2010Silver
        Metro
    End Enum

    Public Class StyleManager
        Inherits System.ComponentModel.Component

        ''' <summary>The application-wide style.</summary>
        Public Shared Property Style As eStyle

        Public Sub New()
        End Sub
        Public Sub New(container As System.ComponentModel.IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ManagerStyle As eStyle
        Public Property MetroColorParameters As Metro.ColorTables.MetroColorGeneratorParameters
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Metro.ColorTables

    Public Class MetroColorGeneratorParameters
        Public ReadOnly Property CanvasColor As Color
        Public ReadOnly Property BaseColor As Color

        Public Sub New(canvasColor As Color, baseColor As Color)
            Me.CanvasColor = canvasColor
            Me.BaseColor = baseColor
        End Sub
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Class CheckBoxX
        Inherits CheckBox
        Public ReadOnly Property BackgroundStyle As New ElementStyle
    End Class
End Namespace
