Imports System.IO
Imports LightweightSurvey.LightweightSurvey

''' <summary>
''' Mass point commands, driven through their forms and prompts as a user would.
''' </summary>
Public Class MassPointTests
    ''' <summary>A user who takes a moment at each prompt, while the host's windows keep working.</summary>
    Private Class UserAtPrompt
        Inherits StringReader
        Public Sub New(ParamArray answers As String())
            ' A trailing line feed ends the last answer, so every answer is read whole. Once all
            ' answers are used, ReadLine returns Nothing.
            MyBase.New(String.Join(vbLf, answers) & vbLf)
        End Sub
        Public Overrides Function ReadLine() As String
            ' Pumping before each answer lets forms and timers opened by the previous step run.
            Pump()
            Return MyBase.ReadLine()
        End Function
    End Class

    ''' <summary>Fills the form once loaded: its Load runs the timers (DoEvents) before it is shown.</summary>
    Private Sub WhenLoaded(Of T As Form)(fill As Action(Of T))
        ' The outer handler only registers the fill, so the fill acts on the next matching showing
        ' of the form, not the first.
        WhenFormShows(Of T)(Sub(f) WhenFormShows(Of T)(fill))
    End Sub

    Private Function Panel(id As Guid) As Control
        Return Rhino.UI.Panels.GetPanel(id, RhinoDoc.ActiveDoc)
    End Function

    ''' <summary>Default types; a saved survey (one deck, one mass point) opened as the user opens it, LWS panels shown.</summary>
    Private Function Survey() As RhinoDoc
        ' Stored types are reset before the document is built, so type names resolve to the
        ' default list.
        LWS_TypeList.WriteMPTypes(New LWS_TypeList)
        Dim doc = NewDoc("ship.3dm")
        For Each id In {LWS_ResultPanel.ID, LWS_SelectedMPPanel.ID, LWS_MagicToolBarPanel.ID}
            Rhino.UI.Panels.OpenPanel(id)
        Next
        AddDeck(doc, "Deck A", New Point3d(0, 0, 3), "Galley")
        AddMassPoint(doc, "Deck A", "Masses en Trop", 1, "Seat", "Galley", 12.5D, 1D, New Point3d(5, 5, 3))
        doc.Save()
        doc.Dispose()
        ' Reopening from disk loads the survey from the file, as a user's open would.
        Return RhinoDoc.Open(doc.Path, False)
    End Function

    <Fact>
    Public Sub AddMassPointFromToolbar()
        ' Keeps the keyboard option as it was, since clicking the keyboard picture once must flip
        ' it.
        Dim doc = Survey(), helpers = False, hidden = PlugIn.Settings.GetBool("OptHideKeyBoard", False)
        Dim camera = Path.Combine(TempDir(), "camera.png")
        Call New Bitmap(40, 30).Save(camera)
        ' Names the image the camera is to supply before the form starts it.
        Environment.SetEnvironmentVariable("CAMERA_1_IMAGE", camera)
        ' The new point's type is missing mass, so it must take this colour.
        PlugIn.Settings.SetColor("LWS_Setting_MissingMassColor", Color.Orange)
        WhenFormShows(Of LWS_GetLocationForm)(
            Sub(f)
                ' Records whether the viewfinder and the floating helper button are visible while
                ' the location is picked.
                helpers = Application.OpenForms.OfType(Of WIN_ViewfinderForm).Any(Function(x) x.Visible) AndAlso Application.OpenForms.OfType(Of FloatingHelperButtonForm).Any(Function(x) x.Visible)
                ' A rectangle-centre pick. The prompts give corners (0,0,3) and (4,2,3), so the
                ' centre is (2,1,3).
                Click(f, "PictureBoxPickRectangleCenter")
            End Sub)
        WhenLoaded(Of LWS_SetMassPointsParamsForm)(
            Sub(f)
                ' The form is filled with type, room, name, an offset of 1, a quantity of 2 and a
                ' quick mass of 12.5.
                Click(f, "Masses Manquantes")
                Click(f, "Galley")
                Find(f, "TextboxWK_Name").Text = "Capstan"
                Find(f, "TextboxWK_Offset").Text = "1"
                Find(f, "TextboxWK_Qty").Text = "2"
                Click(Find(f, "FLP_Mass"), "12.5")
                Click(f, "PictureBoxKeyBoard")
                Click(f, "PictureBoxStartCamera")
                Pump()
                ' A photo is taken once the started camera has had messages pumped, and its
                ' picture is saved with the point.
                Click(f, "PictureBoxTakePhoto")
                Click(f, "ButtonOk")
            End Sub)
        ' The toolbar button starts the command. The two prompt answers are the rectangle corners.
        Printed(Sub() Click(Panel(LWS_MagicToolBarPanel.ID), "PictureBoxAddMP"), New UserAtPrompt("0,0,3", "4,2,3"))
        Dim o = doc.Objects.GetSelectedObjects(False, False).Single(), d = MassPointData.GetMassPointData(o)
        Assert.True(helpers)
        Assert.Equal("Mass Points::Deck A", doc.Layers(o.Attributes.LayerIndex).FullPath)
        ' The centre (2,1,3) is raised by the offset 1 to Z = 4.
        Assert.Equal(New Point3d(2, 1, 4), CType(o.Geometry, Rhino.Geometry.Point).Location)
        Assert.Equal("Deck A-Galley-Capstan", d.ToString())
        ' 12.5 × quantity 2 × missing multiplier -1 = -25.
        Assert.Equal(-25D, d.GetMass(True))
        Assert.Equal(Color.Orange.ToArgb(), o.Attributes.ObjectColor.ToArgb())
        Assert.True(File.Exists(d.GetPicturePath(doc, d.PictureNames.Single())))
        ' Two mass points: Seat and the new one.
        Assert.Equal("2", Find(Panel(LWS_ResultPanel.ID), "LabelGlobalMassPtQty").Text)
        Assert.Equal("Capstan", Find(Panel(LWS_SelectedMPPanel.ID), "TextBoxName").Text)
        ' The new name is added to the quick names offered later.
        Assert.Contains("Capstan", PlugIn.DocExistingValues.QuickNames)
        Assert.Equal(Not hidden, PlugIn.Settings.GetBool("OptHideKeyBoard", False))
    End Sub

    <Fact>
    Public Sub AddMassPointEndings()
        NewDoc()
        ' A document without decks ends the command before any prompt.
        Assert.Contains("Cancelled - No decks detected", Run("LWS_AddMassPoint"))
        Dim doc = Survey()
        ' Answering Cancel at the location prompt ends with the result Nothing.
        Assert.Contains("LWS_AddMassPoint: Nothing", Run("LWS_AddMassPoint", "Cancel"))
        WhenLoaded(Of LWS_SetMassPointsParamsForm)(Sub(f) Click(f, "ButtonCancel"))
        ' A location is picked and then the form is cancelled, which ends as Failure.
        Assert.Contains("LWS_AddMassPoint: Failure", Run("LWS_AddMassPoint", "1,1,3"))
        ' Neither ending added a mass point.
        Assert.Single(MassPointData.GetExistingMassPoints(doc))
    End Sub

    <Fact>
    Public Sub EditMassPoint()
        Dim doc = Survey(), seat = MassPointData.GetExistingMassPoints(doc).Single(), shown = ""
        AddMassPoint(doc, "Deck A", "Masses en Trop", 1, "Bed", "Galley", 80D, 1D, New Point3d(9, 9, 3)).Select(True, True)
        ' With Bed and Seat both selected, the command asks which one to edit.
        seat.Select(True, True)
        ' Chooses the choice button whose text starts with the mass point's name.
        WhenFormShows(Of LWS_SelectChoicesForm)(Sub(f) CType(Find(f, "MainFlowLayoutPanel").Controls.Cast(Of Control).First(Function(c) c.Text.StartsWith("Seat")), Button).PerformClick())
        WhenLoaded(Of LWS_SetMassPointsParamsForm)(
            Sub(f)
                ' The form opens with the chosen point's current name.
                shown = Find(f, "TextboxWK_Name").Text
                Find(f, "TextboxWK_Name").Text = "Stool"
                Find(f, "TextboxWK_Offset").Text = "2"
                Click(f, "ButtonOk")
            End Sub)
        Assert.Contains("LWS_EditMassPoint: Success", Run("LWS_EditMassPoint"))
        Assert.Equal("Seat", shown)
        ' Editing replaces the object, so the old ID is no longer in the document.
        Assert.Null(doc.Objects.Find(seat.Id))
        Dim stool = MassPointData.GetExistingMassPoints(doc).Single(Function(o) MassPointData.GetMassPointData(o).Name = "Stool")
        ' The offset 2 sets Z to the deck height 3 + 2 = 5, keeping X and Y.
        Assert.Equal(New Point3d(5, 5, 5), CType(stool.Geometry, Rhino.Geometry.Point).Location)
        ' The mass is kept from the original point.
        Assert.Equal(12.5D, MassPointData.GetMassPointData(stool).LocalMassValue)
    End Sub

    <Fact>
    Public Sub EditMassPointDeletesOrRefuses()
        Dim doc = Survey(), seat = MassPointData.GetExistingMassPoints(doc).Single()
        Dim plain = doc.Objects.Find(doc.Objects.AddPoint(New Point3d(1, 1, 3), New Rhino.DocObjects.ObjectAttributes))
        plain.Select(True, True)
        ' The ID prompt is given the plain point, which is refused.
        Assert.Contains("Not a valid MassPoint", Run("LWS_EditMassPoint", plain.Id.ToString(), ""))
        seat.Select(True, True)
        ' Answers the confirmation shown by the delete button.
        Answer("?", "OK")
        WhenLoaded(Of LWS_SetMassPointsParamsForm)(Sub(f) Click(f, "ButtonDeleteMassPoint"))
        Assert.Contains("LWS_EditMassPoint: Success", Run("LWS_EditMassPoint"))
        Assert.Empty(MassPointData.GetExistingMassPoints(doc))
    End Sub

    ''' <summary>A real press on the helper button, sent on the X display, gives one click at the screen centre.</summary>
    <Fact>
    Public Sub HelperButtonPressClicksOnceAtTheCentre()
        ' Both counters must end at 1. A press that does not reach the helper, or a repeated one,
        ' fails the assertion.
        Dim screen = Windows.Forms.Screen.PrimaryScreen.Bounds, helperPresses = 0, centreClicks = 0
        ' The target is a 100 × 100 form centred on the screen, so a click at the centre lands on
        ' it.
        Using target As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(screen.Width \ 2 - 50, screen.Height \ 2 - 50, 100, 100)},
              viewfinder As New WIN_ViewfinderForm(0), helper As New FloatingHelperButtonForm(viewfinder, LWS_OptionsControl.OkButtonLocationEnum.BottomRight, False)
            AddHandler target.MouseClick, Sub() centreClicks += 1
            AddHandler helper.MouseDown, Sub()
                                             helperPresses += 1
                                             ' A second press hides the helper, so the extra press
                                             ' can't also produce a click on the target.
                                             If helperPresses > 1 Then helper.Hide() ' a repeat ends, and fails
                                         End Sub
            target.Show() : viewfinder.Show() : helper.Show()
            Pump()
            ' Places the cursor inside the helper, 20 pixels above its bottom edge.
            Cursor.Position = New Drawing.Point(helper.Left + helper.Width \ 2, helper.Bottom - 20)
            ' A real mouse click through the driver, not a synthetic form event.
            SelteRen.MouseDriver.LeftClick()
            ' Lets the press and the centre click it leads to be handled before counting.
            Pump(1000)
            Assert.Equal({1, 1}, {helperPresses, centreClicks})
        End Using
    End Sub

    <Fact>
    Public Sub MoveAndDuplicateMassPoint()
        Dim doc = Survey(), seat = MassPointData.GetExistingMassPoints(doc).Single()
        ' A lineic unit, so moving by a line pick must set the length as well as the location.
        MassPointData.GetMassPointData(seat).UnitType = MassPointData.MassPointUnitType.LineicMeters
        seat.Select(True, True)
        WhenFormShows(Of LWS_GetLocationForm)(Sub(f) Click(f, "PictureBoxPickLineCenter"))
        ' A line-centre pick. The ends (0,0,0) and (4000,0,0) give a centre of (2000,0,0), and the
        ' deck sets Z.
        Printed(Sub() Click(Panel(LWS_MagicToolBarPanel.ID), "PictureBoxMoveMP"), New UserAtPrompt("0,0,0", "4000,0,0")) ' picked in plan
        Dim moved = MassPointData.GetExistingMassPoints(doc).Single()
        Assert.Equal(New Point3d(2000, 0, 3), CType(moved.Geometry, Rhino.Geometry.Point).Location)
        ' The line length of 4000 gives a first dimension of 4.
        Assert.Equal(4D, MassPointData.GetMassPointData(moved).FirstDimension)
        Assert.Equal(MassPointData.MassPointUnitType.LineicMeters, MassPointData.GetMassPointData(moved).UnitType)
        ' Relocating with duplication on leaves the moved point and adds a copy at (7,7,3).
        Printed(Sub() MassPointData.MassPointObjRelocate(doc, True), New UserAtPrompt("7,7,3"))
        Assert.Equal(2, MassPointData.GetExistingMassPoints(doc).Count)
        ' The result panel's count follows the duplicate.
        Assert.Equal("2", Find(Panel(LWS_ResultPanel.ID), "LabelGlobalMassPtQty").Text)
    End Sub

    <Fact>
    Public Sub MassSumsAndTypeFilterSkipObjectsWithoutMassPointData()
        Dim doc = Survey(), seat = MassPointData.GetExistingMassPoints(doc).Single()
        ' The list mixes a mass point and a plain point.
        Dim list As New MassPointObjList From {seat, doc.Objects.Find(doc.Objects.AddPoint(New Point3d(1, 1, 3), New Rhino.DocObjects.ObjectAttributes))}
        ' Only Seat counts: 12.5 × 1.
        Assert.Equal(12.5D, list.GetMassSum())
        ' The plain point has no type, so even an empty type name matches nothing.
        Assert.Empty(list.FilterByMassType(""))
    End Sub

    <Fact>
    Public Sub RelocatedPicturesKeepTheNamesOfThoseNotMoved()
        Dim doc = Survey(), data = MassPointData.GetMassPointData(MassPointData.GetExistingMassPoints(doc).Single())
        data.PictureNames = New List(Of String) From {"gone.jpg"}
        ' The folder searched for a missing picture is created so the search can run here.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)) ' searched for a missing picture, as on the desktop
        data.RelocatePictures(doc)
        ' The picture was not found or moved, so its name is kept as it was.
        Assert.Equal({"gone.jpg"}, data.PictureNames)
    End Sub
End Class
