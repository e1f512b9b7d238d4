<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumericUpDownWithButton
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
        ButtonSelect = New System.Windows.Forms.Button()
        _NumericUpDown = New System.Windows.Forms.NumericUpDown()
        CType(_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' ButtonSelect
        ' 
        ButtonSelect.Enabled = False
        ButtonSelect.Location = New Point(110, 0)
        ButtonSelect.Name = "ButtonSelect"
        ButtonSelect.Size = New Size(50, 50)
        ButtonSelect.TabIndex = 2
        ButtonSelect.Text = "Select"
        ButtonSelect.UseVisualStyleBackColor = True
        ' 
        ' _NumericUpDown
        ' 
        _NumericUpDown.Location = New Point(3, 17)
        _NumericUpDown.Maximum = New Decimal(New Integer() {-469762049, -590869294, 5421010, 0})
        _NumericUpDown.Minimum = New Decimal(New Integer() {-402653185, -1613725636, 54210108, Integer.MinValue})
        _NumericUpDown.Name = "_NumericUpDown"
        _NumericUpDown.Size = New Size(101, 20)
        _NumericUpDown.TabIndex = 3
        ' 
        ' NumericUpDownWithButton
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Controls.Add(_NumericUpDown)
        Controls.Add(ButtonSelect)
        Name = "NumericUpDownWithButton"
        Size = New Size(160, 50)
        CType(_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents ButtonSelect As Button
    Friend WithEvents _NumericUpDown As NumericUpDown
End Class
