Option Explicit On

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Friend Class clsRcFile

End Class

''' <summary>
''' A run of lines of a resource script, from Line (1-based) up to the next block's Line, in the
''' language ci (Nothing outside the language sections).
''' </summary>
Friend Class BlockInfo
    Public Line As Integer
    Public ci As CultureInfo

    Public Sub New(ByVal Line As Integer, ByVal ci As CultureInfo)
        Me.Line = Line
        Me.ci = ci
    End Sub
End Class

''' <summary>
''' The text of one resource of a resource script (a DIALOG, MENU, ... statement with its block),
''' kept to write the resource again for languages that lack it.
''' </summary>
Friend Class ResourceTemplate
    Private mResourceID As String
    Private mResourceType As String
    Private mLocalizable As Boolean
    Private mTemplate As String
    Private mCi As CultureInfo

    Public Sub New(ByVal ResourceID As String, ByVal ResourceType As String, ByVal Localizable As Boolean, ByVal Template As String, ByVal ci As CultureInfo)
        mResourceID = ResourceID
        mResourceType = ResourceType
        mLocalizable = Localizable
        mTemplate = Template
        mCi = ci
    End Sub

    Public ReadOnly Property ResourceID() As String
        Get
            Return mResourceID
        End Get
    End Property
    Public ReadOnly Property ResourceType() As String
        Get
            Return mResourceType
        End Get
    End Property
    Public ReadOnly Property Localizable() As Boolean
        Get
            Return mLocalizable
        End Get
    End Property
    Public ReadOnly Property Template() As String
        Get
            Return mTemplate
        End Get
    End Property
    Public ReadOnly Property ci() As CultureInfo
        Get
            Return mCi
        End Get
    End Property
End Class
