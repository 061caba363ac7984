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
