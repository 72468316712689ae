<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopy
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopy))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbFrom = New System.Windows.Forms.GroupBox()
        Me.cbFromLanguage = New System.Windows.Forms.ComboBox()
        Me.rbFromResources = New System.Windows.Forms.RadioButton()
        Me.rbFromSelected = New System.Windows.Forms.RadioButton()
        Me.rbFromCurrent = New System.Windows.Forms.RadioButton()
        Me.gbTo = New System.Windows.Forms.GroupBox()
        Me.rbToAll = New System.Windows.Forms.RadioButton()
        Me.cbToLanguage = New System.Windows.Forms.ComboBox()
        Me.rbToSelected = New System.Windows.Forms.RadioButton()
        Me.rbToCurrent = New System.Windows.Forms.RadioButton()
        Me.gbScope = New System.Windows.Forms.GroupBox()
        Me.lblComponent = New System.Windows.Forms.Label()
        Me.lblSelectedText = New System.Windows.Forms.Label()
        Me.rbScopeComponent = New System.Windows.Forms.RadioButton()
        Me.rbScopeProject = New System.Windows.Forms.RadioButton()
        Me.rbScopeSingle = New System.Windows.Forms.RadioButton()
        Me.gbMode = New System.Windows.Forms.GroupBox()
        Me.rbAdditionalResources = New System.Windows.Forms.RadioButton()
        Me.rbSourceCode = New System.Windows.Forms.RadioButton()
        Me.rbAll = New System.Windows.Forms.RadioButton()
        Me.rbControls = New System.Windows.Forms.RadioButton()
        Me.btCopy = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.gbFrom.SuspendLayout()
        Me.gbTo.SuspendLayout()
        Me.gbScope.SuspendLayout()
        Me.gbMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, "")
        Me.HelpProvider1.SetHelpString(Me.Label1, "")
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(450, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Copy Texts"
        '
        'gbFrom
        '
        Me.gbFrom.Controls.Add(Me.cbFromLanguage)
        Me.gbFrom.Controls.Add(Me.rbFromResources)
        Me.gbFrom.Controls.Add(Me.rbFromSelected)
        Me.gbFrom.Controls.Add(Me.rbFromCurrent)
        Me.gbFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.gbFrom.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.gbFrom, "")
        Me.HelpProvider1.SetHelpString(Me.gbFrom, "")
        Me.gbFrom.Location = New System.Drawing.Point(7, 52)
        Me.gbFrom.Name = "gbFrom"
        Me.HelpProvider1.SetShowHelp(Me.gbFrom, False)
        Me.gbFrom.Size = New System.Drawing.Size(306, 142)
        Me.gbFrom.TabIndex = 1
        Me.gbFrom.TabStop = False
        Me.gbFrom.Text = "From"
        '
        'cbFromLanguage
        '
        Me.cbFromLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFromLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.cbFromLanguage.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cbFromLanguage, "")
        Me.HelpProvider1.SetHelpString(Me.cbFromLanguage, "")
        Me.cbFromLanguage.Location = New System.Drawing.Point(27, 66)
        Me.cbFromLanguage.Name = "cbFromLanguage"
        Me.HelpProvider1.SetShowHelp(Me.cbFromLanguage, False)
        Me.cbFromLanguage.Size = New System.Drawing.Size(273, 21)
        Me.cbFromLanguage.TabIndex = 3
        '
        'rbFromResources
        '
        Me.rbFromResources.Enabled = False
        Me.rbFromResources.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbFromResources, "")
        Me.HelpProvider1.SetHelpString(Me.rbFromResources, "")
        Me.rbFromResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbFromResources.Location = New System.Drawing.Point(10, 97)
        Me.rbFromResources.Name = "rbFromResources"
        Me.HelpProvider1.SetShowHelp(Me.rbFromResources, False)
        Me.rbFromResources.Size = New System.Drawing.Size(290, 17)
        Me.rbFromResources.TabIndex = 2
        Me.rbFromResources.Text = "Resources"
        '
        'rbFromSelected
        '
        Me.rbFromSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbFromSelected, "")
        Me.HelpProvider1.SetHelpString(Me.rbFromSelected, "")
        Me.rbFromSelected.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbFromSelected.Location = New System.Drawing.Point(10, 49)
        Me.rbFromSelected.Name = "rbFromSelected"
        Me.HelpProvider1.SetShowHelp(Me.rbFromSelected, False)
        Me.rbFromSelected.Size = New System.Drawing.Size(290, 17)
        Me.rbFromSelected.TabIndex = 1
        Me.rbFromSelected.Text = "Selected Language"
        '
        'rbFromCurrent
        '
        Me.rbFromCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbFromCurrent, "")
        Me.HelpProvider1.SetHelpString(Me.rbFromCurrent, "")
        Me.rbFromCurrent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbFromCurrent.Location = New System.Drawing.Point(10, 28)
        Me.rbFromCurrent.Name = "rbFromCurrent"
        Me.HelpProvider1.SetShowHelp(Me.rbFromCurrent, False)
        Me.rbFromCurrent.Size = New System.Drawing.Size(290, 17)
        Me.rbFromCurrent.TabIndex = 0
        Me.rbFromCurrent.Text = "Current texts in the project"
        '
        'gbTo
        '
        Me.gbTo.Controls.Add(Me.rbToAll)
        Me.gbTo.Controls.Add(Me.cbToLanguage)
        Me.gbTo.Controls.Add(Me.rbToSelected)
        Me.gbTo.Controls.Add(Me.rbToCurrent)
        Me.gbTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.gbTo.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.gbTo, "")
        Me.HelpProvider1.SetHelpString(Me.gbTo, "")
        Me.gbTo.Location = New System.Drawing.Point(323, 52)
        Me.gbTo.Name = "gbTo"
        Me.HelpProvider1.SetShowHelp(Me.gbTo, False)
        Me.gbTo.Size = New System.Drawing.Size(307, 142)
        Me.gbTo.TabIndex = 2
        Me.gbTo.TabStop = False
        Me.gbTo.Text = "To"
        '
        'rbToAll
        '
        Me.rbToAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbToAll, "")
        Me.HelpProvider1.SetHelpString(Me.rbToAll, "")
        Me.rbToAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbToAll.Location = New System.Drawing.Point(10, 49)
        Me.rbToAll.Name = "rbToAll"
        Me.HelpProvider1.SetShowHelp(Me.rbToAll, False)
        Me.rbToAll.Size = New System.Drawing.Size(290, 17)
        Me.rbToAll.TabIndex = 4
        Me.rbToAll.Text = "All Languages"
        '
        'cbToLanguage
        '
        Me.cbToLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbToLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.cbToLanguage.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cbToLanguage, "")
        Me.HelpProvider1.SetHelpString(Me.cbToLanguage, "")
        Me.cbToLanguage.Location = New System.Drawing.Point(27, 87)
        Me.cbToLanguage.Name = "cbToLanguage"
        Me.HelpProvider1.SetShowHelp(Me.cbToLanguage, False)
        Me.cbToLanguage.Size = New System.Drawing.Size(273, 21)
        Me.cbToLanguage.TabIndex = 3
        '
        'rbToSelected
        '
        Me.rbToSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbToSelected, "")
        Me.HelpProvider1.SetHelpString(Me.rbToSelected, "")
        Me.rbToSelected.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbToSelected.Location = New System.Drawing.Point(10, 69)
        Me.rbToSelected.Name = "rbToSelected"
        Me.HelpProvider1.SetShowHelp(Me.rbToSelected, False)
        Me.rbToSelected.Size = New System.Drawing.Size(290, 18)
        Me.rbToSelected.TabIndex = 1
        Me.rbToSelected.Text = "Selected Language"
        '
        'rbToCurrent
        '
        Me.rbToCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbToCurrent, "")
        Me.HelpProvider1.SetHelpString(Me.rbToCurrent, "")
        Me.rbToCurrent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbToCurrent.Location = New System.Drawing.Point(10, 28)
        Me.rbToCurrent.Name = "rbToCurrent"
        Me.HelpProvider1.SetShowHelp(Me.rbToCurrent, False)
        Me.rbToCurrent.Size = New System.Drawing.Size(290, 17)
        Me.rbToCurrent.TabIndex = 0
        Me.rbToCurrent.Text = "Current texts in the project"
        '
        'gbScope
        '
        Me.gbScope.Controls.Add(Me.lblComponent)
        Me.gbScope.Controls.Add(Me.lblSelectedText)
        Me.gbScope.Controls.Add(Me.rbScopeComponent)
        Me.gbScope.Controls.Add(Me.rbScopeProject)
        Me.gbScope.Controls.Add(Me.rbScopeSingle)
        Me.gbScope.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.gbScope.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.gbScope, "")
        Me.HelpProvider1.SetHelpString(Me.gbScope, "")
        Me.gbScope.Location = New System.Drawing.Point(7, 208)
        Me.gbScope.Name = "gbScope"
        Me.HelpProvider1.SetShowHelp(Me.gbScope, False)
        Me.gbScope.Size = New System.Drawing.Size(230, 153)
        Me.gbScope.TabIndex = 3
        Me.gbScope.TabStop = False
        Me.gbScope.Text = "Scope (1)"
        '
        'lblComponent
        '
        Me.lblComponent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblComponent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblComponent, "")
        Me.HelpProvider1.SetHelpString(Me.lblComponent, "")
        Me.lblComponent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblComponent.Location = New System.Drawing.Point(27, 94)
        Me.lblComponent.Name = "lblComponent"
        Me.HelpProvider1.SetShowHelp(Me.lblComponent, False)
        Me.lblComponent.Size = New System.Drawing.Size(193, 20)
        Me.lblComponent.TabIndex = 6
        '
        'lblSelectedText
        '
        Me.lblSelectedText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelectedText.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblSelectedText, "")
        Me.HelpProvider1.SetHelpString(Me.lblSelectedText, "")
        Me.lblSelectedText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSelectedText.Location = New System.Drawing.Point(27, 49)
        Me.lblSelectedText.Name = "lblSelectedText"
        Me.HelpProvider1.SetShowHelp(Me.lblSelectedText, False)
        Me.lblSelectedText.Size = New System.Drawing.Size(193, 20)
        Me.lblSelectedText.TabIndex = 5
        '
        'rbScopeComponent
        '
        Me.rbScopeComponent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbScopeComponent, "")
        Me.HelpProvider1.SetHelpString(Me.rbScopeComponent, "")
        Me.rbScopeComponent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbScopeComponent.Location = New System.Drawing.Point(10, 73)
        Me.rbScopeComponent.Name = "rbScopeComponent"
        Me.HelpProvider1.SetShowHelp(Me.rbScopeComponent, False)
        Me.rbScopeComponent.Size = New System.Drawing.Size(210, 17)
        Me.rbScopeComponent.TabIndex = 4
        Me.rbScopeComponent.Text = "Selected component"
        '
        'rbScopeProject
        '
        Me.rbScopeProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbScopeProject, "")
        Me.HelpProvider1.SetHelpString(Me.rbScopeProject, "")
        Me.rbScopeProject.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbScopeProject.Location = New System.Drawing.Point(10, 125)
        Me.rbScopeProject.Name = "rbScopeProject"
        Me.HelpProvider1.SetShowHelp(Me.rbScopeProject, False)
        Me.rbScopeProject.Size = New System.Drawing.Size(210, 17)
        Me.rbScopeProject.TabIndex = 1
        Me.rbScopeProject.Text = "Complete project"
        '
        'rbScopeSingle
        '
        Me.rbScopeSingle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbScopeSingle, "")
        Me.HelpProvider1.SetHelpString(Me.rbScopeSingle, "")
        Me.rbScopeSingle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbScopeSingle.Location = New System.Drawing.Point(10, 28)
        Me.rbScopeSingle.Name = "rbScopeSingle"
        Me.HelpProvider1.SetShowHelp(Me.rbScopeSingle, False)
        Me.rbScopeSingle.Size = New System.Drawing.Size(210, 17)
        Me.rbScopeSingle.TabIndex = 0
        Me.rbScopeSingle.Text = "Selected text only"
        '
        'gbMode
        '
        Me.gbMode.Controls.Add(Me.rbAdditionalResources)
        Me.gbMode.Controls.Add(Me.rbSourceCode)
        Me.gbMode.Controls.Add(Me.rbAll)
        Me.gbMode.Controls.Add(Me.rbControls)
        Me.gbMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.gbMode.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.gbMode, "")
        Me.HelpProvider1.SetHelpString(Me.gbMode, "")
        Me.gbMode.Location = New System.Drawing.Point(243, 208)
        Me.gbMode.Name = "gbMode"
        Me.HelpProvider1.SetShowHelp(Me.gbMode, False)
        Me.gbMode.Size = New System.Drawing.Size(177, 153)
        Me.gbMode.TabIndex = 4
        Me.gbMode.TabStop = False
        Me.gbMode.Text = "Scope (2)"
        '
        'rbAdditionalResources
        '
        Me.rbAdditionalResources.Enabled = False
        Me.rbAdditionalResources.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbAdditionalResources, "")
        Me.HelpProvider1.SetHelpString(Me.rbAdditionalResources, "")
        Me.rbAdditionalResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAdditionalResources.Location = New System.Drawing.Point(8, 84)
        Me.rbAdditionalResources.Name = "rbAdditionalResources"
        Me.HelpProvider1.SetShowHelp(Me.rbAdditionalResources, False)
        Me.rbAdditionalResources.Size = New System.Drawing.Size(153, 17)
        Me.rbAdditionalResources.TabIndex = 5
        Me.rbAdditionalResources.Text = "Additional resources"
        '
        'rbSourceCode
        '
        Me.rbSourceCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbSourceCode, "")
        Me.HelpProvider1.SetHelpString(Me.rbSourceCode, "")
        Me.rbSourceCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSourceCode.Location = New System.Drawing.Point(8, 56)
        Me.rbSourceCode.Name = "rbSourceCode"
        Me.HelpProvider1.SetShowHelp(Me.rbSourceCode, False)
        Me.rbSourceCode.Size = New System.Drawing.Size(153, 17)
        Me.rbSourceCode.TabIndex = 4
        Me.rbSourceCode.Text = "Source code"
        '
        'rbAll
        '
        Me.rbAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbAll, "")
        Me.HelpProvider1.SetHelpString(Me.rbAll, "")
        Me.rbAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAll.Location = New System.Drawing.Point(8, 112)
        Me.rbAll.Name = "rbAll"
        Me.HelpProvider1.SetShowHelp(Me.rbAll, False)
        Me.rbAll.Size = New System.Drawing.Size(153, 18)
        Me.rbAll.TabIndex = 1
        Me.rbAll.Text = "All"
        '
        'rbControls
        '
        Me.rbControls.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.rbControls, "")
        Me.HelpProvider1.SetHelpString(Me.rbControls, "")
        Me.rbControls.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbControls.Location = New System.Drawing.Point(8, 28)
        Me.rbControls.Name = "rbControls"
        Me.HelpProvider1.SetShowHelp(Me.rbControls, False)
        Me.rbControls.Size = New System.Drawing.Size(153, 17)
        Me.rbControls.TabIndex = 0
        Me.rbControls.Text = "Controls"
        '
        'btCopy
        '
        Me.btCopy.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpKeyword(Me.btCopy, "")
        Me.HelpProvider1.SetHelpString(Me.btCopy, "")
        Me.btCopy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCopy.Location = New System.Drawing.Point(540, 336)
        Me.btCopy.Name = "btCopy"
        Me.HelpProvider1.SetShowHelp(Me.btCopy, False)
        Me.btCopy.Size = New System.Drawing.Size(87, 25)
        Me.btCopy.TabIndex = 5
        Me.btCopy.Text = "Copy"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(540, 302)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(87, 24)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "Cancel"
        '
        'btHelp
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(540, 267)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(87, 24)
        Me.btHelp.TabIndex = 7
        Me.btHelp.Text = "Help"
        '
        'frmCopy
        '
        Me.AcceptButton = Me.btCopy
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(633, 370)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btCopy)
        Me.Controls.Add(Me.gbMode)
        Me.Controls.Add(Me.gbScope)
        Me.Controls.Add(Me.gbTo)
        Me.Controls.Add(Me.gbFrom)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Advanced_Copy_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCopy"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Copy Texts"
        Me.gbFrom.ResumeLayout(False)
        Me.gbTo.ResumeLayout(False)
        Me.gbScope.ResumeLayout(False)
        Me.gbMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbFrom As System.Windows.Forms.GroupBox
    Friend WithEvents rbFromCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents rbFromSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rbFromResources As System.Windows.Forms.RadioButton
    Friend WithEvents cbFromLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents gbTo As System.Windows.Forms.GroupBox
    Friend WithEvents cbToLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents rbToSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rbToCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents rbToAll As System.Windows.Forms.RadioButton
    Friend WithEvents gbScope As System.Windows.Forms.GroupBox
    Friend WithEvents rbScopeComponent As System.Windows.Forms.RadioButton
    Friend WithEvents rbScopeProject As System.Windows.Forms.RadioButton
    Friend WithEvents rbScopeSingle As System.Windows.Forms.RadioButton
    Friend WithEvents gbMode As System.Windows.Forms.GroupBox
    Friend WithEvents rbSourceCode As System.Windows.Forms.RadioButton
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbControls As System.Windows.Forms.RadioButton
    Friend WithEvents btCopy As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents lblComponent As System.Windows.Forms.Label
    Friend WithEvents rbAdditionalResources As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
