Option Strict On
Option Explicit On

Module modDbUtil

    ''' <summary>
    ''' Mode=Share Deny None lets other processes open the same .mdb while this connection is open.
    ''' </summary>
    Friend Function MakeAccessConnectionString(ByVal MdbFile As String) As String
        ' copied from dlgConnectDb.MakeConnectionString
        Return "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Password="""";" & _
                "User ID=Admin;" & _
                "Data Source=" & MdbFile & ";" & _
                "Jet OLEDB:Database Locking Mode=1;Mode=Share Deny None"
    End Function

    ''' <summary>
    ''' Mode=Read opens the database without write access.
    ''' </summary>
    Friend Function MakeReadOnlyAccessConnectionString(ByVal MdbFile As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Password="""";" & _
                "User ID=Admin;" & _
                "Data Source=" & MdbFile & ";Mode=Read"
    End Function

    Friend Function MakeSQLCompactConnectionString(ByVal SqlCompactFile As String) As String
        Return "Data Source=" & SqlCompactFile
    End Function

    Friend Function MakeReadOnlySQLCompactConnectionString(ByVal SqlCompactFile As String) As String
        Return String.Format("Data Source={0};Mode=Read", SqlCompactFile)
    End Function

    ''' <summary>
    ''' Returns -1 when the string has no ID and none may be created. New IDs are only created when
    ''' Create is set and the translation store is writable. Selected, Hidden and InProjectDB are
    ''' always reset first, and ResourceName is overwritten with the stored value unless it is being
    ''' written.
    ''' </summary>
    Friend Function GetStringID(ByVal MLProject As clsProject, _
                                  ByVal CompName As String, _
                                  ByVal PropName As String, _
                                  ByRef ResourceName As String, _
                                  ByRef Selected As Boolean, _
                                  ByRef Hidden As Boolean, _
                                  ByRef InProjectDB As Boolean, _
                                  ByVal Create As Boolean, _
                                  ByVal EmptyString As Boolean, _
                                  ByVal UpdateResName As Boolean) As Integer
        ' We want an ID for a string
        ' We return a known ID only if CompName, PropName and ResourceName
        ' agree with the contents in AllText.mdb. If they disagree
        ' we need to change AllText.mdb.
        ' We add an entry to AllText for new strings but not for strings
        ' with a known ID.
        ' For new strings we create and return a new ID. Otherwise,
        ' in Translate we should be using the ID for the string that was
        ' originally translated, not risking the possibility of an 
        ' originally empty string having text later added.
        '
        ' Best is to choose an ID for the first component/property to store
        ' each idenitifying string in its original language.
        '
        ' New behaviour, 22 jun 2004, to match consecutive 
        ' ComponentGridLocTool:
        ' Behaviour change: update the ID field, only, in AllText.mdb if the
        ' resource field is blank in the AllText.mdb record.
        ' 7 July:
        ' 1. Chosen ID must agree with ID in CultureResources.mdb and AllText.mdb,
        ' if they do not, update those two databases.

        Dim dirty As Boolean
        Dim StringID As Integer = -1

        dirty = False

        Hidden = False
        Selected = False
        InProjectDB = False

        Try
            ' Depending on the command, either use the old name,
            ' or create a new one
            Dim prop As IControlProperty
            ' A form with property bindings will not be open
            prop = MLProject.ProjectInfo.FindProperty(CompName, PropName)
            ' For a component name ending in .resx, PropName is matched against the stored
            ' resource names. The first match is then renamed to PropName so a direct lookup finds
            ' it next time.
            If prop Is Nothing Then
                ' maybe the component name has been made hidden
                ' eg. AczForm1.resx, bound by binding source
                If CompName.EndsWith(".resx", StringComparison.InvariantCultureIgnoreCase) Then
                    ' was bound (by binding source), but not from
                    ' visible component.
                    For Each candidate As IControlProperty In MLProject.ProjectInfo.PropertiesForComponent(CompName)
                        If candidate.ResourceName = PropName Then
                            prop = candidate
                            MLProject.ProjectInfo.SetName(prop, PropName)
                            dirty = True
                            Exit For
                        End If
                    Next
                End If
            End If
            If prop Is Nothing Then
                InProjectDB = False
                If Create AndAlso Not MLProject.TranslationStore.IsReadOnly Then
                    StringID = MLProject.GetNewStringIDValue(Nothing)
                    ' Hidden is still False here, because it was reset at the start.
                    prop = MLProject.ProjectInfo.AddProperty(CompName, PropName, StringID, True, ResourceName, Hidden)
                    dirty = True
                    Selected = True
                Else
                    StringID = -1
                    Selected = False
                End If
            Else
                InProjectDB = True
                ' A stored StringID of -1 means the property is recorded but has no ID yet.
                If prop.StringID = -1 Then
                    If Create AndAlso Not MLProject.TranslationStore.IsReadOnly Then
                        StringID = MLProject.GetNewStringIDValue(Nothing)
                        MLProject.ProjectInfo.SetStringID(prop, StringID)
                        dirty = True
                    Else
                        StringID = -1
                    End If
                Else
                    StringID = prop.StringID
                End If
                ' A blank stored resource name is always filled from a non-empty ResourceName,
                ' even when UpdateResName was False.
                If prop.ResourceName.Length = 0 _
                        AndAlso Not ResourceName Is Nothing _
                        AndAlso ResourceName.Length > 0 Then
                    UpdateResName = True
                End If
                If UpdateResName Then
                    MLProject.ProjectInfo.SetResourceName(prop, ResourceName)
                    dirty = True
                Else
                    ResourceName = prop.ResourceName
                End If
                Selected = prop.Selected
                Hidden = prop.Hidden
                ' On a lookup-only call, an unselected empty string has its stored ID cleared to
                ' -1, so it drops out of translation.
                If Not Create AndAlso Not Selected AndAlso StringID <> -1 AndAlso EmptyString Then
                    ' Don't wish empty string translate
                    MLProject.ProjectInfo.SetStringID(prop, -1)
                    dirty = True
                    StringID = -1
                End If
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown. The caller gets whatever StringID
            ' held at that point, which may be -1 or an ID already allocated.
            Dim ferr As New frmError()
            Try
                ferr.ShowError(ex, "Error setting GetStringID()")
            Finally
                If Not ferr Is Nothing Then
                    DirectCast(ferr, IDisposable).Dispose()
                End If
            End Try
        End Try

        Return StringID
    End Function

    ''' <summary>
    ''' Both an ID of -1 and a missing translation give "", so callers cannot tell an absent
    ''' translation from an empty one.
    ''' </summary>
    Friend Function GetLangTextForCtrl( _
                                ByVal ts As ITranslationStore, _
                                ByVal StringID As Integer, _
                                ByVal IetfTag As String) As String
        Dim tr As ITranslation
        If StringID = -1 Then
            Return ""
        Else
            tr = ts.TranslationForIDAndLang(StringID, IetfTag)
            If tr Is Nothing Then
                Return ""
            End If
            Return tr.Text
        End If
    End Function

    ''' <summary>
    ''' Identical original-language text shares one ID. For example, two buttons both labelled "OK"
    ''' get the same StringID. Empty or Nothing text returns -1 and stores nothing.
    ''' </summary>
    Friend Function NewPropertyWithString(ByVal MLProject As clsProject, _
                        ByVal CompName As String, _
                        ByVal PropName As String, _
                        ByVal ResourceName As String, _
                        ByVal Text As String, _
                        Optional ByVal foc As clsFormOrControl = Nothing) As Integer
        ' Called when we have a new Text property
        ' Returns the StringID created or found for it
        ' Available in both DbXml branch and Cucumber branch,
        ' to help merging code.

        Dim StringID As Integer

        StringID = GetExistingStringIdForText(MLProject, Text)
        If StringID = -1 Then
            ' no string yet. Create a new one if Text is non-empty
            If String.IsNullOrEmpty(Text) Then
                ' don't create a record for an empty string
            Else
                Dim Selected As Boolean
                Dim Hidden As Boolean
                Dim InProjectDB As Boolean
                Selected = False
                Hidden = False
                InProjectDB = False
                StringID = GetStringID(MLProject, CompName, PropName, ResourceName, _
                        Selected, Hidden, InProjectDB, True, False, True)
                ' The new text is stored as the original-language record for the ID just obtained.
                If StringID <> -1 Then
                    MLProject.StoreText(StringID, MLProject.OriginalLanguage, Text, ITranslation.enumTranslationStatus.tsOriginalText)
                End If
            End If
        Else
            ' Reuse of the string ID with the same text should only reuse
            ' for an untranslated control
            ' Text equality should mean untranslated
            ' save just the new property
            AddPropertyWithExistingStringId(MLProject, CompName, PropName, ResourceName, StringID)
        End If
        ' Set dirty language, whether new string ID or reused one
        If MLProject.ManagedCode AndAlso Not MLProject.AlternativeSupport _
                            AndAlso foc IsNot Nothing Then
            ' Every language that has a translation for this ID is marked dirty on the form or
            ' control, so its resources are regenerated.
            For Each tr As ITranslation In MLProject.TranslationStore.TranslationsForID(StringID)
                foc.SetDirtyLanguage(tr.IetfTag)
            Next
        End If
        Return StringID
    End Function

    Friend Function GetExistingStringIdForText(ByVal MLProject As clsProject, _
                            ByVal Text As String) As Integer
        Dim StringID As Integer = -1
        ' Nothing or empty text is never looked up and yields -1.
        If Not String.IsNullOrEmpty(Text) Then
            ' Find existing Translation with same text in original language
            StringID = MLProject.TranslationStore.FindExistingId(Text, _
                                MLProject.OriginalIetfTag)
        End If
        Return StringID
    End Function

    Friend Sub AddPropertyWithExistingStringId(ByVal MLProject As clsProject, _
                                               ByVal CompName As String, _
                                               ByVal PropName As String, _
                                               ByVal ResourceName As String, _
                                               ByVal StringID As Integer)
        Dim ctlProp As IControlProperty = MLProject.ProjectInfo.FindProperty(CompName, PropName)
        ' An existing property is left untouched, even if it holds a different StringID.
        If ctlProp Is Nothing Then
            If Not MLProject.ProjectInfo.IsReadOnly Then
                ctlProp = MLProject.ProjectInfo.AddProperty(CompName, PropName, StringID, True, ResourceName, False)
                Log("Storing: Component={0}, Property={1}, ResourceName={2}, StringID={3}", _
                                        CompName, PropName, ResourceName, StringID)
            Else
                ' In a read-only database the property is only logged, not added.
                Log("Not adding property to read only database")
            End If
        End If
    End Sub

End Module
