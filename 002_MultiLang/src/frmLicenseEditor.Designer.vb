<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenseEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btLicense As System.Windows.Forms.Button
    Friend WithEvents lblCountTitle As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btPurchaseOnline As System.Windows.Forms.Button
    Friend WithEvents btCompanyLicenses As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenseEditor))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.btLicense = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.lblCountTitle = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btPurchaseOnline = New System.Windows.Forms.Button()
        Me.btCompanyLicenses = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = ""
        Me.lblTitle.AccessibleName = ""
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle, "")
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(7, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle, False)
        Me.lblTitle.Size = New System.Drawing.Size(506, 49)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Please enter your user name and license number"
        '
        'lblName
        '
        Me.lblName.AccessibleDescription = ""
        Me.lblName.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblName, "")
        Me.HelpProvider1.SetHelpString(Me.lblName, "")
        Me.lblName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblName.Location = New System.Drawing.Point(8, 60)
        Me.lblName.Name = "lblName"
        Me.HelpProvider1.SetShowHelp(Me.lblName, False)
        Me.lblName.Size = New System.Drawing.Size(176, 19)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name"
        '
        'lblLicense
        '
        Me.lblLicense.AccessibleDescription = ""
        Me.lblLicense.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblLicense, "")
        Me.HelpProvider1.SetHelpString(Me.lblLicense, "")
        Me.lblLicense.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblLicense.Location = New System.Drawing.Point(8, 87)
        Me.lblLicense.Name = "lblLicense"
        Me.HelpProvider1.SetShowHelp(Me.lblLicense, False)
        Me.lblLicense.Size = New System.Drawing.Size(176, 19)
        Me.lblLicense.TabIndex = 2
        Me.lblLicense.Text = "License Number"
        '
        'txtName
        '
        Me.txtName.AccessibleDescription = ""
        Me.txtName.AccessibleName = ""
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtName, "")
        Me.HelpProvider1.SetHelpString(Me.txtName, "")
        Me.txtName.Location = New System.Drawing.Point(194, 60)
        Me.txtName.Name = "txtName"
        Me.HelpProvider1.SetShowHelp(Me.txtName, False)
        Me.txtName.Size = New System.Drawing.Size(320, 20)
        Me.txtName.TabIndex = 3
        '
        'txtLicense
        '
        Me.txtLicense.AccessibleDescription = ""
        Me.txtLicense.AccessibleName = ""
        Me.txtLicense.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtLicense, "")
        Me.HelpProvider1.SetHelpString(Me.txtLicense, "")
        Me.txtLicense.Location = New System.Drawing.Point(194, 87)
        Me.txtLicense.Name = "txtLicense"
        Me.HelpProvider1.SetShowHelp(Me.txtLicense, False)
        Me.txtLicense.Size = New System.Drawing.Size(320, 20)
        Me.txtLicense.TabIndex = 4
        '
        'btLicense
        '
        Me.btLicense.AccessibleDescription = ""
        Me.btLicense.AccessibleName = ""
        Me.btLicense.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btLicense, "")
        Me.HelpProvider1.SetHelpString(Me.btLicense, "")
        Me.btLicense.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btLicense.Location = New System.Drawing.Point(317, 167)
        Me.btLicense.Name = "btLicense"
        Me.HelpProvider1.SetShowHelp(Me.btLicense, False)
        Me.btLicense.Size = New System.Drawing.Size(197, 60)
        Me.btLicense.TabIndex = 5
        Me.btLicense.Text = "Check License Number"
        '
        'btCancel
        '
        Me.btCancel.AccessibleDescription = ""
        Me.btCancel.AccessibleName = ""
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(114, 167)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(197, 60)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "Use Trial Version"
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(7, 167)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(100, 60)
        Me.btHelp.TabIndex = 7
        Me.btHelp.Text = "Help"
        '
        'lblCountTitle
        '
        Me.lblCountTitle.AccessibleDescription = ""
        Me.lblCountTitle.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblCountTitle, "")
        Me.HelpProvider1.SetHelpString(Me.lblCountTitle, "")
        Me.lblCountTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCountTitle.Location = New System.Drawing.Point(8, 119)
        Me.lblCountTitle.Name = "lblCountTitle"
        Me.HelpProvider1.SetShowHelp(Me.lblCountTitle, False)
        Me.lblCountTitle.Size = New System.Drawing.Size(176, 19)
        Me.lblCountTitle.TabIndex = 8
        Me.lblCountTitle.Text = "Number of licenses"
        '
        'lblCount
        '
        Me.lblCount.AccessibleDescription = ""
        Me.lblCount.AccessibleName = ""
        Me.lblCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblCount, "")
        Me.HelpProvider1.SetHelpString(Me.lblCount, "")
        Me.lblCount.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCount.Location = New System.Drawing.Point(194, 119)
        Me.lblCount.Name = "lblCount"
        Me.HelpProvider1.SetShowHelp(Me.lblCount, False)
        Me.lblCount.Size = New System.Drawing.Size(320, 19)
        Me.lblCount.TabIndex = 9
        Me.lblCount.Text = "0"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'btPurchaseOnline
        '
        Me.btPurchaseOnline.AccessibleDescription = ""
        Me.btPurchaseOnline.AccessibleName = ""
        Me.btPurchaseOnline.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPurchaseOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btPurchaseOnline, "")
        Me.HelpProvider1.SetHelpString(Me.btPurchaseOnline, "")
        Me.btPurchaseOnline.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btPurchaseOnline.Location = New System.Drawing.Point(264, 233)
        Me.btPurchaseOnline.Name = "btPurchaseOnline"
        Me.HelpProvider1.SetShowHelp(Me.btPurchaseOnline, False)
        Me.btPurchaseOnline.Size = New System.Drawing.Size(250, 35)
        Me.btPurchaseOnline.TabIndex = 10
        Me.btPurchaseOnline.Text = "Purchase Online"
        '
        'btCompanyLicenses
        '
        Me.btCompanyLicenses.AccessibleDescription = ""
        Me.btCompanyLicenses.AccessibleName = ""
        Me.btCompanyLicenses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCompanyLicenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btCompanyLicenses, "")
        Me.HelpProvider1.SetHelpString(Me.btCompanyLicenses, "")
        Me.btCompanyLicenses.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCompanyLicenses.Location = New System.Drawing.Point(7, 233)
        Me.btCompanyLicenses.Name = "btCompanyLicenses"
        Me.HelpProvider1.SetShowHelp(Me.btCompanyLicenses, False)
        Me.btCompanyLicenses.Size = New System.Drawing.Size(250, 35)
        Me.btCompanyLicenses.TabIndex = 11
        Me.btCompanyLicenses.Text = "Company Licenses"
        '
        'frmLicenseEditor
        '
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.ClientSize = New System.Drawing.Size(519, 273)
        Me.Controls.Add(Me.btCompanyLicenses)
        Me.Controls.Add(Me.btPurchaseOnline)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblCountTitle)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btLicense)
        Me.Controls.Add(Me.txtLicense)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblTitle)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_License_Editor_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicenseEditor"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multi-Language License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
