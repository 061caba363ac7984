Imports CurveTools
Imports RhinoNestTools
Namespace RhinoNest
''' <summary>
''' Names the plug-in's commands and dialogs share: the user-string keys the nesting and the remap
''' write, and the licence key the dialog-less remap prints.
''' </summary>
Friend Module Globals
    ''' <summary>Key of the sheet number the nesting writes on every placed part.</summary>
    Friend ReadOnly gsNestNumber As String = StringResources2.GetString(877)
    ''' <summary>Key of the sheet number the nesting writes on each sheet's outline (the scrap).</summary>
    Friend ReadOnly gsSheetNumber As String = StringResources2.GetString(21496)
    ''' <summary>Key of the label text that each curve of a text-curve number label carries.</summary>
    Friend ReadOnly g_vrhinonest_remapindexstring As String = StringResources2.GetString(28705)

    ''' <summary>The licence's product key.</summary>
    Friend ReadOnly Property LicenseKey() As String
        Get
            Return GlobalFunction.license.ProductKey
        End Get
    End Property
End Module
End Namespace
