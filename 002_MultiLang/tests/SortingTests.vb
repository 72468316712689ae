Imports System.ComponentModel
Imports MultiLang

Public Class SortingTests

    Public Class Row
        Public Property Name As String
        Public Sub New(n As String)
            Name = n
        End Sub
    End Class

    <Fact>
    Public Sub GridHeaderClickSortsTheBoundListInPlace()
        Dim list As New SortableBindingList(Of Row)(New List(Of Row) From {New Row("b"), New Row("c"), New Row("a")})
        Dim prop = TypeDescriptor.GetProperties(GetType(Row))("Name")
        ' ApplySort is called through IBindingList, the interface a bound grid uses. Descending by
        ' Name turns b, c, a into c, b, a within the same list.
        CType(list, IBindingList).ApplySort(prop, ListSortDirection.Descending)
        Assert.Equal({"c", "b", "a"}, list.Select(Function(r) r.Name).ToArray())
        Assert.True(CType(list, IBindingList).IsSorted)
    End Sub

End Class
