' A Windows Forms wizard for a Rhino document hosts a project settings control, lets the user
' pick, preview and import an image, and applies the chosen options when the last page is
' committed. The document given to the constructor is kept and used by the import and commit
' actions. On commit, deck relocation runs first, then the skin installer is launched, then the
' enabled status is set; the deck selection panel is refreshed and the form closes.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.PlugIns
Imports Rhino.UI

Public Class LWS_WizardForm
    Private doc As RhinoDoc
    Public Sub New(doc As RhinoDoc)
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.doc = doc

        ' The settings control gets the same document, fills its wizard page, and is refreshed
        ' after docking so it shows current values at once.
        Dim ProjectSettingsControl As New LWS_ProjectSettingsControl(doc)
        Wizard_ProjectSettings.Controls.Add(ProjectSettingsControl)
        ProjectSettingsControl.Dock = DockStyle.Fill
        ProjectSettingsControl.RefreshControlDisplay()

    End Sub

    Private Sub ButtonGetJpgPath_Click(sender As Object, e As EventArgs) Handles ButtonGetJpgPath.Click
        TextBoxJpgPath.Text = LightweightSurvey.LWS_ImportJpgDocument.PickImageFilePath(Me)
        If (My.Computer.FileSystem.FileExists(TextBoxJpgPath.Text)) Then
            Button_ImportImage.Enabled = True
            Try
                ' Disposing the previous preview releases its image and file lock before the next
                ' load; the null-conditional skips this on the first pick.
                PictureBox_importImage.BackgroundImage?.Dispose()
                PictureBox_importImage.BackgroundImage = System.Drawing.Image.FromFile(TextBoxJpgPath.Text)
            Catch ex As Exception
                ' Image.FromFile throws on files that are not readable images, so the box shows a
                ' message and import stays disabled.
                TextBoxJpgPath.Text = "Invalid picture"
                Button_ImportImage.Enabled = False
            End Try
        Else
            ' A path that does not exist, including an empty one, keeps import disabled.
            Button_ImportImage.Enabled = False
        End If
    End Sub

    Private Sub Button_ImportImage_Click(sender As Object, e As EventArgs) Handles Button_ImportImage.Click
        'Hide and show form otherwise the form will stick at the center of the screen one form call
        Hide()
        LightweightSurvey.LWS_ImportJpgDocument.ImportPictureDoc(doc, RunMode.Interactive, TextBoxJpgPath.Text, True)
        Show()
    End Sub

    Private Sub Wizard_End_Commit(sender As Object, e As AeroWizard.WizardPageConfirmEventArgs) Handles Wizard_End.Commit
        If CheckBoxRelocateDecks.Checked Then
            LightweightSurvey.LWS_RelocateDecksToOrigin.RelocateDecksToOrigin(doc, RunMode.Interactive)
        End If

        If CheckBoxInstallSkin.Checked Then
            Try
                ' Failures such as a missing installer are shown in a message box rather than
                ' stopping the commit.
                Process.Start(New ProcessStartInfo() With {
                            .UseShellExecute = True,
                            .FileName = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "LwsSkinInstall.exe")})
            Catch ex As Exception
                Dialogs.ShowMessage(ex.Message, "LWS Error", ShowMessageButton.OK, ShowMessageIcon.Error)
            End Try
        End If

        ' An indeterminate check state matches neither case, so the enabled status is left
        ' unchanged.
        Select Case CheckBoxEnableDisable.CheckState
            Case CheckState.Checked
                LightweightSurvey.LWS_Enable_Disable.SetEnabledStatus(doc, True)
            Case CheckState.Unchecked
                LightweightSurvey.LWS_Enable_Disable.SetEnabledStatus(doc, False)
        End Select

        'Refresh the decks panel
        Dim pnl = TryCast(Panels.GetPanel(LWS_DeckSelectionPanel.ID, doc), LWS_DeckSelectionPanel)
        ' The panel may not be open for this document, in which case nothing is refreshed.
        If pnl IsNot Nothing Then
            pnl.RefreshDisplay()
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancelling closes the form without applying any of the end page options.
    ''' </summary>
    Private Sub WizardControl_Cancel() Handles WizardControl1.Cancelling
        Me.Close()
    End Sub
End Class
