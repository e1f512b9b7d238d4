' Defines the plug-in object, which registers four panels and the document event handlers once its
' license is validated, and two commands. When a document finishes opening, the plug-in checks it
' for deck data. Without decks, it disables the panels. Otherwise it starts the overlay, sets
' layers, binds the toolbar and deck panels to the document, fills the cache of existing values,
' refreshes results and display, and subscribes to selection events, which closing a document
' unsubscribes. The license text and the last update check are kept in application settings. The
' commands turn on annotations with an optional text height, and build a modal report from deck
' captures, project pictures and a data table.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.PlugIns
Imports Rhino.UI
Imports LightweightSurvey.LightweightSurvey
Imports LightweightSurvey.SelteRen
Imports System.Drawing
Imports System.Guid

Namespace LightweightSurvey
    Public Class LightweightSurveyPlugIn
        Inherits SelteRen.Selteren_PluginAbstractClass
        Public Sub New()
            ' Each construction stores itself in the shared field, so Instance returns the last
            ' constructed plug-in and is Nothing before any construction.
            _instance = Me

        End Sub

        Public Shared ReadOnly Property Instance() As LightweightSurveyPlugIn
            Get
                Return _instance
            End Get
        End Property
        Private Shared _instance As LightweightSurveyPlugIn

#Region "Custom implementation for Demo/Commercial splash"
        Public Overrides Property EncryptedOfflineLicense As String
            Get
                Return My.Settings.EncryptedOfflineLicense
            End Get
            Set(value As String)
                My.Settings.EncryptedOfflineLicense = value
                ' Each set saves the settings at once, so the value persists without waiting for a
                ' later save.
                My.Settings.Save()
            End Set
        End Property

        Public Overrides ReadOnly Property ChangelogFileName As String
            Get
                Return "LightweightSurvey-ChangeLog.txt"
            End Get
        End Property

        Public Overrides Property LastUpdateCheck As Date
            Get
                Return My.Settings.LastUpdateCheck
            End Get
            Set(value As Date)
                My.Settings.LastUpdateCheck = value
                My.Settings.Save()
            End Set
        End Property

        Public Overrides ReadOnly Property ProductCommercialName As String
            Get
                Return "LightWeight Survey 1.x"
            End Get
        End Property

        Public Overrides ReadOnly Property Logo As Icon
            Get
                Return My.Resources.LogoLWS_v3
            End Get
        End Property

        Public Overrides ReadOnly Property LoadTime As PlugInLoadTime
            Get
                ' The plug-in loads on demand, and an open docking bar alone does not trigger the
                ' load.
                Return PlugInLoadTime.WhenNeededIgnoreDockingBars
            End Get
        End Property

        Protected Overrides Sub OnLoadAfterLicenseValidation()
            ' These run only after license validation, so panels and document handlers exist only
            ' in a validated session; every panel reuses Logo as its icon.
            Panels.RegisterPanel(Me, GetType(LWS_SelectedMPPanel), "LWS MassPoint Properties", Me.Logo)
            Panels.RegisterPanel(Me, GetType(LWS_ResultPanel), "LWS Results", Me.Logo)
            Panels.RegisterPanel(Me, GetType(LWS_MagicToolBarPanel), "LWS Toolbar", Me.Logo)
            Panels.RegisterPanel(Me, GetType(LWS_DeckSelectionPanel), "LWS Decks", Me.Logo)
            ' RhinoDoc events are shared, so each handler fires for every document, and the
            ' handler works out which document from e.Document.
            AddHandler Rhino.RhinoDoc.CloseDocument, AddressOf OnCloseDocument
            AddHandler Rhino.RhinoDoc.EndOpenDocument, AddressOf OpenLWSDocument
            AddHandler Rhino.RhinoDoc.NewDocument, AddressOf NewDocument
        End Sub

        Protected Overrides Sub OptionsDialogPages(pages As List(Of Rhino.UI.OptionsDialogPage))
            ' The host's Options dialog shows the plug-in's options page.
            pages.Add(New LWSOptionsPage())
        End Sub

        Private Sub OnCloseDocument(sender As Object, e As DocumentEventArgs)
            ' LWS ShutDown
            LWS_Display.StopDrawingOverlay(e.Document)
            ' These removals pair with the additions at the end of OpenLWSDocument; RemoveHandler
            ' for a delegate that was never added does nothing, so closing a document that had no
            ' decks is a no-op here.
            RemoveHandler Rhino.RhinoDoc.SelectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            RemoveHandler Rhino.RhinoDoc.DeselectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            RemoveHandler Rhino.RhinoDoc.DeselectAllObjects, AddressOf LWS_EventsHandlers.OnDeselectAllRhinoObjects
        End Sub

        Private Sub OpenLWSDocument(sender As Object, e As DocumentOpenEventArgs)
            If e.Document Is Nothing Then Exit Sub
            ' A document with zero decks is not treated as a survey project, so the panels are
            ' disabled and no overlay, layers or selection handlers are set up.
            If LWS_DeckLayerData.GetDecks(e.Document).Count = 0 Then
                RhinoApp.WriteLine("Unable to load the Mass Summary Project settings from the document")
                LWS_Common.SetLWSPanelsEnabledStatus(False, e.Document)
                Exit Sub
            End If
            LWS_Display.StartDrawingOverlay(e.Document, "Lightweight Survey - " & Version.ToString)
            LWS_Common.SetLWSLayers("OpenLWSDocument", e.Document, Nothing, Nothing, Nothing)
            LWS_Common.SetLWSPanelsEnabledStatus(True, e.Document)
            ' Panels exist per document, so each one is fetched for e.Document and pointed at it;
            ' TryCast gives Nothing when no such panel exists, and that step is skipped.
            Dim MagicToolBarForDoc = TryCast(Rhino.UI.Panels.GetPanel(LWS_MagicToolBarPanel.ID, e.Document), LWS_MagicToolBarPanel)
            If MagicToolBarForDoc IsNot Nothing Then
                MagicToolBarForDoc.Doc = e.Document
            End If
            ' Scanning only adds to DocExistingValues, which is created once per plug-in instance,
            ' so values from documents opened earlier stay in it.
            ScanDocExistingValues(e.Document)
            Dim DeckPA = TryCast(Rhino.UI.Panels.GetPanel(LWS_DeckSelectionPanel.ID, e.Document), LWS_DeckSelectionPanel)
            If DeckPA IsNot Nothing Then
                DeckPA.Doc = e.Document
            End If
            Dim RP = TryCast(Rhino.UI.Panels.GetPanel(LWS_ResultPanel.ID, e.Document), LWS_ResultPanel)
            If RP IsNot Nothing Then
                RP.UpdateOnLoadDoc(Me)
            End If
            LWS_DeckLayerData.UpdateDisplayFromDeck(e.Document)
            ' Selection handlers are added last, after the panels and display are ready for this
            ' document.
            AddHandler Rhino.RhinoDoc.SelectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            AddHandler Rhino.RhinoDoc.DeselectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            AddHandler Rhino.RhinoDoc.DeselectAllObjects, AddressOf LWS_EventsHandlers.OnDeselectAllRhinoObjects
        End Sub

        Private Sub NewDocument(sender As Object, e As DocumentEventArgs)
            ' A new document starts with the panels disabled, like an opened document without
            ' decks.
            LWS_Common.SetLWSPanelsEnabledStatus(False, e.Document)
        End Sub
