' Gives BindingList(Of T) working sort support. When a bound control asks to sort by a property,
' ApplySortCore sorts the underlying list in place with a PropertyComparer built from that
' property's name and direction. It then records the sort state that the Core properties report
' and raises a Reset so bound controls reload. PropertyComparer reads the property by reflection
' and compares values with Comparer.Default.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Sorting works only when the wrapped item list is a List(Of T), which the parameterless
''' constructor provides.
''' </summary>
Friend Class SortableBindingList(Of T)
    Inherits BindingList(Of T)

    Private _isSorted As Boolean
    Private _sortDirection As ListSortDirection
    Private _sortProperty As PropertyDescriptor

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return _sortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return _sortProperty
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        ' Items is the wrapped IList; a list of any other type, such as an array, is not sorted
        ' and leaves IsSorted False.
        Dim itemsList As List(Of T) = TryCast(Me.Items, List(Of T))

        If itemsList IsNot Nothing Then
            Dim propertyComparer As PropertyComparer(Of T) = New PropertyComparer(Of T)(prop.Name, direction)
            itemsList.Sort(propertyComparer)
            _isSorted = True
            _sortDirection = direction
            _sortProperty = prop
        Else
            _isSorted = False
        End If

        ' Reset with index -1 tells bound controls the whole list changed; it is raised even when
        ' no sort took place.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return _isSorted
        End Get
    End Property

    ''' <summary>
    ''' Only clears the flag; the items keep their current order.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        _isSorted = False
    End Sub

    Public Sub New(list As ICollection(Of T))
        MyBase.New(list)
    End Sub

    Public Sub New()
    End Sub
End Class

Friend Class PropertyComparer(Of T)
    Implements IComparer(Of T)

    Private _property As PropertyInfo
    Private _sortDirection As ListSortDirection

    Public Sub New(sortProperty As String, sortDirection As ListSortDirection)
        ' Looks up a public instance property of T by name once; that PropertyInfo is then used
        ' for every comparison.
        _property = GetType(T).GetProperty(sortProperty)
        _sortDirection = sortDirection
    End Sub

    Public Function Compare(x As T, y As T) As Integer Implements IComparer(Of T).Compare

        If _property.PropertyType Is GetType(String) Then
            Dim sX As String = CType(_property.GetValue(x, Nothing), String)
            Dim sY As String = CType(_property.GetValue(y, Nothing), String)
            ' Ampersands are removed before comparing, so "&Save" and "Save" compare equal.
            sX = sX.Replace("&", "")
            sY = sY.Replace("&", "")
            If (_sortDirection = ListSortDirection.Ascending) Then
                ' Comparer.Default compares strings using the current culture. Descending order
                ' swaps the arguments instead of negating the result.
                Return Comparer.Default.Compare(sX, sY)
            Else
                Return Comparer.Default.Compare(sY, sX)
            End If
        Else
            Dim vX As Object = _property.GetValue(x, Nothing)
            Dim vY As Object = _property.GetValue(y, Nothing)
            If (_sortDirection = ListSortDirection.Ascending) Then
                ' Values must implement IComparable, and Nothing sorts before any other value.
                Return Comparer.Default.Compare(vX, vY)
            Else
                Return Comparer.Default.Compare(vY, vX)
            End If
        End If
    End Function
End Class
