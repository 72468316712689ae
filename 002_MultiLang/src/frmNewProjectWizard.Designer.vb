<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewProjectWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewProjectWizard))
        Me.Wiz = New WizardBase.WizardControl
        Me.wsSelectOriginalLanguage = New WizardBase.WizardStep
        Me.LangList = New MultiLang.ctlLanguageList2
        Me.wsSelectSourceCodeSupport = New WizardBase.WizardStep
        Me.tcCodeExamples = New System.Windows.Forms.TabControl
        Me.tpCSharp = New System.Windows.Forms.TabPage
        Me.optUseMlString_CS = New System.Windows.Forms.RadioButton
        Me.optUseNamedResources_CS = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tpVB = New System.Windows.Forms.TabPage
        Me.optUseMlString_VB = New System.Windows.Forms.RadioButton
        Me.optUseNamedResources_VB = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.wsCppCli = New WizardBase.WizardStep
        Me.gbCppCli = New System.Windows.Forms.GroupBox
        Me.rbAsManaged = New System.Windows.Forms.RadioButton
        Me.rbAsUnmanaged = New System.Windows.Forms.RadioButton
        Me.wsHtmlLocalization = New WizardBase.WizardStep
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbHtmlTextUseGlobalResources = New System.Windows.Forms.RadioButton
        Me.rbHtmlTextUseAspLiteral = New System.Windows.Forms.RadioButton
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.wsSelectOriginalLanguage.ContentPanel.SuspendLayout()
        Me.wsSelectOriginalLanguage.SuspendLayout()
        Me.wsSelectSourceCodeSupport.ContentPanel.SuspendLayout()
        Me.wsSelectSourceCodeSupport.SuspendLayout()
        Me.tcCodeExamples.SuspendLayout()
        Me.tpCSharp.SuspendLayout()
        Me.tpVB.SuspendLayout()
        Me.wsCppCli.ContentPanel.SuspendLayout()
        Me.wsCppCli.SuspendLayout()
        Me.gbCppCli.SuspendLayout()
        Me.wsHtmlLocalization.ContentPanel.SuspendLayout()
        Me.wsHtmlLocalization.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Wiz
        '
        Me.Wiz.BackEnabled = False
        Me.Wiz.ButtonHeight = 24
        Me.Wiz.ButtonSpacing = 8
        Me.Wiz.ButtonWidth = 75
        Me.Wiz.CancelEnabled = True
        Me.Wiz.CancelVisible = True
        Me.Wiz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wiz.HelpEnabled = True
        Me.Wiz.HelpVisible = True
        Me.Wiz.Location = New System.Drawing.Point(0, 0)
        Me.Wiz.Name = "Wiz"
        Me.Wiz.NextFinishEnabled = True
        Me.Wiz.Size = New System.Drawing.Size(647, 435)
        Me.Wiz.WizardSteps.AddRange(New WizardBase.WizardStep() {Me.wsSelectOriginalLanguage, Me.wsSelectSourceCodeSupport, Me.wsCppCli, Me.wsHtmlLocalization})
        '
        'wsSelectOriginalLanguage
        '
        Me.wsSelectOriginalLanguage.BackColor = System.Drawing.Color.White
        Me.wsSelectOriginalLanguage.BindingImage = Nothing
        Me.wsSelectOriginalLanguage.ContentPanel.Controls.Add(Me.LangList)
        Me.wsSelectOriginalLanguage.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wsSelectOriginalLanguage.ContentPanel.Location = New System.Drawing.Point(164, 80)
        Me.wsSelectOriginalLanguage.ContentPanel.Name = "ContentPanel"
        Me.wsSelectOriginalLanguage.ContentPanel.Size = New System.Drawing.Size(483, 315)
        Me.wsSelectOriginalLanguage.ContentPanel.TabIndex = 3
        Me.wsSelectOriginalLanguage.Icon = My.Resources.Resources.MultiLang1
        Me.wsSelectOriginalLanguage.LeftPair.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.wsSelectOriginalLanguage.LeftPair.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.wsSelectOriginalLanguage.LeftPair.Gradient = 90
        Me.wsSelectOriginalLanguage.LeftPanelVisible = True
        Me.wsSelectOriginalLanguage.Name = "wsSelectOriginalLanguage"
        Me.wsSelectOriginalLanguage.Size = New System.Drawing.Size(647, 395)
        Me.wsSelectOriginalLanguage.Subtitle = "What is the original language of the project?"
        Me.wsSelectOriginalLanguage.Title = "Multi-Language Support"
        '
        'LangList
        '
        Me.LangList.AccessibleDescription = ""
        Me.LangList.AccessibleName = ""
        Me.LangList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LangList.BackColor = System.Drawing.Color.Transparent
        Me.LangList.Location = New System.Drawing.Point(10, 10)
        Me.LangList.Name = "LangList"
        Me.LangList.SelectedIetfTag = "en"
        Me.LangList.Size = New System.Drawing.Size(464, 295)
        Me.LangList.TabIndex = 8
        '
        'wsSelectSourceCodeSupport
        '
        Me.wsSelectSourceCodeSupport.BackColor = System.Drawing.Color.White
        Me.wsSelectSourceCodeSupport.BindingImage = Nothing
        Me.wsSelectSourceCodeSupport.ContentPanel.Controls.Add(Me.tcCodeExamples)
        Me.wsSelectSourceCodeSupport.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wsSelectSourceCodeSupport.ContentPanel.Location = New System.Drawing.Point(164, 80)
        Me.wsSelectSourceCodeSupport.ContentPanel.Name = "ContentPanel"
        Me.wsSelectSourceCodeSupport.ContentPanel.Size = New System.Drawing.Size(483, 315)
        Me.wsSelectSourceCodeSupport.ContentPanel.TabIndex = 3
        Me.wsSelectSourceCodeSupport.Icon = My.Resources.Resources.MultiLang1
        Me.wsSelectSourceCodeSupport.LeftPair.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.wsSelectSourceCodeSupport.LeftPair.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.wsSelectSourceCodeSupport.LeftPair.Gradient = 90
        Me.wsSelectSourceCodeSupport.LeftPanelVisible = True
        Me.wsSelectSourceCodeSupport.Name = "wsSelectSourceCodeSupport"
        Me.wsSelectSourceCodeSupport.Size = New System.Drawing.Size(647, 395)
        Me.wsSelectSourceCodeSupport.Subtitle = "How do you want to translate strings in the source code?"
        Me.wsSelectSourceCodeSupport.Title = "Multi-Language Support"
        '
        'tcCodeExamples
        '
        Me.tcCodeExamples.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcCodeExamples.Controls.Add(Me.tpCSharp)
        Me.tcCodeExamples.Controls.Add(Me.tpVB)
        Me.tcCodeExamples.Location = New System.Drawing.Point(10, 10)
        Me.tcCodeExamples.Name = "tcCodeExamples"
        Me.tcCodeExamples.SelectedIndex = 0
        Me.tcCodeExamples.Size = New System.Drawing.Size(464, 295)
        Me.tcCodeExamples.TabIndex = 6
        '
        'tpCSharp
        '
        Me.tpCSharp.Controls.Add(Me.optUseMlString_CS)
        Me.tpCSharp.Controls.Add(Me.optUseNamedResources_CS)
        Me.tpCSharp.Controls.Add(Me.Label6)
        Me.tpCSharp.Controls.Add(Me.Label4)
        Me.tpCSharp.Controls.Add(Me.Label2)
        Me.tpCSharp.Controls.Add(Me.Label1)
        Me.tpCSharp.Location = New System.Drawing.Point(4, 22)
        Me.tpCSharp.Name = "tpCSharp"
        Me.tpCSharp.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCSharp.Size = New System.Drawing.Size(456, 269)
        Me.tpCSharp.TabIndex = 0
        Me.tpCSharp.Text = "C#"
        Me.tpCSharp.UseVisualStyleBackColor = True
        '
        'optUseMlString_CS
        '
        Me.optUseMlString_CS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseMlString_CS.Location = New System.Drawing.Point(5, 147)
        Me.optUseMlString_CS.Name = "optUseMlString_CS"
        Me.optUseMlString_CS.Size = New System.Drawing.Size(369, 24)
        Me.optUseMlString_CS.TabIndex = 7
        Me.optUseMlString_CS.TabStop = True
        Me.optUseMlString_CS.Text = "Use ml_string()"
        Me.optUseMlString_CS.UseVisualStyleBackColor = True
        '
        'optUseNamedResources_CS
        '
        Me.optUseNamedResources_CS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseNamedResources_CS.Location = New System.Drawing.Point(5, 77)
        Me.optUseNamedResources_CS.Name = "optUseNamedResources_CS"
        Me.optUseNamedResources_CS.Size = New System.Drawing.Size(369, 24)
        Me.optUseNamedResources_CS.TabIndex = 6
        Me.optUseNamedResources_CS.TabStop = True
        Me.optUseNamedResources_CS.Text = "Use named resources"
        Me.optUseNamedResources_CS.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.SystemColors.Info
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 174)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(443, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "MessageBox.Show ( ml.ml_string(52, ""Save changes?"") ) ;"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.SystemColors.Info
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(443, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "MessageBox.Show ( SimpleEditor.Properties.Resources.Save_Changes ) ;"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.SystemColors.Info
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(443, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "MessageBox.Show ( ""Save Changes?"" ) ;"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(387, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Original text"
        '
        'tpVB
        '
        Me.tpVB.Controls.Add(Me.optUseMlString_VB)
        Me.tpVB.Controls.Add(Me.optUseNamedResources_VB)
        Me.tpVB.Controls.Add(Me.Label7)
        Me.tpVB.Controls.Add(Me.Label9)
        Me.tpVB.Controls.Add(Me.Label11)
        Me.tpVB.Controls.Add(Me.Label12)
        Me.tpVB.Location = New System.Drawing.Point(4, 22)
        Me.tpVB.Name = "tpVB"
        Me.tpVB.Padding = New System.Windows.Forms.Padding(3)
        Me.tpVB.Size = New System.Drawing.Size(456, 269)
        Me.tpVB.TabIndex = 1
        Me.tpVB.Text = "VB.NET"
        Me.tpVB.UseVisualStyleBackColor = True
        '
        'optUseMlString_VB
        '
        Me.optUseMlString_VB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseMlString_VB.Location = New System.Drawing.Point(5, 147)
        Me.optUseMlString_VB.Name = "optUseMlString_VB"
        Me.optUseMlString_VB.Size = New System.Drawing.Size(369, 24)
        Me.optUseMlString_VB.TabIndex = 13
        Me.optUseMlString_VB.TabStop = True
        Me.optUseMlString_VB.Text = "Use ml_string()"
        Me.optUseMlString_VB.UseVisualStyleBackColor = True
        '
        'optUseNamedResources_VB
        '
        Me.optUseNamedResources_VB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseNamedResources_VB.Location = New System.Drawing.Point(5, 77)
        Me.optUseNamedResources_VB.Name = "optUseNamedResources_VB"
        Me.optUseNamedResources_VB.Size = New System.Drawing.Size(369, 24)
        Me.optUseNamedResources_VB.TabIndex = 12
        Me.optUseNamedResources_VB.TabStop = True
        Me.optUseNamedResources_VB.Text = "Use named resources"
        Me.optUseNamedResources_VB.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.SystemColors.Info
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(443, 23)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "MessageBox.Show ( ml_string(75,""Save Changes?"") )"
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.SystemColors.Info
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(443, 23)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "MessageBox.Show ( My.Resources.Save_Changes )"
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.SystemColors.Info
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(443, 23)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "MessageBox.Show ( ""Save Changes?"" )"
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(5, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(387, 16)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Original text"
        '
        'wsCppCli
        '
        Me.wsCppCli.BackColor = System.Drawing.Color.White
        Me.wsCppCli.BindingImage = Nothing
        Me.wsCppCli.ContentPanel.Controls.Add(Me.gbCppCli)
        Me.wsCppCli.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wsCppCli.ContentPanel.Location = New System.Drawing.Point(164, 80)
        Me.wsCppCli.ContentPanel.Name = "ContentPanel"
        Me.wsCppCli.ContentPanel.Size = New System.Drawing.Size(483, 315)
        Me.wsCppCli.ContentPanel.TabIndex = 3
        Me.wsCppCli.Icon = My.Resources.Resources.MultiLang1
        Me.wsCppCli.LeftPair.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.wsCppCli.LeftPair.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.wsCppCli.LeftPair.Gradient = 90
        Me.wsCppCli.LeftPanelVisible = True
        Me.wsCppCli.Name = "wsCppCli"
        Me.wsCppCli.Size = New System.Drawing.Size(647, 395)
        Me.wsCppCli.Subtitle = "How do you want to handle a C++/CLI project?"
        Me.wsCppCli.Title = "Multi-Language Support"
        '
        'gbCppCli
        '
        Me.gbCppCli.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCppCli.Controls.Add(Me.rbAsManaged)
        Me.gbCppCli.Controls.Add(Me.rbAsUnmanaged)
        Me.gbCppCli.Location = New System.Drawing.Point(10, 10)
        Me.gbCppCli.Name = "gbCppCli"
        Me.gbCppCli.Size = New System.Drawing.Size(464, 295)
        Me.gbCppCli.TabIndex = 4
        Me.gbCppCli.TabStop = False
        Me.gbCppCli.Text = "C++/CLI"
        '
        'rbAsManaged
        '
        Me.rbAsManaged.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbAsManaged.Location = New System.Drawing.Point(12, 49)
        Me.rbAsManaged.Name = "rbAsManaged"
        Me.rbAsManaged.Size = New System.Drawing.Size(330, 24)
        Me.rbAsManaged.TabIndex = 5
        Me.rbAsManaged.TabStop = True
        Me.rbAsManaged.Text = "Handle as managed (.NET) code"
        Me.rbAsManaged.UseVisualStyleBackColor = True
        '
        'rbAsUnmanaged
        '
        Me.rbAsUnmanaged.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbAsUnmanaged.Location = New System.Drawing.Point(12, 19)
        Me.rbAsUnmanaged.Name = "rbAsUnmanaged"
        Me.rbAsUnmanaged.Size = New System.Drawing.Size(330, 24)
        Me.rbAsUnmanaged.TabIndex = 4
        Me.rbAsUnmanaged.TabStop = True
        Me.rbAsUnmanaged.Text = "Handle as unmanaged (native) code"
        Me.rbAsUnmanaged.UseVisualStyleBackColor = True
        '
        'wsHtmlLocalization
        '
        Me.wsHtmlLocalization.BackColor = System.Drawing.Color.White
        Me.wsHtmlLocalization.BindingImage = Nothing
        Me.wsHtmlLocalization.ContentPanel.Controls.Add(Me.GroupBox1)
        Me.wsHtmlLocalization.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wsHtmlLocalization.ContentPanel.Location = New System.Drawing.Point(164, 80)
        Me.wsHtmlLocalization.ContentPanel.Name = "ContentPanel"
        Me.wsHtmlLocalization.ContentPanel.Size = New System.Drawing.Size(483, 315)
        Me.wsHtmlLocalization.ContentPanel.TabIndex = 3
        Me.wsHtmlLocalization.Icon = Nothing
        Me.wsHtmlLocalization.LeftPair.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.wsHtmlLocalization.LeftPair.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.wsHtmlLocalization.LeftPair.Gradient = 90
        Me.wsHtmlLocalization.LeftPanelVisible = True
        Me.wsHtmlLocalization.Name = "wsHtmlLocalization"
        Me.wsHtmlLocalization.Size = New System.Drawing.Size(647, 395)
        Me.wsHtmlLocalization.Subtitle = "Hoe do you want to translate plain HTML text"
        Me.wsHtmlLocalization.Title = "Multi-Language Support"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.rbHtmlTextUseGlobalResources)
        Me.GroupBox1.Controls.Add(Me.rbHtmlTextUseAspLiteral)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 295)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "HTML text translation"
        '
        'rbHtmlTextUseGlobalResources
        '
        Me.rbHtmlTextUseGlobalResources.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbHtmlTextUseGlobalResources.Location = New System.Drawing.Point(12, 49)
        Me.rbHtmlTextUseGlobalResources.Name = "rbHtmlTextUseGlobalResources"
        Me.rbHtmlTextUseGlobalResources.Size = New System.Drawing.Size(330, 24)
        Me.rbHtmlTextUseGlobalResources.TabIndex = 5
        Me.rbHtmlTextUseGlobalResources.TabStop = True
        Me.rbHtmlTextUseGlobalResources.Text = "Use <%= %> with global resource string"
        Me.rbHtmlTextUseGlobalResources.UseVisualStyleBackColor = True
        '
        'rbHtmlTextUseAspLiteral
        '
        Me.rbHtmlTextUseAspLiteral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbHtmlTextUseAspLiteral.Location = New System.Drawing.Point(12, 19)
        Me.rbHtmlTextUseAspLiteral.Name = "rbHtmlTextUseAspLiteral"
        Me.rbHtmlTextUseAspLiteral.Size = New System.Drawing.Size(330, 24)
        Me.rbHtmlTextUseAspLiteral.TabIndex = 4
        Me.rbHtmlTextUseAspLiteral.TabStop = True
        Me.rbHtmlTextUseAspLiteral.Text = "Use ASP Literal control with local resource string"
        Me.rbHtmlTextUseAspLiteral.UseVisualStyleBackColor = True
        '
        'frmNewProjectWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 435)
        Me.Controls.Add(Me.Wiz)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_New_Project_Wizard.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNewProjectWizard"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multi-Language - New project"
        Me.wsSelectOriginalLanguage.ContentPanel.ResumeLayout(False)
        Me.wsSelectOriginalLanguage.ResumeLayout(False)
        Me.wsSelectSourceCodeSupport.ContentPanel.ResumeLayout(False)
        Me.wsSelectSourceCodeSupport.ResumeLayout(False)
        Me.tcCodeExamples.ResumeLayout(False)
        Me.tpCSharp.ResumeLayout(False)
        Me.tpVB.ResumeLayout(False)
        Me.wsCppCli.ContentPanel.ResumeLayout(False)
        Me.wsCppCli.ResumeLayout(False)
        Me.gbCppCli.ResumeLayout(False)
        Me.wsHtmlLocalization.ContentPanel.ResumeLayout(False)
        Me.wsHtmlLocalization.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Wiz As WizardBase.WizardControl
    Friend WithEvents wsSelectOriginalLanguage As WizardBase.WizardStep
    Friend WithEvents wsSelectSourceCodeSupport As WizardBase.WizardStep
    Friend WithEvents LangList As MultiLang.ctlLanguageList2
    Friend WithEvents tcCodeExamples As System.Windows.Forms.TabControl
    Friend WithEvents tpCSharp As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpVB As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents optUseMlString_CS As System.Windows.Forms.RadioButton
    Friend WithEvents optUseNamedResources_CS As System.Windows.Forms.RadioButton
    Friend WithEvents optUseMlString_VB As System.Windows.Forms.RadioButton
    Friend WithEvents optUseNamedResources_VB As System.Windows.Forms.RadioButton
    Friend WithEvents wsCppCli As WizardBase.WizardStep
    Friend WithEvents gbCppCli As System.Windows.Forms.GroupBox
    Friend WithEvents rbAsManaged As System.Windows.Forms.RadioButton
    Friend WithEvents rbAsUnmanaged As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents wsHtmlLocalization As WizardBase.WizardStep
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbHtmlTextUseGlobalResources As System.Windows.Forms.RadioButton
    Friend WithEvents rbHtmlTextUseAspLiteral As System.Windows.Forms.RadioButton
End Class
