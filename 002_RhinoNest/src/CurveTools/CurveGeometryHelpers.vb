' Shared module state and helpers for the nesting plug-in. They cover localized string lookup
' keyed by the numeric locale in CommandCode, HKLM registry probes, an off-screen capture of the
' selected objects in the active view, a background update check, and a locale-aware wrapper for
' running command scripts. CommandCode drives both GetLocalizedString and RunCommand; until it is
' assigned, its default 0 falls into their Case Else branches. StartUpdateCheck launches
' CheckForUpdate on UpdateThread, which reads CurrentVersion and ShowMessages and may open a modal
' dialog from that thread. CaptureViewport changes object visibility, selection and the viewport,
' and puts visibility and the view back before handing over the bitmap.
Imports RMA.Rhino
Imports System.Runtime.InteropServices
Imports RMA.OpenNURBS
Imports System.IO
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Windows.Forms


Namespace CurveTools
Partial Module CurveGeometryHelpers

    Public IsBusy As Boolean = False
    ''' <summary>
    ''' Windows locale ID, such as 1034 or 1031, that selects the branch taken in GetLocalizedString
    ''' and RunCommand.
    ''' </summary>
    Public CommandCode As Integer ' Language
    ''' <summary>
    ''' Compared with the downloaded version in CheckForUpdate after the same substring is stripped
    ''' and the rest is converted by CInt, so it has to reduce to digits or the check ends silently.
    ''' </summary>
    Public CurrentVersion As String
    Public DisplayName As String
    ''' <summary>
    ''' When set, missing translations are reported: printed to the command line for the listed
    ''' locales, or passed to WriteLog for the default branch.
    ''' </summary>
    Public DebugMode As Boolean ' History Debug
    ''' <summary>
    ''' Chooses which of two registry subkey paths TryGetRegistryValue opens.
    ''' </summary>
    Public Is64Bit As Boolean
    Public RetryCount As Integer
    Public InstallPath As String
    Public UpdateThread As System.Threading.Thread 'Thread Check Update
    ''' <summary>
    ''' Gates the "no update" message that CheckForUpdate prints.
    ''' </summary>
    Public ShowMessages As Boolean


    Public Tolerance As Double = 0
    Public Conduit As New RhinoNest.NestingConduit   ' Create new display conduit for nesting items
    Public Parts As New List(Of NestItem)


    Public IsInitialized As Boolean = False
    Public Precision As Integer = 6
    Public Counter As Integer = 0
    Public IsRunning As Boolean = False
    Public CreatedObjects As New List(Of MRhinoObjRef)


