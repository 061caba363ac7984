' A Grasshopper component that takes a list of curves and outputs only the closed ones, in their
' input order. It uses the custom attributes class for its canvas tag and double-click behaviour.
' Solving stops early, with no output set, when the license check fails or when the input is
' missing or empty.
Imports RhinoNestTools
Imports Grasshopper.Kernel
Imports Grasshopper
Imports Grasshopper.Kernel.Attributes
Imports System.Drawing
Imports Rhino.Geometry
Imports Grasshopper.GUI.Canvas
Imports App.Resources
Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_CheckCurves
        Inherits GH_Component
        ''' <summary>
        ''' This is raised by the attributes class only while a double-click expires the solution.
        ''' </summary>
        Friend DoubleClickActive As Boolean = False
#Region "constructor and instance variables"
        Public Sub New()
            MyBase.New("CheckCurves", "CheckCurves", "Check if close curves exist", "RhinoNest", "RhinoNestTools")

            ' http://www.grasshopper3d.com/video/updating-components-to-grasshopper-1-0
            ' update component --> ha canviat l'icona, la pots posar igual
            MyBase.SetIconOverride(ImageResources.CheckCurves)

        End Sub

        Public Overrides Sub CreateAttributes()
            ' Passing Nothing keeps the attributes' default "RhinoNest" tag.
            Me.m_attributes = New RhinoNestComponent_Attributes_CheckCurves(Me, Nothing)
        End Sub
#End Region

#Region "properties"
        Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            ' Grasshopper uses this GUID to identify the component in saved documents, so changing
            ' it stops existing definitions from loading it.
            Return New Guid("bf943634-1772-11e5-2017-0032bad37ffd")
        End Get
    End Property
    Protected Overrides Sub RegisterInputParams(ByVal pManager As Kernel.GH_Component.GH_InputParamManager)
        pManager.Register_CurveParam("curves", "curves", "curves", GH_ParamAccess.list)
    End Sub

    Protected Overrides Sub RegisterOutputParams(ByVal pManager As Kernel.GH_Component.GH_OutputParamManager)
        pManager.Register_CurveParam("result", "curves", "close curves")
    End Sub
#End Region

    Protected Overrides Sub SolveInstance(ByVal DA As Kernel.IGH_DataAccess)


        ' When the license is not valid, the method returns before any output is set.
        If (RhinoNestTools.GlobalFunction.license.IsValid() = False) Then

            Return

        End If


        #Region "Parameters"
        Dim curves As New List(Of Curve)
        If (DA.GetDataList(Of Curve)(0, curves) = False) Then Return
        If (curves.Count = 0) Then Return

        #End Region

        Dim closed_curves As New List(Of Curve)
        For Each crv As Curve In curves
            ' Open curves are dropped. For example, inputs circle, line and rectangle give the
            ' output circle and rectangle, in that order.
            If crv.IsClosed Then closed_curves.Add(crv)
        Next

        DA.SetDataList(0, closed_curves.ToArray)


    End Sub


End Class
End Namespace
