Imports System.Drawing
Imports System.Drawing.Text
Imports System.IO
Imports MultiLang
Imports Images = MultiLang.My.Resources.ImageResources

''' <summary>
''' frmProjectProperties: the dialog edits the project's flags through its bindings; OK keeps the
''' edits, Cancel gives the project back the values it had.
''' </summary>
Public Class FormsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a folder of its own under the temp path, so the fake project's store
    ''' file never meets another test's; Dispose deletes the folder with everything in it.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlforms" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
        ' Settings are made only if no earlier test set the shared global. Whichever settings
        ' object exists, the default storage is set to one XML file, so the project store is
        ' written into mDir.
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
        ' The project opens on a new store in the test folder and gets en-US as its original
        ' language; InitAttributes must return OK before the dialog can be shown for it.
        Dim p As New clsProject(New FakeProject(Path.Combine(mDir, "WindowsApp1.vbproj")))
        p.OpenDataStore()
        p.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", "en-US")
        Assert.Equal(DialogResult.OK, p.InitAttributes(False, True, False))
        ' The flags are read before the dialog opens. After Cancel they must be these values
        ' again; after OK they must be the flipped checkbox and the text "NOLOC".
        Dim Rescan As Boolean = p.AlwaysRescanSource
        Dim Hide As String = p.MlHideCommentString

        Using dlg As New frmProjectProperties
            ' The handler runs once the modal dialog is visible, so the edits go through the
            ' dialog's own controls, and the button click ends ShowProjectProperties with that
            ' button's result.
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

    Friend Shared Function Pixels(ByVal Image As Icon) As String
        Using Picture As Bitmap = Image.ToBitmap()
            Return Pixels(Picture)
        End Using
    End Function

    Friend Shared Function Pixels(ByVal Picture As Bitmap) As String
        ' Every pixel as an ARGB number, row by row, joined by commas. Two images of the same size
        ' give equal strings only when every pixel matches.
        Return String.Join(",", From y In Enumerable.Range(0, Picture.Height) From x In Enumerable.Range(0, Picture.Width) Select Picture.GetPixel(x, y).ToArgb())
    End Function

    <Fact>
    Public Sub CheckedAndSelectedPlaceholdersDifferFromUncheckedOnes()
        Assert.NotEqual(Pixels(Images.UnChecked), Pixels(Images.Checked))
        Assert.NotEqual(Pixels(Images.RadioButtonUnchecked), Pixels(Images.RadioButtonChecked))
        Assert.NotEqual(Pixels(Images.UncheckedDisabled), Pixels(Images.CheckedLeftArrow))
        Assert.NotEqual(Pixels(Images.RedCrossSmall), Pixels(Images.CheckMarkSmall))
        Using frm As New frmUnusedStringIDs
            Assert.NotEqual(Pixels(frm.colSelected.ImageUnchecked), Pixels(frm.colSelected.ImageChecked))
        End Using
    End Sub

    <Fact>
    Public Sub SelectFontShowsExamplesAndOkKeepsTheSavedFont()
        ' The last installed family that has a regular style is the saved font, so the dialog has
        ' a real font to select.
        Dim Saved As String = New InstalledFontCollection().Families.Last(Function(f) f.IsStyleAvailable(FontStyle.Regular)).Name
        Dim FontName As String = Saved, FontSize As Integer = 12
        Dim Example As Object = Nothing, RowHeight As Integer
        Using dlg As New frmSelectFont
            ' BeginInvoke queues the reads for after the Shown handlers have returned, so the
            ' current row and its example cell are read from the grid as shown, and then OK is
            ' pressed.
            AddHandler dlg.Shown, Sub() dlg.BeginInvoke(Sub()
                                                             Example = dlg.dgvFonts.CurrentRow.Cells(dlg.colExample.Index).Value
                                                             RowHeight = dlg.dgvFonts.CurrentRow.Height
                                                             dlg.btOK.PerformClick()
                                                         End Sub)
            ' After OK, FontName must still name the saved font, and the example cell must hold
            ' the sample text "Hallo".
            Assert.Equal(DialogResult.OK, dlg.SelectFont("German", FontName, FontSize, "Hallo", "Deutsch"))
        End Using
        Assert.Equal(Saved, FontName)
        Assert.Equal("Hallo", Example)
        ' Mono draws no text in a cell lower than its font.
        Assert.True(RowHeight >= New Font(Saved, 12).Height + 5)
    End Sub

End Class
