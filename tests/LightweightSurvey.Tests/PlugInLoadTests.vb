''' <summary>Issue 5: the plug-in joined to the host.</summary>
Public Class PlugInLoadTests
    <Fact>
    Public Sub RegistersPanelsAndOpensSavedDocumentWithDecks()
        Dim doc = NewDoc("decks.3dm")
        AddDeck(doc, "Deck A", New Point3d(0, 0, 0), "Galley")
        AddMassPoint(doc, "Deck A", "Masses en Trop", 1, "Pump", "Galley", 12.5D, 2D, New Point3d(1, 2, 0))
        doc.Save()
        Dim output As New IO.StringWriter()
        Console.SetOut(output)
        Dim reopened = RhinoDoc.Open(doc.Path, False)
        Assert.Equal(1, LWS_DeckLayerData.GetDecks(reopened).Count)
        Assert.DoesNotContain("Unable to load the Mass Summary Project settings", output.ToString())
    End Sub
End Class
