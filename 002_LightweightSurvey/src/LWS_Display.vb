' Turns the plug-in's shared display conduit on and off. StartDrawingOverlay sets the bottom-right
' text, enables the conduit and redraws; StopDrawingOverlay disables it and redraws. Both return
' Success.
Imports LightweightSurvey.LightweightSurvey
Imports Rhino.Commands
Imports Rhino.PlugIns

Class LWS_Display


    Public Shared Function StartDrawingOverlay(doc As Rhino.RhinoDoc, ByVal text As String) As Result
        Dim lwsPlugIn As LightweightSurveyPlugIn = CType(PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurveyPlugIn)
        lwsPlugIn.DisplayConduit.Text = text
        lwsPlugIn.DisplayConduit.Enabled = True
        ' Limits drawing to model space views, so layouts show nothing from the conduit.
        lwsPlugIn.DisplayConduit.SpaceFilter = Rhino.DocObjects.ActiveSpace.ModelSpace
        doc.Views.Redraw()

        Return Result.Success
    End Function

    Public Shared Function StopDrawingOverlay(doc As Rhino.RhinoDoc) As Result
        Dim lwsPlugIn As LightweightSurveyPlugIn = CType(PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurveyPlugIn)
        lwsPlugIn.DisplayConduit.Enabled = False
        doc.Views.Redraw()
        Return Result.Success
    End Function


End Class
