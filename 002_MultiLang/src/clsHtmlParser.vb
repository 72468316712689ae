' Parses ASP.NET page markup with a table-driven state machine and builds a tree of HtmlStringInfo
' nodes for translatable text, tags and embedded script. For each hpEvent met in the current
' hpState, StateEventTable gives an action and a next state. The Action_ routines cut text out of
' mHtmlFileText using PosLineCol offsets and attach new nodes under the node on top of mAspStack.
' Script found in '<% %>' blocks or in script elements is handed to clsSourceParser, with its
' starting line and column carried along so that found strings map back into the file.
' ScanWebConfig and AddRegistedControl build maps from tag prefix to registered control
' assemblies, and GetTypeForTag searches the page-level map for a control's Type.
' AssignMLSpanIDsAndMore walks a finished tree and gives each tag, literal and text node a unique
' resource key and a control name.
Imports EnvDTE
Imports EnvDTE80
Imports System.Windows
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualStudio.Shell.Design
Imports System.ComponentModel.Design
Imports System.Reflection
Imports System.Web
Imports Wintellect.PowerCollections


Partial Class clsHtmlParser
    ''' <summary>
    ''' Parser states. Each value is also the row index into StateEventTable, so the values must
    ''' stay 0 to 21 in the same order as the table rows.
    ''' </summary>
    Private Enum hpState
        hpsBasicText = 0
        hpsStartOfTag = 1
        hpsStartOfClosingTag = 2
        hpsTagName = 3
        hpsClosingTagName = 4
        hpsQuotedStringInTag = 5
        hpsTag = 6
        hpsCommentTag = 7
        hpsComment = 8
        hpsPercentTag = 9
        hpsAttributeName = 10
        hpsAfterAttributeName = 11
        hpsBeforeAttributeValue = 12
        hpsAttributeValue = 13
        hpsQuotedAttributeValue = 14
        hpsSingleQuotedAttrib = 15
        hpsServerSideComment = 16
        hpsASPScriptCode = 17
        hpsInsideScriptTags = 18
        hpsScriptClosingTag = 19
        hpsScriptClosingTagName = 20
        hpsScriptClosed = 21
    End Enum

    ''' <summary>
    ''' Input events. Each value is the column index into every StateEventTable row, so the 18
    ''' values 0 to 17 must line up with the 18 entries in each row.
    ''' </summary>
    Private Enum hpEvent
        hpeWhiteSpace = 0
        hpeAlphaNumeric = 1
        hpeStartTag = 2
        hpeEndTag = 3
        hpeStartClosingTag = 4
        hpeQuote = 5
        hpeSingleQuote = 6
        hpeStartCommentTag = 7
        hpeDoubleMinus = 8
        hpeDoubleMinusEndTag = 9
        hpeStartPercentTag = 10
        hpeEndPercentTag = 11
        hpeQuickClosingTag = 12
        hpeEquals = 13
        hpeColon = 14
        hpeOther = 15
        hpeStartServerSideComment = 16
        hpeEndServerSideComment = 17
    End Enum

    ''' <summary>
    ''' Work requested by a table entry. The action only says what to do; the state to enter comes
    ''' separately from the same entry.
    ''' </summary>
    Private Enum hpAction
        hpaSkip = 0
        hpaAccumulateText = 1
        hpaAccumulateSpace = 2
        hpaAccumulateTagName = 3
        hpaAccumulateAttrib = 4
        hpaAccumulateValue = 5
        hpaEndOfTagName = 6
        hpaEndOfClosingTagName = 7
        hpaEndOfBasicText = 8
        hpaPushState = 9
        hpaPopState = 10
        hpaEndOfAttrib = 11
        hpaEndOfValue = 12
        hpaEndOfBasic_Defered = 13
        hpaEndOfBasicText_PS = 14
        hpaEndPercentTag_PS = 15
        hpaEndScriptCode = 16
        hpa_EOT = 17
        hpaEndTagName_EOT = 18
        hpaEndClosingName_EOT = 19
        hpaEndAttrib_EOT = 20
        hpaEndValue_EOT = 21
        hpaSaveEndOfScriptPos = 22
        hpaCheckEndScriptTag = 23
        hpaEndServerComment = 24
        hpaParseError = 25

    End Enum

    ''' <summary>
    ''' One cell of StateEventTable: the action to carry out and the state to enter after it, for
    ''' one pairing of current state and event.
    ''' </summary>
    Private Structure state_event
        Public Action As hpAction
        Public State As hpState
        Public Sub New(ByVal theAction As hpAction, ByVal theState As hpState)
            Me.Action = theAction
            Me.State = theState
        End Sub
    End Structure
    ''' <summary>
    ''' Transition table indexed as (state, event), with one row per hpState in enum order and 18
    ''' entries per row in hpEvent order. For example, in hpsBasicText the hpeStartTag column holds
    ''' hpaEndOfBasic_Defered with next state hpsStartOfTag, and in hpsTagName the hpeEndTag column
    ''' holds hpaEndTagName_EOT and returns to hpsBasicText. A hpeStartPercentTag in basic text
    ''' leads to hpsASPScriptCode, which skips everything until hpeEndPercentTag triggers
    ''' hpaEndScriptCode. A new state or event needs a new row or a new column in every row, or
    ''' lookups land on the wrong cell.
    ''' </summary>
    Private StateEventTable(,) As state_event = {
        {
        New state_event(hpAction.hpaAccumulateSpace, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfBasic_Defered, hpState.hpsStartOfTag), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfBasic_Defered, hpState.hpsStartOfClosingTag), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfBasicText, hpState.hpsCommentTag), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfBasicText, hpState.hpsASPScriptCode), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfBasicText, hpState.hpsServerSideComment), New state_event(hpAction.hpaAccumulateText, hpState.hpsBasicText)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsStartOfTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsTagName), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndTagName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndTagName_EOT, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsBasicText), New state_event(hpAction.hpaEndTagName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsStartOfClosingTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsClosingTagName), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndClosingName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndClosingName_EOT, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsBasicText), New state_event(hpAction.hpaEndClosingName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsTagName), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndTagName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndTagName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsBasicText), New state_event(hpAction.hpaEndTagName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsTagName), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfTagName, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsClosingTagName), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndClosingName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndClosingName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsBasicText), New state_event(hpAction.hpaEndClosingName_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsClosingTagName), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag), New state_event(hpAction.hpaEndOfClosingTagName, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaAccumulateAttrib, hpState.hpsAttributeName), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsCommentTag), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment), New state_event(hpAction.hpaSkip, hpState.hpsComment)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaEndPercentTag_PS, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsPercentTag)
        }, {
        New state_event(hpAction.hpaEndOfAttrib, hpState.hpsAfterAttributeName), New state_event(hpAction.hpaAccumulateAttrib, hpState.hpsAttributeName), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndAttrib_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndAttrib_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsBasicText), New state_event(hpAction.hpaEndAttrib_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsBeforeAttributeValue), New state_event(hpAction.hpaAccumulateAttrib, hpState.hpsAttributeName), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag), New state_event(hpAction.hpaEndOfAttrib, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsAfterAttributeName), New state_event(hpAction.hpaAccumulateAttrib, hpState.hpsAttributeName), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsBeforeAttributeValue), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsBeforeAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsAttributeValue), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaSkip, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpa_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag), New state_event(hpAction.hpaSkip, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaAccumulateValue, hpState.hpsAttributeValue), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndValue_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsQuotedStringInTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndValue_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsBasicText), New state_event(hpAction.hpaEndValue_EOT, hpState.hpsBasicText), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag)
        }, {
        New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue), New state_event(hpAction.hpaAccumulateValue, hpState.hpsQuotedAttributeValue)
        }, {
        New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaEndOfValue, hpState.hpsTag), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaPushState, hpState.hpsPercentTag), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib), New state_event(hpAction.hpaAccumulateValue, hpState.hpsSingleQuotedAttrib)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaSkip, hpState.hpsServerSideComment), New state_event(hpAction.hpaEndServerComment, hpState.hpsBasicText)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaEndScriptCode, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode), New state_event(hpAction.hpaSkip, hpState.hpsASPScriptCode)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSaveEndOfScriptPos, hpState.hpsScriptClosingTag), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsScriptClosingTag), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsScriptClosingTagName), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags)
        }, {
        New state_event(hpAction.hpaCheckEndScriptTag, hpState.hpsScriptClosed), New state_event(hpAction.hpaAccumulateTagName, hpState.hpsScriptClosingTagName), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaCheckEndScriptTag, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags), New state_event(hpAction.hpaSkip, hpState.hpsInsideScriptTags)
        }, {
        New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsBasicText), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed), New state_event(hpAction.hpaSkip, hpState.hpsScriptClosed)
        }
    }
    ''' <summary>
    ''' Form or control being parsed; ScanScript reads its project and main file, and
    ''' SetScriptLanguage can set its ScriptLanguage.
    ''' </summary>
    Private mFoc As clsFormOrControl
    ''' <summary>
    ''' Current row of StateEventTable.
    ''' </summary>
    Private mState As hpState
    ''' <summary>
    ''' While this, mInHead or mInStyle is set, Action_EndOfBasicText creates no text nodes.
    ''' Action_ScanScriptInScriptTags clears it.
    ''' </summary>
    Private mInScript As Boolean
    Private mInStyle As Boolean
    ''' <summary>
    ''' Text under head is never made into nodes; only title text is kept, through mAspTitleNode.
    ''' </summary>
    Private mInHead As Boolean
    Private mInBody As Boolean
    Private mInClosingTag As Boolean
    Private mInFormattingTag As Boolean
    ''' <summary>
    ''' Consulted only when mInHead, mInScript or mInStyle is set, to route text to mAspTitleNode.
    ''' </summary>
    Private mInTitle As Boolean
    ''' <summary>
    ''' Decoded, trimmed and whitespace-collapsed form of mHtmlOriginalText, as produced by
    ''' Action_EndOfBasicText.
    ''' </summary>
    Private mHtmlText As String
    ''' <summary>
    ''' Raw slice of mHtmlFileText for the current text run, with entities and spacing exactly as
    ''' written.
    ''' </summary>
    Private mHtmlOriginalText As String
    Private mHtmlOriginalLen As Integer
    Private mTagText As String
    Private mMainTagText As String
    Private mSubTagText As String
    Private mAttribNameText As String
    Private mAttribValueText As String
    ''' <summary>
    ''' Offset into mHtmlFileText of the character being handled. Action_ScanASPScript relies on it
    ''' pointing at the '%' of the closing '%&gt;' when it runs.
    ''' </summary>
    Private mCurrentIndex As Integer
    ''' <summary>
    ''' Start of the current text run. Each text action moves it to mEndOfTextPos when it finishes,
    ''' so consecutive runs never overlap.
    ''' </summary>
    Private mStartOfText As PosLineCol
    ''' <summary>
    ''' Position of a tag's '&lt;'. Action_ScanASPScript reads the characters after it as '&lt;%'
    ''' and may bump its Column.
    ''' </summary>
    Private mStartOfTag As PosLineCol
    Private mStartOfTitle As PosLineCol
    Private mStartOfAttrib As PosLineCol
    Private mStartOfValue As PosLineCol
    ''' <summary>
    ''' End of the current text run. A slice's length is this offset minus the offset of
    ''' mStartOfText.
    ''' </summary>
    Private mEndOfTextPos As PosLineCol
    ''' <summary>
    ''' Consumed by the script actions. Action_ScanASPScript uses it to hide the strings of '&lt;%#'
    ''' and '&lt;%=' blocks, and both script actions clear it, so it never carries past one script
    ''' block.
    ''' </summary>
    Private mMlHideComment As Boolean
    ''' <summary>
    ''' Span of the MLHIDE marker, copied onto each hidden script substring.
    ''' </summary>
    Private mStartOfMlHide As PosLineCol
    Private mEndOfMlHide As PosLineCol
    ''' <summary>
    ''' Open nodes. New nodes become children of the node on top, so the top must be the innermost
    ''' open container whenever an action adds a node.
    ''' </summary>
    Private mAspStack As Stack(Of HtmlStringInfo)
    ''' <summary>
    ''' Root of the parsed node tree, exposed through AspTree.
    ''' </summary>
    Private mAspTree As HtmlStringInfo
    ''' <summary>
    ''' Node of the title element. When it is Nothing, title text is dropped.
    ''' </summary>
    Private mAspTitleNode As HtmlStringInfo
    ''' <summary>
    ''' Every resource key seen so far. AssignMLSpanIDsAndMore tests candidates against it to keep
    ''' keys unique, and it adds each key it assigns or finds.
    ''' </summary>
    Private mAllResouceKeys As New Wintellect.PowerCollections.OrderedSet(Of String)
    ''' <summary>
    ''' Current line number. Together with mLineFileOffset, the offset where that line starts, it
    ''' gives columns as mCurrentIndex - mLineFileOffset + 1, so columns count from 1.
    ''' </summary>
    Private mLineNumber As Integer
    Private mLineFileOffset As Integer
    Private mDelimiterColon() As Char = {":"c}
    ''' <summary>
    ''' Whole file text. Every PosLineCol.AbsoluteOffset used here indexes into this string.
    ''' </summary>
    Private mHtmlFileText As String
    Private mRegisterTagPrefix As String
    Private mRegisterNamespace As String
    Private mRegisterAssembly As String
    Private mRegisterTagName As String
    Private mRegisterSource As String
    ''' <summary>
    ''' Page-wide script language, Visual Basic unless SetScriptLanguage changes it, and used for
    ''' '&lt;% %&gt;' blocks. mScriptTagLanguage applies to script element content and falls back to
    ''' this value for names SetScriptLanguage does not recognise.
    ''' </summary>
    Private mScriptLanguage As enumProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
    Private mScriptTagLanguage As enumProgrammingLanguage = enumProgrammingLanguage.clVisualBasic

    ''' <summary>
    ''' Case-insensitive pattern with no anchors, so it matches any text that contains one of the
    ''' four words, e.g. "ID", "Text" or "HeaderText".
    ''' </summary>
    Private RegExOurLiteral As New Regex("id|runat|meta:resourcekey|text", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' One control registration under a tag prefix. AsemmblyObject and Types stay Nothing when no
    ''' assembly name is given or loading fails; GetTypeForTag then falls back to matching TagName.
    ''' </summary>
    Private Class RegisteredComponent
        Public TagPrefix As String = ""
        Public AssemblyName As String = ""
        Public NamespaceName As String = ""
        Public TagName As String = ""
        Public Source As String = ""
        Public AsemmblyObject As [Assembly] = Nothing
        Public Types() As Type = Nothing
    End Class
    ''' <summary>
    ''' Registrations from Web.Config plus the built-in asp prefix, keyed by upper-case tag prefix.
    ''' One prefix can map to several components.
    ''' </summary>
    Private mTagMap As SortedDictionary(Of String, List(Of RegisteredComponent))
    ''' <summary>
    ''' Map searched by GetTypeForTag, keyed the same upper-case way as AddRegistedControl builds
    ''' its keys. The user-control fallback there finds a type only if this map has an "ASP" entry.
    ''' </summary>
    Private mPageTagMap As SortedDictionary(Of String, List(Of RegisteredComponent))
    ''' <summary>
    ''' Matches the word MLHIDE with any whitespace around it, ignoring case, e.g. " mlhide ".
    ''' </summary>
    Private RegExMlHide As New Regex("\s*MLHIDE\s*", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Full file text, the string that every recorded offset refers to.
    ''' </summary>
    Public ReadOnly Property FullText() As String
        Get
            Return mHtmlFileText
        End Get
    End Property

    ''' <summary>
    ''' Root of the node tree built from the page.
    ''' </summary>
    Public ReadOnly Property AspTree() As HtmlStringInfo
        Get
            Return mAspTree
        End Get
    End Property

    ''' <summary>
    ''' Walks the tree depth first, parent before children, and gives each Tag, Literal and Text
    ''' node a resource key and a DatabaseControlName. Other node types get nothing, but their
    ''' children are still visited. Keys are claimed in visiting order, so an earlier node keeps a
    ''' plain id and a later node with the same id gets a number appended.
    ''' </summary>
    Private Sub AssignMLSpanIDsAndMore(ByVal Node As HtmlStringInfo)

        Dim SpanId As String
        Dim SpanIdBase As String
        Select Case Node.AspNodeType

            Case enumAspNodeType.Tag, enumAspNodeType.Literal, enumAspNodeType.Text

                ' A key that already came with the node is kept unchanged and only recorded below.
                If Not Node.ResourceKeyPresent Then
                    ' Cnt = -1 means the bare base is tried first. If the id "lblName" is already
                    ' taken, the loop tries "lblName", then "lblName0", then "lblName1", and so
                    ' on.
                    Dim Cnt As Integer = -1
                    If Not String.IsNullOrEmpty(Node.TagIdAttribute) Then
                        SpanIdBase = Node.TagIdAttribute
                    Else
                        ' Without an id, numbering starts at 0, so the first text node gets
                        ' "LiteralResource0" and the next "LiteralResource1".
                        If Node.AspNodeType = enumAspNodeType.Text Then
                            SpanIdBase = "LiteralResource"
                        Else
                            SpanIdBase = Node.Tag & "Resource"
                        End If
                        Cnt = 0
                    End If
                    Do
                        If Cnt = -1 Then
                            SpanId = SpanIdBase
                        Else
                            SpanId = SpanIdBase & CStr(Cnt)
                        End If
                        Cnt += 1
                    Loop While mAllResouceKeys.Contains(SpanId)
                    Node.ResourceKey = SpanId
                End If

                ' Recorded even when the key came with the node, so later generated keys avoid it.
                ' The set holds each key once.
                mAllResouceKeys.Add(Node.ResourceKey)

                ' Children of a template always take the resource key as their control name, even
                ' when they have an id. Elsewhere the id wins if there is one.
                Dim IsTemplate As Boolean = Node.Parent IsNot Nothing AndAlso Node.Parent.AspNodeType = enumAspNodeType.Template
                If IsTemplate Then
                    Node.DatabaseControlName = Node.ResourceKey
                ElseIf Not String.IsNullOrEmpty(Node.TagIdAttribute) Then
                    Node.DatabaseControlName = Node.TagIdAttribute
                Else
                    Node.DatabaseControlName = Node.ResourceKey
                End If

        End Select

        ' Recurses for every node type, so nodes beneath containers that receive no key are still
        ' reached.
        For Each ChildNode As HtmlStringInfo In Node.ChildNodes
            AssignMLSpanIDsAndMore(ChildNode)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds mTagMap from scratch. Each controls/add element under system.web/pages in the
    ''' project's Web.Config that has a tagPrefix is registered, and then the asp prefix for
    ''' System.Web is always added. With no Web.Config, only asp is registered.
    ''' </summary>
    Public Sub ScanWebConfig(ByVal MLProject As clsProject)
        mTagMap = New SortedDictionary(Of String, List(Of RegisteredComponent))
        Dim tagPrefix As String
        Dim tagAssembly As String
        Dim tagNamespace As String

        Dim WebConfigFile As String = MLProject.BaseDirectory & "\Web.Config"
        If File.Exists(WebConfigFile) Then
            Dim WebConfigDoc As New XmlDocument
            ' With no resolver, loading does not fetch external DTDs or entities.
            WebConfigDoc.XmlResolver = Nothing
            WebConfigDoc.Load(WebConfigFile)

            For Each node As XmlNode In WebConfigDoc.SelectNodes("configuration/system.web/pages/controls/add")
                ' Each add element starts from empty values, so one element's attributes never
                ' leak into the next.
                tagPrefix = ""
                tagAssembly = ""
                tagNamespace = ""
                For Each attrib As XmlAttribute In node.Attributes
                    ' Attribute names match case-insensitively, so TagPrefix and tagprefix both
                    ' count. Unknown attributes are ignored.
                    Select Case attrib.Name.ToLower()
                        Case "tagprefix"
                            tagPrefix = attrib.Value
                        Case "assembly"
                            tagAssembly = attrib.Value
                        Case "namespace"
                            tagNamespace = attrib.Value
                    End Select
                Next
                ' Entries without a tagPrefix are skipped; an empty assembly or namespace is
                ' allowed.
                If tagPrefix.Length > 0 Then
                    AddRegistedControl(mTagMap, tagPrefix, tagAssembly, tagNamespace, "", "", MLProject)
                End If
            Next
        End If
        ' Added last and unconditionally. If Web.Config already registered an identical asp entry,
        ' AddRegistedControl finds the duplicate and adds nothing.
        AddRegistedControl(mTagMap, "asp", "System.Web, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", "System.Web", "", "", MLProject)
        Return
    End Sub

    ''' <summary>
    ''' Closes the text run between mStartOfText and mEndOfTextPos. It cuts the run from
    ''' mHtmlFileText, normalises it, and then adds it as a text node, records it as title text, or
    ''' drops it.
    ''' </summary>
    Private Sub Action_EndOfBasicText()

        ' Length is the difference of the absolute offsets; for example, start 120 and end 135
        ' give a 15-character slice.
        mHtmlOriginalLen = mEndOfTextPos.AbsoluteOffset - mStartOfText.AbsoluteOffset
        mHtmlOriginalText = mHtmlFileText.Substring(mStartOfText.AbsoluteOffset, mHtmlOriginalLen)
        ' Decode entities, trim, then collapse each whitespace run to one space. For example, "
        ' Hello &amp;\r\n   world  " becomes "Hello & world". Empty results create no node.
        mHtmlText = HttpUtility.HtmlDecode(mHtmlOriginalText)
        mHtmlText = mHtmlText.Trim
        mHtmlText = System.Text.RegularExpressions.Regex.Replace(mHtmlText, "\s+", " ")
        If mHtmlText.Length > 0 Then
            Dim AspNode As HtmlStringInfo
            ' Text inside head, script or style is never made into a node; only the title branch
            ' below uses it.
            If Not (mInHead OrElse mInScript OrElse mInStyle) Then
                ' A separate text node is made only when the enclosing node is not a translatable
                ' tag: a template, a node with no tag, or one that cannot be translated. Text
                ' inside a translatable tag is not added as its own node here. IsFormattingTag
                ' uses the same test, inverted, for BR.
                If (mAspStack.Count = 0 OrElse mAspStack.Peek().AspNodeType = enumAspNodeType.Template OrElse String.IsNullOrEmpty(mAspStack.Peek.Tag) OrElse Not mAspStack.Peek.CanBeTranslated) Then
                    AspNode = HtmlStringInfo.NewBasicText(mHtmlText, mHtmlOriginalText, mStartOfText, mEndOfTextPos)
                    mAspStack.Peek.AddChild(AspNode)
                End If
            ElseIf mInTitle Then
                If Not mAspTitleNode Is Nothing Then
                    mAspTitleNode.SetInnerPositionAndText(mStartOfText, mEndOfTextPos, mHtmlOriginalText)
                End If
            End If
        End If
        ' Always advances, even for empty or dropped text, so the next run begins where this one
        ' ended.
        mStartOfText = mEndOfTextPos

    End Sub

    ''' <summary>
    ''' Turns a '&lt;% ... %&gt;' block into a script node under the top of mAspStack and parses its
    ''' code for strings. mStartOfTag must be the '&lt;' and mCurrentIndex the '%' of the closing
    ''' '%&gt;'. For "&lt;%= Name %&gt;" starting at offset 100, the prefix '=' is at 102, the code
    ''' starts at 103 and the closing '%' is at 109. ScriptText is then the 6 characters " Name "
    ''' and HtmlOriginalText the 11 characters of the whole block.
    ''' </summary>
    Private Sub Action_ScanASPScript()
        If AddInSettings.WebScanCodeInAspFiles Then
            ' Skips the two characters '<%'.
            Dim ScriptStartIndex As Integer = mStartOfTag.AbsoluteOffset + 2
            Dim ScriptStartColumn As Integer = mStartOfTag.Column + 2
            ' Character right after '<%'; it is also stored on the node.
            Dim PrefixChar As Char = mHtmlFileText.Chars(ScriptStartIndex)
            Dim MlHideOffset As Boolean = False
            Dim ScriptStartPos As New PosLineCol(mStartOfTag.AbsoluteOffset, mStartOfTag.Line, mStartOfTag.Column)
            ' End position is just past the '>': offset mCurrentIndex + 2, and the column of '%'
            ' (mCurrentIndex - mLineFileOffset + 1) plus 2.
            Dim ScriptEndPos As New PosLineCol(mCurrentIndex + 2, mLineNumber, mCurrentIndex - mLineFileOffset + 3)

            ' '<%#' and '<%=' carry one prefix character that is left out of the code. Any other
            ' character after '<%' stays part of the script text.
            Select Case PrefixChar
                Case "#"c, "="c
                    ' Skip the prefix character of data binding and Response.Write expressions
                    ScriptStartIndex += 1
                    ScriptStartColumn += 1
                    ' Shifts the shared tag start column as well. ScriptStartPos was built from
                    ' the unshifted values above, so the node still starts at the '<'.
                    mStartOfTag.Column += 1
                    ' MLHIDE hiding applies only to '#' and '=' blocks; for other blocks the flag
                    ' is just cleared at the end.
                    MlHideOffset = mMlHideComment
            End Select

            ' Covers '<%' through '%>' inclusive.
            Dim ScriptTextLen As Integer = mCurrentIndex + 2 - mStartOfTag.AbsoluteOffset
            Dim HtmlOriginalText As String = mHtmlFileText.Substring(mStartOfTag.AbsoluteOffset, ScriptTextLen)

            ' Code length excludes the '<%', any prefix character, and the closing '%>'.
            Dim ScriptLen As Integer = mCurrentIndex - ScriptStartIndex
            Dim ScriptText As String = mHtmlFileText.Substring(ScriptStartIndex, ScriptLen)
            Dim ScriptCodeStartPos As New PosLineCol(ScriptStartIndex, mStartOfTag.Line, ScriptStartColumn)
            Dim ScriptCodeEndPos As New PosLineCol(mCurrentIndex, mLineNumber, mCurrentIndex - mLineFileOffset + 1)
            Dim ScriptNode As HtmlStringInfo = HtmlStringInfo.NewScriptNode(ScriptStartPos, ScriptEndPos, _
                                                                            ScriptCodeStartPos, ScriptCodeEndPos, _
                                                                            HtmlOriginalText, ScriptText, _
                                                                            PrefixChar)
            ' Added before parsing, so the node is in the tree even when no strings are found.
            mAspStack.Peek.AddChild(ScriptNode)

            ' Line and start column are passed so that positions reported by the source parser
            ' match the file, not the extracted snippet.
            ScanScript(ScriptNode, ScriptText, mStartOfTag.Line, ScriptStartColumn, mScriptLanguage)

            ' Each string found in a hidden expression is marked hidden and given the span of the
            ' MLHIDE marker.
            If MlHideOffset Then
                For Each SbStrInf As SubStringInfo In ScriptNode.ScriptNodes
                    SbStrInf.IsHiddenLine = True
                    SbStrInf.MlHidePos = mStartOfMlHide
                    SbStrInf.MlHideEnd = mEndOfMlHide
                Next
            End If

        End If
        ' Cleared even when scanning is turned off, so a marker never applies to a later block.
        mMlHideComment = False
    End Sub

    ''' <summary>
    ''' Handles the content of a script element. The text from mStartOfText to mEndOfTextPos becomes
    ''' a script node whose original text and code are the same string, with a blank prefix
    ''' character, and is parsed in mScriptTagLanguage. Afterwards it leaves script mode and moves
    ''' mStartOfText on, as Action_EndOfBasicText does for plain text.
    ''' </summary>
    Private Sub Action_ScanScriptInScriptTags()
        If AddInSettings.WebScanCodeInAspFiles Then
            Dim ScriptStartIndex As Integer = mStartOfText.AbsoluteOffset
            Dim ScriptEndIndex As Integer = mEndOfTextPos.AbsoluteOffset
            Dim ScriptLen As Integer = ScriptEndIndex - ScriptStartIndex
            Dim ScriptText As String = mHtmlFileText.Substring(ScriptStartIndex, ScriptLen)
            Dim ScriptCodeEndPos As New PosLineCol(mCurrentIndex, mLineNumber, mCurrentIndex - mLineFileOffset + 1)
            Dim ScriptNode As HtmlStringInfo = HtmlStringInfo.NewScriptNode(mStartOfText, ScriptCodeEndPos, _
                                                                            mStartOfText, ScriptCodeEndPos, _
                                                                            ScriptText, ScriptText, _
                                                                            " "c)
            mAspStack.Peek.AddChild(ScriptNode)

            ScanScript(ScriptNode, ScriptText, mStartOfText.Line, mStartOfText.Column, mScriptTagLanguage)

        End If
        mMlHideComment = False
        ' Reset whether or not scanning is enabled, so following text can again become text nodes.
        mInScript = False
        mStartOfText = mEndOfTextPos

    End Sub

    ''' <summary>
    ''' Runs clsSourceParser over one piece of script, using the project's MLHIDE comment string.
    ''' MyCodeBuffer receives the snippet's starting line and column, so found strings carry file
    ''' positions. The node's script substrings are set only when at least one string was found;
    ''' with zero, the node is left untouched.
    ''' </summary>
    Private Sub ScanScript(ByVal ParentNode As HtmlStringInfo, ByVal ScriptText As String, ByVal ScriptStartLine As Integer, ByVal ScriptStartColumn As Integer, ByVal ScriptLang As enumProgrammingLanguage)
        Dim CodeBuf As New MyCodeBuffer(ScriptText, ScriptStartLine, ScriptStartColumn)
        Dim SourceParser As New clsSourceParser(ScriptLang, mFoc.MLProject.MlHideCommentString)
        Dim SubStringCnt As Integer = SourceParser.Parse(CodeBuf, mFoc.MLProject, mFoc.MainFile, False, Nothing)
        If SubStringCnt > 0 Then
            ParentNode.InitScriptNodes(SourceParser.SubStrings)
        End If
    End Sub


    ''' <summary>
    ''' Decides whether a tag counts as inline formatting. The Select compares exactly, so names
    ''' must arrive in upper case; "b" returns False. BR counts as formatting only when the
    ''' enclosing node is a translatable tag.
    ''' </summary>
    Private Function IsFormattingTag(ByVal TagText As String) As Boolean
        Dim Tag As String = TagText
        Select Case Tag
            Case "ABBR", "ACRONYM", "ADDRESS", "B", "BIG", "CITE", "CODE", _
                 "DEL", "DFN", "EM", "FONT", "I", "KBD", _
                 "SAMP", "SMALL", "STRONG", "SUB", "SUP", "TT", "VAR"
                Return True
            Case "BR"
                ' Count is tested first and OrElse short-circuits, so Peek is never reached on an
                ' empty stack.
                If mAspStack.Count = 0 OrElse mAspStack.Peek().AspNodeType = enumAspNodeType.Template OrElse mAspStack.Peek.Tag Is Nothing OrElse mAspStack.Peek.Tag.Length = 0 OrElse Not mAspStack.Peek.CanBeTranslated Then
                    Return False
                Else
                    ' Inside a translatable tag, <br> is a formatting tag
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Adds one registration under the upper-cased prefix unless an entry with the same namespace,
    ''' assembly, tag name and source already exists, compared exactly and case-sensitively. When an
    ''' assembly name is given, it tries Assembly.Load, then the project's bin folder, and then
    ''' reads the assembly's types. Each failure is reported through AddError, and the entry is
    ''' still added, possibly without types.
    ''' </summary>
    Private Sub AddRegistedControl(ByVal TagMap As SortedDictionary(Of String, List(Of RegisteredComponent)), ByVal tagPrefix As String, ByVal tagAssembly As String, ByVal tagNamespace As String, ByVal tagName As String, ByVal tagSource As String, ByVal MLProject As clsProject)
        Dim tag As RegisteredComponent
        ' Upper-case key, so prefixes that differ only in case, such as "Asp" and "asp", share one
        ' list. The original spelling is kept in TagPrefix.
        Dim TagPrfx As String = tagPrefix.ToUpper
        Dim Found As Boolean = False
        If TagMap.ContainsKey(TagPrfx) Then
            For Each tag In TagMap(TagPrfx)
                If tag.NamespaceName = tagNamespace AndAlso _
                        tag.AssemblyName = tagAssembly AndAlso _
                        tag.TagName = tagName AndAlso _
                        tag.Source = tagSource Then
                    Found = True
                    Exit For
                End If
            Next
        End If
        If Not Found Then
            tag = New RegisteredComponent()
            tag.TagPrefix = tagPrefix
            tag.NamespaceName = tagNamespace
            tag.AssemblyName = tagAssembly
            tag.TagName = tagName
            tag.Source = tagSource
            ' With an empty assembly name nothing is loaded and Types stays Nothing.
            If tagAssembly.Length > 0 Then
                Try
                    tag.AsemmblyObject = [Assembly].Load(tagAssembly)
                Catch ex As Exception
                    AddError("Exception {0} loading assembly {1}", ex.GetType.ToString, tagAssembly)
                    AddError(ex.Message)
                End Try
                ' Fallback path is BaseDirectory plus "\bin\" plus the name plus ".dll", e.g.
                ' "MyControls" becomes bin\MyControls.dll.
                If tag.AsemmblyObject Is Nothing Then
                    Dim AssemblyFile As String = MLProject.BaseDirectory & "\bin\" & tagAssembly & ".dll"
                    Try
                        tag.AsemmblyObject = [Assembly].LoadFrom(AssemblyFile)
                        AddError("Assembly file {0} loaded", AssemblyFile)

                    Catch ex As Exception
                        AddError("Exception {0} loading assembly file {1}", ex.GetType.ToString, AssemblyFile)
                        AddError(ex.Message)
                    End Try
                End If
                If Not tag.AsemmblyObject Is Nothing Then
                    Try
                        ' GetTypes can throw when some types cannot be loaded; Types then stays
                        ' Nothing and GetTypeForTag falls back to TagName matching.
                        tag.Types = tag.AsemmblyObject.GetTypes
                    Catch ex As Exception
                        AddError("Exception {0} loading types from assembly {1}", ex.GetType.ToString, tagAssembly)
                        AddError(ex.Message)
                    End Try
                End If
            End If
            ' The first entry for a prefix creates its list.
            If TagMap.ContainsKey(TagPrfx) Then
                TagMap(TagPrfx).Add(tag)
            Else
                Dim newList As New List(Of RegisteredComponent)
                newList.Add(tag)
                TagMap.Add(TagPrfx, newList)
            End If
        End If
        Return
    End Sub

    ''' <summary>
    ''' Finds the Type for a control with prefix Tag and name SubTag by searching the components
    ''' registered under Tag in mPageTagMap. A component with loaded types matches by class name
    ''' ignoring case, so "label" finds a type named Label. A component without types matches when
    ''' its TagName equals SubTag exactly, and the type then comes from an "ASP"/"UserControl"
    ''' lookup. Returns Nothing when the prefix is absent or nothing matches.
    ''' </summary>
    Private Function GetTypeForTag(ByVal Tag As String, ByVal SubTag As String) As Type

        Dim ClassType As Type = Nothing
        ' Tag must already be upper case to match the keys that AddRegistedControl makes.
        If mPageTagMap.ContainsKey(Tag) Then
            For Each tgr As RegisteredComponent In mPageTagMap(Tag)
                If Not tgr.Types Is Nothing Then
                    For Each t As Type In tgr.Types
                        ' Takes the first type, in GetTypes order, whose simple name matches;
                        ' namespaces are not compared.
                        If String.Compare(t.Name, SubTag, True) = 0 Then
                            ClassType = t
                            Exit For
                        End If
                    Next
                    If Not ClassType Is Nothing Then
                        Exit For
                    End If
                ElseIf tgr.TagName = SubTag Then
                    ' Resolves through the asp registration, so it yields a type only if
                    ' mPageTagMap has an "ASP" entry whose loaded types include one named
                    ' UserControl.
                    ClassType = GetTypeForTag("ASP", "UserControl")
                End If
            Next
            ' Found and failed lookups are written to the output pane, but only when the prefix
            ' was in the map.
            If Not ClassType Is Nothing Then
                oOutputPane.OutputString("Found type " & ClassType.FullName & vbCrLf)
            Else
                oOutputPane.OutputString("Failed to get type " & SubTag & vbCrLf)
            End If
        End If
        Return ClassType

    End Function

    ''' <summary>
    ''' Maps a language name or MIME type, ignoring case, to enumProgrammingLanguage. Unknown names
    ''' leave the result at the current page default mScriptLanguage; "C#" gives clCSharp, while
    ''' "text/jscript" gives whatever the page already uses. SetDefault True updates the page
    ''' default and the form or control, and False sets only the language for script element
    ''' content.
    ''' </summary>
    Private Sub SetScriptLanguage(ByVal LanguageName As String, ByVal foc As clsFormOrControl, ByVal SetDefault As Boolean)
        Dim lang As enumProgrammingLanguage = mScriptLanguage
        Select Case LanguageName.ToLower
            Case "vb"
                lang = enumProgrammingLanguage.clVisualBasic
            Case "c#"
                lang = enumProgrammingLanguage.clCSharp
            Case "vj#"
                lang = enumProgrammingLanguage.clVisualJSharp
            Case "javascript", "text/javascript", "text/ecmascript", _
                 "application/javascript", "application/ecmascript"
                lang = enumProgrammingLanguage.clJavascript
            Case "text/vbscript"
                lang = enumProgrammingLanguage.clVBScript
        End Select
        If SetDefault Then
            mScriptLanguage = lang
            foc.ScriptLanguage = lang
        Else
            mScriptTagLanguage = lang
        End If
    End Sub

End Class
