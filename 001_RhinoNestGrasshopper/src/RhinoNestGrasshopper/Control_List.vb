' Turns each input curve into path curves via GlyphCurves.TextOnCurve and outputs them all as one
' flat list, as a RhinoNest Grasshopper component. SolveInstance first requires a valid license,
' then reads four inputs, clamps the numeric input, and builds a label per curve from the two
' string inputs and the curve's index before calling TextOnCurve. The canvas balloon tag comes
' from RhinoNestComponent_Attributes_List, which CreateAttributes installs.
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.GUI
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Attributes
Imports Rhino.Geometry
Imports Grasshopper.Kernel.Types
Imports System.Collections.Generic
Imports System.Drawing
Imports RhinoNestTools
Imports System.Xml.Serialization
Imports App.Resources

Namespace RhinoNestGrasshopper
Public Class Control_List
    Inherits GH_Component

#Region "globals and customization"
    Friend ForceSolve As Boolean = False
#End Region


    Public Sub New()

        MyBase.New("PathList", "PList", "Make nested curves into pathlist", "RhinoNest", "Utilities")
        Me.SetIconOverride(ImageResources.List)

    End Sub

    ''' <summary>
    ''' Swaps the default attributes so the component draws the list attributes' balloon tag above
    ''' itself.
    ''' </summary>
    Public Overrides Sub CreateAttributes()
        m_attributes = New RhinoNestComponent_Attributes_List(Me)

    End Sub
    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("{E113EEF4-AD60-4729-9B45-7C281CA215C2}")
        End Get
    End Property

    ''' <summary>
    ''' The "Tolerance" input (index 1, default 1) is the value that is later clamped and passed to
    ''' TextOnCurve as its numeric argument.
    ''' </summary>
    Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)
        pManager.Register_CurveParam("Curves", "C", "The curves to be made into pathlist", GH_ParamAccess.list)
        pManager.Register_DoubleParam("Tolerance", "T", "Tolerance", 1)
        pManager.Register_StringParam("Command", "C", "Command", "")
        pManager.Register_StringParam("Scale", "S", "Scale", "")
    End Sub
    Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)
        pManager.Register_CurveParam("Curves", "C", "The pathlist")
    End Sub

    ''' <summary>
    ''' Any failed input read, an invalid license or an empty curve list leaves the output unset for
    ''' this solve.
    ''' </summary>
    Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

        If Not GlobalFunction.license.IsValid() Then
            Return
        End If

        Dim crvs As New List(Of Curve)

        Dim scaleDouble As Double = 5.0
        Dim commandString As String = Nothing
        Dim scaleString As String = Nothing

        If Not DA.GetDataList(0, crvs) Then
            Exit Sub
        End If

        If Not DA.GetData(1, scaleDouble) Then
            Exit Sub
        End If

        If Not DA.GetData(2, commandString) Then
            Exit Sub
        End If

        If Not DA.GetData(3, scaleString) Then
            Exit Sub
        End If


        If crvs.Count = 0 Then
            Exit Sub
        End If

        ' Enforces a floor of 0.1: an input of 0.05 becomes 0.1, while 0.5 is passed on unchanged.
        If scaleDouble < 0.1 Then
            scaleDouble = 0.1
        End If

        Dim path() As Rhino.Geometry.Curve
        Dim pathlist As New List(Of Curve)


        Dim flag As Boolean
        For i As Integer = 0 To crvs.Count - 1
            path = Nothing
            ' The label is the command, then the index, then the scale text, so command "G" and
            ' scale "S" give "G0S", "G1S", and so on.
            Dim commandName As String = commandString + i.ToString + scaleString

            flag = GlyphCurves.TextOnCurve(crvs(i), commandName, scaleDouble, path)
            ' Paths from every curve are appended in input order, so the output is one flat list
            ' rather than one branch per curve.
            pathlist.AddRange(path)
        Next

        DA.SetDataList(0, pathlist.ToArray)

    End Sub

End Class
End Namespace