#End Region

#Region "Conduit"
        Friend Property DisplayConduit As New LWS_CustomConduit
#End Region

#Region "Document Existing Values"
        ''' <summary>
        ''' Cache of masses, names, quantities and offsets already used, filled by
        ''' ScanDocExistingValues and AddMPToDocExistingValues.
        ''' </summary>
        Public ReadOnly Property DocExistingValues As LWS_QuickValues = New LWS_QuickValues

        Public Sub ScanDocExistingValues(doc As Rhino.RhinoDoc)
            For Each MP As Rhino.DocObjects.RhinoObject In MassPointData.GetExistingMassPoints(doc, Nothing, Nothing)
                Dim TempPoint As Rhino.Geometry.Point = Nothing
                Dim TempMPData As MassPointData = Nothing
                ' CheckMassPoint returns the point and its data through its arguments, and objects
                ' that fail the check are skipped.
                If MassPointData.CheckMassPoint(MP, TempPoint, TempMPData) Then
                    AddMPToDocExistingValues(doc, TempMPData, TempPoint.Location)
                End If
            Next
        End Sub

        Public Sub AddMPToDocExistingValues(doc As Rhino.RhinoDoc, UdLWS As MassPointData, MPLocation As Point3d)
            DocExistingValues.AddQuickMasses(UdLWS.LocalMassValue)
            DocExistingValues.AddQuickName(UdLWS.Name)
            DocExistingValues.AddQuickQty(UdLWS.Qty)
            ' The offset is the point's height above its deck; for example, Z 12.5 on a deck whose
            ' Height_OH is 10 gives 2.5.
            DocExistingValues.AddQuickOffset(MPLocation.Z - LWS_DeckLayerData.GetLayerDataFromDeckName(doc, UdLWS.DeckName).Height_OH)
        End Sub
