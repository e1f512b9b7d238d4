<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_SetMassPointsParamsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LWS_SetMassPointsParamsForm))
        Me.FileSystemWatcherImg = New System.IO.FileSystemWatcher()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.FLP_Pictures = New System.Windows.Forms.FlowLayoutPanel()
        Me.PictureBoxStartCamera = New System.Windows.Forms.PictureBox()
        Me.ButtonImportPicture = New System.Windows.Forms.Button()
        Me.ButtonDeleteMassPoint = New System.Windows.Forms.Button()
        Me.SplitContainerMainMenu = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerWebcam = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerKeyBoard = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FLP_Qty = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelOffset = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FLP_Room = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Offset = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Mass = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Name = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_MPType = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelType = New System.Windows.Forms.Label()
        Me.TextboxWK_Room = New System.Windows.Forms.TextBox()
        Me.TextboxWK_Name = New System.Windows.Forms.TextBox()
        Me.TextboxWK_Offset = New System.Windows.Forms.TextBox()
        Me.TextboxWK_Qty = New System.Windows.Forms.TextBox()
        Me.TextboxWK_Mass = New System.Windows.Forms.TextBox()
        Me.VirtualKeyboard1 = New Keyboard.VirtualKeyboard()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBoxKeyBoard = New System.Windows.Forms.PictureBox()
        CType(Me.FileSystemWatcherImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxStartCamera, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMainMenu.Panel1.SuspendLayout()
        Me.SplitContainerMainMenu.Panel2.SuspendLayout()
        Me.SplitContainerMainMenu.SuspendLayout()
        CType(Me.SplitContainerWebcam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerWebcam.Panel1.SuspendLayout()
        Me.SplitContainerWebcam.SuspendLayout()
        CType(Me.SplitContainerKeyBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKeyBoard.Panel1.SuspendLayout()
        Me.SplitContainerKeyBoard.Panel2.SuspendLayout()
        Me.SplitContainerKeyBoard.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PictureBoxKeyBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FileSystemWatcherImg
        '
        Me.FileSystemWatcherImg.EnableRaisingEvents = True
        Me.FileSystemWatcherImg.Filter = "*.jpg"
        Me.FileSystemWatcherImg.IncludeSubdirectories = True
        Me.FileSystemWatcherImg.SynchronizingObject = Me
        '
        'ButtonOk
        '
        resources.ApplyResources(Me.ButtonOk, "ButtonOk")
        Me.ButtonOk.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ButtonOk.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.ButtonOk.FlatAppearance.BorderSize = 3
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ButtonCancel.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.ButtonCancel.FlatAppearance.BorderSize = 3
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'FLP_Pictures
        '
        resources.ApplyResources(Me.FLP_Pictures, "FLP_Pictures")
        Me.FLP_Pictures.Name = "FLP_Pictures"
        '
        'PictureBoxStartCamera
        '
        resources.ApplyResources(Me.PictureBoxStartCamera, "PictureBoxStartCamera")
        Me.PictureBoxStartCamera.Image = My.Resources.LogoCamera
        Me.PictureBoxStartCamera.Name = "PictureBoxStartCamera"
        Me.PictureBoxStartCamera.TabStop = False
        '
        'ButtonImportPicture
        '
        resources.ApplyResources(Me.ButtonImportPicture, "ButtonImportPicture")
        Me.ButtonImportPicture.Name = "ButtonImportPicture"
        Me.ButtonImportPicture.TabStop = False
        Me.ButtonImportPicture.UseVisualStyleBackColor = True
        '
        'ButtonDeleteMassPoint
        '
        resources.ApplyResources(Me.ButtonDeleteMassPoint, "ButtonDeleteMassPoint")
        Me.ButtonDeleteMassPoint.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.ButtonDeleteMassPoint.FlatAppearance.BorderSize = 2
        Me.ButtonDeleteMassPoint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonDeleteMassPoint.Name = "ButtonDeleteMassPoint"
        Me.ButtonDeleteMassPoint.TabStop = False
        Me.ButtonDeleteMassPoint.UseVisualStyleBackColor = True
        '
        'SplitContainerMainMenu
        '
        resources.ApplyResources(Me.SplitContainerMainMenu, "SplitContainerMainMenu")
        Me.SplitContainerMainMenu.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerMainMenu.Name = "SplitContainerMainMenu"
        '
        'SplitContainerMainMenu.Panel1
        '
        Me.SplitContainerMainMenu.Panel1.Controls.Add(Me.SplitContainerWebcam)
        '
        'SplitContainerMainMenu.Panel2
        '
        Me.SplitContainerMainMenu.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainerMainMenu.Panel2.Controls.Add(Me.ButtonOk)
        Me.SplitContainerMainMenu.Panel2.Controls.Add(Me.ButtonDeleteMassPoint)
        Me.SplitContainerMainMenu.Panel2.Controls.Add(Me.ButtonCancel)
        Me.SplitContainerMainMenu.Panel2.Controls.Add(Me.FLP_Pictures)
        '
        'SplitContainerWebcam
        '
        resources.ApplyResources(Me.SplitContainerWebcam, "SplitContainerWebcam")
        Me.SplitContainerWebcam.Name = "SplitContainerWebcam"
        '
        'SplitContainerWebcam.Panel1
        '
        Me.SplitContainerWebcam.Panel1.Controls.Add(Me.SplitContainerKeyBoard)
        '
        'SplitContainerWebcam.Panel2
        '
        Me.SplitContainerWebcam.Panel2Collapsed = True
        '
        'SplitContainerKeyBoard
        '
        resources.ApplyResources(Me.SplitContainerKeyBoard, "SplitContainerKeyBoard")
        Me.SplitContainerKeyBoard.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKeyBoard.Name = "SplitContainerKeyBoard"
        '
        'SplitContainerKeyBoard.Panel1
        '
        Me.SplitContainerKeyBoard.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainerKeyBoard.Panel2
        '
        Me.SplitContainerKeyBoard.Panel2.Controls.Add(Me.VirtualKeyboard1)
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.FLP_Qty, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelOffset, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FLP_Room, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FLP_Offset, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FLP_Mass, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FLP_Name, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FLP_MPType, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelType, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextboxWK_Room, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextboxWK_Name, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextboxWK_Offset, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextboxWK_Qty, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextboxWK_Mass, 5, 1)
        Me.TableLayoutPanel1.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FLP_Qty
        '
        resources.ApplyResources(Me.FLP_Qty, "FLP_Qty")
        Me.FLP_Qty.Name = "FLP_Qty"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'LabelOffset
        '
        resources.ApplyResources(Me.LabelOffset, "LabelOffset")
        Me.LabelOffset.Name = "LabelOffset"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'FLP_Room
        '
        resources.ApplyResources(Me.FLP_Room, "FLP_Room")
        Me.FLP_Room.Name = "FLP_Room"
        '
        'FLP_Offset
        '
        resources.ApplyResources(Me.FLP_Offset, "FLP_Offset")
        Me.FLP_Offset.Name = "FLP_Offset"
        '
        'FLP_Mass
        '
        resources.ApplyResources(Me.FLP_Mass, "FLP_Mass")
        Me.FLP_Mass.Name = "FLP_Mass"
        '
        'FLP_Name
        '
        resources.ApplyResources(Me.FLP_Name, "FLP_Name")
        Me.FLP_Name.Name = "FLP_Name"
        '
        'FLP_MPType
        '
        resources.ApplyResources(Me.FLP_MPType, "FLP_MPType")
        Me.FLP_MPType.Name = "FLP_MPType"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'LabelType
        '
        resources.ApplyResources(Me.LabelType, "LabelType")
        Me.LabelType.Name = "LabelType"
        '
        'TextboxWK_Room
        '
        resources.ApplyResources(Me.TextboxWK_Room, "TextboxWK_Room")
        Me.TextboxWK_Room.Name = "TextboxWK_Room"
        '
        'TextboxWK_Name
        '
        resources.ApplyResources(Me.TextboxWK_Name, "TextboxWK_Name")
        Me.TextboxWK_Name.Name = "TextboxWK_Name"
        '
        'TextboxWK_Offset
        '
        resources.ApplyResources(Me.TextboxWK_Offset, "TextboxWK_Offset")
        Me.TextboxWK_Offset.Name = "TextboxWK_Offset"
        '
        'TextboxWK_Qty
        '
        resources.ApplyResources(Me.TextboxWK_Qty, "TextboxWK_Qty")
        Me.TextboxWK_Qty.Name = "TextboxWK_Qty"
        '
        'TextboxWK_Mass
        '
        resources.ApplyResources(Me.TextboxWK_Mass, "TextboxWK_Mass")
        Me.TextboxWK_Mass.Name = "TextboxWK_Mass"
        '
        'VirtualKeyboard1
        '
        Me.VirtualKeyboard1.AltGrState = False
        Me.VirtualKeyboard1.AltState = False
        Me.VirtualKeyboard1.BackColor = System.Drawing.Color.Transparent
        Me.VirtualKeyboard1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.VirtualKeyboard1.BeginGradientColor = System.Drawing.Color.Silver
        Me.VirtualKeyboard1.BorderColor = System.Drawing.Color.Black
        Me.VirtualKeyboard1.ButtonBorderColor = System.Drawing.Color.DarkGray
        Me.VirtualKeyboard1.ButtonRectRadius = 6
        Me.VirtualKeyboard1.CapsLockState = False
        Me.VirtualKeyboard1.ColorPressedState = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.VirtualKeyboard1.CtrlState = False
        Me.VirtualKeyboard1.DecimalSeparator = Global.Microsoft.VisualBasic.ChrW(46)
        resources.ApplyResources(Me.VirtualKeyboard1, "VirtualKeyboard1")
        Me.VirtualKeyboard1.EndGradientColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.VirtualKeyboard1.FontColor = System.Drawing.Color.Black
        Me.VirtualKeyboard1.FontColorShiftDisabled = System.Drawing.Color.DimGray
        Me.VirtualKeyboard1.FontColorSpecialKey = System.Drawing.Color.DimGray
        Me.VirtualKeyboard1.IsNumeric = False
        Me.VirtualKeyboard1.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.VirtualKeyboard1.LabelFontShiftDisabled = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.VirtualKeyboard1.LabelFontSpecialKey = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.VirtualKeyboard1.LanguageButtonBottomText = ""
        Me.VirtualKeyboard1.LanguageButtonImage = Nothing
        Me.VirtualKeyboard1.LanguageButtonTopText = "Eng"
        Me.VirtualKeyboard1.LayoutSettings = Nothing
        Me.VirtualKeyboard1.Name = "VirtualKeyboard1"
        Me.VirtualKeyboard1.NumLockState = False
        Me.VirtualKeyboard1.ShadowColor = System.Drawing.Color.LightGray
        Me.VirtualKeyboard1.ShadowShift = 0
        Me.VirtualKeyboard1.ShiftState = False
        Me.VirtualKeyboard1.ShowBackground = False
        Me.VirtualKeyboard1.ShowFunctionButtons = False
        Me.VirtualKeyboard1.ShowLanguageButton = False
        Me.VirtualKeyboard1.ShowNumericButtons = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonImportPicture, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PictureBoxStartCamera, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PictureBoxKeyBoard, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'PictureBoxKeyBoard
        '
        resources.ApplyResources(Me.PictureBoxKeyBoard, "PictureBoxKeyBoard")
        Me.PictureBoxKeyBoard.Name = "PictureBoxKeyBoard"
        Me.PictureBoxKeyBoard.TabStop = False
        '
        'LWS_SetMassPointsParamsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerMainMenu)
        Me.Name = "LWS_SetMassPointsParamsForm"
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FileSystemWatcherImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxStartCamera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMainMenu.Panel1.ResumeLayout(False)
        Me.SplitContainerMainMenu.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMainMenu.ResumeLayout(False)
        Me.SplitContainerWebcam.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerWebcam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerWebcam.ResumeLayout(False)
        Me.SplitContainerKeyBoard.Panel1.ResumeLayout(False)
        Me.SplitContainerKeyBoard.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKeyBoard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKeyBoard.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.PictureBoxKeyBoard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FileSystemWatcherImg As IO.FileSystemWatcher
    Friend WithEvents ButtonOk As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents FLP_Pictures As FlowLayoutPanel
    Friend WithEvents PictureBoxStartCamera As PictureBox
    Friend WithEvents ButtonImportPicture As Button
    Friend WithEvents ButtonDeleteMassPoint As Button
    Friend WithEvents SplitContainerMainMenu As SplitContainer
    Friend WithEvents SplitContainerKeyBoard As SplitContainer
    Friend WithEvents SplitContainerWebcam As SplitContainer
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FLP_Qty As FlowLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LabelOffset As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents FLP_Room As FlowLayoutPanel
    Friend WithEvents FLP_Offset As FlowLayoutPanel
    Friend WithEvents FLP_Mass As FlowLayoutPanel
    Friend WithEvents FLP_Name As FlowLayoutPanel
    Friend WithEvents FLP_MPType As FlowLayoutPanel
    Friend WithEvents Label7 As Label
    Friend WithEvents LabelType As Label
    Friend WithEvents TextboxWK_Room As TextBox
    Friend WithEvents TextboxWK_Name As TextBox
    Friend WithEvents TextboxWK_Offset As TextBox
    Friend WithEvents TextboxWK_Qty As TextBox
    Friend WithEvents TextboxWK_Mass As TextBox
    Friend WithEvents VirtualKeyboard1 As Keyboard.VirtualKeyboard
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents PictureBoxKeyBoard As PictureBox
End Class
