Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.ComponentModel

Module modTypeUtil

    ''' <summary>
    ''' Returns the first public property whose name matches PropertyName, ignoring case, or Nothing
    ''' when none matches. GetProperties without binding flags only yields public members.
    ''' </summary>
    Friend Function GetPropertyCaseInsensitive(ByVal T As Type, ByVal PropertyName As String) As PropertyInfo

        Dim pis As PropertyInfo() = T.GetProperties()
        For i As Integer = 0 To pis.Length - 1
            Dim pi As PropertyInfo = pis(i)
            If String.Compare(pi.Name, PropertyName, True) = 0 Then
                Return pi
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Does the same case-insensitive, first-match search over the type's public events and returns
    ''' Nothing when none matches.
    ''' </summary>
    Friend Function GetEventCaseInsensitive(ByVal T As Type, ByVal EventName As String) As EventInfo

        Dim ei As EventInfo() = T.GetEvents()
        For i As Integer = 0 To ei.Length - 1
            Dim e As EventInfo = ei(i)
            If String.Compare(e.Name, EventName, True) = 0 Then
                Return e
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns True only when pi is not Nothing and carries a LocalizableAttribute declared on it
    ''' directly (inherit is False) whose IsLocalizable is set. A missing attribute and
    ''' Localizable(False) both give False.
    ''' </summary>
    Friend Function IsLocalizable(ByVal pi As PropertyInfo) As Boolean
        Dim result As Boolean = False
        If Not pi Is Nothing Then
            Dim bMatchThis As Boolean = pi.IsDefined(LocalizableAttributeType, False)
            If bMatchThis Then
                Dim lats As Object() = pi.GetCustomAttributes(LocalizableAttributeType, False)
                If lats.Length > 0 Then
                    Dim la As LocalizableAttribute = CType(lats(0), LocalizableAttribute)
                    result = la.IsLocalizable
                End If
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' If pi itself is not localizable, walks up T's base types and looks PropertyName up on each
    ''' one by exact name. It stops at the first ancestor whose declaration is localizable.
    ''' </summary>
    Friend Function IsLocalizableEx(ByVal pi As PropertyInfo, ByVal T As Type, ByVal PropertyName As String) As Boolean
        Dim bResult As Boolean = False

        bResult = IsLocalizable(pi)
        If Not bResult Then
            'check basetypes
            Dim mT As Type = T.BaseType
            While Not mT Is Nothing AndAlso Not bResult
                pi = mT.GetProperty(PropertyName)
                If Not pi Is Nothing Then
                    bResult = IsLocalizable(pi)
                End If
                mT = mT.BaseType
            End While
        End If

        Return bResult
    End Function

End Module
