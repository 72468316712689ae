<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProjectProperties
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents ctlProperties As MultiLang.ctlProjectProperties
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.ctlProperties = New MultiLang.ctlProjectProperties()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProject
        '
        Me.lblProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblProject.Location = New System.Drawing.Point(8, 8)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(474, 24)
        Me.lblProject.TabIndex = 0
        '
        'ctlProperties
        '
        Me.ctlProperties.Location = New System.Drawing.Point(8, 36)
        Me.ctlProperties.Name = "ctlProperties"
        Me.ctlProperties.Size = New System.Drawing.Size(474, 463)
        Me.ctlProperties.TabIndex = 1
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(256, 507)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(110, 28)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(372, 507)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(110, 28)
        Me.btCancel.TabIndex = 3
        Me.btCancel.Text = "Cancel"
        '
        'frmProjectProperties
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(490, 543)
        Me.Controls.Add(Me.lblProject)
        Me.Controls.Add(Me.ctlProperties)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjectProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Properties"
        Me.ResumeLayout(False)

    End Sub
End Class
