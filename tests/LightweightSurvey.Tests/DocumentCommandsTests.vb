Imports LightweightSurvey.LightweightSurvey
Imports Rhino.UI

''' <summary>The document commands, panels and display overlay.</summary>
Public Class DocumentCommandsTests
    ''' <summary>Saved and opened again, panels open: Deck A (10,5,3): Pump +25, Tank -10 kg, a plan point; Upper (0,0,6, on layer Deck B): Seat +5 kg.</summary>
    Private Function Survey(ParamArray panelIds As Guid()) As RhinoDoc
        ' Builds the shared survey. Masses are local value times quantity times the type's
        ' multiplier: Pump 12.5 × 2 × 1 = 25, Tank 10 × 1 × -1 = -10, Seat 5 × 1 × 1 = 5. That
        ' gives Deck A a total of 15 kg and the project 20 kg.
        Dim doc = NewDoc("ship.3dm"), s = PlugIn.Settings
        ' The panels open before the document is saved and reopened, so they take part in the open
        ' as they would for a user.
        For Each id In panelIds : Panels.OpenPanel(id) : Next
        ' Resets the stored mass point types to a new list's defaults, so the two type names used
        ' below are listed and keep their colours in every test.
        LWS_TypeList.WriteMPTypes(New LWS_TypeList)
        s.SetColor("LWS_Setting_ExcessMassColor", Color.FromArgb(255, 128, 128))
        s.SetColor("LWS_Setting_MissingMassColor", Color.FromArgb(128, 255, 128))
        AddDeck(doc, "Deck A", New Point3d(10, 5, 3), "Galley")
        ' The deck's data name is changed while its layer keeps the name Deck B. Mass points then
        ' go by "Upper", and the panels must cope with the two names differing.
        LWS_DeckLayerData.GetDeckData(AddDeck(doc, "Deck B", New Point3d(0, 0, 6), "Mess")).DeckName = "Upper" ' as the deck form may
        AddMassPoint(doc, "Deck A", "Masses en Trop", 1, "Pump", "Galley", 12.5D, 2D, New Point3d(11, 7, 3))
        AddMassPoint(doc, "Deck A", "Masses Manquantes", -1, "Tank", "Galley", 10D, 1D, New Point3d(14, 7, 3))
        AddMassPoint(doc, "Upper", "Masses en Trop", 1, "Seat", "Mess", 5D, 1D, New Point3d(2, 2, 6))
        ' A plain point with no mass point data. Counts, sums, selection and colouring must all
        ' pass over it.
        doc.Objects.AddPoint(New Point3d(12, 6, 3), New Rhino.DocObjects.ObjectAttributes With {.LayerIndex = 1})
        ' Saving, disposing and reopening makes every value below come back through the file, not
        ' from the objects built in memory.
        doc.Save()
        doc.Dispose()
        Return RhinoDoc.Open(doc.Path, False)
    End Function

    Private Function MP(doc As RhinoDoc, name As String) As Rhino.DocObjects.RhinoObject
        ' The null-conditional call gives Nothing for objects without mass point data, so they
        ' never match. First throws if no mass point has the name.
        Return doc.Objects.First(Function(o) MassPointData.GetMassPointData(o)?.Name = name)
    End Function

    Private Function Drawn(doc As RhinoDoc, kind As String) As List(Of Rhino.Display.DrawnItem)
        ' Redrawing first makes the drawn items reflect the latest changes to selection, settings
        ' and panels.
        doc.Views.Redraw()
        Return doc.Views.ActiveView.DrawnItems.Where(Function(d) d.Kind = kind).ToList()
    End Function

    Private Function Texts(panel As Control, ParamArray names As String()) As String
        ' Joining several control texts with "|" lets one assertion check them all and shows every
        ' value when it fails.
        Return String.Join("|", names.Select(Function(n) Find(panel, n).Text))
    End Function

    <Fact>
    Public Sub EnableDisable()
        Dim doc = Survey()
        ' The stored flag starts as enabled, so the first toggle disables and the second enables.
        PersistentSettings.RhinoAppSettings.SetBool("LwsEnabled", True)
        Assert.Contains("mode Disabled", Run("LWS_Enable_Disable"))
        ' While disabled, the overlay draws no screen text.
        Assert.Empty(Drawn(doc, "Text2d"))
        Assert.Contains("Lightweight Survey mode enabled", Run("LWS_Enable_Disable"))
        Assert.True(Panels.IsPanelVisible(LWS_DeckSelectionPanel.ID))
        Assert.Contains(Drawn(doc, "Text2d"), Function(d) d.Text = "Lightweight Survey")
        MP(doc, "Pump").Select(True, True)
        ' Selecting a mass point while enabled fills the selected mass point panel.
        Assert.Equal("Pump", Find(Panels.GetPanel(LWS_SelectedMPPanel.ID, doc), "TextBoxName").Text)
    End Sub

    <Fact>
    Public Sub ShowAndHideAnnotations()
        Dim doc = Survey()
        ' Every placeholder is used, so the dot text shows each one being filled in.
        PlugIn.Settings.SetString("LWS_Setting_AnnotationText", "%NAME%|%ROOM%|%TYPE%|%OFFSET%|%MASS%")
        Run("LWS_ShowAnnotations", "25")
        ' With an empty answer, the prompt offers the last height used (25) as its default.
        Assert.Contains("<25>", Run("LWS_ShowAnnotations", "")) ' the stored height is the default
        Dim dot = Drawn(doc, "Dot")(0)
        ' The offset is 0 and the mass is 12.5 × 2 = 25, written with two decimals.
        Assert.Equal("Pump|Galley|Masses en Trop|0|25.00 kg", dot.Text)
        Assert.Equal(25, dot.Size)
        Run("-LWS_HideAnnotations")
        Assert.Empty(Drawn(doc, "Dot"))
        PlugIn.Settings.SetString("LWS_Setting_AnnotationText", "%NAME% / %MASS%")
        ' Puts back a plain annotation text and a height of 10 for later tests.
        Run("LWS_ShowAnnotations", "10")
    End Sub

    <Fact>
    Public Sub OverlayOnRedraw()
        Dim doc = Survey(LWS_ResultPanel.ID)
        MP(doc, "Tank").Select(True, True)
        Dim box = CType(Find(Panels.GetPanel(LWS_ResultPanel.ID, doc), "CheckBoxProjectGlobalMasses"), CheckBox)
        box.Checked = True
        ' The deck label shows the current deck's name and height, 3. The version text follows it.
        Assert.Equal({"Deck A - 3/OH", "Lightweight Survey - " & PlugIn.Version}, Drawn(doc, "Text2d").Select(Function(d) d.Text))
        ' Pump (excess): a dark red ring; Tank (missing, selected): a selection-coloured ring, a green one inside
        Assert.Equal({Color.FromArgb(255, 26, 26), Color.Yellow, Color.FromArgb(245, 128, 255, 128)}.Select(Function(c) c.ToArgb),
                     Drawn(doc, "Circle").Select(Function(c) c.Colors(0).ToArgb))
        ' G uses X and Y relative to each point's deck origin, with Z kept. That is Pump (1,2,3) ×
        ' 25, Tank (4,2,3) × -10 and Seat (2,2,6) × 5, over 20: X = -5/20 = -0.25, Y = 40/20 = 2,
        ' Z = 75/20 = 3.75. The line starts 1000000 to the left of G in X.
        Assert.Equal(New Point3d(-0.25, 2, 3.75), Drawn(doc, "Line")(0).Points(0) + New Vector3d(1000000, 0, 0))
        ' Clears the box so the centre of gravity is not drawn in later tests.
        box.Checked = False
    End Sub

    <Fact>
    Public Sub Refresh()
        Dim doc = Survey(LWS_ResultPanel.ID)
        ' Gives Seat a type that is not in the stored list, so refreshing must treat it as
        ' unknown.
        MassPointData.GetMassPointData(MP(doc, "Seat")).MPType = New LWS_TypeList.MasspointType With {.Name = "Old"}
        ' Every object is painted blue, so only the colours refresh sets will differ from blue.
        For Each o In doc.Objects : o.Attributes.ObjectColor = Color.Blue : Next
        Dim label = Find(Panels.GetPanel(LWS_ResultPanel.ID, doc), "LabelProjectGlobalMasses")
        label.Text = ""
        Run("-LWS_Refresh")
        ' Pump and Tank take their types' colours. Seat, of an unlisted type, turns black. The
        ' plan point, with no mass point data, stays blue.
        Assert.Equal({Color.FromArgb(255, 128, 128), Color.FromArgb(128, 255, 128), Color.Black, Color.Blue}.Select(Function(c) c.ToArgb),
                     doc.Objects.Select(Function(o) o.Attributes.ObjectColor.ToArgb))
        ' Seat's unlisted type counts for nothing, so the total drops from 20 to 25 - 10 = 15.
        Assert.Equal("15 kg", label.Text)
    End Sub

    <Fact>
    Public Sub RelocateDecksToOrigin()
        Dim doc = Survey()
        Run("-LWS_RelocateDecksToOrigin")
        ' Each object moves by minus its deck's origin in X and Y, keeping Z. The plan point
        ' (12,6,3) becomes (2,1,3), Pump (11,7,3) becomes (1,2,3), and Seat stays put because
        ' Upper's origin is (0,0,6).
        Assert.Equal({"2,1,3", "1,2,3", "4,2,3", "2,2,6"}, doc.Objects.Select(Function(o) o.Geometry.GetBoundingBox(True).Min.ToString()))
        ' Deck origins lose X and Y but keep their heights.
        Assert.Equal({New Point3d(0, 0, 3), New Point3d(0, 0, 6)}, LWS_DeckLayerData.GetDecks(doc).Select(Function(l) LWS_DeckLayerData.GetDeckData(l).OriginPoint3D))
    End Sub

    <Fact>
    Public Sub SelectShowsMassPointInPropertiesPanel()
        Dim doc = Survey(LWS_SelectedMPPanel.ID), tank = MP(doc, "Tank")
        ' Pictures live in a folder named after the model, beside it.
        Dim picture = IO.Directory.CreateDirectory(doc.Path.Replace(".3dm", "-Pictures")).FullName & "/t.png"
        Using bmp As New Bitmap(4, 4) : bmp.Save(picture) : End Using
        MassPointData.GetMassPointData(tank).PictureNames = New List(Of String) From {"t.png"}
        Panels.ClosePanel(LWS_SelectedMPPanel.ID) ' a selection opens it
        ' Of the two IDs given, only the mass point stays selected.
        Run("LWS_Select", doc.Objects.Last().Id.ToString() & " " & tank.Id.ToString()) ' the plan point is filtered out
        Assert.Equal({tank}, doc.Objects.GetSelectedObjects(False, False))
        Assert.True(Panels.IsPanelVisible(LWS_SelectedMPPanel.ID))
        Dim panel = Panels.GetPanel(LWS_SelectedMPPanel.ID, doc)
        ' The location is relative to the deck origin (10,5,3). The mass shows the local value
        ' times quantity, without the type's sign.
        Assert.Equal("Tank|Galley|Masses Manquantes|10.00 kg|4.00, 2.00, 3.00",
                     Texts(panel, "TextBoxName", "TextBoxRoomName", "TextBoxMassType", "TextBoxMass", "TextBoxLocation"))
        Dim shown = Find(panel, "FLP_Pictures").Controls.OfType(Of PictureBox).Single(), image = shown.BackgroundImage
        ' The picture box keeps the full path of the file it shows.
        Assert.Equal(picture, shown.Tag)
        ' A type left out of the list counts for nothing: shown red, until a point of a listed type alone is selected.
        Dim pump = MP(doc, "Pump")
        ' Pump is given a type that is not in the stored list.
        MassPointData.GetMassPointData(pump).MPType = New LWS_TypeList.MasspointType With {.Name = "Old", .Multiplier = 1}
        pump.Select(True, True)
        ' Pump joins Tank in the selection, so the panel shows a mixed selection that includes the
        ' unlisted type.
        Assert.Equal(Color.Red.ToArgb(), Find(panel, "TextBoxMassType").BackColor.ToArgb())
        ' A disposed GDI+ bitmap throws ArgumentException on Width, which proves the panel
        ' disposed the image it had shown.
        Assert.Throws(Of ArgumentException)(Function() image.Width) ' the picture no longer listed is released
        pump.Select(False, True)
        ' With Tank selected alone again, the type box goes back to the normal control colour.
        Assert.Equal(SystemColors.Control.ToArgb(), Find(panel, "TextBoxMassType").BackColor.ToArgb())
    End Sub

    <Fact>
    Public Sub CsvReport()
        Dim doc = Survey(), chosen = TempDir() & "/r.csv", csv = doc.Path.Replace("ship.3dm", "LWS-Report_ship.csv")
        MassPointData.GetMassPointData(MP(doc, "Tank")).MPType = New LWS_TypeList.MasspointType With {.Name = "Old", .Multiplier = -1}
        ' A semicolon and quotes in the name force CSV quoting. The field is wrapped in quotes and
        ' each inner quote is doubled.
        MassPointData.GetMassPointData(MP(doc, "Tank")).Name = "Tank; ""B"""
        ' The scripted run writes beside the model under the default report name, without a
        ' dialog.
        Run("-LWS_CsvReport")
        Dim text = IO.File.ReadAllText(csv).Replace(vbNewLine, "/")
        ' Each section starts with its title, then a header row, a blank line and the rows. Pump's
        ' relative position (1,2,3) appears as X;Y;Z.
        Assert.Contains("Masses en Trop/Deck;Name;Room;Mass;X;Y;Z;Pictures;//Deck A;Pump;Galley;25.00 kg;1;2;3;", text)
        Assert.Contains("Wrong MassPoint type/Type;Deck;Name;Room;Mass;X;Y;Z;Pictures;//Old;Deck A;""Tank; """"B"""""";Galley;", text)
        ' The total 25 - 10 + 5 = 20 and G match the overlay's values.
        Assert.Contains("GLOBAL RESULTS/Name;Mass;X;Y;Z;//Total;20 kg;-0.25;2;3.75;", text)
        IO.File.Delete(csv)
        ' The interactive run shows a save dialog. The file name box is filled and Save is
        ' pressed.
        WhenFormShows(Function(f) f.Text = "Save csv report as", Sub(f)
                                                                       Find(f, "LWS-Report_ship.csv").Text = chosen
                                                                       Click(f, "Save")
                                                                   End Sub)
        Run("LWS_CsvReport")
        ' The chosen file holds the same report as the scripted run.
        Assert.Equal(text, IO.File.ReadAllText(chosen).Replace(vbNewLine, "/"))
        Answer("Save csv report as", "Cancel")
        Run("LWS_CsvReport")
        ' Cancelling the dialog still leaves the report at the default path beside the model.
        Assert.True(IO.File.Exists(csv))
        NewDoc() ' never saved: no folder beside the model
        Assert.Contains("LWS- Csv report canceled: the model is not saved", Run("-LWS_CsvReport"))
    End Sub

    <Fact>
    Public Sub ResultsAndDecksPanels()
        Dim doc = Survey(LWS_ResultPanel.ID, LWS_DeckSelectionPanel.ID)
        Dim results = Panels.GetPanel(LWS_ResultPanel.ID, doc)
        ' Added masses are 25 + 5 = 30, missing masses -10, and G is rounded to one decimal. The
        ' deck total of 15 belongs to Deck A, the current deck.
        Assert.Equal("30 kg|-10 kg|G= -0.3, 2.0, 3.8|15 kg", Texts(results, "LabelProjectAddedMasses", "LabelProjectMissingMasses",
                     "LabelGlobalGeneralMassesLocation", "LabelDeckGeneralMasses"))
        ' Pressing a deck's button shows only its layers and makes it the current deck.
        Click(Panels.GetPanel(LWS_DeckSelectionPanel.ID, doc), "Upper")
        Assert.Equal({"Deck B", "Mass Points", "Mass Points::Upper"}, doc.Layers.Where(Function(l) l.IsVisible).Select(Function(l) l.FullPath))
        ' The current layer keeps the layer name Deck B, while the labels use the deck name Upper
        ' and its 5 kg.
        Assert.Equal("Deck B|Upper|5 kg", doc.Layers.CurrentLayer.Name & "|" & Texts(results, "LabelCurrentDeckName", "LabelDeckGeneralMasses"))
        Answer("LWS_Error", "OK") ' a document without decks has no deck to show: told, not thrown
        ' Expects an error dialog, answered OK, rather than an exception.
        LWS_DeckLayerData.UpdateDisplayFromDeck(NewDoc())
    End Sub

    <Fact>
    Public Sub ToolbarButtons()
        Dim doc = Survey(LWS_MagicToolBarPanel.ID)
        Dim bar = Panels.GetPanel(LWS_MagicToolBarPanel.ID, doc), pump = MP(doc, "Pump")
        ' A wrong colour that the refresh button must overwrite with the excess colour.
        pump.Attributes.ObjectColor = Color.Blue
        Click(bar, "PictureBoxRefresh")
        Assert.Equal(Color.FromArgb(255, 128, 128).ToArgb, pump.Attributes.ObjectColor.ToArgb)
        pump.Select(True, True)
        Click(bar, "PictureBoxUnselectAll")
        Assert.Empty(doc.Objects.GetSelectedObjects(False, False))
        ' Pointing the bar at a new document without decks turns off the survey buttons but not
        ' Open.
        bar.Doc = NewDoc()
        Assert.Equal("False|True", Find(bar, "PictureBoxRefresh").Enabled & "|" & Find(bar, "PictureBoxOpen").Enabled)
        ' The disabled button still has an image.
        Assert.NotNull(CType(Find(bar, "PictureBoxRefresh"), PictureBox).Image)
    End Sub
End Class
