''' <summary>
''' Paints a text cell so that an empty value shows a dark-grey hint taken from the row's node, and
''' non-empty text uses the add-in's configured plain and selected colours. Only the text passed to
''' the base painter changes, and the cell's value stays as it was.
''' </summary>
Public Class clsDgvCommentCell
    Inherits DataGridViewTextBoxCell

    Private mInternalUpdate As Boolean = False

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle,
                                  ByVal cellBounds As Rectangle, ByVal rowIndex As Integer,
                                  ByVal cellState As DataGridViewElementStates, ByVal value As Object,
                                  ByVal formattedValue As Object, ByVal errorText As String,
                                  ByVal cellStyle As DataGridViewCellStyle,
                                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle,
                                  ByVal paintParts As DataGridViewPaintParts)

        ' The displayed text starts as the formatted value and is replaced by a hint only in the
        ' cases below. A case that finds no hint leaves the text empty but still greyed.
        Dim sTag As String = formattedValue.ToString

        ' A negative row index has no node to look up, so the cell paints with the style and text
        ' it was given.
        If rowIndex >= 0 Then
            Dim oNode As clsLanguageGridRow = GetVirtualNode(DataGridView, rowIndex)
            If oNode IsNot Nothing Then
                ' The placeholder colours are set before any hint is looked up, so they apply even
                ' when no hint is found.
                If sTag.Length = 0 Then
                    cellStyle.ForeColor = Color.DarkGray
                    cellStyle.SelectionForeColor = Color.WhiteSmoke
                    Dim nType As enumNodeType = oNode.NodeType

                    If oNode.MLProject IsNot Nothing Then
                        ' Which node types get a hint depends on the project kind. Managed-code
                        ' projects take the ProgID for controls and the tag for the ASP node
                        ' types. Other projects take the ProgID for controls and simple
                        ' properties.
                        If oNode.MLProject.ManagedCode Then
                            Select Case nType
                                Case enumNodeType.ntControl
                                    ' Use ProgId:
                                    Dim oCNInfo As ControlsNodeInfo = TryCast(oNode.AssociatedObject, ControlsNodeInfo)
                                    If oCNInfo IsNot Nothing Then
                                        sTag = oCNInfo.ProgID
                                    End If
                                Case enumNodeType.ntAspTag,
                                     enumNodeType.ntAspInertTag,
                                     enumNodeType.ntAspTagInferredText,
                                     enumNodeType.ntAspTagInferredTextDisabled,
                                     enumNodeType.ntAspTagDisabled
                                    ' TryCast means a node whose associated object is of another
                                    ' type does not throw, and its text stays empty.
                                    Dim oHTML As HtmlStringInfo = TryCast(oNode.AssociatedObject, HtmlStringInfo)
                                    If oHTML IsNot Nothing Then
                                        sTag = oHTML.Tag
                                    End If
                            End Select
                        Else
                            Select Case nType
                                Case enumNodeType.ntControl, enumNodeType.ntSimpleProperty, enumNodeType.ntSimplePropertyDisabled
                                    Dim oCNInfo As ControlsNodeInfo = TryCast(oNode.AssociatedObject, ControlsNodeInfo)
                                    If oCNInfo IsNot Nothing Then
                                        sTag = oCNInfo.ProgID
                                    End If
                            End Select
                        End If
                    End If
                Else
                    cellStyle.ForeColor = AddInSettings.PlainTextForeground
                    cellStyle.SelectionForeColor = AddInSettings.SelectedTextForeground
                End If
            End If
        End If

        ' sTag is passed in place of formattedValue, so the base class draws the hint or text with
        ' the colours chosen above.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, sTag,
                     errorText, cellStyle, advancedBorderStyle, paintParts)
    End Sub
End Class
