<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_AddDeckForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxName = New System.Windows.Forms.TextBox()
        Me.NumericUpDownHeightOH = New System.Windows.Forms.NumericUpDown()
        Me.ComboBoxLayers = New System.Windows.Forms.ComboBox()
        Me.ButtonPickOrigin = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelOrigin = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxDeckRooms = New System.Windows.Forms.GroupBox()
        Me.ButtonScanLayer = New System.Windows.Forms.Button()
        Me.ListBoxDeckRooms = New System.Windows.Forms.ListBox()
        Me.ButtonRemoveRoom = New System.Windows.Forms.Button()
        Me.ButtonAddRoom = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownHeightOH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxDeckRooms.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Height /OH"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Layer"
        '
        'TextBoxName
        '
        Me.TextBoxName.Location = New System.Drawing.Point(96, 6)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(175, 20)
        Me.TextBoxName.TabIndex = 4
        '
        'NumericUpDownHeightOH
        '
        Me.NumericUpDownHeightOH.Location = New System.Drawing.Point(96, 37)
        Me.NumericUpDownHeightOH.Maximum = New Decimal(New Integer() {-1981284353, -1966660860, 0, 0})
        Me.NumericUpDownHeightOH.Minimum = New Decimal(New Integer() {-1981284353, -1966660860, 0, -2147483648})
        Me.NumericUpDownHeightOH.Name = "NumericUpDownHeightOH"
        Me.NumericUpDownHeightOH.Size = New System.Drawing.Size(175, 20)
        Me.NumericUpDownHeightOH.TabIndex = 5
        Me.NumericUpDownHeightOH.ThousandsSeparator = True
        '
        'ComboBoxLayers
        '
        Me.ComboBoxLayers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLayers.FormattingEnabled = True
        Me.ComboBoxLayers.Location = New System.Drawing.Point(51, 100)
        Me.ComboBoxLayers.Name = "ComboBoxLayers"
        Me.ComboBoxLayers.Size = New System.Drawing.Size(220, 21)
        Me.ComboBoxLayers.TabIndex = 6
        '
        'ButtonPickOrigin
        '
        Me.ButtonPickOrigin.Location = New System.Drawing.Point(52, 65)
        Me.ButtonPickOrigin.Name = "ButtonPickOrigin"
        Me.ButtonPickOrigin.Size = New System.Drawing.Size(68, 23)
        Me.ButtonPickOrigin.TabIndex = 9
        Me.ButtonPickOrigin.Text = "Change..."
        Me.ButtonPickOrigin.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Origin"
        '
        'LabelOrigin
        '
        Me.LabelOrigin.AutoSize = True
        Me.LabelOrigin.Location = New System.Drawing.Point(126, 70)
        Me.LabelOrigin.Name = "LabelOrigin"
        Me.LabelOrigin.Size = New System.Drawing.Size(22, 13)
        Me.LabelOrigin.TabIndex = 10
        Me.LabelOrigin.Text = "0,0"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(146, 137)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(131, 64)
        Me.ButtonOK.TabIndex = 11
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(9, 137)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(131, 64)
        Me.ButtonCancel.TabIndex = 11
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxDeckRooms
        '
        Me.GroupBoxDeckRooms.Controls.Add(Me.ButtonScanLayer)
        Me.GroupBoxDeckRooms.Controls.Add(Me.ListBoxDeckRooms)
        Me.GroupBoxDeckRooms.Controls.Add(Me.ButtonRemoveRoom)
        Me.GroupBoxDeckRooms.Controls.Add(Me.ButtonAddRoom)
        Me.GroupBoxDeckRooms.Location = New System.Drawing.Point(293, 9)
        Me.GroupBoxDeckRooms.Name = "GroupBoxDeckRooms"
        Me.GroupBoxDeckRooms.Size = New System.Drawing.Size(217, 192)
        Me.GroupBoxDeckRooms.TabIndex = 12
        Me.GroupBoxDeckRooms.TabStop = False
        Me.GroupBoxDeckRooms.Text = "Deck Rooms"
        '
        'ButtonScanLayer
        '
        Me.ButtonScanLayer.Location = New System.Drawing.Point(137, 20)
        Me.ButtonScanLayer.Name = "ButtonScanLayer"
        Me.ButtonScanLayer.Size = New System.Drawing.Size(72, 23)
        Me.ButtonScanLayer.TabIndex = 3
        Me.ButtonScanLayer.Text = "Scan Layer"
        Me.ButtonScanLayer.UseVisualStyleBackColor = True
        '
        'ListBoxDeckRooms
        '
        Me.ListBoxDeckRooms.FormattingEnabled = True
        Me.ListBoxDeckRooms.Location = New System.Drawing.Point(7, 50)
        Me.ListBoxDeckRooms.Name = "ListBoxDeckRooms"
        Me.ListBoxDeckRooms.Size = New System.Drawing.Size(202, 134)
        Me.ListBoxDeckRooms.TabIndex = 2
        '
        'ButtonRemoveRoom
        '
        Me.ButtonRemoveRoom.Location = New System.Drawing.Point(73, 20)
        Me.ButtonRemoveRoom.Name = "ButtonRemoveRoom"
        Me.ButtonRemoveRoom.Size = New System.Drawing.Size(60, 23)
        Me.ButtonRemoveRoom.TabIndex = 1
        Me.ButtonRemoveRoom.Text = "Remove"
        Me.ButtonRemoveRoom.UseVisualStyleBackColor = True
        '
        'ButtonAddRoom
        '
        Me.ButtonAddRoom.Location = New System.Drawing.Point(7, 20)
        Me.ButtonAddRoom.Name = "ButtonAddRoom"
        Me.ButtonAddRoom.Size = New System.Drawing.Size(60, 23)
        Me.ButtonAddRoom.TabIndex = 0
        Me.ButtonAddRoom.Text = "Add"
        Me.ButtonAddRoom.UseVisualStyleBackColor = True
        '
        'LWS_AddDeckForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(514, 204)
        Me.Controls.Add(Me.GroupBoxDeckRooms)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelOrigin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ButtonPickOrigin)
        Me.Controls.Add(Me.ComboBoxLayers)
        Me.Controls.Add(Me.NumericUpDownHeightOH)
        Me.Controls.Add(Me.TextBoxName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LWS_AddDeckForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Add Deck"
        Me.TopMost = True
        CType(Me.NumericUpDownHeightOH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxDeckRooms.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents TextBoxName As Windows.Forms.TextBox
    Friend WithEvents NumericUpDownHeightOH As Windows.Forms.NumericUpDown
    Friend WithEvents ComboBoxLayers As Windows.Forms.ComboBox
    Friend WithEvents ButtonPickOrigin As Windows.Forms.Button
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents LabelOrigin As Windows.Forms.Label
    Friend WithEvents ButtonOK As Windows.Forms.Button
    Friend WithEvents ButtonCancel As Windows.Forms.Button
    Friend WithEvents GroupBoxDeckRooms As Windows.Forms.GroupBox
    Friend WithEvents ListBoxDeckRooms As Windows.Forms.ListBox
    Friend WithEvents ButtonRemoveRoom As Windows.Forms.Button
    Friend WithEvents ButtonAddRoom As Windows.Forms.Button
    Friend WithEvents ButtonScanLayer As Windows.Forms.Button
End Class
