' Stand-in for the host's older SDK (Rhino_DotNet): what the nesting wizard and its graphic selector
' call besides the rest: the integer prompt option, objects as openNURBS objects, the point-array
' face, polylines, scaling transforms, objects transformed outside the document,
' the viewport's grid and axes switches, and block definitions (the host's drawings hold no blocks,
' so these only keep what they are given).
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    ''' <summary>The read-only face of a point array.</summary>
    Public Class IOn3dPointArray
        Inherits OnArray(Of On3dPoint)

        Public ReadOnly Property m_count As Integer
            Get
                Return Count()
            End Get
        End Property
    End Class

    ''' <summary>The read-only face of every openNURBS object; a copy of it comes as an OnObject.</summary>
    Public MustInherit Class IOnObject
        Public Overridable Function DuplicateOnObject() As OnObject
            Return CType(MemberwiseClone(), OnObject)
        End Function
    End Class

    Partial Public Class OnObject
        Inherits IOnObject

        Public Shared Function ConstCast(obj As IOnObject) As IOnObject
            Return obj
        End Function
    End Class

    Partial Public Class OnPolyline
        ''' <summary>At least two points, no two neighbours equal.</summary>
        Public Overloads Function IsValid() As Boolean
            If Count() < 2 Then Return False
            For i As Integer = 1 To Count() - 1
                If Me(i).DistanceTo(Me(i - 1)) = 0 Then Return False
            Next
            Return True
        End Function
    End Class

    Partial Public Class OnXform
        ''' <summary>Scaling about the origin by a factor along each axis.</summary>
        Public Sub Scale(x As Double, y As Double, z As Double)
            Identity()
            m_xform(0, 0) = x : m_xform(1, 1) = y : m_xform(2, 2) = z
        End Sub
    End Class

    ''' <summary>Object attributes in their openNURBS form; the document's own convert to it.</summary>
    Partial Public Class On3dmObjectAttributes
        Inherits RMA.Rhino.IRhinoObjectAttributes

        Public Shared Widening Operator CType(attributes As RMA.Rhino.MRhinoObjectAttributes) As On3dmObjectAttributes
            If attributes Is Nothing Then Return Nothing
            Dim converted As New On3dmObjectAttributes()
            converted.CopyFrom(attributes)
            Return converted
        End Operator
    End Class

    ''' <summary>A block definition's name, as given to the definition table.</summary>
    Public Class OnInstanceDefinition
        Private m_name As String = ""

        Public Sub SetName(name As String)
            m_name = If(name, "")
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return m_name
            End Get
        End Property
    End Class
End Namespace

Namespace RMA.Rhino

    Partial Public Class MRhinoGet
        ''' <summary>A whole-number option; answering it sets the number given.</summary>
        Public Function AddCommandOptionInteger(name As MRhinoCommandOptionName, integerValue As IntegerOption, Optional prompt As String = Nothing, Optional lowerLimit As Integer = Integer.MinValue, Optional upperLimit As Integer = Integer.MaxValue) As Integer
            Return AddOption(New OptionEntry With {.Kind = OptionKind.Number, .Name = name.m_english, .Number = New DoubleOption(integerValue.Value), .IntegerValue = integerValue, .IsInteger = True, .Minimum = lowerLimit, .Maximum = upperLimit})
        End Function
    End Class

    Partial Public Class IRhinoObject
        Inherits OnObject

        ''' <summary>A copy of the object outside the document, as an openNURBS object.</summary>
        Public Overrides Function DuplicateOnObject() As OnObject
            Return DuplicateRhinoObject()
        End Function
    End Class

    Partial Public Class MRhinoCurveObject
        Public Shared Function Cast(obj As IOnObject) As MRhinoCurveObject
            Return TryCast(obj, MRhinoCurveObject)
        End Function

        ''' <summary>A curve object read as its curve.</summary>
        Public Shared Narrowing Operator CType(obj As MRhinoCurveObject) As IOnCurve
            Return If(obj Is Nothing, Nothing, obj.Curve())
        End Operator
    End Class

    Partial Public Class MRhinoViewport
        Private m_show_axes As Boolean = True
        Private m_show_grid As Boolean = True

        Public Function ShowConstructionAxes() As Boolean
            Return m_show_axes
        End Function
        Public Function ShowConstructionGrid() As Boolean
            Return m_show_grid
        End Function
        Public Sub SetShowConstructionAxes(show As Boolean)
            m_show_axes = show
        End Sub
        Public Sub SetShowConstructionGrid(show As Boolean)
            m_show_grid = show
        End Sub
    End Class

    Partial Public Class MRhinoDoc
        Public ReadOnly m_instance_definition_table As New MRhinoInstanceDefinitionTable()

        Public Function AddCurveObject(polyline As OnPolyline, Optional attributes As IRhinoObjectAttributes = Nothing, Optional bReference As Boolean = False) As MRhinoCurveObject
            If polyline Is Nothing Then Return Nothing
            Return AddCurveObject(New OnPolylineCurve(polyline), attributes, bReference)
        End Function

        ''' <summary>
        ''' Transforms an object given as such: one in the document as through its reference; one
        ''' outside it is itself transformed, or a copy of it when the original stays.
        ''' </summary>
        Public Function TransformObject(obj As MRhinoObject, xform As OnXform, Optional bDeleteOriginal As Boolean = True, Optional bIgnoreModes As Boolean = False, Optional bAddNewObjectToDoc As Boolean = True) As MRhinoObject
            If obj Is Nothing OrElse xform Is Nothing Then Return Nothing
            If obj.m_doc Is Me AndAlso Not obj.m_deleted Then Return TransformObject(New MRhinoObjRef(obj), xform, bDeleteOriginal, bIgnoreModes, bAddNewObjectToDoc)
            Dim target As MRhinoObject = obj
            If Not bDeleteOriginal Then
                target = obj.DuplicateRhinoObject()
                target.m_attributes.m_uuid = Guid.Empty
            End If
            If target.m_geometry Is Nothing OrElse Not target.m_geometry.Transform(xform) Then Return Nothing
            If Not bDeleteOriginal AndAlso bAddNewObjectToDoc Then AddObject(target)
            Return target
        End Function
    End Class

    ''' <summary>A block definition: its name and the objects it was made of.</summary>
    Public Class IRhinoInstanceDefinition
        Friend m_name As String = ""
        Friend m_objects As New List(Of MRhinoObject)

        Public ReadOnly Property Name As String
            Get
                Return m_name
            End Get
        End Property
        Public Function GetObjects(ByRef objects() As IRhinoObject) As Integer
            objects = m_objects.ToArray()
            Return objects.Length
        End Function
    End Class

    Partial Public Class IRhinoInstanceObject
        Friend m_definition_name As String = ""

        Public Function InstanceDefinition() As IRhinoInstanceDefinition
            Return New IRhinoInstanceDefinition With {.m_name = m_definition_name, .m_objects = m_definition}
        End Function
    End Class

    ''' <summary>The document's block definitions, by index.</summary>
    Public Class MRhinoInstanceDefinitionTable
        Private ReadOnly m_definitions As New List(Of IRhinoInstanceDefinition)

        ''' <summary>The index of the definition with this name, or -1.</summary>
        Public Function FindInstanceDefinition(name As String) As Integer
            Return m_definitions.FindIndex(Function(d) String.Equals(d.m_name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Adds a definition of copies of the objects; -1 for a name already used or no objects.</summary>
        Public Function AddInstanceDefinition(definition As OnInstanceDefinition, objects() As IRhinoObject) As Integer
            If definition Is Nothing OrElse objects Is Nothing OrElse objects.Length = 0 OrElse FindInstanceDefinition(definition.Name) >= 0 Then Return -1
            Dim d As New IRhinoInstanceDefinition With {.m_name = definition.Name}
            For Each o As IRhinoObject In objects
                d.m_objects.Add(o.DuplicateRhinoObject())
            Next
            m_definitions.Add(d)
            Return m_definitions.Count - 1
        End Function

        ''' <summary>An instance of the definition; the host's document can't hold it, so it is not added.</summary>
        Public Function CreateInstanceObject(index As Integer, xform As OnXform) As MRhinoInstanceObject
            If index < 0 OrElse index >= m_definitions.Count Then Return Nothing
            Dim d As IRhinoInstanceDefinition = m_definitions(index)
            Return New MRhinoInstanceObject() With {.m_definition = New List(Of MRhinoObject)(d.m_objects), .m_definition_name = d.m_name, .m_xform = New OnXform(xform)}
        End Function
    End Class
End Namespace
