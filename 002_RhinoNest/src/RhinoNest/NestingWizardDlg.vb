' Declares the designer-side fields of a Windows Forms dialog built on a DevComponents DotNetBar
' wizard, along with the nesting-state fields, the constructor and the Dispose override. The
' Imports of System.Threading.Thread lets that type's shared members, such as Sleep, be called
' without qualification anywhere in this file. Field initializers run when the form is
' constructed, before the constructor body calls InitializeComponent. So every list, hashtable,
' default flag and callback delegate already exists by the time the designer code builds the
' controls.
Imports System.Threading.Thread

Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets methods attach to their events with Handles clauses.
    ''' If one of these fields is assigned a new control, those handlers move to the new instance.
    ''' Friend access makes the controls reachable from anywhere in the same assembly, not only from
    ''' this form.
    ''' </summary>
    Friend WithEvents Wizard1 As DevComponents.DotNetBar.Wizard
    Friend WithEvents PageSelectCurves As DevComponents.DotNetBar.WizardPage
    Friend WithEvents PageDefineUniqueSheet As DevComponents.DotNetBar.WizardPage
    Friend WithEvents PageUniqueParameters As DevComponents.DotNetBar.WizardPage
    Friend WithEvents PageNesting As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboObjectFreedom As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CheckBoundingBox As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDeleteOriginal As System.Windows.Forms.CheckBox
    Friend WithEvents NumericMinTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericDI2S As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericDI2I As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents ButtonExecute As DevComponents.DotNetBar.ButtonX
    Friend WithEvents EndPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PageSheetStyle As DevComponents.DotNetBar.WizardPage
    Friend WithEvents CheckUseStockSheet As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckUseUniqueSheet As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PageDefineStock As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SheetOY As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SheetOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents List2 As System.Windows.Forms.ListView
    Friend WithEvents material2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents size2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents stock2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents List1 As System.Windows.Forms.ListView
    Friend WithEvents material1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents size1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents stock1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents quantUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents leftArrow As DevComponents.DotNetBar.ButtonX
    Friend WithEvents rightArrow As DevComponents.DotNetBar.ButtonX
    Friend WithEvents openB As DevComponents.DotNetBar.ButtonX
    Friend WithEvents downArrow As DevComponents.DotNetBar.ButtonX
    Friend WithEvents upArrow As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckMultiSheet As System.Windows.Forms.CheckBox
    Friend WithEvents numSeleccionatLabel As System.Windows.Forms.Label
    Friend WithEvents sheetMinL As System.Windows.Forms.Label
    Friend WithEvents sheetMaxL As System.Windows.Forms.Label
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGraphSelDlg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckFillSheet As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutomaticNesting As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Zoom As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericDistancePrecision As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericLimitVariants As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboObjectCriterion As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboNestingCriterion As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumericPolylineAngleTolerance As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumericPolylineTolerance As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckRebuildCurve As System.Windows.Forms.CheckBox
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager

    ''' <summary>
    ''' Starts False on every new dialog instance; nothing in this file sets it.
    ''' </summary>
    Private _isLoaded As Boolean = False
    ''' <summary>
    ''' The delegate is bound to ReturnZero at construction, so the field is not Nothing even before
    ''' any other target is assigned.
    ''' </summary>
    Private ProgressCallback As RhinoNestTools.RhinoNestNesting.callbackSafe = New RhinoNestTools.RhinoNestNesting.callbackSafe(AddressOf ReturnZero)
    Private OrientationIndex As Integer
    Private _layoutCount As Integer
    Private _trialCount As Integer
    Private _isNesting As Boolean
    Private Criterion As RhinoNestTools.RhinoNestNesting.GlobalNestingCriterion
    ''' <summary>
    ''' This list and the other lists and hashtables created inline start empty rather than Nothing.
    ''' Count, Add and enumeration can therefore be used on them without a null check.
    ''' </summary>
    Private _groupIndices As List(Of Integer) = New List(Of Integer)()
    Private SelectedObjectIds As List(Of Guid) = New List(Of Guid)()
    Private _nestedObjects As List(Of RMA.Rhino.MRhinoObject) = New List(Of RMA.Rhino.MRhinoObject)()
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until assigned, unlike the list fields above.
    ''' </summary>
    Private _boundaryCurve As RMA.OpenNURBS.OnCurve
    Private TempObjectId As Guid
    Private _currentSheet As Integer = 0
    Private _isRunning As Boolean = False
    Private ResultCounter As Integer = 0
    ''' <summary>
    ''' Hashtable keys and values are typed as Object, so whatever is read back from these three
    ''' tables must be cast to its real type.
    ''' </summary>
    Private ResultCounts As Hashtable = New Hashtable()
    Private UsedPercentLabels As Hashtable = New Hashtable()
    Private WastePercentLabels As Hashtable = New Hashtable()
    Private _reportLines As List(Of String) = New List(Of String)()
    Private NestingPass As Integer = 0
    ''' <summary>
    ''' MinPoint is built explicitly at the origin (0, 0, 0). MaxPoint on the next line comes from
    ''' the parameterless constructor instead, so the two start from different construction paths.
    ''' </summary>
    Private MinPoint As RMA.OpenNURBS.On3dPoint = New RMA.OpenNURBS.On3dPoint(0.0, 0.0, 0.0)
    Private MaxPoint As RMA.OpenNURBS.On3dPoint = New RMA.OpenNURBS.On3dPoint()
    ''' <summary>
    ''' Three separate Sheet lists keep the stock, placed and requested sheets apart. All three
    ''' start empty.
    ''' </summary>
    Private StockSheets As List(Of Sheet) = New List(Of Sheet)()
    Private PlacedSheets As List(Of Sheet) = New List(Of Sheet)()
    Private RequestedSheets As List(Of Sheet) = New List(Of Sheet)()
    Private _outputPath As String = ""
    Public objToDelete As List(Of RMA.Rhino.MRhinoObject) = New List(Of RMA.Rhino.MRhinoObject)()
    Private _listItems As List(Of ListViewItem) = New List(Of ListViewItem)()
    Private _selectedFile As String = Nothing
    ''' <summary>
    ''' Captured once at construction from My.Application.Info.DirectoryPath, which is the folder
    ''' holding the application's assembly. It does not track later changes to the working
    ''' directory.
    ''' </summary>
    Private _appDirectory As String = My.Application.Info.DirectoryPath
    Public m_isOptimizingProgress As Boolean = False
    Private OutlineObjectId As Guid
    Private _isDrawing As Boolean = False
    Private _hasSelection As Boolean = False
    Private _isCancelled As Boolean = False
    Private _rowCount As Integer
    Private _columnCount As Integer
    Private _minSpacing As Integer
    Private _maxSpacing As Integer
    Private _marginLeft As Integer
    Private _marginTop As Integer
    Private _marginRight As Integer
    Private _marginBottom As Integer
    Private _sheetWidth As Integer
    Private _sheetHeight As Integer
    Private _partCount As Integer
    Private _iterationCount As Integer
    Private _maxIterations As Integer
    Private _rotationSteps As Integer
    Private _timeLimit As Integer
    Private _sampleCount As Integer
    Private _gridSize As Integer
    Private _pageIndex As Integer
    Private _selectedSheet As Integer
    Private _activeSheet As Integer
    Private _lastResult As Integer
    ''' <summary>
    ''' Holds no thread until one is assigned; it is Nothing at construction.
    ''' </summary>
    Private _nestingThread As System.Threading.Thread
    Private NestedParts As List(Of CurveTools.CurveGeometryHelpers.NestPolylineData) = New List(Of CurveTools.CurveGeometryHelpers.NestPolylineData)()
    Public ignoregroups As Boolean
    Public correccio As Double
    ''' <summary>
    ''' mifactor defaults to 1, while the other Double fields around it default to 0 because they
    ''' have no initializer.
    ''' </summary>
    Public mifactor As Double = 1
    Public pagina As Double
    Public m_scale_factor As Double
    Public m_scaling_matrix As RMA.OpenNURBS.OnXform = New RMA.OpenNURBS.OnXform()
    Public m_inicialitzat As Boolean = False
    ''' <summary>
    ''' The delegate type is nested inside this class and starts bound to defaultCallBack, so
    ''' m_callback is usable before any caller replaces it. Because the field is Public, outside
    ''' code can swap the target.
    ''' </summary>
    Public m_callback As NestingWizardDlg.callbackSafe = New NestingWizardDlg.callbackSafe(AddressOf defaultCallBack)
    ''' <summary>
    ''' The three public option flags start as multi-sheet on, delete-originals off and
    ''' ignore-groups off. Outside code can overwrite them before the dialog is used.
    ''' </summary>
    Public m_multisheet As Boolean = True
    Public m_deleteoriginals As Boolean = False
    Public m_ignoregroups As Boolean = False
    Private _orientation As System.Windows.Forms.Orientation
    Public m_numresults As Integer = 0
    Public reports As ArrayList = New ArrayList()
    Public areaObjectes As Double = 0
    Public blocksList As List(Of NestingWizardDlg.blockStruct) = New List(Of NestingWizardDlg.blockStruct)()
    ''' <summary>
    ''' Unlike blocksList above it, this list has no initializer and is Nothing until assigned.
    ''' Calling a member on it first throws a NullReferenceException.
    ''' </summary>
    Public blocksABorrar As List(Of RMA.Rhino.MRhinoObject)

    ''' <summary>
    ''' Platform invoke into user32's ReleaseCapture, the Win32 call that releases mouse capture
    ''' held by a window on the current thread. It returns a Boolean success flag.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32" () As Boolean

    ''' <summary>
    ''' Calls InitializeComponent, which creates and lays out the controls declared above. Any code
    ''' that touches those controls must come after this call in the constructor.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form's Dispose still runs, and so releases the
        ' window handle, even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects such
            ' as the container must not be touched. The null check covers a form whose designer
            ' code never created a container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag lets the base class apply the same
            ' managed-versus-unmanaged split to its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
