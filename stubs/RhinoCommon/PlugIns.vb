' Stand-in for the host's newer SDK (RhinoCommon): plug-ins, their options pages and licence
' requests, commands, and the document's tolerances. The host program (stubs/RhinoHost) creates
' the plug-in, runs its load hook and calls its commands.
Namespace Rhino

    ''' <summary>The document as the newer SDK sees it: its tolerances.</summary>
    Public Class RhinoDoc
        Private Shared ReadOnly s_active As New RhinoDoc()

        Public Shared ReadOnly Property ActiveDoc As RhinoDoc
            Get
                Return s_active
            End Get
        End Property

        Public Property ModelAbsoluteTolerance As Double = 0.001
        Public Property ModelAngleToleranceRadians As Double = Math.PI / 180.0
        Public Property ModelRelativeTolerance As Double = 0.0
    End Class
End Namespace

Namespace Rhino.PlugIns

    Public Enum LoadReturnCode
        Success = 1
        ErrorShowDialog = 0
        ErrorNoDialog = -1
    End Enum

    Public Enum PlugInLoadTime
        Disabled = 0
        AtStartup = 1
        WhenNeeded = 2
        WhenNeededIgnoreDockingBars = 6
        WhenNeededOrOptionsDialog = 10
    End Enum

    Public Enum LicenseBuildType
        Unspecified = 0
        Release = 100
        Evaluation = 200
        Beta = 300
    End Enum

    Public Enum ValidateResult
        Success = 1
        ErrorShowMessage = 2
        ErrorHideMessage = 3
    End Enum

    Public Class LicenseData
        Public Property ProductLicense As String
        Public Property SerialNumber As String
        Public Property LicenseTitle As String
        Public Property BuildType As LicenseBuildType
        Public Property LicenseCount As Integer = 1
        Public Property DateToExpire As DateTime?
        Public Property ProductIcon As System.Drawing.Icon
    End Class

    Public Delegate Function ValidateProductKeyDelegate(licenseKey As String, ByRef licenseData As LicenseData) As ValidateResult

    Public MustInherit Class PlugIn
        Protected Sub New()
        End Sub

        Public Overridable ReadOnly Property LoadTime As PlugInLoadTime
            Get
                Return PlugInLoadTime.WhenNeeded
            End Get
        End Property

        ''' <summary>The plug-in assembly's version.</summary>
        Public ReadOnly Property Version As String
            Get
                Return [GetType]().Assembly.GetName().Version.ToString()
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return [GetType]().Assembly.GetName().Name
            End Get
        End Property

        Protected Overridable Function OnLoad(ByRef errorMessage As String) As LoadReturnCode
            Return LoadReturnCode.Success
        End Function

        Protected Overridable Sub OnShutdown()
        End Sub

        Protected Overridable Sub OptionsDialogPages(pages As List(Of UI.OptionsDialogPage))
        End Sub

        ''' <summary>
        ''' Asks the host's licence manager for a licence. There is none here: the request is always
        ''' refused and the validation delegate is never called.
        ''' </summary>
        Protected Function GetLicense(buildType As LicenseBuildType, validateProductKeyDelegate As ValidateProductKeyDelegate) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace Rhino.UI

    ''' <summary>A page of the host's options window; the host shows PageControl.</summary>
    Public MustInherit Class OptionsDialogPage
        Private ReadOnly m_title As String

        Protected Sub New(englishPageTitle As String)
            m_title = If(englishPageTitle, "")
        End Sub

        Public ReadOnly Property EnglishPageTitle As String
            Get
                Return m_title
            End Get
        End Property

        Public Overridable ReadOnly Property LocalPageTitle As String
            Get
                Return m_title
            End Get
        End Property

        Public MustOverride ReadOnly Property PageControl As Object

        Public Overridable Function OnActivate(active As Boolean) As Boolean
            Return True
        End Function
        Public Overridable Function OnApply() As Boolean
            Return True
        End Function
        Public Overridable Sub OnCancel()
        End Sub
    End Class

    Public Class ToolbarFile
        Public ReadOnly Property Path As String
        Public ReadOnly Property Name As String

        Friend Sub New(path As String)
            Me.Path = path
            Name = IO.Path.GetFileNameWithoutExtension(path)
        End Sub
    End Class

    Public Class ToolbarFileCollection
        Private ReadOnly m_files As New List(Of ToolbarFile)

        Public ReadOnly Property Count As Integer
            Get
                Return m_files.Count
            End Get
        End Property

        Public Function FindByPath(path As String) As ToolbarFile
            Return m_files.FirstOrDefault(Function(f) String.Equals(f.Path, path, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Opens a toolbar file; Nothing when the file is not there.</summary>
        Public Function Open(path As String) As ToolbarFile
            If String.IsNullOrEmpty(path) OrElse Not IO.File.Exists(path) Then Return Nothing
            Dim f As ToolbarFile = FindByPath(path)
            If f Is Nothing Then
                f = New ToolbarFile(path)
                m_files.Add(f)
            End If
            Return f
        End Function
    End Class
End Namespace

Namespace Rhino.Commands

    Public Enum Result
        Success = 0
        Cancel = 1
        [Nothing] = 2
        Failure = 3
        UnknownCommand = 4
        CancelModelessDialog = 5
        ExitRhino = &HFFFFFFF
    End Enum

    Public Enum RunMode
        Interactive = 0
        Scripted = 1
    End Enum

    ''' <summary>A command; the host registers it under EnglishName and calls RunCommand.</summary>
    Public MustInherit Class Command
        Protected Sub New()
        End Sub

        Public MustOverride ReadOnly Property EnglishName As String

        Public Overridable ReadOnly Property LocalName As String
            Get
                Return EnglishName
            End Get
        End Property

        Protected MustOverride Function RunCommand(doc As RhinoDoc, mode As RunMode) As Result
    End Class
End Namespace
