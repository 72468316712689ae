Partial Class frmError
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

	'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Friend WithEvents lblInfo As System.Windows.Forms.Label
	Friend WithEvents lblInfoCaption As System.Windows.Forms.Label
    Friend WithEvents lblProgramError As System.Windows.Forms.Label
	Friend WithEvents lblVersionCaption As System.Windows.Forms.Label
	Friend WithEvents lblVersion As System.Windows.Forms.Label
	Friend WithEvents lblStackCaption As System.Windows.Forms.Label
	Friend WithEvents txtStackTrace As System.Windows.Forms.TextBox
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Friend WithEvents lblDescriptionCaption As System.Windows.Forms.Label
    Friend WithEvents btContinue As System.Windows.Forms.Button
    Friend WithEvents btReport As System.Windows.Forms.Button
    Friend WithEvents btEmail As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents lblException As System.Windows.Forms.Label
    Friend WithEvents lblEceptionCaption As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmError))
        Me.lblProgramError = New System.Windows.Forms.Label()
        Me.lblVersionCaption = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblStackCaption = New System.Windows.Forms.Label()
        Me.txtStackTrace = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblDescriptionCaption = New System.Windows.Forms.Label()
        Me.btContinue = New System.Windows.Forms.Button()
        Me.btReport = New System.Windows.Forms.Button()
        Me.btEmail = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.lblException = New System.Windows.Forms.Label()
        Me.lblEceptionCaption = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblInfoCaption = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblProgramError
        '
        Me.lblProgramError.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblProgramError, "")
        Me.HelpProvider1.SetHelpString(Me.lblProgramError, "")
        Me.lblProgramError.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProgramError.Location = New System.Drawing.Point(7, 7)
        Me.lblProgramError.Name = "lblProgramError"
        Me.HelpProvider1.SetShowHelp(Me.lblProgramError, False)
        Me.lblProgramError.Size = New System.Drawing.Size(273, 35)
        Me.lblProgramError.TabIndex = 0
        Me.lblProgramError.Text = "Program Error"
        '
        'lblVersionCaption
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lblVersionCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblVersionCaption, "")
        Me.lblVersionCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersionCaption.Location = New System.Drawing.Point(7, 49)
        Me.lblVersionCaption.Name = "lblVersionCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblVersionCaption, False)
        Me.lblVersionCaption.Size = New System.Drawing.Size(120, 20)
        Me.lblVersionCaption.TabIndex = 1
        Me.lblVersionCaption.Text = "Version"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Window
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblVersion, "")
        Me.HelpProvider1.SetHelpString(Me.lblVersion, "")
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(133, 49)
        Me.lblVersion.Name = "lblVersion"
        Me.HelpProvider1.SetShowHelp(Me.lblVersion, False)
        Me.lblVersion.Size = New System.Drawing.Size(274, 20)
        Me.lblVersion.TabIndex = 2
        '
        'lblStackCaption
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lblStackCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblStackCaption, "")
        Me.lblStackCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStackCaption.Location = New System.Drawing.Point(7, 197)
        Me.lblStackCaption.Name = "lblStackCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblStackCaption, False)
        Me.lblStackCaption.Size = New System.Drawing.Size(120, 21)
        Me.lblStackCaption.TabIndex = 3
        Me.lblStackCaption.Text = "Stack Trace"
        '
        'txtStackTrace
        '
        Me.txtStackTrace.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtStackTrace, "")
        Me.HelpProvider1.SetHelpString(Me.txtStackTrace, "")
        Me.txtStackTrace.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtStackTrace.Location = New System.Drawing.Point(133, 197)
        Me.txtStackTrace.Multiline = True
        Me.txtStackTrace.Name = "txtStackTrace"
        Me.txtStackTrace.ReadOnly = True
        Me.txtStackTrace.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.HelpProvider1.SetShowHelp(Me.txtStackTrace, False)
        Me.txtStackTrace.Size = New System.Drawing.Size(587, 188)
        Me.txtStackTrace.TabIndex = 4
        Me.txtStackTrace.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Window
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblDescription, "")
        Me.HelpProvider1.SetHelpString(Me.lblDescription, "")
        Me.lblDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDescription.Location = New System.Drawing.Point(133, 104)
        Me.lblDescription.Name = "lblDescription"
        Me.HelpProvider1.SetShowHelp(Me.lblDescription, False)
        Me.lblDescription.Size = New System.Drawing.Size(587, 49)
        Me.lblDescription.TabIndex = 6
        '
        'lblDescriptionCaption
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lblDescriptionCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblDescriptionCaption, "")
        Me.lblDescriptionCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDescriptionCaption.Location = New System.Drawing.Point(7, 104)
        Me.lblDescriptionCaption.Name = "lblDescriptionCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblDescriptionCaption, False)
        Me.lblDescriptionCaption.Size = New System.Drawing.Size(120, 21)
        Me.lblDescriptionCaption.TabIndex = 5
        Me.lblDescriptionCaption.Text = "Description"
        '
        'btContinue
        '
        Me.btContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btContinue, "")
        Me.HelpProvider1.SetHelpString(Me.btContinue, "")
        Me.btContinue.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btContinue.Location = New System.Drawing.Point(600, 391)
        Me.btContinue.Name = "btContinue"
        Me.HelpProvider1.SetShowHelp(Me.btContinue, False)
        Me.btContinue.Size = New System.Drawing.Size(120, 40)
        Me.btContinue.TabIndex = 7
        Me.btContinue.Text = "Continue"
        '
        'btReport
        '
        Me.btReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btReport, "")
        Me.HelpProvider1.SetHelpString(Me.btReport, "")
        Me.btReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btReport.Location = New System.Drawing.Point(138, 391)
        Me.btReport.Name = "btReport"
        Me.HelpProvider1.SetShowHelp(Me.btReport, False)
        Me.btReport.Size = New System.Drawing.Size(120, 40)
        Me.btReport.TabIndex = 8
        Me.btReport.Text = "Save Report"
        '
        'btEmail
        '
        Me.btEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btEmail, "")
        Me.HelpProvider1.SetHelpString(Me.btEmail, "")
        Me.btEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btEmail.Location = New System.Drawing.Point(362, 391)
        Me.btEmail.Name = "btEmail"
        Me.HelpProvider1.SetShowHelp(Me.btEmail, False)
        Me.btEmail.Size = New System.Drawing.Size(232, 40)
        Me.btEmail.TabIndex = 9
        Me.btEmail.Text = "Email Report"
        '
        'btHelp
        '
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(12, 391)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(120, 40)
        Me.btHelp.TabIndex = 10
        Me.btHelp.Text = "Help"
        '
        'lblException
        '
        Me.lblException.BackColor = System.Drawing.SystemColors.Window
        Me.lblException.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblException, "")
        Me.HelpProvider1.SetHelpString(Me.lblException, "")
        Me.lblException.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblException.Location = New System.Drawing.Point(133, 76)
        Me.lblException.Name = "lblException"
        Me.HelpProvider1.SetShowHelp(Me.lblException, False)
        Me.lblException.Size = New System.Drawing.Size(274, 21)
        Me.lblException.TabIndex = 12
        '
        'lblEceptionCaption
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lblEceptionCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblEceptionCaption, "")
        Me.lblEceptionCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEceptionCaption.Location = New System.Drawing.Point(7, 76)
        Me.lblEceptionCaption.Name = "lblEceptionCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblEceptionCaption, False)
        Me.lblEceptionCaption.Size = New System.Drawing.Size(120, 21)
        Me.lblEceptionCaption.TabIndex = 11
        Me.lblEceptionCaption.Text = "Exception"
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblInfo, "")
        Me.HelpProvider1.SetHelpString(Me.lblInfo, "")
        Me.lblInfo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblInfo.Location = New System.Drawing.Point(133, 159)
        Me.lblInfo.Name = "lblInfo"
        Me.HelpProvider1.SetShowHelp(Me.lblInfo, False)
        Me.lblInfo.Size = New System.Drawing.Size(587, 32)
        Me.lblInfo.TabIndex = 15
        '
        'lblInfoCaption
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lblInfoCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblInfoCaption, "")
        Me.lblInfoCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblInfoCaption.Location = New System.Drawing.Point(7, 159)
        Me.lblInfoCaption.Name = "lblInfoCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblInfoCaption, False)
        Me.lblInfoCaption.Size = New System.Drawing.Size(120, 21)
        Me.lblInfoCaption.TabIndex = 16
        Me.lblInfoCaption.Text = "Additional Information"
        '
        'frmError
        '
        Me.ClientSize = New System.Drawing.Size(732, 443)
        Me.Controls.Add(Me.lblInfoCaption)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblException)
        Me.Controls.Add(Me.lblEceptionCaption)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btEmail)
        Me.Controls.Add(Me.btReport)
        Me.Controls.Add(Me.btContinue)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblDescriptionCaption)
        Me.Controls.Add(Me.txtStackTrace)
        Me.Controls.Add(Me.lblStackCaption)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblVersionCaption)
        Me.Controls.Add(Me.lblProgramError)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Program_Error_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmError"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multi-Language Add-In for Visual Studio.NET"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
