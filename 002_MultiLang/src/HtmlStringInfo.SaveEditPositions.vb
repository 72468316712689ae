Imports EnvDTE

Partial Friend Class HtmlStringInfo

    ''' <summary>
    ''' Counterpart of LoadEditPositions: after an edit, takes the positions back from the edit
    ''' points, which the document has moved along with the text. Positions without an edit point
    ''' are left as they are.
    ''' </summary>
    Public Sub SaveEditPositions()
        If mEpOuterPos IsNot Nothing Then mOuterPos = PositionOf(mEpOuterPos)
        If mEpOuterEnd IsNot Nothing Then mOuterEnd = PositionOf(mEpOuterEnd)
        If mEpInnerPos IsNot Nothing Then mInnerPos = PositionOf(mEpInnerPos)
        If mEpInnerEnd IsNot Nothing Then mInnerEnd = PositionOf(mEpInnerEnd)
        If mEpResKeyPos IsNot Nothing Then mResKeyPos = PositionOf(mEpResKeyPos)
    End Sub

    Private Shared Function PositionOf(ByVal ep As EditPoint) As PosLineCol
        Return New PosLineCol(ep.AbsoluteCharOffset, ep.Line, ep.LineCharOffset)
    End Function

End Class
