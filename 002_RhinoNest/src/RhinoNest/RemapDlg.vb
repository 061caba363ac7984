' Holds the designer half of a two-page wizard dialog: the controls it hosts and the working state
' kept across its pages. Construction runs InitializeComponent to create and place the controls,
' while the conduit field is already built by its initializer. Dispose frees the designer's
' component container and then always hands off to the base form.
Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RemapDlg
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these fields. The fields stay
    ''' Nothing until InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents Wizard1 As DevComponents.DotNetBar.Wizard
    Friend WithEvents WizardPage1 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LabelSelectObjectToSlice As System.Windows.Forms.Label
    Friend WithEvents LabelMissatgeObjectsSelected As System.Windows.Forms.Label
    Friend WithEvents ButtonSelect As DevComponents.DotNetBar.ButtonX
    Friend WithEvents WizardPage2 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents LabelSliceParameters As System.Windows.Forms.Label
    Friend WithEvents PanelOneByOne As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonSelectFace As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelObjectSelected As System.Windows.Forms.Label
    Friend WithEvents ButtonEndIndex As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoUpIndex As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoDownIndex As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonBeginIndex As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckHideObjects As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckOneByOne As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonX4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckGroupTextAndObject As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPreviewTextes As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelTextSize As System.Windows.Forms.Label
    Friend WithEvents NumericTextSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBoxPrefix As System.Windows.Forms.TextBox
    Friend WithEvents CheckUsePrefix As System.Windows.Forms.CheckBox
    Friend WithEvents RadioNoneList As System.Windows.Forms.RadioButton
    Friend WithEvents LabelListType As System.Windows.Forms.Label
    Friend WithEvents RadioSingleStroke As System.Windows.Forms.RadioButton
    Friend WithEvents RadioText As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDot As System.Windows.Forms.RadioButton
    Friend WithEvents LabelListParameters As System.Windows.Forms.Label
    Friend WithEvents ButtonRotationRight As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonRotateLeft As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager

    ''' <summary>
    ''' The initializer runs once per dialog instance, before the constructor body, so the conduit
    ''' exists even before any control does.
    ''' </summary>
    Private _conduit As RemapConduit = New RemapConduit()
    ''' <summary>
    ''' Starts at 0, the Integer default, until code assigns it.
    ''' </summary>
    Private _currentIndex As Integer
    ''' <summary>
    ''' No list is created here, so this is Nothing until assigned and must be checked or filled
    ''' before use.
    ''' </summary>
    Private _remapObjects As List(Of remapObject)
    ''' <summary>
    ''' Both flags start False, the Boolean default.
    ''' </summary>
    Private _firstFlag As Boolean
    Private IsInitialized As Boolean
    Private _meshParameters As RMA.OpenNURBS.OnMeshParameters


#Region "FORM"

    ''' <summary>
    ''' Binds to the Win32 ReleaseCapture function, which releases mouse capture from the window
    ''' that holds it. Its nonzero-on-success result is marshalled as Boolean.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32" () As Boolean

    Public Sub New()
        ' Base form construction must complete before the designer adds controls to it.
        MyBase.New()

        'Aquesta crida és requerida pel dissenyador.
        Me.InitializeComponent()

        'Afegiu el codi d’inicialització després de fer la crida InitializeComponent().

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, as in a finalizer call, managed components are skipped.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Finally guarantees the base form is disposed even if disposing the component
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region


End Class
End Namespace
