' Draws a set of text dots as screen feedback in the Rhino display pipeline. setdot stores the dot
' array, and each post-draw-objects pass of ExecConduit draws every stored dot at its point.
Imports Rhino
Imports RMA.Rhino
Imports RMA.OpenNURBS
Namespace RhinoNest
Public Class NestingConduit
    Inherits MRhinoDisplayConduit
    Private dot_() As OnTextDot = Nothing
    Private m_color As New OnColor(RhUtil.RhinoApp.AppSettings.AppearanceSettings.m_feedback_color)
    Public Sub New()
        MyBase.New(New MSupportChannels(MSupportChannels.SC_CALCBOUNDINGBOX Or MSupportChannels.SC_POSTDRAWOBJECTS), False)

    End Sub

    Public Overrides Function ExecConduit(ByRef dp As MRhinoDisplayPipeline, current_channel As UInteger, ByRef termination_flag As Boolean) As Boolean
        ' With no dots set, nothing is drawn.
        If Not dot_ Is Nothing Then
            If (current_channel = MSupportChannels.SC_POSTDRAWOBJECTS) Then
                Dim i As Integer
                For i = 0 To dot_.Length - 1 Step 1
                    dp.DrawDot(dot_(i).Point, dot_(i).TextString)
                Next

            End If
        End If

        ' Returns True on every channel, including the bounding-box pass where nothing is added.
        Return True
    End Function
    ''' <summary>
    ''' Passing Nothing clears the dots.
    ''' </summary>
    Public Sub setdot(ByVal dot() As OnTextDot)
        If Not dot Is Nothing Then
            dot_ = dot
        Else
            dot_ = Nothing
        End If

    End Sub
End Class
End Namespace
