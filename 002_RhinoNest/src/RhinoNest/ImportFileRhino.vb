Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RhinoNestTools
Imports System.Windows.Forms
Imports TDMTools
Imports CurveTools

Namespace RhinoNest
Public Class RhinoNestImportByFile
    Inherits MRhinoScriptCommand
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("62D145C2-F25B-4E48-9EDC-38F99BBB0451")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("Import file to Rhino")
    End Function

    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("Import file to Rhino")
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        'CHECK LICENSE
        If (Not GlobalFunction.license.IsValid()) Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure

        End If
        Dim openFileDialog1 As New OpenFileDialog()
        Dim vFilePath As String
        Dim vCommand As String
        Dim passed As Integer
        Dim failed As Integer

        openFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
        openFileDialog1.Filter = CurveGeometryHelpers.GetLocalizedString("All files (*.*)|*.*|Dxf files (*.dxf)|*.dxf|Dwg files (*.dwg)|*.dwg")

        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        openFileDialog1.Multiselect = True

        If (openFileDialog1.ShowDialog() = DialogResult.OK) Then
            Dim vFilePaths() As String = openFileDialog1.FileNames
            For Each vFilePath In vFilePaths
                If vFilePath.EndsWith("nst") Then
                    vCommand = "-_Import """ & vFilePath & """"
                Else
                    vCommand = "-_Import """ & vFilePath & """ _Enter"
                End If

                If RhUtil.RhinoApp.RunScript(vCommand, 0) Then
                    passed = passed + 1
                Else
                    failed = failed + 1
                End If
            Next
            RhUtil.RhinoApp.RunScript("_substitutedwgfont", 0)

            Dim str As String = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14645)) & StringResources2.GetString(601), passed, failed)
            RhUtil.RhinoApp.Print(str)
        End If


        Return IRhinoCommand.result.success
    End Function
End Class
Public Class RhinoNestImportByFolder
    Inherits MRhinoScriptCommand
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("5EED1493-7B85-4BA3-A478-4F4E59DBB2CC")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("Import folder to Rhino")
    End Function

    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("Import folder to Rhino")
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        'CHECK LICENSE
        If (Not GlobalFunction.license.IsValid()) Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure

        End If

        Dim folderBrowserDialog1 As New FolderBrowserDialog()
        Dim vFilePaths() As String
        Dim vCommand As String
        Dim passed As Integer
        Dim failed As Integer
        With folderBrowserDialog1
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = "C: "
            .Description = CurveGeometryHelpers.GetLocalizedString("Select a file...")
        End With

        If (folderBrowserDialog1.ShowDialog() = DialogResult.OK) Then
            vFilePaths = System.IO.Directory.GetFiles(folderBrowserDialog1.SelectedPath)
            For Each vFilePath In vFilePaths
                If vFilePath.EndsWith("nst") Or vFilePath.EndsWith("dxf") Or vFilePath.EndsWith("dwg") Or vFilePath.EndsWith("NC") Or vFilePath.EndsWith(StringResources2.GetString(14915)) Then
                    If vFilePath.EndsWith("nst") Then
                        vCommand = "-_Import """ & vFilePath & """"
                    Else
                        vCommand = "-_Import """ & vFilePath & """ _Enter"
                    End If

                    If RhUtil.RhinoApp.RunScript(vCommand, 0) Then
                        passed = passed + 1
                    Else
                        RhUtil.RhinoApp.Print(String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14922)) & vFilePath & StringResources2.GetString(601)))
                        failed = failed + 1
                    End If
                Else
                    RhUtil.RhinoApp.Print(String.Format(vFilePath & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(14961)) & StringResources2.GetString(601)))
                    failed = failed + 1
                End If


            Next
            RhUtil.RhinoApp.RunScript("_substitutedwgfont", 0)

            Dim str As String = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(15002)) & StringResources2.GetString(601), passed, failed)
            RhUtil.RhinoApp.Print(str)
        End If


        Return IRhinoCommand.result.success
    End Function
End Class

End Namespace
