<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextBoxWithButton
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
        _TextBox = New System.Windows.Forms.TextBox()
        ButtonSelect = New System.Windows.Forms.Button()
        SuspendLayout()
        ' 
        ' _TextBox
        ' 
        _TextBox.Location = New Point(3, 15)
        _TextBox.Name = "_TextBox"
        _TextBox.Size = New Size(100, 20)
        _TextBox.TabIndex = 0
        ' 
        ' ButtonSelect
        ' 
        ButtonSelect.Enabled = False
        ButtonSelect.Location = New Point(110, 0)
        ButtonSelect.Name = "ButtonSelect"
        ButtonSelect.Size = New Size(50, 50)
        ButtonSelect.TabIndex = 1
        ButtonSelect.Text = "Select"
        ButtonSelect.UseVisualStyleBackColor = True
        ' 
        ' TextBoxWithButton
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Controls.Add(ButtonSelect)
        Controls.Add(_TextBox)
        Name = "TextBoxWithButton"
        Size = New Size(160, 50)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents _TextBox As TextBox
    Friend WithEvents ButtonSelect As Button
End Class
