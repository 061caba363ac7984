' Picks and runs a command script by locale code, keeps named string settings in the registry, and
' provides planar closed-curve helpers for placement and containment. ReadSetting looks in the
' current-user key first and copies a machine-wide value into it when the user value is missing,
' so later reads and WriteSetting work on the user copy. The geometry functions work on the active
' document: they build translations from the construction plane, decide whether a curve is the
' outermost in its top group, order curves by containment, pick the largest closed curve by area,
' and find a point inside a closed planar curve. FindInteriorPoint works through several
' strategies in turn, and GetCentroidOrInteriorPoint falls back to it.
Namespace CurveTools
  Partial Module CurveGeometryHelpers

    ''' <summary>
    ''' Chooses a script string from CommandCode and runs it through RhinoApp.RunScript. Both
    ''' Spanish codes map to the same resource, and any code not listed uses the default resource.
    ''' </summary>
    Public Sub RunCommandScript()
      Dim script As String
      Select Case CommandCode
        Case 1034 ' Spanish Traditional Sort
          script = StringResources2.GetString(42823)
        Case 3082 ' Spanish Modern Sort
          script = StringResources2.GetString(42823)
        Case 1041 ' Japanese
          script = StringResources2.GetString(42932)
        Case 1031 ' German
          script = StringResources2.GetString(43041)
        Case 1040 ' Italian
          script = StringResources2.GetString(43150)
        Case 1036 ' French
          script = StringResources2.GetString(43259)
        Case 1042 ' Korean
          script = StringResources2.GetString(43368)
        Case 1029 ' Czech
          script = StringResources2.GetString(43477)
        Case 2052 ' Chinese - Simplified
          script = StringResources2.GetString(43586)
        Case 1028 ' Chinese Traditional
          script = StringResources2.GetString(43695)
        Case Else
          script = StringResources2.GetString(43804)
      End Select

      Dim scriptResult As Boolean = RMA.Rhino.RhUtil.RhinoApp.RunScript(script, 0)
    End Sub

    ''' <summary>
    ''' Returns the user value for name, or falls back to the machine-wide value when the user value
    ''' is Nothing or empty. A machine value found this way is written into the user key, so the
    ''' next read is served from there. If the user value is "" and the machine key has nothing, the
    ''' result is "" rather than Nothing.
    ''' </summary>
    Public Function ReadSetting(ByVal name As String) As String
      Dim userKeyPath As String = StringResources2.GetString(43913)

      ' On a non-64-bit process the machine path is the same resource as the user path, only
      ' opened under LocalMachine.
      Dim machineKeyPath As String
      If (Is64Bit) Then
        machineKeyPath = StringResources2.GetString(43992)
      Else
        machineKeyPath = StringResources2.GetString(43913)
      End If

      ' The user key is opened writable because a machine value may be copied into it, while the
      ' machine key is only read.
      Dim userKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(userKeyPath, True)
      Dim machineKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(machineKeyPath, False)

      ' A missing user key is created and then reopened writable, so the fallback copy has
      ' somewhere to go. WriteSetting depends on the key existing because it never creates it.
      If userKey Is Nothing Then
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(userKeyPath)
        userKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(userKeyPath, True)
      End If

      Dim value As String = Nothing
      Dim machineValue As String = Nothing
      If Not (userKey Is Nothing) Then
        Dim userObject As Object = userKey.GetValue(name)
        If userObject IsNot Nothing Then
          value = userObject.ToString
        End If
        If String.IsNullOrEmpty(value) Then
          If Not machineKey Is Nothing Then
            Dim machineObject As Object = machineKey.GetValue(name)
            If machineObject IsNot Nothing Then
              machineValue = machineObject.ToString
            End If
            If Not machineValue Is Nothing Then
              value = machineValue
              userKey.SetValue(name, value)
            End If
          End If
        End If
      End If
      userKey.Close()
      ' The machine key is Nothing when its path does not exist, so it is closed only when it was
      ' opened.
      If Not machineKey Is Nothing Then
        machineKey.Close()
      End If
      Return value
    End Function

    ''' <summary>
    ''' Reads only the machine-wide value, with no user lookup and no copying. It returns Nothing
    ''' when either the key or the value is absent.
    ''' </summary>
    Public Function ReadMachineSetting(ByVal name As String) As String
      Dim machineKeyPath As String
      If (Is64Bit) Then
        machineKeyPath = StringResources2.GetString(43992)
      Else
        machineKeyPath = StringResources2.GetString(43913)
      End If

      Dim machineKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(machineKeyPath, False)
      Dim value As String = Nothing
      If Not machineKey Is Nothing Then
        Dim machineObject As Object = machineKey.GetValue(name)
        If machineObject IsNot Nothing Then
          value = machineObject.ToString
        End If
        machineKey.Close()
      End If
      Return value
    End Function

    ''' <summary>
    ''' Nothing values are ignored. If the user key has not been created yet, for example by
    ''' ReadSetting, the write silently does nothing.
    ''' </summary>
    Public Sub WriteSetting(ByVal name As String, ByVal value As String)
      If value Is Nothing Then Exit Sub
      Dim userKeyPath As String = StringResources2.GetString(43913)
      Dim userKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(userKeyPath, True)
      If Not userKey Is Nothing Then
        userKey.SetValue(name, value)
        userKey.Close()
      End If
    End Sub

    ''' <summary>
    ''' Passing False to DeleteValue means a name that is not present raises no error. A missing key
    ''' also leaves nothing to do.
    ''' </summary>
    Public Sub DeleteSetting(ByVal name As String)
      Dim userKeyPath As String = StringResources2.GetString(44097)
      Dim userKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(userKeyPath, True)
      If Not userKey Is Nothing Then
        userKey.DeleteValue(name, False)
        userKey.Close()
      End If
    End Sub

    ''' <summary>
    ''' Mirrors ReadMachineSetting's 64-bit path choice but opens the machine key writable. If the
    ''' key cannot be opened and comes back as Nothing, nothing is written.
    ''' </summary>
    Public Sub WriteMachineSetting(ByVal name As String, ByVal value As String)
      If value Is Nothing Then Exit Sub
      Dim machineKeyPath As String = Nothing

      If (Is64Bit) Then
        machineKeyPath = StringResources2.GetString(44176)
      Else
        machineKeyPath = StringResources2.GetString(44097)
      End If

      Dim machineKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(machineKeyPath, True)
      If Not machineKey Is Nothing Then
        machineKey.SetValue(name, value)
        machineKey.Close()
      End If
    End Sub

    ''' <summary>
    ''' The default of 0 turns a missing value into the string "0", so callers get "0" for a missing
    ''' name and Nothing only for a missing key.
    ''' </summary>
    Public Function ReadUserValue(ByVal keyPath As String, ByVal name As String) As String
      Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyPath, False)
      Dim value As String = Nothing
      If Not key Is Nothing Then
        value = key.GetValue(name, 0).ToString
        key.Close()
      End If
      Return value
    End Function

    ''' <summary>
    ''' Writes to an existing user key only; an absent key is not created and the call has no
    ''' effect.
    ''' </summary>
    Public Sub WriteUserValue(ByVal keyPath As String, ByVal name As String, ByVal value As String)
      Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyPath, True)
      If Not key Is Nothing Then
        key.SetValue(name, value)
        key.Close()
      End If
    End Sub

