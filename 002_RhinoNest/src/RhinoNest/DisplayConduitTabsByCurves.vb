Imports RMA.Rhino
Namespace RhinoNest
''' <summary>
''' The tabs-by-curves preview: the trimmed outlines and the tab curves the dialog hands it, drawn
''' over the scene with their own attributes. Nothing is drawn while neither is set.
''' </summary>
Public Class DisplayConduitTabsByCurves
    Inherits MRhinoDisplayConduit
    Private m_trimmed() As MRhinoCurveObject = Nothing
    Private m_tabs() As MRhinoCurveObject = Nothing

    Public Sub New()
        MyBase.New(New MSupportChannels(MSupportChannels.SC_CALCBOUNDINGBOX Or MSupportChannels.SC_POSTDRAWOBJECTS), False)
    End Sub

    Public Overrides Function ExecConduit(ByRef dp As MRhinoDisplayPipeline, current_channel As UInteger, ByRef termination_flag As Boolean) As Boolean
        For Each curves() As MRhinoCurveObject In {m_trimmed, m_tabs}
            If curves Is Nothing Then Continue For
            For Each curve As MRhinoCurveObject In curves
                If current_channel = MSupportChannels.SC_CALCBOUNDINGBOX Then
                    m_pChannelAttrs.m_BoundingBox.Union(curve.BoundingBox())
                ElseIf current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                    dp.DrawObject(curve)
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>Nothing clears the trimmed outlines.</summary>
    Public Sub setTrimmedCurves(ByVal curves() As MRhinoCurveObject)
        m_trimmed = curves
    End Sub

    ''' <summary>Nothing clears the tabs.</summary>
    Public Sub setTabCurves(ByVal curves() As MRhinoCurveObject)
        m_tabs = curves
    End Sub
End Class
End Namespace
