' Collects the objects placed on one nest sheet, together with the sheet object itself and an
' export flag. The base point is the minimum corner of the sheet's bounding box and is available
' only after setSheet has been given an object. markToExport sets the flag, and nothing here
' clears it again.
Namespace RhinoNest
Public Class SheetGeometry
	Private _Geometry As List(Of RMA.Rhino.IRhinoObject)

	Private _sheet As RMA.Rhino.IRhinoObject
	Private _assignToExport As Boolean

	Public Sub New()
		_Geometry = New List(Of RMA.Rhino.IRhinoObject)()

		init()

	End Sub

	Public Function addGeometry(obj As RMA.Rhino.IRhinoObject) As Boolean
		_Geometry.Add(obj)
		Return True
	End Function

	Public Function setSheet(pSheet As RMA.Rhino.IRhinoObject) As Boolean
		_sheet = pSheet
		Return True
	End Function

	''' <summary>
	''' ToArray returns a new array, so changing it does not alter the stored list.
	''' </summary>
	Public Function getGeometry(ByRef objects As RMA.Rhino.IRhinoObject()) As Boolean
		objects = _Geometry.ToArray()
		Return True
	End Function

	Public Function isSheetSet() As Boolean
		Return Not _sheet Is Nothing
	End Function

	Public Function getBasePoint(ByRef point As RMA.OpenNURBS.On3dPoint) As Boolean

		If _sheet Is Nothing Then
			Return False
		End If

		point = _sheet.BoundingBox().m_min
		Return True
	End Function

	Public Function count() As Integer
		Return _Geometry.Count
	End Function

	Public Function markedToExport() As Boolean
		Return _assignToExport
	End Function

	Public Sub markToExport()
		_assignToExport = True
	End Sub

    Private Sub init()
        _sheet = Nothing

        _assignToExport = False
    End Sub

End Class
End Namespace
