''' <summary>
''' Pairs a Boolean with display text. Text is fixed at construction; only the Boolean can change
''' later, through Toggle.
''' </summary>
Class clsBooleanAndText
    ' In some combo boxes we need a nicer display string than true/false, or yes/no, or 0/1
    ' Occasionally (e.g., output of ResourceDesigner) we want to emit unlocalized text, 
    ' otherwise English. This class makes clump them together
    Private mBoolVal As Boolean
    Private mText As String

    Public Sub New(ByVal BoolVal As Boolean, ByVal Text As String)
        mBoolVal = BoolVal
        mText = Text
    End Sub

    Public ReadOnly Property BooleanValue() As Boolean
        Get
            Return mBoolVal
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property

    ''' <summary>
    ''' Flips only the flag, so Text no longer changes to match it.
    ''' </summary>
    Public Sub Toggle()
        mBoolVal = Not mBoolVal
    End Sub
End Class
