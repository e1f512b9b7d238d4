<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LWS_WizardForm
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LWS_WizardForm))
        Me.WizardControl1 = New AeroWizard.WizardControl()
        Me.Wizard_Welcome = New AeroWizard.WizardPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox_LogoLws = New System.Windows.Forms.PictureBox()
        Me.PictureBox_LogoSelteren = New System.Windows.Forms.PictureBox()
        Me.Wizard_Import = New AeroWizard.WizardPage()
        Me.Button_ImportImage = New System.Windows.Forms.Button()
        Me.ButtonGetJpgPath = New System.Windows.Forms.Button()
        Me.TextBoxJpgPath = New System.Windows.Forms.TextBox()
        Me.PictureBox_importImage = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Wizard_ProjectSettings = New AeroWizard.WizardPage()
        Me.Wizard_End = New AeroWizard.WizardPage()
        Me.CheckBoxEnableDisable = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInstallSkin = New System.Windows.Forms.CheckBox()
        Me.CheckBoxRelocateDecks = New System.Windows.Forms.CheckBox()
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard_Welcome.SuspendLayout()
        CType(Me.PictureBox_LogoLws, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_LogoSelteren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard_Import.SuspendLayout()
        CType(Me.PictureBox_importImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard_End.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl1
        '
        Me.WizardControl1.BackColor = System.Drawing.Color.White
        Me.WizardControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizardControl1.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.Pages.Add(Me.Wizard_Welcome)
        Me.WizardControl1.Pages.Add(Me.Wizard_Import)
        Me.WizardControl1.Pages.Add(Me.Wizard_ProjectSettings)
        Me.WizardControl1.Pages.Add(Me.Wizard_End)
        Me.WizardControl1.Size = New System.Drawing.Size(784, 531)
        Me.WizardControl1.TabIndex = 0
        Me.WizardControl1.Text = "Project Wizard"
        Me.WizardControl1.Title = "Project Wizard"
        '
        'Wizard_Welcome
        '
        Me.Wizard_Welcome.Controls.Add(Me.Label2)
        Me.Wizard_Welcome.Controls.Add(Me.Label1)
        Me.Wizard_Welcome.Controls.Add(Me.PictureBox_LogoLws)
        Me.Wizard_Welcome.Controls.Add(Me.PictureBox_LogoSelteren)
        Me.Wizard_Welcome.Name = "Wizard_Welcome"
        Me.Wizard_Welcome.Size = New System.Drawing.Size(737, 377)
        Me.Wizard_Welcome.TabIndex = 0
        Me.Wizard_Welcome.Text = "Welcome"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(213, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(334, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "This wizard will help you to setup a Lightweight survey project"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label1.Location = New System.Drawing.Point(213, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Welcome to the project wizard"
        '
        'PictureBox_LogoLws
        '
        Me.PictureBox_LogoLws.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.PictureBox_LogoLws.BackgroundImage = CType(resources.GetObject("PictureBox_LogoLws.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox_LogoLws.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_LogoLws.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox_LogoLws.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_LogoLws.Name = "PictureBox_LogoLws"
        Me.PictureBox_LogoLws.Size = New System.Drawing.Size(197, 377)
        Me.PictureBox_LogoLws.TabIndex = 1
        Me.PictureBox_LogoLws.TabStop = False
        '
        'PictureBox_LogoSelteren
        '
        Me.PictureBox_LogoSelteren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_LogoSelteren.BackgroundImage = CType(Global.LightweightSurvey.My.Resources.Logo_SelteRen, System.Drawing.Image)
        Me.PictureBox_LogoSelteren.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_LogoSelteren.Location = New System.Drawing.Point(394, 263)
        Me.PictureBox_LogoSelteren.Name = "PictureBox_LogoSelteren"
        Me.PictureBox_LogoSelteren.Size = New System.Drawing.Size(340, 75)
        Me.PictureBox_LogoSelteren.TabIndex = 0
        Me.PictureBox_LogoSelteren.TabStop = False
        '
        'Wizard_Import
        '
        Me.Wizard_Import.AllowDrop = True
        Me.Wizard_Import.Controls.Add(Me.Button_ImportImage)
        Me.Wizard_Import.Controls.Add(Me.ButtonGetJpgPath)
        Me.Wizard_Import.Controls.Add(Me.TextBoxJpgPath)
        Me.Wizard_Import.Controls.Add(Me.PictureBox_importImage)
        Me.Wizard_Import.Controls.Add(Me.Label4)
        Me.Wizard_Import.Controls.Add(Me.Label5)
        Me.Wizard_Import.Controls.Add(Me.Label3)
        Me.Wizard_Import.Name = "Wizard_Import"
        Me.Wizard_Import.Size = New System.Drawing.Size(737, 307)
        Me.Wizard_Import.TabIndex = 1
        Me.Wizard_Import.Text = "Import picture from a file (Optional)"
        '
        'Button_ImportImage
        '
        Me.Button_ImportImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ImportImage.Enabled = False
        Me.Button_ImportImage.Location = New System.Drawing.Point(15, 205)
        Me.Button_ImportImage.Name = "Button_ImportImage"
        Me.Button_ImportImage.Size = New System.Drawing.Size(277, 58)
        Me.Button_ImportImage.TabIndex = 5
        Me.Button_ImportImage.Text = "Import into Rhino"
        Me.Button_ImportImage.UseVisualStyleBackColor = True
        '
        'ButtonGetJpgPath
        '
        Me.ButtonGetJpgPath.Location = New System.Drawing.Point(15, 159)
        Me.ButtonGetJpgPath.Name = "ButtonGetJpgPath"
        Me.ButtonGetJpgPath.Size = New System.Drawing.Size(40, 23)
        Me.ButtonGetJpgPath.TabIndex = 4
        Me.ButtonGetJpgPath.Text = "..."
        Me.ButtonGetJpgPath.UseVisualStyleBackColor = True
        '
        'TextBoxJpgPath
        '
        Me.TextBoxJpgPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxJpgPath.Location = New System.Drawing.Point(61, 159)
        Me.TextBoxJpgPath.Name = "TextBoxJpgPath"
        Me.TextBoxJpgPath.ReadOnly = True
        Me.TextBoxJpgPath.Size = New System.Drawing.Size(231, 23)
        Me.TextBoxJpgPath.TabIndex = 3
        Me.TextBoxJpgPath.Text = "No file selected"
        '
        'PictureBox_importImage
        '
        Me.PictureBox_importImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_importImage.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox_importImage.Location = New System.Drawing.Point(306, 0)
        Me.PictureBox_importImage.Name = "PictureBox_importImage"
        Me.PictureBox_importImage.Size = New System.Drawing.Size(431, 307)
        Me.PictureBox_importImage.TabIndex = 2
        Me.PictureBox_importImage.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "sized to match the model's unit system."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label5.Location = New System.Drawing.Point(16, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(246, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "This step allows you to import an image file"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(255, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "The selected image will be splitted by deck and"
        '
        'Wizard_ProjectSettings
        '
        Me.Wizard_ProjectSettings.Name = "Wizard_ProjectSettings"
        Me.Wizard_ProjectSettings.Size = New System.Drawing.Size(737, 377)
        Me.Wizard_ProjectSettings.TabIndex = 2
        Me.Wizard_ProjectSettings.Text = "Your project needs at least one deck definition"
        '
        'Wizard_End
        '
        Me.Wizard_End.Controls.Add(Me.CheckBoxEnableDisable)
        Me.Wizard_End.Controls.Add(Me.CheckBoxInstallSkin)
        Me.Wizard_End.Controls.Add(Me.CheckBoxRelocateDecks)
        Me.Wizard_End.IsFinishPage = True
        Me.Wizard_End.Name = "Wizard_End"
        Me.Wizard_End.Size = New System.Drawing.Size(737, 377)
        Me.Wizard_End.TabIndex = 3
        Me.Wizard_End.Text = "Additional settings"
        '
        'CheckBoxEnableDisable
        '
        Me.CheckBoxEnableDisable.AutoSize = True
        Me.CheckBoxEnableDisable.Checked = True
        Me.CheckBoxEnableDisable.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.CheckBoxEnableDisable.Location = New System.Drawing.Point(37, 117)
        Me.CheckBoxEnableDisable.Name = "CheckBoxEnableDisable"
        Me.CheckBoxEnableDisable.Size = New System.Drawing.Size(342, 19)
        Me.CheckBoxEnableDisable.TabIndex = 1
        Me.CheckBoxEnableDisable.Text = "Enables/disable custom panels, event watchers and overlays"
        Me.CheckBoxEnableDisable.ThreeState = True
        Me.CheckBoxEnableDisable.UseVisualStyleBackColor = True
        '
        'CheckBoxInstallSkin
        '
        Me.CheckBoxInstallSkin.AutoSize = True
        Me.CheckBoxInstallSkin.Location = New System.Drawing.Point(37, 81)
        Me.CheckBoxInstallSkin.Name = "CheckBoxInstallSkin"
        Me.CheckBoxInstallSkin.Size = New System.Drawing.Size(282, 19)
        Me.CheckBoxInstallSkin.TabIndex = 1
        Me.CheckBoxInstallSkin.Text = "Install custom skin for Lightweight survey plugin"
        Me.CheckBoxInstallSkin.UseVisualStyleBackColor = True
        '
        'CheckBoxRelocateDecks
        '
        Me.CheckBoxRelocateDecks.AutoSize = True
        Me.CheckBoxRelocateDecks.Checked = True
        Me.CheckBoxRelocateDecks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRelocateDecks.Location = New System.Drawing.Point(37, 41)
        Me.CheckBoxRelocateDecks.Name = "CheckBoxRelocateDecks"
        Me.CheckBoxRelocateDecks.Size = New System.Drawing.Size(245, 19)
        Me.CheckBoxRelocateDecks.TabIndex = 0
        Me.CheckBoxRelocateDecks.Text = "Relocate Decks to origin (Recommended)"
        Me.CheckBoxRelocateDecks.UseVisualStyleBackColor = True
        '
        'LWS_WizardForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 531)
        Me.Controls.Add(Me.WizardControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 570)
        Me.Name = "LWS_WizardForm"
        Me.Text = "Lightweight survey"
        Me.TopMost = True
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard_Welcome.ResumeLayout(False)
        Me.Wizard_Welcome.PerformLayout()
        CType(Me.PictureBox_LogoLws, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_LogoSelteren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard_Import.ResumeLayout(False)
        Me.Wizard_Import.PerformLayout()
        CType(Me.PictureBox_importImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard_End.ResumeLayout(False)
        Me.Wizard_End.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl1 As AeroWizard.WizardControl
    Friend WithEvents Wizard_Welcome As AeroWizard.WizardPage
    Friend WithEvents Wizard_Import As AeroWizard.WizardPage
    Friend WithEvents PictureBox_LogoLws As PictureBox
    Friend WithEvents PictureBox_LogoSelteren As PictureBox
    Friend WithEvents Wizard_ProjectSettings As AeroWizard.WizardPage
    Friend WithEvents Wizard_End As AeroWizard.WizardPage
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ButtonGetJpgPath As Button
    Friend WithEvents TextBoxJpgPath As TextBox
    Friend WithEvents PictureBox_importImage As PictureBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button_ImportImage As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents CheckBoxRelocateDecks As CheckBox
    Friend WithEvents CheckBoxInstallSkin As CheckBox
    Friend WithEvents CheckBoxEnableDisable As CheckBox
End Class
