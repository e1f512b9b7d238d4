Imports Rhino.DocObjects
Imports LightweightSurvey.LightweightSurvey

''' <summary>Setting up a project: options, decks, picture import, wizard.</summary>
Public Class ProjectSetupTests
    ''' <summary>Picks the file in the next file dialog (once its thumbnails are done, or Mono hangs).</summary>
    Private Shared Sub PickFile(path As String)
        ' Armed before the action that opens the dialog, which is modal, so that action only
        ' returns once the dialog closes; the match is a visible form with a control whose text is
        ' "File name:".
        WhenFormShows(Function(f) Find(f, "File name:") IsNot Nothing, Sub(f)
            Pump(500)
            ' The path goes into the first editable (DropDown-style) combo box, then Open accepts
            ' it.
            f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
            Click(f, "Open")
        End Sub)
    End Sub

    Private Shared Function Picture() As String
        Dim png = IO.Path.Combine(TempDir(), "ship.png")
        Using b As New Bitmap(200, 100) : b.Save(png) : End Using
        Return png
    End Function

    <Fact>
    Public Sub OptionsSaveStoresTypesQuickValuesAndSettings()
        ' This first document is never saved; on it the options command is expected to show a box
        ' titled "Cancel", answered OK, and to report that it cancelled.
        NewDoc()
        Answer("Cancel", "OK")
        Assert.Contains("LWS_Options: Cancel", Run("LWS_Options"))
        NewDoc("options.3dm")
        Dim logo = Picture()
        ' Brings the options to a known state, both before the edits and again at the end: second
        ' tab, restore button, confirmation answered OK.
        Dim restore = Sub(f As Form)
                          CType(Find(f, "TabControlOpt"), TabControl).SelectedIndex = 1
                          Answer("Resetting parameters", "OK") : Click(f, "ButtonRestoreDefaultSettings")
                      End Sub
        WhenFormShows(Of LWS_OptionsForm)(Sub(f)
            restore(f)
            ' Two answers wait for boxes titled "New Type"; since Answer tags each box it handles,
            ' the first box found gets "Ballast" and OK, and the second timer only gets a later
            ' box, answered No.
            Answer("New Type", "OK", "Ballast") : Answer("New Type", "No") : Click(f, "ButtonAddMassType")
            CType(Find(f, "ListViewMPTypes"), ListView).Items(0).Selected = True : Click(f, "ButtonRemoveMassType")
            Answer("New QuickName", "OK", "Pump") : Click(f, "ButtonAddMPQuickName")
            ' The mass button turns the typed "M=" into "M=%MASS%", as checked below.
            Find(f, "TextBoxAnnotText").Text = "M=" : Click(f, "ButtonAnnotTextMass")
            CType(Find(f, "NumericUpDownAnnotHeight"), NumericUpDown).Value = 20
            CType(Find(f, "NumericUpDownZoneHelperSize"), NumericUpDown).Value = 80
            CType(Find(f, "RadioButtonHelperLocTop"), RadioButton).Checked = True
            ' PickFile is armed first because the logo button opens a modal file dialog.
            PickFile(logo) : Click(f, "ButtonPickLogoPath")
            Click(f, "ButtonSave")
        End Sub)
        ' Run returns only after Save closes the form, and the output holds the refresh message.
        Assert.Contains("Refreshing display and results... Success", Run("LWS_Options"))
        Assert.Equal({"Masses en Trop", "Ballast"}, LWS_TypeList.ReadMPTypes().Items.Select(Function(t) t.Name))
        Assert.Equal({"Pump"}, LWS_QuickValues.ReadMPQuickValues("").QuickNames)
        With PlugIn.Settings
            Assert.Equal("M=%MASS%", .GetString("LWS_Setting_AnnotationText", ""))
            Assert.Equal({20.0, 80.0}, {.GetDouble("LWS_Setting_AnnotationHeight", 0), .GetDouble("LWS_Setting_ZoneHelperSize", 0)})
            Assert.Equal("Top", .GetString("LWS_Setting_HelperOkButtonLoc", ""))
            Assert.Equal(logo, .GetString("LWS_Setting_ReportLogo", ""))
        End With
        WhenFormShows(Of LWS_OptionsForm)(Sub(f) ' the defaults again, for the other tests
            restore(f) : Click(f, "ButtonSave")
        End Sub)
        Run("LWS_Options")
    End Sub

    <Fact>
    Public Sub ProjectSettingsAddEditAndRemoveDeck()
        ' Main is a child of Ship and Other stands apart; the text dot "Galley" on Main is what
        ' the scan is expected to find as a room.
        Dim doc = NewDoc("decks.3dm")
        Dim ship = doc.Layers(doc.Layers.Add("Ship", Color.Red))
        Dim other = doc.Layers(doc.Layers.Add("Other", Color.Red))
        Dim layer = doc.Layers(doc.Layers.Add(New Layer With {.Name = "Main", .ParentLayerId = ship.Id}))
        doc.Objects.Add(New TextDot("Galley", New Point3d(1, 1, 0)), New ObjectAttributes With {.LayerIndex = layer.Index})
        WhenFormShows(Of LWS_OptionsForm)(Sub(f)
            ' Each deck form handler is armed inside the options handler just before its button,
            ' because the deck form is modal too.
            WhenFormShows(Of LWS_AddDeckForm)(Sub(d)
                CType(Find(d, "ComboBoxLayers"), ComboBox).SelectedItem = layer
                Find(d, "TextBoxName").Text = "Deck A"
                ' The origin pick reads "12,4,0" from standard input, given to Run below.
                Click(d, "ButtonPickOrigin")
                Click(d, "ButtonScanLayer")
                Answer("New room", "OK", "Mess") : Click(d, "ButtonAddRoom")
                CType(Find(d, "ListBoxDeckRooms"), ListBox).SelectedItem = "Galley" : Click(d, "ButtonRemoveRoom")
                Answer("Applying Deck data", "OK") : Click(d, "ButtonOK")
            End Sub)
            Click(f, "ButtonAddDeck")
            WhenFormShows(Of LWS_AddDeckForm)(Sub(d)
                ' Editing the deck with height 3 yields origin 12,4,3: the picked X and Y stay and
                ' Z takes the height.
                CType(Find(d, "NumericUpDownHeightOH"), NumericUpDown).Value = 3D
                Answer("Applying Deck data", "OK") : Click(d, "ButtonOK")
            End Sub)
            Click(f, "ButtonEditDeck")
            Click(f, "ButtonSave")
        End Sub)
        Run("LWS_Options", "12,4,0")
        Dim data = LWS_DeckLayerData.GetDeckData(layer)
        Assert.Equal(New Point3d(12, 4, 3), data.OriginPoint3D)
        Assert.Equal({"Mess"}, data.Rooms)
        Assert.Equal("Mass Points::Deck A", doc.Layers(data.MassPointLayerIndex(doc)).FullPath)
        Assert.Equal({True, False}, {ship.IsVisible, other.IsVisible})
        Dim refusal = "", refusedStaysOpen = False
        WhenFormShows(Of LWS_OptionsForm)(Sub(f)
            WhenFormShows(Of LWS_AddDeckForm)(Sub(d)
                CType(Find(d, "ComboBoxLayers"), ComboBox).SelectedItem = other
                Find(d, "TextBoxName").Text = "Deck A" ' the name of the deck on Main
                ' Both titles are matched so the test records whichever box the OK click raises
                ' instead of hanging; only LWS_Error passes the check below.
                WhenFormShows(Function(m) m.Text = "LWS_Error" OrElse m.Text = "Applying Deck data", Sub(m)
                    refusal = m.Text
                    Click(m, "OK")
                End Sub)
                Click(d, "ButtonOK")
                refusedStaysOpen = d.Visible
                If d.Visible Then Click(d, "ButtonCancel")
            End Sub)
            Click(f, "ButtonAddDeck")
            ' The options form is closed with Cancel after the removal, yet no deck may remain, so
            ' cancelling does not undo it.
            Answer("Removing Deck", "OK") : Click(f, "ButtonRemDeck")
            Click(f, "ButtonCancel")
        End Sub)
        Run("LWS_Options")
        Assert.Equal({"LWS_Error", "True"}, {refusal, refusedStaysOpen.ToString()})
        Assert.Empty(LWS_DeckLayerData.GetDecks(doc))
    End Sub

    <Fact>
    Public Sub ImportPictureScalesAndCutsOnePiecePerDeck()
        Dim doc = NewDoc("import.3dm")
        PickFile(Picture())
        ' Two reference points 100 apart with length 50 give scale 0.5; then each cut is two
        ' corners and a layer name, the empty name landing on "Layer 01", and Cancel ends the
        ' cutting.
        Run("LWS_ImportPictureDoc", "0,0,0", "100,0,0", "50", "0,0,0", "60,50,0", "Deck A", "60,0,0", "100,50,0", "", "Cancel")
        Dim pieces = doc.Objects.Select(Function(o) doc.Layers(o.Attributes.LayerIndex).Name & " " & o.Geometry.GetBoundingBox(True).Max.ToString)
        Assert.Equal({"Deck A 60,50,0", "Layer 01 100,50,0"}, pieces)
        Answer("Select deck image", "Cancel")
        Assert.Contains("LWS_ImportPictureDoc: Cancel", Run("LWS_ImportPictureDoc"))
        Dim pdf = IO.Path.Combine(TempDir(), "ship.pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4") : PickFile(pdf)
        Assert.Contains("failed to import the selected pdf file", Run("LWS_ImportPictureDoc"))
        PickFile(Picture()) ' a cancelled length keeps the scale, a cancelled layer name ends the cutting
        Assert.Contains("Scale factor: 1", Run("LWS_ImportPictureDoc", "0,0,0", "100,0,0", "Cancel", "0,0,0", "300,300,0"))
        Assert.Equal(2, doc.Objects.Count())
        PickFile(Picture()) ' a rectangle off the picture cuts nothing
        ' Scaled, the picture reaches only 100,50, so the rectangle from 200,200 to 300,300 misses
        ' it and the count stays at the earlier two pieces.
        Assert.Contains("LWS_ImportPictureDoc: Success", Run("LWS_ImportPictureDoc", "0,0,0", "100,0,0", "50", "200,200,0", "300,300,0", "Off", "Cancel"))
        Assert.Equal(2, doc.Objects.Count())
    End Sub

    ''' <summary>The skin installer runs with the host's Install keys in a temp Mono registry, under a temp HOME.</summary>
    <Fact>
    Public Sub WizardImportsPictureAndFinishRelocatesDecksAndInstallsSkin()
        Dim doc = NewDoc("wizard.3dm"), home = TempDir(), userHome = Environment.GetEnvironmentVariable("HOME")
        Dim deck = AddDeck(doc, "Deck A", New Point3d(12, 4, 0))
        Dim shortcut = IO.Path.Combine(home, "Desktop", "Lightweight survey.lnk")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(shortcut))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(home, "registry"))
        Using install = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\McNeel\Rhinoceros\6.0\Install")
            install.SetValue("ExePath", "/opt/Rhino 6/System/Rhino.exe")
            install.SetValue("Path", "/opt/Rhino 6/System/")
        End Using
        WhenFormShows(Of LWS_WizardForm)(Sub(f)
            Click(f, "Next")
            ' The import button runs the same prompts as the import command, answered by the
            ' values passed to Run below.
            PickFile(Picture()) : Click(f, "ButtonGetJpgPath")
            Click(f, "Button_ImportImage")
            Click(f, "Next")
            Assert.Equal("Deck A", CType(Find(f, "ListViewDecks"), ListView).Items(0).Text)
            Click(f, "Next")
            CType(Find(f, "CheckBoxEnableDisable"), CheckBox).CheckState = CheckState.Unchecked
            CType(Find(f, "CheckBoxInstallSkin"), CheckBox).Checked = True
            ' HOME points at the temp folder only while Finish runs, so the shortcut lands under
            ' it.
            Environment.SetEnvironmentVariable("HOME", home)
            Click(f, "Finish")
            Environment.SetEnvironmentVariable("HOME", userHome)
        End Sub)
        Run("LWS_Wizard", "0,0,0", "100,0,0", "50", "10,0,0", "60,50,0", "Deck A", "Cancel")
        ' The shortcut may appear after Finish returns, so it is polled up to 100 times, pumping
        ' 100 ms each, about ten seconds in all.
        For i = 1 To 100
            If IO.File.Exists(shortcut) Then Exit For
            Pump(100)
        Next
        Assert.Equal("LightweightSurvey_Skin.rhs", Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\McNeel\Rhinoceros\6.0\Scheme: LWS_Skin", "SkinDLLPath", Nothing))
        Assert.Contains("TargetPath=/opt/Rhino 6/System/Rhino.exe", IO.File.ReadAllLines(shortcut))
        ' Finish shifts by the deck origin 12,4,0: the piece cut from 10,0,0 now starts at 10-12,
        ' 0-4 = -2,-4,0, and the origin becomes 0,0,0.
        Assert.Equal(New Point3d(-2, -4, 0), doc.Objects.Single().Geometry.GetBoundingBox(True).Min)
        Assert.Equal(New Point3d(0, 0, 0), LWS_DeckLayerData.GetDeckData(deck).OriginPoint3D)
        Assert.False(PersistentSettings.RhinoAppSettings.GetBool("LwsEnabled", True))
        WhenFormShows(Of LWS_WizardForm)(Sub(f) Click(f, "Cancel"))
        Run("LWS_Wizard")
    End Sub
End Class
