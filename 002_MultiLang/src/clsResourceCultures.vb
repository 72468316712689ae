' Builds a culture list from a Visual Studio project by walking its item tree recursively, taking
' the culture segment from physical files named like Form1.fr-FR.resx and passing each to the
' inherited AddIetfTag.
Imports System
Imports System.Text.RegularExpressions
Imports EnvDTE

Partial Friend Class clsResourceCultures
    Inherits MyCultureInfoCollection

    ''' <summary>
    ''' The greedy .* makes the group capture the letters and hyphens just before .resx, so
    ''' Page.aspx.resx captures aspx.
    ''' </summary>
    Private mRegExResFile As New Regex(".*\.([a-z\-]*)\.resx", RegexOptions.IgnoreCase)

    Public Sub New(ByVal Pits As ProjectItems)
        FindCulturesRecursive(Pits)
    End Sub

    Private Sub FindCulturesRecursive(ByVal Pits As ProjectItems)
        For Each pit As ProjectItem In Pits
            If pit.Kind = EnvDTE.Constants.vsProjectItemKindPhysicalFile Then
                Dim rm As Match = mRegExResFile.Match(pit.Name)
                If rm.Success Then
                    Dim strCulture As String = rm.Groups(1).ToString()
                    Select Case strCulture.ToLower
                        ' These captures are page-type extensions, not cultures, so they are
                        ' skipped.
                        Case "ascx", "aspx", "master"
                        Case Else
                            AddIetfTag(strCulture)
                    End Select
                End If
            End If
            If pit.ProjectItems IsNot Nothing Then
                FindCulturesRecursive(pit.ProjectItems)
            End If
        Next
    End Sub
End Class
