' Stand-in for the DevComponents DotNetBar slider's members the slice dialog uses, which can't be
' had here: its orientation and label switch, and ValueChanging (cancellable), raised before a
' value set from code takes effect.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum

    Public Class CancelIntValueEventArgs
        Inherits CancelEventArgs
        Public Property NewValue As Integer

        Public Sub New(newValue As Integer)
            Me.NewValue = newValue
        End Sub
    End Class

    Public Delegate Sub CancelIntValueEventHandler(sender As Object, e As CancelIntValueEventArgs)
End Namespace

Namespace DevComponents.DotNetBar.Controls

    Partial Public Class Slider
        Public Property LabelVisible As Boolean = True
        Public Property Style As eDotNetBarStyle

        Public Event ValueChanging As CancelIntValueEventHandler

        ''' <summary>A new value first goes to ValueChanging; a cancelled change leaves the value.</summary>
        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(value As Integer)
                If value = MyBase.Value Then Return
                Dim e As New CancelIntValueEventArgs(value)
                RaiseEvent ValueChanging(Me, e)
                If Not e.Cancel Then MyBase.Value = e.NewValue
            End Set
        End Property

        Public Property SliderOrientation As eOrientation
            Get
                Return If(Orientation = Windows.Forms.Orientation.Vertical, eOrientation.Vertical, eOrientation.Horizontal)
            End Get
            Set(value As eOrientation)
                Orientation = If(value = eOrientation.Vertical, Windows.Forms.Orientation.Vertical, Windows.Forms.Orientation.Horizontal)
            End Set
        End Property
    End Class
End Namespace
