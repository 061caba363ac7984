Imports System.IO
Imports System.Reflection
Imports Rhino
Imports Rhino.PlugIns
Imports Rhino.UI
Imports DevComponents.DotNetBar
Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest
    ''' <summary>
    ''' Provides a starting point for a Rhino plug-in.
    ''' 
    ''' A single static instance of this class is created when the plug-in is loaded. 
    ''' You can override on the Rhino.PlugIns.PlugIn class to perform initialization, plug-in information,
    ''' and option pages.
    ''' </summary>
    Public Class RhinoNestPlugIn
        Inherits PlugIn
        ''' <summary>
        ''' Rhino loads the plug-in only when one of its commands or features is first needed, not
        ''' at application startup.
        ''' </summary>
        Public Overrides ReadOnly Property LoadTime() As Rhino.PlugIns.PlugInLoadTime
            Get
                Return PlugInLoadTime.WhenNeeded
            End Get
        End Property


        ''' <summary>
        ''' These attributes stop the JIT from inlining or optimizing this method, so it runs as a
        ''' separate, unoptimized frame.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
        Protected Overrides Function OnLoad(ByRef errorMessage As String) As LoadReturnCode
            ' Every failure in the steps below is caught and shown in a message box, and load
            ' still reports Success, so an error here never stops Rhino from loading the plug-in.
            Try
                Dim settings As RMA.Rhino.MRhinoAppSettings = RMA.Rhino.RhUtil.RhinoApp().AppSettings()
                Dim appearanceSetting As RMA.Rhino.IRhinoAppAppearanceSettings = settings.AppearanceSettings()
                ' The numeric language identifier from Rhino's appearance settings is stored for
                ' the helpers that produce localized strings later in this method.
                CurveGeometryHelpers.CommandCode = CInt(appearanceSetting.m_language_identifier)
                PathSettings.BasePath = StringResources2.GetString(8130)
                CurveGeometryHelpers.InstallPath = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(28876))
                ' When no install path has been saved, the temp folder is used. It gets a trailing
                ' resource string if it lacks one, and is written back to settings so later loads
                ' read it instead of recomputing it.
                If (String.IsNullOrEmpty(CurveGeometryHelpers.InstallPath)) Then
                    CurveGeometryHelpers.InstallPath = Path.GetTempPath()
                    If (Not CurveGeometryHelpers.InstallPath.EndsWith(StringResources2.GetString(776))) Then
                        CurveGeometryHelpers.InstallPath += StringResources2.GetString(776)
                    End If
                    CurveGeometryHelpers.WriteSetting(StringResources2.GetString(28876), CurveGeometryHelpers.InstallPath)
                End If
                ' If the folder is missing, the method tries to create it. If it still does not
                ' exist afterwards, it falls back to the temp path, but that fallback is not saved
                ' to settings.
                If (Not Directory.Exists(CurveGeometryHelpers.InstallPath)) Then
                    Dim dirInfo As DirectoryInfo = Directory.CreateDirectory(CurveGeometryHelpers.InstallPath)
                    If (Not Directory.Exists(CurveGeometryHelpers.InstallPath)) Then
                        CurveGeometryHelpers.InstallPath = Path.GetTempPath()
                    End If
                End If
                ' Debug mode is on only when the stored setting equals the same resource string
                ' that iGetLicense uses as its "check license" marker.
                If CurveGeometryHelpers.ReadSetting(StringResources2.GetString(51015)) = StringResources2.GetString(51030) Then
                    RMA.Rhino.RhUtil.RhinoApp().Print(StringResources2.GetString(51033))
                    CurveGeometryHelpers.DebugMode = True
                Else
                    CurveGeometryHelpers.DebugMode = False
                End If
                CurveGeometryHelpers.DisplayName = AppHost.ApplicationHost.Info.DirectoryPath.ToString
                ' The flag is taken from whether a registry key exists, not from the running
                ' process.
                CurveGeometryHelpers.Is64Bit = CurveGeometryHelpers.RegistryKeyExists()
                GlobalFunction.license = New RhinoNestTools.License()
                ' One of three startup messages is printed: a formatted message with the plug-in
                ' Version when the license is valid, a localized message when activation is
                ' needed, and otherwise two lines combining several resource strings.
                If GlobalFunction.license.IsValid() Then
                    RMA.Rhino.RhUtil.RhinoApp().Print(String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(49901)), Version) & StringResources2.GetString(601))
                ElseIf GlobalFunction.license.IsNeededToBeActivate() Then
                    Dim m As String = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(47100)) & StringResources2.GetString(601)
                    RMA.Rhino.RhUtil.RhinoApp().Print(m)
                Else
                    RMA.Rhino.RhUtil.RhinoApp().Print(StringResources2.GetString(51084) & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(9064)) & StringResources2.GetString(601))
                    RMA.Rhino.RhUtil.RhinoApp().Print(String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(49844)) & StringResources2.GetString(601), StringResources2.GetString(72)))
                End If
                DevComponents.DotNetBar.StyleManager.Style = DevComponents.DotNetBar.eStyle.Office2010Silver
                CurveGeometryHelpers.CurrentVersion = Version
                ' CurrentVersion must be assigned before this call, which starts the update check.
                CurveGeometryHelpers.StartUpdateCheck()
                ' The Boolean result is not read here.
                Dim bl As Boolean = iGetLicense()
                Dim rz As Object = Assembly.GetExecutingAssembly.Location
                rz = Path.GetDirectoryName(rz)
                Dim appDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                Dim info2 As String = appDataPath & StringResources2.GetString(51105)
                If (Not Directory.Exists(info2)) Then
                    Directory.CreateDirectory(info2)
                End If
                ' The destination lives under a subfolder of the roaming ApplicationData folder,
                ' and the source sits in a subfolder next to the plug-in assembly.
                Dim destFn As Object = Path.Combine(info2, StringResources2.GetString(51164))
                Dim srcFn As Object = Path.Combine(rz, StringResources2.GetString(51191), StringResources2.GetString(51164))
                ' The toolbar file is copied and opened only on the first run. Once the
                ' destination exists, neither step happens again, so any edits to the installed
                ' copy are kept.
                If Not File.Exists(destFn) Then
                    If File.Exists(srcFn) Then
                        File.Copy(srcFn, destFn, True)
                        ' Looking the file up first keeps Rhino from opening the same toolbar file
                        ' twice.
                        Dim f As ToolbarFile = Rhino.RhinoApp.ToolbarFiles.FindByPath(destFn)
                        If f Is Nothing Then
                            f = Rhino.RhinoApp.ToolbarFiles.Open(destFn)
                        End If
                    End If
                End If
                Return LoadReturnCode.Success
            Catch ex As Exception
                Dim rc As MsgBoxResult = MsgBox(ex.ToString, MsgBoxStyle.Critical, StringResources2.GetString(51196))
                Return LoadReturnCode.Success
            End Try
        End Function
        ''' <summary>
        ''' The base class pages are added first, then this plug-in's own settings page.
        ''' </summary>
        Protected Overloads Overrides Sub OptionsDialogPages(ByVal pages As List(Of OptionsDialogPage))
            MyBase.OptionsDialogPages(pages)
            Dim oSettingsPanel1 = New PluginOptionsPage()
            pages.Add(oSettingsPanel1)
        End Sub
#Region "Licensor Event"

        ''' <summary>
        ''' This method is the validation callback that iGetLicense passes to GetLicense. It always
        ''' assigns a fresh LicenseData before returning. An empty key is rejected with a message.
        ''' </summary>
        Private Function HandleOnValidatingEvent(ByVal licenseKey As String, ByRef data As LicenseData) As ValidateResult
            data = New LicenseData()
            If (String.IsNullOrEmpty(licenseKey)) Then
                Return ValidateResult.ErrorShowMessage
            End If
            Dim s As String = licenseKey
            Dim ssStrings As Object
            ssStrings = s.Split(";"c)
            ' The split array is queried by member name through late binding, and the key is
            ' accepted only when that value equals 4. Otherwise validation fails with a message.
            If CallByName(ssStrings, StringResources2.GetString(51254), CallType.Get) <> 4 Then
                Return ValidateResult.ErrorShowMessage
            End If
            data.ProductLicense = licenseKey
            ' The serial number is the first 15 characters of the full key, taken by
            ' iGetSerialNumber.
            data.SerialNumber = iGetSerialNumber(licenseKey)
            data.LicenseTitle = StringResources2.GetString(51267)
            data.BuildType = LicenseBuildType.Release
            data.LicenseCount = 1
            data.DateToExpire = Nothing
            data.ProductIcon = CType(Resources3.RhinoNest, System.Drawing.Icon)
            ' The first three semicolon-separated fields are passed as year, month and day to the
            ' license object that OnLoad created, so OnLoad must run before this callback.
            Dim year As String = CStr(ssStrings(0))
            Dim month As String = CStr(ssStrings(1))
            Dim day As String = CStr(ssStrings(2))
            GlobalFunction.license.SetZooLicense(year, month, day)
            Return ValidateResult.Success
        End Function
        ''' <summary>
        ''' Null or empty input is returned unchanged.
        ''' </summary>
        Private Shared Function iGetSerialNumber(ByVal validLicense As String) As String
            If (String.IsNullOrEmpty(validLicense)) Then
                Return validLicense
            End If
            Dim s As New List(Of Char)(validLicense)
            ' VB array bounds are inclusive, so New Char(14) holds 15 characters (indices 0 to
            ' 14). For example, "ABCDEFGHIJKLMNOPQ" becomes "ABCDEFGHIJKLMNO".
            Dim id As Char() = New Char(14) {}
            Dim x As Integer = 0
            Do
                id(x) = s(x)
                x += 1
            Loop While x <= 14
            Return New String(id)
        End Function
