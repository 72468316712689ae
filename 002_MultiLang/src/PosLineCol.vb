' Holds a text position as an absolute offset plus line and column, and can return a copy moved
' along its line.
Option Explicit On 
Option Strict On

Public Structure PosLineCol

    ''' <summary>
    ''' Inside a structure, fields declared with Dim are public.
    ''' </summary>
    Dim AbsoluteOffset As Integer
    Dim Line As Integer
    Dim Column As Integer

    '-----------------------------------------------------------------------
    ' New
    '-----------------------------------------------------------------------
    Public Sub New(ByVal o As Integer, ByVal l As Integer, ByVal c As Integer)
        AbsoluteOffset = o
        Line = l
        Column = c
    End Sub

    '-----------------------------------------------------------------------
    ' Shift position to account for inserted or removed text.
    '-----------------------------------------------------------------------
    Public Function ShiftRight(ByVal Increment As Integer) As PosLineCol

        ' Both offset and column move by Increment while the line stays, so this suits edits on
        ' the same line; for example offset 10, column 4 shifted by 3 gives 13 and 7.
        Return New PosLineCol(AbsoluteOffset + Increment, Line, Column + Increment)

    End Function

End Structure