#Region "Language Function"
    ''' <summary>
    ''' Resolves key by the locale in CommandCode. Each listed locale first checks one special key,
    ''' then reads its own resource set and falls back to LocalizedStrings. Any other value uses
    ''' LocalizedStrings directly.
    ''' </summary>
    Public Function GetLocalizedString(ByVal key As String) As String
        Dim defaultFormat As String
        Dim languageFormat As String = Nothing
        defaultFormat = Nothing
        Select Case CommandCode
            Case 1034 'Spanish
                ' The special key returns a resource string passed through Format with
                ' languageFormat, which is never assigned and stays Nothing.
                If key = StringResources2.GetString(41117) Then
                    Return Format(ResourceStrings.ResourceManager.GetString(StringResources2.GetString(41150)), languageFormat)
                End If
                Dim spanishText As String = ResourceStrings.ResourceManager.GetString(key)
                ' VB's = treats a Nothing string as equal to "", so a key absent from this
                ' locale's resources also reaches the fallback.
                If spanishText = "" Then
                    If DebugMode And spanishText = "" Then
                        RMA.Rhino.RhUtil.RhinoApp().Print(key & StringResources2.GetString(41163) & CommandCode.ToString() & StringResources2.GetString(601))
                    End If
                    ' The fallback can still yield Nothing if LocalizedStrings lacks the key too;
                    ' only the Case Else branch turns Nothing into "".
                    spanishText = LocalizedStrings.ResourceManager.GetString(key)
                End If
                Return spanishText
            ' Uses the same resource set as 1034.
            Case 3082 'Spanish
                If key = StringResources2.GetString(41117) Then
                    Return Format(ResourceStrings.ResourceManager.GetString(StringResources2.GetString(41150)), languageFormat)
                End If
                Dim spanishModernText As String = ResourceStrings.ResourceManager.GetString(key)
                If spanishModernText = "" Then
                    If DebugMode And spanishModernText = "" Then
                        RMA.Rhino.RhUtil.RhinoApp().Print(key & StringResources2.GetString(41163) & CommandCode.ToString() & StringResources2.GetString(601))
                    End If
                    spanishModernText = LocalizedStrings.ResourceManager.GetString(key)
                End If
                Return spanishModernText
            Case 1040 'Italian
                If key = StringResources2.GetString(41117) Then
                    Return Format(ResourceStrings.ResourceManager.GetString(StringResources2.GetString(41150)), languageFormat)
                End If
                Dim italianText As String = LocalizedStrings2.ResourceManager.GetString(key)
                If italianText = "" Then
                    If DebugMode And italianText = "" Then
                        RMA.Rhino.RhUtil.RhinoApp().Print(key & StringResources2.GetString(41163) & CommandCode.ToString() & StringResources2.GetString(601))
                    End If
                    italianText = LocalizedStrings.ResourceManager.GetString(key)
                End If
                Return italianText
            Case 1031 'German
                If key = StringResources2.GetString(41117) Then
                    Return Format(ResourceStrings.ResourceManager.GetString(StringResources2.GetString(41150)), languageFormat)
                End If
                Dim germanText As String = Strings2.ResourceManager.GetString(key)
                If germanText = "" Then
                    If DebugMode And germanText = "" Then
                        RMA.Rhino.RhUtil.RhinoApp().Print(key & StringResources2.GetString(41163) & CommandCode.ToString() & StringResources2.GetString(601))
                    End If
                    germanText = LocalizedStrings.ResourceManager.GetString(key)
                End If
                Return germanText
            Case 1036 'French
                If key = StringResources2.GetString(41117) Then
                    ' French and, below, Czech read the special key's resource from their own sets
                    ' rather than ResourceStrings, matching their main lookup.
                    Return Format(StringResources.ResourceManager.GetString(StringResources2.GetString(41150)), languageFormat)
                End If
                Dim frenchText As String = StringResources.ResourceManager.GetString(key)
                If frenchText = "" Then
                    If DebugMode And frenchText = "" Then
                        RMA.Rhino.RhUtil.RhinoApp().Print(key & StringResources2.GetString(41163) & CommandCode.ToString() & StringResources2.GetString(601))
                    End If
                    frenchText = LocalizedStrings.ResourceManager.GetString(key)
                End If
                Return frenchText
            Case 1029 'Czech
                If key = StringResources2.GetString(41117) Then
                    Return Format(Resources2.ResourceManager.GetString(StringResources2.GetString(41150)), languageFormat)
                End If
                Dim czechText As String = Resources2.ResourceManager.GetString(key)
                If czechText = "" Then
                    If DebugMode And czechText = "" Then
                        RMA.Rhino.RhUtil.RhinoApp().Print(key & StringResources2.GetString(41163) & CommandCode.ToString() & StringResources2.GetString(601))
                    End If
                    czechText = LocalizedStrings.ResourceManager.GetString(key)
                End If
                Return czechText
            Case Else
                If key = StringResources2.GetString(41117) Then
                    Return Format(ResourceStrings.ResourceManager.GetString(StringResources2.GetString(41150)), defaultFormat)
                End If
                ' A second special key yields the same formatted resource as above, with the
                ' string at index 8832 removed by Replace.
                If key = StringResources2.GetString(41200) Then
                    Dim formatted As String = Format(ResourceStrings.ResourceManager.GetString(StringResources2.GetString(41150)), defaultFormat)
                    formatted = formatted.Replace(StringResources2.GetString(8832), "")
                    Return formatted
                End If
                Dim defaultText As String = LocalizedStrings.ResourceManager.GetString(key)
                If DebugMode And defaultText = "" Then
                    ' Unlike the listed locales, which print to the command line, a missing
                    ' default string goes to WriteLog, which also writes to a file and shows a
                    ' message box.
                    WriteLog(CommandCode, key)
                End If
                ' Guarantees a non-Nothing result for this branch alone.
                If defaultText Is Nothing Then
                    defaultText = ""
                End If
                Return defaultText
        End Select
    End Function
    ''' <summary>
    ''' Reads key straight from LocalizedStrings, skipping the locale choice and the special keys.
    ''' An absent key gives whatever the resource manager returns, which is Nothing.
    ''' </summary>
    Public Function LookupResource(ByVal key As String) As String
        Return LocalizedStrings.ResourceManager.GetString(key)
    End Function
    ''' <summary>
    ''' Appends the locale, a separator and the key as one line to the file named at index 41239,
    ''' opened in append mode, then shows the same text in a modal message box. It does nothing
    ''' unless DebugMode is set.
    ''' </summary>
    Public Sub WriteLog(ByVal languageCode As Integer, ByVal key As String)
        If DebugMode Then
            Dim writer As New IO.StreamWriter(StringResources2.GetString(41239), True)
            Dim message As String = languageCode.ToString & StringResources2.GetString(9138) & key
            writer.WriteLine(message)
            writer.Close()
            Dim result As MsgBoxResult
            result = MsgBox(message)
        End If
    End Sub
