' Stand-in for the host's newer SDK (RhinoCommon), which can't be had here: the host program
' (stubs/RhinoHost) plays the host and hands its main window and script runner in; the host keeps
' no real toolbars, it only remembers the toolbar files opened.
Namespace Rhino

    Public NotInheritable Class RhinoApp
        Private Sub New()
        End Sub

        ''' <summary>The host's main window; set by the host program.</summary>
        Public Shared Property MainWindowOwner As IWin32Window

        ''' <summary>Runs a command line in the host; set by the host program.</summary>
        Public Shared Property ScriptRunner As Func(Of String, Boolean)

        Public Shared Function MainWindow() As IWin32Window
            Return MainWindowOwner
        End Function

        Public Shared Function RunScript(script As String, echo As Boolean) As Boolean
            If ScriptRunner Is Nothing Then Return False
            Return ScriptRunner(script)
        End Function

        Private Shared ReadOnly s_toolbarFiles As New UI.ToolbarFileCollection()

        ''' <summary>The toolbar files the host has open.</summary>
        Public Shared ReadOnly Property ToolbarFiles As UI.ToolbarFileCollection
            Get
                Return s_toolbarFiles
            End Get
        End Property
    End Class
End Namespace
