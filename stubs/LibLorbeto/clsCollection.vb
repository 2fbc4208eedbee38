' Stand-in for the maker's LibLorbeto library: the keyed collection (clsCollection).

Namespace LibLorbeto

  ''' <summary>1-based keyed list like VB's Collection: case-insensitive keys, a repeated key throws.</summary>
  Public Class clsCollection(Of T)
    Implements IEnumerable(Of T)

    Private Class Entry
      Public Key As String
      Public Value As T
    End Class

    Private ReadOnly colList As New List(Of Entry)
    Private ReadOnly colKeys As New Dictionary(Of String, Entry)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Before/After take a 1-based index or a key; both Nothing appends.</summary>
    Public Sub Add(item As T, Optional Key As String = Nothing, Optional Before As Object = Nothing, Optional After As Object = Nothing)
      If Before IsNot Nothing AndAlso After IsNot Nothing Then Throw New ArgumentException("Before and After both given.")
      If Key IsNot Nothing AndAlso colKeys.ContainsKey(Key) Then Throw New ArgumentException("Key already used: " & Key)
      Dim e As New Entry With {.Key = Key, .Value = item}
      Dim pos As Integer = colList.Count
      If Before IsNot Nothing Then pos = PositionOf(Before)
      If After IsNot Nothing Then pos = PositionOf(After) + 1
      colList.Insert(pos, e)
      If Key IsNot Nothing Then colKeys.Add(Key, e)
    End Sub

    Private Function PositionOf(IndexOrKey As Object) As Integer
      If TypeOf IndexOrKey Is String Then Return colList.IndexOf(Find(CStr(IndexOrKey)))
      Dim i As Integer = Convert.ToInt32(IndexOrKey)
      If i < 1 OrElse i > colList.Count Then Throw New ArgumentOutOfRangeException("Index", i, "No such index.")
      Return i - 1
    End Function

    Private Function Find(Key As String) As Entry
      Dim e As Entry = Nothing
      If Key Is Nothing OrElse Not colKeys.TryGetValue(Key, e) Then Throw New ArgumentException("No such key: " & Key)
      Return e
    End Function

    Public Function Contains(Key As String) As Boolean
      Return Key IsNot Nothing AndAlso colKeys.ContainsKey(Key)
    End Function

    Default Public ReadOnly Property Item(Key As String) As T
      Get
        Return Find(Key).Value
      End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As T
      Get
        Return colList(PositionOf(Index)).Value
      End Get
    End Property

    Public Function ByIndex(Index As Integer) As T
      Return Item(Index)
    End Function

    Public Function KeyFromIndex(Index As Integer) As String
      Return colList(PositionOf(Index)).Key
    End Function

    Public Sub Remove(Key As String)
      colList.Remove(Find(Key))
      colKeys.Remove(Key)
    End Sub

    Public Sub Remove(Index As Integer)
      Dim e As Entry = colList(PositionOf(Index))
      colList.Remove(e)
      If e.Key IsNot Nothing Then colKeys.Remove(e.Key)
    End Sub

    Public Sub Clear()
      colList.Clear()
      colKeys.Clear()
    End Sub

    Public ReadOnly Property Count As Integer
      Get
        Return colList.Count
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
      Return colList.Select(Function(e) e.Value).GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function

  End Class

End Namespace