#End Region

#Region "iGetLicense"
        Private Function iGetLicense() As Boolean
            ' The same value name is read from both the current-user and local-machine registry
            ' hives. A missing value becomes an empty string, so the comparisons below never see
            ' Nothing.
            Dim userRegKey As String = Register.LoadOnCU(StringResources2.GetString(51247))
            Dim machineRegKey As String = Register.LoadOnLM(StringResources2.GetString(51247))
            If (String.IsNullOrEmpty(userRegKey)) Then
                userRegKey = String.Empty
            End If
            If (String.IsNullOrEmpty(machineRegKey)) Then
                machineRegKey = String.Empty
            End If
            Dim bShouldCheckLicense As Boolean = False
            ' A license check runs when the user value equals the marker string. It also runs when
            ' the machine value equals the marker and the user value is not the second resource
            ' string. So the user value can turn off a check that the machine setting would
            ' otherwise require.
            If userRegKey = StringResources2.GetString(51030) Then
                bShouldCheckLicense = True
            End If
            If machineRegKey = StringResources2.GetString(51030) Then
                If userRegKey <> StringResources2.GetString(8098) Then
                    bShouldCheckLicense = True
                End If
            End If
            If bShouldCheckLicense Then
                ' GetLicense is given HandleOnValidatingEvent to validate any key that is entered.
                Dim eHandler As ValidateProductKeyDelegate = New ValidateProductKeyDelegate(AddressOf HandleOnValidatingEvent)
                Dim licensed As Boolean = GetLicense(LicenseBuildType.Release, eHandler)
            End If
            ' True is returned on every path, whether or not a license check ran.
            Return True
        End Function
#End Region
    End Class
End Namespace
