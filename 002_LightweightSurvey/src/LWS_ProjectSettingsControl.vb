' A Rhino control that lists the document's decks with their height, layer path and 2D origin,
' shows the rooms of the selected deck, and lets the user add, edit or remove decks. Deck data is
' read and changed through LWS_DeckLayerData, keyed by the deck name in the list's first column.
' After each add, edit or removal the list is rebuilt, and the deck selection panel is refreshed
' if it exists. The parent form is hidden while the deck dialog is open and shown again
' afterwards.
Imports Rhino
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Commands
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.Display
Imports Rhino.UI

Public Class LWS_ProjectSettingsControl
    ''' <summary>
    ''' Stores the document that every deck lookup in this control uses; the parameterless
    ''' constructor leaves Doc unset, so it must be assigned before the list is refreshed or a
    ''' button is used.
    ''' </summary>
    Public Sub New(ByVal doc As Rhino.RhinoDoc)

        Me.Doc = doc

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property Doc As Rhino.RhinoDoc

    ''' <summary>
    ''' Runs on selection changes and column reorders; with exactly one row selected it fills the
    ''' rooms list and enables edit and remove, otherwise it clears the list and disables both
    ''' buttons.
    ''' </summary>
    Private Sub ListViewDecks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewDecks.SelectedIndexChanged, ListViewDecks.ColumnReordered
        'Update rooms listbox for the selected deck.

        If ListViewDecks.SelectedItems.Count = 1 Then
            Dim deckLayer As Layer
            ' The deck name in the first column is the key used to find the deck's layer.
            deckLayer = LWS_DeckLayerData.GetLayerFromDeckName(_Doc, ListViewDecks.SelectedItems(0).SubItems(0).Text)

            If deckLayer IsNot Nothing Then

                Dim deckData As LWS_DeckLayerData = LWS_DeckLayerData.GetDeckData(deckLayer)
                LabelRooms.Text = "Deck: " + deckData.DeckName + " - Rooms:"
                ListBoxRooms.Items.Clear()

                ' Empty room entries are skipped so the list box only shows named rooms.
                For Each roomname In deckData.Rooms
                    If roomname IsNot Nothing Then
                        ListBoxRooms.Items.Add(roomname)
                    End If
                Next

            End If

            ButtonEditDeck.Enabled = True
            ButtonRemDeck.Enabled = True
            LWS_DeckLayerData.UpdateDisplayFromDeck(deckLayer, _Doc)

        Else
            LabelRooms.Text = "No deck selected."
            ListBoxRooms.Items.Clear()
            ButtonEditDeck.Enabled = False
            ButtonRemDeck.Enabled = False
        End If

    End Sub

    Private Sub ButtonAddDeck_Click(sender As Object, e As EventArgs) Handles ButtonAddDeck.Click
        'Add a deck

        Me.ParentForm.Hide()
        ' ShowSemiModal returns once the dialog closes, so the refresh below sees the new deck.
        Dialogs.ShowSemiModal(New LWS_AddDeckForm(Rhino.RhinoDoc.ActiveDoc, True))
        RefreshControlDisplay()

        Dim sel As LWS_DeckSelectionPanel = TryCast(Panels.GetPanel(LWS_DeckSelectionPanel.ID, Rhino.RhinoDoc.ActiveDoc), LWS_DeckSelectionPanel)
        If sel IsNot Nothing Then sel.RefreshDisplay()

        Me.ParentForm.Show()


    End Sub

    Sub RefreshControlDisplay()
        ListViewDecks.Items.Clear()

        If LWS_DeckLayerData.GetDecks(_Doc).Count > 0 Then
            For Each lay In LWS_DeckLayerData.GetDecks(_Doc)
                Dim laydat As LWS_DeckLayerData = LWS_DeckLayerData.GetDeckData(lay)
                ' Each row holds the name, height, layer path and origin X and Y, in that column
                ' order.
                ListViewDecks.Items.Add(New ListViewItem({laydat.DeckName,
                                                         laydat.Height_OH,
                                                         lay.FullPath,
                                                         laydat.OriginPoint2D.X,
                                                         laydat.OriginPoint2D.Y}))

            Next

            ' Selecting the first row raises SelectedIndexChanged, so the rooms list of the first
            ' deck is filled straight away.
            ListViewDecks.Items(0).Selected = True
        End If

    End Sub

    Private Sub ButtonRemDeck_Click(sender As Object, e As EventArgs) Handles ButtonRemDeck.Click
        'Remove a deck, but make sure it's not a mistake.

        If ListViewDecks.SelectedItems.Count = 0 Then Exit Sub

        ' Removal only proceeds on OK; Cancel leaves the deck and the list unchanged.
        Dim res = MsgBox("Removing a deck cannot be cancelled. Continue?", MsgBoxStyle.OkCancel, "Removing Deck")
        If res = MsgBoxResult.Ok Then

            LWS_DeckLayerData.RemoveFromLayer(_Doc, ListViewDecks.SelectedItems(0).SubItems(0).Text)
            'Restart
            RefreshControlDisplay()
            Dim sel As LWS_DeckSelectionPanel = TryCast(Panels.GetPanel(LWS_DeckSelectionPanel.ID, Rhino.RhinoDoc.ActiveDoc), LWS_DeckSelectionPanel)
            If sel IsNot Nothing Then sel.RefreshDisplay()

        End If

    End Sub

    Private Sub ButtonEditDeck_Click(sender As Object, e As EventArgs) Handles ButtonEditDeck.Click
        If ListViewDecks.SelectedItems.Count = 0 Then Exit Sub

        Me.ParentForm.Hide()
        ' Passes the selected deck's layer so the dialog edits that deck instead of creating a new
        ' one.
        Dialogs.ShowSemiModal(New LWS_AddDeckForm(Rhino.RhinoDoc.ActiveDoc,
                                                  LWS_DeckLayerData.GetLayerFromDeckName(_Doc, ListViewDecks.SelectedItems(0).SubItems(0).Text), True))
        RefreshControlDisplay()
        Dim sel As LWS_DeckSelectionPanel = TryCast(Panels.GetPanel(LWS_DeckSelectionPanel.ID, Rhino.RhinoDoc.ActiveDoc), LWS_DeckSelectionPanel)
        If sel IsNot Nothing Then sel.RefreshDisplay()
        Me.ParentForm.Show()
    End Sub
End Class
