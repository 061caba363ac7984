Imports RMA.Rhino
Imports RMA.OpenNURBS
Namespace RhinoNest
''' <summary>
''' The raster dialog's preview: the image mesh with the image as its texture, and the traced
''' curves; the dialog's buttons set which of them show.
''' </summary>
Public Class Raster2VectorConduit
    Inherits MRhinoDisplayConduit
    Public m_Mesh As OnMesh = Nothing
    Public m_curve As New List(Of IOnCurve)
    Public m_ShowPicture As Boolean = True
    Public m_trace As Boolean = True
    Private m_texture As String = Nothing

    Public Sub New()
        MyBase.New(New MSupportChannels(MSupportChannels.SC_CALCBOUNDINGBOX Or MSupportChannels.SC_POSTDRAWOBJECTS), False)
    End Sub

    Public Sub setTexture(ByVal fileName As String)
        m_texture = fileName
    End Sub
End Class

''' <summary>The temporary files the raster dialog writes.</summary>
Public NotInheritable Class SampleCleanup
    Private Sub New()
    End Sub

    ''' <summary>The extension of each saved step of the image.</summary>
    Public Const Images As String = ".bmp"
End Class
End Namespace
