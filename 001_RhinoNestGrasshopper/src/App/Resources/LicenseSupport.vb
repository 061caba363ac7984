' Reads a named registry value for licensing and draws an empty balloon tag above a canvas
' rectangle. ReadRegistryValue looks first in a writable current-user key and then in a read-only
' local-machine key, and it copies any machine value into the user key. HasMachineKey decides
' which machine path that lookup uses. Activate sets the shared Activated flag and then calls
' ReadRegistryValue.
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports Microsoft.Win32

Namespace App.Resources

    Friend Module LicenseSupport

        ''' <summary>
        ''' Module-wide flag; only Activate sets it here, and it stays True once set.
        ''' </summary>
        Public Activated As Boolean = False

        Public Function Activate() As Boolean
            ' Activated becomes True before the registry lookup, so it is True even when the value
            ' is absent.
            Activated = True
            Dim result As Boolean
            Dim value As String = ReadRegistryValue("REGISTRY_VALUE_NAME")
            Return result
        End Function

        Public Function HasMachineKey() As Boolean
            Dim keyPath As String = "REGISTRY_MACHINE_KEY"
            ' The key is opened read-only; only whether it exists matters.
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath, False)
            If key IsNot Nothing Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Lookup order is user then machine: if the user key lacks the name but the machine key
        ''' has it, that value is returned and written into the user key, so later reads find it
        ''' there. Returns Nothing when neither key holds it.
        ''' </summary>
        Public Function ReadRegistryValue(valueName As String) As String
            Dim machinePath As String
            Dim userPath As String = "REGISTRY_USER_KEY"
            If HasMachineKey() Then
                machinePath = "REGISTRY_MACHINE_KEY_ALT"
            Else
                machinePath = "REGISTRY_USER_KEY"
            End If
            ' The user key is opened writable because a machine value may be copied into it.
            Dim userKey As RegistryKey = Registry.CurrentUser.OpenSubKey(userPath, True)
            Dim machineKey As RegistryKey = Registry.LocalMachine.OpenSubKey(machinePath, False)
            If userKey Is Nothing Then
                ' CreateSubKey builds the key if it is missing, and the reopen gives a writable
                ' handle for SetValue.
                Registry.CurrentUser.CreateSubKey(userPath)
                userKey = Registry.CurrentUser.OpenSubKey(userPath, True)
            End If
            Dim value As String = Nothing
            Dim machineValue As String = Nothing
            If userKey IsNot Nothing Then
                value = CStr(userKey.GetValue(valueName))
                If value Is Nothing AndAlso machineKey IsNot Nothing Then
                    machineValue = CStr(machineKey.GetValue(valueName))
                    If machineValue IsNot Nothing Then
                        value = machineValue
                        userKey.SetValue(valueName, value)
                    End If
                End If
            End If
            ' Both handles are closed before returning on every path.
            If userKey IsNot Nothing Then
                userKey.Close()
            End If
            If machineKey IsNot Nothing Then
                machineKey.Close()
            End If
            Return value
        End Function

        Public Sub DrawMessageBalloon(canvas As GH_Canvas, g As Graphics, bounds As RectangleF)
            ' Nothing is drawn when the bounds are not visible within a 10-pixel margin or when
            ' the zoom is below 0.5.
            If Not canvas.Viewport.IsVisible(bounds, 10) Then
                Return
            End If
            If canvas.Viewport.Zoom < 0.5F Then
                Return
            End If
            ' The tag sits at the top centre: Left 100, Right 200, Top 50 gives (150, 50).
            Dim location As New PointF(0.5F * (bounds.Left + bounds.Right), bounds.Top)
            GH_GraphicsUtil.RenderBalloonTag(g, "", location, canvas.Viewport.VisibleRegion)
        End Sub

    End Module

End Namespace
