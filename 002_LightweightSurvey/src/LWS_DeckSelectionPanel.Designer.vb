<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_DeckSelectionPanel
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
        Me.FLP_DecksButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'FLP_DecksButtons
        '
        Me.FLP_DecksButtons.AutoScroll = True
        Me.FLP_DecksButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLP_DecksButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_DecksButtons.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_DecksButtons.Location = New System.Drawing.Point(0, 0)
        Me.FLP_DecksButtons.Name = "FLP_DecksButtons"
        Me.FLP_DecksButtons.Size = New System.Drawing.Size(161, 757)
        Me.FLP_DecksButtons.TabIndex = 0
        '
        'LWS_DeckSelectionPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FLP_DecksButtons)
        Me.Name = "LWS_DeckSelectionPanel"
        Me.Size = New System.Drawing.Size(161, 757)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FLP_DecksButtons As FlowLayoutPanel
End Class
