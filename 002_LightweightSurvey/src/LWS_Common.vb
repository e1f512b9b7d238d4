' Shared helpers that act directly on the RhinoDoc passed in and keep no state of their own. One
' shows a top plan view named LWSTopView, creating it if missing, and zooms to extents. Another
' enables or disables the mass point and result panels together. A third ensures a "Mass Points"
' layer exists and adds a child layer for each deck that lacks one. The last builds a mass point's
' annotation text from a template setting by replacing placeholders with the point's data.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports BriveRo


Module LWS_Common

    Public Sub SetLwsTopViewAndZoomExtend(doc As RhinoDoc)
        ' The False argument makes the name match case-insensitive.
        Dim view As Display.RhinoView = doc.Views.Find("LWSTopView", False)

        If view Is Nothing Then
            ' The 500x500 rectangle is only the initial floating size, because the view is
            ' maximized below.
            view = doc.Views.Add("LWSTopView", Display.DefinedViewportProjection.Top, New System.Drawing.Rectangle(0, 0, 500, 500), False)
        End If

        ' Add can return Nothing, so the view is only configured when one exists, while the redraw
        ' below runs either way.
        If view IsNot Nothing Then

            doc.Views.ActiveView = view

            Dim plan = Plane.WorldXY
            view.ActiveViewport.SetToPlanView(plan.Origin, plan.XAxis, plan.YAxis, True)

            view.Maximized = True
            view.TitleVisible = True

            view.ActiveViewport.ZoomExtents()
        End If

        doc.Views.Redraw()

    End Sub

    Public Sub SetLWSPanelsEnabledStatus(Status As Boolean, doc As RhinoDoc)
        ' TryCast yields Nothing when the panel is absent or of another type, so each panel is
        ' checked on its own.
        Dim dialog As LWS_SelectedMPPanel = TryCast(Rhino.UI.Panels.GetPanel(LWS_SelectedMPPanel.ID, doc), LWS_SelectedMPPanel)

        Dim dialog2 As LWS_ResultPanel = TryCast(Rhino.UI.Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)

        If dialog IsNot Nothing Then
            dialog.Enabled = Status
        End If

        If dialog2 IsNot Nothing Then
            dialog2.Enabled = Status
        End If
    End Sub


    Public Sub SetLWSLayers(SenderName As String, doc As RhinoDoc, Optional ByRef Glayer As Rhino.DocObjects.Layer = Nothing, Optional ByRef MassPointLayer As Rhino.DocObjects.Layer = Nothing, Optional ByRef AnnotationLayer As Rhino.DocObjects.Layer = Nothing)
        ' With no document the ByRef layer arguments are left as the caller passed them.
        If doc Is Nothing Then
            RhinoApp.WriteLine("LWS_Error - doc is nothing")
            Exit Sub
        End If


        Dim LWSguid As System.Guid
        Dim LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn = DirectCast(LightweightSurvey.LightweightSurveyPlugIn.Find(New System.Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurvey.LightweightSurveyPlugIn)

        Dim lIndex As Integer


        'Mass Points Layer
        lIndex = doc.Layers.FindByFullPath("Mass Points", RhinoMath.UnsetIntIndex)
        ' FindByFullPath returns the UnsetIntIndex passed in, which is negative, when no layer has
        ' that path, so the layer is then created black.
        If lIndex < 0 Then
            lIndex = doc.Layers.Add("Mass Points", Color.Black)
        End If
        MassPointLayer = doc.Layers(lIndex)
        LWSguid = MassPointLayer.Id
        ' Only decks whose mass point layer index is -1 get a new child layer under Mass Points,
        ' named after the deck and coloured like it. A failure on one deck is logged and the loop
        ' goes on to the next.
        For Each DeckLayer As Rhino.DocObjects.Layer In LWS_DeckLayerData.GetDecks(doc)
            If LWS_DeckLayerData.GetDeckData(DeckLayer).MassPointLayerIndex(doc) = -1 Then
                Try
                    Dim NewLayer As New Rhino.DocObjects.Layer()
                    NewLayer.ParentLayerId = LWSguid
                    NewLayer.Name = LWS_DeckLayerData.GetDeckData(DeckLayer).DeckName
                    NewLayer.Color = DeckLayer.Color
                    doc.Layers.Add(NewLayer)
                Catch ex As Exception
                    RhinoApp.WriteLine("ERROR_LWS while adding deck layers: " & ex.Message)
                End Try
            End If
        Next

    End Sub

    Public Function GetAnnotationText(MassPointObject As RhinoObject, LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn, doc As RhinoDoc) As String
        Dim pt As Rhino.Geometry.Point = Nothing
        Dim MPdata As MassPointData = Nothing

        ' An Error result rejects the object, and the text is then empty.
        If MassPointData.CheckMassPoint(MassPointObject, pt, MPdata) = MassPointData.MassPointStatus.Error Then
            Return ""
        End If

        ' With the default template, a point named P1 with mass "12 kg" gives "P1 / 12 kg", and an
        ' empty name shows as "?".
        Dim txt As String = LWS_Plugin.Settings.GetString("LWS_Setting_AnnotationText", "%NAME% / %MASS%")
        If MPdata.Name <> "" Then
            txt = txt.Replace("%NAME%", MPdata.Name)
        Else
            txt = txt.Replace("%NAME%", "?")

        End If
        txt = txt.Replace("%MASS%", MPdata.GetMassWithUnit(True))

        txt = txt.Replace("%ROOM%", MPdata.RoomName)
        ' The offset is the point's Z minus the current deck's Height_OH, rounded to two places,
        ' e.g. 3.456 - 3.0 gives 0.46.
        txt = txt.Replace("%OFFSET%", Math.Round(TryCast(MassPointObject.Geometry, Rhino.Geometry.Point).Location.Z - LWS_DeckLayerData.GetCurrentDeckLayerData(doc).Height_OH, 2).ToString)

        txt = txt.Replace("%TYPE%", MPdata.MPType.Name)
        ' A type whose multiplier is 0 keeps its text, but the text gets a visible marker in
        ' front.
        If LWS_TypeList.ReadMPTypes.GetMPMultiplier(MPdata.MPType.Name) = 0 Then
            txt = "#!InvalidType!#     " & txt
        End If

        Return txt

    End Function
End Module
