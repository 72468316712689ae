Option Explicit On
Option Compare Binary

''' <summary>
''' Text editing control that keeps Up, Down, Home and End for moving within the text instead of
''' letting the grid move to another cell.
''' </summary>
Public Class cldDgvLanguageTextBoxEditingControl
    Inherits DataGridViewTextBoxEditingControl

    ' CLS: Cls checks pass.
    Public Overrides Function EditingControlWantsInputKey( _
        ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean
        ' The editing control handles the Up, Down, Home and End keys itself.

        Select Case (keyData And Not Keys.Modifiers)
            ' Modifiers are masked off first, so Shift or Ctrl with these keys also stays in the
            ' editor.
            Case Keys.Down, Keys.Up, Keys.Home, Keys.End
                Return True
            Case Else
                Return MyBase.EditingControlWantsInputKey(keyData, dataGridViewWantsInputKey)
        End Select
    End Function

End Class
