<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMakeWordIndex
  Inherits System.Windows.Forms.Form

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMakeWordIndex))
    Me.lblTitle = New System.Windows.Forms.Label
    Me.pbWordIndex = New MultiLang.SmoothProgress
    Me.SuspendLayout()
    '
    'lblTitle
    '
    Me.lblTitle.AutoSize = True
    Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
    Me.lblTitle.Location = New System.Drawing.Point(9, 9)
    Me.lblTitle.Name = "lblTitle"
    Me.lblTitle.Size = New System.Drawing.Size(345, 24)
    Me.lblTitle.TabIndex = 0
    Me.lblTitle.Text = "Creating Word Index in Global Database"
    '
    'pbWordIndex
    '
    Me.pbWordIndex.AccessibleDescription = ""
    Me.pbWordIndex.AccessibleName = ""
    Me.pbWordIndex.Location = New System.Drawing.Point(13, 36)
    Me.pbWordIndex.Maximum = 100
    Me.pbWordIndex.Minimum = 0
    Me.pbWordIndex.Name = "pbWordIndex"
    Me.pbWordIndex.ProgressBarColor = System.Drawing.SystemColors.Highlight
    Me.pbWordIndex.Size = New System.Drawing.Size(550, 24)
    Me.pbWordIndex.TabIndex = 1
    Me.pbWordIndex.Value = 0
    '
    'frmMakeWordIndex
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(575, 78)
    Me.Controls.Add(Me.pbWordIndex)
    Me.Controls.Add(Me.lblTitle)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmMakeWordIndex"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Multi-Language"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblTitle As System.Windows.Forms.Label
  Friend WithEvents pbWordIndex As MultiLang.SmoothProgress
End Class
