Option Explicit On


Module modOnlineTranslation

#Region "Translation Pre/Post-Processing"

    ' Hide any format specifiers so they aren't translated (% or { followed by any characters and a letter are assumed to be format specifiers)
    Private RegExPreProcess As New System.Text.RegularExpressions.Regex("(?<pre>\s*)(?<format>((['""]?%.*?[diufFeEgGxXoscpn%]['""]?)|(\\[abfnrtv])|({[0-9].*?}))+)(?<post>\s*)")

    ' Show any hidden format specifiers after translation
    Private RegExPostProcess_SB_SA As New System.Text.RegularExpressions.Regex("\s*<code class=""1"">(.*?)</code>\s*")
    Private RegExPostProcess_SB As New System.Text.RegularExpressions.Regex("\s*<code class=""2"">(.*?)</code>\s*")
    Private RegExPostProcess_SA As New System.Text.RegularExpressions.Regex("\s*<code class=""3"">(.*?)</code>\s*")
    Private RegExPostProcess_NS As New System.Text.RegularExpressions.Regex("\s*<code class=""4"">(.*?)</code>\s*")

    ' Final cleanup on translated string
    Private RegExCleanUp As New System.Text.RegularExpressions.Regex("</?code.*?>")

    ''' <summary>
    ''' Hidden specifiers are wrapped in &lt;code class="N"&gt; tags. N records the whitespace
    ''' around them: 1 both sides, 2 before only, 3 after only, 4 none.
    ''' </summary>
    Public Function PreProcessOnlineTranslation(ByVal MLProject As clsProject, ByVal OriginalString As String) As String

        Dim FixedString As String = OriginalString
        Dim Index As Integer
        Dim CurMatch As System.Text.RegularExpressions.Match

        ' Escape all special characters so they don't get translated and display different (managed code only - unmanaged automatically escapes strings when it saves RESX files)
        If MLProject.ManagedCode Then
            FixedString = modEscape.Escape(FixedString, MLProject.ProgrammingLanguage, False)
        End If

        Dim Matches = RegExPreProcess.Matches(FixedString)
        ' Walks the matches from last to first so that insertions never shift the indexes of
        ' matches still to be handled.
        For Index = Matches.Count - 1 To 0 Step -1
            CurMatch = Matches.Item(Index)

            ' Only whether whitespace exists is kept, not how much. "Total:  %d" comes back as
            ' "Total: %d".
            If CurMatch.Groups("pre").Length > 0 Then
                If CurMatch.Groups("post").Length > 0 Then
                    With CurMatch.Groups("format")
                        ' The closing tag goes in first so that .Index still points at the start
                        ' of the specifier when the opening tag is inserted.
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""1"">")
                    End With
                Else
                    With CurMatch.Groups("format")
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""2"">")
                    End With
                End If
            Else
                If CurMatch.Groups("post").Length > 0 Then
                    With CurMatch.Groups("format")
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""3"">")
                    End With
                Else
                    With CurMatch.Groups("format")
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""4"">")
                    End With
                End If
            End If
        Next

        Return FixedString

    End Function

    Public Function PostProcessOnlineTranslation(ByVal MLProject As clsProject, ByVal TranslatedString As String) As String

        Dim FixedString As String = TranslatedString

        ' Restore any format specifiers hidden for translation
        FixedString = RegExPostProcess_SB_SA.Replace(FixedString, " $1 ")
        FixedString = RegExPostProcess_SB.Replace(FixedString, " $1")
        FixedString = RegExPostProcess_SA.Replace(FixedString, "$1 ")
        FixedString = RegExPostProcess_NS.Replace(FixedString, "$1")

        ' Handle oddball characters that shouldn't be in there
        FixedString = RegExCleanUp.Replace(FixedString, "")

        ' Unescape strings that were escaped (managed code only - unmanaged automatically escapes strings when it saves RESX files)
        If MLProject.ManagedCode Then
            ' Unescaping runs after all tags are gone, so the text matches what was produced
            ' before escaping in PreProcessOnlineTranslation.
            FixedString = modEscape.UnEscape(FixedString, MLProject.ProgrammingLanguage, False)
        End If

        Return FixedString

    End Function

#End Region

End Module
