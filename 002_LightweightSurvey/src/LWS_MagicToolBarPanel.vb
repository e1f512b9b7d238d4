' Provides a toolbar panel of picture-box buttons that run survey actions on a Rhino document:
' refresh, adding, selecting, moving and editing mass points, annotation visibility, opening and
' saving files, options and a visual report. Doc falls back to the active document when none is
' set. Assigning Doc, and the Load event after it picks the annotation icon, both call
' ButtonsStatusUpdate to decide which buttons are usable. The select, move and edit handlers share
' one sequence: read the zone size and OK-button location from plugin settings, show a viewfinder
' form and a floating OK form owned by the Rhino main window, run an interactive pick, close both
' forms, then act on the result.
#Region " Imports "

Imports System.Drawing
Imports System.Windows.Forms
Imports Rhino
Imports LightweightSurvey.LightweightSurvey
Imports LightweightSurvey.SelteRen

#End Region ' Imports

Public Class LWS_MagicToolBarPanel

#Region " Properties "

    ''' <summary>
    ''' The GUID is rebuilt from the same literal on every call, so every caller gets an equal
    ''' value.
    ''' </summary>
    Shared ReadOnly Property ID As Guid
        Get
            Return New Guid("34EF3DA5-3399-4F79-B8C1-05036A83B4A2")
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until Doc is first read or assigned.
    ''' </summary>
    Dim _Doc As RhinoDoc
    ''' <summary>
    ''' Le rhinoDoc associé à ce form
    ''' </summary>
    ''' <returns></returns>
    Public Property Doc As RhinoDoc
        Get
            ' On the first read with nothing assigned, the active document is taken and kept, so
            ' later document switches are not followed unless the setter is called.
            If _Doc Is Nothing Then
                _Doc = Rhino.RhinoDoc.ActiveDoc
            End If
            Return _Doc
        End Get
        Set(value As RhinoDoc)
            _Doc = value
            ' Assigning a document at once recomputes button states and images for that document.
            ButtonsStatusUpdate()
        End Set
    End Property

#End Region ' Properties

#Region " Methods "

    ''' <summary>
    ''' With no decks, every control except the open, save, options and keyboard buttons is
    ''' disabled, and picture boxes get a black-and-white copy of their BackgroundImage as Image,
    ''' drawn on top of the coloured background. With decks, every control is enabled and Image is
    ''' cleared so the background shows again. The previous Image is disposed before it is replaced
    ''' in both branches.
    ''' </summary>
    Public Sub ButtonsStatusUpdate()

        'Si aucun deck n'existe ou si aucun doc rhino n'est chargé alors on disable tout
        If (LWS_DeckLayerData.GetDecks(Doc).Count <= 0) OrElse (Doc Is Nothing) Then
            For Each Ctl As Control In MainTableLayoutPanel.Controls
                ' The empty Then branch leaves these four buttons untouched, so they stay usable
                ' when the document has no deck.
                If Ctl.Name = "PictureBoxOpen" _
                    OrElse Ctl.Name = "PictureBoxSave" _
                    OrElse Ctl.Name = "PictureBoxOptions" _
                    OrElse Ctl.Name = "PictureBoxShowKeyboard" Then
                Else

                    Ctl.Enabled = False
                    Dim Pic As PictureBox = TryCast(Ctl, PictureBox)
                    If Pic IsNot Nothing Then
                        Pic.Image?.Dispose()
                        Pic.Image = TomKod.WindowsUtilities.BWImage(Pic.BackgroundImage)
                    End If

                End If

            Next
        Else
            'activer ttes les buttons
            For Each Ctl As Control In MainTableLayoutPanel.Controls
                Ctl.Enabled = True
                Dim Pic As PictureBox = TryCast(Ctl, PictureBox)
                If Pic IsNot Nothing Then
                    Pic.Image?.Dispose()
                    Pic.Image = Nothing
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The plugin is looked up by GUID and cast on every access, so each handler that uses it
    ''' repeats the lookup.
    ''' </summary>
    Private ReadOnly Property LWS_Plugin As LightweightSurveyPlugIn
        Get
            Return Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
        End Get
    End Property

#End Region ' Methods

