Option Strict On
Option Explicit On

Imports EnvDTE
Imports VSLangProj
Imports System.IO

Module modEditSelLang

    ''' <summary>Updates the select language form for a C#, VB or C++ resx project,
    ''' setting the #if condition that selects the resx file.
    ''' </summary>
    Friend Sub UpdateConditionInSelectLanguageForm(ByVal MLProject As clsProject)

        ' Only managed-code projects have a select-language form to update.
        If Not MLProject.ManagedCode Then
            Exit Sub
        End If
        Dim SelLangResources As String
        Dim SelLangRxPit As ProjectItem = Nothing


        ' The project kind is upper-cased before comparison, so these GUID constants must stay
        ' upper-case.
        Const VBPROJKIND As String = "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"
        Const SD_VBPROJKIND As String = "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}"
        Const CSPROJKIND As String = "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
        Const SD_CSPROJKIND As String = "{20D4826A-C6FA-45DB-90F4-C717570B9F32}"
        Const CPPPROJKIND As String = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"

        ' if multiple starter projects, perhaps we should use labelProjectName text
        ' but there is a risk of mismatches with language data
        Select Case MLProject.Project.Kind.ToUpper
            Case VBPROJKIND
                If MLProject.WPFProject Then
                    SelLangResources = AddInSettings.WpfVbLangSelectTemplate
                Else
                    SelLangResources = AddInSettings.VBLangSelectTemplate
                End If
            Case SD_VBPROJKIND
                SelLangResources = AddInSettings.SD_VBLangSelectTemplate
            Case CSPROJKIND
                If MLProject.WPFProject Then
                    SelLangResources = AddInSettings.WpfCsLangSelectTemplate
                Else
                    SelLangResources = AddInSettings.CSLangSelectTemplate
                End If
            Case SD_CSPROJKIND
                SelLangResources = AddInSettings.SD_CSLangSelectTemplate
            Case CPPPROJKIND
                SelLangResources = AddInSettings.CPPLangSelectTemplate_cpp
            Case Else
                ' Any other project kind leaves this empty, and no form is updated.
                SelLangResources = ""
        End Select

        If SelLangResources.Length > 0 Then
            Dim sresxFileName As String
            ' Only the template's file name is used to find the item in the project, not its full
            ' path.
            sresxFileName = Path.GetFileName(SelLangResources)

            ' SelLangResources: fullname of SelectLanguage.resx (copied
            ' from template or already present)
            SelLangRxPit = MLProject.GetPit(sresxFileName)
        End If

        If Not SelLangRxPit Is Nothing Then
            ' Set the #if true or #if false
            ' condition for the resx file correctly in the select language form
            Dim InComment As Boolean = False

            Select Case MLProject.Project.Kind.ToUpper
                Case VBPROJKIND, SD_VBPROJKIND, CSPROJKIND, SD_CSPROJKIND, CPPPROJKIND
                    ' check if the runtime dll reference is in the project
                    Dim VsSelectLang As VSProject
                    VsSelectLang = CType(MLProject.Project.Object, VSProject)
                    Dim Ref As Reference
                    For Each Ref In VsSelectLang.References
                        ' The reference name is matched case-insensitively. When MLRuntime is
                        ' referenced, the form's conditional block is compiled out.
                        If String.Compare(Ref.Name, "MLRuntime", True) = 0 Then
                            InComment = True
                            Exit For
                        End If
                    Next
            End Select

            Dim tw As New TextViewWrapper(SelLangRxPit, False)
            Try
                Dim tsp As EditPoint = tw.StartEditPoint
                Dim dummy As TextRanges = Nothing
                Dim Ep1 As EditPoint = Nothing
                ' Only the first "#if" from the start of the file is examined, and tsp is left at
                ' that match.
                If tsp.FindPattern("#if", vsFindOptions.vsFindOptionsNone, _
                                Ep1, dummy) Then
                    Dim required As String
                    required = ""
                    ' What if two contiguous lines, both containing #IF
                    ' which of them will FindPattern find? One that matched
                    ' the criteria should be correct.

                    If InComment Then
                        Select Case MLProject.ProgrammingLanguage
                            Case enumProgrammingLanguage.clVisualBasic
                                required = "#if false then"
                            Case enumProgrammingLanguage.clCSharp
                                required = "#if false"
                            Case enumProgrammingLanguage.clCpp
                                required = "#if 0"
                        End Select
                    Else
                        Select Case MLProject.ProgrammingLanguage
                            Case enumProgrammingLanguage.clVisualBasic
                                required = "#if true then"
                            Case enumProgrammingLanguage.clCSharp
                                required = "#if true"
                            Case enumProgrammingLanguage.clCpp
                                required = "#if 1"
                        End Select
                    End If
                    Dim actual As String

                    ' without the editpoint argument, GetText aways returns the
                    ' entire text of the document.
                    Dim Ep2 As EditPoint = tsp.CreateEditPoint()
                    Ep2.EndOfLine()
                    ' The text from the match to the end of the line is compared exactly, so any
                    ' difference in case or spacing causes a rewrite.
                    actual = tsp.GetText(Ep2)
                    If actual <> required Then
                        tw.ReplaceText(tsp, Ep2, required, 0)
                        ' The file is saved only when the line was changed, so a form that is
                        ' already correct is left untouched.
                        tw.SaveConditional()
                    End If
                End If
            Finally
                ' The wrapper is disposed even when the search or the replacement throws.
                If Not tw Is Nothing Then
                    tw.Dispose()
                End If
            End Try
        End If
    End Sub

End Module
