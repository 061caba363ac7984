Namespace CurveTools

    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Strings2

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("My.Resources.strLangResources", GetType(Strings2).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Invalida la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property comRhinoNestAbout() As String
            Get
                Return ResourceManager.GetString("comRhinoNestAbout", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestCheckCurves() As String
            Get
                Return ResourceManager.GetString("comRhinoNestCheckCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestCheckUpdates() As String
            Get
                Return ResourceManager.GetString("comRhinoNestCheckUpdates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestConnect() As String
            Get
                Return ResourceManager.GetString("comRhinoNestConnect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestDynamicTabs() As String
            Get
                Return ResourceManager.GetString("comRhinoNestDynamicTabs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestExtractBaseCurve() As String
            Get
                Return ResourceManager.GetString("comRhinoNestExtractBaseCurve", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestGroupContained() As String
            Get
                Return ResourceManager.GetString("comRhinoNestGroupContained", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestHelp() As String
            Get
                Return ResourceManager.GetString("comRhinoNestHelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestHPGLExport() As String
            Get
                Return ResourceManager.GetString("comRhinoNestHPGLExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestImportByFile() As String
            Get
                Return ResourceManager.GetString("comRhinoNestImportByFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestImportByFolder() As String
            Get
                Return ResourceManager.GetString("comRhinoNestImportByFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestLicense() As String
            Get
                Return ResourceManager.GetString("comRhinoNestLicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestList() As String
            Get
                Return ResourceManager.GetString("comRhinoNestList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestListByBlockName() As String
            Get
                Return ResourceManager.GetString("comRhinoNestListByBlockName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestListByLayer() As String
            Get
                Return ResourceManager.GetString("comRhinoNestListByLayer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestListByName() As String
            Get
                Return ResourceManager.GetString("comRhinoNestListByName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestNestingByScript() As String
            Get
                Return ResourceManager.GetString("comRhinoNestNestingByScript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestOffset() As String
            Get
                Return ResourceManager.GetString("comRhinoNestOffset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestOrganizeInLayers() As String
            Get
                Return ResourceManager.GetString("comRhinoNestOrganizeInLayers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestRaster2Vector() As String
            Get
                Return ResourceManager.GetString("comRhinoNestRaster2Vector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestReducePolyline() As String
            Get
                Return ResourceManager.GetString("comRhinoNestReducePolyline", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestRemapObj() As String
            Get
                Return ResourceManager.GetString("comRhinoNestRemapObj", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestSelectbySheet() As String
            Get
                Return ResourceManager.GetString("comRhinoNestSelectbySheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestSetWorkingDirectory() As String
            Get
                Return ResourceManager.GetString("comRhinoNestSetWorkingDirectory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestSheetManager() As String
            Get
                Return ResourceManager.GetString("comRhinoNestSheetManager", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestSlice3D() As String
            Get
                Return ResourceManager.GetString("comRhinoNestSlice3D", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestSVGExport() As String
            Get
                Return ResourceManager.GetString("comRhinoNestSVGExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestTabs() As String
            Get
                Return ResourceManager.GetString("comRhinoNestTabs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestTabsByCurves() As String
            Get
                Return ResourceManager.GetString("comRhinoNestTabsByCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestUnifyGroups() As String
            Get
                Return ResourceManager.GetString("comRhinoNestUnifyGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property comRhinoNestWizard() As String
            Get
                Return ResourceManager.GetString("comRhinoNestWizard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportSVGFileFormat() As String
            Get
                Return ResourceManager.GetString("ExportSVGFileFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property s0Activation() As String
            Get
                Return ResourceManager.GetString("0Activation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property s0ActivationSystem() As String
            Get
                Return ResourceManager.GetString("0ActivationSystem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property s0importedfilesand1formatnotsupported() As String
            Get
                Return ResourceManager.GetString("0importedfilesand1formatnotsupported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property s0LicenseIsActivated() As String
            Get
                Return ResourceManager.GetString("0LicenseIsActivated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property s0LicenseIsNotActivated() As String
            Get
                Return ResourceManager.GetString("0LicenseIsNotActivated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property s0polylinesoptimized() As String
            Get
                Return ResourceManager.GetString("0polylinesoptimized", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAboutRhinoNest() As String
            Get
                Return ResourceManager.GetString("sAboutRhinoNest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sActivate() As String
            Get
                Return ResourceManager.GetString("sActivate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sActivateLicense() As String
            Get
                Return ResourceManager.GetString("sActivateLicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sActivationCode() As String
            Get
                Return ResourceManager.GetString("sActivationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sActivationMethod() As String
            Get
                Return ResourceManager.GetString("sActivationMethod", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAdvancedParameters() As String
            Get
                Return ResourceManager.GetString("sAdvancedParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAllFilesFilter() As String
            Get
                Return ResourceManager.GetString("sAllFilesFilter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAnglePlacementatthecornerofsheet() As String
            Get
                Return ResourceManager.GetString("sAnglePlacementatthecornerofsheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAngleSensitivity() As String
            Get
                Return ResourceManager.GetString("sAngleSensitivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAngleTolerance() As String
            Get
                Return ResourceManager.GetString("sAngleTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sApply() As String
            Get
                Return ResourceManager.GetString("sApply", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sApplyAll() As String
            Get
                Return ResourceManager.GetString("sApplyAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAreadospunts() As String
            Get
                Return ResourceManager.GetString("sAreadospunts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sArrangement() As String
            Get
                Return ResourceManager.GetString("sArrangement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAutomaticNesting() As String
            Get
                Return ResourceManager.GetString("sAutomaticNesting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sAutoZoom() As String
            Get
                Return ResourceManager.GetString("sAutoZoom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sBack() As String
            Get
                Return ResourceManager.GetString("sBack", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sBlockdefinition0alreadyexists() As String
            Get
                Return ResourceManager.GetString("sBlockdefinition0alreadyexists", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sBoundingBox() As String
            Get
                Return ResourceManager.GetString("sBoundingBox", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCalculatingpageStillobjectstonest() As String
            Get
                Return ResourceManager.GetString("sCalculatingpageStillobjectstonest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCalculatingsheet() As String
            Get
                Return ResourceManager.GetString("sCalculatingsheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCancel() As String
            Get
                Return ResourceManager.GetString("sCancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterCriterion() As String
            Get
                Return ResourceManager.GetString("sCenterCriterion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterellipsePlacementatthecenterelipticalregionofsheet() As String
            Get
                Return ResourceManager.GetString("sCenterellipsePlacementatthecenterelipticalregionofsheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterlines() As String
            Get
                Return ResourceManager.GetString("sCenterlines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterMinMaxXY() As String
            Get
                Return ResourceManager.GetString("sCenterMinMaxXY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterMinX2Y2() As String
            Get
                Return ResourceManager.GetString("sCenterMinX2Y2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterMinXmesY() As String
            Get
                Return ResourceManager.GetString("sCenterMinXmesY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterMinXperY() As String
            Get
                Return ResourceManager.GetString("sCenterMinXperY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCenterPlacementatthecenterrectangularregionofsheet() As String
            Get
                Return ResourceManager.GetString("sCenterPlacementatthecenterrectangularregionofsheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sChamfer() As String
            Get
                Return ResourceManager.GetString("sChamfer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCheckCurves() As String
            Get
                Return ResourceManager.GetString("sCheckCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCheckUpdates() As String
            Get
                Return ResourceManager.GetString("sCheckUpdates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sClean() As String
            Get
                Return ResourceManager.GetString("sClean", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sClearselection() As String
            Get
                Return ResourceManager.GetString("sClearselection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sClose() As String
            Get
                Return ResourceManager.GetString("sClose", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sClose1() As String
            Get
                Return ResourceManager.GetString("sClose1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCommericalLicenseActive() As String
            Get
                Return ResourceManager.GetString("sCommericalLicenseActive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCommericalLicenseIsNotActivated() As String
            Get
                Return ResourceManager.GetString("sCommericalLicenseIsNotActivated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCommunity() As String
            Get
                Return ResourceManager.GetString("sCommunity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCompany() As String
            Get
                Return ResourceManager.GetString("sCompany", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCompute() As String
            Get
                Return ResourceManager.GetString("sCompute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sConjugationTolerance() As String
            Get
                Return ResourceManager.GetString("sConjugationTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sConnect() As String
            Get
                Return ResourceManager.GetString("sConnect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sConnectcurves() As String
            Get
                Return ResourceManager.GetString("sConnectcurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sContactToSupport() As String
            Get
                Return ResourceManager.GetString("sContactToSupport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCopytoClipboard() As String
            Get
                Return ResourceManager.GetString("sCopytoClipboard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCornerStyle() As String
            Get
                Return ResourceManager.GetString("sCornerStyle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCountry() As String
            Get
                Return ResourceManager.GetString("sCountry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCreateSolid() As String
            Get
                Return ResourceManager.GetString("sCreateSolid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCreateTabs() As String
            Get
                Return ResourceManager.GetString("sCreateTabs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCreatingPreview0of1() As String
            Get
                Return ResourceManager.GetString("sCreatingPreview0of1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCreatingSections0of1() As String
            Get
                Return ResourceManager.GetString("sCreatingSections0of1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCriterion() As String
            Get
                Return ResourceManager.GetString("sCriterion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property scurvesextractedandnotextracted() As String
            Get
                Return ResourceManager.GetString("scurvesextractedandnotextracted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCurvestoTrim() As String
            Get
                Return ResourceManager.GetString("sCurvestoTrim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sCuttingCurves() As String
            Get
                Return ResourceManager.GetString("sCuttingCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDataIndatdoesntexist() As String
            Get
                Return ResourceManager.GetString("sDataIndatdoesntexist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDefineparameters() As String
            Get
                Return ResourceManager.GetString("sDefineparameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDefinesheet() As String
            Get
                Return ResourceManager.GetString("sDefinesheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDefinesheetsizes() As String
            Get
                Return ResourceManager.GetString("sDefinesheetsizes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDeleteOriginal() As String
            Get
                Return ResourceManager.GetString("sDeleteOriginal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDeleteOriginals() As String
            Get
                Return ResourceManager.GetString("sDeleteOriginals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDeleteOriginalWithoutSpaces() As String
            Get
                Return ResourceManager.GetString("sDeleteOriginalWithoutSpaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDescription() As String
            Get
                Return ResourceManager.GetString("sDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDistancebetweencontours() As String
            Get
                Return ResourceManager.GetString("sDistancebetweencontours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDistanceBetweenObjects() As String
            Get
                Return ResourceManager.GetString("sDistanceBetweenObjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDistanceitemtoitem() As String
            Get
                Return ResourceManager.GetString("sDistanceitemtoitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDistanceitemtosheet() As String
            Get
                Return ResourceManager.GetString("sDistanceitemtosheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDistancePrecision() As String
            Get
                Return ResourceManager.GetString("sDistancePrecision", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDistanceToSheet() As String
            Get
                Return ResourceManager.GetString("sDistanceToSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDontshowagain() As String
            Get
                Return ResourceManager.GetString("sDontshowagain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDot() As String
            Get
                Return ResourceManager.GetString("sDot", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDoubleLattice() As String
            Get
                Return ResourceManager.GetString("sDoubleLattice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDoubleValue() As String
            Get
                Return ResourceManager.GetString("sDoubleValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDownload() As String
            Get
                Return ResourceManager.GetString("sDownload", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDoyouwanttochangeyourlicensetoanewcomputer() As String
            Get
                Return ResourceManager.GetString("sDoyouwanttochangeyourlicensetoanewcomputer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDraw() As String
            Get
                Return ResourceManager.GetString("sDraw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sDynamicTabs() As String
            Get
                Return ResourceManager.GetString("sDynamicTabs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sEdit() As String
            Get
                Return ResourceManager.GetString("sEdit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sEducationalLicenseActive() As String
            Get
                Return ResourceManager.GetString("sEducationalLicenseActive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sEducationalLicenseIsNotActivated() As String
            Get
                Return ResourceManager.GetString("sEducationalLicenseIsNotActivated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sEmail() As String
            Get
                Return ResourceManager.GetString("sEmail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sEnableMultisheet() As String
            Get
                Return ResourceManager.GetString("sEnableMultisheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErroraddingobject() As String
            Get
                Return ResourceManager.GetString("sErroraddingobject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErrorImportingFile() As String
            Get
                Return ResourceManager.GetString("sErrorImportingFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErrorinAddCurveObject() As String
            Get
                Return ResourceManager.GetString("sErrorinAddCurveObject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErrorinagrupar() As String
            Get
                Return ResourceManager.GetString("sErrorinagrupar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErrorinseccionar() As String
            Get
                Return ResourceManager.GetString("sErrorinseccionar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErroronsheet0() As String
            Get
                Return ResourceManager.GetString("sErroronsheet0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sErrorpleasecloseRhinoandtryagain() As String
            Get
                Return ResourceManager.GetString("sErrorpleasecloseRhinoandtryagain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sEvaluationLicenseDaysLeft() As String
            Get
                Return ResourceManager.GetString("sEvaluationLicenseDaysLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sExecute() As String
            Get
                Return ResourceManager.GetString("sExecute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sExecutenesting() As String
            Get
                Return ResourceManager.GetString("sExecutenesting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sExport() As String
            Get
                Return ResourceManager.GetString("sExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sExporttoHPGL() As String
            Get
                Return ResourceManager.GetString("sExporttoHPGL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sExternalOffset() As String
            Get
                Return ResourceManager.GetString("sExternalOffset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sExtractbasecurveofpolysurfaces() As String
            Get
                Return ResourceManager.GetString("sExtractbasecurveofpolysurfaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFactores() As String
            Get
                Return ResourceManager.GetString("sFactores", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFalse() As String
            Get
                Return ResourceManager.GetString("sFalse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFillHolesBig() As String
            Get
                Return ResourceManager.GetString("sFillHolesBig", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFillHolesSmall() As String
            Get
                Return ResourceManager.GetString("sFillHolesSmall", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFillSheet() As String
            Get
                Return ResourceManager.GetString("sFillSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFixed() As String
            Get
                Return ResourceManager.GetString("sFixed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFormatNotSuported() As String
            Get
                Return ResourceManager.GetString("sFormatNotSuported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFoundopencurvesandclosedcurves() As String
            Get
                Return ResourceManager.GetString("sFoundopencurvesandclosedcurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFree() As String
            Get
                Return ResourceManager.GetString("sFree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sFreedom() As String
            Get
                Return ResourceManager.GetString("sFreedom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sGapJump() As String
            Get
                Return ResourceManager.GetString("sGapJump", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sGroup() As String
            Get
                Return ResourceManager.GetString("sGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sGroupContained() As String
            Get
                Return ResourceManager.GetString("sGroupContained", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sGroupObjectsbyLevel() As String
            Get
                Return ResourceManager.GetString("sGroupObjectsbyLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sGroupthem() As String
            Get
                Return ResourceManager.GetString("sGroupthem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sHelp() As String
            Get
                Return ResourceManager.GetString("sHelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sHelp1() As String
            Get
                Return ResourceManager.GetString("sHelp1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sHelpTopics() As String
            Get
                Return ResourceManager.GetString("sHelpTopics", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sHideObjects() As String
            Get
                Return ResourceManager.GetString("sHideObjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sHowObtainTheActivationCodeManually() As String
            Get
                Return ResourceManager.GetString("sHowObtainTheActivationCodeManually", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sIgnoreGroups() As String
            Get
                Return ResourceManager.GetString("sIgnoreGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sImageFiles() As String
            Get
                Return ResourceManager.GetString("sImageFiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sImportedFiles() As String
            Get
                Return ResourceManager.GetString("sImportedFiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sImportedFilesAndFormatNotSupported() As String
            Get
                Return ResourceManager.GetString("sImportedFilesAndFormatNotSupported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sImportmultiplefilesbyfiles() As String
            Get
                Return ResourceManager.GetString("sImportmultiplefilesbyfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sImportmultiplefilesbyfolder() As String
            Get
                Return ResourceManager.GetString("sImportmultiplefilesbyfolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sInitialNumber() As String
            Get
                Return ResourceManager.GetString("sInitialNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sInitialNumberS() As String
            Get
                Return ResourceManager.GetString("sInitialNumberS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sInternalOffset() As String
            Get
                Return ResourceManager.GetString("sInternalOffset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sIntersectAlongTangents() As String
            Get
                Return ResourceManager.GetString("sIntersectAlongTangents", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sInvalidLicensePleaseContactToSupport() As String
            Get
                Return ResourceManager.GetString("sInvalidLicensePleaseContactToSupport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sInvert() As String
            Get
                Return ResourceManager.GetString("sInvert", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sIsExpired() As String
            Get
                Return ResourceManager.GetString("sIsExpired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sIsNotSupportByRhino() As String
            Get
                Return ResourceManager.GetString("sIsNotSupportByRhino", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sItemsSelector() As String
            Get
                Return ResourceManager.GetString("sItemsSelector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sJusttypeyourCDKeyandclickonReleasebutton() As String
            Get
                Return ResourceManager.GetString("sJusttypeyourCDKeyandclickonReleasebutton", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sKeepContoursSenseEspais() As String
            Get
                Return ResourceManager.GetString("sKeepContoursSenseEspais", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sKeepTabs() As String
            Get
                Return ResourceManager.GetString("sKeepTabs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sKeepTabsWithoutSpaces() As String
            Get
                Return ResourceManager.GetString("sKeepTabsWithoutSpaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLabLicenseActive() As String
            Get
                Return ResourceManager.GetString("sLabLicenseActive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLabLicenseIsNotActivated() As String
            Get
                Return ResourceManager.GetString("sLabLicenseIsNotActivated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLeftOverdospunts() As String
            Get
                Return ResourceManager.GetString("sLeftOverdospunts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLicenseExpires() As String
            Get
                Return ResourceManager.GetString("sLicenseExpires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLicenseIsNotActivated() As String
            Get
                Return ResourceManager.GetString("sLicenseIsNotActivated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLicenseType() As String
            Get
                Return ResourceManager.GetString("sLicenseType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLimitofVariants() As String
            Get
                Return ResourceManager.GetString("sLimitofVariants", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLines() As String
            Get
                Return ResourceManager.GetString("sLines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sList() As String
            Get
                Return ResourceManager.GetString("sList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sListByObjName() As String
            Get
                Return ResourceManager.GetString("sListByObjName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sListObjectbyLayer() As String
            Get
                Return ResourceManager.GetString("sListObjectbyLayer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sListObjects() As String
            Get
                Return ResourceManager.GetString("sListObjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sListparameters() As String
            Get
                Return ResourceManager.GetString("sListparameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sListType() As String
            Get
                Return ResourceManager.GetString("sListType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLowerLeftPoint() As String
            Get
                Return ResourceManager.GetString("sLowerLeftPoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sLowerRightPoint() As String
            Get
                Return ResourceManager.GetString("sLowerRightPoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMachineID() As String
            Get
                Return ResourceManager.GetString("sMachineID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sManualActivation() As String
            Get
                Return ResourceManager.GetString("sManualActivation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMaterial() As String
            Get
                Return ResourceManager.GetString("sMaterial", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMaxFreeSpace() As String
            Get
                Return ResourceManager.GetString("sMaxFreeSpace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMenu() As String
            Get
                Return ResourceManager.GetString("sMenu", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMenys90Mes90() As String
            Get
                Return ResourceManager.GetString("sMenys90Mes90", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMiddleSections() As String
            Get
                Return ResourceManager.GetString("sMiddleSections", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMillingText() As String
            Get
                Return ResourceManager.GetString("sMillingText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinimalPerimeterPair() As String
            Get
                Return ResourceManager.GetString("sMinimalPerimeterPair", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinimalSpacePair() As String
            Get
                Return ResourceManager.GetString("sMinimalSpacePair", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinLostRegions() As String
            Get
                Return ResourceManager.GetString("sMinLostRegions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinPerimeterofnested() As String
            Get
                Return ResourceManager.GetString("sMinPerimeterofnested", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinPixelLen() As String
            Get
                Return ResourceManager.GetString("sMinPixelLen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinSpacerofnested() As String
            Get
                Return ResourceManager.GetString("sMinSpacerofnested", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMinX() As String
            Get
                Return ResourceManager.GetString("sMinX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMirrorH() As String
            Get
                Return ResourceManager.GetString("sMirrorH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMirrorV() As String
            Get
                Return ResourceManager.GetString("sMirrorV", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMultisheet() As String
            Get
                Return ResourceManager.GetString("sMultisheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sMustbenumericalintegervalue() As String
            Get
                Return ResourceManager.GetString("sMustbenumericalintegervalue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sName() As String
            Get
                Return ResourceManager.GetString("sName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNesting() As String
            Get
                Return ResourceManager.GetString("sNesting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNestingCriterion() As String
            Get
                Return ResourceManager.GetString("sNestingCriterion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNestingError0IfErrorpersistpleasecontacttosupportellevelcom() As String
            Get
                Return ResourceManager.GetString("sNestingError0IfErrorpersistpleasecontacttosupportellevelcom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNestingsuccessful() As String
            Get
                Return ResourceManager.GetString("sNestingsuccessful", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNestingTimeperSheet() As String
            Get
                Return ResourceManager.GetString("sNestingTimeperSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNew() As String
            Get
                Return ResourceManager.GetString("sNew", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNewlayer() As String
            Get
                Return ResourceManager.GetString("sNewlayer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNext() As String
            Get
                Return ResourceManager.GetString("sNext", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNo() As String
            Get
                Return ResourceManager.GetString("sNo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNoCorner() As String
            Get
                Return ResourceManager.GetString("sNoCorner", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNone() As String
            Get
                Return ResourceManager.GetString("sNone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNoneobjectshasbeenplacedpleaseincreasethenestingtime() As String
            Get
                Return ResourceManager.GetString("sNoneobjectshasbeenplacedpleaseincreasethenestingtime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNoObjToExport() As String
            Get
                Return ResourceManager.GetString("sNoObjToExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNoplanarfacefound() As String
            Get
                Return ResourceManager.GetString("sNoplanarfacefound", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNothanks() As String
            Get
                Return ResourceManager.GetString("sNothanks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sNotvalidcurve() As String
            Get
                Return ResourceManager.GetString("sNotvalidcurve", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObject0of1() As String
            Get
                Return ResourceManager.GetString("sObject0of1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObjectCriterion() As String
            Get
                Return ResourceManager.GetString("sObjectCriterion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObjectHeight() As String
            Get
                Return ResourceManager.GetString("sObjectHeight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObjectPerSheet() As String
            Get
                Return ResourceManager.GetString("sObjectPerSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObjects() As String
            Get
                Return ResourceManager.GetString("sObjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObjectsInSheet() As String
            Get
                Return ResourceManager.GetString("sObjectsInSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sobjectspositionedstillobjectstoposition() As String
            Get
                Return ResourceManager.GetString("sobjectspositionedstillobjectstoposition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sobjectspositionedTherearenoobjectstoposition() As String
            Get
                Return ResourceManager.GetString("sobjectspositionedTherearenoobjectstoposition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sObjetosseleccionados() As String
            Get
                Return ResourceManager.GetString("sObjetosseleccionados", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOffset() As String
            Get
                Return ResourceManager.GetString("sOffset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOffsetValueIsNotValid() As String
            Get
                Return ResourceManager.GetString("sOffsetValueIsNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOK() As String
            Get
                Return ResourceManager.GetString("sOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOnebyOneMode() As String
            Get
                Return ResourceManager.GetString("sOnebyOneMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOnlineActivation() As String
            Get
                Return ResourceManager.GetString("sOnlineActivation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOnlineVideos() As String
            Get
                Return ResourceManager.GetString("sOnlineVideos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOpen() As String
            Get
                Return ResourceManager.GetString("sOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOptimizeObjectPosition() As String
            Get
                Return ResourceManager.GetString("sOptimizeObjectPosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOptimizePolylines() As String
            Get
                Return ResourceManager.GetString("sOptimizePolylines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOptimizingResults() As String
            Get
                Return ResourceManager.GetString("sOptimizingResults", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOrganizeinLayers() As String
            Get
                Return ResourceManager.GetString("sOrganizeinLayers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOrientation() As String
            Get
                Return ResourceManager.GetString("sOrientation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOrientations() As String
            Get
                Return ResourceManager.GetString("sOrientations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOriginal() As String
            Get
                Return ResourceManager.GetString("sOriginal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sOutlines() As String
            Get
                Return ResourceManager.GetString("sOutlines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sParameters() As String
            Get
                Return ResourceManager.GetString("sParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPasting() As String
            Get
                Return ResourceManager.GetString("sPasting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPickapoint() As String
            Get
                Return ResourceManager.GetString("sPickapoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPleasecheckthequantitiesvalues() As String
            Get
                Return ResourceManager.GetString("sPleasecheckthequantitiesvalues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPleaseEnterYourCountry() As String
            Get
                Return ResourceManager.GetString("sPleaseEnterYourCountry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPleaseEnterYourEmail() As String
            Get
                Return ResourceManager.GetString("sPleaseEnterYourEmail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPleaseEnterYourNameAndTheCompany() As String
            Get
                Return ResourceManager.GetString("sPleaseEnterYourNameAndTheCompany", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPolyArcTolerance() As String
            Get
                Return ResourceManager.GetString("sPolyArcTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPolylinesArcs() As String
            Get
                Return ResourceManager.GetString("sPolylinesArcs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPolylineTolerance() As String
            Get
                Return ResourceManager.GetString("sPolylineTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPrefix() As String
            Get
                Return ResourceManager.GetString("sPrefix", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPrefixdospunts() As String
            Get
                Return ResourceManager.GetString("sPrefixdospunts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPressENTERtoAccept() As String
            Get
                Return ResourceManager.GetString("sPressENTERtoAccept", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPreview() As String
            Get
                Return ResourceManager.GetString("sPreview", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPrint() As String
            Get
                Return ResourceManager.GetString("sPrint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sPriority() As String
            Get
                Return ResourceManager.GetString("sPriority", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sQuality() As String
            Get
                Return ResourceManager.GetString("sQuality", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sQuantity() As String
            Get
                Return ResourceManager.GetString("sQuantity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sQuantitycantbegraterthanstock() As String
            Get
                Return ResourceManager.GetString("sQuantitycantbegraterthanstock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sQuantitymustbeavalidvalue() As String
            Get
                Return ResourceManager.GetString("sQuantitymustbeavalidvalue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sQuantitymustbegraterthan0() As String
            Get
                Return ResourceManager.GetString("sQuantitymustbegraterthan0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sQuantitytwopoints() As String
            Get
                Return ResourceManager.GetString("sQuantitytwopoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRandom17() As String
            Get
                Return ResourceManager.GetString("sRandom17", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRaster2Vector() As String
            Get
                Return ResourceManager.GetString("sRaster2Vector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRastertoVector() As String
            Get
                Return ResourceManager.GetString("sRastertoVector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRecognize45DegreeLines() As String
            Get
                Return ResourceManager.GetString("sRecognize45DegreeLines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRecognizeArcs() As String
            Get
                Return ResourceManager.GetString("sRecognizeArcs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRecognizeCurves() As String
            Get
                Return ResourceManager.GetString("sRecognizeCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRecognizeHorizontalVertical() As String
            Get
                Return ResourceManager.GetString("sRecognizeHorizontalVertical", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRecognizeLines() As String
            Get
                Return ResourceManager.GetString("sRecognizeLines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRectangularHull() As String
            Get
                Return ResourceManager.GetString("sRectangularHull", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRedo() As String
            Get
                Return ResourceManager.GetString("sRedo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sReleaseButton() As String
            Get
                Return ResourceManager.GetString("sReleaseButton", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sReleaseoptionallowsyoutochangeyourlicensetoanothercomputer() As String
            Get
                Return ResourceManager.GetString("sReleaseoptionallowsyoutochangeyourlicensetoanothercomputer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sReleaseSystem() As String
            Get
                Return ResourceManager.GetString("sReleaseSystem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRemapObjects() As String
            Get
                Return ResourceManager.GetString("sRemapObjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRemapParameters() As String
            Get
                Return ResourceManager.GetString("sRemapParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sReport() As String
            Get
                Return ResourceManager.GetString("sReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRepresentedBy() As String
            Get
                Return ResourceManager.GetString("sRepresentedBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRhinoNestListByBlockName() As String
            Get
                Return ResourceManager.GetString("sRhinoNestListByBlockName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRhinoNestSheetManager() As String
            Get
                Return ResourceManager.GetString("sRhinoNestSheetManager", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRhinoNestSheetManagerfiles() As String
            Get
                Return ResourceManager.GetString("sRhinoNestSheetManagerfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRhinoNestUpdate() As String
            Get
                Return ResourceManager.GetString("sRhinoNestUpdate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRotateLeft() As String
            Get
                Return ResourceManager.GetString("sRotateLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRotateRight() As String
            Get
                Return ResourceManager.GetString("sRotateRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sRound() As String
            Get
                Return ResourceManager.GetString("sRound", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSave() As String
            Get
                Return ResourceManager.GetString("sSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSaveAs() As String
            Get
                Return ResourceManager.GetString("sSaveAs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelect() As String
            Get
                Return ResourceManager.GetString("sSelect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelect_objects_to_export() As String
            Get
                Return ResourceManager.GetString("sSelect_objects_to_export", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectbySheet() As String
            Get
                Return ResourceManager.GetString("sSelectbySheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectCurve() As String
            Get
                Return ResourceManager.GetString("sSelectCurve", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectCurves() As String
            Get
                Return ResourceManager.GetString("sSelectCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectcurvestocheck() As String
            Get
                Return ResourceManager.GetString("sSelectcurvestocheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectcurvestonest() As String
            Get
                Return ResourceManager.GetString("sSelectcurvestonest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectcurvestooptimize() As String
            Get
                Return ResourceManager.GetString("sSelectcurvestooptimize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectcurvestotrim() As String
            Get
                Return ResourceManager.GetString("sSelectcurvestotrim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectdesiredparametersfornesting() As String
            Get
                Return ResourceManager.GetString("sSelectdesiredparametersfornesting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectdesiredtolerance() As String
            Get
                Return ResourceManager.GetString("sSelectdesiredtolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectfromthedocument() As String
            Get
                Return ResourceManager.GetString("sSelectfromthedocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectobjects() As String
            Get
                Return ResourceManager.GetString("sSelectobjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectobjecttocontour() As String
            Get
                Return ResourceManager.GetString("sSelectobjecttocontour", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectObjecttoRemap() As String
            Get
                Return ResourceManager.GetString("sSelectObjecttoRemap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectObjectToSlice() As String
            Get
                Return ResourceManager.GetString("sSelectObjectToSlice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectpolylinestooptimize() As String
            Get
                Return ResourceManager.GetString("sSelectpolylinestooptimize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectsecondcurve() As String
            Get
                Return ResourceManager.GetString("sSelectsecondcurve", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectsheet() As String
            Get
                Return ResourceManager.GetString("sSelectsheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectsheetmustberectangular() As String
            Get
                Return ResourceManager.GetString("sSelectsheetmustberectangular", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectSource() As String
            Get
                Return ResourceManager.GetString("sSelectSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectStyle3Punts() As String
            Get
                Return ResourceManager.GetString("sSelectStyle3Punts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectSurfaceObject() As String
            Get
                Return ResourceManager.GetString("sSelectSurfaceObject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelectthedirectorytocreatetheHPGLfiles() As String
            Get
                Return ResourceManager.GetString("sSelectthedirectorytocreatetheHPGLfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelecttheobjectstonestYoucouldalsodefinequantities() As String
            Get
                Return ResourceManager.GetString("sSelecttheobjectstonestYoucouldalsodefinequantities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelecttrimcurves() As String
            Get
                Return ResourceManager.GetString("sSelecttrimcurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSelet3Points() As String
            Get
                Return ResourceManager.GetString("sSelet3Points", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSetPrefix() As String
            Get
                Return ResourceManager.GetString("sSetPrefix", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSetWorkingDirectory() As String
            Get
                Return ResourceManager.GetString("sSetWorkingDirectory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSharp() As String
            Get
                Return ResourceManager.GetString("sSharp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSheet() As String
            Get
                Return ResourceManager.GetString("sSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSheet0wascreatedcorrectly() As String
            Get
                Return ResourceManager.GetString("sSheet0wascreatedcorrectly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSheets() As String
            Get
                Return ResourceManager.GetString("sSheets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowBaseCurve() As String
            Get
                Return ResourceManager.GetString("sShowBaseCurve", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowHideOriginal() As String
            Get
                Return ResourceManager.GetString("sShowHideOriginal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowInternalCurves() As String
            Get
                Return ResourceManager.GetString("sShowInternalCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowObject() As String
            Get
                Return ResourceManager.GetString("sShowObject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowSolid() As String
            Get
                Return ResourceManager.GetString("sShowSolid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowTags() As String
            Get
                Return ResourceManager.GetString("sShowTags", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sShowToolbar() As String
            Get
                Return ResourceManager.GetString("sShowToolbar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSingleLattice() As String
            Get
                Return ResourceManager.GetString("sSingleLattice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSize() As String
            Get
                Return ResourceManager.GetString("sSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSizeXYZ() As String
            Get
                Return ResourceManager.GetString("sSizeXYZ", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSlice3D() As String
            Get
                Return ResourceManager.GetString("sSlice3D", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSlicesPreview() As String
            Get
                Return ResourceManager.GetString("sSlicesPreview", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSmooth() As String
            Get
                Return ResourceManager.GetString("sSmooth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSmoother() As String
            Get
                Return ResourceManager.GetString("sSmoother", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSmootherIterationNum() As String
            Get
                Return ResourceManager.GetString("sSmootherIterationNum", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSmootherShiftTolerance() As String
            Get
                Return ResourceManager.GetString("sSmootherShiftTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSolutionnotfoundPleaseincreasequality() As String
            Get
                Return ResourceManager.GetString("sSolutionnotfoundPleaseincreasequality", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSolutionnotfoundPleaseincreasequalityandorcheckifthereareobjectsbiggerthanthecurrentsheet() As String
            Get
                Return ResourceManager.GetString("sSolutionnotfoundPleaseincreasequalityandorcheckifthereareobjectsbiggerthanthecurrents" &
                        "heet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sSplines() As String
            Get
                Return ResourceManager.GetString("sSplines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sStock() As String
            Get
                Return ResourceManager.GetString("sStock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sStop() As String
            Get
                Return ResourceManager.GetString("sStop", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTabLengthDosPunts() As String
            Get
                Return ResourceManager.GetString("sTabLengthDosPunts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTabsbyCurves() As String
            Get
                Return ResourceManager.GetString("sTabsbyCurves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTabsinLayer() As String
            Get
                Return ResourceManager.GetString("sTabsinLayer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sText() As String
            Get
                Return ResourceManager.GetString("sText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTextBasePoint() As String
            Get
                Return ResourceManager.GetString("sTextBasePoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTextSize() As String
            Get
                Return ResourceManager.GetString("sTextSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThecurveisnotarectangle() As String
            Get
                Return ResourceManager.GetString("sThecurveisnotarectangle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTheOffsetIsNotPossible() As String
            Get
                Return ResourceManager.GetString("sTheOffsetIsNotPossible", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThereAreNoMoreSolutions() As String
            Get
                Return ResourceManager.GetString("sThereAreNoMoreSolutions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThereisanewversionavailable() As String
            Get
                Return ResourceManager.GetString("sThereisanewversionavailable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThereIsAProblemInTheParameters() As String
            Get
                Return ResourceManager.GetString("sThereIsAProblemInTheParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThereisaproblemoflicense() As String
            Get
                Return ResourceManager.GetString("sThereisaproblemoflicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThereisaproblemwiththeCDKeyortheMachineIDPleasecheckthevaluesandclickonReleaseagain() As String
            Get
                Return ResourceManager.GetString("sThereisaproblemwiththeCDKeyortheMachineIDPleasecheckthevaluesandclickonReleaseagain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThereisnosolutionpleaseincreasethetimepersheet() As String
            Get
                Return ResourceManager.GetString("sThereisnosolutionpleaseincreasethetimepersheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTherewasanerrorwhencreatingtemporalfilesCheckthatyouhaveenoughprivilegestowriteinthepluginfolder() As String
            Get
                Return ResourceManager.GetString("sTherewasanerrorwhencreatingtemporalfilesCheckthatyouhaveenoughprivilegestowriteinth" &
                        "epluginfolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThickLowCase() As String
            Get
                Return ResourceManager.GetString("sThickLowCase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThickness() As String
            Get
                Return ResourceManager.GetString("sThickness", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThin() As String
            Get
                Return ResourceManager.GetString("sThin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sThisoptionletusselectdiferentt() As String
            Get
                Return ResourceManager.GetString("sThisoptionletusselectdiferentt", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTimeout() As String
            Get
                Return ResourceManager.GetString("sTimeout", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTolerance() As String
            Get
                Return ResourceManager.GetString("sTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sToleranceInPixels() As String
            Get
                Return ResourceManager.GetString("sToleranceInPixels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTools() As String
            Get
                Return ResourceManager.GetString("sTools", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTopandBottomContour() As String
            Get
                Return ResourceManager.GetString("sTopandBottomContour", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTotalObjects() As String
            Get
                Return ResourceManager.GetString("sTotalObjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTrimmedinLayer() As String
            Get
                Return ResourceManager.GetString("sTrimmedinLayer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTrue() As String
            Get
                Return ResourceManager.GetString("sTrue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTryEvery17() As String
            Get
                Return ResourceManager.GetString("sTryEvery17", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sTryEvery912Center() As String
            Get
                Return ResourceManager.GetString("sTryEvery912Center", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sType() As String
            Get
                Return ResourceManager.GetString("sType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUnabletocreateblockdefinition0() As String
            Get
                Return ResourceManager.GetString("sUnabletocreateblockdefinition0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUndo() As String
            Get
                Return ResourceManager.GetString("sUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUnifyGroups() As String
            Get
                Return ResourceManager.GetString("sUnifyGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUniqueSheet() As String
            Get
                Return ResourceManager.GetString("sUniqueSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUsageSheetinX() As String
            Get
                Return ResourceManager.GetString("sUsageSheetinX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUsePrefix() As String
            Get
                Return ResourceManager.GetString("sUsePrefix", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUserectangularshape() As String
            Get
                Return ResourceManager.GetString("sUserectangularshape", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUsesauniquesizeofsheetfordo() As String
            Get
                Return ResourceManager.GetString("sUsesauniquesizeofsheetfordo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sUseStock() As String
            Get
                Return ResourceManager.GetString("sUseStock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sVerifyprogrampath() As String
            Get
                Return ResourceManager.GetString("sVerifyprogrampath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sVisitAndDownloadANewLicense() As String
            Get
                Return ResourceManager.GetString("sVisitAndDownloadANewLicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sWarningobjectswereinvalidprobablyopenandhavenotbeenselected() As String
            Get
                Return ResourceManager.GetString("sWarningobjectswereinvalidprobablyopenandhavenotbeenselected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sWelcomeTo() As String
            Get
                Return ResourceManager.GetString("sWelcomeTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sWhenyouhavebeenreleasedthislicense0willnotworkinthiscomputerRemembertoactivateyourlicenseinthenewcomputer() As String
            Get
                Return ResourceManager.GetString("sWhenyouhavebeenreleasedthislicense0willnotworkinthiscomputerRemembertoactivateyourl" &
                        "icenseinthenewcomputer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sX() As String
            Get
                Return ResourceManager.GetString("sX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sY() As String
            Get
                Return ResourceManager.GetString("sY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sYoudidntselectanyvalidcurvecheckthatthecurvesareclosed() As String
            Get
                Return ResourceManager.GetString("sYoudidntselectanyvalidcurvecheckthatthecurvesareclosed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sYouhaveinstalledthelatestversionofRhinoNest() As String
            Get
                Return ResourceManager.GetString("sYouhaveinstalledthelatestversionofRhinoNest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sYourlicensehasbeenreleasedsuccesfully() As String
            Get
                Return ResourceManager.GetString("sYourlicensehasbeenreleasedsuccesfully", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property sZ() As String
            Get
                Return ResourceManager.GetString("sZ", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property vbNo() As String
            Get
                Return ResourceManager.GetString("vbNo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property vbYes() As String
            Get
                Return ResourceManager.GetString("vbYes", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
