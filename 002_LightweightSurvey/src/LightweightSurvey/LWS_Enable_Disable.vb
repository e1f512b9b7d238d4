Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.DocObjects.Tables
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.Geometry
Imports Rhino.UI
Imports LightweightSurvey.SelteRen

Namespace LightweightSurvey
''' <summary>
''' Command that toggles Lightweight Survey mode on or off and keeps the state in Rhino's
''' application settings, so it persists across sessions.
''' </summary>
Public Class LWS_Enable_Disable
    Inherits SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_Enable_Disable"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result
        ' The stored flag defaults to False, so the first run of the command enables the mode;
        ' each later run flips the stored value.
        Dim LWSEnabled As Boolean = Not Rhino.PersistentSettings.RhinoAppSettings.GetBool("LwsEnabled", False)
        SetEnabledStatus(doc, LWSEnabled)

        Return Result.Success
    End Function

    ''' <summary>
    ''' Shared entry point that other code can also call to force a given state. The flag is stored
    ''' first, then the overlay, selection handlers and panels are switched to match it.
    ''' </summary>
    Public Shared Sub SetEnabledStatus(doc As RhinoDoc, EnableLws As Boolean)
        PersistentSettings.RhinoAppSettings.SetBool("LwsEnabled", EnableLws)

        If EnableLws Then
            LWS_Display.StartDrawingOverlay(doc, "Lightweight Survey")
            ' These are shared RhinoDoc events, so the handlers receive selection changes from any
            ' open document, not only from doc.
            AddHandler Rhino.RhinoDoc.SelectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            AddHandler Rhino.RhinoDoc.DeselectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            AddHandler Rhino.RhinoDoc.DeselectAllObjects, AddressOf LWS_EventsHandlers.OnDeselectAllRhinoObjects

            Panels.OpenPanel(LWS_ResultPanel.ID, True)
            Panels.OpenPanel(LWS_SelectedMPPanel.ID, True)
            Panels.OpenPanel(LWS_MagicToolBarPanel.ID, True)
            Panels.OpenPanel(LWS_DeckSelectionPanel.ID, True)

            RhinoApp.WriteLine("Lightweight Survey mode enabled")
        Else
            ' RemoveHandler must name the same methods that were used in AddHandler for the
            ' handlers to be detached.
            LWS_Display.StopDrawingOverlay(doc)
            RemoveHandler Rhino.RhinoDoc.SelectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            RemoveHandler Rhino.RhinoDoc.DeselectObjects, AddressOf LWS_EventsHandlers.OnSelectDeselectRhinoObjects
            RemoveHandler Rhino.RhinoDoc.DeselectAllObjects, AddressOf LWS_EventsHandlers.OnDeselectAllRhinoObjects

            Panels.ClosePanel(LWS_MagicToolBarPanel.ID)
            Panels.ClosePanel(LWS_ResultPanel.ID)
            Panels.ClosePanel(LWS_DeckSelectionPanel.ID)
            Panels.ClosePanel(LWS_SelectedMPPanel.ID)
            RhinoApp.WriteLine("Lightweight Survey mode Disabled")
        End If
    End Sub

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.vendor.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_enable_disable"
        End Get
    End Property

End Class
End Namespace
