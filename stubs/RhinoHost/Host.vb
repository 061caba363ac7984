' Stand-in for the CAD program itself: loads the plug-ins beside it, registers their commands and
' runs the command line read from standard input, with a few commands of its own.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports RMA.Rhino

Namespace RhinoHost

    Public Class Host
        ''' <summary>The commands the host answers itself.</summary>
        Public Shared ReadOnly OwnCommands() As String = {"Open", "Import", "Save", "List", "Print", "Options", "Grasshopper", "Commands", "Exit"}

        Private ReadOnly m_main As Form
        Private ReadOnly m_lines As New BlockingCollection(Of String)()
        Private ReadOnly m_echo As Boolean
        Private m_inputEnded As Boolean
        Private m_pending As New List(Of String)
        Private m_busy As Boolean
        Private m_exiting As Boolean
        Private m_fileName As String
        Private ReadOnly m_plugIns As New List(Of Rhino.PlugIns.PlugIn)
        Private ReadOnly m_commands As New SortedDictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly m_classNames As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly m_dialogTimeout As Double
        Private ReadOnly m_dialogSeen As New Dictionary(Of Form, DateTime)

        Public Sub New(mainWindow As Form, echoInput As Boolean, dialogTimeoutSeconds As Double)
            m_main = mainWindow
            m_echo = echoInput
            m_dialogTimeout = dialogTimeoutSeconds
            MRhinoApp.MainWindowOwner = mainWindow
            Rhino.RhinoApp.MainWindowOwner = mainWindow
            MRhinoApp.ScriptRunner = AddressOf RunScript
            Rhino.RhinoApp.ScriptRunner = AddressOf RunScript
            MRhinoApp.LineReader = AddressOf ReadLine
            If dialogTimeoutSeconds > 0 Then
                ' A timer of its own: the command timer does not fire again while a command it started runs.
                Dim watch As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler watch.Tick, Sub() WatchDialogs()
                watch.Start()
            End If
        End Sub

        Public ReadOnly Property Document As MRhinoDoc
            Get
                Return RhUtil.RhinoApp().ActiveDoc()
            End Get
        End Property

        ''' <summary>The registered command names: the host's own and the plug-ins'.</summary>
        Public ReadOnly Property CommandNames As IEnumerable(Of String)
            Get
                Return m_commands.Keys
            End Get
        End Property

        Public ReadOnly Property PlugIns As IList(Of Rhino.PlugIns.PlugIn)
            Get
                Return m_plugIns
            End Get
        End Property

        Private Shared Sub Print(text As String)
            RhUtil.RhinoApp().Print(text)
        End Sub

        Private Shared Sub PrintLine(text As String)
            MRhinoApp.EnsureNewLine()
            RhUtil.RhinoApp().Print(text & vbLf)
        End Sub

        ' ---- plug-ins ----

        ''' <summary>Loads RhinoNest.dll and RhinoNestGrasshopper.dll from the host's folder.</summary>
        Public Sub LoadPlugIns()
            Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
            For Each file As String In {"RhinoNest.dll", "RhinoNestGrasshopper.dll"}
                Dim path As String = IO.Path.Combine(folder, file)
                If IO.File.Exists(path) Then LoadPlugIn(path)
            Next
        End Sub

        Public Sub LoadPlugIn(path As String)
            Dim asm As Assembly
            Try
                asm = Assembly.LoadFrom(path)
            Catch ex As Exception
                PrintLine("Unable to load " & path & ": " & ex.Message)
                Return
            End Try
            Dim types() As Type
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            PrintLine("Loading plug-in " & IO.Path.GetFileName(path))
            For Each t As Type In types
                If t.IsAbstract OrElse Not GetType(Rhino.PlugIns.PlugIn).IsAssignableFrom(t) Then Continue For
                Try
                    Dim plugIn As Rhino.PlugIns.PlugIn = CType(Activator.CreateInstance(t, True), Rhino.PlugIns.PlugIn)
                    m_plugIns.Add(plugIn)
                    Dim onLoad As MethodInfo = GetType(Rhino.PlugIns.PlugIn).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim args() As Object = {""}
                    Dim rc As Object = onLoad.Invoke(plugIn, args)
                    If CType(rc, Rhino.PlugIns.LoadReturnCode) <> Rhino.PlugIns.LoadReturnCode.Success Then
                        PrintLine(String.Format("Plug-in {0} did not load: {1}", t.Name, args(0)))
                    End If
                Catch ex As Exception
                    PrintLine(String.Format("Plug-in {0} failed to load: {1}", t.Name, If(ex.InnerException, ex).Message))
                End Try
            Next
            Dim count As Integer = 0
            For Each t As Type In types
                If t.IsAbstract OrElse t.ContainsGenericParameters Then Continue For
                If Not GetType(MRhinoCommand).IsAssignableFrom(t) AndAlso Not GetType(Rhino.Commands.Command).IsAssignableFrom(t) Then Continue For
                If t.GetConstructor(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing) Is Nothing Then Continue For
                Dim command As Object
                Try
                    command = Activator.CreateInstance(t, True)
                Catch ex As Exception
                    PrintLine(String.Format("Command class {0} could not be created: {1}", t.Name, If(ex.InnerException, ex).Message))
                    Continue For
                End Try
                Dim name As String = CommandName(command)
                If m_commands.ContainsKey(name) OrElse OwnCommands.Contains(name, StringComparer.OrdinalIgnoreCase) Then
                    PrintLine(String.Format("Command name {0} is taken; {1} is registered as {1}", name, t.Name))
                    name = t.Name
                End If
                m_commands(name) = command
                If Not m_classNames.ContainsKey(t.Name) Then m_classNames(t.Name) = command
                count += 1
            Next
            PrintLine(String.Format("{0} commands registered from {1}", count, IO.Path.GetFileName(path)))
        End Sub

        ''' <summary>The English command name; the class name when it is empty or can't be had.</summary>
        Public Shared Function CommandName(command As Object) As String
            Dim name As String = Nothing
            Try
                If TypeOf command Is MRhinoCommand Then
                    name = CType(command, MRhinoCommand).EnglishCommandName()
                ElseIf TypeOf command Is Rhino.Commands.Command Then
                    name = CType(command, Rhino.Commands.Command).EnglishName
                End If
            Catch ex As Exception
                name = Nothing
            End Try
            If name IsNot Nothing Then name = name.Trim().TrimStart("_"c, "-"c, "!"c)
            If String.IsNullOrEmpty(name) OrElse name.Any(Function(c) Char.IsWhiteSpace(c)) Then name = command.GetType().Name
            Return name
        End Function

        Public Sub ShutDown()
            Dim onShutdown As MethodInfo = GetType(Rhino.PlugIns.PlugIn).GetMethod("OnShutdown", BindingFlags.Instance Or BindingFlags.NonPublic)
            For Each p As Rhino.PlugIns.PlugIn In m_plugIns
                Try
                    onShutdown.Invoke(p, Nothing)
                Catch ex As Exception
                End Try
            Next
        End Sub

        ' ---- input ----

        ''' <summary>Reads standard input on a background thread; the lines are taken on the UI thread.</summary>
        Public Sub StartReading(input As TextReader)
            Dim reader As New Thread(
                Sub()
                    Try
                        Do
                            Dim line As String = input.ReadLine()
                            If line Is Nothing Then Exit Do
                            m_lines.Add(line)
                        Loop
                    Catch ex As Exception
                    End Try
                    m_lines.CompleteAdding()
                End Sub)
            reader.IsBackground = True
            reader.Name = "stdin"
            reader.Start()
        End Sub

        ''' <summary>Feeds lines as if typed; for tests and scripts.</summary>
        Public Sub Feed(ParamArray lines() As String)
            For Each l As String In lines
                m_lines.Add(l)
            Next
        End Sub

        Private Sub Echo(line As String)
            If m_echo Then
                Print(line & vbLf)
            Else
                MRhinoApp.LineEntered()
            End If
        End Sub

        ''' <summary>
        ''' The next answer: a word left on the current command line first, then a line from standard
        ''' input (the message loop keeps running meanwhile). Nothing when the input has ended.
        ''' </summary>
        Public Function ReadLine() As String
            If m_pending.Count > 0 Then
                ' A word from the command line is shown at the prompt it answers.
                Dim token As String = m_pending(0)
                m_pending.RemoveAt(0)
                Print(token & vbLf)
                Return token
            End If
            Do
                Dim line As String = Nothing
                If m_lines.TryTake(line, 15) Then
                    Echo(line)
                    Return line
                End If
                If m_lines.IsCompleted Then
                    m_inputEnded = True
                    Return Nothing
                End If
                Application.DoEvents()
                WatchDialogs()
            Loop
        End Function

        ' ---- the command prompt ----

        Public Sub ShowPrompt()
            MRhinoApp.EnsureNewLine()
            Print("Command: ")
        End Sub

        ''' <summary>Called by the main window's timer: runs the next command line when idle.</summary>
        Public Sub Tick()
            If m_busy Then Return
            If m_exiting Then
                Application.ExitThread()
                Return
            End If
            Dim line As String = Nothing
            If Not m_lines.TryTake(line) Then
                If m_lines.IsCompleted Then
                    m_inputEnded = True
                    MRhinoApp.EnsureNewLine()
                    Application.ExitThread()
                End If
                Return
            End If
            m_busy = True
            Try
                Echo(line)
                RunLine(line)
            Finally
                m_busy = False
            End Try
            If m_exiting OrElse (m_inputEnded AndAlso m_lines.Count = 0) Then
                MRhinoApp.EnsureNewLine()
                Application.ExitThread()
            Else
                ShowPrompt()
            End If
        End Sub

        ''' <summary>Runs a command line: a command name, then answers to its prompts, then more commands.</summary>
        Public Function RunLine(line As String) As Boolean
            Dim saved As List(Of String) = m_pending
            m_pending = Drawing.Tokenize(line).Select(Function(t) If(String.Equals(t, "_Enter", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t, "Enter", StringComparison.OrdinalIgnoreCase), "", t)).ToList()
            Dim ok As Boolean = True
            Try
                While m_pending.Count > 0 AndAlso Not m_exiting
                    Dim name As String = m_pending(0)
                    m_pending.RemoveAt(0)
                    If name = "" Then Continue While
                    ok = RunCommand(name)
                End While
            Finally
                m_pending = saved
            End Try
            Return ok
        End Function

        ''' <summary>RhinoApp.RunScript: the script runs as a command line.</summary>
        Public Function RunScript(script As String) As Boolean
            If String.IsNullOrWhiteSpace(script) Then Return False
            Return RunLine(script)
        End Function

        ''' <summary>Runs one command by name; True when it succeeded.</summary>
        Public Function RunCommand(name As String) As Boolean
            Dim scripted As Boolean = name.StartsWith("-") OrElse name.StartsWith("_-")
            Dim bare As String = name.TrimStart("_"c, "-"c, "!"c, "'"c)
            Select Case bare.ToLowerInvariant()
                Case "open" : Return OpenCommand(True)
                Case "import" : Return OpenCommand(False)
                Case "save", "saveas" : Return SaveCommand()
                Case "list" : Return ListCommand()
                Case "print" : Return PrintCommand()
                Case "options" : Return OptionsCommand(scripted)
                Case "grasshopper" : Return GrasshopperCommand()
                Case "commands", "help" : Return CommandsCommand()
                Case "exit", "quit"
                    m_exiting = True
                    Return True
            End Select
            Dim command As Object = Nothing
            ' A command's class name works too, as a second name.
            If Not m_commands.TryGetValue(bare, command) AndAlso Not m_classNames.TryGetValue(bare, command) Then
                PrintLine("Unknown command: " & name)
                Return False
            End If
            Dim result As String
            Try
                If TypeOf command Is MRhinoCommand Then
                    Dim rc As IRhinoCommand.result = CType(command, MRhinoCommand).RunCommand(New IRhinoCommandContext(Document))
                    result = rc.ToString()
                Else
                    Dim run As MethodInfo = GetType(Rhino.Commands.Command).GetMethod("RunCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim rc As Object = run.Invoke(command, {Rhino.RhinoDoc.ActiveDoc, Rhino.Commands.RunMode.Interactive})
                    result = rc.ToString()
                End If
            Catch ex As Exception
                Dim e As Exception = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
                PrintLine(String.Format("Command {0} stopped on an error: {1}: {2}", bare, e.GetType().Name, e.Message))
                Console.Error.WriteLine(e.ToString())
                Return False
            End Try
            If Not String.Equals(result, "success", StringComparison.OrdinalIgnoreCase) Then
                PrintLine(String.Format("Command {0} ended: {1}", bare, result))
                Return False
            End If
            Return True
        End Function

        ''' <summary>An error thrown in a plug-in's window: reported as the CAD program does, and the prompt goes on.</summary>
        Public Sub ReportWindowError(sender As Object, e As ThreadExceptionEventArgs)
            PrintLine(String.Format("Error: {0}: {1}", e.Exception.GetType().Name, e.Exception.Message))
            If Not m_busy Then ShowPrompt()
        End Sub

        ' ---- the host's own commands ----

        ''' <summary>Reads a drawing: into an emptied document (Open) or added to it (Import).</summary>
        Public Function OpenFile(path As String, replace As Boolean) As Boolean
            Dim doc As MRhinoDoc = Document
            Dim message As String = Nothing
            If replace AndAlso IO.File.Exists(path) Then doc.Clear()
            Dim added As List(Of MRhinoObject) = Drawing.Read(path, doc, message)
            If added Is Nothing Then
                PrintLine(message)
                Return False
            End If
            If replace Then m_fileName = IO.Path.GetFullPath(path)
            PrintLine(String.Format("{0} objects read from {1}", added.Count, IO.Path.GetFileName(path)))
            Return True
        End Function

        Private Function OpenCommand(replace As Boolean) As Boolean
            Dim path As String = MRhinoApp.Prompt(If(replace, "File to open", "File to import"))
            If String.IsNullOrWhiteSpace(path) Then Return False
            Return OpenFile(path.Trim().Trim(""""c), replace)
        End Function

        Private Function SaveCommand() As Boolean
            Dim prompt As String = "File to save" & If(m_fileName Is Nothing, "", " <" & m_fileName & ">")
            Dim path As String = MRhinoApp.Prompt(prompt)
            If path Is Nothing Then Return False
            path = path.Trim().Trim(""""c)
            If path = "" Then path = m_fileName
            If String.IsNullOrEmpty(path) Then Return False
            Try
                Dim written As Integer = Drawing.Write(Document, path)
                m_fileName = IO.Path.GetFullPath(path)
                PrintLine(String.Format("{0} objects written to {1}", written, IO.Path.GetFileName(path)))
                Return True
            Catch ex As Exception
                PrintLine("Unable to write " & path & ": " & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>One line an object: id, kind, layer, groups, name, user strings and bounding box.</summary>
        Public Function ListText() As List(Of String)
            Dim doc As MRhinoDoc = Document
            Dim lines As New List(Of String)
            Dim objects() As MRhinoObject = doc.Objects()
            lines.Add(String.Format("{0} objects", objects.Length))
            For Each obj As MRhinoObject In objects
                Dim a As IRhinoObjectAttributes = obj.Attributes()
                Dim layer As IRhinoLayer = doc.m_layer_table(a.m_layer_index)
                Dim parts As New List(Of String) From {a.m_uuid.ToString(), Drawing.Kind(obj)}
                parts.Add("layer=" & If(layer Is Nothing, a.m_layer_index.ToString(), layer.LayerName()))
                Dim groups As New RMA.OpenNURBS.Arrayint()
                If a.GetGroupList(groups) > 0 Then
                    parts.Add("groups=" & String.Join(",", groups.Select(Function(g) If(doc.m_group_table(g) Is Nothing, g.ToString(), doc.m_group_table(g).GroupName()))))
                End If
                If Not String.IsNullOrEmpty(a.m_name) Then parts.Add("name=" & a.m_name)
                Dim keys() As String = Nothing
                a.GetUserStringKeys(keys)
                For Each key As String In keys
                    Dim value As String = Nothing
                    a.GetUserString(key, value)
                    parts.Add(key & "=" & value)
                Next
                If obj.IsHidden() Then parts.Add("hidden")
                If obj.IsLocked() Then parts.Add("locked")
                If obj.IsSelected() > 0 Then parts.Add("selected")
                parts.Add("box=" & obj.BoundingBox().ToString())
                lines.Add("  " & String.Join("  ", parts))
            Next
            Return lines
        End Function

        Private Function ListCommand() As Boolean
            For Each l As String In ListText()
                PrintLine(l)
            Next
            Return True
        End Function

        Private Function CommandsCommand() As Boolean
            PrintLine("Host commands: " & String.Join(" ", OwnCommands))
            PrintLine("Plug-in commands (class name in brackets when it differs; both names work):")
            For Each kv As KeyValuePair(Of String, Object) In m_commands
                Dim className As String = kv.Value.GetType().Name
                PrintLine("  " & kv.Key & If(String.Equals(className, kv.Key, StringComparison.OrdinalIgnoreCase), "", " (" & className & ")"))
            Next
            Return True
        End Function

        ''' <summary>The options pages the plug-ins give.</summary>
        Public Function OptionsPages() As List(Of Rhino.UI.OptionsDialogPage)
            Dim pages As New List(Of Rhino.UI.OptionsDialogPage)
            Dim method As MethodInfo = GetType(Rhino.PlugIns.PlugIn).GetMethod("OptionsDialogPages", BindingFlags.Instance Or BindingFlags.NonPublic)
            For Each p As Rhino.PlugIns.PlugIn In m_plugIns
                Try
                    method.Invoke(p, {pages})
                Catch ex As Exception
                    Dim e As Exception = If(ex.InnerException, ex)
                    PrintLine(String.Format("Options pages of {0} failed: {1}: {2}", p.GetType().Name, e.GetType().Name, e.Message))
                End Try
            Next
            Return pages
        End Function

        ''' <summary>Shows the options window (modeless, owned by the main window); -Options also prints the pages' text.</summary>
        Private Function OptionsCommand(printText As Boolean) As Boolean
            Dim pages As List(Of Rhino.UI.OptionsDialogPage) = OptionsPages()
            Dim window As New OptionsWindow(pages)
            window.Show(m_main)
            PrintLine(String.Format("Options window shown with {0} plug-in page(s): {1}", pages.Count, String.Join(", ", pages.Select(Function(p) p.EnglishPageTitle))))
            If printText Then
                For Each p As Rhino.UI.OptionsDialogPage In pages
                    Dim control As Control = TryCast(window.PageControlOf(p), Control)
                    If control Is Nothing Then Continue For
                    PrintLine("[" & p.EnglishPageTitle & "] " & control.GetType().Name)
                    For Each line As String In OptionsWindow.ControlTexts(control)
                        PrintLine("  " & line)
                    Next
                Next
            End If
            Return True
        End Function

        ' ---- unattended runs ----

        ''' <summary>
        ''' With a dialog timeout set, closes (as Cancel) a modal window that has been open that long, so
        ''' that a run fed from a script does not wait for a click.
        ''' </summary>
        Private Sub WatchDialogs()
            If m_dialogTimeout <= 0 Then Return
            Dim now As DateTime = DateTime.Now
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                If f Is m_main OrElse Not f.Modal OrElse Not f.Visible Then Continue For
                Dim seen As DateTime
                If Not m_dialogSeen.TryGetValue(f, seen) Then
                    m_dialogSeen(f) = now
                ElseIf (now - seen).TotalSeconds >= m_dialogTimeout Then
                    m_dialogSeen.Remove(f)
                    PrintLine(String.Format("(dialog ""{0}"" closed after {1} s)", f.Text, m_dialogTimeout))
                    f.DialogResult = DialogResult.Cancel
                    f.Close()
                End If
            Next
        End Sub
    End Class
End Namespace
