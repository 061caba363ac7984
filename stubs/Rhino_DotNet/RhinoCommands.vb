' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.Rhino): commands and the command
' line prompts. Each prompt reads one line from the host: object ids (or unique id beginnings, or
' object names) or "all", an option name or name=value, a number, a string, an empty line for
' Enter, "Esc" to cancel.
Imports System.Globalization
Imports RMA.OpenNURBS

Namespace RMA.Rhino

    Public Class IRhinoCommand
        Public Enum result As Integer
            success = 0
            cancel = 1
            [nothing] = 2
            failure = 3
            unknown_command = 4
            exit_rhino = &HFFFFFFF
        End Enum
    End Class

    Public MustInherit Class MRhinoCommand
        Inherits IRhinoCommand

        Public MustOverride Function CommandUUID() As Guid
        Public Overridable Function EnglishCommandName() As String
            Return ""
        End Function
        Public Overridable Function LocalCommandName() As String
            Return EnglishCommandName()
        End Function
        Public MustOverride Function RunCommand(context As IRhinoCommandContext) As IRhinoCommand.result
    End Class

    Public MustInherit Class MRhinoScriptCommand
        Inherits MRhinoCommand
    End Class

    Public MustInherit Class MRhinoTestCommand
        Inherits MRhinoCommand
    End Class

    Public Class IRhinoCommandContext
        Public m_doc As MRhinoDoc

        Public Sub New(doc As MRhinoDoc)
            m_doc = doc
        End Sub
        Public Function Document() As MRhinoDoc
            Return m_doc
        End Function
    End Class

    Public Class MRhinoCommandOptionName
        Friend ReadOnly m_english As String
        Public Sub New(englishName As String, Optional localName As String = Nothing)
            m_english = If(englishName, "")
        End Sub
    End Class

    Public Class MRhinoCommandOptionValue
        Friend ReadOnly m_english As String
        Public Sub New(englishValue As String, Optional localValue As String = Nothing)
            m_english = If(englishValue, "")
        End Sub
    End Class

    ''' <summary>The option the user picked at the last prompt.</summary>
    Public Class IRhinoCommandOption
        Public m_option_index As Integer
        Public m_english_option_name As String = ""
        Public m_list_option_current As Integer = -1
        Public m_number_option_value As Double
        Public m_toggle_value As Boolean
    End Class

    Public Class IRhinoGet
        Public Enum result As Integer
            no_result = 0
            cancel = 1
            [nothing] = 2
            [option] = 3
            number = 4
            color = 5
            undo = 6
            miss = 7
            point = 8
            point2d = 9
            line2d = 10
            rect2d = 11
            [object] = 12
            [string] = 13
        End Enum
    End Class

    ''' <summary>The common part of every prompt: its text, its options and how an answer is read.</summary>
    Public Class MRhinoGet
        Inherits IRhinoGet

        Public Class DoubleOption
            Public Property Value As Double
            Public Sub New(value As Double)
                Me.Value = value
            End Sub
        End Class

        Public Class IntegerOption
            Public Property Value As Integer
            Public Sub New(value As Integer)
                Me.Value = value
            End Sub
        End Class

        Public Class BooleanOption
            Public Property Value As Boolean
            Public Sub New(value As Boolean)
                Me.Value = value
            End Sub
        End Class

        Private Enum OptionKind
            Plain
            Number
            List
            Toggle
        End Enum

        Private Class OptionEntry
            Public Kind As OptionKind
            Public Name As String
            Public Values As String()
            Public Current As Integer
            Public Number As DoubleOption
            Public IntegerValue As IntegerOption
            Public Minimum As Double = Double.MinValue
            Public Maximum As Double = Double.MaxValue
            Public IsInteger As Boolean
            Public Toggle As BooleanOption
            Public ToggleValue As Boolean
        End Class

        Private m_prompt As String = ""
        Private ReadOnly m_options As New List(Of OptionEntry)
        Private m_option As IRhinoCommandOption
        Friend m_accept_nothing As Boolean
        Friend m_accept_number As Boolean
        Friend m_accept_string As Boolean
        Friend m_result As result = result.no_result
        Private m_number As Double
        Private m_string As String

        Public Sub SetCommandPrompt(prompt As String)
            m_prompt = If(prompt, "")
        End Sub
        Public Sub AcceptNothing(Optional bAcceptNothing As Boolean = True)
            m_accept_nothing = bAcceptNothing
        End Sub
        Public Sub AcceptNumber(Optional bAcceptNumber As Boolean = True, Optional bAcceptZero As Boolean = True)
            m_accept_number = bAcceptNumber
        End Sub
        Public Sub AcceptString(Optional bAcceptString As Boolean = True)
            m_accept_string = bAcceptString
        End Sub

        Public Sub ClearCommandOptions()
            m_options.Clear()
        End Sub

        Private Function AddOption(entry As OptionEntry) As Integer
            m_options.Add(entry)
            Return m_options.Count
        End Function

        Public Function AddCommandOption(name As MRhinoCommandOptionName, Optional value As MRhinoCommandOptionValue = Nothing) As Integer
            Return AddOption(New OptionEntry With {.Kind = OptionKind.Plain, .Name = name.m_english})
        End Function

        Public Function AddCommandOptionNumber(name As MRhinoCommandOptionName, numberValue As DoubleOption, Optional prompt As String = Nothing, Optional bIntegerInput As Boolean = False, Optional lowerLimit As Double = Double.MinValue, Optional upperLimit As Double = Double.MaxValue) As Integer
            Return AddOption(New OptionEntry With {.Kind = OptionKind.Number, .Name = name.m_english, .Number = numberValue, .IsInteger = bIntegerInput, .Minimum = lowerLimit, .Maximum = upperLimit})
        End Function

        Public Function AddCommandOptionList(name As MRhinoCommandOptionName, listValues() As MRhinoCommandOptionValue, listCurrentIndex As Integer) As Integer
            Dim values As String() = If(listValues, New MRhinoCommandOptionValue() {}).Select(Function(v) v.m_english).ToArray()
            Return AddOption(New OptionEntry With {.Kind = OptionKind.List, .Name = name.m_english, .Values = values, .Current = listCurrentIndex})
        End Function

        Public Function AddCommandOptionToggle(name As MRhinoCommandOptionName, offValue As MRhinoCommandOptionValue, onValue As MRhinoCommandOptionValue, bCurrentValue As Boolean, Optional toggleValue As BooleanOption = Nothing) As Integer
            Return AddOption(New OptionEntry With {.Kind = OptionKind.Toggle, .Name = name.m_english, .Values = {offValue.m_english, onValue.m_english}, .Toggle = toggleValue, .ToggleValue = bCurrentValue})
        End Function

        Public Function [Option]() As IRhinoCommandOption
            Return m_option
        End Function
        Public Function OptionIndex() As Integer
            Return If(m_option Is Nothing, -1, m_option.m_option_index)
        End Function
        Public Function Number() As Double
            Return m_number
        End Function
        Public Function [String]() As String
            Return m_string
        End Function
        Public Function Result() As result
            Return m_result
        End Function
        Public Function GetResult() As result
            Return m_result
        End Function

        ''' <summary>Cancel and Enter end the command as such; everything else lets it go on.</summary>
        Public Function CommandResult() As IRhinoCommand.result
            Select Case m_result
                Case result.cancel, result.no_result
                    Return IRhinoCommand.result.cancel
                Case result.nothing
                    Return IRhinoCommand.result.nothing
                Case Else
                    Return IRhinoCommand.result.success
            End Select
        End Function

        ' ---- the command line ----

        Private Function OptionToken(i As Integer) As String
            Dim name As String = New String(m_options(i).Name.Where(Function(c) Not Char.IsWhiteSpace(c) AndAlso c <> "="c).ToArray())
            If name = "" Then name = "Option" & (i + 1).ToString()
            Return name
        End Function

        Private Function ValueToken(value As String) As String
            Dim v As String = New String(If(value, "").Where(Function(c) Not Char.IsWhiteSpace(c)).ToArray())
            Return If(v = "", "-", v)
        End Function

        Private Function OptionText(i As Integer) As String
            Dim o As OptionEntry = m_options(i)
            Select Case o.Kind
                Case OptionKind.Number
                    Return OptionToken(i) & "=" & FormatNumber(o.Number.Value)
                Case OptionKind.List
                    Dim v As String = If(o.Current >= 0 AndAlso o.Current < o.Values.Length, ValueToken(o.Values(o.Current)), "")
                    Return OptionToken(i) & "=" & v
                Case OptionKind.Toggle
                    Return OptionToken(i) & "=" & ValueToken(o.Values(If(ToggleState(o), 1, 0)))
                Case Else
                    Return OptionToken(i)
            End Select
        End Function

        Private Shared Function ToggleState(o As OptionEntry) As Boolean
            Return If(o.Toggle IsNot Nothing, o.Toggle.Value, o.ToggleValue)
        End Function

        Friend Shared Function FormatNumber(d As Double) As String
            Return d.ToString("0.######", CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function TryParseNumber(s As String, ByRef value As Double) As Boolean
            Return Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, value)
        End Function

        ''' <summary>Prints the prompt with its options and reads a line; Nothing means cancel.</summary>
        Friend Function ReadAnswer(Optional extra As String = Nothing) As String
            Dim text As String = m_prompt
            If m_options.Count > 0 Then
                text &= " ( " & String.Join("  ", Enumerable.Range(0, m_options.Count).Select(Function(i) OptionText(i))) & " )"
            End If
            If Not String.IsNullOrEmpty(extra) Then text &= " " & extra
            Dim line As String = MRhinoApp.Prompt(text.Trim())
            If line Is Nothing Then Return Nothing
            line = line.Trim()
            If String.Equals(line, "esc", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(line, "escape", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(line, "_cancel", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Return line
        End Function

        ''' <summary>
        ''' Reads the answer as an option when it names one; True when it did (the option's value is
        ''' set, asking for it when only the name came). cancelled is set when that question was cancelled.
        ''' </summary>
        Friend Function TryOption(answer As String, ByRef cancelled As Boolean) As Boolean
            Dim name As String = answer, value As String = Nothing
            Dim eq As Integer = answer.IndexOf("="c)
            If eq > 0 Then
                name = answer.Substring(0, eq).Trim() : value = answer.Substring(eq + 1).Trim()
            End If
            name = name.TrimStart("_"c, "-"c)
            Dim index As Integer = -1
            For i As Integer = 0 To m_options.Count - 1
                If String.Equals(OptionToken(i), name, StringComparison.OrdinalIgnoreCase) Then index = i : Exit For
            Next
            If index < 0 AndAlso name.Length > 0 Then
                Dim matches As New List(Of Integer)
                For i As Integer = 0 To m_options.Count - 1
                    If OptionToken(i).StartsWith(name, StringComparison.OrdinalIgnoreCase) Then matches.Add(i)
                Next
                If matches.Count = 1 Then index = matches(0)
            End If
            If index < 0 Then Return False
            Dim o As OptionEntry = m_options(index)
            Dim picked As New IRhinoCommandOption With {.m_option_index = index + 1, .m_english_option_name = o.Name}
            Select Case o.Kind
                Case OptionKind.Number
                    Dim d As Double = o.Number.Value
                    Do
                        If value Is Nothing Then
                            value = MRhinoApp.Prompt(OptionToken(index) & " <" & FormatNumber(o.Number.Value) & ">")
                            If value Is Nothing OrElse String.Equals(value.Trim(), "esc", StringComparison.OrdinalIgnoreCase) Then cancelled = True : Return True
                            value = value.Trim()
                            If value = "" Then value = FormatNumber(o.Number.Value)
                        End If
                        If TryParseNumber(value, d) AndAlso d >= o.Minimum AndAlso d <= o.Maximum Then Exit Do
                        MRhinoApp.EnsureNewLine()
                        MRhinoApp.Write("Number between " & FormatNumber(Math.Max(o.Minimum, -1.0E+300)) & " and " & FormatNumber(Math.Min(o.Maximum, 1.0E+300)) & " expected." & vbLf)
                        value = Nothing
                    Loop
                    If o.IsInteger Then d = Math.Round(d)
                    o.Number.Value = d
                    If o.IntegerValue IsNot Nothing Then o.IntegerValue.Value = CInt(d)
                    picked.m_number_option_value = d
                Case OptionKind.List
                    Do
                        If value Is Nothing Then
                            Dim choices As String = String.Join(" ", o.Values.Select(Function(v) ValueToken(v)))
                            Dim cur As String = If(o.Current >= 0 AndAlso o.Current < o.Values.Length, ValueToken(o.Values(o.Current)), "")
                            value = MRhinoApp.Prompt(OptionToken(index) & " <" & cur & "> ( " & choices & " )")
                            If value Is Nothing OrElse String.Equals(value.Trim(), "esc", StringComparison.OrdinalIgnoreCase) Then cancelled = True : Return True
                            value = value.Trim()
                            If value = "" Then value = cur
                        End If
                        Dim found As Integer = -1
                        For i As Integer = 0 To o.Values.Length - 1
                            If String.Equals(ValueToken(o.Values(i)), value, StringComparison.OrdinalIgnoreCase) Then found = i : Exit For
                        Next
                        If found < 0 Then
                            Dim n As Integer
                            If Integer.TryParse(value, n) AndAlso n >= 0 AndAlso n < o.Values.Length AndAlso Not o.Values.Any(Function(v) ValueToken(v) = value) Then found = n
                        End If
                        If found >= 0 Then
                            o.Current = found
                            Exit Do
                        End If
                        MRhinoApp.EnsureNewLine()
                        MRhinoApp.Write("Unknown value " & value & "." & vbLf)
                        value = Nothing
                    Loop
                    picked.m_list_option_current = o.Current
                Case OptionKind.Toggle
                    Dim state As Boolean = ToggleState(o)
                    If value Is Nothing Then
                        state = Not state
                    ElseIf String.Equals(ValueToken(o.Values(1)), value, StringComparison.OrdinalIgnoreCase) Then
                        state = True
                    ElseIf String.Equals(ValueToken(o.Values(0)), value, StringComparison.OrdinalIgnoreCase) Then
                        state = False
                    Else
                        Dim b As Boolean
                        If Boolean.TryParse(value, b) Then state = b Else state = Not state
                    End If
                    o.ToggleValue = state
                    If o.Toggle IsNot Nothing Then o.Toggle.Value = state
                    picked.m_toggle_value = state
            End Select
            m_option = picked
            Return True
        End Function

        ''' <summary>The answers every prompt understands: Esc, Enter, options, numbers and strings.</summary>
        Friend Function CommonAnswer(answer As String, ByRef res As result) As Boolean
            If answer Is Nothing Then
                res = result.cancel : Return True
            End If
            If answer = "" Then
                res = If(m_accept_nothing, result.nothing, result.cancel) : Return True
            End If
            Dim cancelled As Boolean
            If TryOption(answer, cancelled) Then
                res = If(cancelled, result.cancel, result.option) : Return True
            End If
            Dim d As Double
            If m_accept_number AndAlso TryParseNumber(answer, d) Then
                m_number = d
                res = result.number : Return True
            End If
            Return False
        End Function

        Friend Function AcceptAsString(answer As String, ByRef res As result) As Boolean
            If Not m_accept_string Then Return False
            m_string = answer
            res = result.string
            Return True
        End Function

        Friend Sub Unknown(answer As String)
            MRhinoApp.EnsureNewLine()
            MRhinoApp.Write("Unknown command option or input: " & answer & vbLf)
        End Sub
    End Class

    Public Class MRhinoGetOption
        Inherits MRhinoGet

        Public Function GetOption() As IRhinoGet.result
            Do
                Dim answer As String = ReadAnswer()
                Dim res As result
                If CommonAnswer(answer, res) OrElse AcceptAsString(answer, res) Then
                    m_result = res
                    Return res
                End If
                Unknown(answer)
            Loop
        End Function
    End Class

    Public Class MRhinoGetPoint
        Inherits MRhinoGet

        Private m_point As New On3dPoint()

        ''' <summary>Reads a point written x,y,z (or x,y).</summary>
        Public Function GetPoint() As IRhinoGet.result
            Do
                Dim answer As String = ReadAnswer()
                Dim res As result
                If CommonAnswer(answer, res) Then
                    m_result = res
                    Return res
                End If
                Dim parts() As String = answer.Split(","c)
                Dim c(2) As Double
                Dim ok As Boolean = parts.Length = 2 OrElse parts.Length = 3
                For i As Integer = 0 To parts.Length - 1
                    If Not ok OrElse Not TryParseNumber(parts(i).Trim(), c(i)) Then ok = False
                Next
                If ok Then
                    m_point = New On3dPoint(c(0), c(1), c(2))
                    m_result = result.point
                    Return m_result
                End If
                If AcceptAsString(answer, res) Then
                    m_result = res
                    Return res
                End If
                Unknown(answer)
            Loop
        End Function

        Public Function Point() As On3dPoint
            Return Constrained(m_point)
        End Function
    End Class

    Public Class IRhinoGetObject
        Inherits MRhinoGet

        <Flags>
        Public Enum GEOMETRY_TYPE_FILTER As UInteger
            any_object = 0UI
            point_object = 1UI
            pointset_object = 2UI
            curve_object = 4UI
            surface_object = 8UI
            polysrf_filter = 16UI
            mesh_object = 32UI
            annotation_object = 512UI
            instance_reference = 4096UI
            textdot_object = 8192UI
        End Enum
    End Class

    Public Class MRhinoGetObject
        Inherits IRhinoGetObject

        Private m_filter As GEOMETRY_TYPE_FILTER = GEOMETRY_TYPE_FILTER.any_object
        Private m_preselect As Boolean = True
        Private m_group_select As Boolean
        Private ReadOnly m_objects As New List(Of MRhinoObjRef)

        Public Sub SetGeometryFilter(filter As GEOMETRY_TYPE_FILTER)
            m_filter = filter
        End Sub
        Public Sub SetGeometryFilter(filters() As GEOMETRY_TYPE_FILTER)
            m_filter = GEOMETRY_TYPE_FILTER.any_object
            If filters Is Nothing Then Return
            For Each f As GEOMETRY_TYPE_FILTER In filters
                m_filter = m_filter Or f
            Next
        End Sub
        Public Function GeometryFilter() As GEOMETRY_TYPE_FILTER
            Return m_filter
        End Function

        Public Sub EnablePreSelect(Optional bEnable As Boolean = True, Optional bIgnoreUnacceptablePreselectedObjects As Boolean = True)
            m_preselect = bEnable
        End Sub
        Public Sub EnablePostSelect(Optional bEnable As Boolean = True)
        End Sub
        Public Sub EnableSubObjectSelect(Optional bEnable As Boolean = True)
        End Sub
        Public Sub EnableGroupSelect(Optional bEnable As Boolean = True)
            m_group_select = bEnable
        End Sub

        Public Function ObjectCount() As Integer
            Return m_objects.Count
        End Function
        Public Function [Object](index As Integer) As MRhinoObjRef
            If index < 0 OrElse index >= m_objects.Count Then Return Nothing
            Return m_objects(index)
        End Function

        Friend Function Accepts(o As MRhinoObject) As Boolean
            If o Is Nothing OrElse o.m_deleted OrElse Not o.IsSelectable() Then Return False
            If m_filter = GEOMETRY_TYPE_FILTER.any_object Then Return True
            Dim f As GEOMETRY_TYPE_FILTER
            Select Case o.ObjectType()
                Case IOn.object_type.curve_object : f = GEOMETRY_TYPE_FILTER.curve_object
                Case IOn.object_type.point_object : f = GEOMETRY_TYPE_FILTER.point_object
                Case IOn.object_type.mesh_object : f = GEOMETRY_TYPE_FILTER.mesh_object
                Case IOn.object_type.annotation_object : f = GEOMETRY_TYPE_FILTER.annotation_object
                Case IOn.object_type.textdot_object : f = GEOMETRY_TYPE_FILTER.textdot_object
                Case IOn.object_type.brep_object
                    Dim b As IOnBrep = TryCast(o.Geometry(), IOnBrep)
                    f = If(b IsNot Nothing AndAlso b.m_F.Count() = 1, GEOMETRY_TYPE_FILTER.surface_object, GEOMETRY_TYPE_FILTER.polysrf_filter)
                Case Else : Return False
            End Select
            Return (m_filter And f) <> 0
        End Function

        ''' <summary>
        ''' Asks for objects: "all", ids, unique id beginnings (4 characters or more) or object names,
        ''' several on a line. Objects already selected are taken without asking when pre-selection is on.
        ''' </summary>
        Public Function GetObjects(minimumNumber As Integer, maximumNumber As Integer) As IRhinoGet.result
            m_objects.Clear()
            Dim doc As MRhinoDoc = RhUtil.RhinoApp().ActiveDoc()
            If m_preselect Then
                Dim pre As List(Of MRhinoObject) = doc.Objects().Where(Function(o) o.m_selected > 0 AndAlso Accepts(o)).ToList()
                If pre.Count > 0 AndAlso pre.Count >= minimumNumber Then
                    Take(pre, maximumNumber)
                    m_result = result.object
                    Return m_result
                End If
            End If
            Dim extra As String = If(m_objects.Count = 0, "(ids, names or all)", Nothing)
            Do
                Dim answer As String = ReadAnswer(extra)
                Dim res As result
                If CommonAnswer(answer, res) Then
                    m_result = res
                    Return res
                End If
                Dim picked As New List(Of MRhinoObject)
                Dim failedToken As String = Nothing
                For Each token As String In answer.Split(New Char() {" "c, ","c, ";"c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                    Dim matches As List(Of MRhinoObject) = Match(doc, token)
                    If matches.Count = 0 Then failedToken = token : Exit For
                    For Each o As MRhinoObject In matches
                        If Not picked.Contains(o) Then picked.Add(o)
                    Next
                Next
                If failedToken Is Nothing AndAlso picked.Count > 0 Then
                    If m_group_select Then
                        For Each o As MRhinoObject In picked.ToArray()
                            For Each g As Integer In o.m_attributes.m_groups
                                For Each m As MRhinoObject In doc.Objects()
                                    If m.m_attributes.m_groups.Contains(g) AndAlso Accepts(m) AndAlso Not picked.Contains(m) Then picked.Add(m)
                                Next
                            Next
                        Next
                    End If
                    If picked.Count >= Math.Max(1, minimumNumber) Then
                        Take(picked, maximumNumber)
                        m_result = result.object
                        Return m_result
                    End If
                    MRhinoApp.EnsureNewLine()
                    MRhinoApp.Write(String.Format("Select at least {0} objects.", minimumNumber) & vbLf)
                    Continue Do
                End If
                If AcceptAsString(answer, res) Then
                    m_result = res
                    Return res
                End If
                If failedToken IsNot Nothing Then
                    MRhinoApp.EnsureNewLine()
                    MRhinoApp.Write("No acceptable object matches " & failedToken & "." & vbLf)
                Else
                    Unknown(answer)
                End If
            Loop
        End Function

        Public Function GetObjects() As IRhinoGet.result
            Return GetObjects(1, 0)
        End Function

        Private Sub Take(objects As List(Of MRhinoObject), maximumNumber As Integer)
            For Each o As MRhinoObject In objects
                If maximumNumber > 0 AndAlso m_objects.Count >= maximumNumber Then Exit For
                m_objects.Add(New MRhinoObjRef(o))
            Next
        End Sub

        Private Function Match(doc As MRhinoDoc, token As String) As List(Of MRhinoObject)
            Dim all As MRhinoObject() = doc.Objects()
            If String.Equals(token, "all", StringComparison.OrdinalIgnoreCase) Then Return all.Where(Function(o) Accepts(o)).ToList()
            Dim id As Guid
            If Guid.TryParse(token, id) Then Return all.Where(Function(o) o.m_attributes.m_uuid = id AndAlso Accepts(o)).ToList()
            If token.Length >= 4 Then
                Dim byPrefix As List(Of MRhinoObject) = all.Where(Function(o) o.m_attributes.m_uuid.ToString().StartsWith(token, StringComparison.OrdinalIgnoreCase)).ToList()
                If byPrefix.Count = 1 Then Return byPrefix.Where(Function(o) Accepts(o)).ToList()
            End If
            Return all.Where(Function(o) String.Equals(o.m_attributes.m_name, token, StringComparison.OrdinalIgnoreCase) AndAlso Accepts(o)).ToList()
        End Function
    End Class
End Namespace
