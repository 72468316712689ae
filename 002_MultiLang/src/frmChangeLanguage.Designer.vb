Partial Class frmChangeLanguage
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeLanguage))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblChangeLangName = New System.Windows.Forms.Label()
        Me.LangList = New MultiLang.ctlLanguageList2()
        Me.btOk = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, "")
        Me.HelpProvider1.SetHelpString(Me.Label1, "")
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(476, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Change the language identification of"
        '
        'lblChangeLangName
        '
        Me.lblChangeLangName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChangeLangName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.lblChangeLangName, "")
        Me.HelpProvider1.SetHelpString(Me.lblChangeLangName, "")
        Me.lblChangeLangName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblChangeLangName.Location = New System.Drawing.Point(7, 42)
        Me.lblChangeLangName.Name = "lblChangeLangName"
        Me.HelpProvider1.SetShowHelp(Me.lblChangeLangName, False)
        Me.lblChangeLangName.Size = New System.Drawing.Size(476, 20)
        Me.lblChangeLangName.TabIndex = 1
        '
        'LangList
        '
        Me.LangList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.LangList, "")
        Me.HelpProvider1.SetHelpString(Me.LangList, "")
        Me.LangList.Location = New System.Drawing.Point(7, 69)
        Me.LangList.Name = "LangList"
        Me.HelpProvider1.SetShowHelp(Me.LangList, False)
        Me.LangList.Size = New System.Drawing.Size(476, 274)
        Me.LangList.TabIndex = 14
        '
        'btOk
        '
        Me.btOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpKeyword(Me.btOk, "")
        Me.HelpProvider1.SetHelpString(Me.btOk, "")
        Me.btOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btOk.Location = New System.Drawing.Point(377, 350)
        Me.btOk.Name = "btOk"
        Me.HelpProvider1.SetShowHelp(Me.btOk, False)
        Me.btOk.Size = New System.Drawing.Size(106, 28)
        Me.btOk.TabIndex = 13
        Me.btOk.Text = "OK"
        '
        'btHelp
        '
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(7, 350)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(106, 28)
        Me.btHelp.TabIndex = 12
        Me.btHelp.Text = "Help"
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(260, 350)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(107, 28)
        Me.btCancel.TabIndex = 15
        Me.btCancel.Text = "Cancel"
        '
        'frmChangeLanguage
        '
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(489, 384)
        Me.Controls.Add(Me.LangList)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.lblChangeLangName)
        Me.Controls.Add(Me.Label1)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Change_Language_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeLanguage"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Language"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblChangeLangName As System.Windows.Forms.Label

    Friend WithEvents LangList As ctlLanguageList2
    Friend WithEvents btOk As Button
    Friend WithEvents btHelp As Button
    Friend WithEvents btCancel As Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
