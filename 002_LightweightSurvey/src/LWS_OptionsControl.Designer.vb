<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_OptionsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControlOpt = New System.Windows.Forms.TabControl()
        Me.LWS_OptDoc = New System.Windows.Forms.TabPage()
        Me.PanelProjectSettings = New System.Windows.Forms.Panel()
        Me.GroupBoxDocMPNames = New System.Windows.Forms.GroupBox()
        Me.ButtonReloadDocMPNames = New System.Windows.Forms.Button()
        Me.ListBoxDocMPNames = New System.Windows.Forms.ListBox()
        Me.LWS_OptPlugin = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBoxMassesTypes = New System.Windows.Forms.GroupBox()
        Me.ButtonRemoveMassType = New System.Windows.Forms.Button()
        Me.ButtonAddMassType = New System.Windows.Forms.Button()
        Me.ListViewMPTypes = New System.Windows.Forms.ListView()
        Me.ColumnName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnMultiplier = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBoxSelectionHelper = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanelSelectionHelper = New System.Windows.Forms.FlowLayoutPanel()
        Me.RadioButtonHelperLocTop = New System.Windows.Forms.RadioButton()
        Me.RadioButtonHelperLocRight = New System.Windows.Forms.RadioButton()
        Me.RadioButtonHelperLocLeft = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumericUpDownZoneHelperSize = New System.Windows.Forms.NumericUpDown()
        Me.GroupBoxMPQuickNames = New System.Windows.Forms.GroupBox()
        Me.ButtonRemMPQuickName = New System.Windows.Forms.Button()
        Me.ButtonAddMPQuickName = New System.Windows.Forms.Button()
        Me.ListBoxMPQuickNames = New System.Windows.Forms.ListBox()
        Me.GroupBoxQuickOffsets = New System.Windows.Forms.GroupBox()
        Me.ButtonRemMPQuickOffset = New System.Windows.Forms.Button()
        Me.ButtonAddMPQuickOffset = New System.Windows.Forms.Button()
        Me.ListBoxMPQuickOffset = New System.Windows.Forms.ListBox()
        Me.GroupBoxQuickMasses = New System.Windows.Forms.GroupBox()
        Me.ButtonRemMPQuickMasses = New System.Windows.Forms.Button()
        Me.ButtonAddMPQuickMasses = New System.Windows.Forms.Button()
        Me.ListBoxMPQuickMasses = New System.Windows.Forms.ListBox()
        Me.GroupBoxQuickQuantity = New System.Windows.Forms.GroupBox()
        Me.ButtonRemMPQuickQuantity = New System.Windows.Forms.Button()
        Me.ButtonAddMPQuickQuantity = New System.Windows.Forms.Button()
        Me.ListBoxMPQuickQuantity = New System.Windows.Forms.ListBox()
        Me.GroupBoxReportOpt = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonEditCSS = New System.Windows.Forms.Button()
        Me.ButtonExportSettings = New System.Windows.Forms.Button()
        Me.ButtonImportSettings = New System.Windows.Forms.Button()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.ButtonPickLogoPath = New System.Windows.Forms.Button()
        Me.TextBoxLogoPath = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ButtonRestoreDefaultSettings = New System.Windows.Forms.Button()
        Me.GroupBoxAnnotations = New System.Windows.Forms.GroupBox()
        Me.TextBoxAnnotText = New System.Windows.Forms.TextBox()
        Me.FLP_AnnotButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonAnnotTextName = New System.Windows.Forms.Button()
        Me.ButtonAnnotTextMass = New System.Windows.Forms.Button()
        Me.ButtonAnnotTextRoom = New System.Windows.Forms.Button()
        Me.ButtonAnnotTextOffset = New System.Windows.Forms.Button()
        Me.ButtonAnnotTextType = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ButtonExcessMassColor = New System.Windows.Forms.Button()
        Me.ButtonMissingMassColor = New System.Windows.Forms.Button()
        Me.NumericUpDownAnnotHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControlOpt.SuspendLayout()
        Me.LWS_OptDoc.SuspendLayout()
        Me.GroupBoxDocMPNames.SuspendLayout()
        Me.LWS_OptPlugin.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBoxMassesTypes.SuspendLayout()
        Me.GroupBoxSelectionHelper.SuspendLayout()
        Me.FlowLayoutPanelSelectionHelper.SuspendLayout()
        CType(Me.NumericUpDownZoneHelperSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxMPQuickNames.SuspendLayout()
        Me.GroupBoxQuickOffsets.SuspendLayout()
        Me.GroupBoxQuickMasses.SuspendLayout()
        Me.GroupBoxQuickQuantity.SuspendLayout()
        Me.GroupBoxReportOpt.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxAnnotations.SuspendLayout()
        Me.FLP_AnnotButtons.SuspendLayout()
        CType(Me.NumericUpDownAnnotHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlOpt
        '
        Me.TabControlOpt.Controls.Add(Me.LWS_OptDoc)
        Me.TabControlOpt.Controls.Add(Me.LWS_OptPlugin)
        Me.TabControlOpt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlOpt.Location = New System.Drawing.Point(0, 0)
        Me.TabControlOpt.Name = "TabControlOpt"
        Me.TabControlOpt.SelectedIndex = 0
        Me.TabControlOpt.Size = New System.Drawing.Size(1038, 582)
        Me.TabControlOpt.TabIndex = 0
        '
        'LWS_OptDoc
        '
        Me.LWS_OptDoc.AutoScroll = True
        Me.LWS_OptDoc.Controls.Add(Me.PanelProjectSettings)
        Me.LWS_OptDoc.Controls.Add(Me.GroupBoxDocMPNames)
        Me.LWS_OptDoc.Location = New System.Drawing.Point(4, 22)
        Me.LWS_OptDoc.Name = "LWS_OptDoc"
        Me.LWS_OptDoc.Padding = New System.Windows.Forms.Padding(3)
        Me.LWS_OptDoc.Size = New System.Drawing.Size(1030, 556)
        Me.LWS_OptDoc.TabIndex = 1
        Me.LWS_OptDoc.Text = "Document"
        Me.LWS_OptDoc.UseVisualStyleBackColor = True
        '
        'PanelProjectSettings
        '
        Me.PanelProjectSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelProjectSettings.Location = New System.Drawing.Point(7, 148)
        Me.PanelProjectSettings.Name = "PanelProjectSettings"
        Me.PanelProjectSettings.Size = New System.Drawing.Size(1017, 402)
        Me.PanelProjectSettings.TabIndex = 2
        '
        'GroupBoxDocMPNames
        '
        Me.GroupBoxDocMPNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDocMPNames.Controls.Add(Me.ButtonReloadDocMPNames)
        Me.GroupBoxDocMPNames.Controls.Add(Me.ListBoxDocMPNames)
        Me.GroupBoxDocMPNames.Location = New System.Drawing.Point(7, 7)
        Me.GroupBoxDocMPNames.Name = "GroupBoxDocMPNames"
        Me.GroupBoxDocMPNames.Size = New System.Drawing.Size(1017, 135)
        Me.GroupBoxDocMPNames.TabIndex = 1
        Me.GroupBoxDocMPNames.TabStop = False
        Me.GroupBoxDocMPNames.Text = "Document MassPoint Names"
        '
        'ButtonReloadDocMPNames
        '
        Me.ButtonReloadDocMPNames.Location = New System.Drawing.Point(6, 62)
        Me.ButtonReloadDocMPNames.Name = "ButtonReloadDocMPNames"
        Me.ButtonReloadDocMPNames.Size = New System.Drawing.Size(53, 23)
        Me.ButtonReloadDocMPNames.TabIndex = 1
        Me.ButtonReloadDocMPNames.Text = "Reload"
        Me.ButtonReloadDocMPNames.UseVisualStyleBackColor = True
        '
        'ListBoxDocMPNames
        '
        Me.ListBoxDocMPNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxDocMPNames.FormattingEnabled = True
        Me.ListBoxDocMPNames.Location = New System.Drawing.Point(65, 21)
        Me.ListBoxDocMPNames.Name = "ListBoxDocMPNames"
        Me.ListBoxDocMPNames.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBoxDocMPNames.Size = New System.Drawing.Size(945, 108)
        Me.ListBoxDocMPNames.TabIndex = 0
        '
        'LWS_OptPlugin
        '
        Me.LWS_OptPlugin.AutoScroll = True
        Me.LWS_OptPlugin.Controls.Add(Me.FlowLayoutPanel1)
        Me.LWS_OptPlugin.Controls.Add(Me.ButtonRestoreDefaultSettings)
        Me.LWS_OptPlugin.Controls.Add(Me.GroupBoxAnnotations)
        Me.LWS_OptPlugin.Location = New System.Drawing.Point(4, 22)
        Me.LWS_OptPlugin.Name = "LWS_OptPlugin"
        Me.LWS_OptPlugin.Padding = New System.Windows.Forms.Padding(3)
        Me.LWS_OptPlugin.Size = New System.Drawing.Size(1030, 556)
        Me.LWS_OptPlugin.TabIndex = 0
        Me.LWS_OptPlugin.Text = "Plugin"
        Me.LWS_OptPlugin.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxMassesTypes)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxSelectionHelper)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxMPQuickNames)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxQuickOffsets)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxQuickMasses)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxQuickQuantity)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBoxReportOpt)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(6, 206)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(995, 590)
        Me.FlowLayoutPanel1.TabIndex = 7
        '
        'GroupBoxMassesTypes
        '
        Me.GroupBoxMassesTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxMassesTypes.Controls.Add(Me.ButtonRemoveMassType)
        Me.GroupBoxMassesTypes.Controls.Add(Me.ButtonAddMassType)
        Me.GroupBoxMassesTypes.Controls.Add(Me.ListViewMPTypes)
        Me.GroupBoxMassesTypes.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxMassesTypes.Name = "GroupBoxMassesTypes"
        Me.GroupBoxMassesTypes.Size = New System.Drawing.Size(303, 180)
        Me.GroupBoxMassesTypes.TabIndex = 4
        Me.GroupBoxMassesTypes.TabStop = False
        Me.GroupBoxMassesTypes.Text = "Masses types"
        '
        'ButtonRemoveMassType
        '
        Me.ButtonRemoveMassType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRemoveMassType.Location = New System.Drawing.Point(189, 151)
        Me.ButtonRemoveMassType.Name = "ButtonRemoveMassType"
        Me.ButtonRemoveMassType.Size = New System.Drawing.Size(108, 23)
        Me.ButtonRemoveMassType.TabIndex = 4
        Me.ButtonRemoveMassType.Text = "Remove"
        Me.ButtonRemoveMassType.UseVisualStyleBackColor = True
        '
        'ButtonAddMassType
        '
        Me.ButtonAddMassType.Location = New System.Drawing.Point(12, 151)
        Me.ButtonAddMassType.Name = "ButtonAddMassType"
        Me.ButtonAddMassType.Size = New System.Drawing.Size(108, 23)
        Me.ButtonAddMassType.TabIndex = 4
        Me.ButtonAddMassType.Text = "Add"
        Me.ButtonAddMassType.UseVisualStyleBackColor = True
        '
        'ListViewMPTypes
        '
        Me.ListViewMPTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewMPTypes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnName, Me.ColumnMultiplier})
        Me.ListViewMPTypes.FullRowSelect = True
        Me.ListViewMPTypes.Location = New System.Drawing.Point(9, 19)
        Me.ListViewMPTypes.MultiSelect = False
        Me.ListViewMPTypes.Name = "ListViewMPTypes"
        Me.ListViewMPTypes.Size = New System.Drawing.Size(288, 126)
        Me.ListViewMPTypes.TabIndex = 3
        Me.ListViewMPTypes.UseCompatibleStateImageBehavior = False
        Me.ListViewMPTypes.View = System.Windows.Forms.View.Details
        '
        'ColumnName
        '
        Me.ColumnName.Text = "Name"
        Me.ColumnName.Width = 123
        '
        'ColumnMultiplier
        '
        Me.ColumnMultiplier.Text = "Multiplier"
        '
        'GroupBoxSelectionHelper
        '
        Me.GroupBoxSelectionHelper.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxSelectionHelper.Controls.Add(Me.FlowLayoutPanelSelectionHelper)
        Me.GroupBoxSelectionHelper.Controls.Add(Me.Label5)
        Me.GroupBoxSelectionHelper.Controls.Add(Me.Label4)
        Me.GroupBoxSelectionHelper.Controls.Add(Me.NumericUpDownZoneHelperSize)
        Me.GroupBoxSelectionHelper.Location = New System.Drawing.Point(312, 3)
        Me.GroupBoxSelectionHelper.Name = "GroupBoxSelectionHelper"
        Me.GroupBoxSelectionHelper.Size = New System.Drawing.Size(303, 180)
        Me.GroupBoxSelectionHelper.TabIndex = 2
        Me.GroupBoxSelectionHelper.TabStop = False
        Me.GroupBoxSelectionHelper.Text = "Selection Helper"
        '
        'FlowLayoutPanelSelectionHelper
        '
        Me.FlowLayoutPanelSelectionHelper.Controls.Add(Me.RadioButtonHelperLocTop)
        Me.FlowLayoutPanelSelectionHelper.Controls.Add(Me.RadioButtonHelperLocRight)
        Me.FlowLayoutPanelSelectionHelper.Controls.Add(Me.RadioButtonHelperLocLeft)
        Me.FlowLayoutPanelSelectionHelper.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanelSelectionHelper.Location = New System.Drawing.Point(129, 32)
        Me.FlowLayoutPanelSelectionHelper.Name = "FlowLayoutPanelSelectionHelper"
        Me.FlowLayoutPanelSelectionHelper.Size = New System.Drawing.Size(164, 25)
        Me.FlowLayoutPanelSelectionHelper.TabIndex = 2
        '
        'RadioButtonHelperLocTop
        '
        Me.RadioButtonHelperLocTop.AutoSize = True
        Me.RadioButtonHelperLocTop.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonHelperLocTop.Name = "RadioButtonHelperLocTop"
        Me.RadioButtonHelperLocTop.Size = New System.Drawing.Size(44, 17)
        Me.RadioButtonHelperLocTop.TabIndex = 2
        Me.RadioButtonHelperLocTop.TabStop = True
        Me.RadioButtonHelperLocTop.Text = "Top"
        Me.RadioButtonHelperLocTop.UseVisualStyleBackColor = True
        '
        'RadioButtonHelperLocRight
        '
        Me.RadioButtonHelperLocRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonHelperLocRight.AutoSize = True
        Me.RadioButtonHelperLocRight.Location = New System.Drawing.Point(53, 3)
        Me.RadioButtonHelperLocRight.Name = "RadioButtonHelperLocRight"
        Me.RadioButtonHelperLocRight.Size = New System.Drawing.Size(50, 17)
        Me.RadioButtonHelperLocRight.TabIndex = 0
        Me.RadioButtonHelperLocRight.TabStop = True
        Me.RadioButtonHelperLocRight.Text = "Right"
        Me.RadioButtonHelperLocRight.UseVisualStyleBackColor = True
        '
        'RadioButtonHelperLocLeft
        '
        Me.RadioButtonHelperLocLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonHelperLocLeft.AutoSize = True
        Me.RadioButtonHelperLocLeft.Location = New System.Drawing.Point(109, 3)
        Me.RadioButtonHelperLocLeft.Name = "RadioButtonHelperLocLeft"
        Me.RadioButtonHelperLocLeft.Size = New System.Drawing.Size(43, 17)
        Me.RadioButtonHelperLocLeft.TabIndex = 0
        Me.RadioButtonHelperLocLeft.TabStop = True
        Me.RadioButtonHelperLocLeft.Text = "Left"
        Me.RadioButtonHelperLocLeft.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Zoned helper size (px):"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Click button location:"
        '
        'NumericUpDownZoneHelperSize
        '
        Me.NumericUpDownZoneHelperSize.Location = New System.Drawing.Point(129, 70)
        Me.NumericUpDownZoneHelperSize.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDownZoneHelperSize.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownZoneHelperSize.Name = "NumericUpDownZoneHelperSize"
        Me.NumericUpDownZoneHelperSize.Size = New System.Drawing.Size(164, 20)
        Me.NumericUpDownZoneHelperSize.TabIndex = 1
        Me.NumericUpDownZoneHelperSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownZoneHelperSize.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'GroupBoxMPQuickNames
        '
        Me.GroupBoxMPQuickNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxMPQuickNames.Controls.Add(Me.ButtonRemMPQuickName)
        Me.GroupBoxMPQuickNames.Controls.Add(Me.ButtonAddMPQuickName)
        Me.GroupBoxMPQuickNames.Controls.Add(Me.ListBoxMPQuickNames)
        Me.GroupBoxMPQuickNames.Location = New System.Drawing.Point(621, 3)
        Me.GroupBoxMPQuickNames.Name = "GroupBoxMPQuickNames"
        Me.GroupBoxMPQuickNames.Size = New System.Drawing.Size(222, 180)
        Me.GroupBoxMPQuickNames.TabIndex = 5
        Me.GroupBoxMPQuickNames.TabStop = False
        Me.GroupBoxMPQuickNames.Text = "Mass Points Quick names"
        '
        'ButtonRemMPQuickName
        '
        Me.ButtonRemMPQuickName.Location = New System.Drawing.Point(6, 57)
        Me.ButtonRemMPQuickName.Name = "ButtonRemMPQuickName"
        Me.ButtonRemMPQuickName.Size = New System.Drawing.Size(38, 31)
        Me.ButtonRemMPQuickName.TabIndex = 1
        Me.ButtonRemMPQuickName.Text = "-"
        Me.ButtonRemMPQuickName.UseVisualStyleBackColor = True
        '
        'ButtonAddMPQuickName
        '
        Me.ButtonAddMPQuickName.Location = New System.Drawing.Point(6, 18)
        Me.ButtonAddMPQuickName.Name = "ButtonAddMPQuickName"
        Me.ButtonAddMPQuickName.Size = New System.Drawing.Size(38, 31)
        Me.ButtonAddMPQuickName.TabIndex = 1
        Me.ButtonAddMPQuickName.Text = "+"
        Me.ButtonAddMPQuickName.UseVisualStyleBackColor = True
        '
        'ListBoxMPQuickNames
        '
        Me.ListBoxMPQuickNames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxMPQuickNames.FormattingEnabled = True
        Me.ListBoxMPQuickNames.Location = New System.Drawing.Point(50, 19)
        Me.ListBoxMPQuickNames.Name = "ListBoxMPQuickNames"
        Me.ListBoxMPQuickNames.Size = New System.Drawing.Size(165, 147)
        Me.ListBoxMPQuickNames.TabIndex = 0
        '
        'GroupBoxQuickOffsets
        '
        Me.GroupBoxQuickOffsets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxQuickOffsets.Controls.Add(Me.ButtonRemMPQuickOffset)
        Me.GroupBoxQuickOffsets.Controls.Add(Me.ButtonAddMPQuickOffset)
        Me.GroupBoxQuickOffsets.Controls.Add(Me.ListBoxMPQuickOffset)
        Me.GroupBoxQuickOffsets.Location = New System.Drawing.Point(3, 189)
        Me.GroupBoxQuickOffsets.Name = "GroupBoxQuickOffsets"
        Me.GroupBoxQuickOffsets.Size = New System.Drawing.Size(222, 180)
        Me.GroupBoxQuickOffsets.TabIndex = 5
        Me.GroupBoxQuickOffsets.TabStop = False
        Me.GroupBoxQuickOffsets.Text = "Mass Points Quick Offsets"
        '
        'ButtonRemMPQuickOffset
        '
        Me.ButtonRemMPQuickOffset.Location = New System.Drawing.Point(6, 57)
        Me.ButtonRemMPQuickOffset.Name = "ButtonRemMPQuickOffset"
        Me.ButtonRemMPQuickOffset.Size = New System.Drawing.Size(38, 31)
        Me.ButtonRemMPQuickOffset.TabIndex = 1
        Me.ButtonRemMPQuickOffset.Text = "-"
        Me.ButtonRemMPQuickOffset.UseVisualStyleBackColor = True
        '
        'ButtonAddMPQuickOffset
        '
        Me.ButtonAddMPQuickOffset.Location = New System.Drawing.Point(6, 18)
        Me.ButtonAddMPQuickOffset.Name = "ButtonAddMPQuickOffset"
        Me.ButtonAddMPQuickOffset.Size = New System.Drawing.Size(38, 31)
        Me.ButtonAddMPQuickOffset.TabIndex = 1
        Me.ButtonAddMPQuickOffset.Text = "+"
        Me.ButtonAddMPQuickOffset.UseVisualStyleBackColor = True
        '
        'ListBoxMPQuickOffset
        '
        Me.ListBoxMPQuickOffset.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxMPQuickOffset.FormattingEnabled = True
        Me.ListBoxMPQuickOffset.Location = New System.Drawing.Point(50, 19)
        Me.ListBoxMPQuickOffset.Name = "ListBoxMPQuickOffset"
        Me.ListBoxMPQuickOffset.Size = New System.Drawing.Size(165, 147)
        Me.ListBoxMPQuickOffset.TabIndex = 0
        '
        'GroupBoxQuickMasses
        '
        Me.GroupBoxQuickMasses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxQuickMasses.Controls.Add(Me.ButtonRemMPQuickMasses)
        Me.GroupBoxQuickMasses.Controls.Add(Me.ButtonAddMPQuickMasses)
        Me.GroupBoxQuickMasses.Controls.Add(Me.ListBoxMPQuickMasses)
        Me.GroupBoxQuickMasses.Location = New System.Drawing.Point(231, 189)
        Me.GroupBoxQuickMasses.Name = "GroupBoxQuickMasses"
        Me.GroupBoxQuickMasses.Size = New System.Drawing.Size(222, 180)
        Me.GroupBoxQuickMasses.TabIndex = 5
        Me.GroupBoxQuickMasses.TabStop = False
        Me.GroupBoxQuickMasses.Text = "Mass Points Quick masses"
        '
        'ButtonRemMPQuickMasses
        '
        Me.ButtonRemMPQuickMasses.Location = New System.Drawing.Point(6, 57)
        Me.ButtonRemMPQuickMasses.Name = "ButtonRemMPQuickMasses"
        Me.ButtonRemMPQuickMasses.Size = New System.Drawing.Size(38, 31)
        Me.ButtonRemMPQuickMasses.TabIndex = 1
        Me.ButtonRemMPQuickMasses.Text = "-"
        Me.ButtonRemMPQuickMasses.UseVisualStyleBackColor = True
        '
        'ButtonAddMPQuickMasses
        '
        Me.ButtonAddMPQuickMasses.Location = New System.Drawing.Point(6, 18)
        Me.ButtonAddMPQuickMasses.Name = "ButtonAddMPQuickMasses"
        Me.ButtonAddMPQuickMasses.Size = New System.Drawing.Size(38, 31)
        Me.ButtonAddMPQuickMasses.TabIndex = 1
        Me.ButtonAddMPQuickMasses.Text = "+"
        Me.ButtonAddMPQuickMasses.UseVisualStyleBackColor = True
        '
        'ListBoxMPQuickMasses
        '
        Me.ListBoxMPQuickMasses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxMPQuickMasses.FormattingEnabled = True
        Me.ListBoxMPQuickMasses.Location = New System.Drawing.Point(50, 19)
        Me.ListBoxMPQuickMasses.Name = "ListBoxMPQuickMasses"
        Me.ListBoxMPQuickMasses.Size = New System.Drawing.Size(165, 147)
        Me.ListBoxMPQuickMasses.TabIndex = 0
        '
        'GroupBoxQuickQuantity
        '
        Me.GroupBoxQuickQuantity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxQuickQuantity.Controls.Add(Me.ButtonRemMPQuickQuantity)
        Me.GroupBoxQuickQuantity.Controls.Add(Me.ButtonAddMPQuickQuantity)
        Me.GroupBoxQuickQuantity.Controls.Add(Me.ListBoxMPQuickQuantity)
        Me.GroupBoxQuickQuantity.Location = New System.Drawing.Point(459, 189)
        Me.GroupBoxQuickQuantity.Name = "GroupBoxQuickQuantity"
        Me.GroupBoxQuickQuantity.Size = New System.Drawing.Size(222, 180)
        Me.GroupBoxQuickQuantity.TabIndex = 5
        Me.GroupBoxQuickQuantity.TabStop = False
        Me.GroupBoxQuickQuantity.Text = "Mass Points Quick quantity"
        '
        'ButtonRemMPQuickQuantity
        '
        Me.ButtonRemMPQuickQuantity.Location = New System.Drawing.Point(6, 57)
        Me.ButtonRemMPQuickQuantity.Name = "ButtonRemMPQuickQuantity"
        Me.ButtonRemMPQuickQuantity.Size = New System.Drawing.Size(38, 31)
        Me.ButtonRemMPQuickQuantity.TabIndex = 1
        Me.ButtonRemMPQuickQuantity.Text = "-"
        Me.ButtonRemMPQuickQuantity.UseVisualStyleBackColor = True
        '
        'ButtonAddMPQuickQuantity
        '
        Me.ButtonAddMPQuickQuantity.Location = New System.Drawing.Point(6, 18)
        Me.ButtonAddMPQuickQuantity.Name = "ButtonAddMPQuickQuantity"
        Me.ButtonAddMPQuickQuantity.Size = New System.Drawing.Size(38, 31)
        Me.ButtonAddMPQuickQuantity.TabIndex = 1
        Me.ButtonAddMPQuickQuantity.Text = "+"
        Me.ButtonAddMPQuickQuantity.UseVisualStyleBackColor = True
        '
        'ListBoxMPQuickQuantity
        '
        Me.ListBoxMPQuickQuantity.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxMPQuickQuantity.FormattingEnabled = True
        Me.ListBoxMPQuickQuantity.Location = New System.Drawing.Point(50, 19)
        Me.ListBoxMPQuickQuantity.Name = "ListBoxMPQuickQuantity"
        Me.ListBoxMPQuickQuantity.Size = New System.Drawing.Size(165, 147)
        Me.ListBoxMPQuickQuantity.TabIndex = 0
        '
        'GroupBoxReportOpt
        '
        Me.GroupBoxReportOpt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxReportOpt.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBoxReportOpt.Controls.Add(Me.PictureBoxLogo)
        Me.GroupBoxReportOpt.Controls.Add(Me.ButtonPickLogoPath)
        Me.GroupBoxReportOpt.Controls.Add(Me.TextBoxLogoPath)
        Me.GroupBoxReportOpt.Controls.Add(Me.Label9)
        Me.GroupBoxReportOpt.Location = New System.Drawing.Point(3, 375)
        Me.GroupBoxReportOpt.Name = "GroupBoxReportOpt"
        Me.GroupBoxReportOpt.Size = New System.Drawing.Size(986, 206)
        Me.GroupBoxReportOpt.TabIndex = 6
        Me.GroupBoxReportOpt.TabStop = False
        Me.GroupBoxReportOpt.Text = "Report settings"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonEditCSS, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonExportSettings, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonImportSettings, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 168)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(974, 32)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'ButtonEditCSS
        '
        Me.ButtonEditCSS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEditCSS.AutoSize = True
        Me.ButtonEditCSS.Location = New System.Drawing.Point(3, 3)
        Me.ButtonEditCSS.Name = "ButtonEditCSS"
        Me.ButtonEditCSS.Size = New System.Drawing.Size(318, 23)
        Me.ButtonEditCSS.TabIndex = 4
        Me.ButtonEditCSS.Text = "Edit Css report template"
        Me.ButtonEditCSS.UseVisualStyleBackColor = True
        '
        'ButtonExportSettings
        '
        Me.ButtonExportSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExportSettings.Location = New System.Drawing.Point(327, 3)
        Me.ButtonExportSettings.Name = "ButtonExportSettings"
        Me.ButtonExportSettings.Size = New System.Drawing.Size(318, 23)
        Me.ButtonExportSettings.TabIndex = 5
        Me.ButtonExportSettings.Text = "Export Quick Values"
        Me.ButtonExportSettings.UseVisualStyleBackColor = True
        '
        'ButtonImportSettings
        '
        Me.ButtonImportSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonImportSettings.Location = New System.Drawing.Point(651, 3)
        Me.ButtonImportSettings.Name = "ButtonImportSettings"
        Me.ButtonImportSettings.Size = New System.Drawing.Size(320, 23)
        Me.ButtonImportSettings.TabIndex = 5
        Me.ButtonImportSettings.Text = "Import Quick values"
        Me.ButtonImportSettings.UseVisualStyleBackColor = True
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxLogo.Location = New System.Drawing.Point(6, 48)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(974, 114)
        Me.PictureBoxLogo.TabIndex = 3
        Me.PictureBoxLogo.TabStop = False
        '
        'ButtonPickLogoPath
        '
        Me.ButtonPickLogoPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPickLogoPath.Location = New System.Drawing.Point(922, 20)
        Me.ButtonPickLogoPath.Name = "ButtonPickLogoPath"
        Me.ButtonPickLogoPath.Size = New System.Drawing.Size(58, 23)
        Me.ButtonPickLogoPath.TabIndex = 2
        Me.ButtonPickLogoPath.Text = "..."
        Me.ButtonPickLogoPath.UseVisualStyleBackColor = True
        '
        'TextBoxLogoPath
        '
        Me.TextBoxLogoPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxLogoPath.Location = New System.Drawing.Point(73, 22)
        Me.TextBoxLogoPath.Name = "TextBoxLogoPath"
        Me.TextBoxLogoPath.ReadOnly = True
        Me.TextBoxLogoPath.Size = New System.Drawing.Size(843, 20)
        Me.TextBoxLogoPath.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Logo path:"
        '
        'ButtonRestoreDefaultSettings
        '
        Me.ButtonRestoreDefaultSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRestoreDefaultSettings.Location = New System.Drawing.Point(6, 802)
        Me.ButtonRestoreDefaultSettings.Name = "ButtonRestoreDefaultSettings"
        Me.ButtonRestoreDefaultSettings.Size = New System.Drawing.Size(995, 35)
        Me.ButtonRestoreDefaultSettings.TabIndex = 1
        Me.ButtonRestoreDefaultSettings.Text = "Restore defaults settings"
        Me.ButtonRestoreDefaultSettings.UseVisualStyleBackColor = True
        '
        'GroupBoxAnnotations
        '
        Me.GroupBoxAnnotations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAnnotations.Controls.Add(Me.TextBoxAnnotText)
        Me.GroupBoxAnnotations.Controls.Add(Me.FLP_AnnotButtons)
        Me.GroupBoxAnnotations.Controls.Add(Me.Label8)
        Me.GroupBoxAnnotations.Controls.Add(Me.ButtonExcessMassColor)
        Me.GroupBoxAnnotations.Controls.Add(Me.ButtonMissingMassColor)
        Me.GroupBoxAnnotations.Controls.Add(Me.NumericUpDownAnnotHeight)
        Me.GroupBoxAnnotations.Controls.Add(Me.Label3)
        Me.GroupBoxAnnotations.Controls.Add(Me.Label2)
        Me.GroupBoxAnnotations.Controls.Add(Me.Label1)
        Me.GroupBoxAnnotations.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxAnnotations.Name = "GroupBoxAnnotations"
        Me.GroupBoxAnnotations.Size = New System.Drawing.Size(995, 194)
        Me.GroupBoxAnnotations.TabIndex = 0
        Me.GroupBoxAnnotations.TabStop = False
        Me.GroupBoxAnnotations.Text = "Annotations"
        '
        'TextBoxAnnotText
        '
        Me.TextBoxAnnotText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAnnotText.Location = New System.Drawing.Point(9, 120)
        Me.TextBoxAnnotText.Name = "TextBoxAnnotText"
        Me.TextBoxAnnotText.Size = New System.Drawing.Size(980, 20)
        Me.TextBoxAnnotText.TabIndex = 5
        '
        'FLP_AnnotButtons
        '
        Me.FLP_AnnotButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FLP_AnnotButtons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FLP_AnnotButtons.Controls.Add(Me.ButtonAnnotTextName)
        Me.FLP_AnnotButtons.Controls.Add(Me.ButtonAnnotTextMass)
        Me.FLP_AnnotButtons.Controls.Add(Me.ButtonAnnotTextRoom)
        Me.FLP_AnnotButtons.Controls.Add(Me.ButtonAnnotTextOffset)
        Me.FLP_AnnotButtons.Controls.Add(Me.ButtonAnnotTextType)
        Me.FLP_AnnotButtons.Location = New System.Drawing.Point(9, 146)
        Me.FLP_AnnotButtons.Name = "FLP_AnnotButtons"
        Me.FLP_AnnotButtons.Size = New System.Drawing.Size(980, 36)
        Me.FLP_AnnotButtons.TabIndex = 4
        '
        'ButtonAnnotTextName
        '
        Me.ButtonAnnotTextName.Location = New System.Drawing.Point(3, 3)
        Me.ButtonAnnotTextName.Name = "ButtonAnnotTextName"
        Me.ButtonAnnotTextName.Size = New System.Drawing.Size(60, 25)
        Me.ButtonAnnotTextName.TabIndex = 0
        Me.ButtonAnnotTextName.Text = "Name"
        Me.ButtonAnnotTextName.UseVisualStyleBackColor = True
        '
        'ButtonAnnotTextMass
        '
        Me.ButtonAnnotTextMass.Location = New System.Drawing.Point(69, 3)
        Me.ButtonAnnotTextMass.Name = "ButtonAnnotTextMass"
        Me.ButtonAnnotTextMass.Size = New System.Drawing.Size(60, 25)
        Me.ButtonAnnotTextMass.TabIndex = 1
        Me.ButtonAnnotTextMass.Text = "Mass"
        Me.ButtonAnnotTextMass.UseVisualStyleBackColor = True
        '
        'ButtonAnnotTextRoom
        '
        Me.ButtonAnnotTextRoom.Location = New System.Drawing.Point(135, 3)
        Me.ButtonAnnotTextRoom.Name = "ButtonAnnotTextRoom"
        Me.ButtonAnnotTextRoom.Size = New System.Drawing.Size(60, 25)
        Me.ButtonAnnotTextRoom.TabIndex = 2
        Me.ButtonAnnotTextRoom.Text = "Room"
        Me.ButtonAnnotTextRoom.UseVisualStyleBackColor = True
        '
        'ButtonAnnotTextOffset
        '
        Me.ButtonAnnotTextOffset.Location = New System.Drawing.Point(201, 3)
        Me.ButtonAnnotTextOffset.Name = "ButtonAnnotTextOffset"
        Me.ButtonAnnotTextOffset.Size = New System.Drawing.Size(60, 25)
        Me.ButtonAnnotTextOffset.TabIndex = 3
        Me.ButtonAnnotTextOffset.Text = "Offset"
        Me.ButtonAnnotTextOffset.UseVisualStyleBackColor = True
        '
        'ButtonAnnotTextType
        '
        Me.ButtonAnnotTextType.Location = New System.Drawing.Point(267, 3)
        Me.ButtonAnnotTextType.Name = "ButtonAnnotTextType"
        Me.ButtonAnnotTextType.Size = New System.Drawing.Size(60, 25)
        Me.ButtonAnnotTextType.TabIndex = 4
        Me.ButtonAnnotTextType.Text = "Type"
        Me.ButtonAnnotTextType.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Annotation text:"
        '
        'ButtonExcessMassColor
        '
        Me.ButtonExcessMassColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExcessMassColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonExcessMassColor.Location = New System.Drawing.Point(149, 74)
        Me.ButtonExcessMassColor.Name = "ButtonExcessMassColor"
        Me.ButtonExcessMassColor.Size = New System.Drawing.Size(840, 23)
        Me.ButtonExcessMassColor.TabIndex = 2
        Me.ButtonExcessMassColor.UseVisualStyleBackColor = False
        '
        'ButtonMissingMassColor
        '
        Me.ButtonMissingMassColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMissingMassColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonMissingMassColor.Location = New System.Drawing.Point(149, 45)
        Me.ButtonMissingMassColor.Name = "ButtonMissingMassColor"
        Me.ButtonMissingMassColor.Size = New System.Drawing.Size(840, 23)
        Me.ButtonMissingMassColor.TabIndex = 2
        Me.ButtonMissingMassColor.UseVisualStyleBackColor = False
        '
        'NumericUpDownAnnotHeight
        '
        Me.NumericUpDownAnnotHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownAnnotHeight.Location = New System.Drawing.Point(149, 18)
        Me.NumericUpDownAnnotHeight.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDownAnnotHeight.Name = "NumericUpDownAnnotHeight"
        Me.NumericUpDownAnnotHeight.Size = New System.Drawing.Size(840, 20)
        Me.NumericUpDownAnnotHeight.TabIndex = 1
        Me.NumericUpDownAnnotHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownAnnotHeight.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Excess masses color:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Missing masses color:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Annotation height:"
        '
        'LWS_OptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControlOpt)
        Me.MinimumSize = New System.Drawing.Size(300, 460)
        Me.Name = "LWS_OptionsControl"
        Me.Size = New System.Drawing.Size(1038, 582)
        Me.TabControlOpt.ResumeLayout(False)
        Me.LWS_OptDoc.ResumeLayout(False)
        Me.GroupBoxDocMPNames.ResumeLayout(False)
        Me.LWS_OptPlugin.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBoxMassesTypes.ResumeLayout(False)
        Me.GroupBoxSelectionHelper.ResumeLayout(False)
        Me.GroupBoxSelectionHelper.PerformLayout()
        Me.FlowLayoutPanelSelectionHelper.ResumeLayout(False)
        Me.FlowLayoutPanelSelectionHelper.PerformLayout()
        CType(Me.NumericUpDownZoneHelperSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxMPQuickNames.ResumeLayout(False)
        Me.GroupBoxQuickOffsets.ResumeLayout(False)
        Me.GroupBoxQuickMasses.ResumeLayout(False)
        Me.GroupBoxQuickQuantity.ResumeLayout(False)
        Me.GroupBoxReportOpt.ResumeLayout(False)
        Me.GroupBoxReportOpt.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxAnnotations.ResumeLayout(False)
        Me.GroupBoxAnnotations.PerformLayout()
        Me.FLP_AnnotButtons.ResumeLayout(False)
        CType(Me.NumericUpDownAnnotHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlOpt As System.Windows.Forms.TabControl
    Friend WithEvents LWS_OptPlugin As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxSelectionHelper As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents NumericUpDownZoneHelperSize As NumericUpDown
    Friend WithEvents RadioButtonHelperLocLeft As RadioButton
    Friend WithEvents RadioButtonHelperLocRight As RadioButton
    Friend WithEvents ButtonRestoreDefaultSettings As Button
    Friend WithEvents GroupBoxAnnotations As GroupBox
    Friend WithEvents ButtonExcessMassColor As Button
    Friend WithEvents ButtonMissingMassColor As Button
    Friend WithEvents NumericUpDownAnnotHeight As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LWS_OptDoc As TabPage
    Friend WithEvents GroupBoxMassesTypes As GroupBox
    Friend WithEvents ButtonRemoveMassType As Button
    Friend WithEvents ButtonAddMassType As Button
    Friend WithEvents ListViewMPTypes As ListView
    Friend WithEvents ColumnName As ColumnHeader
    Friend WithEvents ColumnMultiplier As ColumnHeader
    Friend WithEvents GroupBoxMPQuickNames As GroupBox
    Friend WithEvents ButtonRemMPQuickName As Button
    Friend WithEvents ButtonAddMPQuickName As Button
    Friend WithEvents ListBoxMPQuickNames As ListBox
    Friend WithEvents GroupBoxDocMPNames As GroupBox
    Friend WithEvents ButtonReloadDocMPNames As Button
    Friend WithEvents ListBoxDocMPNames As ListBox
    Friend WithEvents FlowLayoutPanelSelectionHelper As FlowLayoutPanel
    Friend WithEvents RadioButtonHelperLocTop As RadioButton
    Friend WithEvents GroupBoxQuickQuantity As GroupBox
    Friend WithEvents ButtonRemMPQuickQuantity As Button
    Friend WithEvents ButtonAddMPQuickQuantity As Button
    Friend WithEvents ListBoxMPQuickQuantity As ListBox
    Friend WithEvents GroupBoxQuickMasses As GroupBox
    Friend WithEvents ButtonRemMPQuickMasses As Button
    Friend WithEvents ButtonAddMPQuickMasses As Button
    Friend WithEvents ListBoxMPQuickMasses As ListBox
    Friend WithEvents GroupBoxQuickOffsets As GroupBox
    Friend WithEvents ButtonRemMPQuickOffset As Button
    Friend WithEvents ButtonAddMPQuickOffset As Button
    Friend WithEvents ListBoxMPQuickOffset As ListBox
    Friend WithEvents FLP_AnnotButtons As FlowLayoutPanel
    Friend WithEvents Label8 As Label
    Friend WithEvents ButtonAnnotTextName As Button
    Friend WithEvents ButtonAnnotTextMass As Button
    Friend WithEvents ButtonAnnotTextRoom As Button
    Friend WithEvents ButtonAnnotTextOffset As Button
    Friend WithEvents ButtonAnnotTextType As Button
    Friend WithEvents TextBoxAnnotText As TextBox
    Friend WithEvents GroupBoxReportOpt As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents ButtonEditCSS As Button
    Friend WithEvents PictureBoxLogo As PictureBox
    Friend WithEvents ButtonPickLogoPath As Button
    Friend WithEvents TextBoxLogoPath As TextBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ButtonExportSettings As Button
    Friend WithEvents ButtonImportSettings As Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelProjectSettings As System.Windows.Forms.Panel
End Class
