''' <summary>
''' A user control with eight checkboxes, one per translation status, whose checked states mirror
''' the AddInSettings ExcelExportStatus flags. LoadSettings copies the stored flags into the boxes.
''' StoreSettings copies the boxes back and then saves the settings to the registry. Captions and
''' tooltips are set by ml_UpdateControls, which runs in the constructor and again on every
''' LanguageChanged event until the control is disposed. The Layout handler chooses a 2-, 3-, 4- or
''' 8-column grid from the control's height and places each box through PositionControl.
''' </summary>
Public Class ctlStatusSelection

    Public Sub LoadSettings()

        ' Only reads settings; edits made afterwards stay in the checkboxes until StoreSettings is
        ' called.
        cbMissing.Checked = AddInSettings.ExcelExportStatusMissing
        cbOriginal.Checked = AddInSettings.ExcelExportStatusOriginal
        cbEdited.Checked = AddInSettings.ExcelExportStatusEdited
        cbGlobalDatabase.Checked = AddInSettings.ExcelExportStatusGlobalDB
        cbExcelImport.Checked = AddInSettings.ExcelExportStatusExcelImp
        cbOnlineTranslation.Checked = AddInSettings.ExcelExportStatusOnline
        cbImported.Checked = AddInSettings.ExcelExportStatusImported
        cbOutOfDate.Checked = AddInSettings.ExcelExportStatusOutOfDate
    End Sub

    ''' <summary>
    ''' All eight flags are assigned before SaveToRegistry, so one save persists the whole
    ''' selection.
    ''' </summary>
    Public Sub StoreSettings()
        AddInSettings.ExcelExportStatusMissing = cbMissing.Checked
        AddInSettings.ExcelExportStatusOriginal = cbOriginal.Checked
        AddInSettings.ExcelExportStatusEdited = cbEdited.Checked
        AddInSettings.ExcelExportStatusGlobalDB = cbGlobalDatabase.Checked
        AddInSettings.ExcelExportStatusExcelImp = cbExcelImport.Checked
        AddInSettings.ExcelExportStatusOnline = cbOnlineTranslation.Checked
        AddInSettings.ExcelExportStatusImported = cbImported.Checked
        AddInSettings.ExcelExportStatusOutOfDate = cbOutOfDate.Checked
        AddInSettings.SaveToRegistry()
    End Sub

    ''' <summary>
    ''' Each text is looked up with a numeric ID and an English default. Because this is also the
    ''' LanguageChanged handler, running it again simply overwrites the captions and tooltips.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        cbEdited.Text = ml_string(1263, "Edited")
        tt.SetToolTip(cbEdited, ml_string(1499, "The translation has been edited in the Add-In"))

        cbExcelImport.Text = ml_string(1510, "Excel Import")
        tt.SetToolTip(cbExcelImport, ml_string(1505, "The translation was imported from Excel"))

        cbGlobalDatabase.Text = ml_string(1508, "Global database")
        tt.SetToolTip(cbGlobalDatabase, ml_string(1500, "The translation was copied from the Add-In's global database (translation memory)"))

        cbImported.Text = ml_string(1502, "Imported")
        tt.SetToolTip(cbImported, ml_string(1503, "The translation was imported from previous"))

        cbMissing.Text = ml_string(829, "Missing")
        tt.SetToolTip(cbMissing, ml_string(1497, "Missing translation"))

        cbOnlineTranslation.Text = ml_string(1509, "Online translation")
        tt.SetToolTip(cbOnlineTranslation, ml_string(1504, "The translation was generated automatically"))

        cbOriginal.Text = ml_string(1159, "Original")
        tt.SetToolTip(cbOriginal, ml_string(1498, "The original text from the project"))

        cbOutOfDate.Text = ml_string(1428, "Out of date")
        tt.SetToolTip(cbOutOfDate, ml_string(1501, "The translation is out of date, because the "))
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This must follow InitializeComponent, because the checkboxes and the tt tooltip
        ' component are only created there.
        ml_UpdateControls()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub ctlStatusSelection_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

        ' Each row needs 18 px plus a 2 px gap, on top of a 2 px top border. Four rows need 2 + 4
        ' × 20 = 82, three need 62 and two need 42. For example, a height of 70 gives 68, which
        ' chooses the 3-column layout with its ninth cell left empty.
        If Me.Height - 2 >= 82 Then
            ' One checkbox in every row of a 2 column table
            Dim w As Integer = (Me.Width - 2 - 6) / 2
            PositionControl(cbMissing, 0, 0, w, 18, 2)
            PositionControl(cbOriginal, 1, 0, w, 18, 2)
            PositionControl(cbEdited, 0, 1, w, 18, 2)
            PositionControl(cbGlobalDatabase, 1, 1, w, 18, 2)
            PositionControl(cbExcelImport, 0, 2, w, 18, 2)
            PositionControl(cbOnlineTranslation, 1, 2, w, 18, 2)
            PositionControl(cbImported, 0, 3, w, 18, 2)
            PositionControl(cbOutOfDate, 1, 3, w, 18, 2)
        ElseIf Me.Height - 2 >= 62 Then
            ' One checkbox in every row of a 3 column table
            Dim w As Integer = (Me.Width - 2 - 8) / 3
            PositionControl(cbMissing, 0, 0, w, 18, 2)
            PositionControl(cbOriginal, 1, 0, w, 18, 2)
            PositionControl(cbEdited, 2, 0, w, 18, 2)
            PositionControl(cbGlobalDatabase, 0, 1, w, 18, 2)
            PositionControl(cbExcelImport, 1, 1, w, 18, 2)
            PositionControl(cbOnlineTranslation, 2, 1, w, 18, 2)
            PositionControl(cbImported, 0, 2, w, 18, 2)
            PositionControl(cbOutOfDate, 1, 2, w, 18, 2)
        ElseIf Me.Height - 2 >= 42 Then
            ' One checkbox in every row of a 4 column table
            Dim w As Integer = (Me.Width - 2 - 10) / 4
            PositionControl(cbMissing, 0, 0, w, 18, 2)
            PositionControl(cbOriginal, 1, 0, w, 18, 2)
            PositionControl(cbEdited, 2, 0, w, 18, 2)
            PositionControl(cbGlobalDatabase, 3, 0, w, 18, 2)
            PositionControl(cbExcelImport, 0, 1, w, 18, 2)
            PositionControl(cbOnlineTranslation, 1, 1, w, 18, 2)
            PositionControl(cbImported, 2, 1, w, 18, 2)
            PositionControl(cbOutOfDate, 3, 1, w, 18, 2)
        Else
            ' All Checkboxes in one row
            Dim w As Integer = (Me.Width - 2 - 18) / 8
            PositionControl(cbMissing, 0, 0, w, 18, 2)
            PositionControl(cbOriginal, 1, 0, w, 18, 2)
            PositionControl(cbEdited, 2, 0, w, 18, 2)
            PositionControl(cbGlobalDatabase, 3, 0, w, 18, 2)
            PositionControl(cbExcelImport, 4, 0, w, 18, 2)
            PositionControl(cbOnlineTranslation, 5, 0, w, 18, 2)
            PositionControl(cbImported, 6, 0, w, 18, 2)
            PositionControl(cbOutOfDate, 7, 0, w, 18, 2)
        End If
    End Sub

    ''' <summary>
    ''' The cell origin is Border + index × (size + Border). For example, with width 100 and border
    ''' 2, column 1 starts at 2 + 1 × 102 = 104.
    ''' </summary>
    Private Sub PositionControl(ByVal ctrl As Control, ByVal Column As Integer, ByVal Row As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Border As Integer)
        With ctrl
            .Left = Border + Column * (Width + Border)
            .Top = Border + Row * (Height + Border)
            .Width = Width
            .Height = Height
        End With
    End Sub

    Private Sub ctlStatusSelection_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        ' This removes the handler added in the constructor, so later language changes no longer
        ' call ml_UpdateControls on a disposed control.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
