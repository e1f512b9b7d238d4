' Gets one surveyed location for a Rhino command in one of three ways: a picked point, the
' midpoint of a picked line, or the center of a picked axis-aligned rectangle, with side lengths
' returned in meters through ByRef arguments. CustomGetLocation shows an options form and asks for
' a first point. It then reads the form's LocationType to decide whether to stop there or to pass
' that point as the start point to PickLineCenter or PickRectangleCenter. Those two methods store
' the start point and the helper flag in instance fields before prompting for a second point,
' because their DynamicDraw handlers read those fields on every redraw to preview the shape and
' its center. When the helper is displayed, the previews follow the world point under the screen
' center instead of the cursor.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.Display
Imports Rhino.Geometry
Imports LightweightSurvey.SelteRen
Module LwsUtilities

    ''' <summary>
    ''' Instance fields carry state from a pick method to its draw handler, so one instance serves
    ''' one pick at a time; starting a second pick before the first ends would overwrite pt0, ptA
    ''' and _DisplayHelper.
    ''' </summary>
    Public Class CustomGet
        ''' <summary>
        ''' This shouldn't be used because we want to update the Lengths data in massPoints
        ''' </summary>
        <Obsolete("This shouldn't be used because we want to update the Lengths data in massPoints")>
        Public Function CustomGetLocation(ByRef Location As Rhino.Geometry.Point3d, LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn) As Result
            ' Literal zeros passed ByRef become temporaries in VB, so the lengths computed by the
            ' full overload are discarded; the unit is fixed to meters and the helper is always
            ' displayed.
            Return CustomGetLocation(Location, 0, 0, UnitSystem.Meters, True, LWS_Plugin)
        End Function
        Public Function CustomGetLocation(ByRef Location As Rhino.Geometry.Point3d, ByRef Length1 As Double, ByRef Length2 As Double, ModelUnit As UnitSystem, DisplayHelper As Boolean, LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn) As Result
            ' Both lengths are reset first so that a plain point pick, a cancel, or a line pick
            ' (which sets only Length1) leaves the unused outputs at 0.
            Length1 = 0
            Length2 = 0

            'Create and show the option form
            Dim optionsForm As New LWS_GetLocationForm

            ' Show with an owner is modeless, so the form stays open while the point prompt below
            ' runs, and its LocationType is read only after the pick.
            optionsForm.Show(RhinoWindows.RhinoWinApp.MainWindow)

            ' The setting is stored as a string; when it is absent, the BottomRight enum name is
            ' used as the default, and LocationStringToEnum maps the string back to the enum the
            ' button form takes.
            Dim OkBtnLoc As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", LWS_OptionsControl.OkButtonLocationEnum.BottomRight.ToString))
            'Show the helper
            Dim Helper As New WIN_ViewfinderForm(0)
            ' The helper forms are created even when they are not shown, so the cancel path below
            ' can close them without checking DisplayHelper.
            Dim HelperBtn As New FloatingHelperButtonForm(Helper, OkBtnLoc, False)
            If DisplayHelper Then
                HelperBtn.Show()
                Helper.Show(RhinoWindows.RhinoWinApp.MainWindow)
            End If

            ' Prompt for location to test
            Using point_get As New Rhino.Input.Custom.GetPoint
                point_get.SetCommandPrompt("Please select the location")
                ' Perform the get operation. This will prompt the user to input a point
                Dim getResult As Rhino.Input.GetResult = point_get.Get

                ' Any result other than a point, such as a cancel or an option click, ends the
                ' whole operation with Failure after every form opened here is closed.
                If Not getResult = Rhino.Input.GetResult.Point Then
                    RhinoApp.WriteLine("Canceled - No location was selected.")
                    optionsForm.Close()
                    Helper.Close()
                    HelperBtn.Close()
                    Return Rhino.Commands.Result.Failure
                End If

                ' This first point is the final answer for a plain point pick and the start point
                ' for a line or rectangle pick.
                Location = point_get.Point
            End Using
            ' The helpers are closed before branching because PickLineCenter and
            ' PickRectangleCenter create and show their own.
            If DisplayHelper = True Then
                Helper.Close()
                HelperBtn.Close()
            End If
            ' Any value outside the three handled types closes the form and reports Failure, with
            ' Location already set to the picked point.
            Select Case optionsForm.LocationType
                Case LWS_GetLocationForm.GetLocationType.GetPoint
                    optionsForm.Close()
                    ' A plain point pick returns with both lengths still at 0 from the reset
                    ' above.
                    Return Rhino.Commands.Result.Success
                Case LWS_GetLocationForm.GetLocationType.GetLineCenter
                    optionsForm.Close()
                    Return PickLineCenter(Location, Length1, ModelUnit, DisplayHelper, LWS_Plugin)
                Case LWS_GetLocationForm.GetLocationType.GetRectangleCenter
                    optionsForm.Close()
                    Return PickRectangleCenter(Location, Length1, Length2, ModelUnit, DisplayHelper, LWS_Plugin)
                Case Else
                    optionsForm.Close()
                    Return Rhino.Commands.Result.Failure
            End Select
        End Function

        ''' <summary>
        ''' Start of the line; PickLineCenter writes it and LineHandler reads it on every preview
        ''' redraw.
        ''' </summary>
        Dim pt0 As Point3d
        ''' <summary>
        ''' Copy of the DisplayHelper argument for the draw handlers, which cannot receive it
        ''' through the event signature.
        ''' </summary>
        Dim _DisplayHelper As Boolean

        Public Function PickLineCenter(ByRef Location As Rhino.Geometry.Point3d, ByRef Length As Double, ModelUnit As UnitSystem, DisplayHelper As Boolean, LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn) As Result
            ' The fields are assigned before the getter exists, so the first DynamicDraw call
            ' already sees them. Location is then reset so a cancelled pick returns the origin
            ' rather than the start point.
            pt0 = Location
            _DisplayHelper = DisplayHelper
            Location = New Rhino.Geometry.Point3d

            Dim OkBtnLoc As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", LWS_OptionsControl.OkButtonLocationEnum.BottomRight.ToString))
            'Show Helper
            Dim Helper As New WIN_ViewfinderForm(0)
            Dim HelperBtn As New FloatingHelperButtonForm(Helper, OkBtnLoc, False)
            If DisplayHelper Then
                HelperBtn.Show()
                Helper.Show(RhinoWindows.RhinoWinApp.MainWindow)

                ' Set mousse in the middle of the screen
                Dim MiddleScreenScreenLocation As New System.Drawing.Point(My.Computer.Screen.Bounds.Width / 2, My.Computer.Screen.Bounds.Height / 2)
                ' The screen center comes from halving the width and height, which gives Doubles
                ' that VB narrows to Integer with banker's rounding. For example, a width of 1920
                ' gives 960 and a width of 1365 gives 682.
                MouseDriver.SetMouseCursor(MiddleScreenScreenLocation.X, MiddleScreenScreenLocation.Y)
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Grab the end point of the line
            Dim Pt1 As Rhino.Geometry.Point3d
            Dim Line As Rhino.Geometry.Line
            Using GetSecondCorner As New Rhino.Input.Custom.GetPoint
                GetSecondCorner.SetCommandPrompt("Please select the end point")
                GetSecondCorner.SetBasePoint(pt0, True) ' The Boolean tell the base point should be used in dynamic drawing operations.
                ' The handler is attached only to this getter, which the Using block disposes, so
                ' the preview lasts only as long as this prompt.
                AddHandler GetSecondCorner.DynamicDraw, AddressOf LineHandler

                ' On a cancel or any result other than a point, the getter's own CommandResult is
                ' returned instead of Failure, with Location left at the origin and Length
                ' unchanged.
                If GetSecondCorner.Get() <> Rhino.Input.GetResult.Point Then
                    RhinoApp.WriteLine("No end point was selected.")
                    Helper.Close()
                    HelperBtn.Close()
                    Return GetSecondCorner.CommandResult
                End If

                Pt1 = GetSecondCorner.Point
            End Using
            If DisplayHelper = True Then
                Helper.Close()
                HelperBtn.Close()
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Compute the length and the middle of the line
            Line = New Rhino.Geometry.Line(pt0, Pt1)
            ' Line.Length is measured in model units and is passed with ModelUnit to
            ' ConvertToMeters before being handed back.
            Length = SelteRen.RhinoFunctions.ConvertToMeters(Line.Length, ModelUnit)
            ' Midpoint example: pt0 (0,0,0) and Pt1 (10,4,2) give Location (5,2,1).
            Location = Line.PointAt(0.5)
            Return Result.Success
        End Function

        Private Sub LineHandler(ByVal sender As [Object], ByVal e As [Object])
            ' The screen center is turned into viewport client coordinates, and ClientToWorld
            ' returns the view's line through that pixel. The X and Y of its start, with Z forced
            ' to 0, become the preview end point used when the helper is displayed.
            Dim MiddleScreenScreenLocation As New System.Drawing.Point(My.Computer.Screen.Bounds.Width / 2, My.Computer.Screen.Bounds.Height / 2)

            Dim view As RhinoView = RhinoDoc.ActiveDoc.Views.ActiveView
            Dim Loc As System.Drawing.Point = view.ActiveViewport.ScreenToClient(MiddleScreenScreenLocation)
            Dim Line As Rhino.Geometry.Line = view.ActiveViewport.ClientToWorld(Loc)
            Dim MiddleCurrentPoint As New Point3d(Line.FromX, Line.FromY, 0)
            Dim DrawArgs As Rhino.Input.Custom.GetPointDrawEventArgs = TryCast(e, Rhino.Input.Custom.GetPointDrawEventArgs)
            ' we want to make sure the point is visible and not buried in the surface
            DrawArgs.Display.DepthMode = Rhino.Display.DepthMode.AlwaysInFront
            ' With the helper on, the preview tracks the screen center instead of the cursor;
            ' otherwise it tracks DrawArgs.CurrentPoint, the current mouse location.
            If _DisplayHelper = True Then
                ' draw a line to the center of screen
                DrawArgs.Display.DrawLine(pt0, MiddleCurrentPoint, System.Drawing.Color.DarkRed)
                ' Draw a point in the middle of the line
                Dim ln As New Rhino.Geometry.Line(pt0, MiddleCurrentPoint)
                DrawArgs.Display.DrawPoint(ln.PointAt(0.5), System.Drawing.Color.DarkRed)
            Else
                ' draw a line to the current point
                DrawArgs.Display.DrawLine(pt0, DrawArgs.CurrentPoint, System.Drawing.Color.DarkRed)
                ' Draw a point in the middle of the line
                Dim ln As New Rhino.Geometry.Line(pt0, DrawArgs.CurrentPoint)
                DrawArgs.Display.DrawPoint(ln.PointAt(0.5), System.Drawing.Color.DarkRed)
            End If
        End Sub

        Dim ptA As Point3d

        Public Function PickRectangleCenter(ByRef Location As Rhino.Geometry.Point3d, ByRef Length1 As Double, ByRef Length2 As Double, ModelUnit As UnitSystem, DisplayHelper As Boolean, LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn) As Result
            ' Same set-up as PickLineCenter, but the start point goes into ptA, which is separate
            ' from pt0, so each handler reads its own start point.
            ptA = Location
            Location = New Rhino.Geometry.Point3d
            _DisplayHelper = DisplayHelper
            Dim ZoneHelperSize As Double = LWS_Plugin.Settings.GetDouble("LWS_Setting_ZoneHelperSize", 50)

            Dim OkBtnLoc As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", LWS_OptionsControl.OkButtonLocationEnum.BottomRight.ToString))

            'Show Helper
            Dim Helper As New WIN_ViewfinderForm(0)
            Dim HelperBtn As New FloatingHelperButtonForm(Helper, OkBtnLoc, False)
            If DisplayHelper Then
                HelperBtn.Show()
                Helper.Show(RhinoWindows.RhinoWinApp.MainWindow)
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Grab the second corner of the rectangle
            Dim ptB As Rhino.Geometry.Point3d
            Using GetSecondCorner As New Rhino.Input.Custom.GetPoint
                GetSecondCorner.SetCommandPrompt("Please select the second corner")
                GetSecondCorner.SetBasePoint(ptA, True) ' The Boolean tell the base point should be used in dynamic drawing operations.
                AddHandler GetSecondCorner.DynamicDraw, AddressOf RectHandler

                ' A cancel behaves as in PickLineCenter: the getter's CommandResult is returned,
                ' Location is left at the origin, and both lengths stay unchanged.
                If GetSecondCorner.Get() <> Rhino.Input.GetResult.Point Then
                    RhinoApp.WriteLine("No second corner was selected.")
                    Helper.Close()
                    HelperBtn.Close()
                    Return GetSecondCorner.CommandResult
                End If

                ptB = GetSecondCorner.Point
            End Using
            If DisplayHelper = True Then
                Helper.Close()
                HelperBtn.Close()
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Compute the center and the side lengths of the rectangle
            Location = (New Rhino.Geometry.Line(ptA, ptB)).PointAt(0.5)

            ' The center is the midpoint of the diagonal, so it averages the Z of both corners,
            ' while both side lengths are measured in ptA's plane and ignore ptB.Z. Example: ptA
            ' (0,0,0) and ptB (4,3,6) give a center of (2,1.5,3), Length1 4 along X and Length2 3
            ' along Y, in model units before conversion.
            Dim line1 As New Rhino.Geometry.Line(ptA, New Point3d(ptB.X, ptA.Y, ptA.Z))
            Length1 = SelteRen.RhinoFunctions.ConvertToMeters(line1.Length, ModelUnit)

            ' The second side runs along Y, from (ptA.X, ptB.Y) back to ptA, so its length is the
            ' absolute Y difference whichever corner lies higher.
            Dim line2 As New Rhino.Geometry.Line(New Point3d(ptA.X, ptB.Y, ptA.Z), ptA)
            Length2 = SelteRen.RhinoFunctions.ConvertToMeters(line2.Length, ModelUnit)

            Return Result.Success
        End Function

        Private Sub RectHandler(ByVal sender As [Object], ByVal e As [Object])
            ' Same screen-center projection as LineHandler, used here as the moving corner when
            ' the helper is displayed.
            Dim MiddleScreenScreenLocation As New System.Drawing.Point(My.Computer.Screen.Bounds.Width / 2, My.Computer.Screen.Bounds.Height / 2)

            Dim view As RhinoView = RhinoDoc.ActiveDoc.Views.ActiveView
            Dim Loc As System.Drawing.Point = view.ActiveViewport.ScreenToClient(MiddleScreenScreenLocation)
            Dim Line As Rhino.Geometry.Line = view.ActiveViewport.ClientToWorld(Loc)
            Dim MiddleCurrentPoint As New Point3d(Line.FromX, Line.FromY, 0)
            Dim DrawArgs As Rhino.Input.Custom.GetPointDrawEventArgs = TryCast(e, Rhino.Input.Custom.GetPointDrawEventArgs)
            ' we want to make sure the point is visible and not buried in the surface
            DrawArgs.Display.DepthMode = Rhino.Display.DepthMode.AlwaysInFront
            ' This branch draws the diagonal from ptA, then the opposite diagonal, then the four
            ' sides of the axis-aligned rectangle at ptA's height, and finally the diagonal's
            ' midpoint, which matches in X and Y the center that PickRectangleCenter returns.
            If _DisplayHelper = True Then
                ' draw a line from ptA to the center of screen
                DrawArgs.Display.DrawLine(ptA, MiddleCurrentPoint, System.Drawing.Color.DarkRed)
                ' dynamically draws the rectangle  that pose as a helper for the center point calculation
                DrawArgs.Display.DrawLine(New Point3d(MiddleCurrentPoint.X, ptA.Y, ptA.Z), New Point3d(ptA.X, MiddleCurrentPoint.Y, ptA.Z), System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(ptA, New Point3d(MiddleCurrentPoint.X, ptA.Y, ptA.Z), System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(New Point3d(MiddleCurrentPoint.X, ptA.Y, ptA.Z), MiddleCurrentPoint, System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(MiddleCurrentPoint, New Point3d(ptA.X, MiddleCurrentPoint.Y, ptA.Z), System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(New Point3d(ptA.X, MiddleCurrentPoint.Y, ptA.Z), ptA, System.Drawing.Color.DarkRed)
                ' Draw a point in the middle of the line
                Dim ln As New Rhino.Geometry.Line(ptA, MiddleCurrentPoint)
                DrawArgs.Display.DrawPoint(ln.PointAt(0.5), System.Drawing.Color.DarkRed)
            Else
                ' draw a line from ptA to the current point
                DrawArgs.Display.DrawLine(ptA, DrawArgs.CurrentPoint, System.Drawing.Color.DarkRed)
                ' dynamically draws the rectangle  that pose as a helper for the center point calculation
                DrawArgs.Display.DrawLine(New Point3d(DrawArgs.CurrentPoint.X, ptA.Y, ptA.Z), New Point3d(ptA.X, DrawArgs.CurrentPoint.Y, ptA.Z), System.Drawing.Color.DarkRed)
                ' Same figure built from the cursor point: the opposite diagonal and the four
                ' sides sit at ptA.Z, while the diagonal from ptA and its midpoint use the
                ' cursor's Z.
                DrawArgs.Display.DrawLine(ptA, New Point3d(DrawArgs.CurrentPoint.X, ptA.Y, ptA.Z), System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(New Point3d(DrawArgs.CurrentPoint.X, ptA.Y, ptA.Z), DrawArgs.CurrentPoint, System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(DrawArgs.CurrentPoint, New Point3d(ptA.X, DrawArgs.CurrentPoint.Y, ptA.Z), System.Drawing.Color.DarkRed)
                DrawArgs.Display.DrawLine(New Point3d(ptA.X, DrawArgs.CurrentPoint.Y, ptA.Z), ptA, System.Drawing.Color.DarkRed)
                ' Draw a point in the middle of the line
                Dim ln As New Rhino.Geometry.Line(ptA, DrawArgs.CurrentPoint)
                DrawArgs.Display.DrawPoint(ln.PointAt(0.5), System.Drawing.Color.DarkRed)
            End If
        End Sub
    End Class
End Module
