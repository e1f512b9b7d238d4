' Event handlers that keep the selected-mass-point panel in step with the Rhino selection. Select
' and deselect events reload the panel from the mass points now selected in the active document. A
' deselect-all event opens the panel and passes it Nothing instead of a list.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.Input
Imports Rhino.UI

Friend Module LWS_EventsHandlers

    Public Sub OnSelectDeselectRhinoObjects(ByVal sender As Object, ByVal e As RhinoObjectSelectionEventArgs)
        ' Both handlers are detached before the work and reattached at the end, so a selection
        ' event raised while the panel opens or updates does not re-enter this handler.
        RemoveHandler RhinoDoc.SelectObjects, AddressOf OnSelectDeselectRhinoObjects
        RemoveHandler RhinoDoc.DeselectObjects, AddressOf OnSelectDeselectRhinoObjects
        Dim MyDoc As RhinoDoc = RhinoDoc.ActiveDoc
        Dim MPObjs As List(Of RhinoObject) = MassPointData.GetSelectedMassPoints(MyDoc)
        Panels.OpenPanel(LWS_SelectedMPPanel.ID)
        Dim MySelectedPointPanel = TryCast(Panels.GetPanel(LWS_SelectedMPPanel.ID, MyDoc), LWS_SelectedMPPanel)
        If MySelectedPointPanel IsNot Nothing Then MySelectedPointPanel.UpdateDisplayFromMassPoint(MPObjs, MyDoc)
        AddHandler RhinoDoc.SelectObjects, AddressOf OnSelectDeselectRhinoObjects
        AddHandler RhinoDoc.DeselectObjects, AddressOf OnSelectDeselectRhinoObjects
    End Sub

    Public Sub OnDeselectAllRhinoObjects(ByVal sender As Object, ByVal e As RhinoDeselectAllObjectsEventArgs)
        Panels.OpenPanel(LWS_SelectedMPPanel.ID)
        Dim MySelectedPointPanel = TryCast(Panels.GetPanel(LWS_SelectedMPPanel.ID, RhinoDoc.ActiveDoc), LWS_SelectedMPPanel)
        MySelectedPointPanel.UpdateDisplayFromMassPoint(Nothing, RhinoDoc.ActiveDoc)
    End Sub

End Module