#End Region



    ''' <summary>
    ''' True when the set bits of either argument are a subset of the other's. Example: value 4,
    ''' flags 6 gives 4 And 6 = 4, which equals value, so True; value 3, flags 6 gives 2, which
    ''' equals neither, so False. A zero in either argument always gives True.
    ''' </summary>
    Public Function HasFlags(ByVal value As Integer, ByVal flags As Integer) As Boolean
        If (value And flags) = value Or (value And flags) = flags Then
            Return True
        End If
        Return False
    End Function


#Region "Load Nest Marking"
    ''' <summary>
    ''' Reads one named value under HKLM, opened read-only, from a subkey chosen by Is64Bit. result
    ''' is written only when both key and value exist; on False it keeps what the caller passed in.
    ''' Any value type succeeds because it is turned to text with ToString.
    ''' </summary>
    Public Function TryGetRegistryValue(ByRef result As String) As Boolean
        Dim keyPath As String
        If Is64Bit Then
            keyPath = StringResources2.GetString(41294)
        Else
            keyPath = StringResources2.GetString(41387)
        End If
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath, False)
        If key Is Nothing Then
            Return False
        End If
        Dim registryValue As String = Nothing
        Dim rawValue As Object = key.GetValue(StringResources2.GetString(41454))
        If rawValue IsNot Nothing Then
            registryValue = rawValue.ToString()
        End If
        If registryValue IsNot Nothing Then
            result = registryValue
            key.Close()
            Return True
        Else
            key.Close()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Probes a fixed HKLM subkey with read access and closes it at once. It returns False when
    ''' OpenSubKey gives Nothing.
    ''' </summary>
    Public Function RegistryKeyExists() As Boolean
        Dim keyPath As String = StringResources2.GetString(41477)
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath, False)

        If key IsNot Nothing Then
            key.Close()
            Return True
        End If

        Return False
    End Function

