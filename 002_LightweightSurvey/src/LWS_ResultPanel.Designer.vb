<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_ResultPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.CheckBoxDeckGeneralMasses = New System.Windows.Forms.CheckBox()
        Me.LabelDeckGeneralMasses = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelDeckGlobalMassesLocation = New System.Windows.Forms.Label()
        Me.LabelDeckMissingMasses = New System.Windows.Forms.Label()
        Me.LabelDeckMissingMassesLocation = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelDeckAddedMassesLocation = New System.Windows.Forms.Label()
        Me.LabelDeckAddedMasses = New System.Windows.Forms.Label()
        Me.LabelDeckMassPtQty = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBoxProjectGlobalMasses = New System.Windows.Forms.CheckBox()
        Me.LabelProjectGlobalMasses = New System.Windows.Forms.Label()
        Me.LabelProjectMissingMasses = New System.Windows.Forms.Label()
        Me.LabelGlobalGeneralMassesLocation = New System.Windows.Forms.Label()
        Me.LabelGlobalMissingMassesLocation = New System.Windows.Forms.Label()
        Me.LabelGlobalAddedMassesLocation = New System.Windows.Forms.Label()
        Me.LabelProjectAddedMasses = New System.Windows.Forms.Label()
        Me.LabelGlobalMassPtQty = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabControlResult = New System.Windows.Forms.TabControl()
        Me.TabPageDeck = New System.Windows.Forms.TabPage()
        Me.LabelCurrentDeckName = New System.Windows.Forms.Label()
        Me.TabPageGlobal = New System.Windows.Forms.TabPage()
        Me.TabControlResult.SuspendLayout()
        Me.TabPageDeck.SuspendLayout()
        Me.TabPageGlobal.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBoxDeckGeneralMasses
        '
        Me.CheckBoxDeckGeneralMasses.AutoSize = True
        Me.CheckBoxDeckGeneralMasses.Enabled = False
        Me.CheckBoxDeckGeneralMasses.Location = New System.Drawing.Point(9, 181)
        Me.CheckBoxDeckGeneralMasses.Name = "CheckBoxDeckGeneralMasses"
        Me.CheckBoxDeckGeneralMasses.Size = New System.Drawing.Size(60, 17)
        Me.CheckBoxDeckGeneralMasses.TabIndex = 2
        Me.CheckBoxDeckGeneralMasses.Text = "Display"
        Me.CheckBoxDeckGeneralMasses.UseVisualStyleBackColor = True
        '
        'LabelDeckGeneralMasses
        '
        Me.LabelDeckGeneralMasses.AutoSize = True
        Me.LabelDeckGeneralMasses.Location = New System.Drawing.Point(88, 137)
        Me.LabelDeckGeneralMasses.Name = "LabelDeckGeneralMasses"
        Me.LabelDeckGeneralMasses.Size = New System.Drawing.Size(13, 13)
        Me.LabelDeckGeneralMasses.TabIndex = 1
        Me.LabelDeckGeneralMasses.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Global masses:"
        '
        'LabelDeckGlobalMassesLocation
        '
        Me.LabelDeckGlobalMassesLocation.AutoSize = True
        Me.LabelDeckGlobalMassesLocation.Location = New System.Drawing.Point(8, 153)
        Me.LabelDeckGlobalMassesLocation.Name = "LabelDeckGlobalMassesLocation"
        Me.LabelDeckGlobalMassesLocation.Size = New System.Drawing.Size(10, 13)
        Me.LabelDeckGlobalMassesLocation.TabIndex = 1
        Me.LabelDeckGlobalMassesLocation.Text = "-"
        '
        'LabelDeckMissingMasses
        '
        Me.LabelDeckMissingMasses.AutoSize = True
        Me.LabelDeckMissingMasses.Location = New System.Drawing.Point(88, 96)
        Me.LabelDeckMissingMasses.Name = "LabelDeckMissingMasses"
        Me.LabelDeckMissingMasses.Size = New System.Drawing.Size(13, 13)
        Me.LabelDeckMissingMasses.TabIndex = 1
        Me.LabelDeckMissingMasses.Text = "0"
        '
        'LabelDeckMissingMassesLocation
        '
        Me.LabelDeckMissingMassesLocation.AutoSize = True
        Me.LabelDeckMissingMassesLocation.Location = New System.Drawing.Point(8, 112)
        Me.LabelDeckMissingMassesLocation.Name = "LabelDeckMissingMassesLocation"
        Me.LabelDeckMissingMassesLocation.Size = New System.Drawing.Size(10, 13)
        Me.LabelDeckMissingMassesLocation.TabIndex = 1
        Me.LabelDeckMissingMassesLocation.Text = "-"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Missing masses:"
        '
        'LabelDeckAddedMassesLocation
        '
        Me.LabelDeckAddedMassesLocation.AutoSize = True
        Me.LabelDeckAddedMassesLocation.Location = New System.Drawing.Point(8, 75)
        Me.LabelDeckAddedMassesLocation.Name = "LabelDeckAddedMassesLocation"
        Me.LabelDeckAddedMassesLocation.Size = New System.Drawing.Size(10, 13)
        Me.LabelDeckAddedMassesLocation.TabIndex = 1
        Me.LabelDeckAddedMassesLocation.Text = "-"
        '
        'LabelDeckAddedMasses
        '
        Me.LabelDeckAddedMasses.AutoSize = True
        Me.LabelDeckAddedMasses.Location = New System.Drawing.Point(88, 59)
        Me.LabelDeckAddedMasses.Name = "LabelDeckAddedMasses"
        Me.LabelDeckAddedMasses.Size = New System.Drawing.Size(13, 13)
        Me.LabelDeckAddedMasses.TabIndex = 1
        Me.LabelDeckAddedMasses.Text = "0"
        '
        'LabelDeckMassPtQty
        '
        Me.LabelDeckMassPtQty.AutoSize = True
        Me.LabelDeckMassPtQty.Location = New System.Drawing.Point(88, 35)
        Me.LabelDeckMassPtQty.Name = "LabelDeckMassPtQty"
        Me.LabelDeckMassPtQty.Size = New System.Drawing.Size(13, 13)
        Me.LabelDeckMassPtQty.TabIndex = 1
        Me.LabelDeckMassPtQty.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Added masses:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mass Points:"
        '
        'CheckBoxProjectGlobalMasses
        '
        Me.CheckBoxProjectGlobalMasses.AutoSize = True
        Me.CheckBoxProjectGlobalMasses.Location = New System.Drawing.Point(9, 158)
        Me.CheckBoxProjectGlobalMasses.Name = "CheckBoxProjectGlobalMasses"
        Me.CheckBoxProjectGlobalMasses.Size = New System.Drawing.Size(60, 17)
        Me.CheckBoxProjectGlobalMasses.TabIndex = 2
        Me.CheckBoxProjectGlobalMasses.Text = "Display"
        Me.CheckBoxProjectGlobalMasses.UseVisualStyleBackColor = True
        '
        'LabelProjectGlobalMasses
        '
        Me.LabelProjectGlobalMasses.AutoSize = True
        Me.LabelProjectGlobalMasses.Location = New System.Drawing.Point(85, 115)
        Me.LabelProjectGlobalMasses.Name = "LabelProjectGlobalMasses"
        Me.LabelProjectGlobalMasses.Size = New System.Drawing.Size(13, 13)
        Me.LabelProjectGlobalMasses.TabIndex = 1
        Me.LabelProjectGlobalMasses.Text = "0"
        '
        'LabelProjectMissingMasses
        '
        Me.LabelProjectMissingMasses.AutoSize = True
        Me.LabelProjectMissingMasses.Location = New System.Drawing.Point(85, 74)
        Me.LabelProjectMissingMasses.Name = "LabelProjectMissingMasses"
        Me.LabelProjectMissingMasses.Size = New System.Drawing.Size(13, 13)
        Me.LabelProjectMissingMasses.TabIndex = 1
        Me.LabelProjectMissingMasses.Text = "0"
        '
        'LabelGlobalGeneralMassesLocation
        '
        Me.LabelGlobalGeneralMassesLocation.AutoSize = True
        Me.LabelGlobalGeneralMassesLocation.Location = New System.Drawing.Point(8, 131)
        Me.LabelGlobalGeneralMassesLocation.Name = "LabelGlobalGeneralMassesLocation"
        Me.LabelGlobalGeneralMassesLocation.Size = New System.Drawing.Size(10, 13)
        Me.LabelGlobalGeneralMassesLocation.TabIndex = 1
        Me.LabelGlobalGeneralMassesLocation.Text = "-"
        '
        'LabelGlobalMissingMassesLocation
        '
        Me.LabelGlobalMissingMassesLocation.AutoSize = True
        Me.LabelGlobalMissingMassesLocation.Location = New System.Drawing.Point(8, 90)
        Me.LabelGlobalMissingMassesLocation.Name = "LabelGlobalMissingMassesLocation"
        Me.LabelGlobalMissingMassesLocation.Size = New System.Drawing.Size(10, 13)
        Me.LabelGlobalMissingMassesLocation.TabIndex = 1
        Me.LabelGlobalMissingMassesLocation.Text = "-"
        '
        'LabelGlobalAddedMassesLocation
        '
        Me.LabelGlobalAddedMassesLocation.AutoSize = True
        Me.LabelGlobalAddedMassesLocation.Location = New System.Drawing.Point(8, 53)
        Me.LabelGlobalAddedMassesLocation.Name = "LabelGlobalAddedMassesLocation"
        Me.LabelGlobalAddedMassesLocation.Size = New System.Drawing.Size(10, 13)
        Me.LabelGlobalAddedMassesLocation.TabIndex = 1
        Me.LabelGlobalAddedMassesLocation.Text = "-"
        '
        'LabelProjectAddedMasses
        '
        Me.LabelProjectAddedMasses.AutoSize = True
        Me.LabelProjectAddedMasses.Location = New System.Drawing.Point(85, 37)
        Me.LabelProjectAddedMasses.Name = "LabelProjectAddedMasses"
        Me.LabelProjectAddedMasses.Size = New System.Drawing.Size(13, 13)
        Me.LabelProjectAddedMasses.TabIndex = 1
        Me.LabelProjectAddedMasses.Text = "0"
        '
        'LabelGlobalMassPtQty
        '
        Me.LabelGlobalMassPtQty.AutoSize = True
        Me.LabelGlobalMassPtQty.Location = New System.Drawing.Point(85, 13)
        Me.LabelGlobalMassPtQty.Name = "LabelGlobalMassPtQty"
        Me.LabelGlobalMassPtQty.Size = New System.Drawing.Size(13, 13)
        Me.LabelGlobalMassPtQty.TabIndex = 1
        Me.LabelGlobalMassPtQty.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 115)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Global masses:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Mass Points:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Missing masses:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Added masses:"
        '
        'TabControlResult
        '
        Me.TabControlResult.Controls.Add(Me.TabPageDeck)
        Me.TabControlResult.Controls.Add(Me.TabPageGlobal)
        Me.TabControlResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlResult.Location = New System.Drawing.Point(0, 0)
        Me.TabControlResult.Name = "TabControlResult"
        Me.TabControlResult.SelectedIndex = 0
        Me.TabControlResult.Size = New System.Drawing.Size(206, 293)
        Me.TabControlResult.TabIndex = 2
        '
        'TabPageDeck
        '
        Me.TabPageDeck.Controls.Add(Me.CheckBoxDeckGeneralMasses)
        Me.TabPageDeck.Controls.Add(Me.Label1)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckGeneralMasses)
        Me.TabPageDeck.Controls.Add(Me.Label2)
        Me.TabPageDeck.Controls.Add(Me.Label4)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckGlobalMassesLocation)
        Me.TabPageDeck.Controls.Add(Me.LabelCurrentDeckName)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckMissingMasses)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckMassPtQty)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckMissingMassesLocation)
        Me.TabPageDeck.Controls.Add(Me.Label3)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckAddedMasses)
        Me.TabPageDeck.Controls.Add(Me.LabelDeckAddedMassesLocation)
        Me.TabPageDeck.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDeck.Name = "TabPageDeck"
        Me.TabPageDeck.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDeck.Size = New System.Drawing.Size(198, 267)
        Me.TabPageDeck.TabIndex = 0
        Me.TabPageDeck.Text = "Deck"
        Me.TabPageDeck.UseVisualStyleBackColor = True
        '
        'LabelCurrentDeckName
        '
        Me.LabelCurrentDeckName.AutoSize = True
        Me.LabelCurrentDeckName.Location = New System.Drawing.Point(6, 12)
        Me.LabelCurrentDeckName.Name = "LabelCurrentDeckName"
        Me.LabelCurrentDeckName.Size = New System.Drawing.Size(10, 13)
        Me.LabelCurrentDeckName.TabIndex = 1
        Me.LabelCurrentDeckName.Text = "-"
        '
        'TabPageGlobal
        '
        Me.TabPageGlobal.Controls.Add(Me.CheckBoxProjectGlobalMasses)
        Me.TabPageGlobal.Controls.Add(Me.Label5)
        Me.TabPageGlobal.Controls.Add(Me.LabelProjectGlobalMasses)
        Me.TabPageGlobal.Controls.Add(Me.LabelProjectMissingMasses)
        Me.TabPageGlobal.Controls.Add(Me.LabelGlobalGeneralMassesLocation)
        Me.TabPageGlobal.Controls.Add(Me.LabelGlobalMissingMassesLocation)
        Me.TabPageGlobal.Controls.Add(Me.Label6)
        Me.TabPageGlobal.Controls.Add(Me.LabelGlobalAddedMassesLocation)
        Me.TabPageGlobal.Controls.Add(Me.Label13)
        Me.TabPageGlobal.Controls.Add(Me.LabelProjectAddedMasses)
        Me.TabPageGlobal.Controls.Add(Me.Label14)
        Me.TabPageGlobal.Controls.Add(Me.LabelGlobalMassPtQty)
        Me.TabPageGlobal.Location = New System.Drawing.Point(4, 22)
        Me.TabPageGlobal.Name = "TabPageGlobal"
        Me.TabPageGlobal.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageGlobal.Size = New System.Drawing.Size(198, 267)
        Me.TabPageGlobal.TabIndex = 1
        Me.TabPageGlobal.Text = "Global"
        Me.TabPageGlobal.UseVisualStyleBackColor = True
        '
        'LWS_ResultPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControlResult)
        Me.Name = "LWS_ResultPanel"
        Me.Size = New System.Drawing.Size(206, 293)
        Me.TabControlResult.ResumeLayout(False)
        Me.TabPageDeck.ResumeLayout(False)
        Me.TabPageDeck.PerformLayout()
        Me.TabPageGlobal.ResumeLayout(False)
        Me.TabPageGlobal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelGlobalMassPtQty As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents LabelProjectGlobalMasses As Label
    Friend WithEvents LabelProjectMissingMasses As Label
    Friend WithEvents LabelProjectAddedMasses As Label
    Friend WithEvents LabelDeckGeneralMasses As Label
    Friend WithEvents LabelDeckMissingMasses As Label
    Friend WithEvents LabelDeckAddedMasses As Label
    Friend WithEvents LabelDeckMassPtQty As Label
    Friend WithEvents LabelGlobalAddedMassesLocation As Label
    Friend WithEvents LabelGlobalGeneralMassesLocation As Label
    Friend WithEvents LabelGlobalMissingMassesLocation As Label
    Friend WithEvents LabelDeckGlobalMassesLocation As Label
    Friend WithEvents LabelDeckMissingMassesLocation As Label
    Friend WithEvents LabelDeckAddedMassesLocation As Label
    Friend WithEvents CheckBoxDeckGeneralMasses As CheckBox
    Friend WithEvents CheckBoxProjectGlobalMasses As CheckBox
    Friend WithEvents TabControlResult As TabControl
    Friend WithEvents TabPageDeck As TabPage
    Friend WithEvents LabelCurrentDeckName As Label
    Friend WithEvents TabPageGlobal As TabPage
End Class
