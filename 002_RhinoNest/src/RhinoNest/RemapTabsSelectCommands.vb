Imports RMA.Rhino
Imports RhinoNestTools
Imports CurveTools
Namespace RhinoNest
''' <summary>Opens the remap wizard: the picked parts laid flat on world XY in a row.</summary>
Public Class RhinoNestRemap
    Inherits MRhinoCommand
    Private m_form As RemapDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("b42455c1-3762-429b-bf24-411737eb28ce")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("RhinoNestRemapObj")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestRemapObj")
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
            m_form = New RemapDlg()
        End If
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If
        Return IRhinoCommand.result.success
    End Function
End Class

''' <summary>Opens the dialog that cuts tabs into outlines where crossing curves meet them.</summary>
Public Class RhinoNestTabsByCurves
    Inherits MRhinoCommand
    Private m_form As RhinoNestTabsByCurvesDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("8acda582-18d2-4fc9-9634-6095a27f317f")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("RhinoNestTabsByCurves")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestTabsByCurves")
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
            m_form = New RhinoNestTabsByCurvesDlg()
        End If
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If
        Return IRhinoCommand.result.success
    End Function
End Class

''' <summary>Opens the dialog that lists the nested sheets and selects or prints their parts.</summary>
Public Class RhinoNestSelectbySheet
    Inherits MRhinoCommand
    Private m_form As SelectBySheetDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("52f3d5a6-200d-4a92-bc61-c190c63861b0")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("RhinoNestSelectbySheet")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestSelectbySheet")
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
            m_form = New SelectBySheetDlg()
        End If
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
