' Displays the row's string ID from its clsLanguageGridRow, ignoring the stored cell value. The
' header row, a missing node, a node type that IsEnabled rejects, or StringId -1 all show empty
' text.
Imports System.ComponentModel

Public Class clsDgvStringIdCell
    Inherits DataGridViewTextBoxCell

#Region "Methods"

    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
        Dim langGridRow As clsLanguageGridRow
        Dim txt As String

        txt = ""
        If rowIndex >= 0 Then
            langGridRow = CType(GetVirtualNode(DataGridView, rowIndex), clsLanguageGridRow)

            If langGridRow IsNot Nothing Then
                If IsEnabled(langGridRow.NodeType) Then
                    ' -1 means the row has no ID. For example, 42 shows "42", while -1 leaves the
                    ' cell blank.
                    If langGridRow.StringId <> -1 Then
                        txt = langGridRow.StringId.ToString
                    End If
                End If
            End If

        End If

        Return txt

    End Function

#End Region

End Class
