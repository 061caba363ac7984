' Wraps a native nesting library: the class collects outlines with copy counts, spacing,
' precision, time, criterion and a sheet rectangle, sends them to the native side and reads back
' one placement record per placed copy. DoNest picks the 32- or 64-bit entry points by pointer
' size and flattens each outline into a fixed 2000-double buffer. It then loops once per sheet:
' register the sheet, reload the remaining objects, initialise, set the criterion, call
' allocation, consume placed copies and append Result rows tagged with the pass index. All
' settings live in private fields behind properties and must be set, Sheet included, before
' DoNest.
Imports System.Runtime.InteropServices

Namespace RhinoNestTools
Public Class RhinoNestNesting
    ''' <summary>
    ''' Set to True by DoNest just before the native allocation call.
    ''' </summary>
    Dim nestInProgress As Boolean = False
    Dim resetInProgress As Boolean = False

#Region "class variables"
    ''' <summary>
    ''' Input items for DoNest; any item whose Curve has fewer than three points is skipped there
    ''' and produces no Result.
    ''' </summary>
    Public ObjectList As List(Of RhinoNestObject)
    Private criteri As GlobalNestingCriterion
    Private c_item_item As Double
    Private c_item_sheet As Double
    Private dec_precission As Double
    Private temps As Integer
    Private multi_sheet As Boolean
    ''' <summary>
    ''' Backs LimitVariants and is passed as the third argument of dllinit on every pass.
    ''' </summary>
    Private multinst As Integer
    ''' <summary>
    ''' If still empty when DoNest reaches its first pass, it is filled with a QM_INV folder under
    ''' the roaming ApplicationData path, and the folder is created if missing.
    ''' </summary>
    Private work_path As String

    ''' <summary>
    ''' One entry is added per DoNest pass, built from the Sheet position at that moment, so with
    ''' Multisheet the entries have successive origins; GetSheetResult exposes them.
    ''' </summary>
    Private res_sheets_list As List(Of RhinoNestSheet)
    Private mlm As License
#End Region

