<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LWS_ProjectSettingsControl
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
        Me.GroupBoxDocSettings = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanelDeckButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonAddDeck = New System.Windows.Forms.Button()
        Me.ButtonEditDeck = New System.Windows.Forms.Button()
        Me.ButtonRemDeck = New System.Windows.Forms.Button()
        Me.ListBoxRooms = New System.Windows.Forms.ListBox()
        Me.LabelRooms = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListViewDecks = New System.Windows.Forms.ListView()
        Me.ColumnHeaderName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.HeightFromOH = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderLayer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderPosX = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderPosY = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBoxDocSettings.SuspendLayout()
        Me.TableLayoutPanelDeckButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxDocSettings
        '
        Me.GroupBoxDocSettings.Controls.Add(Me.TableLayoutPanelDeckButtons)
        Me.GroupBoxDocSettings.Controls.Add(Me.ListBoxRooms)
        Me.GroupBoxDocSettings.Controls.Add(Me.LabelRooms)
        Me.GroupBoxDocSettings.Controls.Add(Me.Label7)
        Me.GroupBoxDocSettings.Controls.Add(Me.ListViewDecks)
        Me.GroupBoxDocSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxDocSettings.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxDocSettings.Name = "GroupBoxDocSettings"
        Me.GroupBoxDocSettings.Size = New System.Drawing.Size(651, 504)
        Me.GroupBoxDocSettings.TabIndex = 3
        Me.GroupBoxDocSettings.TabStop = False
        Me.GroupBoxDocSettings.Text = "Project settings"
        '
        'TableLayoutPanelDeckButtons
        '
        Me.TableLayoutPanelDeckButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelDeckButtons.ColumnCount = 3
        Me.TableLayoutPanelDeckButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelDeckButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelDeckButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelDeckButtons.Controls.Add(Me.ButtonAddDeck, 0, 0)
        Me.TableLayoutPanelDeckButtons.Controls.Add(Me.ButtonEditDeck, 2, 0)
        Me.TableLayoutPanelDeckButtons.Controls.Add(Me.ButtonRemDeck, 1, 0)
        Me.TableLayoutPanelDeckButtons.Location = New System.Drawing.Point(6, 186)
        Me.TableLayoutPanelDeckButtons.Name = "TableLayoutPanelDeckButtons"
        Me.TableLayoutPanelDeckButtons.RowCount = 1
        Me.TableLayoutPanelDeckButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelDeckButtons.Size = New System.Drawing.Size(638, 32)
        Me.TableLayoutPanelDeckButtons.TabIndex = 12
        '
        'ButtonAddDeck
        '
        Me.ButtonAddDeck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAddDeck.Location = New System.Drawing.Point(3, 3)
        Me.ButtonAddDeck.Name = "ButtonAddDeck"
        Me.ButtonAddDeck.Size = New System.Drawing.Size(206, 23)
        Me.ButtonAddDeck.TabIndex = 10
        Me.ButtonAddDeck.Text = "Add Deck"
        Me.ButtonAddDeck.UseVisualStyleBackColor = True
        '
        'ButtonEditDeck
        '
        Me.ButtonEditDeck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEditDeck.Location = New System.Drawing.Point(427, 3)
        Me.ButtonEditDeck.Name = "ButtonEditDeck"
        Me.ButtonEditDeck.Size = New System.Drawing.Size(208, 23)
        Me.ButtonEditDeck.TabIndex = 10
        Me.ButtonEditDeck.Text = "Edit Deck"
        Me.ButtonEditDeck.UseVisualStyleBackColor = True
        '
        'ButtonRemDeck
        '
        Me.ButtonRemDeck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRemDeck.Location = New System.Drawing.Point(215, 3)
        Me.ButtonRemDeck.Name = "ButtonRemDeck"
        Me.ButtonRemDeck.Size = New System.Drawing.Size(206, 23)
        Me.ButtonRemDeck.TabIndex = 11
        Me.ButtonRemDeck.Text = "Remove Deck"
        Me.ButtonRemDeck.UseVisualStyleBackColor = True
        '
        'ListBoxRooms
        '
        Me.ListBoxRooms.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxRooms.FormattingEnabled = True
        Me.ListBoxRooms.Location = New System.Drawing.Point(7, 237)
        Me.ListBoxRooms.Name = "ListBoxRooms"
        Me.ListBoxRooms.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBoxRooms.Size = New System.Drawing.Size(638, 264)
        Me.ListBoxRooms.TabIndex = 9
        '
        'LabelRooms
        '
        Me.LabelRooms.AutoSize = True
        Me.LabelRooms.Location = New System.Drawing.Point(7, 221)
        Me.LabelRooms.Name = "LabelRooms"
        Me.LabelRooms.Size = New System.Drawing.Size(110, 13)
        Me.LabelRooms.TabIndex = 3
        Me.LabelRooms.Text = "Selected deck rooms:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Decks:"
        '
        'ListViewDecks
        '
        Me.ListViewDecks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewDecks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderName, Me.HeightFromOH, Me.ColumnHeaderLayer, Me.ColumnHeaderPosX, Me.ColumnHeaderPosY})
        Me.ListViewDecks.FullRowSelect = True
        Me.ListViewDecks.GridLines = True
        Me.ListViewDecks.HideSelection = False
        Me.ListViewDecks.Location = New System.Drawing.Point(6, 50)
        Me.ListViewDecks.MultiSelect = False
        Me.ListViewDecks.Name = "ListViewDecks"
        Me.ListViewDecks.ShowGroups = False
        Me.ListViewDecks.Size = New System.Drawing.Size(638, 130)
        Me.ListViewDecks.TabIndex = 3
        Me.ListViewDecks.UseCompatibleStateImageBehavior = False
        Me.ListViewDecks.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderName
        '
        Me.ColumnHeaderName.Text = "Deck Name"
        Me.ColumnHeaderName.Width = 69
        '
        'HeightFromOH
        '
        Me.HeightFromOH.Text = "Height /OH"
        Me.HeightFromOH.Width = 68
        '
        'ColumnHeaderLayer
        '
        Me.ColumnHeaderLayer.Text = "Layer"
        Me.ColumnHeaderLayer.Width = 220
        '
        'ColumnHeaderPosX
        '
        Me.ColumnHeaderPosX.Text = "PosX"
        '
        'ColumnHeaderPosY
        '
        Me.ColumnHeaderPosY.Text = "PosY"
        '
        'LWS_ProjectSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxDocSettings)
        Me.Name = "LWS_ProjectSettingsControl"
        Me.Size = New System.Drawing.Size(651, 504)
        Me.GroupBoxDocSettings.ResumeLayout(False)
        Me.GroupBoxDocSettings.PerformLayout()
        Me.TableLayoutPanelDeckButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxDocSettings As GroupBox
    Friend WithEvents TableLayoutPanelDeckButtons As TableLayoutPanel
    Friend WithEvents ButtonAddDeck As Button
    Friend WithEvents ButtonEditDeck As Button
    Friend WithEvents ButtonRemDeck As Button
    Friend WithEvents ListBoxRooms As ListBox
    Friend WithEvents LabelRooms As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ListViewDecks As ListView
    Friend WithEvents ColumnHeaderName As Windows.Forms.ColumnHeader
    Friend WithEvents HeightFromOH As Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderLayer As Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderPosX As Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderPosY As Windows.Forms.ColumnHeader
End Class
