' Stand-in for Grasshopper, namespace Grasshopper.Kernel.Data: tree paths and data trees.
Imports Grasshopper.Kernel.Types

Namespace Grasshopper.Kernel.Data

    ''' <summary>The address of a branch in a data tree, written {0;1;2}.</summary>
    Public Class GH_Path
        Implements IComparable(Of GH_Path), IEquatable(Of GH_Path)

        Private ReadOnly m_indices As Integer()

        ''' <summary>The path {0}.</summary>
        Public Sub New()
            m_indices = {0}
        End Sub

        Public Sub New(ParamArray indices As Integer())
            m_indices = If(indices Is Nothing OrElse indices.Length = 0, New Integer() {0}, CType(indices.Clone(), Integer()))
        End Sub

        Public Sub New(other As GH_Path)
            m_indices = CType(other.m_indices.Clone(), Integer())
        End Sub

        Public ReadOnly Property Indices As Integer()
            Get
                Return CType(m_indices.Clone(), Integer())
            End Get
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return m_indices.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Integer
            Get
                Return m_indices(index)
            End Get
        End Property

        ''' <summary>A new path with the element added at the end; this path is left as it is.</summary>
        Public Function AppendElement(element As Integer) As GH_Path
            Dim list As New List(Of Integer)(m_indices)
            list.Add(element)
            Return New GH_Path(list.ToArray())
        End Function

        Public Function PrependElement(element As Integer) As GH_Path
            Dim list As New List(Of Integer)(m_indices)
            list.Insert(0, element)
            Return New GH_Path(list.ToArray())
        End Function

        ''' <summary>A new path without the last element (a one-element path stays as it is).</summary>
        Public Function CullElement() As GH_Path
            If m_indices.Length <= 1 Then Return New GH_Path(Me)
            Return New GH_Path(m_indices.Take(m_indices.Length - 1).ToArray())
        End Function

        ''' <summary>Reads "{0;1}" or "0;1".</summary>
        Public Shared Function TryParse(text As String, ByRef path As GH_Path) As Boolean
            If text Is Nothing Then Return False
            Dim body As String = text.Trim().TrimStart("{"c).TrimEnd("}"c)
            Dim parts As String() = body.Split(";"c)
            Dim values As New List(Of Integer)
            For Each p As String In parts
                Dim v As Integer
                If Not Integer.TryParse(p.Trim(), v) Then Return False
                values.Add(v)
            Next
            path = New GH_Path(values.ToArray())
            Return True
        End Function

        Public Function CompareTo(other As GH_Path) As Integer Implements IComparable(Of GH_Path).CompareTo
            If other Is Nothing Then Return 1
            For i As Integer = 0 To Math.Min(m_indices.Length, other.m_indices.Length) - 1
                If m_indices(i) <> other.m_indices(i) Then Return m_indices(i).CompareTo(other.m_indices(i))
            Next
            Return m_indices.Length.CompareTo(other.m_indices.Length)
        End Function

        Public Overloads Function Equals(other As GH_Path) As Boolean Implements IEquatable(Of GH_Path).Equals
            Return other IsNot Nothing AndAlso CompareTo(other) = 0
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, GH_Path))
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim h As Integer = 17
            For Each i As Integer In m_indices
                h = h * 31 + i
            Next
            Return h
        End Function

        Public Shared Operator =(a As GH_Path, b As GH_Path) As Boolean
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator

        Public Shared Operator <>(a As GH_Path, b As GH_Path) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return "{" & String.Join(";", m_indices) & "}"
        End Function
    End Class

    ''' <summary>A data tree seen without its item type.</summary>
    Public Interface IGH_Structure
        ReadOnly Property PathCount As Integer
        ReadOnly Property DataCount As Integer
        ReadOnly Property IsEmpty As Boolean
        ReadOnly Property Paths As IList(Of GH_Path)
        ReadOnly Property Branch(path As GH_Path) As IList
        Function AllData(skipNulls As Boolean) As IEnumerable(Of IGH_Goo)
        Sub Clear()
    End Interface

    ''' <summary>Items kept in branches, the branches in path order.</summary>
    Public Class GH_Structure(Of T As IGH_Goo)
        Implements IGH_Structure

        Private ReadOnly m_branches As New SortedDictionary(Of GH_Path, List(Of T))()

        Public Sub New()
        End Sub

        ''' <summary>Adds the item to the branch {0}.</summary>
        Public Sub Append(data As T)
            Append(data, New GH_Path(0))
        End Sub

        Public Sub Append(data As T, path As GH_Path)
            EnsurePath(path).Add(data)
        End Sub

        Public Sub AppendRange(data As IEnumerable(Of T))
            AppendRange(data, New GH_Path(0))
        End Sub

        Public Sub AppendRange(data As IEnumerable(Of T), path As GH_Path)
            Dim branch As List(Of T) = EnsurePath(path)
            If data IsNot Nothing Then branch.AddRange(data)
        End Sub

        ''' <summary>Puts the item at the index of the branch, padding with empty items.</summary>
        Public Sub Insert(data As T, path As GH_Path, index As Integer)
            Dim branch As List(Of T) = EnsurePath(path)
            While branch.Count < index
                branch.Add(Nothing)
            End While
            If index < branch.Count Then branch(index) = data Else branch.Add(data)
        End Sub

        Public Function EnsurePath(path As GH_Path) As List(Of T)
            Dim branch As List(Of T) = Nothing
            If Not m_branches.TryGetValue(path, branch) Then
                branch = New List(Of T)
                m_branches.Add(New GH_Path(path), branch)
            End If
            Return branch
        End Function

        Public Sub Clear() Implements IGH_Structure.Clear
            m_branches.Clear()
        End Sub

        Public ReadOnly Property PathCount As Integer Implements IGH_Structure.PathCount
            Get
                Return m_branches.Count
            End Get
        End Property

        Public ReadOnly Property DataCount As Integer Implements IGH_Structure.DataCount
            Get
                Return m_branches.Values.Sum(Function(b) b.Count)
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean Implements IGH_Structure.IsEmpty
            Get
                Return DataCount = 0
            End Get
        End Property

        Public ReadOnly Property Paths As IList(Of GH_Path) Implements IGH_Structure.Paths
            Get
                Return m_branches.Keys.ToList().AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property Branches As IList(Of List(Of T))
            Get
                Return m_branches.Values.ToList().AsReadOnly()
            End Get
        End Property

        ''' <summary>The branch at the path, or Nothing.</summary>
        Public ReadOnly Property Branch(path As GH_Path) As List(Of T)
            Get
                Dim b As List(Of T) = Nothing
                m_branches.TryGetValue(path, b)
                Return b
            End Get
        End Property

        Private ReadOnly Property UntypedBranch(path As GH_Path) As IList Implements IGH_Structure.Branch
            Get
                Return Branch(path)
            End Get
        End Property

        Public Function PathExists(path As GH_Path) As Boolean
            Return m_branches.ContainsKey(path)
        End Function

        Public Function AllData(skipNulls As Boolean) As IEnumerable(Of IGH_Goo) Implements IGH_Structure.AllData
            Dim result As New List(Of IGH_Goo)
            For Each b As List(Of T) In m_branches.Values
                For Each item As T In b
                    If skipNulls AndAlso item Is Nothing Then Continue For
                    result.Add(item)
                Next
            Next
            Return result
        End Function

        Public Function FlattenData() As List(Of T)
            Dim result As New List(Of T)
            For Each b As List(Of T) In m_branches.Values
                result.AddRange(b)
            Next
            Return result
        End Function

        Public Function Duplicate() As GH_Structure(Of T)
            Dim copy As New GH_Structure(Of T)
            For Each kv As KeyValuePair(Of GH_Path, List(Of T)) In m_branches
                copy.AppendRange(kv.Value, kv.Key)
            Next
            Return copy
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("Tree (PathCount={0} DataCount={1})", PathCount, DataCount)
        End Function
    End Class

End Namespace
