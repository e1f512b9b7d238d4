<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_GetLocationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LWS_GetLocationForm))
        Me.PictureBoxSelectPoint = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPickLineCenter = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPickRectangleCenter = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.PictureBoxSelectPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPickLineCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPickRectangleCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBoxSelectPoint
        '
        Me.PictureBoxSelectPoint.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxSelectPoint.BackgroundImage = My.Resources.CenterPoint2
        Me.PictureBoxSelectPoint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxSelectPoint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxSelectPoint.Location = New System.Drawing.Point(24, 3)
        Me.PictureBoxSelectPoint.Name = "PictureBoxSelectPoint"
        Me.PictureBoxSelectPoint.Size = New System.Drawing.Size(120, 120)
        Me.PictureBoxSelectPoint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxSelectPoint.TabIndex = 0
        Me.PictureBoxSelectPoint.TabStop = False
        '
        'PictureBoxPickLineCenter
        '
        Me.PictureBoxPickLineCenter.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxPickLineCenter.BackgroundImage = My.Resources.CenterLine2
        Me.PictureBoxPickLineCenter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxPickLineCenter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxPickLineCenter.Location = New System.Drawing.Point(150, 3)
        Me.PictureBoxPickLineCenter.Name = "PictureBoxPickLineCenter"
        Me.PictureBoxPickLineCenter.Size = New System.Drawing.Size(80, 120)
        Me.PictureBoxPickLineCenter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxPickLineCenter.TabIndex = 0
        Me.PictureBoxPickLineCenter.TabStop = False
        '
        'PictureBoxPickRectangleCenter
        '
        Me.PictureBoxPickRectangleCenter.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxPickRectangleCenter.BackgroundImage = My.Resources.CenterRectangle2
        Me.PictureBoxPickRectangleCenter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxPickRectangleCenter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxPickRectangleCenter.Location = New System.Drawing.Point(236, 3)
        Me.PictureBoxPickRectangleCenter.Name = "PictureBoxPickRectangleCenter"
        Me.PictureBoxPickRectangleCenter.Size = New System.Drawing.Size(80, 120)
        Me.PictureBoxPickRectangleCenter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxPickRectangleCenter.TabIndex = 0
        Me.PictureBoxPickRectangleCenter.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.PictureBoxPickRectangleCenter)
        Me.FlowLayoutPanel1.Controls.Add(Me.PictureBoxPickLineCenter)
        Me.FlowLayoutPanel1.Controls.Add(Me.PictureBoxSelectPoint)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(319, 145)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'LWS_GetLocationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(319, 145)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LWS_GetLocationForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pick Mass Point Location"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        CType(Me.PictureBoxSelectPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPickLineCenter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPickRectangleCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBoxSelectPoint As PictureBox
    Friend WithEvents PictureBoxPickLineCenter As PictureBox
    Friend WithEvents PictureBoxPickRectangleCenter As PictureBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
End Class
