' Stand-in for Grasshopper's GH_IO, namespace GH_IO.Serialization: the chunks a document object writes
' itself into and reads itself back from, kept in memory.
Namespace GH_IO.Serialization

    Public Interface GH_IWriter
        ReadOnly Property Name As String
        Sub SetBoolean(itemName As String, itemValue As Boolean)
        Sub SetInt32(itemName As String, itemValue As Integer)
        Sub SetInt32(itemName As String, itemIndex As Integer, itemValue As Integer)
        Sub SetInt64(itemName As String, itemValue As Long)
        Sub SetDouble(itemName As String, itemValue As Double)
        Sub SetString(itemName As String, itemValue As String)
        Sub SetString(itemName As String, itemIndex As Integer, itemValue As String)
        Sub SetGuid(itemName As String, itemValue As Guid)
        Function CreateChunk(chunkName As String) As GH_IWriter
        Function CreateChunk(chunkName As String, chunkIndex As Integer) As GH_IWriter
    End Interface

    Public Interface GH_IReader
        ReadOnly Property Name As String
        ReadOnly Property ItemCount As Integer
        ReadOnly Property ChunkCount As Integer
        Function ItemExists(itemName As String) As Boolean
        Function ItemExists(itemName As String, itemIndex As Integer) As Boolean
        Function GetBoolean(itemName As String) As Boolean
        Function GetInt32(itemName As String) As Integer
        Function GetInt32(itemName As String, itemIndex As Integer) As Integer
        Function GetInt64(itemName As String) As Long
        Function GetDouble(itemName As String) As Double
        Function GetString(itemName As String) As String
        Function GetString(itemName As String, itemIndex As Integer) As String
        Function GetGuid(itemName As String) As Guid
        Function TryGetBoolean(itemName As String, ByRef value As Boolean) As Boolean
        Function TryGetInt32(itemName As String, ByRef value As Integer) As Boolean
        Function TryGetDouble(itemName As String, ByRef value As Double) As Boolean
        Function TryGetString(itemName As String, ByRef value As String) As Boolean
        Function TryGetGuid(itemName As String, ByRef value As Guid) As Boolean
        Function ChunkExists(chunkName As String) As Boolean
        Function FindChunk(chunkName As String) As GH_IReader
        Function FindChunk(chunkName As String, chunkIndex As Integer) As GH_IReader
    End Interface

    ''' <summary>
    ''' A named chunk of items (each under a name and an optional index) and child chunks, written
    ''' and read through the same object.
    ''' </summary>
    Public Class GH_LooseChunk
        Implements GH_IWriter, GH_IReader

        Private Const NoIndex As Integer = -1
        Private ReadOnly m_items As New Dictionary(Of String, Object)(StringComparer.Ordinal)
        Private ReadOnly m_chunks As New List(Of KeyValuePair(Of String, GH_LooseChunk))

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String Implements GH_IWriter.Name, GH_IReader.Name

        Public ReadOnly Property ItemCount As Integer Implements GH_IReader.ItemCount
            Get
                Return m_items.Count
            End Get
        End Property

        Public ReadOnly Property ChunkCount As Integer Implements GH_IReader.ChunkCount
            Get
                Return m_chunks.Count
            End Get
        End Property

        Private Shared Function Key(itemName As String, itemIndex As Integer) As String
            If itemName Is Nothing Then Throw New ArgumentNullException(NameOf(itemName))
            Return If(itemIndex = NoIndex, itemName, itemName & "(" & itemIndex & ")")
        End Function

        Private Sub Store(itemName As String, itemIndex As Integer, value As Object)
            m_items(Key(itemName, itemIndex)) = value
        End Sub

        Private Function TryFetch(Of T)(itemName As String, itemIndex As Integer, ByRef value As T) As Boolean
            Dim stored As Object = Nothing
            If Not m_items.TryGetValue(Key(itemName, itemIndex), stored) OrElse Not TypeOf stored Is T Then Return False
            value = DirectCast(stored, T)
            Return True
        End Function

        Private Function Fetch(Of T)(itemName As String, itemIndex As Integer) As T
            Dim value As T = Nothing
            If Not TryFetch(itemName, itemIndex, value) Then Throw New KeyNotFoundException(String.Format("No {0} item named {1} in chunk {2}", GetType(T).Name, Key(itemName, itemIndex), Name))
            Return value
        End Function

        Public Sub SetBoolean(itemName As String, itemValue As Boolean) Implements GH_IWriter.SetBoolean
            Store(itemName, NoIndex, itemValue)
        End Sub

        Public Sub SetInt32(itemName As String, itemValue As Integer) Implements GH_IWriter.SetInt32
            Store(itemName, NoIndex, itemValue)
        End Sub

        Public Sub SetInt32(itemName As String, itemIndex As Integer, itemValue As Integer) Implements GH_IWriter.SetInt32
            Store(itemName, itemIndex, itemValue)
        End Sub

        Public Sub SetInt64(itemName As String, itemValue As Long) Implements GH_IWriter.SetInt64
            Store(itemName, NoIndex, itemValue)
        End Sub

        Public Sub SetDouble(itemName As String, itemValue As Double) Implements GH_IWriter.SetDouble
            Store(itemName, NoIndex, itemValue)
        End Sub

        Public Sub SetString(itemName As String, itemValue As String) Implements GH_IWriter.SetString
            Store(itemName, NoIndex, If(itemValue, String.Empty))
        End Sub

        Public Sub SetString(itemName As String, itemIndex As Integer, itemValue As String) Implements GH_IWriter.SetString
            Store(itemName, itemIndex, If(itemValue, String.Empty))
        End Sub

        Public Sub SetGuid(itemName As String, itemValue As Guid) Implements GH_IWriter.SetGuid
            Store(itemName, NoIndex, itemValue)
        End Sub

        Public Function CreateChunk(chunkName As String) As GH_IWriter Implements GH_IWriter.CreateChunk
            Return CreateChunk(chunkName, NoIndex)
        End Function

        Public Function CreateChunk(chunkName As String, chunkIndex As Integer) As GH_IWriter Implements GH_IWriter.CreateChunk
            Dim chunk As New GH_LooseChunk(chunkName)
            m_chunks.Add(New KeyValuePair(Of String, GH_LooseChunk)(Key(chunkName, chunkIndex), chunk))
            Return chunk
        End Function

        Public Function ItemExists(itemName As String) As Boolean Implements GH_IReader.ItemExists
            Return m_items.ContainsKey(Key(itemName, NoIndex))
        End Function

        Public Function ItemExists(itemName As String, itemIndex As Integer) As Boolean Implements GH_IReader.ItemExists
            Return m_items.ContainsKey(Key(itemName, itemIndex))
        End Function

        Public Function GetBoolean(itemName As String) As Boolean Implements GH_IReader.GetBoolean
            Return Fetch(Of Boolean)(itemName, NoIndex)
        End Function

        Public Function GetInt32(itemName As String) As Integer Implements GH_IReader.GetInt32
            Return Fetch(Of Integer)(itemName, NoIndex)
        End Function

        Public Function GetInt32(itemName As String, itemIndex As Integer) As Integer Implements GH_IReader.GetInt32
            Return Fetch(Of Integer)(itemName, itemIndex)
        End Function

        Public Function GetInt64(itemName As String) As Long Implements GH_IReader.GetInt64
            Return Fetch(Of Long)(itemName, NoIndex)
        End Function

        Public Function GetDouble(itemName As String) As Double Implements GH_IReader.GetDouble
            Return Fetch(Of Double)(itemName, NoIndex)
        End Function

        Public Function GetString(itemName As String) As String Implements GH_IReader.GetString
            Return Fetch(Of String)(itemName, NoIndex)
        End Function

        Public Function GetString(itemName As String, itemIndex As Integer) As String Implements GH_IReader.GetString
            Return Fetch(Of String)(itemName, itemIndex)
        End Function

        Public Function GetGuid(itemName As String) As Guid Implements GH_IReader.GetGuid
            Return Fetch(Of Guid)(itemName, NoIndex)
        End Function

        Public Function TryGetBoolean(itemName As String, ByRef value As Boolean) As Boolean Implements GH_IReader.TryGetBoolean
            Return TryFetch(itemName, NoIndex, value)
        End Function

        Public Function TryGetInt32(itemName As String, ByRef value As Integer) As Boolean Implements GH_IReader.TryGetInt32
            Return TryFetch(itemName, NoIndex, value)
        End Function

        Public Function TryGetDouble(itemName As String, ByRef value As Double) As Boolean Implements GH_IReader.TryGetDouble
            Return TryFetch(itemName, NoIndex, value)
        End Function

        Public Function TryGetString(itemName As String, ByRef value As String) As Boolean Implements GH_IReader.TryGetString
            Return TryFetch(itemName, NoIndex, value)
        End Function

        Public Function TryGetGuid(itemName As String, ByRef value As Guid) As Boolean Implements GH_IReader.TryGetGuid
            Return TryFetch(itemName, NoIndex, value)
        End Function

        Public Function ChunkExists(chunkName As String) As Boolean Implements GH_IReader.ChunkExists
            Return FindChunk(chunkName) IsNot Nothing
        End Function

        Public Function FindChunk(chunkName As String) As GH_IReader Implements GH_IReader.FindChunk
            Return FindChunk(chunkName, NoIndex)
        End Function

        Public Function FindChunk(chunkName As String, chunkIndex As Integer) As GH_IReader Implements GH_IReader.FindChunk
            Dim k As String = Key(chunkName, chunkIndex)
            For Each kv As KeyValuePair(Of String, GH_LooseChunk) In m_chunks
                If kv.Key = k Then Return kv.Value
            Next
            Return Nothing
        End Function
    End Class

End Namespace