#End Region

    End Class

    <Runtime.InteropServices.Guid("8e49c6f1-f7eb-4982-995d-b1d7be135b18")>
    Public Class LWS_ShowAnnotations
        Inherits SelteRenCommand
        Public Overrides ReadOnly Property EnglishName As String
            Get
                Return "LWS_ShowAnnotations"
            End Get
        End Property

        Protected Overrides ReadOnly Property CommandContextHelpUrl As String
            Get
                Return "https://wiki.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_showannotations"
            End Get
        End Property

        Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result
            Dim LWS As LightweightSurveyPlugIn = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
            ' Visibility is set on every run, in any mode, and only the height prompt depends on
            ' interactive mode.
            LWS.Settings.SetBool("AnnotationsVisible", True)

            If mode = RunMode.Interactive Then
                ' The prompt starts at the saved height, or 10 if none is saved; input is limited
                ' to 1 through 100, and a cancelled prompt leaves the saved value unchanged.
                Dim Height As Integer = LWS.Settings.GetInteger("LWS_Setting_AnnotationHeight", 10)
                If RhinoGet.GetInteger("Annotation text height: ", True, Height, 1, 100) = Result.Success Then
                    LWS.Settings.SetInteger("LWS_Setting_AnnotationHeight", Height)
                End If
            End If

            ' Redraw so the changed settings show at once.
            doc.Views.Redraw()
            Return Result.Success
        End Function
    End Class

    <Runtime.InteropServices.Guid("f8f54edf-37e7-4e98-8235-26d6dfc31326")>
    Public Class LWS_VisualReport
        Inherits SelteRenCommand
        Public Overrides ReadOnly Property EnglishName As String
            Get
                Return "LWS_VisualReport"
            End Get
        End Property

        Protected Overrides ReadOnly Property CommandContextHelpUrl As String
            Get
                Return "https://wiki.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_visualreport"
            End Get
        End Property

        Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result
            ' Layers are set before the deck images are captured, so the captures reflect that
            ' layer state.
            LWS_Common.SetLWSLayers("LWS_VisualReport", doc, Nothing, Nothing, Nothing)
            Dim Captures As List(Of Bitmap) = LWS_DeckLayerData.GetDecksCaptures(doc, False)
            Dim ProjectPicktures As New List(Of Image)
            Dim ProjectPicktureDirectories As New List(Of String)
            MassPointData.ExtractProjectPictures(doc, ProjectPicktureDirectories, ProjectPicktures)

            Dim table As DataSet = MassPointData.CreateDataReport(doc, True)
            Dim report = New LWS_VisualReportForm(table, doc.Name, doc, Captures,
                                                  ProjectPicktureDirectories, ProjectPicktures)
            ' ShowDialog blocks until the report closes, after which the form, every capture
            ' bitmap and every project picture are disposed.
            report.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow)
            report.Dispose()
            Captures.ForEach(Sub(c) c.Dispose())
            ProjectPicktures.ForEach(Sub(p) p.Dispose())
            Return Result.Success
        End Function
    End Class
End Namespace
