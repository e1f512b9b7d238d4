<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_SelectedMPPanel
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBoxAddMassData = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxQty = New System.Windows.Forms.TextBox()
        Me.FLP_Pictures = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxMassType = New System.Windows.Forms.TextBox()
        Me.TextBoxZOffsetToDeck = New System.Windows.Forms.TextBox()
        Me.TextBoxLocation = New System.Windows.Forms.TextBox()
        Me.TextBoxUnitaryMass = New System.Windows.Forms.TextBox()
        Me.TextBoxMass = New System.Windows.Forms.TextBox()
        Me.TextBoxFormula = New System.Windows.Forms.TextBox()
        Me.LabelMultiplierType = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxRoomName = New System.Windows.Forms.TextBox()
        Me.TextBoxName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelOffest = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStripPicture = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExplorePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeletePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxAddMassData.SuspendLayout()
        Me.ContextMenuStripPicture.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxAddMassData
        '
        Me.GroupBoxAddMassData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label5)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxQty)
        Me.GroupBoxAddMassData.Controls.Add(Me.FLP_Pictures)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label7)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label3)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label6)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxMassType)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxZOffsetToDeck)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxLocation)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxUnitaryMass)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxMass)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxFormula)
        Me.GroupBoxAddMassData.Controls.Add(Me.LabelMultiplierType)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label4)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxRoomName)
        Me.GroupBoxAddMassData.Controls.Add(Me.TextBoxName)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label9)
        Me.GroupBoxAddMassData.Controls.Add(Me.LabelOffest)
        Me.GroupBoxAddMassData.Controls.Add(Me.Label1)
        Me.GroupBoxAddMassData.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxAddMassData.Name = "GroupBoxAddMassData"
        Me.GroupBoxAddMassData.Size = New System.Drawing.Size(180, 348)
        Me.GroupBoxAddMassData.TabIndex = 2
        Me.GroupBoxAddMassData.TabStop = False
        Me.GroupBoxAddMassData.Text = "MassPoint Information"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Quantity"
        '
        'TextBoxQty
        '
        Me.TextBoxQty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxQty.Location = New System.Drawing.Point(61, 151)
        Me.TextBoxQty.Name = "TextBoxQty"
        Me.TextBoxQty.ReadOnly = True
        Me.TextBoxQty.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxQty.TabIndex = 4
        '
        'FLP_Pictures
        '
        Me.FLP_Pictures.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FLP_Pictures.AutoScroll = True
        Me.FLP_Pictures.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.FLP_Pictures.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FLP_Pictures.Location = New System.Drawing.Point(5, 255)
        Me.FLP_Pictures.Name = "FLP_Pictures"
        Me.FLP_Pictures.Size = New System.Drawing.Size(167, 87)
        Me.FLP_Pictures.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Unitary Mass (kg)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 232)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Mass (kg)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 206)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Formula"
        '
        'TextBoxMassType
        '
        Me.TextBoxMassType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMassType.Location = New System.Drawing.Point(61, 125)
        Me.TextBoxMassType.Name = "TextBoxMassType"
        Me.TextBoxMassType.ReadOnly = True
        Me.TextBoxMassType.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxMassType.TabIndex = 4
        '
        'TextBoxZOffsetToDeck
        '
        Me.TextBoxZOffsetToDeck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxZOffsetToDeck.Location = New System.Drawing.Point(61, 99)
        Me.TextBoxZOffsetToDeck.Name = "TextBoxZOffsetToDeck"
        Me.TextBoxZOffsetToDeck.ReadOnly = True
        Me.TextBoxZOffsetToDeck.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxZOffsetToDeck.TabIndex = 4
        '
        'TextBoxLocation
        '
        Me.TextBoxLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxLocation.Location = New System.Drawing.Point(61, 73)
        Me.TextBoxLocation.Name = "TextBoxLocation"
        Me.TextBoxLocation.ReadOnly = True
        Me.TextBoxLocation.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxLocation.TabIndex = 4
        '
        'TextBoxUnitaryMass
        '
        Me.TextBoxUnitaryMass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxUnitaryMass.Location = New System.Drawing.Point(98, 177)
        Me.TextBoxUnitaryMass.Name = "TextBoxUnitaryMass"
        Me.TextBoxUnitaryMass.ReadOnly = True
        Me.TextBoxUnitaryMass.Size = New System.Drawing.Size(76, 20)
        Me.TextBoxUnitaryMass.TabIndex = 4
        '
        'TextBoxMass
        '
        Me.TextBoxMass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMass.Location = New System.Drawing.Point(61, 229)
        Me.TextBoxMass.Name = "TextBoxMass"
        Me.TextBoxMass.ReadOnly = True
        Me.TextBoxMass.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxMass.TabIndex = 4
        '
        'TextBoxFormula
        '
        Me.TextBoxFormula.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFormula.Location = New System.Drawing.Point(61, 203)
        Me.TextBoxFormula.Name = "TextBoxFormula"
        Me.TextBoxFormula.ReadOnly = True
        Me.TextBoxFormula.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxFormula.TabIndex = 4
        '
        'LabelMultiplierType
        '
        Me.LabelMultiplierType.AutoSize = True
        Me.LabelMultiplierType.Location = New System.Drawing.Point(3, 128)
        Me.LabelMultiplierType.Name = "LabelMultiplierType"
        Me.LabelMultiplierType.Size = New System.Drawing.Size(59, 13)
        Me.LabelMultiplierType.TabIndex = 3
        Me.LabelMultiplierType.Text = "Mass Type"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Location"
        '
        'TextBoxRoomName
        '
        Me.TextBoxRoomName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxRoomName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TextBoxRoomName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TextBoxRoomName.Location = New System.Drawing.Point(61, 47)
        Me.TextBoxRoomName.Name = "TextBoxRoomName"
        Me.TextBoxRoomName.ReadOnly = True
        Me.TextBoxRoomName.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxRoomName.TabIndex = 2
        '
        'TextBoxName
        '
        Me.TextBoxName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TextBoxName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.RecentlyUsedList
        Me.TextBoxName.Location = New System.Drawing.Point(60, 21)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.ReadOnly = True
        Me.TextBoxName.Size = New System.Drawing.Size(113, 20)
        Me.TextBoxName.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Room"
        '
        'LabelOffest
        '
        Me.LabelOffest.AutoSize = True
        Me.LabelOffest.Location = New System.Drawing.Point(4, 102)
        Me.LabelOffest.Name = "LabelOffest"
        Me.LabelOffest.Size = New System.Drawing.Size(35, 13)
        Me.LabelOffest.TabIndex = 1
        Me.LabelOffest.Text = "Offset"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name"
        '
        'ContextMenuStripPicture
        '
        Me.ContextMenuStripPicture.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExplorePictureToolStripMenuItem, Me.DeletePictureToolStripMenuItem})
        Me.ContextMenuStripPicture.Name = "ContextMenuStripPicture"
        Me.ContextMenuStripPicture.Size = New System.Drawing.Size(113, 48)
        '
        'ExplorePictureToolStripMenuItem
        '
        Me.ExplorePictureToolStripMenuItem.Name = "ExplorePictureToolStripMenuItem"
        Me.ExplorePictureToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ExplorePictureToolStripMenuItem.Text = "Explore"
        '
        'DeletePictureToolStripMenuItem
        '
        Me.DeletePictureToolStripMenuItem.Name = "DeletePictureToolStripMenuItem"
        Me.DeletePictureToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.DeletePictureToolStripMenuItem.Text = "Delete"
        '
        'LWS_SelectedMPPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxAddMassData)
        Me.Name = "LWS_SelectedMPPanel"
        Me.Size = New System.Drawing.Size(186, 354)
        Me.GroupBoxAddMassData.ResumeLayout(False)
        Me.GroupBoxAddMassData.PerformLayout()
        Me.ContextMenuStripPicture.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxAddMassData As GroupBox
    Friend WithEvents TextBoxName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxLocation As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBoxFormula As TextBox
    Friend WithEvents TextBoxRoomName As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents LabelOffest As Label
    Friend WithEvents LabelMultiplierType As Label
    Friend WithEvents ContextMenuStripPicture As ContextMenuStrip
    Friend WithEvents ExplorePictureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeletePictureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxQty As TextBox
    Friend WithEvents TextBoxZOffsetToDeck As TextBox
    Friend WithEvents TextBoxMassType As TextBox
    Friend WithEvents TextBoxMass As TextBox
    Friend WithEvents FLP_Pictures As FlowLayoutPanel
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBoxUnitaryMass As TextBox
End Class
