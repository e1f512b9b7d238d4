' Moves every deck's drawing so that its origin lands at 0,0, and keeps the mass points in step.
' RunTkCommand forwards to the shared RelocateDecksToOrigin, which works deck by deck with view
' redraws suspended until all decks are done.
Imports Rhino
Imports Rhino.Commands

Namespace LightweightSurvey
<System.Runtime.InteropServices.Guid("e94417bb-b1ae-44fc-b4f4-0019be9b84a5")>
Public Class LWS_RelocateDecksToOrigin
    Inherits SelteRen.SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_RelocateDecksToOrigin"
        End Get
    End Property

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.selteren.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_relocatedeckstoorigin"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result
        Return RelocateDecksToOrigin(doc, mode)
    End Function

    ''' <summary>
    ''' For each deck, moves the deck geometry by minus its origin's X and Y, recreates its mass points at
    ''' their true location, and sets the deck origin to (0,0).
    ''' </summary>
    Public Shared Function RelocateDecksToOrigin(doc As RhinoDoc, Optional mode As RunMode = RunMode.Interactive) As Result

        LWS_Common.SetLWSLayers("LWS_RelocateDecksToOrigin", doc)

        Dim MissingMP As New List(Of String)

        Dim MassPointList = MassPointData.GetExistingMassPoints(doc, MissingMP)

        ' Redraw stays off while objects are moved and recreated, so the views repaint once at the
        ' end.
        doc.Views.RedrawEnabled = False
        For Each Decklayer In LWS_DeckLayerData.GetDecks(doc)
            Dim DeckData = LWS_DeckLayerData.GetDeckData(Decklayer)
            Dim MassLayer = doc.Layers(DeckData.MassPointLayerIndex(doc))
            RhinoApp.WriteLine($"Deck Relocation: " & DeckData.DeckName)
            RhinoApp.WriteLine($"Deck Objects: " & doc.Objects.FindByLayer(Decklayer).Length)
            RhinoApp.WriteLine($"Deck MassPoints: " & doc.Objects.FindByLayer(MassLayer).Length)
            ' Only X and Y of the origin are used; an origin at (120, 35, 8) moves the deck
            ' objects by (-120, -35, 0).
            Dim MovingVector = New Geometry.Vector3d(DeckData.OriginPoint3D.X, DeckData.OriginPoint3D.Y, 0)
            For Each rhinoObj In doc.Objects.FindByLayer(Decklayer)
                rhinoObj.Geometry.Transform(Geometry.Transform.Translation(-MovingVector))
                rhinoObj.CommitChanges()
            Next
            ' Mass points are recreated at their true location instead of being translated. This
            ' runs before the origin is reset below, so the deck data still holds the old origin.
            For Each rhinoObj In doc.Objects.FindByLayer(MassLayer)
                Dim m = TryCast(rhinoObj.Geometry.UserData.Find(GetType(MassPointData)), MassPointData)
                If Not IsNothing(m) Then
                    Dim TrueLocation As New Geometry.Point3d
                    ' Objects without mass point data, or whose true location cannot be found,
                    ' stay as they are; a recreated point keeps its layer and the old object is
                    ' deleted.
                    If MassPointData.GetTrueLocation(rhinoObj, doc, TrueLocation) Then
                        MassPointData.AddMassPointObject(doc, m, TrueLocation,rhinoObj.Attributes.LayerIndex)
                        doc.Objects.Delete(rhinoObj.Id, True)
                    End If
                End If
            Next
            DeckData.OriginPoint2D = New Geometry.Point2d(0, 0)
        Next
        doc.Views.RedrawEnabled = True
        doc.Views.Redraw()
        Return Commands.Result.Success
    End Function
End Class
End Namespace
