Imports RMA.Rhino
Imports RhinoNestTools
Imports CurveTools
Namespace RhinoNest
''' <summary>Opens the raster-to-vector dialog on the active document.</summary>
Public Class RhinoNestRaster2Vector
    Inherits MRhinoCommand
    Private m_form As Raster2VectorIXVANORDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("5b0f7d4e-2a61-4c8e-9d3b-7e1f2c6a9b40")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("RhinoNestRaster2Vector")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestRaster2Vector")
    End Function
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        If Not GlobalFunction.license.IsValid() Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If
        ' A closed window is disposed, so it is rebuilt; an open one is left as it is.
        If Not m_form Is Nothing AndAlso m_form.IsDisposed Then
            m_form = Nothing
        End If
        If m_form Is Nothing Then
            m_form = New Raster2VectorIXVANORDlg(context.m_doc)
        End If
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If
        Return IRhinoCommand.result.success
    End Function
End Class

''' <summary>Opens the sheet manager, the table of stock sheets.</summary>
Public Class RhinoNestSheetManager
    Inherits MRhinoCommand
    Private m_form As Form1 = Nothing
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("c3e8a1f5-6d27-4b9a-8e40-1f5d2b7c3a96")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("RhinoNestSheetManager")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestSheetManager")
    End Function
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        If Not GlobalFunction.license.IsValid() Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If
        If Not m_form Is Nothing AndAlso m_form.IsDisposed Then
            m_form = Nothing
        End If
        If m_form Is Nothing Then
            m_form = New Form1()
        End If
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
