Imports System.Reflection
Imports Microsoft.Win32

''' <summary>What the tests share: reaching a form's private controls, pumping its events, a fresh registry.</summary>
Public Module TestSupport

    ''' <summary>The registry key under which the licence keeps its values.</summary>
    Public Const LicenseRegistryPath As String = "REGISTRY_PATH_PLACEHOLDER"

    ''' <summary>Reads a private field or property (a designer's WithEvents control) by name.</summary>
    Public Function Member(Of T)(owner As Object, name As String) As T
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim type As Type = owner.GetType()
        While type IsNot Nothing
            Dim prop As PropertyInfo = type.GetProperty(name, flags Or BindingFlags.DeclaredOnly)
            If prop IsNot Nothing Then Return CType(prop.GetValue(owner), T)
            Dim field As FieldInfo = type.GetField(name, flags Or BindingFlags.DeclaredOnly)
            If field IsNot Nothing Then Return CType(field.GetValue(owner), T)
            type = type.BaseType
        End While
        Throw New MissingMemberException(owner.GetType().Name, name)
    End Function

    ''' <summary>Lets the message loop run until the condition holds or the time is up.</summary>
    Public Function PumpUntil(condition As Func(Of Boolean), Optional milliseconds As Integer = 10000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            If watch.ElapsedMilliseconds > milliseconds Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return True
    End Function

    ''' <summary>Runs the action on the first open form of the given type, once the message loop shows it.</summary>
    Public Sub WhenShown(Of TForm As Form)(action As Action(Of TForm))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If TypeOf open Is TForm AndAlso open.Visible Then
                                           timer.Stop()
                                           action(DirectCast(open, TForm))
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Answers the next file dialog (Mono's own window) with a full path.</summary>
    Public Sub AnswerFileDialog(fileName As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" AndAlso f.Visible Then
                                           timer.Stop()
                                           Dim name As ComboBox = f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList)
                                           name.Text = fileName
                                           DirectCast(f.AcceptButton, Button).PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Empties the licence's registry key, as on a machine that never ran the plug-in.</summary>
    Public Sub ClearLicenseRegistry()
        Registry.CurrentUser.DeleteSubKeyTree(LicenseRegistryPath, False)
    End Sub

    Public Function StoredLicenseValue(name As String) As String
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(LicenseRegistryPath)
            If key Is Nothing Then Return Nothing
            Return CStr(key.GetValue(name))
        End Using
    End Function
End Module

''' <summary>The host program's stand-in, started once for all tests with the plug-ins beside the tests loaded.</summary>
Public Module TestHost
    Private _host As RhinoHost.Host
    Private ReadOnly _output As New Text.StringBuilder

    Public ReadOnly Property Host As RhinoHost.Host
        Get
            If _host Is Nothing Then
                RMA.Rhino.MRhinoApp.Writer = Sub(text)
                                                 SyncLock _output
                                                     _output.Append(text)
                                                 End SyncLock
                                             End Sub
                _host = New RhinoHost.Host(New Form(), True, 0)
                Dim folder As String = IO.Path.GetDirectoryName(GetType(TestHost).Assembly.Location)
                _host.LoadPlugIn(IO.Path.Combine(folder, "RhinoNest.dll"))
                _host.LoadPlugIn(IO.Path.Combine(folder, "RhinoNestGrasshopper.dll"))
            End If
            Return _host
        End Get
    End Property

    ''' <summary>What the host printed since the last Run or TakeOutput.</summary>
    Public Function TakeOutput() As String
        Dim unused As RhinoHost.Host = Host
        SyncLock _output
            Dim text As String = _output.ToString()
            _output.Clear()
            Return text
        End SyncLock
    End Function

    ''' <summary>Runs a command line with the answers to its prompts and returns what it printed.</summary>
    Public Function Run(line As String, ParamArray answers() As String) As String
        TakeOutput()
        Host.Feed(answers)
        Host.RunLine(line)
        Return TakeOutput()
    End Function

    ''' <summary>Opens a drawing made of the given lines (the host's text format) in place of the document.</summary>
    Public Function OpenDrawing(ParamArray lines() As String) As RMA.Rhino.MRhinoDoc
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "test-drawing.txt")
        IO.File.WriteAllLines(path, lines)
        Assert.True(Host.OpenFile(path, True))
        Return Host.Document
    End Function

    ''' <summary>The document's object with the given name.</summary>
    Public Function Named(name As String) As RMA.Rhino.MRhinoObject
        Return Host.Document.Objects().Single(Function(o) o.Attributes().m_name = name)
    End Function
End Module