#End Region


    ''' <summary>
    ''' Renders the currently selected objects, zoomed to fit, into a new width-by-height bitmap
    ''' returned through result.
    ''' </summary>
    Public Sub CaptureViewport(ByVal width As Integer, ByVal height As Integer, ByRef result As Drawing.Bitmap)
        Dim hiddenObjects As New List(Of MRhinoObject)
        ' Hide all non-selected objects.
        Dim lightIterator As New MRhinoObjectIterator(IRhinoObjectIterator.object_state.normal_objects Or IRhinoObjectIterator.object_state.locked_objects Or IRhinoObjectIterator.object_state.hidden_objects, _
                                                      IRhinoObjectIterator.object_category.active_and_reference_objects)
        ' Lights are included in this first pass so that hidden lights are recorded and hidden
        ' again at the end.
        lightIterator.IncludeLights()

        Dim unselectedCount As Integer = 0
        For Each obj As MRhinoObject In lightIterator
            ' Records objects already hidden before the capture. The restore step shows every
            ' object, and this list is what puts their hidden state back.
            If obj.Attributes().Mode() = IOn.object_mode.hidden_object Then
                hiddenObjects.Add(obj)
            End If
        Next
        Dim objectIterator As New MRhinoObjectIterator(IRhinoObjectIterator.object_state.normal_objects Or IRhinoObjectIterator.object_state.locked_objects Or IRhinoObjectIterator.object_state.hidden_objects, _
                                                       IRhinoObjectIterator.object_category.active_and_reference_objects)
        Dim shownObjects As New List(Of MRhinoObject)
        For Each obj As MRhinoObject In objectIterator
            If obj.IsSelected = 0 Then
                RMA.Rhino.RhUtil.RhinoApp().ActiveDoc.HideObject(New MRhinoObjRef(obj))
            End If
        Next

        ' Get display information from the active view
        Dim view As MRhinoView = RMA.Rhino.RhUtil.RhinoApp.ActiveView()
        ' The viewport is copied before the zoom so SetVP can return the view to how it was.
        Dim savedViewport As New OnViewport(view.ActiveViewport.VP)  ' get active view viewport information/properties

        ' Zoom extents to the currently selected objects
        Dim zoomed As Boolean = RMA.Rhino.RhUtil.RhinoDollyExtentsSelected(view, True)
        ' Selection is cleared only after the zoom, because RhinoDollyExtentsSelected frames the
        ' selected set. The count returned is not used further.
        unselectedCount = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc.UnselectAll()
        Dim capture As New Bitmap(width, height)
        Dim graphicsContext As Graphics = Graphics.FromImage(capture)
        Dim rhinoApplication As MRhinoApp = RMA.Rhino.RhUtil.RhinoApp

        Dim pipeline As MRhinoDisplayPipeline = RMA.Rhino.RhUtil.RhinoApp.ActiveView().DisplayPipeline()
        ' The active view's pipeline draws into the bitmap's Graphics at the requested size, using
        ' a copy of its own display attributes. The Graphics is disposed right after so the bitmap
        ' is free to hand out.
        Dim drawn As Boolean = pipeline.DrawToDC(graphicsContext, width, height, New MDisplayPipelineAttributes(pipeline.DisplayAttrs()))
        graphicsContext.Dispose()

        ' Restore display of non-selected objects.
        For Each obj As MRhinoObject In objectIterator
            ' UnselectAll ran above, so this test passes for each object the iterator yields.
            ' Every one is shown, including objects hidden before the capture.
            If obj.IsSelected = 0 Then
                Dim rc As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc.ShowObject(New MRhinoObjRef(obj))
                shownObjects.Add(obj)
            End If
        Next

        ' Re-hides the objects recorded at the start, undoing the blanket show above.
        For Each hiddenObject As MRhinoObject In hiddenObjects
            Dim rc As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc.HideObject(New MRhinoObjRef(hiddenObject))
        Next

        ' Restore original view
        Dim restored As Boolean = view.ActiveViewport.SetVP(savedViewport, True)

        ' The caller receives the bitmap and owns its disposal.
        result = capture
    End Sub


    ''' <summary>
    ''' Skips the check when ReadSetting returns the string at index 27943. Otherwise it runs
    ''' CheckForUpdate on a new thread, held in UpdateThread, so the caller is not blocked by the
    ''' download. Exceptions from either step are swallowed.
    ''' </summary>
    Public Sub StartUpdateCheck()
        Try
            If ReadSetting(StringResources2.GetString(40785)) = StringResources2.GetString(27943) Then
                Exit Sub
            End If
            UpdateThread = New System.Threading.Thread(New Threading.ThreadStart(AddressOf CheckForUpdate))
            UpdateThread.Start()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Runs on the background thread. Any exception, such as a failed download or a version CInt
    ''' cannot convert, is caught at the end, and the check ends without a message.
    ''' </summary>
    Private Sub CheckForUpdate()
        Try
            Dim updateUrl As String = StringResources2.GetString(41536)
            ' When ShowMessages is on, the same message at index 41653 is printed for a missing
            ' URL, for an empty part in the reply and for a version that is not newer.
            If updateUrl Is Nothing Then
                If ShowMessages = True Then

                    RMA.Rhino.RhUtil.RhinoApp.Print(GetLocalizedString(StringResources2.GetString(41653)) & StringResources2.GetString(601))
                End If
                Exit Sub
            Else
                Dim proxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
                proxy.GetProxy(New Uri(updateUrl))
                Dim Client As New Net.WebClient
                ' The default proxy is attached to the client only when it carries credentials;
                ' otherwise the client keeps its own proxy setting.
                If Not proxy.Credentials Is Nothing Then
                    Client.Proxy = proxy
                End If
                Dim reString As String = Client.DownloadString(updateUrl)
                Client.Proxy = proxy
                If String.IsNullOrEmpty(reString) Then
                    Exit Sub
                End If

                Dim lVersion As String
                Dim link As String
                lVersion = Nothing
                link = Nothing
                ' The reply must split on semicolons into exactly two parts, version then download
                ' link. Any other count exits without a message.
                Dim splitted As String() = reString.Split(New Char() {";"c})
                If splitted.Length <> 2 Then
                    Exit Sub
                Else
                    lVersion = splitted(0)
                    link = splitted(1)
                    Dim canUpdate As Boolean = False
                    If String.IsNullOrEmpty(lVersion) Or String.IsNullOrEmpty(link) Then
                        If ShowMessages = True Then

                            RMA.Rhino.RhUtil.RhinoApp.Print(GetLocalizedString(StringResources2.GetString(41653)) & StringResources2.GetString(601))
                        End If
                        Exit Sub
                    End If
                    Dim lCurrent As String = CurrentVersion

                    ' The same substring is removed from both versions so that each reduces to
                    ' plain digits for CInt. Example: if they reduce to 105 and 104, then 105 >
                    ' 104 and the dialog opens; equal or lower values end the check.
                    lVersion = lVersion.Replace(StringResources2.GetString(9818), "")
                    lCurrent = lCurrent.Replace(StringResources2.GetString(9818), "")

                    Dim versionOline As Integer = CInt(lVersion)
                    Dim versionCurrent As Integer = CInt(lCurrent)
                    If versionOline > versionCurrent Then
                        canUpdate = True
                    End If
                    If Not canUpdate Then
                        If ShowMessages = True Then

                            RMA.Rhino.RhUtil.RhinoApp.Print(GetLocalizedString(StringResources2.GetString(41653)) & StringResources2.GetString(601))
                        End If
                        Exit Sub
                    End If
                    ' The dialog receives the unstripped remote version and the link, and is shown
                    ' modally from this background thread.
                    Dim updateDlg As New RhinoNest.UpdateDlg()
                    updateDlg.newVersion = splitted(0)
                    updateDlg.linkDownload = link
                    Dim rc As DialogResult = updateDlg.ShowDialog()

                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Wraps command in a locale-specific prefix and a shared suffix, then passes the result to
    ''' RunScript with 0 as its second argument. Both Spanish codes share one prefix. Any locale not
    ''' listed, including 0, uses the Case Else prefix.
    ''' </summary>
    Public Sub RunCommand(ByVal command As String)
        Dim script As String
        Select Case CommandCode
            Case 1034 'Spanish
                script = StringResources2.GetString(41742) & command & StringResources2.GetString(41849)
            Case 3082 'Spanish
                script = StringResources2.GetString(41742) & command & StringResources2.GetString(41849)
            Case 1041 'Japanese
                script = StringResources2.GetString(41860) & command & StringResources2.GetString(41849)
            Case 1031 'German
                script = StringResources2.GetString(41967) & command & StringResources2.GetString(41849)
            Case 1040 'Italian
                script = StringResources2.GetString(42074) & command & StringResources2.GetString(41849)
            Case 1036 'French
                script = StringResources2.GetString(42181) & command & StringResources2.GetString(41849)
            Case 1042 'Korean
                script = StringResources2.GetString(42288) & command & StringResources2.GetString(41849)
            Case 1029 'Czech
                script = StringResources2.GetString(42395) & command & StringResources2.GetString(41849)
            Case 2052 'Chinese (Simplified)
                script = StringResources2.GetString(42502) & command & StringResources2.GetString(41849)
            Case 1028 'Chinese (Traditional)
                script = StringResources2.GetString(42609) & command & StringResources2.GetString(41849)
            Case Else
                script = StringResources2.GetString(42716) & command & StringResources2.GetString(41849)
        End Select
        RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
    End Sub

End Module
End Namespace
