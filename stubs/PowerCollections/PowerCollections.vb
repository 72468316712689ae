' Stand-in for Wintellect Power Collections (namespace Wintellect.PowerCollections): the five
' collection classes the add-in uses, with the members it calls. "Ordered" means kept sorted by the
' comparer (not insertion order); the multi-dictionaries give an empty, live collection for a
' missing key. The work is handed on to the BCL collections.
Imports System.Collections.Generic

Namespace Wintellect.PowerCollections

    ''' <summary>Unordered set of distinct items (hash based).</summary>
    Public Class [Set](Of T)
        Inherits HashSet(Of T)

        Public Sub New()
        End Sub

        Public Sub New(collection As IEnumerable(Of T))
            MyBase.New(collection)
        End Sub

        Public Sub New(equalityComparer As IEqualityComparer(Of T))
            MyBase.New(equalityComparer)
        End Sub
    End Class

    ''' <summary>Set of distinct items kept sorted by Comparer(Of T).Default.</summary>
    Public Class OrderedSet(Of T)
        Inherits SortedSet(Of T)

        Public Sub New()
        End Sub

        Public Sub New(collection As IEnumerable(Of T))
            MyBase.New(collection)
        End Sub
    End Class

    ''' <summary>
    ''' Dictionary kept sorted by key. Add throws ArgumentException on a key that is already there;
    ''' reading a missing key throws KeyNotFoundException.
    ''' </summary>
    Public Class OrderedDictionary(Of TKey, TValue)
        Inherits SortedDictionary(Of TKey, TValue)

        Public Sub New()
        End Sub

        Public Shadows ReadOnly Property Keys As ICollection(Of TKey)
            Get
                Return MyBase.Keys
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Common part of the two multi-dictionaries: each key maps to a list of values. Without
    ''' duplicate values, adding a value equal to one already under the key replaces it.
    ''' </summary>
    Public MustInherit Class MultiDictionaryBase(Of TKey, TValue)

        Private ReadOnly mMap As IDictionary(Of TKey, List(Of TValue))
        Private ReadOnly mAllowDuplicateValues As Boolean

        Protected Sub New(map As IDictionary(Of TKey, List(Of TValue)), allowDuplicateValues As Boolean)
            mMap = map
            mAllowDuplicateValues = allowDuplicateValues
        End Sub

        ''' <summary>Index of a value equal to value in list, or -1.</summary>
        Protected MustOverride Function IndexOfValue(list As List(Of TValue), value As TValue) As Integer

        ''' <summary>Index at which value is inserted into list.</summary>
        Protected MustOverride Function InsertIndex(list As List(Of TValue), value As TValue) As Integer

        Public Sub Add(key As TKey, value As TValue)
            Dim list As List(Of TValue) = Nothing
            If Not mMap.TryGetValue(key, list) Then
                list = New List(Of TValue)
                mMap.Add(key, list)
            End If
            If Not mAllowDuplicateValues Then
                Dim i As Integer = IndexOfValue(list, value)
                If i >= 0 Then
                    list(i) = value
                    Return
                End If
            End If
            list.Insert(InsertIndex(list, value), value)
        End Sub

        ''' <summary>Removes one value from key; the key goes when its last value goes.</summary>
        Public Function Remove(key As TKey, value As TValue) As Boolean
            Dim list As List(Of TValue) = Nothing
            If Not mMap.TryGetValue(key, list) Then Return False
            Dim i As Integer = IndexOfValue(list, value)
            If i < 0 Then Return False
            list.RemoveAt(i)
            If list.Count = 0 Then mMap.Remove(key)
            Return True
        End Function

        Public Function ContainsKey(key As TKey) As Boolean
            Return mMap.ContainsKey(key)
        End Function

        Public ReadOnly Property Keys As ICollection(Of TKey)
            Get
                Return mMap.Keys
            End Get
        End Property

        ''' <summary>The values of all keys, key by key, as a copy.</summary>
        Public ReadOnly Property Values As ICollection(Of TValue)
            Get
                Return mMap.Values.SelectMany(Function(list) list).ToList()
            End Get
        End Property

        ''' <summary>The values of key, empty when the key is absent. The view stays live.</summary>
        Default Public ReadOnly Property Item(key As TKey) As ICollection(Of TValue)
            Get
                Return New ValuesForKey(Me, key)
            End Get
        End Property

        Private Function ValueList(key As TKey) As List(Of TValue)
            Dim list As List(Of TValue) = Nothing
            mMap.TryGetValue(key, list)
            Return list
        End Function

        Private Class ValuesForKey
            Implements ICollection(Of TValue)

            Private ReadOnly mOwner As MultiDictionaryBase(Of TKey, TValue)
            Private ReadOnly mKey As TKey

            Public Sub New(owner As MultiDictionaryBase(Of TKey, TValue), key As TKey)
                mOwner = owner
                mKey = key
            End Sub

            Private ReadOnly Property Values As IList(Of TValue)
                Get
                    Dim list As List(Of TValue) = mOwner.ValueList(mKey)
                    If list Is Nothing Then Return New TValue() {}
                    Return list
                End Get
            End Property

            Public ReadOnly Property Count As Integer Implements ICollection(Of TValue).Count
                Get
                    Return Values.Count
                End Get
            End Property

            Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of TValue).IsReadOnly
                Get
                    Return False
                End Get
            End Property

            Public Sub Add(item As TValue) Implements ICollection(Of TValue).Add
                mOwner.Add(mKey, item)
            End Sub

            Public Sub Clear() Implements ICollection(Of TValue).Clear
                mOwner.mMap.Remove(mKey)
            End Sub

            Public Function Contains(item As TValue) As Boolean Implements ICollection(Of TValue).Contains
                Dim list As List(Of TValue) = mOwner.ValueList(mKey)
                Return list IsNot Nothing AndAlso mOwner.IndexOfValue(list, item) >= 0
            End Function

            Public Sub CopyTo(array() As TValue, arrayIndex As Integer) Implements ICollection(Of TValue).CopyTo
                Values.CopyTo(array, arrayIndex)
            End Sub

            Public Function Remove(item As TValue) As Boolean Implements ICollection(Of TValue).Remove
                Return mOwner.Remove(mKey, item)
            End Function

            Public Function GetEnumerator() As IEnumerator(Of TValue) Implements IEnumerable(Of TValue).GetEnumerator
                Return Values.GetEnumerator()
            End Function

            Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
                Return GetEnumerator()
            End Function
        End Class
    End Class

    ''' <summary>Hash-based multi-dictionary; values are compared with EqualityComparer(Of TValue).Default.</summary>
    Public Class MultiDictionary(Of TKey, TValue)
        Inherits MultiDictionaryBase(Of TKey, TValue)

        Public Sub New(allowDuplicateValues As Boolean)
            MyBase.New(New Dictionary(Of TKey, List(Of TValue)), allowDuplicateValues)
        End Sub

        Protected Overrides Function IndexOfValue(list As List(Of TValue), value As TValue) As Integer
            Return list.IndexOf(value)
        End Function

        Protected Overrides Function InsertIndex(list As List(Of TValue), value As TValue) As Integer
            Return list.Count
        End Function
    End Class

    ''' <summary>
    ''' Multi-dictionary with keys sorted by the key comparison and the values of each key sorted by
    ''' the value comparison (equal values keep the order they were added in). Without comparisons
    ''' both types must be comparable, else the constructor throws InvalidOperationException.
    ''' </summary>
    Public Class OrderedMultiDictionary(Of TKey, TValue)
        Inherits MultiDictionaryBase(Of TKey, TValue)

        Private ReadOnly mValueComparer As IComparer(Of TValue)

        Public Sub New(allowDuplicateValues As Boolean)
            Me.New(allowDuplicateValues, DefaultComparer(Of TKey)(), DefaultComparer(Of TValue)())
        End Sub

        Public Sub New(allowDuplicateValues As Boolean, keyComparison As Comparison(Of TKey), valueComparison As Comparison(Of TValue))
            Me.New(allowDuplicateValues, Comparer(Of TKey).Create(keyComparison), Comparer(Of TValue).Create(valueComparison))
        End Sub

        Private Sub New(allowDuplicateValues As Boolean, keyComparer As IComparer(Of TKey), valueComparer As IComparer(Of TValue))
            MyBase.New(New SortedDictionary(Of TKey, List(Of TValue))(keyComparer), allowDuplicateValues)
            mValueComparer = valueComparer
        End Sub

        Private Shared Function DefaultComparer(Of T)() As IComparer(Of T)
            If Not GetType(IComparable(Of T)).IsAssignableFrom(GetType(T)) AndAlso
               Not GetType(IComparable).IsAssignableFrom(GetType(T)) Then
                Throw New InvalidOperationException(String.Format("Type ""{0}"" does not implement IComparable<{0}> or IComparable.", GetType(T).FullName))
            End If
            Return Comparer(Of T).Default
        End Function

        Protected Overrides Function IndexOfValue(list As List(Of TValue), value As TValue) As Integer
            Dim i As Integer = InsertIndex(list, value) - 1
            If i >= 0 AndAlso mValueComparer.Compare(list(i), value) = 0 Then Return i
            Return -1
        End Function

        ''' <summary>After the last value that sorts before or equal to value (binary search).</summary>
        Protected Overrides Function InsertIndex(list As List(Of TValue), value As TValue) As Integer
            Dim lo As Integer = 0
            Dim hi As Integer = list.Count
            While lo < hi
                Dim m As Integer = (lo + hi) \ 2
                If mValueComparer.Compare(list(m), value) <= 0 Then lo = m + 1 Else hi = m
            End While
            Return lo
        End Function
    End Class

End Namespace
