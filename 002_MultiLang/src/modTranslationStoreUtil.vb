Option Explicit On
Option Strict On

Module modTranslationStoreUtil

    ''' <summary>
    ''' Removes the "Previous text:" note, and everything after it, from a string ID's comment once
    ''' none of its translations is still out of date, then writes the trimmed comment back through
    ''' SetComment.
    ''' </summary>
    Friend Sub CheckPreviousTextComment(ByVal TransStore As ITranslationStore, ByVal StringID As Integer)
        Dim sID As IStringID = TransStore.GetStringID(StringID)

        Dim strComment As String = sID.Comment

        Dim intPrevTextIdx As Integer = strComment.IndexOf("Previous text:")
        Dim bOnlyOutOfDate As Boolean = True
        If intPrevTextIdx = -1 Then Exit Sub 'no previous text comment present

        'Any out-of-date translations left?
        For Each sTranslation As ITranslation In TransStore.TranslationsForID(StringID)
            If sTranslation.Status = ITranslation.enumTranslationStatus.tsOutOfDate Then
                bOnlyOutOfDate = False
                Exit For
            End If
        Next

        If bOnlyOutOfDate Then
            ' For example, "Button label Previous text: OK" is cut to "Button label " and TrimEnd
            ' leaves "Button label".
            strComment = strComment.Substring(0, intPrevTextIdx).TrimEnd

            TransStore.SetComment(sID, strComment)
        End If
    End Sub

End Module
