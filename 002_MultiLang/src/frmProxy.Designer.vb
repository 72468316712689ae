<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxy))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.cbUseMicrosoftTranslator = New System.Windows.Forms.CheckBox()
        Me.cbUseProxyAddress = New System.Windows.Forms.CheckBox()
        Me.lblProxyExample = New System.Windows.Forms.Label()
        Me.lblProxyAddress = New System.Windows.Forms.Label()
        Me.txtProxyAddress = New System.Windows.Forms.TextBox()
        Me.btRetry = New System.Windows.Forms.Button()
        Me.btIgnore = New System.Windows.Forms.Button()
        Me.lblException = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Info
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(9, 9)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(562, 33)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Error accessing the Microsoft Translator"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExplanation
        '
        Me.lblExplanation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExplanation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExplanation.Location = New System.Drawing.Point(9, 130)
        Me.lblExplanation.Margin = New System.Windows.Forms.Padding(3)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(562, 19)
        Me.lblExplanation.TabIndex = 4
        Me.lblExplanation.Text = "You may need to specify a proxy address and port number"
        '
        'cbUseMicrosoftTranslator
        '
        Me.cbUseMicrosoftTranslator.AccessibleDescription = ""
        Me.cbUseMicrosoftTranslator.AccessibleName = ""
        Me.cbUseMicrosoftTranslator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbUseMicrosoftTranslator.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbUseMicrosoftTranslator.Location = New System.Drawing.Point(9, 153)
        Me.cbUseMicrosoftTranslator.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cbUseMicrosoftTranslator.Name = "cbUseMicrosoftTranslator"
        Me.cbUseMicrosoftTranslator.Size = New System.Drawing.Size(562, 22)
        Me.cbUseMicrosoftTranslator.TabIndex = 13
        Me.cbUseMicrosoftTranslator.Text = "Use Microsoft Translator"
        '
        'cbUseProxyAddress
        '
        Me.cbUseProxyAddress.AccessibleDescription = ""
        Me.cbUseProxyAddress.AccessibleName = ""
        Me.cbUseProxyAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbUseProxyAddress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbUseProxyAddress.Location = New System.Drawing.Point(9, 177)
        Me.cbUseProxyAddress.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cbUseProxyAddress.Name = "cbUseProxyAddress"
        Me.cbUseProxyAddress.Size = New System.Drawing.Size(562, 22)
        Me.cbUseProxyAddress.TabIndex = 12
        Me.cbUseProxyAddress.Text = "Use proxy address"
        '
        'lblProxyExample
        '
        Me.lblProxyExample.AccessibleDescription = ""
        Me.lblProxyExample.AccessibleName = ""
        Me.lblProxyExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProxyExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProxyExample.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProxyExample.Location = New System.Drawing.Point(58, 242)
        Me.lblProxyExample.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.lblProxyExample.Name = "lblProxyExample"
        Me.lblProxyExample.Size = New System.Drawing.Size(513, 17)
        Me.lblProxyExample.TabIndex = 11
        Me.lblProxyExample.Text = "Example: http://192.168.100.232:8080"
        '
        'lblProxyAddress
        '
        Me.lblProxyAddress.AccessibleDescription = ""
        Me.lblProxyAddress.AccessibleName = ""
        Me.lblProxyAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProxyAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProxyAddress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProxyAddress.Location = New System.Drawing.Point(55, 201)
        Me.lblProxyAddress.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.lblProxyAddress.Name = "lblProxyAddress"
        Me.lblProxyAddress.Size = New System.Drawing.Size(516, 17)
        Me.lblProxyAddress.TabIndex = 10
        Me.lblProxyAddress.Text = "Proxy Address (including port)"
        '
        'txtProxyAddress
        '
        Me.txtProxyAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProxyAddress.Location = New System.Drawing.Point(58, 220)
        Me.txtProxyAddress.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtProxyAddress.Name = "txtProxyAddress"
        Me.txtProxyAddress.Size = New System.Drawing.Size(513, 20)
        Me.txtProxyAddress.TabIndex = 9
        '
        'btRetry
        '
        Me.btRetry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btRetry.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.btRetry.Location = New System.Drawing.Point(431, 308)
        Me.btRetry.Name = "btRetry"
        Me.btRetry.Size = New System.Drawing.Size(137, 28)
        Me.btRetry.TabIndex = 14
        Me.btRetry.Text = "Retry"
        Me.btRetry.UseVisualStyleBackColor = True
        '
        'btIgnore
        '
        Me.btIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btIgnore.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btIgnore.Location = New System.Drawing.Point(288, 308)
        Me.btIgnore.Name = "btIgnore"
        Me.btIgnore.Size = New System.Drawing.Size(137, 28)
        Me.btIgnore.TabIndex = 15
        Me.btIgnore.Text = "Ignore"
        Me.btIgnore.UseVisualStyleBackColor = True
        '
        'lblException
        '
        Me.lblException.BackColor = System.Drawing.SystemColors.Window
        Me.lblException.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblException.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblException.Location = New System.Drawing.Point(9, 48)
        Me.lblException.Margin = New System.Windows.Forms.Padding(3)
        Me.lblException.Name = "lblException"
        Me.lblException.Size = New System.Drawing.Size(562, 21)
        Me.lblException.TabIndex = 17
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Window
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDescription.Location = New System.Drawing.Point(9, 75)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(562, 49)
        Me.lblDescription.TabIndex = 16
        '
        'frmProxy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 348)
        Me.Controls.Add(Me.lblException)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.btIgnore)
        Me.Controls.Add(Me.btRetry)
        Me.Controls.Add(Me.cbUseMicrosoftTranslator)
        Me.Controls.Add(Me.cbUseProxyAddress)
        Me.Controls.Add(Me.lblProxyExample)
        Me.Controls.Add(Me.lblProxyAddress)
        Me.Controls.Add(Me.txtProxyAddress)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProxy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proxy address"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents cbUseMicrosoftTranslator As System.Windows.Forms.CheckBox
    Friend WithEvents cbUseProxyAddress As System.Windows.Forms.CheckBox
    Friend WithEvents lblProxyExample As System.Windows.Forms.Label
    Friend WithEvents lblProxyAddress As System.Windows.Forms.Label
    Friend WithEvents txtProxyAddress As System.Windows.Forms.TextBox
    Friend WithEvents btRetry As System.Windows.Forms.Button
    Friend WithEvents btIgnore As System.Windows.Forms.Button
    Friend WithEvents lblException As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
End Class
