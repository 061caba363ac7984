' A Windows Forms dialog for slicing objects, declared as a wizard of four DotNetBar pages with
' slice, list, preview and remap controls. Alongside the controls it holds per-dialog state: a
' drawing conduit, the list of sliced results, the id of the object under test, a combined mesh, a
' worker thread and mesh parameters. The constructor lays out the controls, and Dispose releases
' the component container before handing off to the base form.
#Region "Imports"
Imports RMA.OpenNURBS
#End Region
Namespace RhinoNest

  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Public Class SliceDlg
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses, and
    ''' re-attach automatically if a field is reassigned to a new control.
    ''' </summary>
    Friend WithEvents Wizard1 As DevComponents.DotNetBar.Wizard
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager
    Friend WithEvents WizardPage1 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents WizardPage2 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents WizardPage3 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents WizardPage4 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ButtonSelect As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckTopBottom As System.Windows.Forms.CheckBox
    Friend WithEvents LabelContourDistance As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTextSize As System.Windows.Forms.Label
    Friend WithEvents NumericTextSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBoxPrefix As System.Windows.Forms.TextBox
    Friend WithEvents LabelListType As System.Windows.Forms.Label
    Friend WithEvents RadioSingleStroke As System.Windows.Forms.RadioButton
    Friend WithEvents RadioText As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDot As System.Windows.Forms.RadioButton
    Friend WithEvents CheckUsePrefix As System.Windows.Forms.CheckBox
    Friend WithEvents CheckRemapDeleteOriginal As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSliceParameters As System.Windows.Forms.Label
    Friend WithEvents LabelListParameters As System.Windows.Forms.Label
    Friend WithEvents ButtonComputeSlice As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents LabelMissatgeObjectsSelected As System.Windows.Forms.Label
    Friend WithEvents LabelObjectHeight As System.Windows.Forms.Label
    Friend WithEvents CheckMiddleSections As System.Windows.Forms.CheckBox
    Friend WithEvents NumericMiddleSections As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckCreateSolid As System.Windows.Forms.CheckBox
    Friend WithEvents Slider1 As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents CheckShowTags As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowSolid As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowIntCurve As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowBaseCurve As System.Windows.Forms.CheckBox
    Friend WithEvents RadioNoneList As System.Windows.Forms.RadioButton
    Friend WithEvents CheckOneByOne As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowObject As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSelectObjectToSlice As System.Windows.Forms.Label
    Friend WithEvents LabelSlicesPreview As System.Windows.Forms.Label
    Friend WithEvents PanelOneByOne As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CheckAutoZoom As System.Windows.Forms.CheckBox
    Friend WithEvents LabelRemap As System.Windows.Forms.Label
    Friend WithEvents ButtonSliceTextSizeMas As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonSliceTextSizeMenos As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonSetTextBasePoint As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonRotateLeft As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckApplyAll As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonRotationRight As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NumericMeshTolerance As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTolerance As System.Windows.Forms.Label
    Friend WithEvents CheckOrganizeInLayers As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The initializer runs when the form is constructed, before InitializeComponent, so every
    ''' dialog instance owns exactly one conduit from the start.
    ''' </summary>
    Private _conduit As New Conduit()                          ' Used to draw overloaded geometry over model objects 
    Private _slicedObjects As New List(Of slicedObject)        ' saves sliced object info
    ''' <summary>
    ''' Assigning Nothing to a Guid gives Guid.Empty, so an empty value here means no object is
    ''' currently being tested.
    ''' </summary>
    Private ObjectId As Guid = Nothing                          ' Stores the object id of the object being tested 
    ''' <summary>
    ''' These three fields have no initializer, so they stay Nothing until assigned; any code
    ''' reading them must allow for that.
    ''' </summary>
    Private _combinedMesh As OnMesh
    Private _workerThread As Threading.Thread
    Private _meshParameters As OnMeshParameters

    ''' <summary>
    ''' Declare imports the Win32 ReleaseCapture function from user32 through platform invoke; it
    ''' returns True when mouse capture is released.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32" () As Boolean

    ''' <summary>
    ''' Field initializers have already run by the time InitializeComponent builds and wires the
    ''' controls.
    ''' </summary>
    Public Sub New()
      InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Try/Finally guarantees the base form's Dispose runs even if disposing the container
      ' throws.
      Try
        ' The container is released only on an explicit Dispose call, not during finalization, and
        ' it can be Nothing.
        If disposing AndAlso _components IsNot Nothing Then
          _components.Dispose()
        End If
      Finally
        ' The base call releases the form's own window handle and its child controls.
        MyBase.Dispose(disposing)
      End Try
    End Sub
  End Class
End Namespace
