<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddLanguage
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents LangList As MultiLang.ctlLanguageList2
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents cbGlobalDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents cbMicrosoftTranslator As System.Windows.Forms.CheckBox
    Friend WithEvents cbGoogleTranslator As System.Windows.Forms.CheckBox
    Friend WithEvents lblNewLanguage As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddLanguage))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.LangList = New MultiLang.ctlLanguageList2()
        Me.btOk = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.lblNewLanguage = New System.Windows.Forms.Label()
        Me.cbGlobalDatabase = New System.Windows.Forms.CheckBox()
        Me.cbMicrosoftTranslator = New System.Windows.Forms.CheckBox()
        Me.cbGoogleTranslator = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(283, 368)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(106, 27)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Cancel"
        '
        'LangList
        '
        Me.LangList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LangList.BackColor = System.Drawing.Color.Transparent
        Me.HelpProvider1.SetHelpKeyword(Me.LangList, "")
        Me.HelpProvider1.SetHelpString(Me.LangList, "")
        Me.LangList.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LangList.Location = New System.Drawing.Point(7, 38)
        Me.LangList.Name = "LangList"
        Me.LangList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LangList.SelectedIetfTag = "en"
        Me.HelpProvider1.SetShowHelp(Me.LangList, False)
        Me.LangList.Size = New System.Drawing.Size(497, 255)
        Me.LangList.TabIndex = 0
        '
        'btOk
        '
        Me.btOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btOk, "")
        Me.HelpProvider1.SetHelpString(Me.btOk, "")
        Me.btOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btOk.Location = New System.Drawing.Point(399, 368)
        Me.btOk.Name = "btOk"
        Me.HelpProvider1.SetShowHelp(Me.btOk, False)
        Me.btOk.Size = New System.Drawing.Size(106, 28)
        Me.btOk.TabIndex = 9
        Me.btOk.Text = "OK"
        '
        'btHelp
        '
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(8, 368)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(106, 28)
        Me.btHelp.TabIndex = 8
        Me.btHelp.Text = "Help"
        '
        'lblNewLanguage
        '
        Me.lblNewLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblNewLanguage, "")
        Me.HelpProvider1.SetHelpString(Me.lblNewLanguage, "")
        Me.lblNewLanguage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNewLanguage.Location = New System.Drawing.Point(7, 7)
        Me.lblNewLanguage.Name = "lblNewLanguage"
        Me.HelpProvider1.SetShowHelp(Me.lblNewLanguage, False)
        Me.lblNewLanguage.Size = New System.Drawing.Size(497, 28)
        Me.lblNewLanguage.TabIndex = 7
        Me.lblNewLanguage.Text = "Select the new language"
        '
        'cbGlobalDatabase
        '
        Me.cbGlobalDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGlobalDatabase.Location = New System.Drawing.Point(10, 299)
        Me.cbGlobalDatabase.Name = "cbGlobalDatabase"
        Me.cbGlobalDatabase.Size = New System.Drawing.Size(494, 17)
        Me.cbGlobalDatabase.TabIndex = 12
        Me.cbGlobalDatabase.Text = "Get translations from global database"
        Me.cbGlobalDatabase.UseVisualStyleBackColor = True
        '
        'cbMicrosoftTranslator
        '
        Me.cbMicrosoftTranslator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMicrosoftTranslator.Location = New System.Drawing.Point(10, 322)
        Me.cbMicrosoftTranslator.Name = "cbMicrosoftTranslator"
        Me.cbMicrosoftTranslator.Size = New System.Drawing.Size(494, 17)
        Me.cbMicrosoftTranslator.TabIndex = 13
        Me.cbMicrosoftTranslator.Text = "Get translations from Microsoft Translator"
        Me.cbMicrosoftTranslator.UseVisualStyleBackColor = True
        '
        'cbGoogleTranslator
        '
        Me.cbGoogleTranslator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGoogleTranslator.Location = New System.Drawing.Point(10, 345)
        Me.cbGoogleTranslator.Name = "cbGoogleTranslator"
        Me.cbGoogleTranslator.Size = New System.Drawing.Size(494, 17)
        Me.cbGoogleTranslator.TabIndex = 14
        Me.cbGoogleTranslator.Text = "Get translations from Google Translator"
        Me.cbGoogleTranslator.UseVisualStyleBackColor = True
        '
        'frmAddLanguage
        '
        Me.ClientSize = New System.Drawing.Size(509, 403)
        Me.Controls.Add(Me.cbGoogleTranslator)
        Me.Controls.Add(Me.cbMicrosoftTranslator)
        Me.Controls.Add(Me.cbGlobalDatabase)
        Me.Controls.Add(Me.LangList)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.lblNewLanguage)
        Me.Controls.Add(Me.btCancel)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Add_Language_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddLanguage"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Language"
        Me.ResumeLayout(False)

    End Sub

End Class
