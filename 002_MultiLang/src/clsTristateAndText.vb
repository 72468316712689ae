''' <summary>
''' Pairs a tristate value with a text; the text is fixed after construction, and only Toggle can
''' change the value.
''' </summary>
Friend Class clsTristateAndText
    Private mTriVal As enumTristate
    Private mText As String

    Public Sub New(TriVal As enumTristate, Text As String)
        mTriVal = TriVal
        mText = Text
    End Sub

    Public ReadOnly Property TristateValue() As enumTristate
        Get
            Return mTriVal
        End Get
    End Property

    Public ReadOnly Property Text As String
        Get
            Return mText
        End Get
    End Property

    Public Sub Toggle()
        ' Flips only between IsFalse and IsTrue; any other value is left as it is.
        Select Case mTriVal
            Case enumTristate.IsFalse
                mTriVal = enumTristate.IsTrue
            Case enumTristate.IsTrue
                mTriVal = enumTristate.IsFalse
        End Select
    End Sub
End Class
