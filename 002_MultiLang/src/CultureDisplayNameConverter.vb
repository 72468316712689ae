' Lets a designer show a CultureInfo as its display name and pick one from a fixed, sorted list of
' every culture. ConvertTo turns a culture into its DisplayName, ConvertFrom finds the culture
' whose DisplayName matches the text, and GetStandardValues supplies the list sorted by
' CultureDisplayNameComparer. Because the standard values are exclusive, chosen text always comes
' from that list, so converting back finds a match.
Imports System
Imports System.ComponentModel
Imports System.Globalization

Public Class CultureDisplayNameConverter
    Inherits TypeConverter

    Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType Is GetType(System.String) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(System.String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.String) Then
            Dim lCultureInfo As CultureInfo

            lCultureInfo = TryCast(value, CultureInfo)
            If lCultureInfo Is Nothing Then
                ' Any value that is not a CultureInfo, including Nothing, shows this placeholder
                ' instead of throwing.
                Return "Not a CultureInfo"
            Else
                Return lCultureInfo.DisplayName
            End If
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function


    Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object

        Dim lstrValue As String = TryCast(value, String)
        If Not lstrValue Is Nothing Then
            ' A linear, case-sensitive, exact search over all cultures. The first culture with an
            ' equal DisplayName wins, and unmatched text returns Nothing instead of raising an
            ' error.
            For Each lCultureInfo As CultureInfo In CultureInfo.GetCultures(CultureTypes.AllCultures)
                If lCultureInfo.DisplayName = lstrValue Then Return lCultureInfo
            Next
            Return Nothing
        Else
            Return MyBase.ConvertFrom(context, culture, value)
        End If
    End Function

    Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        ' Exclusive means only the listed cultures can be chosen, not free text.
        Return True
    End Function

    Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Dim lArray As CultureInfo() = CultureInfo.GetCultures(CultureTypes.AllCultures)
        ' Sorts the array in place by display name, so the drop-down appears in alphabetical
        ' order.
        Array.Sort(lArray, New CultureDisplayNameComparer())
        Return New StandardValuesCollection(lArray)
    End Function
End Class
