' Stand-in for the CAD program itself: a console program with a hidden main window.
'   mono RhinoHost.exe [drawing.txt] [--close-dialogs SECONDS]
' (under a display; xvfb-run -a when there is none). RHINOHOST_CLOSE_DIALOGS sets the same timeout.
Imports System.Globalization

Namespace RhinoHost

    Public Module Program

        <STAThread>
        Public Function Main(args() As String) As Integer
            Dim drawing As String = Nothing
            Dim timeout As Double = 0
            Dim envTimeout As String = Environment.GetEnvironmentVariable("RHINOHOST_CLOSE_DIALOGS")
            If Not String.IsNullOrEmpty(envTimeout) Then Double.TryParse(envTimeout, NumberStyles.Float, CultureInfo.InvariantCulture, timeout)
            Dim i As Integer = 0
            While i < args.Length
                If args(i) = "--close-dialogs" AndAlso i + 1 < args.Length Then
                    Double.TryParse(args(i + 1), NumberStyles.Float, CultureInfo.InvariantCulture, timeout)
                    i += 1
                ElseIf drawing Is Nothing Then
                    drawing = args(i)
                End If
                i += 1
            End While
            If Environment.OSVersion.Platform = PlatformID.Unix AndAlso String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then
                Console.Error.WriteLine("RhinoHost needs a display: start it with xvfb-run -a mono RhinoHost.exe ...")
                Return 2
            End If

            ' Raw streams: Mono's console driver would send terminal queries and eat typed characters.
            Dim output As New IO.StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True}
            RMA.Rhino.MRhinoApp.Writer = Sub(text) output.Write(text)
            Dim input As New IO.StreamReader(Console.OpenStandardInput())

            Application.EnableVisualStyles()
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
            Dim mainWindow As New Form With {.Text = "RhinoHost", .ShowInTaskbar = False}
            Dim handle As IntPtr = mainWindow.Handle
            Dim host As New Host(mainWindow, Console.IsInputRedirected, timeout)
            RMA.Rhino.RhUtil.RhinoApp().Print("RhinoHost: the CAD program's stand-in. Type Commands for the command list, Exit to quit." & vbLf)
            host.LoadPlugIns()
            If drawing IsNot Nothing Then host.OpenFile(drawing, True)
            AddHandler Application.ThreadException, AddressOf host.ReportWindowError
            host.StartReading(input)
            host.ShowPrompt()
            Dim timer As New Timer With {.Interval = 20}
            AddHandler timer.Tick, Sub() host.Tick()
            timer.Start()
            Application.Run(New ApplicationContext())
            timer.Stop()
            host.ShutDown()
            output.Flush()
            ' Threads a plug-in left running (its update check) must not keep the program alive.
            Environment.Exit(0)
            Return 0
        End Function
    End Module
End Namespace
