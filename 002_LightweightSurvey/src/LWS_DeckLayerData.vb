' Stores a deck's name, origin point and room list as custom user data attached to a Rhino layer,
' and offers shared helpers that find deck layers in a document and switch the display to one of
' them. A layer counts as a deck exactly when GetDeckData finds an instance of this class in its
' user data, so GetDecks, the name lookups and GetCurrentDeckLayer all build on that one test.
' Rhino calls Write and Read to persist the data with the file, and OnDuplicate when the layer's
' data is copied. UpdateDisplayFromDeck makes a deck current, hides unrelated layers and refreshes
' the plugin panels, and GetDecksCaptures repeats it for each deck to produce bitmaps.
Imports System.Drawing
Imports Rhino
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.UI
Imports LightweightSurvey.SelteRen

''' <summary>
''' The fixed Guid identifies this user data type inside saved files, so changing it would stop
''' previously saved deck data from being read back as this class.
''' </summary>
<Runtime.InteropServices.Guid("D881EDEA-E218-4d2a-973A-C20ED28B2C12")>
Public Class LWS_DeckLayerData
    Inherits Rhino.DocObjects.Custom.UserData
    'Deck Means the layer should match the LWS deck standard and have a the deck 
    Dim _DeckName As String
    Public Overrides ReadOnly Property Description As String
        Get
            Return "Deck user data"
        End Get
    End Property

    ''' <summary>
    ''' Returning True makes Rhino call Write when the layer is saved, so the deck data is stored
    ''' with the document.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldWrite As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "Deck name = " & _DeckName
    End Function

    ''' <summary>
    ''' Copies the fields from the source when Rhino duplicates the user data; a source of any other
    ''' type leaves this instance unchanged.
    ''' </summary>
    Protected Overrides Sub OnDuplicate(source As Rhino.DocObjects.Custom.UserData)
        Dim m_source As LWS_DeckLayerData = TryCast(source, LWS_DeckLayerData)
        If m_source IsNot Nothing Then
            _DeckName = m_source.DeckName
            _DeckOriginPoint3D = m_source.OriginPoint3D
            ' The room list is assigned by reference, so both instances then share one list
            ' object.
            _DeckRooms = m_source.Rooms
        End If
    End Sub

    ''' <summary>
    ''' Defaults to the world origin; Read resets it to this value when any of the three coordinate
    ''' keys is missing.
    ''' </summary>
    Dim _DeckOriginPoint3D As New Point3d(0, 0, 0)
    Dim _DeckRooms As New List(Of String)

    ''' <summary>
    ''' Reads back the dictionary produced by Write. A missing DeckName key makes the read fail.
    ''' Rooms come from the DeckRooms entry when it casts to List(Of String) and is non-empty, and
    ''' otherwise from the DeckRoomsCSV string.
    ''' </summary>
    Protected Overrides Function [Read](archive As Rhino.FileIO.BinaryArchiveReader) As Boolean
        Dim dictionary As Rhino.Collections.ArchivableDictionary = archive.ReadDictionary()
        Try
            If dictionary.ContainsKey("DeckName") Then
                _DeckName = TryCast(dictionary("DeckName"), String)
            Else
                Return False
            End If
            ' All three coordinate keys must be present; a partly stored origin is discarded in
            ' favour of (0,0,0).
            If dictionary.ContainsKey("DeckOriginX") And dictionary.ContainsKey("DeckOriginY") And dictionary.ContainsKey("DeckOriginZ") Then
                _DeckOriginPoint3D.X = dictionary("DeckOriginX")
                _DeckOriginPoint3D.Y = dictionary("DeckOriginY")
                _DeckOriginPoint3D.Z = dictionary("DeckOriginZ")
            Else
                _DeckOriginPoint3D = New Point3d(0, 0, 0)
            End If

            If dictionary.ContainsKey("DeckRooms") Then
                _DeckRooms = TryCast(dictionary("DeckRooms"), List(Of String))
            End If
            If _DeckRooms Is Nothing OrElse _DeckRooms.Count = 0 Then
                _DeckRooms = New List(Of String)
                If dictionary.ContainsKey("DeckRoomsCSV") Then
                    Dim str As String = TryCast(dictionary("DeckRoomsCSV"), String)
                    ' Write joins rooms with "##", so splitting on "#" also yields empty pieces:
                    ' "A##B##" splits to A, "", B, "", "" and the empty check keeps only A and B.
                    Dim strRooms As String() = str.Split("#")
                    For Each room In strRooms
                        If room <> "" Then
                            _DeckRooms.Add(room)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any exception, for example a null DeckRoomsCSV value reaching Split, is reported to
            ' the user and makes Read return False.
            MsgBox("LWS failed to read layer data:" & vbCrLf & ex.Message, vbOKOnly, "LWS_ERROR")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds a new instance with the same name and origin; the room list is passed by reference,
    ''' so the copy and this instance share one list.
    ''' </summary>
    Function Duplicate() As LWS_DeckLayerData
        Return New LWS_DeckLayerData With {
            .DeckName = Me.DeckName,
            .OriginPoint3D = Me.OriginPoint3D,
            .Rooms = Me.Rooms
        }
    End Function

    ''' <summary>
    ''' Writes the room list and also a "##"-joined string of the same rooms, so Read has a fallback
    ''' when the list entry does not cast back to List(Of String).
    ''' </summary>
    Protected Overrides Function Write(archive As Rhino.FileIO.BinaryArchiveWriter) As Boolean
        Dim dictionary As New Rhino.Collections.ArchivableDictionary(1, "LWSLayerData")
        dictionary.Set("DeckRooms", _DeckRooms)
        Dim Rooms As String = ""
        For Each r In _DeckRooms
            ' Each room is followed by "##", so rooms A and B give "A##B##" and an empty list
            ' gives an empty string.
            Rooms = Rooms & r & "##"
        Next
        dictionary.Set("DeckRoomsCSV", Rooms)
        dictionary.Set("DeckName", _DeckName)
        dictionary.Set("DeckOriginX", _DeckOriginPoint3D.X)
        dictionary.Set("DeckOriginY", _DeckOriginPoint3D.Y)
        dictionary.Set("DeckOriginZ", _DeckOriginPoint3D.Z)
        archive.WriteDictionary(dictionary)
        Return True
    End Function

    Public Property DeckName As String
        Set(value As String)
            _DeckName = value
        End Set
        Get
            Return _DeckName
        End Get
    End Property

    ReadOnly Property MassPointLayerFullPath As String
        Get
            ' The deck's mass point layer is a child of the top-level "Mass Points" layer named
            ' after the deck; deck "D1" maps to "Mass Points::D1". MassPointLayerIndex and
            ' UpdateDisplayFromDeck rely on this path.
            Return "Mass Points::" & _DeckName
        End Get
    End Property

    Property OriginPoint3D As Point3d
        Get
            Return _DeckOriginPoint3D
        End Get
        Set(value As Point3d)
            _DeckOriginPoint3D = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes only X and Y of the stored origin; the setter leaves Z, which Height_OH
    ''' exposes, unchanged.
    ''' </summary>
    Property OriginPoint2D As Point2d
        Get
            Return New Point2d(_DeckOriginPoint3D.X, _DeckOriginPoint3D.Y)
        End Get
        Set(value As Point2d)
            _DeckOriginPoint3D.X = value.X
            _DeckOriginPoint3D.Y = value.Y
        End Set
    End Property

    Property Height_OH As Double
        Set(value As Double)
            _DeckOriginPoint3D.Z = value
        End Set
        Get
            Return _DeckOriginPoint3D.Z
        End Get
    End Property

    Property Rooms As List(Of String)
        Set(value As List(Of String))
            _DeckRooms = value
        End Set
        Get
            ' Never returns Nothing: a null list, such as after Rooms was set to Nothing, is
            ' replaced by a new empty list.
            If _DeckRooms Is Nothing Then _DeckRooms = New List(Of String)
            Return _DeckRooms
        End Get
    End Property

    ''' <summary>
    ''' Each capture makes that deck the current layer and changes layer visibility, so the view is
    ''' left on the last deck captured. Decks with no mass points under the deck's name are skipped
    ''' unless IncludeEmptyDecks is True. Bitmaps take the active viewport size.
    ''' </summary>
    Public Shared Function GetDecksCaptures(doc As RhinoDoc, ByVal IncludeEmptyDecks As Boolean) As List(Of Bitmap)
        Dim list As New List(Of Bitmap)
        For Each layer As Layer In GetDecks(doc)
            If IncludeEmptyDecks = False Then
                ' GetDeckData cannot return Nothing here, because GetDecks only yields layers that
                ' carry deck data.
                If MassPointData.GetExistingMassPoints(doc, Nothing, GetDeckData(layer).DeckName).Count = 0 Then Continue For
            End If
            ' Must run before the capture, since it makes this deck current and sets the layer
            ' visibility that the bitmap shows.
            UpdateDisplayFromDeck(layer, doc)
            Dim view As Display.RhinoView = doc.Views.ActiveView
            Dim capture As Bitmap
            Dim viewCapture As New Display.ViewCapture() With {
                .Width = view.ActiveViewport.Size.Width,
                                        .Height = view.ActiveViewport.Size.Height,
                                        .ScaleScreenItems = False,
                                        .DrawAxes = False,
                                        .DrawGrid = False,
                                        .DrawGridAxes = False,
                                        .TransparentBackground = True
                                       }
            capture = viewCapture.CaptureToBitmap(view)
            list.Add(capture)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Rooms stay unique ignoring case: an entry matching RoomName case-insensitively is dropped
    ''' and RoomName is appended, so ["A","b"] plus "B" gives ["A","B"]. The held list is replaced
    ''' by a new one, so a list obtained earlier from Rooms stops tracking changes.
    ''' </summary>
    Sub AddRoom(RoomName As String)
        Dim NewList As New List(Of String)
        For Each room In _DeckRooms
            If room.ToUpper <> RoomName.ToUpper Then
                NewList.Add(room)
            End If
        Next
        _DeckRooms = NewList
        _DeckRooms.Add(RoomName)
    End Sub

    Sub RemoveRoom(ByVal roomName As String)
        ' Unlike AddRoom, this compares case-sensitively and removes only the first exact match;
        ' an absent name is ignored.
        _DeckRooms.Remove(roomName)
    End Sub

    Sub AddRooms(ByVal RoomNames As String())
        ' A null array is ignored. Each name goes through AddRoom, so names in the array that
        ' differ only by case collapse to the last spelling.
        If (RoomNames Is Nothing) Then Return
        For Each RoomName As String In RoomNames
            AddRoom(RoomName)
        Next
    End Sub

    Function MassPointLayerIndex(ByVal doc As RhinoDoc) As Integer
        ' Returns -1 when no layer has the deck's mass point path.
        Return doc.Layers.FindByFullPath(MassPointLayerFullPath, -1)
    End Function

    Public Shared Function GetCurrentDeckLayerData(ByVal doc As RhinoDoc) As LWS_DeckLayerData
        Return GetDeckData(GetCurrentDeckLayer(doc))
    End Function

    Public Shared Function GetCurrentDeckLayer(ByVal doc As RhinoDoc) As Layer
        'If tha current layer is a Deck, get it and return it.
        'If not, get the first deck layer and return it.
        Dim CurrentLayer = doc.Layers.CurrentLayer
        ' The current layer is a deck only if its user data holds this class.
        If GetDeckData(CurrentLayer) Is Nothing Then
            Dim AllDecks As List(Of Layer) = GetDecks(doc)
            ' The fallback is the first deck in layer-table order. With no decks at all, Nothing
            ' is returned, and GetCurrentDeckLayerData then also returns Nothing.
            If AllDecks.Count > 0 Then
                RhinoApp.WriteLine("LWS_Info: The current layer is not a deck. """ & GetDeckData(AllDecks(0)).DeckName & """ will be used as current Deck.")
                CurrentLayer = AllDecks(0)
                Return CurrentLayer
            Else
                Return Nothing
            End If
        Else
            Return CurrentLayer
        End If

    End Function

    Public Shared Function GetLayerDataFromDeckName(ByVal doc As RhinoDoc, ByVal DeckName As String) As LWS_DeckLayerData
        For Each item In GetDecks(doc)
            Dim MyLayerData As LWS_DeckLayerData = GetDeckData(item)
            ' The comparison is exact and case-sensitive; if names repeat, the first deck in
            ' layer-table order wins.
            If MyLayerData.DeckName = DeckName Then Return MyLayerData
        Next
        Return Nothing
    End Function

    Public Shared Function GetLayerFromDeckName(ByVal doc As RhinoDoc, ByVal DeckName As String) As Layer
        For Each item In GetDecks(doc)
            Dim MyLayerData As LWS_DeckLayerData = GetDeckData(item)
            If MyLayerData.DeckName = DeckName Then Return item
        Next
        Return Nothing
    End Function

    Public Shared Function GetDecksAsStrings(doc As RhinoDoc) As List(Of String)
        Dim list As New List(Of String)
        ' Names come out in layer-table order, one for each layer that carries deck data.
        For Each layer As Layer In doc.Layers
            If GetDeckData(layer) Is Nothing Then Continue For
            list.Add(GetDeckData(layer).DeckName)
        Next
        Return list
    End Function

    Public Shared Function GetDecks(doc As RhinoDoc) As List(Of Layer)
        Dim list As New List(Of Layer)
        For Each layer As Layer In doc.Layers
            If GetDeckData(layer) Is Nothing Then Continue For
            list.Add(layer)
        Next
        Return list
    End Function

    Public Shared Function GetDeckData(MyLayer As Layer) As LWS_DeckLayerData
        ' Returns Nothing for a null layer and for a layer without user data of this type.
        If MyLayer Is Nothing Then Return Nothing Else Return TryCast(MyLayer.UserData.Find(GetType(LWS_DeckLayerData)), LWS_DeckLayerData)
    End Function

    Sub WriteToLayer(MyLayer As Layer)
        WriteToLayer(MyLayer, Me)
    End Sub

    ''' <summary>
    ''' If the layer already has deck data, its fields are overwritten in place and the existing
    ''' object stays attached; otherwise DeckData itself is attached, so later changes to that
    ''' object show on the layer.
    ''' </summary>
    Public Shared Sub WriteToLayer(MyLayer As Layer, DeckData As LWS_DeckLayerData)
        Dim LayerData As LWS_DeckLayerData = GetDeckData(MyLayer)

        If LayerData Is Nothing Then
            MyLayer.UserData.Add(DeckData)
        Else
            LayerData.DeckName = DeckData.DeckName
            LayerData.OriginPoint3D = DeckData.OriginPoint3D
            LayerData.Rooms = DeckData.Rooms
        End If
    End Sub

    ''' <summary>
    ''' Finds the deck layer by name and detaches its deck data, after which the layer no longer
    ''' counts as a deck.
    ''' </summary>
    Public Shared Sub RemoveFromLayer(doc As RhinoDoc, ByVal DeckName As String)
        Dim MyLayer As Layer = GetLayerFromDeckName(doc, DeckName)
        Dim MyLayerData As LWS_DeckLayerData = GetDeckData(MyLayer)
        MyLayer.UserData.Remove(MyLayerData)
    End Sub

    ''' <summary>
    ''' A case-sensitive check against the given layers, each of which must carry deck data; an
    ''' empty list gives True.
    ''' </summary>
    Public Shared Function IsValidDeckName(ByVal Name As String, ByVal ExistingDecks As List(Of Layer)) As Boolean
        Dim Valid As Boolean = True
        For Each LWS_Layer In ExistingDecks
            Dim LayerData As LWS_DeckLayerData = GetDeckData(LWS_Layer)
            If Name = LayerData.DeckName Then Valid = False
        Next
        Return Valid
    End Function

    Public Shared Sub UpdateDisplayFromDeck(doc As RhinoDoc)
        UpdateDisplayFromDeck(GetCurrentDeckLayer(doc), doc)
    End Sub

    Public Shared Sub UpdateDisplayFromDeck(Deck As Layer, doc As RhinoDoc)
        Try
            ' A null Deck makes Deck.Index throw; the message is shown and nothing else is
            ' updated.
            doc.Layers.SetCurrentLayerIndex(Deck.Index, True)
        Catch ex As Exception
            MsgBox("The SelectedLayer does not exist in doc." & vbCrLf &
                   ex.Message & vbCrLf &
                   Deck?.FullPath,
                   MsgBoxStyle.Critical, "LWS_Error")
            Exit Sub
        End Try

        Dim MyLayerData As LWS_DeckLayerData = GetDeckData(Deck)
        Dim DeckSelectionPanel As LWS_DeckSelectionPanel = TryCast(Panels.GetPanel(LWS_DeckSelectionPanel.ID, doc), LWS_DeckSelectionPanel)
        ' The deck panel recolours its buttons against the current layer, so this has to follow
        ' the SetCurrentLayerIndex call above.
        If DeckSelectionPanel IsNot Nothing Then
            DeckSelectionPanel.RefreshDisplayColor()
        End If

        'Show the Selected Layer
        For Each Layer In doc.Layers
            If (Deck IsNot Nothing) Then
                ' The deck and layers for which IsParentLayer(Layer, Deck) holds keep their
                ' visibility. Every other layer is shown only if it is one of the four listed mass
                ' point paths, including this deck's own, so mass point layers of other decks are
                ' hidden.
                If (Layer.Id <> Deck.Id And Not RhinoFunctions.IsParentLayer(Layer, Deck)) Then
                    'Hide everything except the selected lawyer, its child and those mentionned bellow
                    If Layer.FullPath = "Mass Points" Or
                        Layer.FullPath = MyLayerData.MassPointLayerFullPath Or
                        Layer.FullPath = "Mass Points::Annotations" Or
                        Layer.FullPath = "Mass Points::GLayer" Then
                        Layer.IsVisible = True
                    Else
                        Layer.IsVisible = False
                    End If

                End If
            End If

        Next

        Dim Results As LWS_ResultPanel
        Results = TryCast(Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)
        ' Exceptions here, including those raised when the result panel is not open, are ignored,
        ' so the view, toolbar and redraw steps still run.
        Try
            Results.LabelCurrentDeckName.Text = MyLayerData.DeckName
            Results.UpdateResults(doc)
        Catch ex As Exception
        End Try
        LWS_Common.SetLwsTopViewAndZoomExtend(doc)
        Panels.GetPanel(LWS_SelectedMPPanel.ID, RhinoDoc.ActiveDoc)
        Dim MagicToolBar As LWS_MagicToolBarPanel = TryCast(Panels.GetPanel(LWS_MagicToolBarPanel.ID, doc), LWS_MagicToolBarPanel)
        ' When open, the toolbar panel is pointed at this document.
        If MagicToolBar IsNot Nothing Then MagicToolBar.Doc = doc
        doc.Views.Redraw()
    End Sub

End Class
