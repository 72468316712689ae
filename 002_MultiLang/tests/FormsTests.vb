Imports System.IO
Imports MultiLang

''' <summary>
''' frmProjectProperties: the dialog edits the project's flags through its bindings; OK keeps the
''' edits, Cancel gives the project back the values it had.
''' </summary>
Public Class FormsTests
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlforms" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
        If modGlobal.AddInSettings Is Nothing Then modGlobal.AddInSettings = New clsAddInSettings(17)
        modGlobal.AddInSettings.DefaultProjectStorage = enumProjectStorage.SingleXML
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mDir, True)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ProjectPropertiesKeepEditsOnOkAndRestoreThemOnCancel(ByVal PressOK As Boolean)
        Dim p As New clsProject(New FakeProject(Path.Combine(mDir, "WindowsApp1.vbproj")))
        p.OpenDataStore()
        p.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", "en-US")
        Assert.Equal(DialogResult.OK, p.InitAttributes(False, True, False))
        Dim Rescan As Boolean = p.AlwaysRescanSource
        Dim Hide As String = p.MlHideCommentString

        Using dlg As New frmProjectProperties
            AddHandler dlg.Shown, Sub()
                                      dlg.ctlProperties.chkAlwaysScanSourceCode.Checked = Not Rescan
                                      dlg.ctlProperties.tbMlHide.Text = "NOLOC"
                                      If PressOK Then dlg.btOK.PerformClick() Else dlg.btCancel.PerformClick()
                                  End Sub
            Assert.Equal(If(PressOK, DialogResult.OK, DialogResult.Cancel), dlg.ShowProjectProperties(p))
        End Using

        Assert.Equal(If(PressOK, Not Rescan, Rescan), p.AlwaysRescanSource)
        Assert.Equal(If(PressOK, "NOLOC", Hide), p.MlHideCommentString)
        p.CloseDatabase()
    End Sub

End Class
