' Draws the plug-in's overlay in Rhino views: an annotation dot and ring for each mass point, a
' cross and label at the project's global mass center, and the current deck name and a free text
' line near the bottom-right corner. PreDrawObject hides each mass point object and queues an
' AnnotationInfo for it. DrawAnnotations draws the queued dots in both PostDrawObjects and
' DrawOverlay. DrawMassPointDecoration, called from DrawOverlay, draws the rings and then empties
' the queue. The global center comes from the result panel, which is asked to update its results
' on every read.
Imports Keyboard
Imports LightweightSurvey.LightweightSurvey
Imports Rhino
Imports Rhino.Display
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.PlugIns
Imports Rhino.UI

Class LWS_CustomConduit
    Inherits DisplayConduit
    ''' <summary>
    ''' Shared, so the text set through Text is the same for every instance of the conduit.
    ''' </summary>
    Private Shared _text As String

    ''' <summary>
    ''' One queued mass point annotation: where it sits, the dot to draw, its fill and border
    ''' colours, and whether its object was selected.
    ''' </summary>
    Public Structure AnnotationInfo
        Public Location As Point3d
        Public MyTextDot As TextDot
        Public DisplayColor As Color
        Public BorderColor As Color
        Public IsItemSelected As Boolean
    End Structure

    ''' <summary>
    ''' Filled by PreDrawObject and cleared only at the end of DrawMassPointDecoration, so entries
    ''' build up until a DrawOverlay pass runs.
    ''' </summary>
    Private AnnotationsInfoList As List(Of AnnotationInfo)


    Public Sub New()
        MyBase.New()
        Me.AnnotationsInfoList = New List(Of AnnotationInfo)
    End Sub


    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property


    ''' <summary>
    ''' Adds the global mass center as a zero-size box so view extents take it in. When the result
    ''' panel is not open the point is Unset and nothing is added.
    ''' </summary>
    Protected Overrides Sub CalculateBoundingBox(ByVal e As CalculateBoundingBoxEventArgs)
        MyBase.CalculateBoundingBox(e)
        Dim pt As Point3d = GetGlobalGPoint(e.RhinoDoc)
        If pt <> Point3d.Unset Then
            e.IncludeBoundingBox(New BoundingBox(pt, pt))
        End If
    End Sub

    ''' <summary>
    ''' Returns Point3d.Unset unless the result panel exists for the doc. Otherwise the panel
    ''' updates its results first, so each call recomputes before reading GlobalG.
    ''' </summary>
    Private Function GetGlobalGPoint(ByVal doc As RhinoDoc) As Point3d
        Dim panel As LWS_ResultPanel = TryCast(UI.Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)
        Dim pt As Point3d = Point3d.Unset

        If panel IsNot Nothing Then
            panel.UpdateResults(doc)
            pt = panel.GlobalG
        End If
        Return pt
    End Function


    ''' <summary>
    ''' Draws each queued dot with fill DisplayColor, black text and a BorderColor border. A dot is
    ''' drawn only when the AnnotationsVisible setting (default True) is on and its text has a
    ''' character other than a space.
    ''' </summary>
    Private Sub DrawAnnotations(ByVal e As DrawEventArgs)
        If AnnotationsInfoList IsNot Nothing Then
            Dim lwsPlugIn As PlugIn = PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
            If e.RhinoDoc IsNot Nothing AndAlso lwsPlugIn IsNot Nothing Then
                Dim areAnnotationsVisible As Boolean = lwsPlugIn.Settings.GetBool("AnnotationsVisible", True)

                For Each annotationStruct As AnnotationInfo In AnnotationsInfoList
                    If areAnnotationsVisible AndAlso annotationStruct.MyTextDot.Text IsNot Nothing AndAlso annotationStruct.MyTextDot.Text.Replace(" ", "") <> "" Then
                        e.Display.DisplayPipelineAttributes.DisableTransparency = True
                        e.Display.DrawDot(annotationStruct.MyTextDot, annotationStruct.DisplayColor, Color.Black, annotationStruct.BorderColor)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws three axis lines through G, each running 1,000,000 units either way, in dark blue at
    ''' alpha 120, plus a label dot. This happens only when MustDisplayProjectGCenter (default
    ''' False) is set and G is known.
    ''' </summary>
    Private Sub DrawGlobalGravityCenter(ByVal e As DrawEventArgs)
        Dim lwsPlugIn As PlugIn = PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))

        If e.RhinoDoc IsNot Nothing Then
            Dim mustDisplayProjectGCenter As Boolean = lwsPlugIn.Settings.GetBool("MustDisplayProjectGCenter", False)
            Dim globalG As Point3d = GetGlobalGPoint(e.RhinoDoc)

            If mustDisplayProjectGCenter AndAlso globalG <> Point3d.Unset Then
                Dim CrossLegSize As Double = 1000000
                Dim DisplayColor As Color = System.Drawing.Color.DarkBlue
                DisplayColor = Color.FromArgb(120, DisplayColor)
                Dim ScreenScale3DUnitToPixelFactor As Double = 1
                ' GetWorldToScreenScale gives pixels per world unit at G, and dividing the pixel
                ' height by it converts to world units. With AnnotationHeight 10 and a factor of
                ' 2, ScreenTextHeight is 10 / 2 * 3 / 4 = 3.75.
                e.RhinoDoc.Views.ActiveView.ActiveViewport.GetWorldToScreenScale(globalG, ScreenScale3DUnitToPixelFactor)
                Dim ScreenTextHeight As Double = lwsPlugIn.Settings.GetInteger("LWS_Setting_AnnotationHeight", 10) / ScreenScale3DUnitToPixelFactor * 3 / 4
                Dim Xneg As New Point3d(globalG.X - CrossLegSize, globalG.Y, globalG.Z)
                Dim Xpos As New Point3d(globalG.X + CrossLegSize, globalG.Y, globalG.Z)
                Dim Yneg As New Point3d(globalG.X, globalG.Y - CrossLegSize, globalG.Z)
                Dim Ypos As New Point3d(globalG.X, globalG.Y + CrossLegSize, globalG.Z)
                Dim Zneg As New Point3d(globalG.X, globalG.Y, globalG.Z - CrossLegSize)
                Dim Zpos As New Point3d(globalG.X, globalG.Y, globalG.Z + CrossLegSize)
                Dim ScreenTextWidth As Integer = e.Display.Measure2dText("Global masses center", New Rhino.Geometry.Point2d(0, 0), False, 0, CInt(ScreenTextHeight), "Arial").Width
                ' The label is shifted right by the height plus the measured text width and up by
                ' 1.5 heights from G. It uses the viewport background colour as fill and border.
                Dim LabelDot As Rhino.Geometry.TextDot = New Rhino.Geometry.TextDot("Global masses center", New Rhino.Geometry.Point3d(globalG.X + ScreenTextHeight + ScreenTextWidth, globalG.Y + 1.5 * ScreenTextHeight, globalG.Z)) With {.FontFace = "Arial"}
                e.Display.DrawDot(LabelDot, Rhino.ApplicationSettings.AppearanceSettings.ViewportBackgroundColor, DisplayColor, Rhino.ApplicationSettings.AppearanceSettings.ViewportBackgroundColor)
                e.Display.DrawLine(Xneg, Xpos, DisplayColor, 2)
                e.Display.DrawLine(Yneg, Ypos, DisplayColor, 2)
                e.Display.DrawLine(Zneg, Zpos, DisplayColor, 2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws a ring round each queued point in a plane built from the camera's X and Y axes, so it
    ''' faces the viewer. The radius is FontHeight / factor / 2 world units, half the font height on
    ''' screen: FontHeight 10 and factor 2 give 2.5 units, or 5 pixels. Selected points get an inner
    ''' ring of a third of the font height.
    ''' </summary>
    Private Sub DrawMassPointDecoration(ByVal e As DrawEventArgs)
        If AnnotationsInfoList IsNot Nothing Then
            For Each annotationStruct As AnnotationInfo In AnnotationsInfoList
                Dim DrawingPlane As New Plane(annotationStruct.Location, e.RhinoDoc.Views.ActiveView.ActiveViewport.CameraX, e.RhinoDoc.Views.ActiveView.ActiveViewport.CameraY)
                Dim ScreenScale3DUnitToPixelFactor As Double = 1
                e.RhinoDoc.Views.ActiveView.ActiveViewport.GetWorldToScreenScale(annotationStruct.Location, ScreenScale3DUnitToPixelFactor)
                Dim circle As New Circle(DrawingPlane, annotationStruct.MyTextDot.FontHeight / ScreenScale3DUnitToPixelFactor / 2)
                e.Display.DrawCircle(circle, annotationStruct.BorderColor, 4)

                If annotationStruct.IsItemSelected Then
                    Dim pen As Integer = 3
                    Dim innerCircle As New Circle(DrawingPlane, annotationStruct.MyTextDot.FontHeight / ScreenScale3DUnitToPixelFactor / 3)
                    e.Display.DrawCircle(innerCircle, annotationStruct.DisplayColor, pen)
                End If
            Next
            ' Emptying here means the next frame starts with only the points PreDrawObject queues
            ' for it.
            AnnotationsInfoList.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Dots and the center are drawn before the rings. The ring step clears the queue, so nothing
    ''' drawn after it in this pass sees the annotations.
    ''' </summary>
    Protected Overrides Sub DrawOverlay(ByVal e As DrawEventArgs)
        MyBase.DrawOverlay(e)
        e.Display.DepthMode = DepthMode.AlwaysInFront
        DrawAnnotations(e)
        DrawGlobalGravityCenter(e)
        DrawMassPointDecoration(e)
    End Sub

    ''' <summary>
    ''' Dots are also drawn here from the queue as it stands; the rings are drawn only in
    ''' DrawOverlay.
    ''' </summary>
    Protected Overrides Sub PostDrawObjects(ByVal e As DrawEventArgs)
        MyBase.PostDrawObjects(e)
        e.Display.DepthMode = DepthMode.AlwaysInFront
        DrawAnnotations(e)
    End Sub

    ''' <summary>
    ''' Draws two lines of text anchored to the bottom-right. The first is the deck of the active
    ''' document's current layer, when it has deck data, as "name - height/OH" in blue at 25 px. The
    ''' second is Text in red at 15 px. Each line is right-aligned by subtracting its measured width
    ''' from the right edge.
    ''' </summary>
    Protected Overrides Sub DrawForeground(ByVal e As DrawEventArgs)
        MyBase.DrawForeground(e)
        e.Display.DepthMode = DepthMode.AlwaysInFront
        Dim bounds As System.Drawing.Rectangle = e.Viewport.Bounds
        Dim screenBottomRightPoint As Rhino.Geometry.Point2d

        'We draw the major deck annotation
        Dim MyDeckData As LWS_DeckLayerData = LWS_DeckLayerData.GetDeckData(RhinoDoc.ActiveDoc.Layers.CurrentLayer)
        If MyDeckData IsNot Nothing Then
            Dim DeckAnnotationText As String = MyDeckData.DeckName & " - " & MyDeckData.Height_OH & "/OH"
            Dim DeckAnnotationScreenTextHeight As Integer = 25
            Dim DeckAnnotationScreenTextWidth As Integer = e.Display.Measure2dText(DeckAnnotationText, New Rhino.Geometry.Point2d(0, 0), False, 0, DeckAnnotationScreenTextHeight, "Arial").Width
            screenBottomRightPoint = New Rhino.Geometry.Point2d(bounds.Right - 25 - DeckAnnotationScreenTextWidth, bounds.Bottom - 100)
            e.Display.Draw2dText(DeckAnnotationText, System.Drawing.Color.Blue, screenBottomRightPoint, False, 25, "Arial")
        End If

        'We draw text displayer
        Dim ScreenTextWidth2 As Integer = e.Display.Measure2dText(Text, New Rhino.Geometry.Point2d(0, 0), False, 0, 15, "Arial").Width
        screenBottomRightPoint = New Rhino.Geometry.Point2d(bounds.Right - 30 - ScreenTextWidth2, bounds.Bottom - 30)
        e.Display.Draw2dText(Text, System.Drawing.Color.Red, screenBottomRightPoint, False, 15, "Arial")
    End Sub

    ''' <summary>
    ''' For each object that MassPointData.CheckMassPoint recognises, normal drawing is suppressed
    ''' and an AnnotationInfo is queued instead; other objects draw as usual.
    ''' </summary>
    Protected Overrides Sub PreDrawObject(e As DrawObjectEventArgs)
        MyBase.DrawForeground(e)
        Dim lwsPlugIn As LightweightSurveyPlugIn = CType(PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurveyPlugIn)
        Dim areAnnotationsVisible As Boolean = lwsPlugIn.Settings.GetBool("AnnotationsVisible", True)

        Dim selectedMassPoint As Rhino.Geometry.Point = Nothing
        Dim selectedMassPointData As MassPointData = Nothing
        If MassPointData.CheckMassPoint(e.RhinoObject, selectedMassPoint, selectedMassPointData) Then
            e.DrawObject = False
            Dim myAnnotationText As String = LWS_Common.GetAnnotationText(e.RhinoObject, lwsPlugIn, e.RhinoDoc)

            'Color Management
            Dim myBaseColor As Color 'Color of the non selected point
            ' A negative Multiplier uses the missing-mass colour, a positive one the excess-mass
            ' colour, and zero gray.
            If selectedMassPointData.MPType.Multiplier < 0 Then
                myBaseColor = lwsPlugIn.Settings.GetColor("LWS_Setting_MissingMassColor", Color.FromArgb(128, 255, 128))
            ElseIf selectedMassPointData.MPType.Multiplier > 0 Then
                myBaseColor = lwsPlugIn.Settings.GetColor("LWS_Setting_ExcessMassColor", Color.FromArgb(255, 128, 128))
            Else
                myBaseColor = Color.Gray
            End If
            Dim myColorHSL As New ColorHSL(myBaseColor)
            ' The HSL copy, made before the alpha change, is 0.2 darker and becomes the border of
            ' unselected points. The fill keeps the base colour at alpha 245.
            myColorHSL.L -= 0.2
            myBaseColor = Color.FromArgb(245, myBaseColor)

            Dim ScreenTextHeight As Integer = lwsPlugIn.Settings.GetInteger("LWS_Setting_AnnotationHeight", 10)
            Dim ScreenScale3DUnitToPixelFactor As Double = 1
            e.RhinoDoc.Views.ActiveView.ActiveViewport.GetWorldToScreenScale(selectedMassPoint.Location, ScreenScale3DUnitToPixelFactor)
            ' The dot sits above the point by AnnotationHeight pixels converted to world units:
            ' height 10 and a factor of 2 place it 5 units higher in Y.
            Dim textDot As New TextDot(myAnnotationText, New Point3d(selectedMassPoint.Location.X, selectedMassPoint.Location.Y + (ScreenTextHeight / ScreenScale3DUnitToPixelFactor), selectedMassPoint.Location.Z)) With {
                    .FontHeight = ScreenTextHeight,
                    .FontFace = "Arial"
                    }
            Dim MyAnnotationInfo As New AnnotationInfo
            ' Selected points take Rhino's selected-object colour as their border and get the
            ' inner ring in DrawMassPointDecoration.
            If e.RhinoObject.IsSelected(False) Then
                MyAnnotationInfo.IsItemSelected = True
                MyAnnotationInfo.BorderColor = ApplicationSettings.AppearanceSettings.SelectedObjectColor
            Else
                MyAnnotationInfo.IsItemSelected = False
                MyAnnotationInfo.BorderColor = myColorHSL
            End If
            MyAnnotationInfo.DisplayColor = myBaseColor
            MyAnnotationInfo.MyTextDot = textDot
            MyAnnotationInfo.Location = selectedMassPoint.Location
            AnnotationsInfoList.Add(MyAnnotationInfo)
        End If
    End Sub

End Class
