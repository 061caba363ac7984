' Declares extra controls on the wizard form and an integer callback that returns -1 only when the
' curve helpers report initialized and the argument is nonzero, otherwise 0.
Imports System.Windows.Forms
Imports Rhino
Imports Rhino.DocObjects

Namespace RhinoNest
Partial Public Class NestingWizardDlg
  Inherits System.Windows.Forms.Form

  Friend WithEvents AreaLimitCheck As System.Windows.Forms.CheckBox
  Friend WithEvents AutomaticNestingCheck As System.Windows.Forms.CheckBox
  Friend WithEvents ZoomButton As DevComponents.DotNetBar.ButtonX
  Friend WithEvents AngleTolerance As System.Windows.Forms.NumericUpDown
  Friend WithEvents LimitVariantsInput As System.Windows.Forms.NumericUpDown
  Friend WithEvents CurveTolerance As System.Windows.Forms.NumericUpDown
  Friend WithEvents AngleToleranceInput As System.Windows.Forms.NumericUpDown

#Region "CallBack function"
  Public Function defaultCallBack(ByVal param As Integer) As Integer
    ' And evaluates both operands; for example, param 5 with IsInitialized true yields -1, while
    ' param 0 always yields 0.
    If CurveTools.CurveGeometryHelpers.IsInitialized And param <> 0 Then Return (-1)

    Return (0)
  End Function
#End Region

  ''' <summary>
  ''' Ignores its argument and returns 0 for every input.
  ''' </summary>
  Private Shared Function ReturnZero(ByVal value As Integer) As Integer
    Return 0
  End Function

End Class
End Namespace
