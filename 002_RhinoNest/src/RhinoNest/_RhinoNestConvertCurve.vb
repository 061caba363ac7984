Imports Rhino
Imports Rhino.Commands
Imports Rhino.Input
Imports Rhino.Geometry
Imports Rhino.Input.Custom
Imports Rhino.DocObjects
Imports System.Windows.Forms
Imports DevComponents.DotNetBar

Namespace RhinoNest


End Namespace