#Region "1.0.6 Rhino5 Functions"
    ''' <summary>
    ''' Shifts the active construction plane along its own X axis by offset. It then returns a
    ''' translation from the object's bounding-box minimum to that shifted origin. Example: plane
    ''' origin (0,0,0), X axis (1,0,0), offset 10 gives origin (10,0,0), and a box minimum of
    ''' (2,3,0) yields a move of (8,-3,0).
    ''' </summary>
    Public Function BuildPlaneOffsetTransform(ByVal rhinoObject As RMA.Rhino.IRhinoObject, ByVal offset As Double) As RMA.OpenNURBS.OnXform
      Dim constructionPlane As New RMA.OpenNURBS.OnPlane
      Dim planeFound As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ActiveConstructionPlane(constructionPlane)
      Dim offsetXform As New RMA.OpenNURBS.OnXform, offsetVector As RMA.OpenNURBS.On3dVector = New RMA.OpenNURBS.On3dVector(constructionPlane.GetXaxis)
      offsetVector *= offset
      offsetXform.Translation(offsetVector)
      Dim transformed As Boolean = constructionPlane.Transform(offsetXform)
      Dim curvePlane As New RMA.OpenNURBS.OnPlane
      Dim objectRef As New RMA.Rhino.MRhinoObjRef(rhinoObject)
      Dim isPlanar As Boolean = objectRef.Curve.IsPlanar(curvePlane, 0.001)
      ' Replacing the curve plane's origin with the bounding-box minimum means only that corner,
      ' not the plane found by IsPlanar, decides the move vector.
      curvePlane.SetOrigin(rhinoObject.BoundingBox.Min)
      Dim result As New RMA.OpenNURBS.OnXform
      Dim moveVector As New RMA.OpenNURBS.On3dVector(constructionPlane.Origin - curvePlane.Origin)
      result.Translation(moveVector)
      Return result
    End Function

    ''' <summary>
    ''' Fills the by-reference xform with the change of basis between the given plane and world XY.
    ''' It returns True whatever ChangeBasis reports.
    ''' </summary>
    Public Function ApplyPlaneBasis(ByVal brep As RMA.OpenNURBS.OnBrep, ByVal plane As RMA.OpenNURBS.OnPlane, ByVal offset As Double, ByRef xform As RMA.OpenNURBS.OnXform) As Boolean
      Dim constructionPlane As New RMA.OpenNURBS.OnPlane
      Dim planeFound As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ActiveConstructionPlane(constructionPlane)
      Dim basisChanged As Boolean = xform.ChangeBasis(RMA.OpenNURBS.OnUtil.On_xy_plane, plane)
      Return True
    End Function

    ''' <summary>
    ''' Open curves are never outermost, and curves outside any group always are. Inside a group,
    ''' the object's curve is tested against every other closed member in its own plane. A test
    ''' result of 3 means not outermost, while a result of 1 is decided by whether the object
    ''' carries a particular user string.
    ''' </summary>
    Public Function IsOutermostInGroup(ByVal objectRef As RMA.Rhino.MRhinoObjRef) As Boolean
      If Not objectRef.Curve.IsClosed Then Return False
      Dim groupIndex As Integer = objectRef.Object.Attributes.TopGroup
      If groupIndex <> -1 Then
        Dim group As RMA.Rhino.IRhinoGroup = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table(groupIndex)
        Dim members() As RMA.Rhino.MRhinoObject = Nothing
        group.Members(members)
        If members Is Nothing Then Return False
        ' The same array is passed as input and output, so the count check and loop below see
        ' whatever this call leaves in it.
        FilterClosedCurves(members, members)
        If members.Length = 1 Then
          Return True
        End If
        Dim lastIndex As Integer = members.Length - 1
        For index As Integer = 0 To lastIndex
          ' Members are matched to the tested object by uuid, so the object is never compared with
          ' itself.
          If objectRef.Object.Attributes.m_uuid = members(index).Attributes.m_uuid Then Continue For

          Dim memberRef As New RMA.Rhino.MRhinoObjRef(members(index))
          Dim memberCurve As RMA.OpenNURBS.IOnCurve = memberRef.Curve
          If memberCurve Is Nothing Then Continue For

          Dim plane As New RMA.OpenNURBS.OnPlane
          ' The plane comes from the tested object's curve, so if that curve is not planar every
          ' member is skipped and the result is True.
          If Not objectRef.Curve.IsPlanar(plane, 0.001) Then Continue For

          Dim containment As Integer = -1
          containment = RMA.Rhino.RhUtil.RhinoPlanarClosedCurveContainmentTest(memberRef.Curve, objectRef.Curve, plane, 0.001)
          If containment = 3 Then
            Return False
          End If
          If containment = 1 Then
            Dim userValue As String = ""
            ' Only the presence of the user string matters; the value read into userValue is not
            ' used.
            If objectRef.Object.Attributes.GetUserString(StringResources2.GetString(44281), userValue) Then
              Return True
            End If
            Return False
          End If
        Next
        Return True
      Else
        Return True
      End If
    End Function

    ''' <summary>
    ''' Sorts adjacent pairs by containment, like a bubble sort that restarts from the front after
    ''' every swap. It ends once a full pass makes no swap. Example: for [A,B,C], if testing B
    ''' against C returns 2, the list becomes [A,C,B] and scanning starts again at index 0. Lists of
    ''' zero or one curve return True without any test.
    ''' </summary>
    Public Function OrderByContainment(ByRef curves As List(Of RMA.OpenNURBS.OnCurve)) As Boolean
      If curves.Count = 1 Then
        Return True
      End If
      Dim index As Integer = 0
      While index < curves.Count - 1
        Dim plane As New RMA.OpenNURBS.OnPlane
        Dim isPlanar As Boolean = curves(index).IsPlanar(plane, 0.001)
        Dim containment As Integer = -1
        Dim firstCurve As RMA.OpenNURBS.OnCurve
        Dim secondCurve As RMA.OpenNURBS.OnCurve
        ' Duplicates are compared, and on a swap the duplicates are written back, so swapped slots
        ' hold new curve objects rather than the originals.
        firstCurve = curves(index).Duplicate
        secondCurve = curves(index + 1).Duplicate
        containment = RMA.Rhino.RhUtil.RhinoPlanarClosedCurveContainmentTest(firstCurve, secondCurve, plane, 0.001)
        If containment = 2 Then
          curves(index) = secondCurve
          curves(index + 1) = firstCurve
          index = 0
        Else
          index += 1
        End If
      End While

      Return True
    End Function

    ''' <summary>
    ''' Returns Nothing for no input or no closed curves, and returns a single closed curve without
    ''' measuring it. With two or more closed curves it compares the absolute enclosed area about
    ''' the origin with a Z normal, and the strict comparison keeps the first curve on ties.
    ''' Example: signed areas -12 and 8 pick the first curve (12 &gt; 8).
    ''' </summary>
    Public Function FindLargestClosedCurve(ByVal objects As RMA.Rhino.MRhinoObject()) As RMA.Rhino.MRhinoObject
      If objects Is Nothing Then Return Nothing
      Dim closedCurves As New List(Of RMA.Rhino.MRhinoObject)
      Dim index As Integer
      For index = 0 To objects.Length - 1
        If objects(index).ObjectType = RMA.OpenNURBS.IOn.object_type.curve_object Then
          Dim objectRef As New RMA.Rhino.MRhinoObjRef(objects(index))
          Dim curve As RMA.OpenNURBS.IOnCurve = objectRef.Curve
          If curve Is Nothing Then Continue For
          If Not curve.IsClosed Then Continue For
          closedCurves.Add(objects(index))
        End If
      Next
      If closedCurves.Count < 1 Then Return Nothing
      If closedCurves.Count = 1 Then Return closedCurves(0)

      Dim largestIndex As Integer = -1
      Dim largestArea As Double = Double.MinValue
      For index = 0 To closedCurves.Count - 1
        Dim objectRef As New RMA.Rhino.MRhinoObjRef(closedCurves(index))
        Dim curve As RMA.OpenNURBS.IOnCurve = objectRef.Curve
        If curve Is Nothing Then
          Continue For
        End If
        Dim massProperties As New RMA.OpenNURBS.OnMassProperties
        If curve.AreaMassProperties(New RMA.OpenNURBS.On3dPoint(0, 0, 0), New RMA.OpenNURBS.On3dVector(0, 0, 1), massProperties) Then
          If Math.Abs(massProperties.Area) > largestArea Then
            largestArea = Math.Abs(massProperties.Area)
            largestIndex = index
          End If
        End If
      Next
      ' largestIndex stays -1 when no area computation succeeded, which yields Nothing.
      If largestIndex > -1 Then
        Return closedCurves(largestIndex)
      End If
      Return Nothing
    End Function

    ''' <summary>
    ''' A looser form of IsOutermostInGroup that takes an id. Unknown ids give False and ungrouped
    ''' objects give True. Group members are not filtered to closed curves, no plane or tolerance is
    ''' passed to the test, and only a result of 3 makes it False.
    ''' </summary>
    Public Function IsOutermostById(ByVal objectId As Guid) As Boolean
      Dim rhinoObject As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.LookupObject(objectId)
      If rhinoObject Is Nothing Then Return False

      Dim objectRef As New RMA.Rhino.MRhinoObjRef(rhinoObject)
      Dim groupIndex As Integer = objectRef.Object.Attributes.TopGroup
      If rhinoObject.Attributes.IsInGroup(groupIndex) Then
        Dim group As RMA.Rhino.IRhinoGroup = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table(groupIndex)
        Dim members() As RMA.Rhino.MRhinoObject = Nothing
        group.Members(members)
        If members Is Nothing Then Return False
        Dim lastIndex As Integer = members.Length - 1
        For index As Integer = 0 To lastIndex
          If objectRef.Object.Attributes.m_uuid = members(index).Attributes.m_uuid Then Continue For
          Dim memberRef As New RMA.Rhino.MRhinoObjRef(members(index))
          If RMA.Rhino.RhUtil.RhinoPlanarClosedCurveContainmentTest(memberRef.Curve, objectRef.Curve()) = 3 Then
            Return False
          End If
        Next
        Return True
      Else
        Return True
      End If
    End Function

    ''' <summary>
    ''' Picks the curve point at 5.1% of the domain and steps one unit to the side given by tangent
    ''' × plane normal. Example: domain [0,10] gives parameter 0.51. Non-planar curves return False
    ''' and leave point unchanged. The result is not checked against the curve.
    ''' </summary>
    Public Function TryGetCurveOffsetPoint(ByVal curve As RMA.OpenNURBS.IOnCurve, ByRef point As RMA.OpenNURBS.On3dPoint) As Boolean
      Dim plane As New RMA.OpenNURBS.OnPlane
      If curve.IsPlanar(plane, 0.001) Then
        Dim domain As RMA.OpenNURBS.OnInterval = curve.Domain
        Dim parameter As Double = domain.Min + (domain.Max - domain.Min) * 0.051
        Dim curvePoint As New RMA.OpenNURBS.On3dPoint
        Dim tangent As New RMA.OpenNURBS.On3dVector
        Dim evaluated As Boolean = curve.EvTangent(parameter, curvePoint, tangent)
        Dim sideVector As RMA.OpenNURBS.On3dVector = RMA.OpenNURBS.OnUtil.ON_CrossProduct(tangent, plane.Normal)
        Dim unitized As Boolean = sideVector.Unitize

        point = curvePoint - sideVector
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Samples the curve at 5.5% of its domain and builds a plane through that point whose normal
    ''' is the tangent. FindFarthestPlanePoint then sets distance, which scales the sideways step
    ''' when above 0.001; otherwise the step stays one unit. Example: domain [0,20] gives parameter
    ''' 1.1. Each candidate is tested against the curve, trying one side, then the other, then a
    ''' reseamed copy, and finally the bounding-box center. Every planar curve returns True;
    ''' non-planar curves return False.
    ''' </summary>
    Public Function FindInteriorPoint(ByVal curve As RMA.OpenNURBS.IOnCurve, ByRef point As RMA.OpenNURBS.On3dPoint) As Boolean
      Dim tangentPlane As New RMA.OpenNURBS.OnPlane
      Dim tangentAtParameter As New RMA.OpenNURBS.On3dVector
      Dim domain As RMA.OpenNURBS.OnInterval = curve.Domain
      Dim parameter As Double = domain.Min + (domain.Max - domain.Min) * 0.055
      tangentAtParameter = curve.TangentAt(parameter)
      tangentPlane = New RMA.OpenNURBS.OnPlane(curve.PointAt(parameter), tangentAtParameter)
      Dim farPoint As New RMA.OpenNURBS.On3dPoint
      Dim distance As Double
      FindFarthestPlanePoint(curve.DuplicateCurve, tangentPlane, 0.001, farPoint, distance)
      Dim curvePlane As New RMA.OpenNURBS.OnPlane
      If curve.IsPlanar(curvePlane, 0.001) Then
        Dim curvePoint As New RMA.OpenNURBS.On3dPoint
        Dim tangent As New RMA.OpenNURBS.On3dVector
        Dim evaluated As Boolean = curve.EvTangent(parameter, curvePoint, tangent)
        Dim sideVector As RMA.OpenNURBS.On3dVector = RMA.OpenNURBS.OnUtil.ON_CrossProduct(tangent, curvePlane.Normal)
        Dim unitized As Boolean = sideVector.Unitize
        If distance > 0.001 Then
          sideVector *= distance
        End If
        point = curvePoint - sideVector
        If RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(
            point,
            CType(curve, RMA.OpenNURBS.IOnCurve)) <> 1 Then
          ' Reversing the side vector moves the candidate to the opposite side of the curve at the
          ' same sample point.
          sideVector.Reverse()
          point = curvePoint - sideVector
          If RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(
              point,
              curve) <> 1 Then
            ' Moving the seam to the mid-parameter makes the helpers sample a different part of
            ' the curve than the first two attempts did.
            Dim seamCurve As RMA.OpenNURBS.OnCurve = curve.DuplicateCurve
            Dim seamChanged As Boolean = seamCurve.ChangeClosedCurveSeam(curve.Domain.Mid)
            Dim planarFound As Boolean = FindInteriorPointOnPlanarCurve(seamCurve, point, 0)
            If RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(
              point,
              curve) <> 1 Then
              ' Runs only when the planar helper's point is still not inside, using the
              ' three-argument FindInteriorPoint on the reseamed copy.
              Dim interiorFound As Boolean = FindInteriorPoint(seamCurve, point, 0)
            End If
            If RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(
              point,
              CType(curve, RMA.OpenNURBS.IOnCurve)) <> 1 Then
              ' As a last resort the bounding-box center is returned without a containment check.
              point = CType(curve, RMA.OpenNURBS.IOnGeometry).BoundingBox.Center
              Return True
            End If
          End If
        End If
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Uses the area centroid, computed with the curve end as base point and the plane normal, when
    ''' the point-in-curve test returns 1. Otherwise it delegates to FindInteriorPoint, which covers
    ''' shapes such as a C whose centroid lies outside the curve.
    ''' </summary>
    Public Function GetCentroidOrInteriorPoint(ByVal curve As RMA.OpenNURBS.IOnCurve, ByRef point As RMA.OpenNURBS.On3dPoint) As Boolean
      Dim plane As New RMA.OpenNURBS.OnPlane
      Dim normal As New RMA.OpenNURBS.On3dVector
      curve.IsPlanar(plane, 0.001)
      Dim massProperties As New RMA.OpenNURBS.OnMassProperties
      Dim computed As Boolean
      computed = curve.AreaMassProperties(curve.PointAtEnd, plane.Normal, massProperties)
      point = massProperties.Centroid
      If RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(point, curve) = 1 Then
        Return True
      End If
      Return FindInteriorPoint(curve, point)
    End Function

#End Region
  End Module
End Namespace
