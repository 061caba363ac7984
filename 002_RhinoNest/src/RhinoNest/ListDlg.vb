' Declares the state and child controls of a dialog form built on DevComponents wizard pages,
' buttons, checkboxes, radio buttons and inputs. The constructor calls InitializeComponent before
' anything else. Private fields hold a display conduit, a list of ListObject items with an integer
' position, a refresh flag and mesh parameters. Dispose releases the component container before
' the base form.
Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ListDlg
#Region " Constructor "
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents control fields are assigned before any
    ''' handler or other member touches them.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub


#End Region


#Region " InternalVariables "

    ''' <summary>
    ''' Field initializers run before the constructor body, so each form instance gets its own
    ''' conduit before InitializeComponent is called.
    ''' </summary>
    Private _conduit As ListConduit = New ListConduit()
    ''' <summary>
    ''' Starts at zero.
    ''' </summary>
    Private _currentIndex As Integer
    ''' <summary>
    ''' Starts as Nothing until assigned, so any reader must check it before indexing or iterating.
    ''' </summary>
    Private _listObjects As List(Of ListObject)
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private _isRefreshing As Boolean
    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Private _meshParameters As RMA.OpenNURBS.OnMeshParameters

#End Region


#Region " Windows code "
    ''' <summary>
    ''' Win32 ReleaseCapture releases mouse capture held by a window in the calling thread and
    ''' returns False on failure.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32" () As Boolean


    ''' <summary>
    ''' The debugger steps over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is True only for an explicit Dispose call, so managed components are
            ' released then and not during finalization. The Nothing check covers a form whose
            ' container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placing this in Finally makes the base form dispose even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Wizard1 As DevComponents.DotNetBar.Wizard
    Friend WithEvents WizardPage1 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LabelSelectObjectToSlice As System.Windows.Forms.Label
    Friend WithEvents LabelMissatgeObjectsSelected As System.Windows.Forms.Label
    Friend WithEvents ButtonSelect As DevComponents.DotNetBar.ButtonX
    Friend WithEvents WizardPage2 As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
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
    Friend WithEvents ButtonSliceTextSizeMenos As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonSliceTextSizeMas As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckApplyAll As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioListTypeByBlock As System.Windows.Forms.RadioButton
    Friend WithEvents RadioListTypeByName As System.Windows.Forms.RadioButton
    Friend WithEvents RadioListTypeByLayer As System.Windows.Forms.RadioButton
    Friend WithEvents RadioListTypeNum As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager



#End Region

End Class
End Namespace
