<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_VisualReportForm
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LWS_VisualReportForm))
        Me.MenuStripVisualReport = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_HTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_XLSX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel_VR = New System.Windows.Forms.Panel()
        Me.MenuStripVisualReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStripVisualReport
        '
        Me.MenuStripVisualReport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_File})
        Me.MenuStripVisualReport.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripVisualReport.Name = "MenuStripVisualReport"
        Me.MenuStripVisualReport.Size = New System.Drawing.Size(1207, 24)
        Me.MenuStripVisualReport.TabIndex = 0
        Me.MenuStripVisualReport.Text = "Menu"
        '
        'ToolStripMenuItem_File
        '
        Me.ToolStripMenuItem_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_SaveAs, Me.ToolStripMenuItem_Print})
        Me.ToolStripMenuItem_File.Name = "ToolStripMenuItem_File"
        Me.ToolStripMenuItem_File.Size = New System.Drawing.Size(37, 20)
        Me.ToolStripMenuItem_File.Text = "File"
        '
        'ToolStripMenuItem_SaveAs
        '
        Me.ToolStripMenuItem_SaveAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_HTML, Me.ToolStripMenuItem_XLSX, Me.ToolStripMenuItem_CSV})
        Me.ToolStripMenuItem_SaveAs.Name = "ToolStripMenuItem_SaveAs"
        Me.ToolStripMenuItem_SaveAs.Size = New System.Drawing.Size(114, 22)
        Me.ToolStripMenuItem_SaveAs.Text = "Save As"
        '
        'ToolStripMenuItem_HTML
        '
        Me.ToolStripMenuItem_HTML.Name = "ToolStripMenuItem_HTML"
        Me.ToolStripMenuItem_HTML.Size = New System.Drawing.Size(102, 22)
        Me.ToolStripMenuItem_HTML.Text = ".html"
        '
        'ToolStripMenuItem_XLSX
        '
        Me.ToolStripMenuItem_XLSX.Name = "ToolStripMenuItem_XLSX"
        Me.ToolStripMenuItem_XLSX.Size = New System.Drawing.Size(102, 22)
        Me.ToolStripMenuItem_XLSX.Text = ".xlsx"
        '
        'ToolStripMenuItem_CSV
        '
        Me.ToolStripMenuItem_CSV.Name = "ToolStripMenuItem_CSV"
        Me.ToolStripMenuItem_CSV.Size = New System.Drawing.Size(102, 22)
        Me.ToolStripMenuItem_CSV.Text = ".csv"
        '
        'ToolStripMenuItem_Print
        '
        Me.ToolStripMenuItem_Print.Name = "ToolStripMenuItem_Print"
        Me.ToolStripMenuItem_Print.Size = New System.Drawing.Size(114, 22)
        Me.ToolStripMenuItem_Print.Text = "Print"
        '
        'Panel_VR
        '
        Me.Panel_VR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_VR.Location = New System.Drawing.Point(0, 24)
        Me.Panel_VR.Name = "Panel_VR"
        Me.Panel_VR.Size = New System.Drawing.Size(1207, 525)
        Me.Panel_VR.TabIndex = 1
        '
        'LWS_VisualReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1207, 549)
        Me.Controls.Add(Me.Panel_VR)
        Me.Controls.Add(Me.MenuStripVisualReport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStripVisualReport
        Me.Name = "LWS_VisualReportForm"
        Me.Text = "Mass Summary Project - Visual Report"
        Me.MenuStripVisualReport.ResumeLayout(False)
        Me.MenuStripVisualReport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStripVisualReport As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_XLSX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_CSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_HTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_VR As Panel
End Class
