Namespace CurveTools
''' <summary>
''' Read-only lookup table of the plug-in's interface texts. Every property resolves one key through
''' the shared ResourceManager, using the culture held in resourceCulture. No property caches its
''' result: each read is a new lookup, and text already placed on a form keeps the culture that was
''' active when it was read. Because of DebuggerNonUserCode, stepping with Just My Code enabled
''' passes over these members, and breakpoints inside them may not be hit unless Just My Code is
''' turned off.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class LocalizedStrings
    
    ''' <summary>
    ''' Built on the first read of ResourceManager and never cleared by this class. Being Shared,
    ''' one instance, with its loaded resource sets, serves every caller and thread.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    ''' <summary>
    ''' Nothing until Culture is set. While it is Nothing, GetString uses the CurrentUICulture of
    ''' whichever thread reads the property, so two threads can get different languages. In .NET
    ''' Framework 4.0, a new thread starts with the system default UI culture rather than its
    ''' creator's, so texts read from a worker thread can come out in another language. Once set,
    ''' this field overrides the thread culture for every property on every thread.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    ''' <summary>
    ''' The constructor is Friend, so code in this assembly can still create an instance. Every
    ''' member is Shared, though, so an instance reaches nothing that the class name does not
    ''' already reach. The attribute only silences a code-analysis rule and has no effect when the
    ''' program runs.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        ' Calls the Object constructor explicitly; an empty body would make the same call. No
        ' field is set here because both fields are Shared and start as Nothing without any help
        ' from an instance.
        MyBase.New
    End Sub
    
    '''<summary>
    '''Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' Creation is lazy and takes no lock. If two threads make the first read together,
            ' each may build its own ResourceManager, and the later assignment stays in the field.
            ' Both are built from the same base name and the same assembly, so lookups give the
            ' same results whichever one is kept.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name comes from StringResources2.GetString(49922). It must match the
                ' embedded resource name exactly, namespace included, without a culture suffix or
                ' the .resources extension. The constructor does not check it: a mismatch surfaces
                ' only on the first GetString call, as a MissingManifestResourceException thrown
                ' from every property. Passing this class's assembly makes satellite assemblies
                ' for other cultures resolve relative to it.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(49922), GetType(LocalizedStrings).Assembly)
                ' The manager is built into a local first and stored afterwards. If the
                ' constructor throws, the field stays Nothing and the next read of this property
                ' tries again instead of keeping a broken instance.
                resourceMan = temp
            End If
            ' After the first call this is the whole cost of the getter: one reference check and
            ' one field read. Every text property below goes through here, so each lookup uses
            ' whatever instance the field holds at that moment.
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''Overrides the current thread's CurrentUICulture property for all
    '''resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            ' Nothing here means "follow the reading thread's CurrentUICulture", not the invariant
            ' culture.
            Return resourceCulture
        End Get
        Set
            ' Takes effect on the next property read; strings already fetched are not refreshed.
            ' The setter is not synchronized, so a thread reading while another thread sets may
            ' get either culture. Setting Nothing returns to the reading thread's
            ' CurrentUICulture. A culture without its own satellite resources does not fail:
            ' lookups fall back through its parent cultures to the neutral resources.
            resourceCulture = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pattern for every property below: the number passed to StringResources2.GetString selects
    ''' the key, and that pairing is the only link between a property name and its text. Changing
    ''' the number, or copying a getter without changing it, silently returns another entry, and the
    ''' compiler cannot catch it. A key missing from every culture in the fallback chain makes
    ''' GetString return Nothing. A Nothing key makes GetString throw ArgumentNullException. A
    ''' non-string resource stored under the key makes it throw InvalidOperationException.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestAbout() As String
        Get
            ' In this expression the ResourceManager getter runs before the argument list. The
            ' very first text read therefore builds the manager, with its base name from key
            ' 49922, before key 305 is computed. Arguments are evaluated left to right, so
            ' resourceCulture is read after the key.
            Return ResourceManager.GetString(StringResources2.GetString(305), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The com-prefixed properties and their s-prefixed namesakes read different keys; here 25169
    ''' against 45816 for sCheckCurves. Editing one entry's text leaves the other unchanged, so the
    ''' two can show different wording for what looks like the same item.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestCheckCurves() As String
        Get
            ' ResourceManager matches names case-sensitively unless its IgnoreCase property is
            ' set, and this class never sets it. The name produced for key 25169 must therefore
            ' match the stored entry letter for letter, or the lookup finds nothing.
            Return ResourceManager.GetString(StringResources2.GetString(25169), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestCheckUpdates() As String
        Get
            ' Example with Culture left as Nothing and a reading thread whose CurrentUICulture is
            ' es-ES: the lookup for key 40736 tries es-ES, then es, then the neutral resources,
            ' and returns the first entry found along that chain.
            Return ResourceManager.GetString(StringResources2.GetString(40736), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestConnect() As String
        Get
            ' Each read repeats the whole chain: StringResources2.GetString, the manager check and
            ' the resource lookup. A caller that reads this inside a loop, with no culture change
            ' expected, can keep the result in a local variable.
            Return ResourceManager.GetString(StringResources2.GetString(25716), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestDynamicTabs() As String
        Get
            ' A resource stored as an empty string comes back as "", not Nothing. Callers can
            ' therefore tell an entry written empty from a key that is missing in every culture.
            Return ResourceManager.GetString(StringResources2.GetString(25983), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26229, while sExtractbasecurveofpolysurfaces reads 46446. Translating one of the
    ''' two leaves the other in the neutral language until it is translated as well.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestExtractBaseCurve() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26229), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestGroupContained() As String
        Get
            ' If key 26512 is missing everywhere, the result is Nothing. Assigning Nothing to a
            ' Windows Forms Control.Text gives an empty caption rather than an exception, so the
            ' missing entry shows as a blank and not as an error.
            Return ResourceManager.GetString(StringResources2.GetString(26512), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 417. sHelp (8593), sHelp1 (46725) and sHelpTopics (46738) are three further
    ''' independent entries with related names, and each can differ from this one.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestHelp() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(417), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 527, while sExporttoHPGL reads 46419. Editing the wording of one does not touch
    ''' the other.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestHPGLExport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(527), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14388, while sImportmultiplefilesbyfiles reads 46817. The two are stored and
    ''' translated separately.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestImportByFile() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14388), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14793, while sImportmultiplefilesbyfolder reads 46872. As with the by-file pair
    ''' above, the two entries are independent.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestImportByFolder() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14793), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 11594. The license texts further down, such as sLicenseType (8269) and
    ''' sLicenseExpires (9145), are separate entries and do not change when this one does.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestLicense() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(11594), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 11710. sList (14192) and sListObjects (47224) read other keys, so the three list
    ''' texts can drift apart.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestList() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(11710), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestListByBlockName() As String
        Get
            ' Example with Culture set to de-AT: key 26683 is looked for in de-AT, then in de,
            ' then in the neutral resources. A missing de-AT satellite is not an error; the search
            ' simply moves on.
            Return ResourceManager.GetString(StringResources2.GetString(26683), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27247, while sListObjectbyLayer reads 47187. Similar names, separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestListByLayer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27247), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27080, while sListByObjName reads 47158. Neither entry follows the other when
    ''' edited.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestListByName() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27080), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestNestingByScript() As String
        Get
            ' ResourceManager keeps the resource set of each culture once loaded. The first read
            ' in a new culture loads that culture's satellite data, and later reads in the same
            ' culture, through any property, reuse it.
            Return ResourceManager.GetString(StringResources2.GetString(45121), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27398. sOffset (47762), sExternalOffset (27551) and sInternalOffset (27607) are
    ''' three more entries, each with its own text.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestOffset() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27398), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestOrganizeInLayers() As String
        Get
            ' Several threads may read this at the same time through the shared manager. What can
            ' make two such reads return different text is each thread's own UI culture, or a
            ' Culture change made in between.
            Return ResourceManager.GetString(StringResources2.GetString(27832), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestRaster2Vector() As String
        Get
            ' If Culture is set to CultureInfo.InvariantCulture, key 33644 is looked up in the
            ' neutral resources alone, and no satellite assembly is consulted.
            Return ResourceManager.GetString(StringResources2.GetString(33644), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestReducePolyline() As String
        Get
            ' Example with Culture set to fr-FR: the manager looks for fr-FR and then fr satellite
            ' assemblies, in subfolders of those names beside this assembly. Only after both are
            ' checked does it use the neutral text for key 28095.
            Return ResourceManager.GetString(StringResources2.GetString(28095), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49957, while comRhinoNestReducePolyline reads 28095. These are separate entries
    ''' that may hold different text, so one cannot replace the other.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestReducePolyline1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49957), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestRemapObj() As String
        Get
            ' Reads key 35341. sRemapObjects (38196) and sRemapParameters (35529) are independent
            ' entries, so this text can differ from both.
            Return ResourceManager.GetString(StringResources2.GetString(35341), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestSelectbySheet() As String
        Get
            ' Strings are immutable. A caller that trims or changes the returned text works on a
            ' new string, and later reads still return the stored entry.
            Return ResourceManager.GetString(StringResources2.GetString(35844), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestSetWorkingDirectory() As String
        Get
            ' If key 28813 is absent from every culture, this returns Nothing. Visual Basic's &
            ' operator treats Nothing as an empty string, whereas String.Format given Nothing as
            ' its format throws ArgumentNullException.
            Return ResourceManager.GetString(StringResources2.GetString(28813), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestSheetManager() As String
        Get
            ' Example with a reading thread on pt-BR and Culture left as Nothing: key 24985 is
            ' tried in pt-BR, then pt, then the neutral resources. Another thread on en-US reading
            ' at the same time may get the neutral text instead.
            Return ResourceManager.GetString(StringResources2.GetString(24985), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestSlice3D() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(36437), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 38587. ExportSVGFileFormat (38694) and sSelect_objects_to_export (38630) are
    ''' separate entries used by separate getters.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestSVGExport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38587), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45219. sCreateTabs (46006), sDynamicTabs (46213) and sKeepTabs (40417) are further
    ''' independent tab-related entries.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestTabs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45219), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestTabsByCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(39791), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property comRhinoNestUnifyGroups() As String
        Get
            ' This lookup matches names case-sensitively. An entry stored under a name that
            ' differs from the one built for 28986 only in letter case is not found, and the
            ' result is Nothing.
            Return ResourceManager.GetString(StringResources2.GetString(28986), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Friend scope limits this to code in the same assembly. Other assemblies cannot read it, even
    ''' though they may read the embedded resources through a ResourceManager of their own.
    ''' </summary>
    Friend Shared ReadOnly Property comRhinoNestWizard() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24047), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 29821. sEvaluationLicenseDaysLeft (9085) and
    ''' Your_evaluation_license_is_valid___0__days_remaining (29716) are separate entries, so each
    ''' must be translated on its own.
    ''' </summary>
    Friend Shared ReadOnly Property Evaluation_version() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(29821), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' If the result is assigned to a file dialog's Filter, the text must keep description|pattern
    ''' pairs joined by vertical bars. A translation with an odd number of bars makes that
    ''' assignment throw ArgumentException.
    ''' </summary>
    Friend Shared ReadOnly Property ExportSVGFileFormat() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38694), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The property name spells out a whole sentence, but the returned wording is whatever the
    ''' resources hold for key 30316. Editing the resource text does not rename the property, so the
    ''' name does not guarantee the wording.
    ''' </summary>
    Friend Shared ReadOnly Property LicenseInfoControl_AddLicenseInfoToUI_Your_Product_Key_is_invalid__Please_contact_to_support_ellevel_com_to_extend_it_() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(30316), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The leading 0 is part of the identifier only. The getter substitutes nothing, so any
    ''' composite-format item in the stored text reaches the caller as written. s0ActivationSystem
    ''' reads a different key (8174).
    ''' </summary>
    Friend Shared ReadOnly Property s0Activation() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8149), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property s0ActivationSystem() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8174), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 15002, while sImportedFilesAndFormatNotSupported reads 14645. Visual Basic ignores
    ''' case in identifiers but not digits, so the two names stay distinct, and so do their texts.
    ''' </summary>
    Friend Shared ReadOnly Property s0importedfilesand1formatnotsupported() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(15002), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9571. The license-type messages further down, such as sCommericalLicenseActive
    ''' (9229) and sEducationalLicenseActive (9278), read their own keys and are not built from this
    ''' one.
    ''' </summary>
    Friend Shared ReadOnly Property s0LicenseIsActivated() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9571), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property s0LicenseIsNotActivated() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9612), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property s0polylinesoptimized() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(28222), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Separate entry from s0polylinesoptimized (50012 against 28222); the two are not
    ''' interchangeable.
    ''' </summary>
    Friend Shared ReadOnly Property s0polylinesoptimized1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(50012), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45252, while the com-prefixed about entry reads 305. Updating one does not update
    ''' the other.
    ''' </summary>
    Friend Shared ReadOnly Property sAboutRhinoNest() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45252), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8574, while sActivateLicense reads 45283. A button caption and a longer label can
    ''' therefore be translated differently.
    ''' </summary>
    Friend Shared ReadOnly Property sActivate() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8574), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sActivateLicense() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45283), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8385. The prompt read by sPleasetypetheActivationcode (9868) is a separate entry.
    ''' </summary>
    Friend Shared ReadOnly Property sActivationCode() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8385), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8294. sOnlineActivation (8329) and sManualActivation (995) are independent
    ''' entries, so choice labels and this heading are translated one by one.
    ''' </summary>
    Friend Shared ReadOnly Property sActivationMethod() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8294), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45316. sParameters (17214), sDefineparameters (22000) and sListparameters (14064)
    ''' are further separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sAdvancedParameters() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45316), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Assigning this text to a file dialog's Filter needs an exact description|pattern layout. A
    ''' translation that adds or removes a vertical bar breaks that assignment, while the lookup
    ''' itself still succeeds.
    ''' </summary>
    Friend Shared ReadOnly Property sAllFilesFilter() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14437), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sAnglePlacementatthecornerofsheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45355), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45422, while sAngleTolerance reads 22759. The two labels are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sAngleSensitivity() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45422), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sAngleTolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22759), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17333, while sApplyAll reads 14203. A translation of one leaves the other in the
    ''' neutral text until it gets its own.
    ''' </summary>
    Friend Shared ReadOnly Property sApply() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17333), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sApplyAll() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14203), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sAreadospunts() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21836), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45457. Like every getter here, it returns Nothing rather than throwing when the
    ''' key is absent from every culture.
    ''' </summary>
    Friend Shared ReadOnly Property sArrangement() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45457), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23446. sNesting (47409) and sExecutenesting (22035) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sAutomaticNesting() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23446), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sAutoZoom() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38258), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 13931. sNext (13942) and sCancel (13953) read their own keys, so translating one
    ''' caption leaves the others in the neutral language until they are translated too.
    ''' </summary>
    Friend Shared ReadOnly Property sBack() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13931), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21046, while sUnabletocreateblockdefinition0 reads 21107. The 0 in both names is
    ''' part of the identifier; neither getter formats its text.
    ''' </summary>
    Friend Shared ReadOnly Property sBlockdefinition0alreadyexists() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21046), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45482, while sRectangularHull reads 48341. The two labels do not share text.
    ''' </summary>
    Friend Shared ReadOnly Property sBoundingBox() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45482), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21274, while sCalculatingsheet reads 45507. Two progress texts are kept in
    ''' separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sCalculatingpageStillobjectstonest() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21274), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCalculatingsheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45507), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 13953. Under a culture with no entry for this key, the neutral text is returned,
    ''' so one dialog can mix languages.
    ''' </summary>
    Friend Shared ReadOnly Property sCancel() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13953), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45542. sCriterion (46029), sNestingCriterion (22617) and sObjectCriterion (17300)
    ''' are further entries with related names.
    ''' </summary>
    Friend Shared ReadOnly Property sCenterCriterion() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45542), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The long name spells out wording, but the returned text is whatever key 45575 holds.
    ''' sCenterPlacementatthecenterrectangularregionofsheet reads 45713 instead.
    ''' </summary>
    Friend Shared ReadOnly Property sCenterellipsePlacementatthecenterelipticalregionofsheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45575), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45688. sLines (47145) and sRecognizeLines (48310) are separate entries despite the
    ''' shared stem.
    ''' </summary>
    Friend Shared ReadOnly Property sCenterlines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45688), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' sCenterMinMaxXY and the three getters after it share a stem and differ only in their keys:
    ''' 23161, 23132, 23070 and 23101. Swapping 23070 and 23101, for example, would swap the texts
    ''' of sCenterMinXmesY and sCenterMinXperY with no warning.
    ''' </summary>
    Friend Shared ReadOnly Property sCenterMinMaxXY() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23161), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23132. The 2 characters in the name belong to the identifier; nothing is computed
    ''' from them.
    ''' </summary>
    Friend Shared ReadOnly Property sCenterMinX2Y2() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23132), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCenterMinXmesY() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23070), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCenterMinXperY() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23101), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45713. The placement texts for the sheet corner (45355) and the elliptical centre
    ''' (45575) are other entries.
    ''' </summary>
    Friend Shared ReadOnly Property sCenterPlacementatthecenterrectangularregionofsheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45713), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27495. The corner-related getters sNoCorner (27435), sSharp (27454), sRound
    ''' (27467), sSmooth (27480) and sCornerStyle (27638) each read a key of their own.
    ''' </summary>
    Friend Shared ReadOnly Property sChamfer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27495), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCheckCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45816), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45841, while comRhinoNestCheckUpdates reads 40736. The two are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sCheckUpdates() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45841), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45868, while sCleaning reads 35159. One word and its progress form are stored
    ''' apart.
    ''' </summary>
    Friend Shared ReadOnly Property sClean() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45868), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCleaning() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35159), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22169. A missing entry here yields Nothing, which String.Concat and the &amp;
    ''' operator both treat as empty.
    ''' </summary>
    Friend Shared ReadOnly Property sClearselection() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22169), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sClose() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(1030), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45881, while sClose reads 1030. The two may differ in text and in translation
    ''' coverage.
    ''' </summary>
    Friend Shared ReadOnly Property sClose1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45881), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9229, while sCommericalLicenseIsNotActivated reads 9377. The spelling of both
    ''' names stands as written; callers must use it exactly.
    ''' </summary>
    Friend Shared ReadOnly Property sCommericalLicenseActive() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9229), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCommericalLicenseIsNotActivated() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9377), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45896. Every read repeats the lookup, so a Culture change before the next read is
    ''' reflected at that read.
    ''' </summary>
    Friend Shared ReadOnly Property sCommunity() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45896), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8222. sName (8211), sEmail (8239) and sCountry (8252) are independent field
    ''' labels, each translated separately.
    ''' </summary>
    Friend Shared ReadOnly Property sCompany() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8222), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 38019. If the stored text is edited, callers get the new wording on their next
    ''' read without any change to this getter.
    ''' </summary>
    Friend Shared ReadOnly Property sCompute() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38019), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45917. A key missing in the neutral resources returns Nothing for every culture
    ''' that also lacks it.
    ''' </summary>
    Friend Shared ReadOnly Property sConjugationTolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45917), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 45960, while comRhinoNestConnect reads 25716. sConnectcurves, just below, reads
    ''' yet another key (45977).
    ''' </summary>
    Friend Shared ReadOnly Property sConnect() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45960), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sConnectcurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(45977), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9659, while sInvalidLicensePleaseContactToSupport reads 8989. The short and the
    ''' long message are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sContactToSupport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9659), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22790. The result is plain text; nothing here touches the clipboard.
    ''' </summary>
    Friend Shared ReadOnly Property sCopytoClipboard() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22790), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCornerStyle() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27638), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCountry() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8252), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 37922, while sShowSolid reads 38175. The two labels are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sCreateSolid() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(37922), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCreateTabs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46006), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23929. sCreatingSections0of1 (38393) is a separate entry. The digits in both names
    ''' are part of the identifiers, and no substitution happens here.
    ''' </summary>
    Friend Shared ReadOnly Property sCreatingPreview0of1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23929), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCreatingSections0of1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38393), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCriterion() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46029), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The lower-case c after the prefix is harmless, because Visual Basic ignores case in
    ''' identifiers; callers may write it in any case. The stored text comes from key 26372.
    ''' </summary>
    Friend Shared ReadOnly Property scurvesextractedandnotextracted() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26372), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 40361. sSelectcurvestotrim (40529) and sSelecttrimcurves (40568) are two more
    ''' prompts with similar wording in their names and separate keys.
    ''' </summary>
    Friend Shared ReadOnly Property sCurvestoTrim() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40361), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sCuttingCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40388), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46050. The name's spelling stands as written and does not affect the text
    ''' returned.
    ''' </summary>
    Friend Shared ReadOnly Property sDataIndatdoesntexist() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46050), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDefineparameters() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22000), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21975, while sDefinesheetsizes reads 22364. A short and a longer label are kept
    ''' apart.
    ''' </summary>
    Friend Shared ReadOnly Property sDefinesheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21975), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDefinesheetsizes() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22364), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDeleteOriginal() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23293), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Separate key (28672) from sDeleteOriginal (23293) and sDeleteOriginalWithoutSpaces (26030).
    ''' Each of the three is translated on its own.
    ''' </summary>
    Friend Shared ReadOnly Property sDeleteOriginals() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(28672), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDeleteOriginalWithoutSpaces() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26030), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDescription() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24761), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 37873, while sDistanceBetweenObjects reads 46093. Similar labels, independent
    ''' entries.
    ''' </summary>
    Friend Shared ReadOnly Property sDistancebetweencontours() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(37873), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDistanceBetweenObjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46093), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22479. sDistanceitemtosheet (22518) and sDistanceToSheet (46140) are two further
    ''' distance labels, each translated on its own.
    ''' </summary>
    Friend Shared ReadOnly Property sDistanceitemtoitem() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22479), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDistanceitemtosheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22518), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22652. The label text is returned unparsed; it carries no numeric value.
    ''' </summary>
    Friend Shared ReadOnly Property sDistancePrecision() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22652), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDistanceToSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46140), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 41004. sNothanks (40985) and sDownload (40966) read their own keys, so one set of
    ''' captions can be partly translated.
    ''' </summary>
    Friend Shared ReadOnly Property sDontshowagain() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(41004), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDot() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26827), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46173, while sSingleLattice reads 48809. The pair is translated entry by entry.
    ''' </summary>
    Friend Shared ReadOnly Property sDoubleLattice() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46173), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDoubleValue() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27582), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDownload() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40966), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8487. The long name spells out a question, but the returned wording is whatever
    ''' that key holds.
    ''' </summary>
    Friend Shared ReadOnly Property sDoyouwanttochangeyourlicensetoanewcomputer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8487), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sDraw() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46202), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46213, while comRhinoNestDynamicTabs reads 25983. The two are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sDynamicTabs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46213), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46238. With Culture left as Nothing, two threads with different UI cultures can
    ''' get two different texts from this getter at the same time.
    ''' </summary>
    Friend Shared ReadOnly Property sEdit() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46238), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9278, while sEducationalLicenseIsNotActivated reads 9442. The active and inactive
    ''' messages are not derived from each other.
    ''' </summary>
    Friend Shared ReadOnly Property sEducationalLicenseActive() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9278), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sEducationalLicenseIsNotActivated() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9442), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sEmail() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8239), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22444, while sMultisheet reads 47386. The check-box text and the short label are
    ''' separate.
    ''' </summary>
    Friend Shared ReadOnly Property sEnableMultisheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22444), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46249, while sErrorinAddCurveObject reads 26327. The two error texts are
    ''' independent.
    ''' </summary>
    Friend Shared ReadOnly Property sErroraddingobject() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46249), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14922. sIsNotSupportByRhino (14961) and sFormatNotSuported (46599) are other
    ''' import-related messages with keys of their own.
    ''' </summary>
    Friend Shared ReadOnly Property sErrorImportingFile() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14922), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sErrorinAddCurveObject() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26327), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46286. The name is used as it stands; sErrorinseccionar (46317) is another entry.
    ''' </summary>
    Friend Shared ReadOnly Property sErrorinagrupar() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46286), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sErrorinseccionar() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46317), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Returned unformatted: any placeholder in the stored text is filled only if the caller passes
    ''' the result to String.Format. If a translation refers to an index beyond the supplied
    ''' arguments, String.Format throws FormatException; unused arguments are ignored without error.
    ''' Every culture's text therefore has to keep the placeholder indexes the caller supplies.
    ''' </summary>
    Friend Shared ReadOnly Property sErroronsheet0() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(747), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46352. A Nothing result shown in a message box gives an empty message, so a
    ''' missing entry fails quietly.
    ''' </summary>
    Friend Shared ReadOnly Property sErrorpleasecloseRhinoandtryagain() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46352), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9085. Any placeholder in the stored text is left for the caller; nothing here
    ''' supplies a day count.
    ''' </summary>
    Friend Shared ReadOnly Property sEvaluationLicenseDaysLeft() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9085), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21479, while sExecutenesting reads 22035. A generic and a specific button caption
    ''' are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sExecute() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21479), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sExecutenesting() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22035), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22823. sExporttoHPGL (46419) and the SVG export entries are other keys.
    ''' </summary>
    Friend Shared ReadOnly Property sExport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22823), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sExporttoHPGL() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46419), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27551, while sInternalOffset reads 27607. Each offset label is translated
    ''' independently.
    ''' </summary>
    Friend Shared ReadOnly Property sExternalOffset() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27551), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sExtractbasecurveofpolysurfaces() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46446), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46509. Under InvariantCulture the neutral entry is returned and no satellite
    ''' assembly is searched.
    ''' </summary>
    Friend Shared ReadOnly Property sFactores() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46509), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Display text only. Boolean.Parse accepts just "True" or "False" (case-insensitive), so
    ''' parsing this result fails for any translation worded differently.
    ''' </summary>
    Friend Shared ReadOnly Property sFalse() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46528), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46541, while sFillHolesSmall reads 46568. The two option texts are not linked.
    ''' </summary>
    Friend Shared ReadOnly Property sFillHolesBig() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46541), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sFillHolesSmall() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46568), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23339. A resource stored here as something other than a string makes this getter
    ''' throw InvalidOperationException on every read.
    ''' </summary>
    Friend Shared ReadOnly Property sFillSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23339), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 15653. sFree (15737) and sMenys90Mes90 (15675) read their own keys; the names are
    ''' used as they stand.
    ''' </summary>
    Friend Shared ReadOnly Property sFixed() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(15653), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46599. The misspelling in the name is part of the identifier and has no effect on
    ''' the text.
    ''' </summary>
    Friend Shared ReadOnly Property sFormatNotSuported() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46599), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 25257. Whatever placeholders the stored text contains come back unfilled; the
    ''' caller has to format them.
    ''' </summary>
    Friend Shared ReadOnly Property sFoundopencurvesandclosedcurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25257), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sFree() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(15737), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22600, while sFree reads 15737. A shared stem in two names does not mean a shared
    ''' text.
    ''' </summary>
    Friend Shared ReadOnly Property sFreedom() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22600), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46636. A lookup for a culture whose satellite lacks this key falls back to the
    ''' parent culture and then to the neutral text.
    ''' </summary>
    Friend Shared ReadOnly Property sGapJump() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46636), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27144. sGroupthem (14133), sGroupObjectsbyLevel (46684) and sIgnoreGroups (46761)
    ''' are further independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property sGroup() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27144), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46653, while comRhinoNestGroupContained reads 26512. The two names look alike but
    ''' are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sGroupContained() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46653), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sGroupObjectsbyLevel() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46684), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14133. Translating sGroup does not translate this text.
    ''' </summary>
    Friend Shared ReadOnly Property sGroupthem() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14133), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sHelp() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8593), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46725, while sHelp reads 8593; the two entries are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sHelp1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46725), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46738. The two other help captions, 8593 and 46725, are separate and may be worded
    ''' differently.
    ''' </summary>
    Friend Shared ReadOnly Property sHelpTopics() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46738), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14039, while sShowHideOriginal reads 48749. The two are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sHideObjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14039), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8416. The long name does not fix the wording; editing the stored text changes what
    ''' callers show.
    ''' </summary>
    Friend Shared ReadOnly Property sHowObtainTheActivationCodeManually() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8416), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sIgnoreGroups() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46761), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 35232. If the text is used as a dialog filter, the description|pattern layout rule
    ''' applies to every translation.
    ''' </summary>
    Friend Shared ReadOnly Property sImageFiles() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35232), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46788. sImportedFilesAndFormatNotSupported (14645) and the 0-prefixed variant
    ''' (15002) are separate messages.
    ''' </summary>
    Friend Shared ReadOnly Property sImportedFiles() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46788), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sImportedFilesAndFormatNotSupported() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14645), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sImportmultiplefilesbyfiles() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46817), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sImportmultiplefilesbyfolder() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46872), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sInitialNumber() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46929), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Differs from sInitialNumber only by the trailing S and reads another key (46958 against
    ''' 46929). Visual Basic ignores case in identifiers, so only the extra letter keeps the two
    ''' names distinct.
    ''' </summary>
    Friend Shared ReadOnly Property sInitialNumberS() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46958), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27607. Like every getter here, it does not cache, so each read reflects the
    ''' culture active at that moment.
    ''' </summary>
    Friend Shared ReadOnly Property sInternalOffset() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27607), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 46989. Setting Culture to Nothing after a specific culture makes the next read
    ''' follow the reading thread's UI culture again.
    ''' </summary>
    Friend Shared ReadOnly Property sIntersectAlongTangents() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(46989), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8989. The sentence-like name is not checked against the stored text.
    ''' </summary>
    Friend Shared ReadOnly Property sInvalidLicensePleaseContactToSupport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8989), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47036. A lookup that finds no entry gives Nothing here, not the key name.
    ''' </summary>
    Friend Shared ReadOnly Property sInvert() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47036), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9064, while
    ''' Your_evaluation_license_is_expired__Please_contact_to_support_ellevel_com_to_extend_it_
    ''' reads 30130. The short and the full messages are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sIsExpired() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9064), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sIsNotSupportByRhino() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14961), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17185. Several controls that read this getter get the text current at each of
    ''' their reads.
    ''' </summary>
    Friend Shared ReadOnly Property sItemsSelector() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17185), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 10869. sReleaseButton (11206) is a separate entry, so the instruction and the
    ''' button caption may drift apart.
    ''' </summary>
    Friend Shared ReadOnly Property sJusttypeyourCDKeyandclickonReleasebutton() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(10869), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47051. The name is used as it stands; sKeepTabsWithoutSpaces reads 26107.
    ''' </summary>
    Friend Shared ReadOnly Property sKeepContoursSenseEspais() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47051), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sKeepTabs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40417), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26107, while sKeepTabs reads 40417; these are independent entries despite the
    ''' shared stem.
    ''' </summary>
    Friend Shared ReadOnly Property sKeepTabsWithoutSpaces() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26107), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9329, while sLabLicenseIsNotActivated reads 9509. Each license-type pair in this
    ''' class keeps its two states in separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sLabLicenseActive() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9329), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sLabLicenseIsNotActivated() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9509), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sLeftOverdospunts() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21863), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9145. The text is returned as stored; if it holds a date placeholder, any date
    ''' formatting belongs to the caller.
    ''' </summary>
    Friend Shared ReadOnly Property sLicenseExpires() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9145), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Separate from s0LicenseIsNotActivated (47100 against 9612). Changing one message leaves the
    ''' other as it is.
    ''' </summary>
    Friend Shared ReadOnly Property sLicenseIsNotActivated() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47100), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8269. The other labels on the same subject (8211, 8222, 8239, 8252) are
    ''' independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property sLicenseType() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8269), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22689. The label carries no numeric limit; any value shown with it comes from
    ''' elsewhere.
    ''' </summary>
    Friend Shared ReadOnly Property sLimitofVariants() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22689), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47145. sCenterlines (45688) and sRecognizeLines (48310) are independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property sLines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47145), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14192. The com-prefixed list entry (11710) is separate.
    ''' </summary>
    Friend Shared ReadOnly Property sList() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14192), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sListByObjName() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47158), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sListObjectbyLayer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47187), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47224. sListObjectbyLayer (47187) and sListByObjName (47158) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sListObjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47224), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sListparameters() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14064), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sListType() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14095), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22987, while sLowerRightPoint reads 23018. Exchanging the two keys would exchange
    ''' the prompts with no compiler error.
    ''' </summary>
    Friend Shared ReadOnly Property sLowerLeftPoint() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22987), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sLowerRightPoint() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23018), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8364. The label is returned as text; no machine value is read here.
    ''' </summary>
    Friend Shared ReadOnly Property sMachineID() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8364), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 995. sOnlineActivation (8329) and the method heading (8294) are other entries.
    ''' </summary>
    Friend Shared ReadOnly Property sManualActivation() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(995), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23397. With Culture set to a neutral culture such as es, the search starts at es
    ''' and then falls back to the neutral resources.
    ''' </summary>
    Friend Shared ReadOnly Property sMaterial() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23397), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22929. sMinLostRegions (22956) is a separate criterion text.
    ''' </summary>
    Friend Shared ReadOnly Property sMaxFreeSpace() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22929), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 24704. sNew (24715), sOpen (24724) and sSave (24735) are separate captions, each
    ''' with its own translation.
    ''' </summary>
    Friend Shared ReadOnly Property sMenu() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24704), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMenys90Mes90() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(15675), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 37988, while sTopandBottomContour reads 37947. The two option texts are
    ''' independent.
    ''' </summary>
    Friend Shared ReadOnly Property sMiddleSections() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(37988), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26847, while sText reads 26836. A shared word in the names does not mean shared
    ''' text.
    ''' </summary>
    Friend Shared ReadOnly Property sMillingText() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26847), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47249. sMinPerimeterofnested (22849) is another entry with a related name.
    ''' </summary>
    Friend Shared ReadOnly Property sMinimalPerimeterPair() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47249), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47292, while sMinSpacerofnested reads 22892. The pair is not linked.
    ''' </summary>
    Friend Shared ReadOnly Property sMinimalSpacePair() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47292), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMinLostRegions() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22956), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMinPerimeterofnested() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22849), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47327. sToleranceInPixels (49681) is another pixel-related label with its own key.
    ''' </summary>
    Friend Shared ReadOnly Property sMinPixelLen() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47327), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMinSpacerofnested() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22892), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22838. The label is just text; no coordinate is read or computed.
    ''' </summary>
    Friend Shared ReadOnly Property sMinX() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22838), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47352, while sMirrorV reads 47369. Exchanging the keys would exchange the two
    ''' captions.
    ''' </summary>
    Friend Shared ReadOnly Property sMirrorH() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47352), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMirrorV() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47369), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMultisheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47386), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17422. The message checks nothing itself; callers decide when to show it.
    ''' </summary>
    Friend Shared ReadOnly Property sMustbenumericalintegervalue() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17422), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 8211. sPleaseEnterYourNameAndTheCompany (9705) is the matching prompt, stored
    ''' separately.
    ''' </summary>
    Friend Shared ReadOnly Property sName() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8211), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47409. sNestingCriterion (22617) and sNestingTimeperSheet (22559) are further
    ''' independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property sNesting() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47409), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sNestingCriterion() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22617), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23505. The 0 in the name is part of the identifier; any format item in the stored
    ''' text is left for the caller to fill.
    ''' </summary>
    Friend Shared ReadOnly Property sNestingError0IfErrorpersistpleasecontacttosupportellevelcom() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23505), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21378. The neutral text is returned for any culture that lacks this key.
    ''' </summary>
    Friend Shared ReadOnly Property sNestingsuccessful() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21378), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sNestingTimeperSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22559), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 24715. The layer texts sNewLayer (26894) and sNewlayer1 (50055) are separate
    ''' entries.
    ''' </summary>
    Friend Shared ReadOnly Property sNew() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24715), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sNewLayer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26894), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Without the trailing 1, this name would collide with sNewLayer, because Visual Basic
    ''' identifiers ignore case. It reads key 50055, while sNewLayer reads 26894.
    ''' </summary>
    Friend Shared ReadOnly Property sNewlayer1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(50055), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sNext() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13942), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47445, while vbNo reads 26087 and sNone reads 13749. Three independent entries
    ''' stand behind similar words.
    ''' </summary>
    Friend Shared ReadOnly Property sNo() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47445), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27435. The corner-style options each read their own key, so one can be translated
    ''' while another is not.
    ''' </summary>
    Friend Shared ReadOnly Property sNoCorner() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27435), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sNone() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13749), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47452. The long name does not fix the wording, and no nesting time is read here.
    ''' </summary>
    Friend Shared ReadOnly Property sNoneobjectshasbeenplacedpleaseincreasethenestingtime() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47452), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 572. sSelect_objects_to_export (38630) is a separate prompt.
    ''' </summary>
    Friend Shared ReadOnly Property sNoObjToExport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(572), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 13871. The result is a message only; no geometry is examined here.
    ''' </summary>
    Friend Shared ReadOnly Property sNoplanarfacefound() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13871), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sNothanks() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40985), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 25780. sTheresNoValidCurves (21170) is another entry with related wording.
    ''' </summary>
    Friend Shared ReadOnly Property sNotvalidcurve() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25780), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14222. The digits in the name are part of the identifier, and no counts are
    ''' substituted here.
    ''' </summary>
    Friend Shared ReadOnly Property sObject0of1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14222), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sObjectCriterion() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17300), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 38351. Like every getter in the class, a lookup for a key missing in every culture
    ''' gives Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property sObjectHeight() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38351), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sObjectPerSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47559), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 36149. sObjectsInSheet (21800) and sTotalObjects (20871) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sObjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(36149), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sObjectsInSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21800), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47590, while sobjectspositionedTherearenoobjectstoposition reads 47671. The two
    ''' messages are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sobjectspositionedstillobjectstoposition() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47590), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sobjectspositionedTherearenoobjectstoposition() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47671), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14245. The name is used as it stands; the text is whatever the resources hold.
    ''' </summary>
    Friend Shared ReadOnly Property sObjetosseleccionados() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14245), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sOffset() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47762), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27663, while sTheOffsetIsNotPossible reads 27708. Both texts can be edited without
    ''' affecting each other.
    ''' </summary>
    Friend Shared ReadOnly Property sOffsetValueIsNotValid() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27663), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17346. vbYes (26096) is a separate entry and may be worded differently.
    ''' </summary>
    Friend Shared ReadOnly Property sOK() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17346), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14012. A text already shown keeps its language when Culture changes; only new
    ''' reads pick up the change.
    ''' </summary>
    Friend Shared ReadOnly Property sOnebyOneMode() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14012), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sOnlineActivation() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(8329), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47777. The caption is text only; no address is built here.
    ''' </summary>
    Friend Shared ReadOnly Property sOnlineVideos() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47777), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sOpen() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24724), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47804, while sOpenImage reads 35104. The two captions are independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property sOpenAnImage() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47804), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sOpenImage() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35104), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47829. The text carries no setting; it only labels one.
    ''' </summary>
    Friend Shared ReadOnly Property sOptimizeObjectPosition() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47829), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sOptimizePolylines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23360), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 50076, while sOptimizePolylines reads 23360; the two are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sOptimizePolylines1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(50076), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47876. Progress texts like this one are looked up anew at each read.
    ''' </summary>
    Friend Shared ReadOnly Property sOptimizingResults() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47876), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 38223, while comRhinoNestOrganizeInLayers reads 27832. These are independent
    ''' entries.
    ''' </summary>
    Friend Shared ReadOnly Property sOrganizeinLayers() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38223), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17275, while sOrientations reads 47913. Singular and plural are stored apart.
    ''' </summary>
    Friend Shared ReadOnly Property sOrientation() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17275), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sOrientations() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47913), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47940. sDeleteOriginal and its variants read other keys.
    ''' </summary>
    Friend Shared ReadOnly Property sOriginal() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47940), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47959. A culture lacking this key falls back to its parent culture and then to the
    ''' neutral text.
    ''' </summary>
    Friend Shared ReadOnly Property sOutlines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47959), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sParameters() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17214), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47978. The text is returned unchanged; nothing here uses the clipboard.
    ''' </summary>
    Friend Shared ReadOnly Property sPasting() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47978), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 13908. The prompt is text only; no point is picked here.
    ''' </summary>
    Friend Shared ReadOnly Property sPickapoint() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13908), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21211. The quantity messages below (23637, 23690 and 23751) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sPleasecheckthequantitiesvalues() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21211), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9821. sPleaseEnterYourEmail (9772) and sPleaseEnterYourNameAndTheCompany (9705)
    ''' are separate prompts.
    ''' </summary>
    Friend Shared ReadOnly Property sPleaseEnterYourCountry() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9821), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sPleaseEnterYourEmail() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9772), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sPleaseEnterYourNameAndTheCompany() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9705), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 9868. sActivationCode (8385) is the matching label, stored apart.
    ''' </summary>
    Friend Shared ReadOnly Property sPleasetypetheActivationcode() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(9868), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 47995, while sPolylinesArcs reads 48030. The two are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sPolyArcTolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(47995), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sPolylinesArcs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48030), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22722. sTolerance (28201), sAngleTolerance (22759) and sPolyArcTolerance (47995)
    ''' each read a key of their own.
    ''' </summary>
    Friend Shared ReadOnly Property sPolylineTolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22722), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26913. sPrefixdospunts (26928), sSetPrefix (26959) and sUsePrefix (14154) are four
    ''' separate prefix texts in all, each translated on its own.
    ''' </summary>
    Friend Shared ReadOnly Property sPrefix() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26913), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sPrefixdospunts() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26928), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27512. The text does not handle any key press; it only describes one.
    ''' </summary>
    Friend Shared ReadOnly Property sPressENTERtoAccept() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27512), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14175. sSlicesPreview (38036) and the preview progress text (23929) are other
    ''' entries.
    ''' </summary>
    Friend Shared ReadOnly Property sPreview() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14175), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 1043. A missing entry returns Nothing rather than the property name.
    ''' </summary>
    Friend Shared ReadOnly Property sPrint() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(1043), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17256. The label carries no priority value.
    ''' </summary>
    Friend Shared ReadOnly Property sPriority() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17256), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48059. The two solution-not-found messages further down read their own keys.
    ''' </summary>
    Friend Shared ReadOnly Property sQuality() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48059), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 17237. sQuantitymustbegraterthan0 (23637), sQuantitycantbegraterthanstock (23690)
    ''' and sQuantitymustbeavalidvalue (23751) are separate messages.
    ''' </summary>
    Friend Shared ReadOnly Property sQuantity() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(17237), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sQuantitycantbegraterthanstock() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23690), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sQuantitymustbeavalidvalue() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23751), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sQuantitymustbegraterthan0() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23637), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48076. The name is used as it stands; sQuantity reads 17237.
    ''' </summary>
    Friend Shared ReadOnly Property sQuantitytwopoints() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48076), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The digits in the name are part of the identifier. The text comes from key 23051.
    ''' </summary>
    Friend Shared ReadOnly Property sRandom17() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23051), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRaster2Vector() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35062), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48113, while sRaster2Vector reads 35062 and comRhinoNestRaster2Vector reads 33644.
    ''' Three independent entries stand behind similar names.
    ''' </summary>
    Friend Shared ReadOnly Property sRastertoVector() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48113), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48144. sRecognizeArcs (48191), sRecognizeCurves (48220),
    ''' sRecognizeHorizontalVertical (48253) and sRecognizeLines (48310) each read their own key.
    ''' </summary>
    Friend Shared ReadOnly Property sRecognize45DegreeLines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48144), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRecognizeArcs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48191), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRecognizeCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48220), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRecognizeHorizontalVertical() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48253), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRecognizeLines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48310), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRectangularHull() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48341), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48374, while sUndo reads 49742. The two captions are not linked.
    ''' </summary>
    Friend Shared ReadOnly Property sRedo() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48374), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 11206. The instruction text that names this button is a separate entry (10869).
    ''' </summary>
    Friend Shared ReadOnly Property sReleaseButton() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(11206), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sReleaseoptionallowsyoutochangeyourlicensetoanothercomputer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(10750), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 10721. sReleaseoptionallowsyoutochangeyourlicensetoanothercomputer (10750) is
    ''' another entry.
    ''' </summary>
    Friend Shared ReadOnly Property sReleaseSystem() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(10721), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRemapObjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38196), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRemapParameters() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35529), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23324. The label is text only; no report is built here.
    ''' </summary>
    Friend Shared ReadOnly Property sReport() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23324), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48385. A culture with no satellite resources for this key gets the neutral text.
    ''' </summary>
    Friend Shared ReadOnly Property sRepresentedBy() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48385), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48414, while comRhinoNestListByBlockName reads 26683; each is translated on its
    ''' own.
    ''' </summary>
    Friend Shared ReadOnly Property sRhinoNestListByBlockName() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48414), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 24659, while comRhinoNestSheetManager reads 24985. The two are not
    ''' interchangeable.
    ''' </summary>
    Friend Shared ReadOnly Property sRhinoNestSheetManager() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24659), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRhinoNestSheetManagerfiles() As String
        Get
            ' Reads key 23804. It is separate from the two sheet-manager titles above, which read
            ' 24985 and 24659.
            Return ResourceManager.GetString(StringResources2.GetString(23804), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRhinoNestUpdate() As String
        Get
            ' Reads key 40933. sCheckUpdates (45841) and sThereisanewversionavailable (41033) are
            ' separate entries.
            Return ResourceManager.GetString(StringResources2.GetString(40933), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48465, while sRotateRight reads 48488. Exchanging the keys would exchange the
    ''' captions with no compile error.
    ''' </summary>
    Friend Shared ReadOnly Property sRotateLeft() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48465), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRotateRight() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48488), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sRound() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27467), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 24735, while sSaveAs reads 48513. The two captions are stored apart.
    ''' </summary>
    Friend Shared ReadOnly Property sSave() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24735), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSaveAs() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48513), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 13997. sSelectobjects (13968) is a separate entry with a similar meaning in its
    ''' name.
    ''' </summary>
    Friend Shared ReadOnly Property sSelect() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13997), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelect_objects_to_export() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38630), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 36105, while comRhinoNestSelectbySheet reads 35844. They are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectbySheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(36105), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 25755, while sSelectCurves reads 27294. Singular and plural prompts are
    ''' independent.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectCurve() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25755), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27294), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 25216. The other curve prompts (26565, 21911, 20524 and 40529) each read a key of
    ''' their own.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectcurvestocheck() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25216), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectcurvestogroup() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26565), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectcurvestonest() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21911), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectcurvestooptimize() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(20524), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectcurvestotrim() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40529), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48528. sSelectdesiredtolerance (48597) is another prompt with its own key.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectdesiredparametersfornesting() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48528), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectdesiredtolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48597), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22399. The prompt selects nothing; it is text only.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectfromthedocument() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22399), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectobjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(13968), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectobjecttocontour() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38306), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectObjecttoRemap() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35562), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectObjectToSlice() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(37832), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectpolylinestooptimize() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(28148), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 50115, while sSelectpolylinestooptimize reads 28148; the two are not
    ''' interchangeable.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectpolylinestooptimize1() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(50115), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 25809. sSelectCurve (25755) is a separate prompt.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectsecondcurve() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25809), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21950. sSelectsheetmustberectangular (20926) and sThecurveisnotarectangle (49223)
    ''' are separate messages.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectsheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21950), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectsheetmustberectangular() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(20926), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14867. A Nothing result here is not turned into an empty string by this getter.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectSource() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14867), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48644, while sSelet3Points reads 48681. Both names stand as written.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectStyle3Punts() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48644), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelectSurfaceObject() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26286), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 615. No folder is chosen here; the text only labels the choice.
    ''' </summary>
    Friend Shared ReadOnly Property sSelectthedirectorytocreatetheHPGLfiles() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(615), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22066. The sentence in the name may differ from the stored text.
    ''' </summary>
    Friend Shared ReadOnly Property sSelecttheobjectstonestYoucouldalsodefinequantities() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22066), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelecttrimcurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40568), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSelet3Points() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48681), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26959. sPrefix and sUsePrefix read other keys.
    ''' </summary>
    Friend Shared ReadOnly Property sSetPrefix() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26959), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48708, while comRhinoNestSetWorkingDirectory reads 28813. They are independent of
    ''' each other.
    ''' </summary>
    Friend Shared ReadOnly Property sSetWorkingDirectory() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48708), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27454, while sSharpness reads 35178. A shared stem does not mean a shared text.
    ''' </summary>
    Friend Shared ReadOnly Property sSharp() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27454), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSharpness() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35178), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 27955, while sSheets reads 36134. Singular and plural are translated separately.
    ''' </summary>
    Friend Shared ReadOnly Property sSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27955), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 694. The 0 in the name is part of the identifier; any format item stays in the
    ''' returned text.
    ''' </summary>
    Friend Shared ReadOnly Property sSheet0wascreatedcorrectly() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(694), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSheets() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(36134), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 38088. sShowObject (38065), sShowInternalCurves (38117), sShowTags (38156) and
    ''' sShowSolid (38175) each read their own key.
    ''' </summary>
    Friend Shared ReadOnly Property sShowBaseCurve() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38088), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sShowHideOriginal() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48749), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sShowInternalCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38117), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sShowObject() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38065), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sShowSolid() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38175), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sShowTags() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38156), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48784. The toolbar text is separate from the other show options.
    ''' </summary>
    Friend Shared ReadOnly Property sShowToolbar() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48784), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSingleLattice() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48809), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26883, while sSizeXYZ reads 23416. The two labels are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sSize() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26883), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSizeXYZ() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23416), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 37815, while comRhinoNestSlice3D reads 36437. The two entries are kept apart.
    ''' </summary>
    Friend Shared ReadOnly Property sSlice3D() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(37815), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 38036. The preview progress texts read other keys.
    ''' </summary>
    Friend Shared ReadOnly Property sSlicesPreview() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38036), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSmooth() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27480), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48838. sSmootherIterationNum (48857), sSmootherShiftTolerance (48900) and
    ''' sSmoothing (35138) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sSmoother() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48838), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSmootherIterationNum() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48857), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSmootherShiftTolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48900), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSmoothing() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(35138), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 48947. The longer message in the next getter (49024) is a separate entry and can
    ''' say more or less than this one.
    ''' </summary>
    Friend Shared ReadOnly Property sSolutionnotfoundPleaseincreasequality() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(48947), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sSolutionnotfoundPleaseincreasequalityandorcheckifthereareobjectsbiggerthanthecurrentsheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49024), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49206. With the thread on ca-ES and Culture left as Nothing, the lookup tries
    ''' ca-ES, then ca, then the neutral resources.
    ''' </summary>
    Friend Shared ReadOnly Property sSplines() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49206), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23433. sUseStock (22225) and sQuantitycantbegraterthanstock (23690) are separate
    ''' entries.
    ''' </summary>
    Friend Shared ReadOnly Property sStock() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23433), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23494. The caption stops nothing; it is text only.
    ''' </summary>
    Friend Shared ReadOnly Property sStop() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23494), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 40492. The name stands as written; sTabsinLayer reads 40467.
    ''' </summary>
    Friend Shared ReadOnly Property sTabLengthDosPunts() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40492), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 40334, while comRhinoNestTabsByCurves reads 39791. Identifiers ignore case, so
    ''' these names differ only by their prefix.
    ''' </summary>
    Friend Shared ReadOnly Property sTabsbyCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40334), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 40467, while sTrimmedinLayer reads 40436. The two layer texts are not linked.
    ''' </summary>
    Friend Shared ReadOnly Property sTabsinLayer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40467), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26836. sTextBasePoint (38277) and sTextSize (14114) are other text-related labels.
    ''' </summary>
    Friend Shared ReadOnly Property sText() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26836), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sTextBasePoint() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(38277), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sTextSize() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14114), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49223. No curve is checked here; the message only reports a result.
    ''' </summary>
    Friend Shared ReadOnly Property sThecurveisnotarectangle() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49223), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sTheOffsetIsNotPossible() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(27708), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21415. sThereisnosolutionpleaseincreasethetimepersheet (49335) is another entry.
    ''' </summary>
    Friend Shared ReadOnly Property sThereAreNoMoreSolutions() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21415), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 41033. sYouhaveinstalledthelatestversionofRhinoNest (41653) is the opposite
    ''' message, stored separately.
    ''' </summary>
    Friend Shared ReadOnly Property sThereisanewversionavailable() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(41033), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sThereIsAProblemInTheParameters() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49272), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 25034. The license texts elsewhere in the class read their own keys.
    ''' </summary>
    Friend Shared ReadOnly Property sThereisaproblemoflicense() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25034), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 11347. The long name does not guarantee the wording, which comes from the
    ''' resources alone.
    ''' </summary>
    Friend Shared ReadOnly Property sThereisaproblemwiththeCDKeyortheMachineIDPleasecheckthevaluesandclickonReleaseagain() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(11347), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sThereisnosolutionpleaseincreasethetimepersheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49335), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21170. sYoudidntselectanyvalidcurvecheckthatthecurvesareclosed (20634) is another
    ''' entry.
    ''' </summary>
    Friend Shared ReadOnly Property sTheresNoValidCurves() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21170), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49430. Nothing here creates files; the message only describes a failure.
    ''' </summary>
    Friend Shared ReadOnly Property sTherewasanerrorwhencreatingtemporalfilesCheckthatyouhaveenoughprivilegestowriteinthepluginfolder() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49430), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49626. sThickness (25846) and sThin (49653) are independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property sThickLowCase() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49626), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sThickness() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(25846), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sThin() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49653), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22301. The name is cut short, but the text returned is whatever the key holds.
    ''' </summary>
    Friend Shared ReadOnly Property sThisoptionletusselectdiferentt() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22301), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49664. No timeout value is held here.
    ''' </summary>
    Friend Shared ReadOnly Property sTimeout() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49664), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 28201. The other tolerance labels read their own keys.
    ''' </summary>
    Friend Shared ReadOnly Property sTolerance() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(28201), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sToleranceInPixels() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49681), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49718. A culture lacking this key gets the neutral text.
    ''' </summary>
    Friend Shared ReadOnly Property sTools() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49718), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sTopandBottomContour() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(37947), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 20871. Counts shown with the text come from the caller, not from here.
    ''' </summary>
    Friend Shared ReadOnly Property sTotalObjects() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(20871), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sTrimmedinLayer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(40436), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Display text only, like sFalse. Its value depends on culture, so comparing it with
    ''' Boolean.TrueString is reliable only for a culture whose text matches that literal.
    ''' </summary>
    Friend Shared ReadOnly Property sTrue() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49731), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23192, while sTryEvery912Center reads 23215. The digits are part of the names and
    ''' are not interpreted here.
    ''' </summary>
    Friend Shared ReadOnly Property sTryEvery17() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23192), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sTryEvery912Center() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23215), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 26872. The label carries no type information of its own.
    ''' </summary>
    Friend Shared ReadOnly Property sType() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26872), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 21107. Any format item in the stored text is filled by the caller, not here.
    ''' </summary>
    Friend Shared ReadOnly Property sUnabletocreateblockdefinition0() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(21107), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49742. The sRedo entry (48374) is separate.
    ''' </summary>
    Friend Shared ReadOnly Property sUndo() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49742), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49753, while comRhinoNestUnifyGroups reads 28986. They are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property sUnifyGroups() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49753), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 22200. sUsesauniquesizeofsheetfordo (22244) is another entry with related wording.
    ''' </summary>
    Friend Shared ReadOnly Property sUniqueSheet() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22200), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 14154. The other prefix texts are independent.
    ''' </summary>
    Friend Shared ReadOnly Property sUsePrefix() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(14154), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 23252. The option text is returned as stored.
    ''' </summary>
    Friend Shared ReadOnly Property sUserectangularshape() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(23252), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sUsesauniquesizeofsheetfordo() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22244), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sUseStock() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(22225), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49807. No path is checked here.
    ''' </summary>
    Friend Shared ReadOnly Property sVerifyprogrampath() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49807), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49844. The text is returned unchanged; no link is opened here.
    ''' </summary>
    Friend Shared ReadOnly Property sVisitAndDownloadANewLicense() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49844), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 20745. The long name may not match the stored wording exactly.
    ''' </summary>
    Friend Shared ReadOnly Property sWarningobjectswereinvalidprobablyopenandhavenotbeenselected() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(20745), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 49901. Text a caller appends after this one is not part of the entry.
    ''' </summary>
    Friend Shared ReadOnly Property sWelcomeTo() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(49901), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 10952. The 0 in the name belongs to the identifier; substitution is left to the
    ''' caller.
    ''' </summary>
    Friend Shared ReadOnly Property sWhenyouhavebeenreleasedthislicense0willnotworkinthiscomputerRemembertoactivateyourlicenseinthenewcomputer() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(10952), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 24746. sY (24751) and sZ (24756) read their own keys.
    ''' </summary>
    Friend Shared ReadOnly Property sX() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24746), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sY() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24751), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 20634. Nothing here checks whether curves are closed.
    ''' </summary>
    Friend Shared ReadOnly Property sYoudidntselectanyvalidcurvecheckthatthecurvesareclosed() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(20634), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 41653. The new-version message (41033) is separate.
    ''' </summary>
    Friend Shared ReadOnly Property sYouhaveinstalledthelatestversionofRhinoNest() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(41653), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 11270. Your_license_has_been_released_ (33504) is a separate message with a
    ''' related name.
    ''' </summary>
    Friend Shared ReadOnly Property sYourlicensehasbeenreleasedsuccesfully() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(11270), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Reads key 24756. Exchanging keys among sX, sY and sZ would exchange their texts with no
    ''' compiler error.
    ''' </summary>
    Friend Shared ReadOnly Property sZ() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(24756), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' Inside this class, the unqualified name vbNo refers to this String property, not the
    ''' Microsoft.VisualBasic constant. A class member takes precedence over an imported module
    ''' member, so code here that needs the constant must qualify it.
    ''' </summary>
    Friend Shared ReadOnly Property vbNo() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26087), resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' As with vbNo, the unqualified name vbYes in this class resolves to this String property
    ''' rather than the Microsoft.VisualBasic constant. Outside the class, LocalizedStrings.vbYes
    ''' and the constant are different things of different types.
    ''' </summary>
    Friend Shared ReadOnly Property vbYes() As String
        Get
            Return ResourceManager.GetString(StringResources2.GetString(26096), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Your_evaluation_license_is_expired__Please_contact_to_support_ellevel_com_to_extend_it_() As String
        Get
            ' Reads key 30130, while sIsExpired reads 9064. The full message and the short status
            ' text are independent entries.
            Return ResourceManager.GetString(StringResources2.GetString(30130), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Your_evaluation_license_is_valid___0__days_remaining() As String
        Get
            ' Reads key 29716. If a caller passes this to String.Format with the value 12, and a
            ' translation holds {0}, the day count appears as 12. A translation that instead uses
            ' {1} with only one argument throws FormatException.
            Return ResourceManager.GetString(StringResources2.GetString(29716), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Your_license_has_been_released_() As String
        Get
            ' Reads key 33504. The trailing underscore is part of the identifier and says nothing
            ' about the stored punctuation.
            Return ResourceManager.GetString(StringResources2.GetString(33504), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Your_license_is_not_activated__Please_click_on_License_Manager_to_activate_it_() As String
        Get
            ' Reads key 30564, while sLicenseIsNotActivated reads 47100. The long and short
            ' messages are translated separately.
            Return ResourceManager.GetString(StringResources2.GetString(30564), resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Your_license_is_running__Enjoy_Clayoo_() As String
        Get
            ' Reads key 29858. The words in the name do not fix the stored text, which can change
            ' without any change to this getter.
            Return ResourceManager.GetString(StringResources2.GetString(29858), resourceCulture)
        End Get
    End Property
    
End Class
End Namespace
