' Orders CultureInfo objects by DisplayName without regard to case, using the current culture's
' case-insensitive comparison.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization

Public Class CultureDisplayNameComparer
    Implements IComparer(Of CultureInfo)

    Public Function Compare(ByVal x As CultureInfo, ByVal y As CultureInfo) As Integer Implements IComparer(Of System.Globalization.CultureInfo).Compare
        Return CaseInsensitiveComparer.Default.Compare(x.DisplayName, y.DisplayName)
    End Function
End Class
