Imports System.IO

Namespace CurveTools

    ''' <summary>The product's name, the machine's identity and where the registration form lies.</summary>
    Public NotInheritable Class PathSettings
        Private Sub New()
        End Sub

        Public Const ProductName As String = "RhinoNest"

        ''' <summary>The plug-in's base path; the load hook sets it.</summary>
        Public Shared Property BasePath As String

        ''' <summary>The machine the licence is registered on, as the licence server knows it.</summary>
        Public Shared ReadOnly Property CautionPath As String
            Get
                Return Environment.MachineName
            End Get
        End Property

        ''' <summary>
        ''' The registration (release) form beside the plug-in; False, with path left as it was, when
        ''' the file is not there.
        ''' </summary>
        Public Shared Function GetRegPath(ByRef path As String) As Boolean
            Dim formPath As String = IO.Path.Combine(AppHost.ApplicationHost.Info.DirectoryPath, "ReleaseForm.rtf")
            If Not File.Exists(formPath) Then Return False
            path = formPath
            Return True
        End Function
    End Class
End Namespace

Namespace AppHost

    ''' <summary>The plug-in assembly as its host loaded it.</summary>
    Friend Module ApplicationHost
        Public ReadOnly Property Info As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(ApplicationHost).Assembly)
    End Module
End Namespace
