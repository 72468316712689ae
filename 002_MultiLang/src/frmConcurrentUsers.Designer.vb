<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConcurrentUsers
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
    Friend WithEvents lblUsers As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConcurrentUsers))
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblLicensedUser = New System.Windows.Forms.Label()
        Me.lblLicenseCount = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.dgvUsers = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIPAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSince = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSinceTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUsers
        '
        Me.lblUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblUsers, "")
        Me.HelpProvider1.SetHelpString(Me.lblUsers, "")
        Me.lblUsers.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUsers.Location = New System.Drawing.Point(7, 7)
        Me.lblUsers.Name = "lblUsers"
        Me.HelpProvider1.SetShowHelp(Me.lblUsers, False)
        Me.lblUsers.Size = New System.Drawing.Size(526, 35)
        Me.lblUsers.TabIndex = 0
        Me.lblUsers.Text = "The Multi-Language Add-In has been detected using the same license key at the fol" & _
            "lowing IP addresses."
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btClose, "")
        Me.HelpProvider1.SetHelpString(Me.btClose, "")
        Me.btClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btClose.Location = New System.Drawing.Point(453, 232)
        Me.btClose.Name = "btClose"
        Me.HelpProvider1.SetShowHelp(Me.btClose, False)
        Me.btClose.Size = New System.Drawing.Size(80, 25)
        Me.btClose.TabIndex = 2
        Me.btClose.Text = "Close"
        '
        'lblLicensedUser
        '
        Me.lblLicensedUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblLicensedUser, "")
        Me.HelpProvider1.SetHelpString(Me.lblLicensedUser, "")
        Me.lblLicensedUser.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblLicensedUser.Location = New System.Drawing.Point(7, 211)
        Me.lblLicensedUser.Name = "lblLicensedUser"
        Me.HelpProvider1.SetShowHelp(Me.lblLicensedUser, False)
        Me.lblLicensedUser.Size = New System.Drawing.Size(440, 21)
        Me.lblLicensedUser.TabIndex = 3
        '
        'lblLicenseCount
        '
        Me.lblLicenseCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblLicenseCount, "")
        Me.HelpProvider1.SetHelpString(Me.lblLicenseCount, "")
        Me.lblLicenseCount.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblLicenseCount.Location = New System.Drawing.Point(7, 236)
        Me.lblLicenseCount.Name = "lblLicenseCount"
        Me.HelpProvider1.SetShowHelp(Me.lblLicenseCount, False)
        Me.lblLicenseCount.Size = New System.Drawing.Size(440, 21)
        Me.lblLicenseCount.TabIndex = 4
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        Me.dgvUsers.AllowUserToDeleteRows = False
        Me.dgvUsers.AllowUserToResizeRows = False
        Me.dgvUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvUsers.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHost, Me.colIPAddress, Me.colSince, Me.colSinceTime})
        Me.dgvUsers.Location = New System.Drawing.Point(4, 44)
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.RowHeadersVisible = False
        Me.dgvUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUsers.Size = New System.Drawing.Size(528, 160)
        Me.dgvUsers.TabIndex = 6
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "HostName"
        Me.DataGridViewTextBoxColumn1.FillWeight = 40.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Computer Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "IpAddress"
        Me.DataGridViewTextBoxColumn2.FillWeight = 30.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "IP Address"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "LogOnDate"
        Me.DataGridViewTextBoxColumn3.FillWeight = 30.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "Running since date"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "LogOnTime"
        Me.DataGridViewTextBoxColumn4.FillWeight = 30.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Running since time"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'colHost
        '
        Me.colHost.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colHost.DataPropertyName = "HostName"
        Me.colHost.FillWeight = 40.0!
        Me.colHost.HeaderText = "Computer Name"
        Me.colHost.Name = "colHost"
        Me.colHost.ReadOnly = True
        '
        'colIPAddress
        '
        Me.colIPAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colIPAddress.DataPropertyName = "IpAddress"
        Me.colIPAddress.FillWeight = 30.0!
        Me.colIPAddress.HeaderText = "IP Address"
        Me.colIPAddress.Name = "colIPAddress"
        '
        'colSince
        '
        Me.colSince.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSince.DataPropertyName = "LogOnDate"
        Me.colSince.FillWeight = 30.0!
        Me.colSince.HeaderText = "Running since date"
        Me.colSince.Name = "colSince"
        Me.colSince.ReadOnly = True
        '
        'colSinceTime
        '
        Me.colSinceTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSinceTime.DataPropertyName = "LogOnTime"
        Me.colSinceTime.FillWeight = 30.0!
        Me.colSinceTime.HeaderText = "Running since time"
        Me.colSinceTime.Name = "colSinceTime"
        Me.colSinceTime.ReadOnly = True
        '
        'frmConcurrentUsers
        '
        Me.ClientSize = New System.Drawing.Size(539, 263)
        Me.Controls.Add(Me.dgvUsers)
        Me.Controls.Add(Me.lblLicenseCount)
        Me.Controls.Add(Me.lblLicensedUser)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.lblUsers)
        Me.HelpProvider1.SetHelpKeyword(Me, "")
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConcurrentUsers"
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Concurrent Users"
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblLicensedUser As System.Windows.Forms.Label
    Friend WithEvents lblLicenseCount As System.Windows.Forms.Label
    Friend WithEvents dgvUsers As System.Windows.Forms.DataGridView
    Friend WithEvents colHost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIPAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSince As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSinceTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
