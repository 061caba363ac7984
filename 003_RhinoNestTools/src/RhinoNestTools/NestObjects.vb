' Holds the input data for a nesting layout. A sheet is a rectangle given by two corner points,
' and a part is a polygon outline with a copy count, a priority, an allowed orientation and a
' placement criterion. Sheet corners are stored as single-precision PointF, so Double arguments
' are narrowed with CSng. An enum of license problem codes is also defined here.
Imports System.Drawing
Namespace RhinoNestTools
Public Enum LicenseProblems
    Unset
    LicenseExpired
    LicenseInvalidProductKey
    LicenseNeedsToBeActivated
    FingerPrintProblem
    DateTimeProblem
    AlreadyInstalled
End Enum

Public Class RhinoNestSheet
    Public Sub New()
    End Sub
    Public Sub New(ByVal width As Double, ByVal height As Double)

    End Sub
    ''' <summary>
    ''' The far corner is the origin plus the size: an origin of (1,2) with width 10 and height 5
    ''' gives a maximum of (11,7).
    ''' </summary>
    Public Sub New(ByVal origin As PointF, ByVal width As Double, ByVal height As Double)
        m_min = origin
        m_max = New PointF(CSng(origin.X + width), CSng(origin.Y + height))
    End Sub
    ''' <summary>
    ''' The corners are stored as given, and their order is not checked.
    ''' </summary>
    Public Sub New(ByVal minPt As PointF, ByVal maxPt As PointF)
        m_min = minPt
        m_max = maxPt
    End Sub
    Private m_min As PointF
    Public Property Min() As PointF
        Get
            Return m_min
        End Get
        Set(ByVal value As PointF)
            m_min = value
        End Set
    End Property
    Private m_max As PointF

    Public Property Max() As PointF
        Get
            Return m_max
        End Get
        Set(ByVal value As PointF)
            m_max = value
        End Set
    End Property
    ''' <summary>
    ''' Abs keeps the length positive even when the corners are swapped: Min.X 5 and Max.X 2 give 3.
    ''' </summary>
    Public Function LenX() As Double
        Return Math.Abs(m_max.X - m_min.X)
    End Function
    Public Function LenY() As Double
        Return Math.Abs(m_max.Y - m_min.Y)
    End Function
    ''' <summary>
    ''' Adds the same offset to both corners, so the sheet's size is unchanged. PointF is a
    ''' structure, so the fields are changed directly; going through the Min and Max properties
    ''' would only change copies.
    ''' </summary>
    Public Sub Move(ByVal x As Double, ByVal y As Double)
        m_min.X = CSng(m_min.X + x)
        m_max.X = CSng(m_max.X + x)
        m_min.Y = CSng(m_min.Y + y)
        m_max.Y = CSng(m_max.Y + y)
    End Sub
End Class
Public Class RhinoNestObject

    ''' <summary>
    ''' The vertices are copied into a new list, so later changes to the caller's array do not reach
    ''' this object; a Nothing array makes AddRange throw. The defaults are one copy, priority 1,
    ''' free orientation and minimize by Y.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal CurveVertices() As PointF)
        m_curve = New List(Of PointF)
        m_curve.AddRange(CurveVertices)
        m_id = id
        m_copies = 1
        m_priority = 1
        m_orientation = ObjectOrientation.Free
        m_parameters = ObjectCriterion.MinimizeSizeByY
    End Sub

    Public Enum ObjectCriterion
        GivenOrientationAsBasicOne
        MinimizeSizeByX
        MinimizeSizeByY
        MinimizePerimeter
        MinimizeArea
        PerimeterForPairIdenticalOfRectangularHull_SearchForPair
        PerimeterWithMinimalAreaOfRectangularHull_SearchForPair
        PerimeterPairWithMinimalPerimeterOfRectangularHull_SearchForAngle
        PerimeterPairWithMinimalAreaOfRectangularHull_SearchForAngle
        OnlySearchForAngleForLattice
        ConstructLatticePlacement
        PerimeterForPairIdenticalOfRectangularHull_ConstructPair
        PerimeterWithMinimalAreaOfRectangularHull_ConstructPair
        PerimeterPairWithMinimalPerimeterOfRectangularHull_ConstructPair
        PerimeterPairWithMinimalAreaOfRectangularHull_ConstructPair
    End Enum
    Public Enum ObjectOrientation
        Fixed = 0
        Mirror = 1
        [Positive90Negative90] = 2
        Angle90 = 3
        Angle60 = 5
        Angle45 = 7
        Angle30 = 11
        Angle15 = 23
        Free = 72
    End Enum
    Private m_id As Integer
    Public Property Id() As Integer
        Get
            Return m_id
        End Get
        Set(ByVal value As Integer)
            m_id = value
        End Set
    End Property
    Private m_copies As Integer
    Public Property Copies() As Integer
        Get
            Return m_copies
        End Get
        Set(ByVal value As Integer)
            m_copies = value
        End Set
    End Property
    Private m_orientation As ObjectOrientation
    Public Property Orientation() As ObjectOrientation
        Get
            Return m_orientation
        End Get
        Set(ByVal value As ObjectOrientation)
            m_orientation = value
        End Set
    End Property
    Private m_priority As Integer
    Public Property Priority() As Integer
        Get
            Return m_priority
        End Get
        Set(ByVal value As Integer)
            m_priority = value
        End Set
    End Property
    Private m_parameters As ObjectCriterion
    Public Property Parameters() As ObjectCriterion
        Get
            Return m_parameters
        End Get
        Set(ByVal value As ObjectCriterion)
            m_parameters = value
        End Set
    End Property
    Private m_curve As List(Of PointF)

    ''' <summary>
    ''' The getter returns the stored list itself, so edits made through it change this object. The
    ''' setter keeps the given list without copying it.
    ''' </summary>
    Public Property Curve() As List(Of PointF)
        Get
            Return m_curve
        End Get
        Set(ByVal value As List(Of PointF))
            m_curve = value
        End Set
    End Property

End Class
End Namespace
