Imports System.IO
Imports LightweightSurvey.LightweightSurvey
Imports Rhino.UI

''' <summary>The plug-in joined to the host.</summary>
Public Class PlugInLoadTests
    ''' <summary>
    ''' In an app domain of its own, as in the example host: the run's plug-in stays registered. With no licence stored,
    ''' the load asks for one in the licence dialog: a pair typed there is stored, then checked, and the check refuses as
    ''' the server can't be reached; Cancel refuses and stores nothing. A refused load runs no weekly update check, which
    ''' runs only after a passed check, and its commands stay unknown.
    ''' </summary>
    <Theory>
    <InlineData("OK", "LightWeight Survey 1.x: unable to check the licence, the SelteRen licence server can't be reached.", "TEST00-TEST00-TEST00-TEST00 someone@test.example")>
    <InlineData("Cancel", "LightWeight Survey 1.x: no licence was entered, so the plug-in is not loaded.", " ")>
    Public Sub HostLoadAsksForTheLicenceThenIsRefusedAndTheCommandsStayUnknown(button As String, refusal As String, stored As String)
        ' A separate app domain, based in the test assembly's folder, so the plug-in loaded there
        ' can be unloaded with it.
        Dim domain = AppDomain.CreateDomain("Host", Nothing, New AppDomainSetup With {.ApplicationBase = Path.GetDirectoryName(GetType(PlugInLoadTests).Assembly.Location)})
        ' DoCallBack takes a shared method with no arguments, so the button to press is passed
        ' through domain data.
        domain.SetData("Button", button)
        domain.DoCallBack(AddressOf LoadAsTheHost)
        ' Both values are read back before the domain is unloaded.
        Dim output = CStr(domain.GetData("Output")), storedThere = CStr(domain.GetData("Stored"))
        AppDomain.Unload(domain)
        Assert.Contains(refusal, output)
        Assert.Equal(stored, storedThere)
        ' A refused load runs no update check.
        Assert.DoesNotContain("Checking updates", output)
        ' Whether the key is typed or not, the load fails and the plug-in's commands are not
        ' registered.
        Assert.Contains("Unable to load plug-in ", output)
        Assert.Contains("Unknown command: LWS_About", output)
    End Sub

    Private Shared Sub LoadAsTheHost()
        Dim output As New StringWriter()
        ' Captures what the host prints inside this domain.
        Console.SetOut(output)
        ' Fills the licence dialog with the test pair and presses the button chosen by the theory.
        WhenFormShows(Function(f) f.Text = "License", Sub(f)
            Find(f, "ProductKey").Text = "TEST00-TEST00-TEST00-TEST00"
            Find(f, "ActivationEmail").Text = "someone@test.example"
            Click(f, CStr(AppDomain.CurrentDomain.GetData("Button")))
        End Sub)
        ' A document exists before the load, as it would in the host.
        RhinoDoc.Create(Nothing)
        Rhino.PlugIns.PlugIn.LoadPlugIn(GetType(LightweightSurveyPlugIn).Assembly.Location, Nothing)
        ' Expected to fail as an unknown command, since the load was refused.
        RhinoApp.RunScript("LWS_About", True)
        ' After Cancel both settings are empty, which gives the single space the theory expects.
        AppDomain.CurrentDomain.SetData("Stored", Settings("ProductKey") & " " & Settings("ActivationEmail"))
        ' The stored pair is cleared before leaving the domain, so later tests start without a
        ' licence.
        ResetLicence()
        AppDomain.CurrentDomain.SetData("Output", output.ToString())
    End Sub

    <Fact>
    Public Sub RegistersThePanelsAndANewDocumentDisablesThem()
        Dim p = PlugIn
        For Each id In {LWS_SelectedMPPanel.ID, LWS_ResultPanel.ID, LWS_MagicToolBarPanel.ID, LWS_DeckSelectionPanel.ID}
            Panels.OpenPanel(id)
            Assert.True(Panels.IsPanelVisible(id))
        Next
        Dim results = CType(Panels.GetPanel(LWS_ResultPanel.ID, Nothing), Control)
        ' Enabled by hand, so only the new document can turn it off.
        results.Enabled = True
        ' A new document without decks disables the panels.
        NewDoc()
        Assert.False(results.Enabled)
    End Sub

    <Fact>
    Public Sub OpeningADocumentWithDecksStartsTheSurveyAndClosingItStops()
        Dim doc = NewDoc("decks.3dm")
        AddDeck(doc, "Deck A", New Point3d(0, 0, 10), "Galley")
        AddMassPoint(doc, "Deck A", "Masses en Trop", 1, "Pump", "Galley", 12.5D, 2D, New Point3d(1, 2, 12))
        ' Deck C has no rooms and no mass points.
        AddDeck(doc, "Deck C", New Point3d(0, 0, 20))
        doc.Save()
        With PlugIn.DocExistingValues
            ' Pump's quick values are removed, so finding them again proves the opened document
            ' supplied them.
            .RemoveQuickName("Pump") : .RemoveQuickMasses(12.5) : .RemoveQuickQty(2) : .RemoveQuickOffsets(2.0)
        End With
        Dim empty = NewDoc("empty.3dm")
        Panels.OpenPanel(LWS_DeckSelectionPanel.ID)
        ' The deck panel is built once for the empty document before the decks document is opened.
        CType(Panels.GetPanel(LWS_DeckSelectionPanel.ID, Nothing), LWS_DeckSelectionPanel).RefreshDisplay()
        Panels.OpenPanel(LWS_ResultPanel.ID)
        Dim results = CType(Panels.GetPanel(LWS_ResultPanel.ID, Nothing), Control)
        ' The stored display of both centres of gravity is restored on the cleared boxes.
        CType(Find(results, "CheckBoxDeckGeneralMasses"), CheckBox).Checked = False
        CType(Find(results, "CheckBoxProjectGlobalMasses"), CheckBox).Checked = False
        ' Both boxes are cleared while the stored flags say to show both centres of gravity.
        PlugIn.Settings.SetBool("MustDisplayDeckGCenter", True) : PlugIn.Settings.SetBool("MustDisplayProjectGCenter", True)

        Assert.DoesNotContain("Unable to load", Run("Open", doc.Path))
        Dim boxes = {"CheckBoxDeckGeneralMasses", "CheckBoxProjectGlobalMasses"}.Select(Function(n) CType(Find(results, n), CheckBox).Checked).ToArray()
        ' The flags are put back at once, before the assertions, so a failure can't leave them
        ' set.
        PlugIn.Settings.SetBool("MustDisplayDeckGCenter", False) : PlugIn.Settings.SetBool("MustDisplayProjectGCenter", False)
        Assert.Equal({True, True}, boxes)
        Dim opened = RhinoDoc.ActiveDoc
        Assert.Contains(opened.Views.ActiveView.DrawnItems, Function(d) d.Text = "Lightweight Survey - " & PlugIn.Version)
        ' Opening creates the mass points sublayer even for a deck with no mass points.
        Assert.True(opened.Layers.FindByFullPath("Mass Points::Deck C", -1) >= 0)
        Assert.True(results.Enabled)
        With PlugIn.DocExistingValues
            Assert.True(.QuickNames.Contains("Pump") And .QuickMasses.Contains(12.5) And .QuickQty.Contains(2) And .QuickOffsets.Contains(2.0))
        End With
        ' The deck panel gains a button for each deck, including the empty one.
        Assert.NotNull(Find(CType(Panels.GetPanel(LWS_DeckSelectionPanel.ID, opened), Control), "Deck C"))

        ' Opening the document without decks closes this one: the overlay and the selection handlers stop.
        Assert.Contains("Unable to load the Mass Summary Project settings from the document", Run("Open", empty.Path))
        Assert.False(results.Enabled)
        Panels.ClosePanel(LWS_ResultPanel.ID)
        empty = RhinoDoc.ActiveDoc
        ' A selection after the close must neither draw the overlay nor reopen the result panel.
        empty.Objects.Find(empty.Objects.AddPoint(New Point3d(0, 0, 0), Nothing)).Select(True, True)
        empty.Views.Redraw()
        Assert.DoesNotContain(empty.Views.ActiveView.DrawnItems, Function(d) d.Text = "Lightweight Survey - " & PlugIn.Version)
        Assert.False(Panels.IsPanelVisible(LWS_ResultPanel.ID))
    End Sub

    <Fact>
    Public Sub MassPointsAndDecksSurviveSaveAndOpen()
        Dim doc = NewDoc("survey.3dm")
        ' A deck with two rooms, whose order must survive the file.
        AddDeck(doc, "Deck B", New Point3d(5, 6, 7), "Galley", "Mess")
        With MassPointData.GetMassPointData(AddMassPoint(doc, "Deck B", "Masses Manquantes", -1, "Crane", "Mess", 3.25D, 4D, New Point3d(8, 9, 7)))
            ' An area unit of 2 × 3.
            .UnitType = MassPointData.MassPointUnitType.SquareMeters : .FirstDimension = 2D : .SecondDimension = 3D
        End With
        doc.Save()
        NewDoc()
        Dim opened = RhinoDoc.Open(doc.Path, False)
        Dim deck = LWS_DeckLayerData.GetLayerDataFromDeckName(opened, "Deck B")
        Assert.Equal(New Point3d(5, 6, 7), deck.OriginPoint3D)
        Assert.Equal({"Galley", "Mess"}, deck.Rooms)
        Dim mp = MassPointData.GetMassPointData(MassPointData.GetExistingMassPoints(opened).Single())
        Assert.Equal({"Deck B", "Crane", "Mess", "Masses Manquantes"}, {mp.DeckName, mp.Name, mp.RoomName, mp.MPType.Name})
        Assert.Equal({3.25D, 4D, -1D}, {mp.LocalMassValue, mp.Qty, mp.MPType.Multiplier})
        Assert.Equal(MassPointData.MassPointUnitType.SquareMeters, mp.UnitType)
        ' 3.25 × quantity 4 × area 2 × 3 × multiplier -1 = -78.
        Assert.Equal(-78D, mp.GetMass(True))
    End Sub

    ''' <summary>The types, quick values and settings are shared by the run: they are put back at the end.</summary>
    <Fact>
    Public Sub OptionsPageStoresWhatTheUserSetAndRefreshesTheDocument()
        NewDoc()
        Dim s = PlugIn.Settings, page = CType(New LWSOptionsPage().PageControl, LWS_OptionsControl)
        Dim keys = {"LWS_Setting_AnnotationHeight", "LWS_Setting_ZoneHelperSize", "LWS_Setting_AnnotationText", "LWS_Setting_HelperOkButtonLoc", "LWS_Setting_ReportLogo"}
        Dim defaultLogo = Path.Combine(Path.GetDirectoryName(PlugIn.Assembly.Location), "Logo.png")
        ' The current values, with their defaults, are kept so the finally block can put them
        ' back.
        Dim before = keys.Zip({"15", "50", "%NAME% / %MASS%", "BottomRight", defaultLogo}, Function(k, d) s.GetString(k, d)).ToArray()
        ' The stored types and quick values are kept so they can be restored as well.
        Dim types = LWS_TypeList.ReadMPTypes(), quick = LWS_QuickValues.ReadMPQuickValues("test")
        Dim logo = Path.Combine(TempDir(), "logo.png")
        Call New Bitmap(8, 8).Save(logo)
        Dim removeInItsBox = False
        ' The options dialog is filled, and the page's logo path is set directly.
        WhenFormShows(Function(f) f.Text = "Options",
            Sub(f)
                CType(Find(f, "NumericUpDownAnnotHeight"), NumericUpDown).Value = 42
                CType(Find(f, "NumericUpDownZoneHelperSize"), NumericUpDown).Value = 120
                Find(f, "TextBoxAnnotText").Text = "%NAME% (%ROOM%)"
                CType(Find(f, "RadioButtonHelperLocTop"), RadioButton).Checked = True
                page.ReportLogoPath = logo
                CType(Find(f, "TabControlOpt"), TabControl).SelectedIndex = 1
                CType(Find(f, "ListViewMPTypes"), ListView).Items(0).Selected = True
                ' Checks that the remove button lies inside its group box's client width.
                removeInItsBox = Find(f, "ButtonRemoveMassType").Right <= Find(f, "GroupBoxMassesTypes").ClientSize.Width
                ' Removes the first type, which is selected above.
                Click(f, "ButtonRemoveMassType")
                ' A quick mass of 77 is added. The quick offset dialog is cancelled, so no offset
                ' is added.
                Answer("New QuickMasses", "OK", "77")
                Click(f, "ButtonAddMPQuickMasses")
                Answer("New QuickOffset", "Cancel")
                Click(f, "ButtonAddMPQuickOffset")
                Click(f, "OK")
            End Sub)
        Try
            Dim output = Run("Options")
            ' Each setting is stored as a string, with the radio button stored as its location
            ' name.
            Assert.Equal({"42", "120", "%NAME% (%ROOM%)", "Top", logo}, keys.Select(Function(k) s.GetString(k, "")))
            Assert.Equal({page.ExcessMassColor, page.MissingMassColor}, {s.GetColor("LWS_Setting_ExcessMassColor", Color.Empty), s.GetColor("LWS_Setting_MissingMassColor", Color.Empty)})
            ' Only the first type is gone. The rest keep their order.
            Assert.Equal(types.Items.Skip(1), LWS_TypeList.ReadMPTypes().Items)
            Assert.Contains(77.0, LWS_QuickValues.ReadMPQuickValues("test").QuickMasses)
            Assert.DoesNotContain(0.0, LWS_QuickValues.ReadMPQuickValues("test").QuickOffsets)
            Assert.True(removeInItsBox)
            ' Pressing OK also refreshes the document.
            Assert.Contains("Refreshing display and results... Success", output)
        Finally
            For i = 0 To keys.Length - 1
                s.SetString(keys(i), before(i))
            Next
            LWS_TypeList.WriteMPTypes(types) : LWS_QuickValues.WriteMPQuickValues(quick, "test")
            ' The page is given back the original lists as well, since its fields outlive the
            ' test.
            page.TypeList = types : page.QuickDefaultValues = quick
        End Try
    End Sub
End Class