#Region " Event Handler "
    ''' <summary>
    ''' Writes a progress prefix, lets Rhino process pending work so the command line repaints, then
    ''' appends the Result name returned by FixDocument on the same line.
    ''' </summary>
    Private Sub PictureBoxRefresh_Click(sender As Object, e As EventArgs) Handles PictureBoxRefresh.Click

        RhinoApp.Write("Refreshing display and results... ")
        RhinoApp.Wait()
        RhinoApp.WriteLine(LWS_RefreshCommand.FixDocument(Doc, True).ToString)

    End Sub

    Private Sub PictureBoxProjectSettings_Click(sender As Object, e As EventArgs)
        'OBSOLETE
        MsgBox("This command has been removed!")

    End Sub

    ''' <summary>
    ''' Uses the same progress-then-result pattern as refresh, running the add interactively with
    ''' the plugin instance.
    ''' </summary>
    Private Sub PictureBoxAddMP_Click(sender As Object, e As EventArgs) Handles PictureBoxAddMP.Click
        RhinoApp.Write("Adding MassPoint... ")
        RhinoApp.Wait()
        RhinoApp.WriteLine(LWS_AddMassPointCommand.AddMassPoint(Doc, Commands.RunMode.Interactive, LWS_Plugin, True).ToString)

    End Sub
    ''' <summary>
    ''' Reads the stored flag (default True) and saves its inverse. The icon then shows the new
    ''' state: if annotations were visible, they are now hidden and the hide icon is set. All views
    ''' are redrawn afterwards.
    ''' </summary>
    Private Sub PictureBoxAnnotations_Click(sender As Object, e As EventArgs) Handles PictureBoxAnnotations.Click

        Dim AnnotationsVisibility As Boolean = LWS_Plugin.Settings.GetBool("AnnotationsVisible", True)
        'toggle
        LWS_Plugin.Settings.SetBool("AnnotationsVisible", Not AnnotationsVisibility)

        If AnnotationsVisibility Then
            RhinoApp.Write("Hiding annotations... ")
            PictureBoxAnnotations.Image = My.Resources.MSP_HideAnnotations_32
        Else
            RhinoApp.Write("Showing annotations... ")
            PictureBoxAnnotations.Image = My.Resources.MSP_ShowAnnotations_32
        End If

        Doc.Views.Redraw()
        RhinoApp.WriteLine("Done.")
    End Sub

    ''' <summary>
    ''' Chooses the annotation icon from the stored flag before setting the enabled state of the
    ''' other buttons.
    ''' </summary>
    Private Sub LWS_MagicToolBarPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Annotations
        If LWS_Plugin.Settings.GetBool("AnnotationsVisible", True) Then
            PictureBoxAnnotations.Image = My.Resources.MSP_ShowAnnotations_32
        Else
            PictureBoxAnnotations.Image = My.Resources.MSP_HideAnnotations_32
        End If

        'boutons actifs?
        ButtonsStatusUpdate()


    End Sub

    ''' <summary>
    ''' Clears the previous file name and starts in the last directory used, or My Documents when
    ''' none is stored. After a file is opened, its folder is saved for the next time.
    ''' </summary>
    Private Sub PictureBoxOpen_Click(sender As Object, e As EventArgs) Handles PictureBoxOpen.Click
        Dim Rp As LightweightSurveyPlugIn = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = Rp.Settings.GetString("LWS_Setting_LastOpenedDirectory", My.Computer.FileSystem.SpecialDirectories.MyDocuments)

        If OpenFileDialog1.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = DialogResult.OK Then
            RhinoApp.Write("Loading rhino doc... ")

            RhinoDoc.Open(OpenFileDialog1.FileName, False)

            Rp.Settings.SetString("LWS_Setting_LastOpenedDirectory", My.Computer.FileSystem.GetFileInfo(OpenFileDialog1.FileName).DirectoryName)

            RhinoApp.WriteLine("Done.")
        End If
    End Sub

    ''' <summary>
    ''' Refreshes button states before saving the current document through RhinoFunctions.
    ''' </summary>
    Private Sub PictureBoxSave_Click(sender As Object, e As EventArgs) Handles PictureBoxSave.Click

        ButtonsStatusUpdate()
        RhinoFunctions.Save(Doc)
    End Sub

    ''' <summary>
    ''' The viewfinder size defaults to 50 and the OK button position to "BottomRight" when no
    ''' settings are stored. Both helper forms stay open only while PickMassPoints runs.
    ''' </summary>
    Private Sub PictureBoxSelectMP_Click(sender As Object, e As EventArgs) Handles PictureBoxSelectMP.Click
        Dim ZoneSize As Double = LWS_Plugin.Settings.GetDouble("LWS_Setting_ZoneHelperSize", 50)

        Dim PostionZoneOk As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", "BottomRight"))

        'VIEWFINDER MODE
        Dim WinView As New WIN_ViewfinderForm(ZoneSize)
        Dim WinOk As New FloatingHelperButtonForm(WinView, PostionZoneOk, True)

        WinView.Show(RhinoWindows.RhinoWinApp.MainWindow)
        WinOk.Show(RhinoWindows.RhinoWinApp.MainWindow)

        Dim ObjectRefs As New List(Of Rhino.DocObjects.RhinoObject)
        LWS_Select.PickMassPoints(Doc, Commands.RunMode.Interactive, ObjectRefs, True)

        WinView.Close()
        WinOk.Close()
    End Sub

    Private Sub PictureBoxMoveMP_Click(sender As Object, e As EventArgs) Handles PictureBoxMoveMP.Click

        ' The survey layers are set up before the pick starts.
        LWS_Common.SetLWSLayers("PictureBoxMoveMP_Click", Doc, Nothing, Nothing, Nothing)

        Dim ZoneSize As Double = LWS_Plugin.Settings.GetDouble("LWS_Setting_ZoneHelperSize", 50)

        Dim PostionZoneOk As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", "BottomRight"))

        Dim WinView As New WIN_ViewfinderForm(ZoneSize)
        Dim WinOk As New FloatingHelperButtonForm(WinView, PostionZoneOk, True)

        WinView.Show(RhinoWindows.RhinoWinApp.MainWindow)
        WinOk.Show(RhinoWindows.RhinoWinApp.MainWindow)

        Dim selectedObject As Rhino.DocObjects.RhinoObject = Nothing
        ' The pick result decides whether relocation follows. The last argument is False here,
        ' while the edit handler passes True.
        Dim jobResult As Rhino.Commands.Result = LWS_Select.PickOneMassPoint(Doc, Commands.RunMode.Interactive, selectedObject, False)
        WinView.Close()
        WinOk.Close()

        ' Relocation runs only on Success, so a cancelled or failed pick leaves the mass point
        ' where it was.
        If jobResult = Commands.Result.Success Then
            MassPointData.MassPointObjRelocate(Doc, False, selectedObject, True, LWS_Plugin)
        End If
    End Sub

    ''' <summary>
    ''' Clears the selection and redraws, opens the results panel, and resets the
    ''' selected-mass-point panel. The null-conditional call skips that reset when the panel is not
    ''' found or is another type. It then sends Escape to the focused window.
    ''' </summary>
    Private Sub PictureBoxUnselectAll_Click(sender As Object, e As EventArgs) Handles PictureBoxUnselectAll.Click
        Doc.Objects.UnselectAll(False)
        Doc.Views.ActiveView.Redraw()
        Rhino.UI.Panels.OpenPanel(LWS_ResultPanel.ID)
        TryCast(Rhino.UI.Panels.GetPanel(LWS_SelectedMPPanel.ID, Doc), LWS_SelectedMPPanel)?.UpdateDisplayFromMassPoint(Nothing, Doc)
        SendKeys.SendWait("{ESC}")
    End Sub

    Private Sub PictureBoxEditMassPoint_Click(sender As Object, e As EventArgs) Handles PictureBoxEditMassPoint.Click

        'Get ZoomSize and locations
        Dim ZoneSize As Double = LWS_Plugin.Settings.GetDouble("LWS_Setting_ZoneHelperSize", 50)

        Dim PostionZoneOk As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", "BottomRight"))

        'VIEWFINDER MODE
        Dim WinView As New WIN_ViewfinderForm(ZoneSize)
        Dim WinOk As New FloatingHelperButtonForm(WinView, PostionZoneOk, True)

        WinView.Show(RhinoWindows.RhinoWinApp.MainWindow)
        WinOk.Show(RhinoWindows.RhinoWinApp.MainWindow)

        Dim ObjectRef As Rhino.DocObjects.RhinoObject = Nothing
        LWS_Select.PickOneMassPoint(Doc, Commands.RunMode.Interactive, ObjectRef, True)

        WinView.Close()
        WinOk.Close()

        'Edit MassPoint
        LWS_EditMassPoint.EditMassPoint2(Doc, LWS_Plugin, ObjectRef)
    End Sub

    ''' <summary>
    ''' A document with an empty Name has no file on disk. The user is told and nothing opens.
    ''' Otherwise the options form opens semi-modally for this document.
    ''' </summary>
    Private Sub PictureBoxOptions_Click(sender As Object, e As EventArgs) Handles PictureBoxOptions.Click
        If Doc IsNot Nothing Then
            If String.IsNullOrEmpty(Doc.Name) Then
                Rhino.UI.Dialogs.ShowMessage("The document needs to be saved to hard drive before setting up a LWS project.", "Cancel", Rhino.UI.ShowMessageButton.OK, Rhino.UI.ShowMessageIcon.Exclamation)
                Exit Sub
            End If

            Rhino.UI.Dialogs.ShowSemiModal(New LWS_OptionsForm(Doc))

        End If
    End Sub

    ''' <summary>
    ''' Sets up the survey layers, captures deck bitmaps, collects project images with their names,
    ''' and builds the report DataSet. The report is shown modally. Once it closes, the form and
    ''' every deck and project image are disposed.
    ''' </summary>
    Private Sub PictureBoxVisualReport_Click(sender As Object, e As EventArgs) Handles PictureBoxVisualReport.Click

        LWS_Common.SetLWSLayers("LWS_VisualReport_MagicToolBar", Doc, Nothing, Nothing, Nothing)

        Dim Decks As List(Of Bitmap) = LWS_DeckLayerData.GetDecksCaptures(Doc, False)
        Dim ProjectImages As New List(Of Image)
        Dim ProjectImagesNames As New List(Of String)
        MassPointData.ExtractProjectPictures(Doc, ProjectImagesNames, ProjectImages)

        'Extract Data
        Dim LWSData As DataSet = MassPointData.CreateDataReport(Doc, True)
        Dim window As New LWS_VisualReportForm(LWSData, Doc.Name, Doc, Decks, ProjectImagesNames, ProjectImages)

        window.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow)
        window.Dispose()
        Decks.ForEach(Sub(d) d.Dispose())
        ProjectImages.ForEach(Sub(p) p.Dispose())
    End Sub

#End Region ' Event Handler
End Class
