<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.Guid("34EF3DA5-3399-4F79-B8C1-05036A83B4A2")>
Partial Class LWS_MagicToolBarPanel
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
        Me.MainTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBoxOpen = New System.Windows.Forms.PictureBox()
        Me.PictureBoxSave = New System.Windows.Forms.PictureBox()
        Me.PictureBoxRefresh = New System.Windows.Forms.PictureBox()
        Me.PictureBoxAddMP = New System.Windows.Forms.PictureBox()
        Me.PictureBoxEditMassPoint = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMoveMP = New System.Windows.Forms.PictureBox()
        Me.PictureBoxSelectMP = New System.Windows.Forms.PictureBox()
        Me.PictureBoxAnnotations = New System.Windows.Forms.PictureBox()
        Me.PictureBoxUnselectAll = New System.Windows.Forms.PictureBox()
        Me.PictureBoxVisualReport = New System.Windows.Forms.PictureBox()
        Me.PictureBoxOptions = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.MainTableLayoutPanel.SuspendLayout()
        CType(Me.PictureBoxOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxAddMP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxEditMassPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMoveMP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSelectMP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxAnnotations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxUnselectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxVisualReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTableLayoutPanel
        '
        Me.MainTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainTableLayoutPanel.ColumnCount = 1
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxOpen, 0, 0)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxSave, 0, 1)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxRefresh, 0, 2)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxAddMP, 0, 3)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxEditMassPoint, 0, 4)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxMoveMP, 0, 5)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxSelectMP, 0, 6)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxAnnotations, 0, 7)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxUnselectAll, 0, 8)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxVisualReport, 0, 9)
        Me.MainTableLayoutPanel.Controls.Add(Me.PictureBoxOptions, 0, 10)
        Me.MainTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainTableLayoutPanel.MinimumSize = New System.Drawing.Size(40, 0)
        Me.MainTableLayoutPanel.Name = "MainTableLayoutPanel"
        Me.MainTableLayoutPanel.RowCount = 11
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainTableLayoutPanel.Size = New System.Drawing.Size(45, 549)
        Me.MainTableLayoutPanel.TabIndex = 0
        '
        'PictureBoxOpen
        '
        Me.PictureBoxOpen.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_Open_32
        Me.PictureBoxOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxOpen.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxOpen.Name = "PictureBoxOpen"
        Me.PictureBoxOpen.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxOpen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxOpen.TabIndex = 0
        Me.PictureBoxOpen.TabStop = False
        '
        'PictureBoxSave
        '
        Me.PictureBoxSave.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_Save_32
        Me.PictureBoxSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxSave.ImageLocation = ""
        Me.PictureBoxSave.Location = New System.Drawing.Point(3, 52)
        Me.PictureBoxSave.Name = "PictureBoxSave"
        Me.PictureBoxSave.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxSave.TabIndex = 0
        Me.PictureBoxSave.TabStop = False
        '
        'PictureBoxRefresh
        '
        Me.PictureBoxRefresh.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_Refresh_32
        Me.PictureBoxRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxRefresh.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxRefresh.Location = New System.Drawing.Point(3, 101)
        Me.PictureBoxRefresh.Name = "PictureBoxRefresh"
        Me.PictureBoxRefresh.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxRefresh.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxRefresh.TabIndex = 0
        Me.PictureBoxRefresh.TabStop = False
        '
        'PictureBoxAddMP
        '
        Me.PictureBoxAddMP.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_AddMassPoint_32
        Me.PictureBoxAddMP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxAddMP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxAddMP.ImageLocation = ""
        Me.PictureBoxAddMP.Location = New System.Drawing.Point(3, 150)
        Me.PictureBoxAddMP.Name = "PictureBoxAddMP"
        Me.PictureBoxAddMP.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxAddMP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxAddMP.TabIndex = 0
        Me.PictureBoxAddMP.TabStop = False
        '
        'PictureBoxEditMassPoint
        '
        Me.PictureBoxEditMassPoint.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_EditMassPoint_32
        Me.PictureBoxEditMassPoint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxEditMassPoint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxEditMassPoint.ImageLocation = ""
        Me.PictureBoxEditMassPoint.Location = New System.Drawing.Point(3, 199)
        Me.PictureBoxEditMassPoint.Name = "PictureBoxEditMassPoint"
        Me.PictureBoxEditMassPoint.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxEditMassPoint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxEditMassPoint.TabIndex = 0
        Me.PictureBoxEditMassPoint.TabStop = False
        '
        'PictureBoxMoveMP
        '
        Me.PictureBoxMoveMP.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_Move_32
        Me.PictureBoxMoveMP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxMoveMP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxMoveMP.ImageLocation = ""
        Me.PictureBoxMoveMP.Location = New System.Drawing.Point(3, 248)
        Me.PictureBoxMoveMP.Name = "PictureBoxMoveMP"
        Me.PictureBoxMoveMP.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxMoveMP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxMoveMP.TabIndex = 0
        Me.PictureBoxMoveMP.TabStop = False
        '
        'PictureBoxSelectMP
        '
        Me.PictureBoxSelectMP.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_Select_32
        Me.PictureBoxSelectMP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxSelectMP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxSelectMP.ImageLocation = ""
        Me.PictureBoxSelectMP.Location = New System.Drawing.Point(3, 297)
        Me.PictureBoxSelectMP.Name = "PictureBoxSelectMP"
        Me.PictureBoxSelectMP.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxSelectMP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxSelectMP.TabIndex = 0
        Me.PictureBoxSelectMP.TabStop = False
        '
        'PictureBoxAnnotations
        '
        Me.PictureBoxAnnotations.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_ShowAnnotations_32
        Me.PictureBoxAnnotations.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxAnnotations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxAnnotations.Location = New System.Drawing.Point(3, 346)
        Me.PictureBoxAnnotations.Name = "PictureBoxAnnotations"
        Me.PictureBoxAnnotations.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxAnnotations.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxAnnotations.TabIndex = 0
        Me.PictureBoxAnnotations.TabStop = False
        '
        'PictureBoxUnselectAll
        '
        Me.PictureBoxUnselectAll.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_UnselectAll_32
        Me.PictureBoxUnselectAll.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxUnselectAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxUnselectAll.Location = New System.Drawing.Point(3, 395)
        Me.PictureBoxUnselectAll.Name = "PictureBoxUnselectAll"
        Me.PictureBoxUnselectAll.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxUnselectAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxUnselectAll.TabIndex = 0
        Me.PictureBoxUnselectAll.TabStop = False
        '
        'PictureBoxVisualReport
        '
        Me.PictureBoxVisualReport.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_VisualReport_32
        Me.PictureBoxVisualReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxVisualReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxVisualReport.ImageLocation = ""
        Me.PictureBoxVisualReport.Location = New System.Drawing.Point(3, 444)
        Me.PictureBoxVisualReport.Name = "PictureBoxVisualReport"
        Me.PictureBoxVisualReport.Size = New System.Drawing.Size(39, 43)
        Me.PictureBoxVisualReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxVisualReport.TabIndex = 0
        Me.PictureBoxVisualReport.TabStop = False
        '
        'PictureBoxOptions
        '
        Me.PictureBoxOptions.BackgroundImage = Global.LightweightSurvey.My.Resources.Resources.MSP_Options32
        Me.PictureBoxOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBoxOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxOptions.ImageLocation = ""
        Me.PictureBoxOptions.Location = New System.Drawing.Point(3, 493)
        Me.PictureBoxOptions.Name = "PictureBoxOptions"
        Me.PictureBoxOptions.Size = New System.Drawing.Size(39, 53)
        Me.PictureBoxOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxOptions.TabIndex = 0
        Me.PictureBoxOptions.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Fichier Rhino|*.3dm"
        '
        'LWS_MagicToolBarPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainTableLayoutPanel)
        Me.MaximumSize = New System.Drawing.Size(2000, 2000)
        Me.MinimumSize = New System.Drawing.Size(45, 0)
        Me.Name = "LWS_MagicToolBarPanel"
        Me.Size = New System.Drawing.Size(45, 549)
        Me.MainTableLayoutPanel.ResumeLayout(False)
        CType(Me.PictureBoxOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAddMP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxEditMassPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMoveMP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSelectMP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAnnotations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxUnselectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxVisualReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainTableLayoutPanel As TableLayoutPanel
    Friend WithEvents PictureBoxOpen As PictureBox
    Friend WithEvents PictureBoxSave As PictureBox
    Friend WithEvents PictureBoxRefresh As PictureBox
    Friend WithEvents PictureBoxAddMP As PictureBox
    Friend WithEvents PictureBoxSelectMP As PictureBox
    Friend WithEvents PictureBoxMoveMP As PictureBox
    Friend WithEvents PictureBoxAnnotations As PictureBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents PictureBoxUnselectAll As PictureBox
    Friend WithEvents PictureBoxEditMassPoint As PictureBox
    Friend WithEvents PictureBoxVisualReport As PictureBox
    Friend WithEvents PictureBoxOptions As PictureBox
End Class