#Region "Dll Call - Private Declaretions"
    ''' <summary>
    ''' Each native entry point is declared twice with the same Alias, once from the x64 subfolder
    ''' and once from the x86 one, so the export resolves from the DLL matching the process bitness;
    ''' DoNest chooses between the pairs through IntPtr.Size. Declare strings are marshalled as ANSI
    ''' by default.
    ''' </summary>
    Private Declare Sub dllinit_x64 Lib "x64\RhinoNestKernel.dll" Alias "dllinit" (ByVal angle As Single, ByVal dec_dist As Single, ByVal multinst As Integer, ByVal work_folder As String)
    Private Declare Sub autocalc_x64 Lib "x64\RhinoNestKernel.dll" Alias "autocalc" (ByVal condition As Integer)
    Private Declare Sub setsheet_x64 Lib "x64\RhinoNestKernel.dll" Alias "setsheet" (ByVal ssheet As NativeSheet)
    ''' <summary>
    ''' NestingObjects goes by value, with its punts array inlined as 2000 doubles through the
    ''' ByValArray attribute, which is why DoNest always allocates exactly 2000 elements.
    ''' </summary>
    Private Declare Sub dll_set_object_x64 Lib "x64\RhinoNestKernel.dll" Alias "SetObject" (<MarshalAs(UnmanagedType.Struct)> ByVal dll_obj As NestingObjects, ByVal ident As Integer)
    Private Declare Sub cleanobjects_x64 Lib "x64\RhinoNestKernel.dll" Alias "CleanObjects" ()
    Private Declare Sub dllinit_withpath_x64 Lib "x64\RhinoNestKernel.dll" Alias "dllinit_withpath" (ByVal work_folder As String, ByVal angle As Single, ByVal dec_dist As Single)
    Private Declare Sub dllsetcriterion_x64 Lib "x64\RhinoNestKernel.dll" Alias "SetCriterion" (ByVal criteri As Integer, ByVal multisheet As Integer)
    ''' <summary>
    ''' mresults receives the first element of a managed NativePlacement array, and the native side
    ''' fills successive 20-byte records from there; units returns how many it wrote, and DoNest
    ''' uses that count as the bound for reading the array.
    ''' </summary>
    Private Declare Function allocation_x64 Lib "x64\RhinoNestKernel.dll" Alias "allocation" (ByRef mresults As NativePlacement, ByRef units As Integer, ByVal precision As Double, ByVal time As Integer, ByVal callback As callbackSafe) As Integer
    Private Declare Function StopAndReset_x64 Lib "x64\RhinoNestKernel.dll" Alias "stopandreset" () As Integer
    Private Declare Sub CancelThread_x64 Lib "x64\RhinoNestKernel.dll" Alias "cancelThread" ()
    Private Declare Sub dllReset_x64 Lib "x64\RhinoNestKernel.dll" Alias "dllReset" ()

    ''' <summary>
    ''' Called only from the exception handler in DoNest, to fetch a numeric code shown in the
    ''' message box title.
    ''' </summary>
    Private Declare Sub getcrashinfo_x64 Lib "x64\RhinoNestKernel.dll" Alias "getcrashinfo" (ByRef ccode As Integer)


    Private Declare Sub dllinit_x86 Lib "x86\RhinoNestKernel.dll" Alias "dllinit" (ByVal angle As Single, ByVal dec_dist As Single, ByVal multinst As Integer, ByVal work_folder As String)
    Private Declare Sub autocalc_x86 Lib "x86\RhinoNestKernel.dll" Alias "autocalc" (ByVal condition As Integer)
    Private Declare Sub setsheet_x86 Lib "x86\RhinoNestKernel.dll" Alias "setsheet" (ByVal ssheet As NativeSheet)
    Private Declare Sub dll_set_object_x86 Lib "x86\RhinoNestKernel.dll" Alias "SetObject" (<MarshalAs(UnmanagedType.Struct)> ByVal dll_obj As NestingObjects, ByVal ident As Integer)
    Private Declare Sub cleanobjects_x86 Lib "x86\RhinoNestKernel.dll" Alias "CleanObjects" ()
    Private Declare Sub dllinit_withpath_x86 Lib "x86\RhinoNestKernel.dll" Alias "dllinit_withpath" (ByVal work_folder As String, ByVal angle As Single, ByVal dec_dist As Single)
    Private Declare Sub dllsetcriterion_x86 Lib "x86\RhinoNestKernel.dll" Alias "SetCriterion" (ByVal criteri As Integer, ByVal multisheet As Integer)
    Private Declare Function allocation_x86 Lib "x86\RhinoNestKernel.dll" Alias "allocation" (ByRef mresults As NativePlacement, ByRef units As Integer, ByVal precision As Double, ByVal time As Integer, ByVal callback As callbackSafe) As Integer
    Private Declare Function StopAndReset_x86 Lib "x86\RhinoNestKernel.dll" Alias "stopandreset" () As Integer
    Private Declare Sub CancelThread_x86 Lib "x86\RhinoNestKernel.dll" Alias "cancelThread" ()
    Private Declare Sub dllReset_x86 Lib "x86\RhinoNestKernel.dll" Alias "dllReset" ()

    Private Declare Sub getcrashinfo_x86 Lib "x86\RhinoNestKernel.dll" Alias "getcrashinfo" (ByRef ccode As Integer)
#End Region

    '----------------------------------------------------------------------------------------------------
    'constructor amb valors per defecte
    Public Sub New()
        ' Defaults: MinX criterion, zero spacing, precision 0.1, time 10, single sheet and
        ' LimitVariants 20. Sheet stays Nothing here, and DoNest reads it unguarded, so callers
        ' must assign it.
        ObjectList = New List(Of RhinoNestObject)()
        Me.criteri = GlobalNestingCriterion.MinX
        Me.DistancesBetweenObjects = 0
        Me.DistancesBetweenObjectsAndSheet = 0
        Me.DistancePrecision = 0.1
        Me.Time = 10
        Me.multi_sheet = False
        Me.res_sheets_list = New List(Of RhinoNestSheet)()
        Me.LimitVariants = 20
    End Sub


    Public Sub New(ByVal ItemToItemDistance As Double, ByVal ItemToSheetDistance As Double)
        Me.DistancesBetweenObjects = ItemToItemDistance
        Me.DistancesBetweenObjectsAndSheet = ItemToSheetDistance
        Me.DistancePrecision = 0.1
        Me.Time = 10
        Me.LimitVariants = 20
        ObjectList = New List(Of RhinoNestObject)()
        Me.criteri = GlobalNestingCriterion.MinX
        Me.multi_sheet = False
        Me.res_sheets_list = New List(Of RhinoNestSheet)()
    End Sub


    Public Sub New(ByVal ItemToItemDistance As Double, ByVal ItemToSheetDistance As Double, ByVal TimeOut As Integer)
        Me.DistancesBetweenObjects = ItemToItemDistance
        Me.DistancesBetweenObjectsAndSheet = ItemToSheetDistance
        Me.DistancePrecision = 0.1
        Me.Time = TimeOut
        ObjectList = New List(Of RhinoNestObject)()
        Me.criteri = GlobalNestingCriterion.MinX
        Me.multi_sheet = False
        Me.res_sheets_list = New List(Of RhinoNestSheet)()
        Me.LimitVariants = 20
    End Sub


    ''' <summary>
    ''' The fourth argument is stored as DistancePrecision, while the LimitVariants property is set
    ''' to 20, as in every constructor.
    ''' </summary>
    Public Sub New(ByVal ItemToItemDistance As Double, ByVal ItemToSheetDistance As Double, ByVal TimeOut As Integer, ByVal LimitVariants As Double)
        Me.DistancesBetweenObjects = ItemToItemDistance
        Me.DistancesBetweenObjectsAndSheet = ItemToSheetDistance
        Me.DistancePrecision = LimitVariants
        Me.Time = TimeOut
        ObjectList = New List(Of RhinoNestObject)()
        Me.criteri = GlobalNestingCriterion.MinX
        Me.multi_sheet = False
        Me.res_sheets_list = New List(Of RhinoNestSheet)()
        Me.LimitVariants = 20
    End Sub


    Public Sub New(ByVal ItemToItemDistance As Double, ByVal ItemToSheetDistance As Double, ByVal TimeOut As Integer, ByVal LimitVariants As Double, ByVal Criterion As GlobalNestingCriterion)
        Me.DistancesBetweenObjects = ItemToItemDistance
        Me.DistancesBetweenObjectsAndSheet = ItemToSheetDistance
        Me.DistancePrecision = LimitVariants
        Me.Time = TimeOut
        ObjectList = New List(Of RhinoNestObject)()
        Me.criteri = Criterion
        Me.multi_sheet = False
        Me.res_sheets_list = New List(Of RhinoNestSheet)()
        Me.LimitVariants = 20
    End Sub

    ''' <summary>
    ''' Only this overload takes the multi-sheet flag; every other overload leaves it False.
    ''' </summary>
    Public Sub New(ByVal ItemToItemDistance As Double, ByVal ItemToSheetDistance As Double, ByVal TimeOut As Integer, ByVal LimitVariants As Double, ByVal Criterion As GlobalNestingCriterion, ByVal MultiSheet As Boolean)
        Me.DistancesBetweenObjects = ItemToItemDistance
        Me.DistancesBetweenObjectsAndSheet = ItemToSheetDistance
        Me.DistancePrecision = LimitVariants
        Me.Time = TimeOut
        ObjectList = New List(Of RhinoNestObject)()
        Me.criteri = Criterion
        Me.multi_sheet = MultiSheet
        Me.res_sheets_list = New List(Of RhinoNestSheet)()
        Me.LimitVariants = 20
    End Sub

    Public Property DistancesBetweenObjects() As Double
        Get
            Return c_item_item
        End Get
        Set(ByVal Value As Double)
            c_item_item = Value
        End Set
    End Property

    Public Property DistancesBetweenObjectsAndSheet() As Double
        Get
            Return c_item_sheet
        End Get
        Set(ByVal Value As Double)
            c_item_sheet = Value
        End Set
    End Property


    ''' <summary>
    ''' Handed unchanged as the Double precision argument of the native allocation call on every
    ''' pass.
    ''' </summary>
    Public Property DistancePrecision() As Double
        Get
            Return dec_precission
        End Get
        Set(ByVal Value As Double)
            dec_precission = Value
        End Set
    End Property

    Public Property LimitVariants() As Integer
        Get
            Return multinst
        End Get
        Set(ByVal Value As Integer)
            multinst = Value
        End Set
    End Property

    Private main_sheet As RhinoNestSheet
    ''' <summary>
    ''' DoNest reads Min, Max, LenX and LenY on each pass and, in multi-sheet mode, moves this
    ''' object right by LenX, so after such a run it no longer sits where the caller put it.
    ''' </summary>
    Public Property Sheet() As RhinoNestSheet
        Get
            Return main_sheet
        End Get
        Set(ByVal Value As RhinoNestSheet)
            main_sheet = Value
        End Set
    End Property

    'criteris de colocació
    Public Property Criterion() As GlobalNestingCriterion
        Get
            Return criteri
        End Get
        Set(ByVal Value As GlobalNestingCriterion)
            criteri = Value
        End Set
    End Property

    ''' <summary>
    ''' When False, DoNest stops after the first pass even if copies remain unplaced.
    ''' </summary>
    Public Property Multisheet() As Boolean
        Get
            Return multi_sheet
        End Get
        Set(ByVal Value As Boolean)
            multi_sheet = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed unchanged as the time argument of the native allocation call.
    ''' </summary>
    Public Property Time() As Integer
        Get
            Return temps
        End Get
        Set(ByVal Value As Integer)
            temps = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the flag given to autocalc once per DoNest call: 1 when True, 0 when False.
    ''' </summary>
    Private automatic_nesting As Boolean
    ''' <summary>
    ''' propietat que indica que el nesting es pot fer amb rotació automàtica dels elements
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Property AutomaticNesting() As Boolean
        Get
            Return automatic_nesting
        End Get
        Set(ByVal Value As Boolean)
            automatic_nesting = Value
        End Set
    End Property

    Public Function GetSheetResult() As RhinoNestSheet()
        ' ToArray returns a copy, so later passes or runs do not change an array already handed
        ' out.
        Return res_sheets_list.ToArray
    End Function

    Public Function ObjectsCount() As Integer
        Return ObjectList.Count
    End Function

    ''' <summary>
    ''' Sums Copies over ObjectList, e.g. items with 3 and 2 copies give 5, including items DoNest
    ''' will later skip for having short outlines.
    ''' </summary>
    Public Function ObjectsCountWithCopies() As Integer
        Dim result As Integer = 0
        For Each obj As RhinoNestObject In ObjectList
            result += obj.Copies
        Next
        Return result
    End Function

    Public Property WorkingDirectory() As String
        Get
            Return work_path
        End Get
        Set(ByVal Value As String)
            work_path = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True with Results holding one Result per placed copy across all passes, possibly
    ''' none; it returns False when the license check fails or an exception is caught. callback goes
    ''' straight to the native allocation call and is held alive by the argument for that call.
    ''' </summary>
    Public Function DoNest(ByRef Results() As Result, ByVal callback As callbackSafe) As Boolean

        Dim is_x86 As Boolean

        ' Pointer size reflects the process, not the OS: a 32-bit process on 64-bit Windows still
        ' takes the x86 path.
        If IntPtr.Size = 4 Then
            'sistema de 32bits 
            is_x86 = True
        Else
            'sistema de 64bits
            is_x86 = False
        End If

        ' Stage marker, overwritten before each major step below.
        Dim nest_step As String = "QMOV 0082 4865"
        Try
            Dim res_list As New List(Of Result)            'serveix per a la sortida de resultats
            ' Gives Results an empty array before any early exit, so a False return never leaves
            ' it Nothing.
            Results = res_list.ToArray
            If Not GlobalFunction.license.IsValid() Then
                Return False
            End If
            ' Resets the native state before any configuration, so nothing from an earlier run
            ' carries into this one.
            If is_x86 Then
                dllReset_x86()
            Else
                dllReset_x64()
            End If
            nest_step = "QMOV 0082 1250"
            Dim copies_count As Integer = ObjectsCountWithCopies()
            Dim i As Integer

            'convertim els valors
            Dim item_to_itemdist As Single = CSng(Me.c_item_item)
            ' Native declares take Single, so both spacings are narrowed here once, before the
            ' loop.
            Dim item_to_sheetdist As Single = CSng(Me.c_item_sheet)

            Dim run_ok As Boolean = True                'inicialitzo a true

            Dim num_sheet As Integer = 0                'sheet ident

            ' Working copy of the items in native form; its quantities are decremented and entries
            ' removed as copies get placed, while ObjectList itself stays untouched.
            Dim object_list As New List(Of NestingObjects)

            nest_step = "QMOV 0082 3372"
            For Each obj_nesting As RhinoNestObject In ObjectList
                Dim nesting_curve As New List(Of System.Drawing.PointF)
                nesting_curve.AddRange(obj_nesting.Curve)
                If nesting_curve.Count >= 3 Then
                    ' A closed polyline repeats its first point at the end; dropping it keeps the
                    ' vertex count to distinct corners, e.g. a square given as 5 points becomes 4
                    ' vertices and 8 doubles.
                    If nesting_curve(0) = nesting_curve(nesting_curve.Count - 1) Then
                        nesting_curve.RemoveAt(nesting_curve.Count - 1)
                    End If
                    ' 2000 elements, matching SizeConst on NestingObjects.punts; coordinates are
                    ' interleaved as X, Y pairs.
                    Dim punts(1999) As Double
                    i = 0
                    For Each p As System.Drawing.PointF In nesting_curve
                        punts(i) = p.X
                        punts(i + 1) = p.Y
                        i += 2
                        ' Caps the copy: after point k, i is 2k+2, which exceeds 1997 once k
                        ' reaches 998, so at most 999 points (1998 doubles) are written.
                        If i > 1997 Then Exit For
                    Next
                    ' Orientation and Parameters are converted with CInt, and Parameters becomes
                    ' the KpRotate field; the vertex count is the outline size after the closing
                    ' point was dropped.
                    Dim obji As New NestingObjects(obj_nesting.Id, obj_nesting.Copies, CInt(obj_nesting.Orientation), Double.Parse(CStr(obj_nesting.Priority)), CInt(obj_nesting.Parameters), nesting_curve.Count)


                    obji.punts = punts
                    object_list.Add(obji)
                End If
            Next

            nest_step = "QMOV 0082 8778"
            ' Set once before the per-sheet loop and not repeated inside it.
            If automatic_nesting Then
                If is_x86 Then
                    autocalc_x86(&H1)
                Else
                    autocalc_x64(&H1)
                End If
            Else
                If is_x86 Then
                    autocalc_x86(&H0)
                Else
                    autocalc_x64(&H0)
                End If
            End If

            Dim crit As Integer = 0
            Dim crit_muu As Integer = 0

            ' The criterion is sent as its enum ordinal, so GlobalNestingCriterion's member order
            ' fixes the numbers the native side receives, from MinX as 0 to TryEveryCenter as 13.
            crit = criteri
            If crit = GlobalNestingCriterion.CenterMinAdditionXY _
                Or crit = GlobalNestingCriterion.CenterMinMultiplicationXY _
                Or crit = GlobalNestingCriterion.CenterMinAdditionX2Y2 _
                Or crit = GlobalNestingCriterion.CenterMinMaxXY _
                Or crit = GlobalNestingCriterion.TryEveryCenter _
                Then
                crit_muu = 1
            End If

            ' crit_muu is 1 whatever the criterion, and is passed as the second SetCriterion
            ' argument on every pass.
            crit_muu = 1
            Dim res_x86 As New List(Of Result)            'serveix per a la sortida de resultats
            If object_list.Count > 0 Then
                run_ok = True                           'en el cas de que hi hagi objectes a colocar, l'inicialitzo otra vegada a true
            End If
            ' Sizes the placement buffer from the converted items only, e.g. items with 3 and 2
            ' copies give 5 slots; remaining quantities only drop, so this upper bound holds on
            ' every later pass.
            Dim total_copies As Integer = 0

            For i = 0 To object_list.Count - 1
                total_copies += object_list(i).quantity
            Next
            Dim bucle_counter As Integer = 0
            Dim reports As New GlobalFunction.RhinoNestReport
            nest_step = "QMOV 0082 1992"
            ' One iteration per sheet; it ends when a pass places nothing, when Multisheet is off,
            ' or when every copy is placed.
            While run_ok
                ' Reset each pass because the native call reports this pass's placement count
                ' through this ByRef variable.
                bucle_counter = 0
                Dim num_col As Integer = 0              'retornat per la funcio de colocació
                Dim native_results(total_copies - 1) As NativePlacement 'serveix per a la sortida de resultats de entrada
                'creem el plec
                res_sheets_list.Add(New RhinoNestSheet(Sheet.Min, Sheet.LenX(), Sheet.LenY()))
                ' The sheet goes to the native side as an axis-aligned box given by its Min and
                ' Max corners.
                Dim sheet_set_x64_x86 As NativeSheet = Nothing
                sheet_set_x64_x86.Mode = 1
                sheet_set_x64_x86.PointCount = 4
                sheet_set_x64_x86.MinX2 = Sheet.Min.X
                sheet_set_x64_x86.MinY = Sheet.Min.Y
                sheet_set_x64_x86.MaxX = Sheet.Max.X
                sheet_set_x64_x86.MaxY = Sheet.Max.Y

                If is_x86 Then
                    setsheet_x86(sheet_set_x64_x86)
                Else
                    setsheet_x64(sheet_set_x64_x86)
                End If


                ' Checked every pass but filled at most once, since work_path stays non-empty
                ' afterwards.
                If String.IsNullOrEmpty(work_path) Then
                    Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                    work_path = appData & "\QM_INV"
                End If
                'creem tots els directoris per si de cas
                If Not System.IO.Directory.Exists(work_path) Then System.IO.Directory.CreateDirectory(work_path)

                nest_step = "QMOV 0082 3215"
                ' Clears the objects registered on the previous pass, so each pass registers only
                ' the copies still unplaced, with their reduced quantities, indexed by position in
                ' object_list.
                If is_x86 Then
                    cleanobjects_x86()
                Else
                    cleanobjects_x64()
                End If

                For i = 0 To object_list.Count - 1
                    If is_x86 Then
                        dll_set_object_x86(object_list(i), i)
                    Else
                        dll_set_object_x64(object_list(i), i)
                    End If
                Next
                ' Initialisation follows sheet and object registration and is repeated each pass
                ' with the same spacings, LimitVariants and folder.
                If is_x86 Then
                    dllinit_x86(item_to_itemdist, item_to_sheetdist, multinst, work_path)
                Else
                    dllinit_x64(item_to_itemdist, item_to_sheetdist, multinst, work_path)
                End If


                If is_x86 Then
                    dllsetcriterion_x86(crit, crit_muu)
                Else
                    dllsetcriterion_x64(crit, crit_muu)
                End If

                nestInProgress = True

                nest_step = "QMOV 0082 4448"
                ' Native placement for the current sheet; results land in native_results from
                ' index 0, and bucle_counter receives the count.
                If is_x86 Then
                    num_col = allocation_x86(native_results(0), bucle_counter, DistancePrecision, Time, callback)
                Else
                    num_col = allocation_x64(native_results(0), bucle_counter, DistancePrecision, Time, callback)
                End If
                nest_step = "QMOV 0082 1007"
                GC.Collect()
                'ons tinc dintre de object_list la llista total, ara la recorro i vaig treient els elements ja colocats, si n'hi ha més d'un
                'deic que la quantitat es decrementi fins a 0. Quan arribi a 0 elimino
                'arribats al final del bucle, faig canvis sobre object_llista i es torna a repetir in-extremus
                For i = 0 To bucle_counter - 1
                    ' Each placed record consumes one copy of the first item whose ident matches,
                    ' e.g. an item with quantity 2 placed twice is decremented to 1 and then
                    ' removed, so Ids should be unique.
                    Dim id_objecta_revisar As Integer = native_results(i).ItemIdent
                    For j As Integer = 0 To object_list.Count - 1
                        If object_list(j).ident = id_objecta_revisar Then
                            If object_list(j).quantity > 1 Then
                                ' NestingObjects is a structure, so the indexer returns a copy; it
                                ' is changed and written back, since changing
                                ' object_list(j).quantity directly would not update the list.
                                Dim e5 As NestingObjects = object_list.Item(j)        'classe auxiliar per a poder gestionar la copia de classes
                                e5.quantity -= 1                                        'reduim quantitat d'elements 
                                object_list(j) = e5                                     'realitzem la copia
                            Else
                                object_list.RemoveAt(j)
                            End If
                            Exit For
                        End If
                    Next
                Next

                ' Placements keep their native order; sheet_ident is the pass index, counting from
                ' 0, and is used in place of the native SheetIndex field.
                For i = 0 To bucle_counter - 1
                    Dim res_object As New Result
                    res_object.angle = CType(native_results(i).Angle, Single)
                    res_object.item_ident = CType(native_results(i).ItemIdent, Integer)
                    res_object.x = CType(native_results(i).X, Single)
                    res_object.y = CType(native_results(i).Y, Single)
                    res_object.sheet_ident = num_sheet
                    res_list.Add(res_object)
                Next

                'definim valors de la estructura de resultats
                'incrementem el valor de sheet_ident per a la seguent

                num_sheet += 1

                '******************************
                'Criteri d'atura
                '******************************
                nest_step = "QMOV 0082 6176"
                ' Called after every pass on both paths; the return value is not used to decide
                ' anything.
                If is_x86 Then
                    Dim aux_abort As Integer = StopAndReset_x86()
                Else
                    StopAndReset_x64()
                End If

                ' A pass that places nothing ends the run; without this, items that can never fit
                ' would repeat the loop indefinitely on fresh sheets.
                If bucle_counter = 0 Then
                    Exit While
                End If

                'checkking if the multisheet option is enabled
                If multi_sheet = False Then
                    ' With multi-sheet off, leftover copies stay unplaced and simply have no
                    ' Result.
                    Exit While
                End If

                'if all objects are colocated return
                If object_list.Count > 0 Then
                    'restart cycle loop
                    run_ok = True

                    '******************************
                    'Criteri automatic d'avançament de plec
                    '******************************
                    Sheet.Move(Sheet.LenX(), 0)

                Else
                    ' Reached once every copy is placed. In the other branch the sheet shifts
                    ' right by its own width, e.g. one spanning X 0 to 1000 moves to 1000 to 2000,
                    ' so each pass's results occupy a separate area in one coordinate space.
                    run_ok = False
                End If
            End While

            ' Collects results from all passes, ordered by sheet and then by native placement
            ' order.
            Results = res_list.ToArray
            Return True
        Catch ex As Exception
            ' Exceptions whose text contains string resource 11944 return False silently; any
            ' other fetches the native crash code, shows a Yes/No box built from string resources,
            ' and on Yes starts a process with resource 12040. is_x86 is set before Try, so it is
            ' valid here.
            If Not ex.ToString().Contains(AppResources.StringTable.ReadString(11944)) Then
                Dim crash_code As Integer = 0
                If is_x86 Then
                    getcrashinfo_x86(crash_code)
                Else
                    getcrashinfo_x64(crash_code)
                End If
                Dim crash_title As String = AppResources.StringTable.ReadString(11993) & crash_code.ToString()
                Dim crash_link As String = AppResources.StringTable.ReadString(12040)
                Dim crash_message As String = AppResources.StringTable.ReadString(12165)
                If MsgBox(crash_message, MsgBoxStyle.YesNo, crash_title) = MsgBoxResult.Yes Then
                    Dim crash_process As Process = Process.Start(crash_link)
                End If
                Return False
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Its field order is the layout the native SetObject receives, so fields must not be reordered
    ''' or retyped without matching native changes; ident is compared against
    ''' NativePlacement.ItemIdent to consume copies.
    ''' </summary>
    Public Structure NestingObjects
        Public ident As Integer
        Public quantity As Integer
        Public orientations As Integer
        Public priority As Double
        Public KpRotate As Integer
        Public vertex As Integer

        ''' <summary>
        ''' Always exactly 2000 doubles inline, holding up to 999 X, Y pairs.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=2000)> _
        Public punts() As Double

        Public Sub New(ByVal id As Integer, ByVal mQuantity As Integer, ByVal mOrientations As Integer, ByVal mPriority As Double, ByVal mKpRotate As Integer, ByVal mVertex As Integer)
            Me.ident = id
            Me.quantity = mQuantity
            Me.orientations = mOrientations
            Me.priority = mPriority
            Me.KpRotate = mKpRotate
            Me.vertex = mVertex
        End Sub

        Public Sub New(ByVal id As Integer)
            Me.ident = 0
            Me.quantity = 0
            Me.orientations = 0
            Me.priority = 0
            Me.KpRotate = 0
            Me.vertex = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Values are sent to the native side as ordinals, so inserting or reordering members changes
    ''' the criterion applied.
    ''' </summary>
    Public Enum GlobalNestingCriterion
        MinX
        MinPerimeterOfNested
        MinSpacerOfNested
        MaxFreeSpace
        MinLostRegions
        LowerLeftPoint
        LowerRightPoint
        Random
        CenterMinAdditionXY
        CenterMinMultiplicationXY
        CenterMinAdditionX2Y2
        CenterMinMaxXY
        TryEvery
        TryEveryCenter
    End Enum

    ''' <summary>
    ''' Public output of DoNest: item_ident is the caller's object Id, and sheet_ident is the index
    ''' of the pass that placed it.
    ''' </summary>
    Public Structure Result
        Public item_ident As Integer
        Public sheet_ident As Integer
        Public x As Single
        Public y As Single
        Public angle As Single
    End Structure


    ''' <summary>
    ''' Two Integers and three Singles give exactly 20 bytes at 4-byte packing, the record stride
    ''' the native allocation writes; any field change must keep that size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4, Size:=20)> _
    Private Structure NativePlacement
        Public ItemIdent As Integer
        Public SheetIndex As Integer
        Public X As Single
        Public Y As Single
        Public Angle As Single
    End Structure

    ''' <summary>
    ''' Default sequential layout; MinX2 carries Sheet.Min.X, and the other three fields carry the
    ''' remaining corner coordinates.
    ''' </summary>
    Private Structure NativeSheet
        Public Mode As Integer
        Public PointCount As Integer
        Public MinX2 As Double
        Public MinY As Double
        Public MaxX As Double
        Public MaxY As Double
    End Structure

    ''' <summary>
    ''' Delegate type for the caller's callback, passed unchanged to the native allocation call,
    ''' which calls it with an Integer and takes an Integer back.
    ''' </summary>
    Public Delegate Function callbackSafe(ByVal param As Integer) As Integer
End Class
End Namespace
